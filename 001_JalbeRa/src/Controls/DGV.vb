' Wraps a DataGridView to control column sorting, hold report titles and print the grid through
' DGVPrinter. The constructor reads localized labels for the footer and page numbering from a
' JalbeRa.Region.Culture resource manager. CommonPrintSettings copies the titles and labels into a
' new DGVPrinter each time Print runs, so titles must be set before Print is called. Print keeps
' the printer and page settings the user last confirmed, so the next print dialog opens with them.
Imports JalbeRa.Core
Imports JalbeRa.Forms
Imports JalbeRa.Region
Imports System.Windows.Forms

Imports DGVPrinterHelper
Namespace Controls
    Public Class DGV
        ''' <summary>
        ''' This is the grid that the sorting properties and Print act on; it is stored even when
        ''' culture loading fails.
        ''' </summary>
        Protected mDataGridView As System.Windows.Forms.DataGridView
        Private mCulture As JalbeRa.Region.Culture
        ''' <summary>
        ''' These start as fresh defaults and are replaced only when the user confirms the print
        ''' dialog.
        ''' </summary>
        Private SavePrinterSettings As New Drawing.Printing.PrinterSettings
        Private SavePageSettings As New Drawing.Printing.PageSettings

        Protected sReportTitle As String
        Protected sReportSubtitle As String
        Protected sReportSubtitle1 As String
        Protected sReportSubtitle2 As String

        ''' <summary>
        ''' These labels are read in the constructor; if culture loading throws first they stay
        ''' Nothing, and VB concatenation then prints them as empty text.
        ''' </summary>
        Private sPrinted As String
        Private sPageSeparator As String
        Private sPageText As String
        Private sPartText As String

        ''' <summary>
        ''' This fixed text is appended to every printed footer after the timestamp.
        ''' </summary>
        Private sVelroro As Object = "VELRORO 9001 NET"

        Protected dset As DataSet = New DataSet

        Sub New(aDataGridView As DataGridView, aCulture As String, aResourcesPath As String, Optional aBaseName As String = "resource")
            Try
                mCulture = New JalbeRa.Region.Culture(aCulture, aResourcesPath, aBaseName)

                With mCulture.ResourceManager
                    sPrinted = .GetResourceString("Printed", "Atpausdinta")
                    sPageSeparator = .GetResourceString("PageSeparator", " iš ")
                    sPageText = .GetResourceString("PageText", "Puslapis")
                    sPartText = .GetResourceString("PartText", "Dalis")
                End With

                mDataGridView = aDataGridView
            Catch ex As System.Exception
                ' If loading the culture fails, the grid is still stored so later calls can use
                ' it.
                mDataGridView = aDataGridView
                Core.Exception.ExceptionMessage(ex.Message, "Controls.DGV.New")
            End Try
        End Sub

        Public ReadOnly Property DataGridView As DataGridView
            Get
                Return mDataGridView
            End Get
        End Property

        ''' <summary>
        ''' True sets every current column to Programmatic, so header clicks don't sort but code
        ''' can; False makes them NotSortable; columns added later are not changed.
        ''' </summary>
        Public WriteOnly Property ProgrammaticSortable As Boolean
            Set(value As Boolean)
                Dim Column As DataGridViewColumn

                For Each Column In mDataGridView.Columns
                    Column.SortMode = IIf(value, DataGridViewColumnSortMode.Programmatic, DataGridViewColumnSortMode.NotSortable)
                Next
            End Set
        End Property

        ''' <summary>
        ''' This works the inverse of ProgrammaticSortable: True gives NotSortable and False gives
        ''' Programmatic.
        ''' </summary>
        Public WriteOnly Property NotSortable As Boolean
            Set(value As Boolean)
                Dim Column As DataGridViewColumn

                For Each Column In mDataGridView.Columns
                    Column.SortMode = IIf(value, DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Programmatic)
                Next
            End Set
        End Property

        ''' <summary>
        ''' As the default indexed property, its argument is read by neither getter nor setter, so
        ''' any key reaches the same single title that CommonPrintSettings prints.
        ''' </summary>
        Default Public Property ReportTitle(aReportTitle As String) As String
            Get
                Return sReportTitle
            End Get
            Set(value As String)
                sReportTitle = value
            End Set
        End Property

        ''' <summary>
        ''' Only this subtitle is copied into the printed SubTitle by CommonPrintSettings.
        ''' </summary>
        Public Property ReportSubtitle(aReportSubtitle As String) As String
            Get
                Return sReportSubtitle
            End Get
            Set(value As String)
                sReportSubtitle = value
            End Set
        End Property

        Public Property ReportSubtitle1(aReportSubtitle As String) As String
            Get
                Return sReportSubtitle1
            End Get
            Set(value As String)
                sReportSubtitle1 = value
            End Set
        End Property

        Public Property ReportSubtitle2(aReportSubtitle As String) As String
            Get
                Return sReportSubtitle2
            End Get
            Set(value As String)
                sReportSubtitle2 = value
            End Set
        End Property

        ''' <summary>
        ''' Values are read at call time, so titles changed after construction take effect on the
        ''' next Print. Title, subtitle, page numbers and footer all go on every page.
        ''' </summary>
        Private Sub CommonPrintSettings(Printer As DGVPrinter)
            With Printer
                .Title = sReportTitle
                .DocName = .Title
                .TitleFont = New System.Drawing.Font("Tahoma", 14, FontStyle.Bold, GraphicsUnit.Point)
                .TitlePrint = DGVPrinter.PrintLocation.All
                .TitleSpacing = 15

                .SubTitle = sReportSubtitle

                .SubTitleFormatFlags = StringFormatFlags.LineLimit Or
                                StringFormatFlags.NoClip
                .SubTitleFont = New System.Drawing.Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point)
                .SubTitleAlignment = StringAlignment.Near
                .SubTitlePrint = DGVPrinter.PrintLocation.All
                .SubTitleSpacing = 20

                .PageNumbers = True
                .PageNumberInHeader = False
                .ShowTotalPageNumber = True
                ' With PageText "Page" and PageSeparator "of", page 2 of 5 prints as "Page 2 of
                ' 5"; the spaces added here keep the parts apart.
                .PageSeparator = " " & sPageSeparator & " "
                .PageText = sPageText & " "
                .PartText = "  " & sPartText & " "
                .PageNumberPrint = DGVPrinter.PrintLocation.All
                .ColumnWidth = DGVPrinter.ColumnWidthSetting.DataWidth
                .HeaderCellAlignment = StringAlignment.Near

                ' Now is taken when the settings are applied, so the footer shows when Print was
                ' started, followed by padding and the fixed text.
                .Footer = (sPrinted & " " & Now & "          ") + sVelroro
                .FooterFormat.Alignment = StringAlignment.Near
                .FooterPrint = DGVPrinter.PrintLocation.All
                .FooterFont = New System.Drawing.Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point)
                .FooterSpacing = 15

                .TableAlignment = DGVPrinter.Alignment.Center

                .PrintDialogSettings.AllowPrintToFile = True
            End With
        End Sub

        ''' <summary>
        ''' This is a linear search that compares column 0 of each row, converted with CInt, to ID,
        ''' and returns the first match's index or -1. A Nothing cell converts to 0, so ID 0 can
        ''' match an empty row, and non-numeric text throws.
        ''' </summary>
        Function GetRowIndex(dgv As DataGridView, ID As Integer) As Integer
            Dim Row As DataGridViewRow

            GetRowIndex = -1

            For Each Row In dgv.Rows
                If CInt(Row.Cells(0).Value) = ID Then
                    GetRowIndex = Row.Index
                    Exit For
                End If
            Next
        End Function

        ''' <summary>
        ''' The steps run in order: common settings first, then the saved printer and page settings,
        ''' then the dialog. Only when the user confirms are the new settings kept and the grid
        ''' printed; Cancel leaves the earlier settings in place.
        ''' </summary>
        Public Sub Print()
            Dim dgv As New DGVPrinter

            CommonPrintSettings(dgv)

            If SavePrinterSettings IsNot Nothing Then
                dgv.printDocument.PrinterSettings = SavePrinterSettings
            End If

            If SavePageSettings IsNot Nothing Then
                dgv.printDocument.DefaultPageSettings = SavePageSettings
            End If

            If dgv.DisplayPrintDialog() = DialogResult.OK Then
                SavePrinterSettings = dgv.printDocument.PrinterSettings
                SavePageSettings = dgv.PageSettings

                ' The dialog has already been shown above, so the NoDisplay call does not ask the
                ' user again.
                dgv.PrintPreviewNoDisplay(mDataGridView)
            End If
        End Sub
    End Class
End Namespace
