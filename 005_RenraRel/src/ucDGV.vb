' Fills a DataGridView from a MySQL stored-procedure call, lays out its columns from a column
' dictionary that a second stored procedure returns, and appends one bottom row of record counts
' and sums. Initialize loads resources, stores the connection and command, builds the export menu
' and calls FillDataGridView. FillDataGridView opens a reader on the main command, lets
' AddingColumns rebuild mColumns and the grid columns, then copies each reader field into the cell
' at the same position. Column names, widths, display order and visibility lists are kept as
' VelroroRegistry parameters keyed by stored procedure name and dataset id; ToRegistry writes them
' and the layout code reads them back, except while the grid's Tag is "n". Header clicks sort by
' refilling, a popup chooses visible columns, and the remaining handlers print, export to Excel,
' CSV or an XML form, and re-raise grid events under DGV-prefixed names.
Imports System.IO
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO.Path
Imports JalbeRa
Imports JalbeRa.Core
Imports JalbeRa.Region
Imports JalbeRa.MySQL
Imports JalbeRa.Info.WinApp
Imports MySql.Data.MySqlClient
Imports JalbeRaExcel.Export
Imports System.Drawing.Text

Partial Public Class ucDGV

#Region "= Variables and constants ="
    ''' <summary>
    ''' One column definition, filled per dictionary row in AddingColumns. The position of an entry
    ''' in mColumns is also the reader ordinal and the grid cell index that FillDataGridView writes
    ''' to, so the list order must follow the stored procedure's result columns.
    ''' </summary>
    Public Structure DGVColumn
        Dim ColumnName As String
        Dim ColumnTitleResDef As String
        ''' <summary>
        ''' Set from the dictionary's "hide" flag; a hidden column is still added to the grid, but
        ''' invisible and tagged "hide".
        ''' </summary>
        Dim Hide As Boolean
        ''' <summary>
        ''' Always the opposite of Hide when built by AddingColumns; it decides which columns get
        ''' bold cells, totals-row bold and a place in PermanentColumns.
        ''' </summary>
        Dim Visible As Boolean
        ''' <summary>
        ''' AddingColumns sets 80 here, but the grid width itself comes from
        ''' GetColumnWidthFromRegistry.
        ''' </summary>
        Dim Width As Integer
        ''' <summary>
        ''' Dictionary position used when no stored display index is found for the column.
        ''' </summary>
        Dim DisplayIndex As Integer
        Dim RightAlign As Boolean
        ''' <summary>
        ''' True only when the dictionary format is empty; such text values pass through
        ''' CharsConversions.Charc_swli when the grid is filled.
        ''' </summary>
        Dim CharsConversion As Boolean
        ''' <summary>
        ''' "#" keeps date-time values as text without a midnight time part; a value starting with
        ''' "0" makes the cell numeric and also formats the sum in the totals row.
        ''' </summary>
        Dim Format As String
        Dim HeaderCellStyleFontBold As Boolean
        Dim ColumnCellStyleFontBold As Boolean
        Dim LastRowCellStyleFontBold As Boolean
        Dim Sortable As Boolean
        Dim IsReadOnly As Boolean
        ''' <summary>
        ''' Chooses what the totals row shows under this column: a record count, a sum, or nothing.
        ''' </summary>
        Dim TotalType As TypeOfBottomCellOfColumn
    End Structure
    ''' <summary>
    ''' The values 1 and 2 match the dictionary's "totaltype" codes; any other code becomes None.
    ''' </summary>
    Public Enum TypeOfBottomCellOfColumn As Integer
        None
        RecordCount
        Sum
    End Enum
    ''' <summary>
    ''' Passed unchanged to ExcelDGV.ToExcel on Excel export; the host may leave it Nothing.
    ''' </summary>
    Public data_types As List(Of String) = Nothing

    ''' <summary>
    ''' Connection supplied by the host through Initialize or MySqlConnection; the fill itself runs
    ''' on MySQLCommand's own connection.
    ''' </summary>
    Private mConnection As Connection
    ''' <summary>
    ''' Command whose reader provides the grid rows; it needs a Connection, which FillDataGridView
    ''' closes and reopens on every fill.
    ''' </summary>
    Private mMySQLCommand As MySqlCommand
    ''' <summary>
    ''' Column definitions in result-column order. AddingColumns clears and refills it on every
    ''' fill, so entries added through AddColumnInfo last only until then.
    ''' </summary>
    Private mColumns As New List(Of DGVColumn)
    ''' <summary>
    ''' Panel searched by SetFilterConditionInfo for filter labels and inputs; without it no filter
    ''' text is built.
    ''' </summary>
    Private mPanel As SplitterPanel
    Private mResourceManager As ResourceManager
    Private bDataGridViewIsSortable As Boolean = True
    Private bAllowPopupShowHideColumns As Boolean = True
    Private sStoredProcedureName As String
    Private sStoredProcedureDsId As String
    Private mSavePrinterSettings As New Drawing.Printing.PrinterSettings
    Private mSavePageSettings As New Drawing.Printing.PageSettings
    ''' <summary>
    ''' Printer and page settings picked in the last accepted print dialog; Print and btnPrint_Click
    ''' load them into the next dialog, so a choice lasts as long as the control.
    ''' </summary>
    Private SavePrinterSettings As New Drawing.Printing.PrinterSettings
    Private SavePageSettings As New Drawing.Printing.PageSettings
    ''' <summary>
    ''' Title and subtitles read by the print layout and the Excel export; ReportSubtitle2 is kept
    ''' but not passed by either.
    ''' </summary>
    Protected sReportTitle As String
    Protected sReportSubtitle As String
    Protected sReportSubtitle1 As String
    Protected sReportSubtitle2 As String
    ''' <summary>
    ''' Localized print labels, set by SetResourceManager and used by CommonPrintSettings for the
    ''' footer and page numbering.
    ''' </summary>
    Private sPrinted As String
    Private sPageSeparator As String
    Private sPageText As String
    Private sPartText As String
    Private sVelroro As Object = My.Application.Info.ProductName
    ''' <summary>
    ''' Private font file under the application's Fonts folder; it is loaded only when the file
    ''' exists.
    ''' </summary>
    Private strFontFile As String = Application.StartupPath & DirectorySeparatorChar & "Fonts" & DirectorySeparatorChar & "calibri.ttf"
    Private PrivateFonts As PrivateFontCollection = New PrivateFontCollection()
    ''' <summary>
    ''' Regular and bold grid fonts made from the private font in Initialize; when the font file is
    ''' absent they stay Nothing and the grid keeps its designer font.
    ''' </summary>
    Private fn, fb As System.Drawing.Font
    ''' <summary>
    ''' ID from column 0 of the row last left; dgvVelroroDGV_Sorted uses it to select that record
    ''' again after a sort.
    ''' </summary>
    Private CurrentRowID As Integer
    ''' <summary>
    ''' Name of an extra stored parameter whose column list is appended to VisibleColumns; blank
    ''' means no dynamic columns.
    ''' </summary>
    Private sDynamicVisibleColumnsRegKey As String
    ''' <summary>
    ''' Fixed folder for exports; the export handlers create it when missing, and every export
    ''' writes the same file names, replacing the previous file.
    ''' </summary>
    Private strExportPath As String = "C:" & DirectorySeparatorChar & "VelroroFailaiDarbiniai" & DirectorySeparatorChar & "_WorkingFiles" & DirectorySeparatorChar & "Exported"
    Private ExcelFile As String = strExportPath & DirectorySeparatorChar & "ucDGV.xls"
    Private CSVFile As String = strExportPath & DirectorySeparatorChar & "ucDGVcsv.txt"
    Private bShowDataGridViewFilter As Boolean
#End Region

#Region "= Properties ="
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("Connection to MySQL database")> _
    <System.ComponentModel.DefaultValue(GetType(JalbeRa.MySQL.Connection), Nothing)> _
    Public Property MySqlConnection() As JalbeRa.MySQL.Connection
        Get
            Return mConnection
        End Get
        Set(ByVal value As JalbeRa.MySQL.Connection)
            mConnection = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("MySQL command for DataGridView filling")> _
    <System.ComponentModel.DefaultValue(GetType(MySqlCommand), "")> _
    Public Property MySQLCommand As MySqlCommand
        Get
            Return mMySQLCommand
        End Get
        Set(ByVal value As MySqlCommand)
            mMySQLCommand = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("Resource Manager for User Control")> _
    Public Property ResourceManager As ResourceManager
        Get
            Return mResourceManager
        End Get
        Set(ByVal value As ResourceManager)
            mResourceManager = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("Separate SplitterPanel, mostly on top of window")> _
    Public Property SplitterPanel As SplitterPanel
        Get
            Return mPanel
        End Get
        Set(ByVal value As SplitterPanel)
            mPanel = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("Name of main stored procedure")> _
    Public Property StoredProcedureName As String
        Get
            Return sStoredProcedureName
        End Get
        Set(ByVal value As String)
            sStoredProcedureName = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("Dataset's ID from main stored procedure")> _
    Public Property StoredProcedureDsId As String
        Get
            Return sStoredProcedureDsId
        End Get
        Set(ByVal value As String)
            sStoredProcedureDsId = value
        End Set
    End Property

    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <Description("Text on Print button")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property btnPrintText As String
        Get
            Return btnPrint.Text
        End Get
        Set(ByVal value As String)
            btnPrint.Text = value
        End Set
    End Property

    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <Description("Text on Export button")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property btnMenuExportText As String
        Get
            Return btnMenuExport.Text
        End Get
        Set(ByVal value As String)
            btnMenuExport.Text = value
        End Set
    End Property

    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("Is sortable interior DataGridView?")> _
    Public Property DataGridViewIsSortable As Boolean
        Get
            Return bDataGridViewIsSortable
        End Get
        Set(ByVal value As Boolean)
            bDataGridViewIsSortable = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("Allow Show/Hide Columns Popup Form?")> _
    Public Property AllowPopupShowHideColumns As Boolean
        Get
            Return bAllowPopupShowHideColumns
        End Get
        Set(ByVal value As Boolean)
            bAllowPopupShowHideColumns = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("DataGridView columns collection")> _
    <System.ComponentModel.DefaultValue(GetType(DataGridViewColumnCollection), Nothing)> _
    Public ReadOnly Property DGVColumns() As DataGridViewColumnCollection
        Get
            Return dgvVelroroDGV.Columns
        End Get
    End Property

    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(GetType(Boolean), "True")> _
    Public WriteOnly Property ProgrammaticSortable As Boolean
        Set(ByVal value As Boolean)
            For Each col As DataGridViewColumn In dgvVelroroDGV.Columns
                col.SortMode = IIf(value, DataGridViewColumnSortMode.Programmatic, DataGridViewColumnSortMode.NotSortable)
            Next
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(GetType(Boolean), "False")> _
    Public WriteOnly Property NotSortable As Boolean
        Set(ByVal value As Boolean)
            For Each col As DataGridViewColumn In dgvVelroroDGV.Columns
                col.SortMode = IIf(value, DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Programmatic)
            Next
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <Description("Selection mode of interior DataGridView")> _
    Public Property DGVSelectionMode As DataGridViewSelectionMode
        Get
            Return dgvVelroroDGV.SelectionMode
        End Get
        Set(ByVal value As DataGridViewSelectionMode)
            dgvVelroroDGV.SelectionMode = value
        End Set
    End Property

    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property ReportTitle As String
        Get
            Return sReportTitle
        End Get
        Set(ByVal value As String)
            sReportTitle = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property ReportSubtitle As String
        Get
            Return sReportSubtitle
        End Get
        Set(ByVal value As String)
            sReportSubtitle = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property ReportSubtitle1 As String
        Get
            Return sReportSubtitle1
        End Get
        Set(ByVal value As String)
            sReportSubtitle1 = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property ReportSubtitle2 As String
        Get
            Return sReportSubtitle2
        End Get
        Set(ByVal value As String)
            sReportSubtitle2 = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property FilterConditionInfo As String
        Get
            Return laFilterCondition.Text
        End Get
        Set(ByVal value As String)
            laFilterCondition.Text = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DataGridView As DataGridView
        Get
            Return dgvVelroroDGV
        End Get
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property DataGridViewHint As String
        Get
            Return laDataGridViewHint.Text
        End Get
        Set(ByVal value As String)
            laDataGridViewHint.Text = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property ShowDataGridViewFilter As Boolean
        Get
            Return bShowDataGridViewFilter
        End Get
        Set(ByVal value As Boolean)
            bShowDataGridViewFilter = value
        End Set
    End Property

    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property DisplayColumns As String
        Get
            Try
                ' Example key: procedure "prc_x" with dataset "1" reads
                ' "prc_x_1_dgvDisplayColumns".
                Return VelroroRegistry.GetVelroroParameter(Me.StoredProcedureName & "_" & Me.StoredProcedureDsId & "_dgvDisplayColumns", "")
            Catch ex As System.Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            VelroroRegistry.SetVelroroParameter(Me.StoredProcedureName & "_" & Me.StoredProcedureDsId & "_dgvDisplayColumns", value)
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public ReadOnly Property VisibleColumns As String
        Get
            Dim sColumns As String
            ' Lists are appended as they are, so "|a|b|" and "|c|" give "|a|b||c|", in which "|c|"
            ' is still found.
            sColumns = PermanentVisibleColumns & DynamicVisibleColumns
            Return If(Trim(sColumns) <> "", sColumns, DisplayColumns)
        End Get
    End Property

    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property DisplayColumnsWidths As String
        Get
            Try
                Return VelroroRegistry.GetVelroroParameter(Me.StoredProcedureName & "_" & Me.StoredProcedureDsId & "_dgvDisplayColumnsWidths", "")
            Catch ex As System.Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            VelroroRegistry.SetVelroroParameter(Me.StoredProcedureName & "_" & Me.StoredProcedureDsId & "_dgvDisplayColumnsWidths", value)
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property DisplayColumnsDisplayIndexes As String
        Get
            Try
                Return VelroroRegistry.GetVelroroParameter(Me.StoredProcedureName & "_" & Me.StoredProcedureDsId & "_dgvDisplayColumnsDisplayIndexes", "")
            Catch ex As System.Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            VelroroRegistry.SetVelroroParameter(Me.StoredProcedureName & "_" & Me.StoredProcedureDsId & "_dgvDisplayColumnsDisplayIndexes", value)
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property PermanentColumns As String
        Get
            Try
                Return VelroroRegistry.GetVelroroParameter(Me.StoredProcedureName & "_" & Me.StoredProcedureDsId & "_dgvPermanentColumns", "")
            Catch ex As System.Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            VelroroRegistry.SetVelroroParameter(Me.StoredProcedureName & "_" & Me.StoredProcedureDsId & "_dgvPermanentColumns", value)
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public ReadOnly Property PermanentVisibleColumns As String
        Get
            Dim sColumns As String = VelroroRegistry.GetVelroroParameter(Me.StoredProcedureName & "_" & Me.StoredProcedureDsId & "_dgvPermanentVisibleColumns", "")
            Return If(Trim(sColumns) <> "", sColumns, PermanentColumns)
        End Get
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property DynamicVisibleColumnsRegKey As String
        Get
            Return sDynamicVisibleColumnsRegKey
        End Get
        Set(value As String)
            sDynamicVisibleColumnsRegKey = value
        End Set
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public ReadOnly Property DynamicVisibleColumns As String
        Get
            Return If(Trim(DynamicVisibleColumnsRegKey) <> "", VelroroRegistry.GetVelroroParameter(DynamicVisibleColumnsRegKey, ""), "")
        End Get
    End Property
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Default Public ReadOnly Property ParamByColumnName(ByVal sColName As String) As String
        Get
            ParamByColumnName = ""
            ' Needs at least two rows; a grid holding only the totals row returns "".
            If DataGridView.Rows.Count > 1 Then
                For Each row As DataGridViewRow In DataGridView.Rows
                    If row IsNot Nothing AndAlso row.Cells IsNot Nothing AndAlso row.Cells(sColName).Value IsNot Nothing Then
                        ' A value equal to the header text is skipped, as is any text comparing at
                        ' or below "#0" in string order, so an empty cell never qualifies.
                        If LCase(Trim(row.Cells(sColName).Value.ToString)) <> LCase(Trim(row.Cells(sColName).OwningColumn.HeaderText)) AndAlso Trim(row.Cells(sColName).Value.ToString) > "#0" Then
                            Return row.Cells(sColName).Value.ToString
                        End If
                    End If
                Next
            End If
        End Get
    End Property

    ''' <summary>
    ''' Grid events re-raised with the inner grid as sender, so host forms can handle them without
    ''' reaching into the control.
    ''' </summary>
    <Category("ucDGV")> _
    <System.ComponentModel.Browsable(True)> _
    Public Shadows Event DGVCellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Shadows Event DGVRowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)
    Public Shadows Event DGVRowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Shadows Event DGVRowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
    Public Shadows Event DGVCellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
    Public Shadows Event DGVCellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
    Public Shadows Event DGVColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
    Public Shadows Event DGVPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    Public Shadows Event DGVRowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
    Public Shadows Event DGVSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Shadows Event DGVRowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Shadows Event DGVScroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
    Public Shadows Event DGVCellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
    Public Shadows Event DGVCellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
    Public Shadows Event DGVCellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Shadows Event DGVCellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    ''' <summary>
    ''' Passed to the XML export form; the host sets them before that menu item is used.
    ''' </summary>
    Public ReportingPeriod As String
    Public FlowCode As String
