' Drives a meeting plan report form. On load it localizes the captions and sets the date range
' from a stored day-count parameter. Once shown, it fills the town, employee, task, customer,
' importance and region filters from stored procedures and may run the report straight away.
' Preview passes the current filters to prc_get_meeting_plan and hands the prepared command to the
' ucdgvList grid control. The filter combo boxes share the match flag between KeyDown and
' TextChanged for type-ahead completion, and MouseEnter and MouseLeave share tt and g to show text
' that does not fit.
Imports System.Drawing.Drawing2D
Imports JalbeRa.MySQL.Connection
Imports JalbeRa.MySQL
Imports JalbeRa.Core.Exception
Imports JalbeRa.Core
Imports JalbeRa.Region
Imports JalbeRa.Region.CultureManager
Imports MySql.Data.MySqlClient
Imports JalbeRa.Info.WinApp
Imports JalbeRa

Public Class frmMeetingPlanReport

#Region " Members "

    ''' <summary>
    ''' Set to True by any key except Delete and Backspace in KeyDown, and read by TextChanged,
    ''' which only autocompletes while it is True, so deleting characters does not immediately
    ''' re-complete the text.
    ''' </summary>
    Private match As Boolean

    ''' <summary>
    ''' Message shown by TextBox and ComboBox controls
    ''' </summary>
    ''' <remarks></remarks>
    Private tt As New ToolTip

    ''' <summary>
    ''' Graphics object for the form
    ''' </summary>
    Private g As Graphics

