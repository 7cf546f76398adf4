' Builds a two-level report of package weights received and dispatched over a date range, read
' from MySQL stored procedures into a master grid control and a details grid control. Load applies
' texts, doubles the master header height and sets the default dates. Shown restores settings from
' the registry and, unless a stored parameter turns it off, runs the preview straight away.
' Entering a weight cell in the master grid stores the row's prid, a country code and a
' received/dispatched flag in four form fields, then loads matching documents into the details
' grid. The master grid's paint, scroll and column-width events draw and refresh group captions
' over the upper half of its header, and closing writes the settings back to the registry.
Imports RenraRel
Imports JalbeRa
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports System.Drawing

Public Class frmPackagesReport

    ''' <summary>
    ''' SetUI runs first so captions and button texts exist before the grid header is reshaped.
    ''' EnableResizing is set before the height because the grid ignores a new header height while
    ''' it auto-sizes it.
    ''' </summary>
    Private Sub frmPackagesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            SetUI()

            With UcDGVMaster.DataGridView
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                ' For example, a 20 px header becomes 40 px: bottom alignment keeps the column
                ' titles in the lower 20 px, and the upper half is left for the group captions
                ' painted in UcDGVMaster_DGVPaint.
                .ColumnHeadersHeight = .ColumnHeadersHeight * 2
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomCenter
            End With

            SetIntervalsOfDates()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, Me.Name & ".Load")
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs once the form is visible; DoEvents lets the form and wait cursor paint before the
    ''' query, which may be slow.
    ''' </summary>
    Private Sub frmPackagesReport_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim sPref As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            UcDGVMaster.DGVSelectionMode = DataGridViewSelectionMode.CellSelect
            Application.DoEvents()

            ' Must come before the preview because cbShowZeroWeight is passed to the report
            ' procedure.
            FromRegistry()

            sPref = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbFillPackagesSheetOnFormLoad", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), "")
            ' An empty or "1" parameter runs the preview; any other value, such as "0", leaves the
            ' master grid empty until Preview is clicked.
            If Trim(sPref) = "1" OrElse Trim(sPref) = "" Then btnPreview_Click(sender, e)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport.Shown")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub frmPackagesReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ToRegistry()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport.FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the From date a configurable number of days back and the To date to now. For example, a
    ''' stored "7" gives CInt("7" * -1) = -7, so From is seven days before today; an empty or "NULL"
    ''' value falls back to 30 days. A non-numeric value throws in the conversion, the catch reports
    ''' it, and the To date keeps whatever value it had.
    ''' </summary>
    Private Sub SetIntervalsOfDates()
        Try
            Dim iHelp As String = ""

            iHelp = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudDatesIntervalPackagesSheet", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), "")
            If Trim(iHelp) = "" Or Trim(iHelp) = "NULL" Then
                dtpDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(CInt(iHelp * (-1)))
            End If

            dtpDateTo.Value = DateTime.Now
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport.SetIntervalsOfDates")
        End Try
    End Sub

    ''' <summary>
    ''' Registry keys are the form name, a dot and the control name, matching the keys ToRegistry
    ''' writes. Only "1" checks the box; any other stored value, including none, leaves it
    ''' unchecked. The checkbox is read first, so a non-numeric splitter value that throws in CInt
    ''' cannot stop it from being restored.
    ''' </summary>
    Private Sub FromRegistry()
        Try
            Dim sHelp As String = ""

            sHelp = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.cbShowZeroWeight.Name, "")
            Me.cbShowZeroWeight.Checked = If(Trim(sHelp) = "1", True, False)

            sHelp = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.SplitContainerHorizontalInner.Name & ".SplitterDistance", "")
            ' With no stored distance the designer value stays.
            If Trim(sHelp) <> "" Then Me.SplitContainerHorizontalInner.SplitterDistance = CInt(sHelp)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport.FromRegistry")
        End Try
    End Sub

    Private Sub ToRegistry()
        Try
            ' Writes "1"/"0" and the splitter distance as text, the same forms FromRegistry reads
            ' back.
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & Me.cbShowZeroWeight.Name, If(Me.cbShowZeroWeight.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & Me.SplitContainerHorizontalInner.Name & ".SplitterDistance", Me.SplitContainerHorizontalInner.SplitterDistance.ToString)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport.ToRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly from the Shown handler with that handler's sender; the error text uses
    ''' the late-bound sender.name.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            FillPackagesReportList()
            UcDGVMaster.SetFocusDGV()

            ' Moves the current cell to column index 2 of the first row. If the query returned no
            ' rows this indexer throws, and the catch reports the error.
            UcDGVMaster.DataGridView.CurrentCell = UcDGVMaster.DataGridView(2, 0)

            UcDGVMaster.SetFilterConditionInfo()

            Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport." + sender.name + "_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Base setup runs first; each GetResourceString call gets a key and the text used when no
    ''' resource is found for it.
    ''' </summary>
    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()

            With ResMan
                Me.Text = .GetResourceString("tsmiPackagesReport", "Pakuočių apskaitos ataskaita")

                Me.gbPeriod.Text = .GetResourceString("gbPeriod", "Laikotarpis")
                Me.laDateFrom.Text = .GetResourceString("laDateFrom", "Data nuo")
                Me.laDateTo.Text = .GetResourceString("laDateTo", "iki")

                Me.btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
            End With

            With UcDGVMaster
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With

            With UcDGVDetails
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport.SetUI")
        End Try
    End Sub

    ''' <summary>
    ''' Opens its own connection for each run and fills the master grid. If the procedure does not
    ''' exist the method returns quietly, and the grid keeps its previous contents.
    ''' </summary>
    Private Sub FillPackagesReportList()
        Dim cnHelp As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            'prc_received_dispatched_packages_report
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_received_dispatched_packages_report", cnHelp.Connection) Then Exit Sub

            Dim sSQL As String = _
                "call prc_received_dispatched_packages_report(" & _
                     "@p_date_from, " & _
                     "@p_date_to, " & _
                     "@p_show_zero_weight)"

            Using cnHelp.Connection
                Using cmd As New MySqlCommand
                    With cmd
                        .Connection = cnHelp.Connection
                        .CommandText = sSQL
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()

                        ' Dates are sent as yyyy/MM/dd strings, so the time of day in each picker
                        ' is dropped.
                        .Parameters.AddWithValue("@p_date_from", dtpDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_date_to", dtpDateTo.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_show_zero_weight", If(Me.cbShowZeroWeight.Checked, "1", "0"))
                    End With

                    Dim HeletSth As String = JalbeRa.MySQL.DB.CommandAsString(cmd)
                    HeletSth = JalbeRa.MySQL.DB.CommandAsStringApho(cmd)

                    With UcDGVMaster
                        ' The grid control receives the connection, the parameterised command and
                        ' the procedure name, so the report's rows come from the three parameters
                        ' set above.
                        .Initialize(cnHelp, cmd, "prc_received_dispatched_packages_report", "0", 9, ResMan.Culture, strResourcesPath, Me.Text, Me.SplitContainerHorizontalOuter.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        ' The report subtitle joins the main company name, code and address from
                        ' the registry with "; ".
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                    End With
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport.FillPackagesReportList")
        Finally
            ' Exit Sub inside the Try still runs this Finally, so the connection is closed on the
            ' early return as well.
            cnHelp.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the documents behind one master cell. The arguments come from the fields set in
    ''' UcDGVMaster_DGVCellEnter: country "0", "1" or "2" and received/dispatched as "1"/"0" pairs.
    ''' The procedure check runs before the prid check, so an empty prid still opens a connection
    ''' before returning.
    ''' </summary>
    Private Sub FillDetailsList(ByVal aPrid As String, ByVal aCountry As String, ByVal aReceived As String, ByVal aDispatched As String)
        Dim cnHelp As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_get_package_documents", cnHelp.Connection) Then Exit Sub
            ' An empty prid, for example from a DBNull cell, skips the query and leaves the
            ' details grid as it was.
            If Trim(aPrid) = "" Then Exit Sub

            Dim sSQL As String = _
                "call prc_get_package_documents(" & _
                    "@p_prid, " & _
                    "@p_country, " & _
                    "@p_received, " & _
                    "@p_dispatched, " & _
                    "@p_begin_date, " & _
                    "@p_end_date)"

            Using cnHelp.Connection
                Using cmd As New MySqlCommand
                    With cmd
                        .Connection = cnHelp.Connection
                        .CommandText = sSQL
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()

                        .Parameters.AddWithValue("@p_prid", aPrid)
                        .Parameters.AddWithValue("@p_country", aCountry)
                        .Parameters.AddWithValue("@p_received", aReceived)
                        .Parameters.AddWithValue("@p_dispatched", aDispatched)
                        ' Sends the same date range as the master query so the documents match the
                        ' period of the totals above them.
                        .Parameters.AddWithValue("@p_begin_date", dtpDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_end_date", dtpDateTo.Value.ToString("yyyy/MM/dd"))
                    End With

                    Dim HeletSth As String = JalbeRa.MySQL.DB.CommandAsString(cmd)
                    HeletSth = JalbeRa.MySQL.DB.CommandAsStringApho(cmd)

                    With UcDGVDetails
                        .Initialize(cnHelp, cmd, "prc_get_package_documents", "0", 9, ResMan.Culture, strResourcesPath, Me.Text, Me.SplitContainerHorizontalOuter.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                        ' Needs a document_date column in the result; without one, the column
                        ' lookup throws and the catch reports it.
                        .DataGridView.Columns("document_date").DefaultCellStyle.Format = "yyyy/MM/dd"
                    End With

                End Using

                cnHelp.Connection.Close()
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport.FillDetailsList")
        Finally
            cnHelp.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both group boxes. It clears the box's whole surface to the control colour and
    ''' draws only its caption at the top-left corner, so no frame is drawn. Child controls paint
    ''' their own windows and are not cleared.
    ''' </summary>
    Private Sub gbDelays_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbPeriod.Paint, _
                                                                                                               gbOthersOptions.Paint
        Try
            Dim iHelp As GroupBox = DirectCast(sender, GroupBox)

            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(iHelp.Text, iHelp.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport." + sender.name + "_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' A column width change moves the group captions, so the top half of the header area is
    ''' invalidated and UcDGVMaster_DGVPaint redraws them at the new positions.
    ''' </summary>
    Private Sub UcDGVMaster_DGVColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles UcDGVMaster.DGVColumnWidthChanged
        Try
            If TypeOf sender Is DataGridView Then
                Dim rectHelp As Rectangle = UcDGVMaster.DataGridView.DisplayRectangle
                ' Half the header height, the band the captions occupy; for a 40 px header this is
                ' 20 px.
                rectHelp.Height = CInt(UcDGVMaster.DataGridView.ColumnHeadersHeight / 2)
                UcDGVMaster.DataGridView.Invalidate(rectHelp)
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport." + sender.name + "_DGVColumnWidthChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Paints three bold captions over the upper half of the master header, each centred in a
    ''' window-coloured box. Nothing is drawn while the grid has no rows.
    ''' </summary>
    Private Sub UcDGVMaster_DGVPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles UcDGVMaster.DGVPaint
        Try
            If TypeOf sender Is DataGridView Then
                If CType(sender, DataGridView).Rows.Count > 0 Then
                    ' Bounds of 2 give three elements, indices 0 to 2.
                    Dim iHelp(2) As String
                    iHelp(0) = ResMan.GetResourceString("package", "Pakuotės")
                    iHelp(1) = ResMan.GetResourceString("received_packages", "Gautų pakuočių svoris iš (kg)")
                    iHelp(2) = ResMan.GetResourceString("dispatched_packages", "Išvežtų pakuočių svoris į (kg)")

                    Dim fontHelp As New Font(UcDGVMaster.DataGridView.ColumnHeadersDefaultCellStyle.Font.FontFamily, UcDGVMaster.DataGridView.ColumnHeadersDefaultCellStyle.Font.Size, FontStyle.Bold)
                    Dim strFormat As New StringFormat
                    strFormat.Alignment = StringAlignment.Center
                    strFormat.LineAlignment = StringAlignment.Center

                    ' Row index -1 gives the header cell rectangle. The first caption spans
                    ' columns 2 and 3.
                    Dim rectHelp As Rectangle = UcDGVMaster.DataGridView.GetCellDisplayRectangle(2, -1, True)
                    Dim wHelp As Integer = UcDGVMaster.DataGridView.GetCellDisplayRectangle(3, -1, True).Width
                    rectHelp.X += 1
                    rectHelp.Y += 1
                    rectHelp.Width += (wHelp - 2)
                    ' With a 40 px header the box is 40/2 - 2 = 18 px tall, starting 1 px below
                    ' the header top. The lower half, with the column titles, is left untouched.
                    rectHelp.Height = CInt(rectHelp.Height / 2 - 2)
                    e.Graphics.FillRectangle(New SolidBrush(SystemColors.Window), rectHelp)
                    e.Graphics.DrawString(iHelp(0), fontHelp, New SolidBrush(UcDGVMaster.DataGridView.ColumnHeadersDefaultCellStyle.ForeColor), rectHelp, strFormat)

                    ' The second caption starts at column 4 and adds three times column 5's width.
                    ' For example, if column 4 is at X=200 and is 80 px wide and column 5 is 60 px
                    ' wide, the box starts at X=201 and is 80 + 180 - 2 = 258 px wide.
                    rectHelp = UcDGVMaster.DataGridView.GetCellDisplayRectangle(4, -1, True)
                    wHelp = UcDGVMaster.DataGridView.GetCellDisplayRectangle(5, -1, True).Width
                    rectHelp.X += 1
                    rectHelp.Y += 1
                    rectHelp.Width += (3 * wHelp - 2)
                    rectHelp.Height = CInt(rectHelp.Height / 2 - 2)
                    e.Graphics.FillRectangle(New SolidBrush(SystemColors.Window), rectHelp)
                    e.Graphics.DrawString(iHelp(1), fontHelp, New SolidBrush(UcDGVMaster.DataGridView.ColumnHeadersDefaultCellStyle.ForeColor), rectHelp, strFormat)


                    ' The third caption starts at column 8 with the same rule, using column 9's
                    ' width three times.
                    rectHelp = UcDGVMaster.DataGridView.GetCellDisplayRectangle(8, -1, True)
                    wHelp = UcDGVMaster.DataGridView.GetCellDisplayRectangle(9, -1, True).Width
                    rectHelp.X += 1
                    rectHelp.Y += 1
                    rectHelp.Width += (3 * wHelp - 2)
                    rectHelp.Height = CInt(rectHelp.Height / 2 - 2)
                    e.Graphics.FillRectangle(New SolidBrush(SystemColors.Window), rectHelp)
                    e.Graphics.DrawString(iHelp(2), fontHelp, New SolidBrush(UcDGVMaster.DataGridView.ColumnHeadersDefaultCellStyle.ForeColor), rectHelp, strFormat)
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport." + sender.name + "_DGVPaint")
        End Try
    End Sub

    ''' <summary>
    ''' Horizontal scrolling shifts the header cells, so the caption band is invalidated and redrawn
    ''' in the same way as after a width change.
    ''' </summary>
    Private Sub UcDGVMaster_DGVScroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles UcDGVMaster.DGVScroll
        Try
            If TypeOf sender Is DataGridView Then
                Dim rectHelp As Rectangle = UcDGVMaster.DataGridView.DisplayRectangle
                rectHelp.Height = CInt(UcDGVMaster.DataGridView.ColumnHeadersHeight / 2)
                UcDGVMaster.DataGridView.Invalidate(rectHelp)
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport." + sender.name + "_DGVScroll")
        End Try
    End Sub

    ''' <summary>
    ''' Hold the selection of the last entered master cell. UcDGVMaster_DGVCellEnter sets them and
    ''' passes them straight to FillDetailsList.
    ''' </summary>
    Private sMasterId As String = ""
    Private sCountry As String = ""
    Private sReceived As String = ""
    Private sDispatched As String = ""
    Private Sub UcDGVMaster_DGVCellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles UcDGVMaster.DGVCellEnter
        Dim iRow As Integer

        Try
            If TypeOf sender Is DataGridView Then
                If Not UcDGVMaster.DataGridView.CurrentCell Is Nothing AndAlso UcDGVMaster.DataGridView.SelectedCells.Count > 0 Then
                    ' The entered cell is the current one; Mono moves the selection to it only after CellEnter.
                    iRow = UcDGVMaster.DataGridView.CurrentCell.RowIndex
                    Dim dgvrHelp As DataGridViewRow = UcDGVMaster.DataGridView.Rows(iRow)

                    ' Convert.ToString turns a DBNull or Nothing prid into an empty string, which
                    ' makes FillDetailsList return early.
                    sMasterId = Convert.ToString(dgvrHelp.Cells("prid").Value)
                    sCountry = ""

                    ' Column names are trimmed and lowercased before comparison. Each lt_*, eu_*
                    ' and other_* column maps to country "0", "1" or "2"; any other column leaves
                    ' sCountry empty.
                    If LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "lt_received" OrElse _
                       LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "lt_dispatched" Then
                        sCountry = "0"
                    ElseIf LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "eu_received" OrElse _
                           LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "eu_dispatched" Then
                        sCountry = "1"
                    ElseIf LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "other_received" OrElse _
                           LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "other_dispatched" Then
                        sCountry = "2"
                    End If

                    sReceived = ""
                    sDispatched = ""
                    ' The *_received columns give the pair "1"/"0" and the *_dispatched columns
                    ' give "0"/"1", so the country and direction together identify one of the six
                    ' weight columns.
                    If LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "lt_received" OrElse _
                       LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "eu_received" OrElse _
                       LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "other_received" Then
                        sReceived = "1"
                        sDispatched = "0"
                    ElseIf LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "lt_dispatched" OrElse _
                           LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "eu_dispatched" OrElse _
                           LCase(Trim(UcDGVMaster.DataGridView.CurrentCell.OwningColumn.Name)) = "other_dispatched" Then
                        sReceived = "0"
                        sDispatched = "1"
                    End If

                    ' Entering the last row, for example row 9 of a 10-row grid, or any column
                    ' outside the six weight columns, clears the details grid instead of querying
                    ' it.
                    If UcDGVMaster.DataGridView.Rows.Count - 1 = e.RowIndex OrElse _
                       Trim(sCountry) = "" Then
                        UcDGVDetails.DataGridView.Rows.Clear()
                    Else
                        FillDetailsList(sMasterId, sCountry, sReceived, sDispatched)
                    End If
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmPackagesReport." + sender.name + "_DGVCellEnter")
        End Try
    End Sub


End Class