#End Region

#Region "= Methods ="
    ''' <summary>
    ''' Applies the shared page layout to a DGVPrinter: localized title and subtitle on every page,
    ''' page numbers in the footer with the total count, data-width columns and a centred table.
    ''' Errors are reported and leave the printer partly set.
    ''' </summary>
    Private Sub CommonPrintSettings(ByVal Printer As DGVPrinterHelper.DGVPrinter)
        Try
            Dim X, Y, Z As String
            X = "" : Y = "" : Z = ""

            With Printer
                .Title = sReportTitle
                .DocName = .Title
                .TitleFont = New System.Drawing.Font("Tahoma", 10, FontStyle.Bold, GraphicsUnit.Point)
                .TitlePrint = DGVPrinterHelper.DGVPrinter.PrintLocation.All
                .TitleSpacing = 15
                .SubTitle = sReportSubtitle
                .SubTitleFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
                .SubTitleFont = New System.Drawing.Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point)
                .SubTitleAlignment = StringAlignment.Near
                .SubTitlePrint = DGVPrinterHelper.DGVPrinter.PrintLocation.All
                .SubTitleSpacing = 20
                .PageNumbers = True
                .PageNumberInHeader = False
                .ShowTotalPageNumber = True
                ' Page numbering pieces are padded with spaces here, so the resource strings
                ' themselves need no surrounding spaces.
                .PageSeparator = " " & sPageSeparator & " "
                .PageText = sPageText & " "
                .PartText = "  " & sPartText & " "
                .PageNumberPrint = DGVPrinterHelper.DGVPrinter.PrintLocation.All
                .ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.DataWidth
                .HeaderCellAlignment = StringAlignment.Near
                ' Footer joins the localized "printed" label, the current time, a run of spaces
                ' and the application product name.
                .Footer = (sPrinted & " " & Now() & "          ") + sVelroro
                .FooterFormat.Alignment = StringAlignment.Near
                .FooterPrint = DGVPrinterHelper.DGVPrinter.PrintLocation.All
                .FooterFont = New System.Drawing.Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point)
                .FooterSpacing = 15
                .TableAlignment = DGVPrinterHelper.DGVPrinter.Alignment.Center
                .PrintDialogSettings.AllowPrintToFile = True
            End With

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.CommonPrintSettings")
        End Try

    End Sub
    ''' <summary>
    ''' Sets up the control and fills it once. Resources come first because the menu texts use them,
    ''' and the connection, command and procedure names must be stored before FillDataGridView runs.
    ''' Errors are reported and stop the remaining steps.
    ''' </summary>
    Public Sub Initialize(ByVal aConnection As Connection, _
                          ByVal aMySQLCommand As MySqlCommand, _
                          ByVal aStoredProcName As String, _
                          ByVal aStoredProcDsId As String, _
                          ByVal aDGVFontSize As Integer, _
                          ByVal aCulture As String, _
                          ByVal aResourcesPath As String, _
                          ByVal aReportTitle As String, _
                          ByVal aSplitterPanel As SplitterPanel, _
                          Optional ByVal aBaseName As String = "resource", _
                          Optional ByVal aDGVSelectionMode As DataGridViewSelectionMode = DataGridViewSelectionMode.FullRowSelect)
        Try
            ' Creates the ResourceManager and loads the print labels; every later
            ' GetResourceString call here depends on it.
            SetResourceManager(aCulture, aResourcesPath, aBaseName)
            mConnection = aConnection
            mMySQLCommand = aMySQLCommand
            sStoredProcedureName = aStoredProcName
            sStoredProcedureDsId = aStoredProcDsId
            SplitterPanel = aSplitterPanel

            ' Menu items are cleared before adding, so the Excel item is index 0 and the CSV item
            ' index 1, which the AddHandler lines rely on.
            btnMenuExport.Menu = cmsMenuButton
            cmsMenuButton.Items.Clear()
            cmsMenuButton.Items.Add(ResourceManager.GetResourceString("MS Excel", "MS Excel"))
            AddHandler cmsMenuButton.Items(0).Click, AddressOf btnToExcel_Click

            cmsMenuButton.Items.Add(ResourceManager.GetResourceString("csv", "Tekstas(csv)"))
            AddHandler cmsMenuButton.Items(1).Click, AddressOf btnToCSV_Click

            Dim iIndex As Integer = 2

            ' Only these two procedure names get a third item, added at index 2 and wired to the
            ' XML export.
            If Trim(LCase(aStoredProcName)) = "prc_intrastat_export" Or Trim(LCase(aStoredProcName)) = "prc_intrastat_import" Then
                cmsMenuButton.Items.Add("Intrastat XML")
                AddHandler cmsMenuButton.Items(iIndex).Click, AddressOf btnToIntrastatXML_Click
            End If

            ShowDataGridViewFilter = True

            ' Loading the font file adds one family, so Families(0) is that font; the grid's
            ' default cell font then comes from it at the requested size.
            If File.Exists(strFontFile) Then
                PrivateFonts.AddFontFile(strFontFile)
                fn = New System.Drawing.Font(PrivateFonts.Families(0), aDGVFontSize, FontStyle.Regular, GraphicsUnit.Point)
                fb = New System.Drawing.Font(PrivateFonts.Families(0), aDGVFontSize, FontStyle.Bold, GraphicsUnit.Point)
                dgvVelroroDGV.DefaultCellStyle.Font = fn
            End If

            ' DoubleBuffered is a protected member of Control, so it is set through reflection
            ' with NonPublic binding to reduce flicker while the grid repaints.
            dgvVelroroDGV.GetType.InvokeMember("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.SetProperty, Nothing, dgvVelroroDGV, New Object() {True})

            ' Empty sort arguments make FillDataGridView sort by the first visible column,
            ' ascending.
            FillDataGridView("", "")

            ReportTitle = aReportTitle

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.Initialize")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the filter summary from the panel: a label's text is listed when a TextBox, ComboBox
    ''' or CheckedListBox whose Tag equals the label's Name holds a value. For example, a filled
    ''' text box tagged for a "Date" label and a drop-down list at index 2 tagged for "Client" give
    ''' the "Filter" resource, then ": Date | Client".
    ''' </summary>
    Public Sub SetFilterConditionInfo()
        Try
            Dim strConditionInfo As String

            If SplitterPanel Is Nothing Then Exit Sub
            strConditionInfo = ""

            Dim lst1 As New List(Of Control), lst2 As New List(Of Control), lst3 As New List(Of Control), lst4 As New List(Of Control)
            ' Collects one list of controls for each searched type from the splitter panel.
            FindControlsRecursive(lst1, SplitterPanel, GetType(System.Windows.Forms.Label))
            FindControlsRecursive(lst2, SplitterPanel, GetType(System.Windows.Forms.TextBox))
            FindControlsRecursive(lst3, SplitterPanel, GetType(System.Windows.Forms.ComboBox))
            FindControlsRecursive(lst4, SplitterPanel, GetType(System.Windows.Forms.CheckedListBox))
            ' Matching compares the label's Name with the control's Tag, both trimmed and
            ' lowercased; the text follows label order, and a label matching several set controls
            ' is listed once per control.
            For Each lbl As Label In lst1
                For Each t As TextBox In lst2
                    If LCase(Trim(lbl.Name)) = LCase(Trim(t.Tag)) AndAlso Trim(t.Text) <> "" Then
                        strConditionInfo = strConditionInfo & If(Trim(strConditionInfo) <> "", " | ", "") & Trim(lbl.Text)
                    End If
                Next
                For Each cb As ComboBox In lst3
                    If LCase(Trim(lbl.Name)) = LCase(Trim(cb.Tag)) Then
                        If cb.DropDownStyle = ComboBoxStyle.DropDownList Then
                            ' In a drop-down list, index 0 counts as no filter; any other index,
                            ' including -1, counts as set.
                            If cb.SelectedIndex <> 0 Then
                                strConditionInfo = strConditionInfo & If(Trim(strConditionInfo) <> "", " | ", "") & Trim(lbl.Text)
                            End If
                        ElseIf cb.DropDownStyle = ComboBoxStyle.DropDown Then
                            If Trim(cb.Text) <> "" Then
                                strConditionInfo = strConditionInfo & If(Trim(strConditionInfo) <> "", " | ", "") & Trim(lbl.Text)
                            End If
                        End If
                    End If
                Next
                For Each c As CheckedListBox In lst4
                    If LCase(Trim(lbl.Name)) = LCase(Trim(c.Tag)) Then
                        If c.CheckedItems.Count > 0 Then strConditionInfo = strConditionInfo & If(Trim(strConditionInfo) <> "", " | ", "") & Trim(lbl.Text)
                    End If
                Next
            Next
            ' With nothing set the text becomes the "Filter" resource followed by the "None"
            ' resource.
            If Trim(strConditionInfo) <> "" Then
                FilterConditionInfo = ResourceManager.GetResourceString("Filter", "Filtras") & ": " & strConditionInfo
            Else
                FilterConditionInfo = ResourceManager.GetResourceString("Filter", "Filtras") & ": " & ResourceManager.GetResourceString("None", "Nėra")
            End If

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.SetFilterConditionInfo")
        End Try
    End Sub
    Public Sub SetFocusDGV()
        Try
            dgvVelroroDGV.Focus()
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.SetFocusDGV")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the grid into a new DataSet with one table of the given name: one column per grid
    ''' column, hidden ones included, and one row per grid row, the totals row included. On any
    ''' error the function returns Nothing.
    ''' </summary>
    Public Function GetDataSetFromDataGridView(ByVal sDataTableName As String) As DataSet
        Dim dsDataSet As New DataSet
        Try
            Dim dcDataColumn As DataColumn
            Dim drdataRow As DataRow

            dsDataSet.Tables.Add(sDataTableName)

            For Each dgvColumn As DataGridViewColumn In dgvVelroroDGV.Columns
                'Append New Data column to DataTable.Columns
                dcDataColumn = New DataColumn(dgvColumn.Name)
                dsDataSet.Tables(sDataTableName).Columns.Add(dcDataColumn)
            Next

            For iRowIndex As Integer = 0 To dgvVelroroDGV.Rows.Count - 1
                drdataRow = dsDataSet.Tables(sDataTableName).Rows.Add

                For Each dgvColumn As DataGridViewColumn In dgvVelroroDGV.Columns
                    ' Column index is the same in grid and table because the table columns were
                    ' added in grid column order.
                    drdataRow(dgvColumn.Index) = dgvVelroroDGV.Rows(iRowIndex).Cells(dgvColumn.Index).Value
                Next
            Next

            GetDataSetFromDataGridView = dsDataSet

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.GetDataSetFromDataGridView")
        End Try
    End Function
    ''' <summary>
    ''' Appends a definition; the next AddingColumns clears the list and reloads it from the
    ''' dictionary.
    ''' </summary>
    Public Sub AddColumnInfo(ByVal aColumn As DGVColumn)
        Try
            mColumns.Add(aColumn)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.AddColumnInfo")
        End Try
    End Sub
    Public Sub ClearColumnsInfo()
        Try
            mColumns.Clear()
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.ClearColumns")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the name of the definition at that position only when it appears bar-framed in
    ''' VisibleColumns; otherwise, or when the index is out of range, it returns "".
    ''' </summary>
    Public Function ColumnNameByIndex(ByVal ColIdx As Integer) As String
        ColumnNameByIndex = ""
        Try
            ColumnNameByIndex = If(VisibleColumns.Contains("|" & mColumns(ColIdx).ColumnName & "|"), mColumns(ColIdx).ColumnName, "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.ColumnNameByIndex")
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds mColumns and the grid columns from prc_get_fields_in_dataset_from_sp, then applies
    ''' stored widths, display order and visibility. It exits without changing anything when that
    ''' procedure does not exist.
    ''' </summary>
    Public Sub AddingColumns()
        ' A Connection object of its own is used because FillDataGridView calls this while its
        ' command's reader is still open; it is closed in Finally.
        Dim aConnection As New Connection(True, "", "", "", "", "")
        Try
            Dim sFields, sField As String
            Dim dgv As DataGridView
            Dim column As DGVColumn

            sFields = ""
            dgv = dgvVelroroDGV

            'Jei nera reiksmes caption lauko, vadinasi, procedura negrazina stulpeliu zodyno, todel isejam is procedures
            If Not DB.ExistStoredProcedure("prc_get_fields_in_dataset_from_sp", aConnection.Connection) Then Exit Sub
            ' The grid is hidden during the rebuild and shown again at the end; an error leaves it
            ' hidden.
            dgv.Visible = False

            Dim lstColumns As List(Of DGVColumn) = mColumns
            mColumns.Clear()
            Dim sCmd As String = _
            "call prc_get_fields_in_dataset_from_sp(@sp_name, @ds_id)"
            Using myCommand As New MySqlCommand(sCmd, aConnection.Connection)
                myCommand.Parameters.AddWithValue("@sp_name", Trim(StoredProcedureName))
                myCommand.Parameters.AddWithValue("@ds_id", Trim(StoredProcedureDsId))
                myCommand.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using ColumnsInput = myCommand.ExecuteReader
                    Do While ColumnsInput.Read

                        ' Each dictionary row becomes one definition, in the order the dictionary
                        ' returns them, which must be the order of the data procedure's result
                        ' columns.
                        column.ColumnName = ColumnsInput("col_name")
                        column.ColumnTitleResDef = CharsConversions.Charc_swli(ColumnsInput("col_caption"))
                        column.Hide = ColumnsInput("hide") = 1
                        column.Visible = Not column.Hide
                        column.Width = 80
                        column.DisplayIndex = ColumnsInput("display_index")
                        ' "" or "#" gives left alignment; any other format, such as "0.00", aligns
                        ' right.
                        column.RightAlign = CBool(If(Trim(ColumnsInput("num_format")) = "" Or Trim(ColumnsInput("num_format")) = "#", 0, 1))
                        column.CharsConversion = CBool(If(Trim(ColumnsInput("num_format")) <> "", 0, 1))
                        column.Format = Trim(ColumnsInput("num_format"))
                        column.HeaderCellStyleFontBold = True
                        column.ColumnCellStyleFontBold = ColumnsInput("bold") = 1
                        column.LastRowCellStyleFontBold = True
                        column.Sortable = ColumnsInput("sortable") = 1
                        column.IsReadOnly = ColumnsInput("readonly") = 1
                        ' Example: totaltype 2 gives Sum, 1 gives RecordCount, and 0 or 5 gives
                        ' None.
                        column.TotalType = If(ColumnsInput("totaltype") = 1, 1, If(ColumnsInput("totaltype") = 2, 2, 0))

                        ' Only visible columns not flagged as dynamic enter the permanent list.
                        If column.Visible And ColumnsInput("dyn_col") <> 1 Then
                            sFields = sFields & "|" & column.ColumnName
                        End If

                        mColumns.Add(column)

                    Loop
                    ' Example: columns "name" and "qty" give "|name|qty|"; no columns give "".
                    PermanentColumns = sFields & If(Trim(sFields) <> "", "|", "")
                    ColumnsInput.Close()
                    aConnection.Connection.Close()
                End Using
            End Using
            lstColumns = Nothing

            dgv.Rows.Clear()
            dgv.Columns.Clear()
            ' While Tag is "n" the width and display-index handlers skip ToRegistry, so adding
            ' columns does not rewrite the stored lists from a half-built grid before the
            ' remaining columns read their saved widths.
            dgvVelroroDGV.Tag = "n" 'no events yet
            For i As Integer = 0 To mColumns.Count - 1
                If Not mColumns(i).Hide Then
                    ' Header text is the resource entry keyed by column name, falling back to the
                    ' dictionary caption.
                    dgv.Columns.Add(mColumns(i).ColumnName, ResourceManager.GetResourceString(mColumns(i).ColumnName, mColumns(i).ColumnTitleResDef))

                    dgv.Columns(mColumns(i).ColumnName).Visible = True
                    ' Width comes from the stored lists by name, defaulting to 80 when the column
                    ' is not stored or its width is not positive.
                    dgv.Columns(mColumns(i).ColumnName).Width = GetColumnWidthFromRegistry(mColumns(i).ColumnName)
                    If mColumns(i).RightAlign Then dgv.Columns(mColumns(i).ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgv.Columns(mColumns(i).ColumnName).HeaderCell.Style.Font = dgv.DefaultCellStyle.Font
                    If mColumns(i).HeaderCellStyleFontBold Then dgv.Columns(mColumns(i).ColumnName).HeaderCell.Style.Font = JalbeRa.Core.Font.ToBold(dgv.Columns(mColumns(i).ColumnName).HeaderCell.Style.Font)
                    If mColumns(i).Sortable Then dgv.Columns(mColumns(i).ColumnName).SortMode = DataGridViewColumnSortMode.Programmatic Else dgv.Columns(mColumns(i).ColumnName).SortMode = DataGridViewColumnSortMode.NotSortable
                    ' Read-only columns get the control background colour, editable ones the
                    ' window colour.
                    If mColumns(i).IsReadOnly Then dgv.Columns(mColumns(i).ColumnName).ReadOnly = True : dgv.Columns(mColumns(i).ColumnName).DefaultCellStyle.BackColor = SystemColors.Control Else dgv.Columns(mColumns(i).ColumnName).ReadOnly = False : dgv.Columns(mColumns(i).ColumnName).DefaultCellStyle.BackColor = SystemColors.Window
                Else
                    ' Hidden columns are still added so that every definition has a grid column at
                    ' the same position for FillDataGridView's positional writes.
                    dgv.Columns.Add(mColumns(i).ColumnName, ResourceManager.GetResourceString(mColumns(i).ColumnName, mColumns(i).ColumnTitleResDef))
                    dgv.Columns(mColumns(i).ColumnName).Visible = False
                    dgv.Columns(mColumns(i).ColumnName).Tag = "hide"
                End If
            Next
            sField = "-1"
            ' For each visible grid column, the stored display index is applied, or the dictionary
            ' position when none is stored.
            For iLOWER As Integer = 0 To dgvVelroroDGV.Columns.Count - 1
                For j As Integer = 0 To mColumns.Count - 1
                    'Pirmiausia reikia patikrinti, ar rodomas stulpelis, nes kitaip, jei nerodomas, po to registre jo numeris ir jo DisplayIndex pas kita nerodomo stulpelio eile
                    If dgvVelroroDGV.Columns(iLOWER).Visible And LCase(Trim(dgvVelroroDGV.Columns(iLOWER).Name)) = LCase(Trim(mColumns(j).ColumnName)) Then
                        sField = GetColumnDisplayIndexFromRegistry(mColumns(j).ColumnName)
                        ' An index the grid rejects, such as one beyond the column count, is
                        ' ignored and the column keeps its current position.
                        Try
                            dgvVelroroDGV.Columns(mColumns(iLOWER).ColumnName).DisplayIndex = CInt(If(sField <> -1, sField, mColumns(iLOWER).DisplayIndex))
                        Catch ex As System.Exception
                        End Try
                        Exit For
                    End If
                Next
            Next

            ' Saves the layout just applied, while Tag is still "n"; the stored lists reflect
            ' dictionary visibility, since the user's column choice is applied only afterwards.
            ToRegistry()
            ' From here on, width and order changes by the user are saved by the change handlers.
            dgvVelroroDGV.Tag = ""
            dgv.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            dgv.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            dgv.CellBorderStyle = DataGridViewCellBorderStyle.Single
            dgv.GridColor = Color.Black

            ' Applies VisibleColumns last, so the user's column choice overrides the dictionary
            ' visibility set above.
            ShowHideDGVColumns()
            dgv.Visible = True
            dgv = Nothing

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.AddingColumns")
        Finally
            aConnection.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads all rows from MySQLCommand into the grid, sorts them, then appends a totals row.
    ''' Passing an empty column name sorts by the first visible column ascending. Errors are
    ''' reported, the reader is closed, and the wait cursor is reset.
    ''' </summary>
    Public Sub FillDataGridView(ByVal SortByColumn As String, ByVal SortDir As String)
        Dim ColumnsInput As MySqlDataReader = Nothing
        Try
            Dim dgv As DataGridView = dgvVelroroDGV
            Me.Cursor = Cursors.WaitCursor
            Dim CountRows As Integer = 0
            Dim CountColumns As Integer = 0

            dgv.Rows.Clear()
            ' The command's connection is always reopened, so each fill starts on a fresh open
            ' connection.
            If MySQLCommand.Connection.State <> ConnectionState.Closed Then MySQLCommand.Connection.Close()
            MySQLCommand.Connection.Open()
            ' The data query gets four times the configured timeout, the session command below the
            ' plain timeout.
            MySQLCommand.CommandTimeout = ConnInfo.GetMySQLDataTimeout * 4

            ' The session timeouts are sent before the reader opens, since the connection cannot
            ' run another command while the reader is open.
            Dim mySQLconcCommand As New MySqlCommand("set net_write_timeout=99999; set net_read_timeout=99999", MySQLCommand.Connection)
            mySQLconcCommand.CommandTimeout = ConnInfo.GetMySQLDataTimeout
            mySQLconcCommand.ExecuteNonQuery()

            Dim CommandText As String = DB.CommandAsStringApho(MySQLCommand)
            ' Columns are rebuilt after the reader opens, so AddingColumns and this fill see the
            ' same procedure name and dataset id.
            ColumnsInput = MySQLCommand.ExecuteReader()

            AddingColumns()
            ' One running sum per definition, indexed by the same position as the cells.
            Dim DGVSumColumnValues(mColumns.Count - 1) As Double

            ' The first visible column that is listed in VisibleColumns, or any visible column
            ' when that list is empty, becomes the sort column; later columns are skipped because
            ' SortByColumn is no longer blank.
            For i = 0 To mColumns.Count - 1
                DGVSumColumnValues(i) = 0
                If mColumns(i).Visible And Trim(SortByColumn) = "" And (VisibleColumns.Contains("|" & mColumns(i).ColumnName & "|") Or Trim(VisibleColumns) = "") Then
                    SortByColumn = mColumns(i).ColumnName
                    SortDir = "asc"
                    If dgv.Columns(SortByColumn).SortMode <> DataGridViewColumnSortMode.NotSortable Then dgv.Columns(SortByColumn).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                End If
            Next

            ' The culture's decimal separator and the other one of "," and "." let values written
            ' with either separator parse.
            Dim strDecimalSeparator As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Dim strOtherDecimalSeparator As String = If(strDecimalSeparator = ",", ".", ",")
            Do While ColumnsInput.Read()
                ' Each record adds a row and then writes into the grid's last row, so this relies
                ' on that row being the one just added.
                dgv.Rows.Add()
                CountColumns = 0
                ' Reader ordinal and cell index advance together, so mColumns must have exactly as
                ' many entries, in the same order, as the result has fields.
                For Each column As DGVColumn In mColumns
                    ' Example: a date-time whose text ends in " 00:00:00" keeps only its date
                    ' part; a DBNull value has type name "DBNull" and falls through to the text
                    ' branch as "".
                    If Trim(column.Format) = "#" And LCase(Trim(ColumnsInput(CountColumns).GetType.Name)) = "datetime" Then
                        dgvVelroroDGV.Rows(dgvVelroroDGV.Rows.Count - 1).Cells(CountColumns).Value = If(IsDBNull(ColumnsInput(CountColumns)), "", ColumnsInput(CountColumns).ToString.Replace(" 00:00:00", "").Replace(" 0:00:00", "").Replace(" 12:00:00 AM", ""))
                    ElseIf Mid(Trim(column.Format), 1, 1) = "0" Then
                        ' With a "," culture and format "0.00", the text "1234.50" becomes 1234.5;
                        ' a DBNull value converts the format itself, so "0.00" gives 0 and "0"
                        ' gives 0.
                        dgvVelroroDGV.Rows(dgvVelroroDGV.Rows.Count - 1).Cells(CountColumns).Value = If(IsDBNull(ColumnsInput(CountColumns)), If(Trim(column.Format) = "0", Convert.ToInt32("0"), Convert.ToDecimal(Trim(column.Format).Replace(",", strDecimalSeparator).Replace(".", strDecimalSeparator))), If(Trim(column.Format) = "0", Convert.ToInt32(ColumnsInput(CountColumns).ToString), Convert.ToDecimal(ColumnsInput(CountColumns).ToString.Replace(",", strDecimalSeparator).Replace(".", strDecimalSeparator))))
                    Else
                        ' Remaining formats store text: DBNull becomes "", and only columns with
                        ' an empty format pass through Charc_swli.
                        dgvVelroroDGV.Rows(dgvVelroroDGV.Rows.Count - 1).Cells(CountColumns).Value = If(IsDBNull(ColumnsInput(CountColumns)), "", If(column.CharsConversion, CharsConversions.Charc_swli(ColumnsInput(CountColumns).ToString), ColumnsInput(CountColumns).ToString))
                    End If
                    If column.Visible And column.ColumnCellStyleFontBold Then dgv.Rows(dgv.Rows.Count - 1).Cells(column.ColumnName).Style.Font = New System.Drawing.Font(dgv.DefaultCellStyle.Font, FontStyle.Bold)
                    ' Only Sum columns accumulate, and only values that parse as Double under the
                    ' current culture.
                    If column.TotalType = TypeOfBottomCellOfColumn.Sum Then
                        Dim RowResult As Double
                        Dim RowString As String
                        ' Example with a "," culture: text "7.25" becomes "7,25" and adds 7.25;
                        ' text that does not parse adds nothing.
                        RowString = ColumnsInput(CountColumns).ToString.Replace(strOtherDecimalSeparator, strDecimalSeparator)
                        If Double.TryParse(RowString, RowResult) Then
                            DGVSumColumnValues(CountColumns) += CDbl(If(IsDBNull(ColumnsInput(CountColumns)), "0", RowString))
                        End If
                    End If
                    CountColumns += 1
                Next
                CountRows += 1
            Loop

            ' SortByColumn must name an existing column here; when no column qualified, the lookup
            ' throws and the Catch block reports it before any totals row is added.
            If dgv.Columns(SortByColumn).SortMode <> DataGridViewColumnSortMode.NotSortable Then dgv.Sort(dgv.Columns(SortByColumn), IIf(LCase(Trim(SortDir)) = "asc", System.ComponentModel.ListSortDirection.Ascending, System.ComponentModel.ListSortDirection.Descending))
            ' The totals row is added after the sort, so it is the last row; header clicks refill
            ' rather than re-sort, which keeps it there.
            dgv.Rows.Add()

            dgv.Rows(dgv.Rows.Count - 1).DefaultCellStyle.Font = dgv.DefaultCellStyle.Font
            CountColumns = 0
            For Each column As DGVColumn In mColumns
                ' Hidden columns get no value in the totals row.
                If Not column.Visible Then dgv.Rows(dgv.Rows.Count - 1).Cells(CountColumns).Value = Nothing
                If column.TotalType = TypeOfBottomCellOfColumn.RecordCount Then
                    ' Example: 12 records give the "Total" resource text followed by ": 12".
                    dgv.Rows(dgv.Rows.Count - 1).Cells(CountColumns).Value = ResourceManager.GetResourceString("Total", "Iš viso") & ": " & CountRows.ToString
                ElseIf column.TotalType = TypeOfBottomCellOfColumn.Sum Then
                    If Trim(column.Format) <> "" Then
                        ' A sum of 1234.5 with format "0.00" shows "1234.50", using the culture's
                        ' decimal separator.
                        dgv.Rows(dgv.Rows.Count - 1).Cells(CountColumns).Value = DGVSumColumnValues(CountColumns).ToString(column.Format)
                    Else
                        dgv.Rows(dgv.Rows.Count - 1).Cells(CountColumns).Value = DGVSumColumnValues(CountColumns).ToString
                    End If
                End If
                ' Every visible cell of the totals row is bold.
                If column.Visible Then dgv.Rows(dgv.Rows.Count - 1).Cells(CountColumns).Style.Font = JalbeRa.Core.Font.ToBold(dgv.Rows(dgv.Rows.Count - 1).DefaultCellStyle.Font)
                CountColumns += 1
            Next

            Me.Cursor = Cursors.Default
            dgv = Nothing
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Exception.ExceptionMessage(ex.Message, "ucDGV.FillDataGridView")
        Finally
            ' The reader is closed on every path, error or not.
            If ColumnsInput IsNot Nothing Then ColumnsInput.Close()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Saves names, widths and display indexes of the visible grid columns as three lists aligned
    ''' by position. Example: visible "a" at width 100 and "c" at width 60 store "a|c" and "100|60".
    ''' When no column is visible the trimming of the names fails and the Catch block reports it,
    ''' storing nothing.
    ''' </summary>
    Public Sub ToRegistry()
        Try
            Dim Columns As String = ""
            Dim Widths As String = ""
            ' Starting with a bar frames every index as "|n|"; the outer bars are cut off before
            ' storing. Example: display indexes 0 and 2 give "|0|2|", and "0|2" is stored.
            Dim DisplayIndexes As String = "|"
            ' A grid without columns shows a message and stores nothing.
            If dgvVelroroDGV.Columns.Count = 0 Then
                MessageBox.Show("Nerasta nei vieno stulpelio... Gal pamiršote procedūroje prc_intrastat_export pakeisti procedūros pavadinimą iterpiant į tbl_fields_in_datasets_from_sp?")
                Exit Sub
            End If
            ' Columns are taken in collection order, not display order, so the i-th entry of each
            ' list describes the same column.
            For i As Integer = 0 To dgvVelroroDGV.Columns.Count - 1
                If dgvVelroroDGV.Columns(i).Visible Then
                    Columns = Columns & dgvVelroroDGV.Columns(i).Name & "|"
                    Widths = Widths & dgvVelroroDGV.Columns(i).Width.ToString & "|"
                    DisplayIndexes = DisplayIndexes & dgvVelroroDGV.Columns(i).DisplayIndex.ToString & "|"
                End If
            Next

            ' The trailing bar is cut from the names and widths.
            DisplayColumns = Mid(Columns, 1, Columns.Length - 1)
            DisplayColumnsWidths = Mid(Widths, 1, Widths.Length - 1)
            ' GetColumnDisplayIndexFromRegistry reads a stored 0 back as a real position.
            DisplayColumnsDisplayIndexes = Mid(DisplayIndexes, 2, DisplayIndexes.Length - 2)

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.ToRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a column's stored width by name, case-insensitive and trimmed. Example: names "a|c"
    ''' with widths "100|60" give "60" for "C"; an unlisted name, a width of 0 or less, or an error
    ''' gives "80".
    ''' </summary>
    Public Function GetColumnWidthFromRegistry(ByVal aColumnName As String) As String
        GetColumnWidthFromRegistry = "80"
        Try
            If Trim(DisplayColumns) <> "" And Trim(DisplayColumnsWidths) <> "" Then
                Dim ColNames() As String = DisplayColumns.Split("|")
                Dim ColWidths() As String = DisplayColumnsWidths.Split("|")
                For i As Integer = 0 To ColNames.Count - 1
                    If LCase(Trim(ColNames(i))) = LCase(Trim(aColumnName)) Then
                        GetColumnWidthFromRegistry = If(ColWidths(i) > 0, ColWidths(i), 80)
                        Exit For
                    End If
                Next
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.GetColumnWidthFromRegistry")
        End Try
    End Function
    ''' <summary>
    ''' Looks up a column's stored display index by name; "-1" means none stored, and AddingColumns
    ''' then uses the dictionary position. A negative stored value also returns -1.
    ''' </summary>
    Public Function GetColumnDisplayIndexFromRegistry(ByVal aColumnName As String) As String
        GetColumnDisplayIndexFromRegistry = "-1"
        Try
            If Trim(DisplayColumns) <> "" And Trim(DisplayColumnsDisplayIndexes) <> "" Then
                Dim ColNames() As String = DisplayColumns.Split("|")
                Dim ColDisplayIndexes() As String = DisplayColumnsDisplayIndexes.Split("|")
                For i As Integer = 0 To ColNames.Count - 1
                    If LCase(Trim(ColNames(i))) = LCase(Trim(aColumnName)) Then
                        GetColumnDisplayIndexFromRegistry = If(ColDisplayIndexes(i) >= 0, ColDisplayIndexes(i), -1)
                        Exit For
                    End If
                Next
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.GetColumnDisplayIndexFromRegistry")
        End Try
    End Function
    ''' <summary>
    ''' Creates the ResourceManager for the culture and path and caches the print labels; Initialize
    ''' calls it first because later steps read resources through it.
    ''' </summary>
    Public Sub SetResourceManager(ByVal aCulture As String, ByVal aResourcesPath As String, Optional ByVal aBaseName As String = "resource")
        Try
            ResourceManager = New ResourceManager(aCulture, aResourcesPath, aBaseName)
            With mResourceManager
                sPrinted = .GetResourceString("Printed", "Spausdinta")
                sPageSeparator = .GetResourceString("PageSeparator", " iš ")
                sPageText = .GetResourceString("PageText", "Puslapis")
                sPartText = .GetResourceString("PartText", "Dalis")
            End With
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.SetResourceManager")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the index of the first row whose column 0 converts to the given ID, or -1. A column
    ''' 0 value that cannot convert to Integer ends the search with -1 after the error is reported.
    ''' </summary>
    Public Function GetRowIndex(ByVal dgv As DataGridView, ByVal ID As Integer) As Integer
        GetRowIndex = -1
        Try
            For Each row As DataGridViewRow In dgv.Rows
                If CInt(row.Cells(0).Value) = ID Then
                    Return row.Index
                End If
            Next
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.GetRowIndex")
        End Try
    End Function

    ''' <summary>
    ''' Public counterpart of btnPrint_Click with the same flow: layout, last accepted settings,
    ''' print dialog, and then the grid is handed to PrintPreviewNoDisplay.
    ''' </summary>
    Public Sub Print()
        Try
            Dim printDOC As New DGVPrinterHelper.DGVPrinter

            CommonPrintSettings(printDOC)

            ' The settings of the last accepted dialog are loaded before the dialog opens, so the
            ' user starts from the previous choice.
            If Not SavePrinterSettings Is Nothing Then printDOC.printDocument.PrinterSettings = SavePrinterSettings
            If Not SavePageSettings Is Nothing Then printDOC.printDocument.DefaultPageSettings = SavePageSettings
            ' Settings are kept only when the dialog is confirmed; a cancel keeps the earlier ones
            ' and prints nothing.
            If printDOC.DisplayPrintDialog = Windows.Forms.DialogResult.OK Then
                SavePrinterSettings = printDOC.printDocument.PrinterSettings
                SavePageSettings = printDOC.PageSettings
                printDOC.PrintPreviewNoDisplay(dgvVelroroDGV)
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.Print")
        End Try
    End Sub

#End Region

#Region "= Routed Events ="
    ''' <summary>
    ''' A left click sorts by refilling the grid through FillDataGridView, toggling direction on the
    ''' current sort column; a right click opens the column dialog.
    ''' </summary>
    Private Sub dgvVelroroDGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvVelroroDGV.ColumnHeaderMouseClick
        Try
            If Not Me.DataGridViewIsSortable Then Exit Sub
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Grids with fewer than three rows are not re-sorted.
                If dgvVelroroDGV.RowCount > 2 Then
                    With dgvVelroroDGV
                        ' Frozen states are saved by position before the refill, because the
                        ' refill rebuilds every column and they are restored afterwards; the
                        ' restore assumes the rebuilt grid has the same number of columns.
                        Dim lstColsStateFrozen As New List(Of Boolean)
                        For Each col As DataGridViewColumn In .Columns
                            If col.Frozen Then
                                lstColsStateFrozen.Add(True)
                            Else
                                lstColsStateFrozen.Add(False)
                            End If
                        Next
                        If .Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.NotSortable Then Exit Sub
                        ' Same column as the current sort: the direction flips, for example
                        ' ascending becomes descending.
                        If LCase(Trim(.Columns(e.ColumnIndex).Name)) = LCase(Trim(.SortedColumn.Name)) Then
                            If .SortOrder = SortOrder.Ascending Then
                                FillDataGridView(.Columns(e.ColumnIndex).Name, "desc")
                                ' The glyph is set after the refill because the refill replaces
                                ' the column objects.
                                .Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
                            Else
                                FillDataGridView(.Columns(e.ColumnIndex).Name, "asc")
                                .Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                            End If
                        Else
                            ' A new column clears the old column's glyph and always starts
                            ' ascending.
                            .SortedColumn.HeaderCell.SortGlyphDirection = SortOrder.None
                            FillDataGridView(.Columns(e.ColumnIndex).Name, "asc")
                            .Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                        End If
                        For iLOWER As Integer = 0 To .ColumnCount - 1
                            .Columns(iLOWER).Frozen = lstColsStateFrozen(iLOWER)
                        Next
                    End With
                End If
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then 'Show Show/Hide DGV Columns dialog
                ShowSelectColumnsDialog()
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.dgvVelroroDGV_ColumnHeaderMouseClick")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub dgvVelroroDGV_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvVelroroDGV.CellMouseClick
        Try
            ' Right-clicking the top-left corner cell, where row and column index are both -1,
            ' also opens the column dialog.
            If e.Button = Windows.Forms.MouseButtons.Right And e.RowIndex = -1 And e.ColumnIndex = -1 Then 'Show Show/Hide DGV Columns dialog 
                ShowSelectColumnsDialog()
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.dgvVelroroDGV_CellMouseClick")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Shows the column-selection popup near the mouse and reapplies visibility when it returns OK.
    ''' </summary>
    Private Sub ShowSelectColumnsDialog()
        Try
            If Not AllowPopupShowHideColumns Then Exit Sub
            ' Uses the form's default instance, so the same dialog object is reused between calls.
            Dim frm As frmSelectColumns = frmSelectColumns
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Example: cursor X 1800, form width 300 and a working area 1920 wide give 2100,
                ' which exceeds 1920, so the form opens at X 1500, to the left of the cursor.
                If System.Windows.Forms.Cursor.Position.X + frm.Width > Screen.GetWorkingArea(frmSelectColumns).Width Then
                    frm.SetDesktopLocation(System.Windows.Forms.Cursor.Position.X - frm.Width, System.Windows.Forms.Cursor.Position.Y)
                Else
                    frm.SetDesktopLocation(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)
                End If
                ' Filling the list raises its ItemCheck handler, which calls BeginInvoke and so needs
                ' the dialog's handle; .NET's GetWorkingArea above makes it, Mono's does not.
                Dim hWnd As IntPtr = frm.Handle
                FillSelectColumnsCheckedListBox()
                frm.StoredProcedureName = sStoredProcedureName
                frm.StoredProcedureDsId = sStoredProcedureDsId
                ' On OK, ShowHideDGVColumns rereads VisibleColumns, so the dialog's stored choice
                ' takes effect; any other result leaves the grid unchanged.
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ShowHideDGVColumns()
                End If
            Finally
                Me.Cursor = Cursors.Default
            End Try
            frm = Nothing
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.SelectColumnsDialog")
        End Try
    End Sub
    ''' <summary>
    ''' Sets each grid column's visibility: from the definitions by position when VisibleColumns is
    ''' blank, otherwise by bar-framed name membership. The positional branch relies on grid columns
    ''' and mColumns sharing one order.
    ''' </summary>
    Private Sub ShowHideDGVColumns()
        Try
            If Trim(VisibleColumns) = "" Then
                For i As Integer = 0 To dgvVelroroDGV.Columns.Count - 1
                    dgvVelroroDGV.Columns(i).Visible = mColumns(i).Visible
                Next
            Else
                For Each col As DataGridViewColumn In dgvVelroroDGV.Columns
                    col.Visible = VisibleColumns.Contains("|" & col.Name & "|")
                Next
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.ShowHideDGVColumns")
        End Try
    End Sub
    ''' <summary>
    ''' Lists in the dialog the grid columns, in collection order, that have a visible definition
    ''' and are in PermanentColumns, checking those found in PermanentVisibleColumns.
    ''' </summary>
    Private Sub FillSelectColumnsCheckedListBox()
        Try
            Dim index As Integer = 0
            Dim strPc As String = ""
            Dim frmSC As frmSelectColumns = frmSelectColumns

            ' The list is hidden while filled and shown again at the end.
            frmSC.cklbColumns.Visible = False
            frmSC.cklbColumns.Items.Clear()
            strPc = PermanentColumns
            For Each col As DataGridViewColumn In dgvVelroroDGV.Columns
                For Each findcol As DGVColumn In mColumns
                    ' Names match case-insensitively and trimmed; the bar-framed test uses the
                    ' name as written in the definition.
                    If LCase(Trim(col.Name)) = LCase(Trim(findcol.ColumnName)) And findcol.Visible And strPc.Contains("|" & findcol.ColumnName & "|") Then
                        If Trim(findcol.ColumnName) <> "" Then
                            frmSC.cklbColumns.Items.Add(New StrValueText(col.Name, ResourceManager.GetResourceString(findcol.ColumnName, findcol.ColumnTitleResDef)))
                        ElseIf Trim(findcol.ColumnTitleResDef) <> "" Then
                            frmSC.cklbColumns.Items.Add(New StrValueText(col.Name, findcol.ColumnTitleResDef))
                        Else
                            frmSC.cklbColumns.Items.Add(New StrValueText(col.Name, findcol.ColumnName))
                        End If
                        If Trim(strPc) = "" Then
                            frmSC.cklbColumns.SetItemChecked(index, True)
                        Else
                            ' When no permanent-visible parameter is stored,
                            ' PermanentVisibleColumns falls back to PermanentColumns, so every
                            ' listed column starts checked.
                            If PermanentVisibleColumns.Contains("|" & col.Name & "|") Then
                                frmSC.cklbColumns.SetItemChecked(index, True)
                            Else
                                frmSC.cklbColumns.SetItemChecked(index, False)
                            End If
                        End If
                        ' index follows the position of the item just added, which SetItemChecked
                        ' needs; Exit For keeps one item per grid column.
                        index += 1
                        Exit For
                    End If
                Next
            Next
            frmSC.cklbColumns.Visible = True
            frmSC = Nothing
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.FillSelectColumnsCheckedListBox")
        End Try
    End Sub
    ''' <summary>
    ''' Remembers the integer ID in column 0 of the row being left; row 0, the header index -1 and
    ''' the new row leave CurrentRowID unchanged.
    ''' </summary>
    Private Sub dgvVelroroDGV_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvVelroroDGV.RowLeave
        Try
            If e.RowIndex <> -1 And e.RowIndex <> 0 And Not dgvVelroroDGV.Rows(e.RowIndex).IsNewRow Then
                CurrentRowID = dgvVelroroDGV.Item(0, e.RowIndex).Value
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.dgvVelroroDGV_RowLeave")
        End Try
    End Sub
    ''' <summary>
    ''' Runs when FillDataGridView sorts, before the totals row is added, and makes the remembered
    ''' record the current row so the selection survives the refill.
    ''' </summary>
    Private Sub dgvVelroroDGV_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvVelroroDGV.Sorted
        Try
            Dim dgv As DataGridView = dgvVelroroDGV
            Dim aRowIndex As Integer
            aRowIndex = GetRowIndex(dgvVelroroDGV, CurrentRowID)
            If aRowIndex >= 0 And aRowIndex < dgv.Rows.Count Then
                ' The current cell is placed in the first column scrolled into view, so setting it
                ' does not scroll sideways.
                dgv.CurrentCell = dgv.Rows(aRowIndex).Cells(dgv.FirstDisplayedScrollingColumnIndex)
            End If
            dgv = Nothing
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.dgvVelroroDGV_Sorted")
        End Try
    End Sub
    ''' <summary>
    ''' Same print flow as Print, with a wait cursor that Finally resets.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim printDOC As New DGVPrinterHelper.DGVPrinter
            Me.Cursor = Cursors.WaitCursor
            CommonPrintSettings(printDOC)

            If Not SavePrinterSettings Is Nothing Then printDOC.printDocument.PrinterSettings = SavePrinterSettings
            If Not SavePageSettings Is Nothing Then printDOC.printDocument.DefaultPageSettings = SavePageSettings
            If printDOC.DisplayPrintDialog = Windows.Forms.DialogResult.OK Then
                SavePrinterSettings = printDOC.printDocument.PrinterSettings
                SavePageSettings = printDOC.PageSettings
                printDOC.PrintPreviewNoDisplay(dgvVelroroDGV)
            End If
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Exception.ExceptionMessage(ex.Message, "ucDGV.btnPrint_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid with title and subtitles to ExcelFile in the fixed export folder, creating
    ''' the folder when missing; an empty grid exports nothing.
    ''' </summary>
    Private Sub btnToExcel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If dgvVelroroDGV.RowCount < 1 Then Exit Sub
            If Not Directory.Exists(strExportPath) Then Directory.CreateDirectory(strExportPath)
            Me.Cursor = Cursors.WaitCursor
            Dim EclD As New ExcelDGV(dgvVelroroDGV, ReportTitle, ReportSubtitle, ReportSubtitle1)
            EclD.ToExcel("xls", ExcelFile, data_types)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Exception.ExceptionMessage(ex.Message, "ucDGV.btnToExcel_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Writes visible cells as ";"-separated text without headers or the last row, then opens the
    ''' file with its associated program when it exists.
    ''' </summary>
    Private Sub btnToCSV_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If dgvVelroroDGV.RowCount < 1 Then Exit Sub
            If Not Directory.Exists(strExportPath) Then Directory.CreateDirectory(strExportPath)
            Me.Cursor = Cursors.WaitCursor
            ExportDGVtoCSV(CSVFile, dgvVelroroDGV, False, False, ";")
            If File.Exists(CSVFile) Then Process.Start(CSVFile)

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Exception.ExceptionMessage(ex.Message, "ucDGV.btnToCSV_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Writes grid rows to a text file, one line per row. The delimiter is removed from every
    ''' value, and each visible cell, the last included, is followed by it: cells "A;B" and "5" with
    ''' ";" give the line "AB;5;". Headers and the last row are written only when asked for.
    ''' </summary>
    Private Sub ExportDGVtoCSV(ByVal strExportFileName As String, ByVal DataGridView As DataGridView, Optional ByVal blnWriteColumnHeaderNames As Boolean = False, Optional ByVal blnWriteSummaryRow As Boolean = False, Optional ByVal strDelimiterType As String = ",")
        Try
            Dim swExportFileWriter As StreamWriter = File.CreateText(strExportFileName)
            Dim strDelimiter As String = strDelimiterType
            Dim intDGVColumnCount As Integer = DataGridView.Columns.Count - 1
            Dim intRowCounter As Integer
            Dim strRowValue As String = ""

            If blnWriteColumnHeaderNames Then


                For intColumnCount As Integer = 0 To intDGVColumnCount
                    ' The header line takes every column name, hidden ones included, while data
                    ' lines take visible columns only.
                    strRowValue += Replace(DataGridView.Columns(intColumnCount).Name, strDelimiter, "") & IIf(intColumnCount <= intDGVColumnCount, strDelimiter, "")
                Next

                swExportFileWriter.WriteLine(strRowValue)
            End If

            ' Without the summary flag the loop stops one row early, leaving out the grid's last
            ' row.
            If blnWriteSummaryRow Then
                intRowCounter = DataGridView.Rows.Count - 1
            Else
                intRowCounter = DataGridView.Rows.Count - 2
            End If
            For intReadRows As Integer = 0 To intRowCounter
                strRowValue = ""
                For intColumnCount As Integer = 0 To intDGVColumnCount
                    If DataGridView.Columns(intColumnCount).Visible Then
                        ' A DBNull cell writes only the delimiter, so the following columns stay
                        ' in place.
                        If IsDBNull(DataGridView.Rows(intReadRows).Cells(intColumnCount).Value) Then
                            strRowValue += IIf(intColumnCount <= intDGVColumnCount, strDelimiter, "")
                        Else
                            strRowValue += Replace(CStr(DataGridView.Rows(intReadRows).Cells(intColumnCount).Value), strDelimiter, "") & IIf(intColumnCount <= intDGVColumnCount, strDelimiter, "")
                        End If
                    End If
                Next
                swExportFileWriter.WriteLine(strRowValue)
            Next

            swExportFileWriter.Close()
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.ExportDGVtoCSV")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the XML export form modally with ReportingPeriod, FlowCode and the grid; that form
    ''' does the export itself.
    ''' </summary>
    Private Sub btnToIntrastatXML_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If dgvVelroroDGV.RowCount < 1 Then Exit Sub
            If Not Directory.Exists(strExportPath) Then Directory.CreateDirectory(strExportPath)

            Me.Cursor = Cursors.WaitCursor

            Dim frmToXML As New frmExportIntrastatXML
            With frmToXML
                .ReportingPeriod = ReportingPeriod
                .FlowCode = FlowCode
                .DGV = dgvVelroroDGV
                .ShowDialog()
            End With

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Exception.ExceptionMessage(ex.Message, "ucDGV.btnToIntrastatXML_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Each handler below only re-raises the matching grid event; the grid is passed on as sender.
    ''' </summary>
    Private Sub dgvVelroroDGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvVelroroDGV.CellDoubleClick
        RaiseEvent DGVCellDoubleClick(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvVelroroDGV.RowsAdded
        RaiseEvent DGVRowsAdded(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvVelroroDGV.RowValidated
        RaiseEvent DGVRowValidated(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvVelroroDGV.RowValidating
        RaiseEvent DGVRowValidating(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_DGVCellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvVelroroDGV.CellValuePushed
        RaiseEvent DGVCellValuePushed(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_DGVCellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvVelroroDGV.CellPainting
        RaiseEvent DGVCellPainting(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_DGVColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvVelroroDGV.ColumnWidthChanged
        RaiseEvent DGVColumnWidthChanged(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_DGVPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgvVelroroDGV.Paint
        RaiseEvent DGVPaint(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_DGVScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvVelroroDGV.Scroll
        RaiseEvent DGVScroll(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_DGVRowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvVelroroDGV.RowPostPaint
        RaiseEvent DGVRowPostPaint(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_DGVSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvVelroroDGV.SelectionChanged
        RaiseEvent DGVSelectionChanged(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_DGVRowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvVelroroDGV.RowEnter
        RaiseEvent DGVRowEnter(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvVelroroDGV.CellMouseDoubleClick
        RaiseEvent DGVCellMouseDoubleClick(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvVelroroDGV.CellEnter
        RaiseEvent DGVCellEnter(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvVelroroDGV.CellFormatting
        RaiseEvent DGVCellFormatting(sender, e)
    End Sub
    Private Sub dgvVelroroDGV_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvVelroroDGV.CellLeave
        RaiseEvent DGVCellLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Runs alongside dgvVelroroDGV_DGVColumnWidthChanged and saves the layout after each width
    ''' change, except while AddingColumns has Tag set to "n".
    ''' </summary>
    Private Sub dgvVelroroDGV_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvVelroroDGV.ColumnWidthChanged
        Try
            If TypeOf sender Is DataGridView Then
                Dim dgv As DataGridView = sender
                If dgv.Tag = "n" Then Exit Sub
                ToRegistry()
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.dgvVelroroDGV_ColumnWidthChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the layout after the user moves a column, skipping changes made during a rebuild while
    ''' Tag is "n".
    ''' </summary>
    Private Sub dgvVelroroDGV_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvVelroroDGV.ColumnDisplayIndexChanged
        Try
            If TypeOf sender Is DataGridView Then
                Dim dgv As DataGridView = sender
                If dgv.Tag = "n" Then Exit Sub
                ToRegistry()
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucDGV.dgvVelroroDGV_ColumnDisplayIndexChanged")
        End Try
    End Sub

#End Region

End Class