#End Region

    ''' <summary>
    ''' Only captions and dates are set here; the database fills wait for Shown, so the form appears
    ''' before the slower work starts.
    ''' </summary>
    Private Sub frmMeetingPlanReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetUI()
            SetIntervalsOfDates()
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.Load")
        End Try
    End Sub

    Private Sub frmMeetingPlanReport_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Dim sShowFromCheckbox As String = ""

            Cursor = Cursors.WaitCursor
            ucdgvList.DGVSelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Lets the form repaint with the wait cursor before the blocking list fills run.
            Application.DoEvents()
            FillcmbTown()
            FillcmbEmployees()
            FillcmbTasks()
            FillcmbCustomers()
            FillcmbRelevance()
            FillboxNotSelectedRegions()

            ' The report runs automatically when the stored parameter is "1" or empty, so a
            ' missing setting counts as on; any other value, such as "0", leaves the grid empty
            ' until Preview is clicked.
            sShowFromCheckbox = GetParameter(cnMain.Connection, "cbFillMeetingsPlanReportOnFormLoad", ConnInfo.GetConnEmplDaridFromWinReg, "")
            If Trim(sShowFromCheckbox) = "1" Or Trim(sShowFromCheckbox) = "" Then
                btnPreview_Click(sender, e)
            End If
        Catch ex As Exception
            ' The cursor is reset here and again in Finally, so an error never leaves the wait
            ' cursor showing.
            Cursor = Cursors.Default
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.Shown")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Function GetSelectedRegionsRajIdList() As String
        Dim sRetVal As String = ""

        Try
            For Each item As Object In boxSelectedRegions.Items
                sRetVal &= If(Trim(sRetVal) <> "", ",", "") & CType(item, ValueText).Value.ToString
            Next
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.GetSelectedRegionsRajIdList")
        End Try

        Return sRetVal
    End Function

    ''' <summary>
    ''' Builds the report command from every filter and gives it to the grid. If the procedure does
    ''' not exist, it returns silently and the grid keeps its previous contents.
    ''' </summary>
    Private Sub FillMeetingPlanReportList()
        Dim dbConn As New Connection(True, "", "", "", "", "")

        Try
            If ExistStoredProcedure("prc_get_meeting_plan", dbConn.Connection) = False Then
                Exit Sub
            End If

            ' Only regions moved into boxSelectedRegions reach the report; boxNotSelectedRegions
            ' is never read here.
            Dim sRegionIdList As String = GetSelectedRegionsRajIdList()
            Dim sSQL As String = "call prc_get_meeting_plan(@p_begin_date, @p_end_date, @p_adrid, @p_customer, @p_action, @p_importance, @p_town, @p_region_id_list, @p_delim)"

            ' The Using disposes the connection when the block ends, and Finally then calls Close
            ' on the same connection object.
            Using dbConn.Connection
                Using Command As New MySqlCommand()
                    With Command
                        .Connection = dbConn.Connection
                        .CommandText = sSQL
                        .CommandTimeout = ConnInfo.GetMySQLDataTimeout

                        ' Dates are sent as yyyy/MM/dd strings, so only the date part of each
                        ' picker is used and any time of day is dropped.
                        .Parameters.AddWithValue("@p_begin_date", dtpDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_end_date", dtpDateTo.Value.ToString("yyyy/MM/dd"))
                        ' Index 0 is the blank entry added by the fill methods, so a blank
                        ' selection, or SelectedIndex -1 when typed text matches no item, sends
                        ' "-1" instead of an id.
                        .Parameters.AddWithValue("@p_adrid", If(cmbEmployee.SelectedIndex > 0, Trim(CType(cmbEmployee.Items.Item(cmbEmployee.SelectedIndex), ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_customer", If(cmbCustomer.SelectedIndex > 0, Trim(CType(cmbCustomer.Items.Item(cmbCustomer.SelectedIndex), ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_action", If(cmbWork.SelectedIndex > 0, Trim(CType(cmbWork.Items.Item(cmbWork.SelectedIndex), ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_importance", If(cmbRelevance.SelectedIndex > 0, Trim(CType(cmbRelevance.Items.Item(cmbRelevance.SelectedIndex), ValueText).Value.ToString), "-1"))
                        ' Unlike the other combo boxes, town sends the trimmed visible text rather
                        ' than the item id, so a town name typed but not in the list is still
                        ' passed on.
                        .Parameters.AddWithValue("@p_town", If(Trim(cmbTown.Text) <> "", Trim(cmbTown.Text), "-1"))
                        ' "-1" stands in the parameter when no region has been selected.
                        .Parameters.AddWithValue("@p_region_id_list", If(Trim(sRegionIdList) <> "", sRegionIdList, "-1"))
                        .Parameters.AddWithValue("@p_delim", ",")
                    End With

                    Dim ss As String = DB.CommandAsString(Command)
                    ss = DB.CommandAsStringApho(Command)

                    With ucdgvList
                        ' The grid receives the open connection and the prepared command while
                        ' both are still inside the Using blocks; this method itself reads no
                        ' rows.
                        .Initialize(dbConn, Command, "prc_get_meeting_plan", "0", 9, ResMan.Culture, strResourcesPath, Text, SplitContainerHorizontalOuter.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)

                        ' The subtitle joins the main company name, code and address with "; ",
                        ' all read through ConnInfo.
                        .ReportSubtitle = ConnInfo.GetMainCompNameFromWinReg & "; " & ConnInfo.GetMainCompCodeFromWinReg & "; " & ConnInfo.GetMainCompAddrFromWinReg
                    End With
                End Using
            End Using
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.FillMeetingPlanReportList")
        Finally
            dbConn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Calls the base SetUI first, then sets each caption from ResMan by key, passing a Lithuanian
    ''' text along with each key.
    ''' </summary>
    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            With ResMan
                Text = .GetResourceString("tsmiMeetingPlanReport", "Susitikimų planas")
                gbPeriodAndTown.Text = .GetResourceString("gbPeriodAndTown", "Laikotarpis ir miestas")
                laDateFrom.Text = .GetResourceString("laDateFrom", "Data nuo")
                laDateTo.Text = .GetResourceString("laDateTo", "iki")
                laTown.Text = .GetResourceString("laTown", "Miestas")
                gbEmployeeAndWork.Text = .GetResourceString("gbEmployeeAndWork", "Darbuotojas ir darbas")
                laEmployee.Text = .GetResourceString("laEmployee", "Darbuotojas")
                laWork.Text = .GetResourceString("laWork", "Darbas")
                gbClientAndRelevance.Text = .GetResourceString("gbClientAndRelevance", "Klientas ir jo svarbumas")
                laClient.Text = .GetResourceString("laClient", "Klientas")
                laRelevance.Text = .GetResourceString("laRelevance", "Kliento svarbumas")
                gbRegions.Text = .GetResourceString("gbRegions", "Regionai")
                laNotSelectedRegions.Text = .GetResourceString("laNotSelectedRegions", "Nepasirinkti")
                laSelectedRegions.Text = .GetResourceString("laSelectedRegions", "Pasirinkti")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
                laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")
            End With

            With ucdgvList
                ' The print and export button captions live inside the grid control, so they are
                ' set through its properties.
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With

        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.SetUI")
        End Try
    End Sub

    ''' <summary>
    ''' Sets dtpDateFrom from the stored day count: "14" gives a start 14 days before now. An empty
    ''' value or "NULL" falls back to 30 days.
    ''' </summary>
    Private Sub SetIntervalsOfDates()
        Try
            Dim dDatesInterval As String = ""

            dDatesInterval = GetParameter(cnMain.Connection, "nudDatesIntervalMeetingPlanReport", ConnInfo.GetConnEmplDaridFromWinReg, "")

            If Trim(dDatesInterval) = "" Or Trim(dDatesInterval) = "NULL" Then
                dtpDateFrom.Value = DateByDaysFromNow(-30)
            Else
                ' The text is parsed as Double, negated, then passed through CInt, which rounds to
                ' nearest with ties to even, so "7.6" becomes -8. Non-numeric text throws, and
                ' dtpDateTo below is then left unset.
                dtpDateFrom.Value = DateByDaysFromNow(CInt(CType(dDatesInterval, Double) * (-1)))
            End If
            dtpDateTo.Value = Date.Now
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.SetIntervalsOfDates")
        End Try
    End Sub

    ''' <summary>
    ''' Every combo box fill follows the same pattern: clear, add a blank ValueText(0, "") at index
    ''' 0, add one item per row with a NULL id stored as "-1" and a NULL name as "", then select
    ''' index 0.
    ''' </summary>
    Private Sub FillcmbTown()
        Dim dbConn As New Connection(True, "", "", "", "", "")

        Try
            Dim sSQL As String = "call prc_get_towns()"

            cmbTown.Items.Clear()
            ' This blank first entry is what FillMeetingPlanReportList treats as no selection.
            cmbTown.Items.Add(New ValueText(0, ""))

            Using Command As New MySqlCommand(sSQL, dbConn.Connection)
                Command.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using dr As MySqlDataReader = Command.ExecuteReader
                    While dr.Read
                        cmbTown.Items.Add(New ValueText(If(IsDBNull(dr.Item("id")), "-1", dr.Item("id")), Charc_swli(If(IsDBNull(dr.Item("town")), "", dr.Item("town")))))
                    End While
                    dr.Close()
                End Using
            End Using
            ' Selecting the blank entry starts the form with no filter; if the query throws, this
            ' line is skipped.
            cmbTown.SelectedIndex = 0
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.FillcmbTown")
        Finally
            ' The connection is closed whether or not the reader succeeded.
            dbConn.Connection.Close()
        End Try
    End Sub

    Private Sub FillcmbEmployees()
        Dim dbConn As New Connection(True, "", "", "", "", "")

        Try
            Dim sSQL As String = "call prc_get_employees()"

            cmbEmployee.Items.Clear()
            cmbEmployee.Items.Add(New ValueText(0, ""))

            Using Command As New MySqlCommand(sSQL, dbConn.Connection)
                Command.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using dr As MySqlDataReader = Command.ExecuteReader
                    While dr.Read
                        ' Ids come from the darid column and names from employee.
                        cmbEmployee.Items.Add(New ValueText(If(IsDBNull(dr.Item("darid")), "-1", dr.Item("darid")), Charc_swli(If(IsDBNull(dr.Item("employee")), "", dr.Item("employee")))))
                    End While
                    dr.Close()
                End Using
            End Using
            cmbEmployee.SelectedIndex = 0
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.FillcmbEmployees")
        Finally
            dbConn.Connection.Close()
        End Try
    End Sub

    Private Sub FillcmbTasks()
        Dim dbConn As New Connection(True, "", "", "", "", "")

        Try
            Dim sSQL As String = "call prc_get_tasks()"

            cmbWork.Items.Clear()
            cmbWork.Items.Add(New ValueText(0, ""))

            Using Command As New MySqlCommand(sSQL, dbConn.Connection)
                Command.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using dr As MySqlDataReader = Command.ExecuteReader
                    While dr.Read
                        ' Ids come from veiksmas_id and names from task.
                        cmbWork.Items.Add(New ValueText(If(IsDBNull(dr.Item("veiksmas_id")), "-1", dr.Item("veiksmas_id")), Charc_swli(If(IsDBNull(dr.Item("task")), "", dr.Item("task")))))
                    End While
                    dr.Close()
                End Using
            End Using
            cmbWork.SelectedIndex = 0
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.FillcmbTasks")
        Finally
            dbConn.Connection.Close()
        End Try
    End Sub

    Private Sub FillcmbCustomers()
        Dim dbConn As New Connection(True, "", "", "", "", "")

        Try
            Dim sSQL As String = "call prc_get_customers()"

            cmbCustomer.Items.Clear()
            cmbCustomer.Items.Add(New ValueText(0, ""))

            Using Command As New MySqlCommand(sSQL, dbConn.Connection)
                Command.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using dr As MySqlDataReader = Command.ExecuteReader
                    While dr.Read
                        ' Ids come from adrid and names from username.
                        cmbCustomer.Items.Add(New ValueText(If(IsDBNull(dr.Item("adrid")), "-1", dr.Item("adrid")), Charc_swli(If(IsDBNull(dr.Item("username")), "", dr.Item("username")))))
                    End While
                    dr.Close()
                End Using
            End Using
            cmbCustomer.SelectedIndex = 0
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.FillcmbCustomers")
        Finally
            dbConn.Connection.Close()
        End Try
    End Sub

    Private Sub FillcmbRelevance()
        Dim dbConn As New Connection(True, "", "", "", "", "")

        Try
            Dim sSQL As String = "call prc_get_importance()"

            cmbRelevance.Items.Clear()
            cmbRelevance.Items.Add(New ValueText(0, ""))

            Using Command As New MySqlCommand(sSQL, dbConn.Connection)
                Command.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using dr As MySqlDataReader = Command.ExecuteReader
                    While dr.Read
                        ' Ids come from mz_id and names from Importance.
                        cmbRelevance.Items.Add(New ValueText(If(IsDBNull(dr.Item("mz_id")), "-1", dr.Item("mz_id")), Charc_swli(If(IsDBNull(dr.Item("Importance")), "", dr.Item("Importance")))))
                    End While
                    dr.Close()
                End Using
            End Using
            cmbRelevance.SelectedIndex = 0
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.FillcmbRelevance")
        Finally
            dbConn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the combo box fills, no blank entry is added and nothing is selected, because the
    ''' report only reads boxSelectedRegions.
    ''' </summary>
    Private Sub FillboxNotSelectedRegions()
        Dim dbConn As New Connection(True, "", "", "", "", "")

        Try
            ' The procedure is always called with the fixed argument 'LT'.
            Dim sSQL As String = "call prc_get_regions('LT')"
            boxNotSelectedRegions.Items.Clear()

            Using Command As New MySqlCommand(sSQL, dbConn.Connection)
                Command.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using dr As MySqlDataReader = Command.ExecuteReader
                    While dr.Read
                        boxNotSelectedRegions.Items.Add(New ValueText(If(IsDBNull(dr.Item("raj_id")), "-1", dr.Item("raj_id")), Charc_swli(If(IsDBNull(dr.Item("Region")), "", dr.Item("Region")))))
                    End While
                    dr.Close()
                End Using
            End Using
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport.FillboxNotSelectedRegions")
        Finally
            dbConn.Connection.Close()
        End Try
    End Sub

    Private Sub laClearFilterCriteria_Click(ByVal sender As Object, ByVal e As EventArgs) Handles laClearFilterCriteria.Click
        Try
            ' The whole filter panel is passed, so every filter control on it is handed to
            ' ClearFilter at once.
            ClearFilter(SplitContainerHorizontalOuter.Panel1)
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport." & sender.name & "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by four group boxes: it clears the whole area with the control colour and draws only
    ''' the caption at 0,0, so the standard border is painted over.
    ''' </summary>
    Private Sub gbPeriodAndTown_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbPeriodAndTown.Paint, gbEmployeeAndWork.Paint,
        gbClientAndRelevance.Paint, gbRegions.Paint
        Try
            Dim gb As GroupBox = CType(sender, GroupBox)
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(gb.Text, gb.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport." & sender.name & "_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the five filter labels; the TypeOf check keeps the cast to Label from throwing for
    ''' any other sender.
    ''' </summary>
    Private Sub laTown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles laTown.Click, laEmployee.Click, laWork.Click, laClient.Click, laRelevance.Click
        Try
            If TypeOf sender Is Label Then
                ClearOnLabelClick(SplitContainerHorizontalOuter.Panel1, CType(sender, Label))
            End If
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport." & sender.name & "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly from Shown for the automatic first run, with Shown's sender and
    ''' arguments.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPreview.Click
        Try
            Cursor = Cursors.WaitCursor
            FillMeetingPlanReportList()

            ucdgvList.SetFocusDGV()
            ' Runs after the fill, so the grid's filter information reflects the command it was
            ' just given.
            ucdgvList.SetFilterConditionInfo()
            Application.DoEvents()
        Catch ex As Exception
            Cursor = Cursors.Default
            ExceptionMessage(ex.Message, "frmMeetingPlanReport." & sender.name & "_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Delete and Backspace turn completion off so the user can shorten the text; any other key
    ''' turns it back on.
    ''' </summary>
    Private Sub cmbTown_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTown.KeyDown, cmbEmployee.KeyDown,
        cmbWork.KeyDown, cmbCustomer.KeyDown, cmbRelevance.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Delete
                    match = False

                Case Keys.Back
                    match = False

                Case Else
                    match = True
            End Select
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport." & sender.name & "_KeyDown")
        End Try
    End Sub

    ''' <summary>
    ''' Type-ahead completion: finds the first item whose ToString starts with the typed text,
    ''' ignoring case, and replaces the text with that item's Text. SendKeys then moves the caret
    ''' back and selects the added tail. With "Kau" typed (iLen 3) and item "Kaunas" (6 characters),
    ''' it sends "{left 3}+{End}", leaving the caret after "Kau" with "nas" selected so the next key
    ''' overwrites it.
    ''' </summary>
    Private Sub cmbTown_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTown.TextChanged, cmbEmployee.TextChanged,
        cmbWork.TextChanged, cmbCustomer.TextChanged, cmbRelevance.TextChanged
        Dim iLen As Int16

        Try
            If match Then
                If TypeOf sender Is ComboBox Then
                    With CType(sender, ComboBox)
                        ' Blank text stops here; otherwise it would match the blank index 0 entry,
                        ' because every string starts with "".
                        If Trim(.Text) = "" Then
                            Exit Sub
                        End If

                        iLen = Len(.Text)

                        ' Every item is cast to ValueText, which holds because the fill methods
                        ' add nothing else.
                        For Each Item As ValueText In .Items()
                            If Item.ToString.ToUpper.StartsWith(.Text.ToUpper) Then
                                .Text = Item.Text
                                .Focus()
                                SendKeys.Send("{left " & CStr(Len(.Text) - iLen) & "}+{End}")
                                Exit For
                            End If
                        Next
                    End With
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport." & sender.name & "_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the full text as a tooltip only when it does not fit the control. The tooltip is
    ''' cleared first, so GetToolTip returns "" and the comparison passes whenever the control has
    ''' text.
    ''' </summary>
    Private Sub cmbTown_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRelevance.MouseEnter, cmbCustomer.MouseEnter,
        cmbWork.MouseEnter, cmbEmployee.MouseEnter, cmbTown.MouseEnter
        Try
            If TypeOf sender Is TextBoxBase Then
                tt.Hide(DirectCast(sender, TextBoxBase))
                tt.SetToolTip(DirectCast(sender, TextBoxBase), String.Empty)

                With DirectCast(sender, TextBoxBase)
                    If .Text <> tt.GetToolTip(DirectCast(sender, TextBoxBase)) Then
                        Dim p As Point = .GetPositionFromCharIndex(0)
                        ' For text boxes, the text overflows when the first or last character sits
                        ' past the control width; line breaks are removed so the last index counts
                        ' visible characters.
                        Dim q As Point = .GetPositionFromCharIndex(.Text.Replace(vbCrLf, "").Replace(vbCr, "").Length - 1)
                        If p.X > .Width OrElse q.X > .Width Then
                            tt.SetToolTip(DirectCast(sender, TextBoxBase), .Text)
                            tt.Show(.Text, DirectCast(sender, TextBoxBase))
                        End If
                    End If
                End With
            ElseIf TypeOf sender Is ComboBox Then
                ' Only one Graphics is kept: the previous one is disposed before a new one is
                ' created.
                If g IsNot Nothing Then g.Dispose()
                g = Graphics.FromHwnd(Handle)

                tt.SetToolTip(DirectCast(sender, ComboBox), String.Empty)
                tt.Hide(DirectCast(sender, ComboBox))

                With DirectCast(sender, ComboBox)
                    If .Text <> tt.GetToolTip(DirectCast(sender, ComboBox)) Then
                        ' Line breaks are stripped before measuring, and the width is compared
                        ' with the whole combo box width.
                        If g.MeasureString(.Text.Replace(vbCrLf, "").Replace(vbCr, ""), .Font).Width > .Size.Width Then
                            tt.SetToolTip(DirectCast(sender, ComboBox), .Text)
                            tt.Show(.Text, DirectCast(sender, ComboBox))
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport." & sender.name & "_MouseEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Hides and clears the tooltip so it does not stay on screen or come back for this control
    ''' until MouseEnter measures again.
    ''' </summary>
    Private Sub cmbTown_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRelevance.MouseLeave, cmbCustomer.MouseLeave,
        cmbWork.MouseLeave, cmbEmployee.MouseLeave, cmbTown.MouseLeave
        Try
            With tt
                If TypeOf sender Is TextBoxBase Then
                    .Hide(DirectCast(sender, TextBoxBase))
                    .SetToolTip(DirectCast(sender, TextBoxBase), String.Empty)
                ElseIf TypeOf sender Is ComboBox Then
                    .Hide(DirectCast(sender, ComboBox))
                    .SetToolTip(DirectCast(sender, ComboBox), String.Empty)
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmMeetingPlanReport." & sender.name & "_MouseLeave")
        End Try
    End Sub
End Class
