Imports MySql.Data.MySqlClient

''' <summary>
''' Agenda ("Dienotvarkė") of a period for one employee or for all (prc_get_schedule). The chosen
''' employee persists in the registry; without a saved choice the connected employee is shown.
''' </summary>
Public Class FormSchedule

    ''' <summary>
    ''' Load runs before the form is first shown, so the texts and the default period are set when
    ''' Shown loads the data.
    ''' </summary>
    Private Sub FormSchedule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetUI()
            ' The default period runs from today to seven days ahead: opened on the 10th, it
            ' covers the 10th to the 17th. The first preview in Shown uses these values.
            dtpDateFrom.Value = Date.Today
            dtpDateTo.Value = Date.Today.AddDays(7)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.Load")
        End Try
    End Sub

    Private Sub FormSchedule_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor and the new form paint before the database calls hold
            ' up the UI thread.
            Application.DoEvents()
            ' The list must be filled before FromRegistry, which selects in it. The preview runs
            ' last because it reads that selection.
            FillcmbEmployee()
            FromRegistry()
            btnPreview_Click(sender, e)
        Catch ex As System.Exception
            ' The cursor is reset before the error message, so the message does not appear under a
            ' busy cursor. Finally resets it after success too.
            Me.Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.Shown")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The choice is saved on each close, "-1" when All is selected, so the next opening shows the
    ''' same employee.
    ''' </summary>
    Private Sub FormSchedule_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ToRegistry()
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.FormClosing")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try
            ' The base form's setup runs first. The captions below then replace the title and the
            ' labels.
            MyBase.SetUI()
            With ResMan
                Me.Text = .GetResourceString("tsmiSchedule", "Dienotvarkė")
                gbPeriod.Text = .GetResourceString("gbPeriod", "Laikotarpis")
                laDateFrom.Text = .GetResourceString("laDateFrom", "Data nuo")
                laDateTo.Text = .GetResourceString("laDateTo", "iki")
                laEmployee.Text = .GetResourceString("laEmployee", "Darbuotojas")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
                laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")
            End With
            ' Only the grid control's button captions are set here. Its data comes from
            ' FillScheduleList.
            With ucdgvList
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.SetUI")
        End Try
    End Sub

    Private Sub FromRegistry()
        Try
            ' The registry value is named after the form and the combo,
            ' "FormSchedule.cmbEmployee", so each form keeps its own choice.
            Dim sDarid As String = JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cmbEmployee.Name, "")
            ' An empty or blank saved value falls back to the connected employee's darid, so the
            ' first opening shows that employee's agenda.
            If Trim(sDarid) = "" Then sDarid = JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg
            ' Starts at 1 to skip the All entry. A saved "-1", or a darid no longer in the list,
            ' matches nothing, so the All selection set by FillcmbEmployee stays.
            For i As Integer = 1 To cmbEmployee.Items.Count - 1
                If CType(cmbEmployee.Items(i), JalbeRa.Core.ValueText).Value.ToString = Trim(sDarid) Then
                    cmbEmployee.SelectedIndex = i
                    Exit For
                End If
            Next
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.FromRegistry")
        End Try
    End Sub

    Private Sub ToRegistry()
        Try
            ' Stores the same value that the query receives.
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cmbEmployee.Name, SelectedDarid())
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.ToRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' The chosen employee's darid, or "-1" for the "All" entry at index 0.
    ''' </summary>
    Private Function SelectedDarid() As String
        ' With nothing selected (index -1), this also falls through to "-1".
        If cmbEmployee.SelectedIndex > 0 Then Return Trim(CType(cmbEmployee.Items(cmbEmployee.SelectedIndex), JalbeRa.Core.ValueText).Value.ToString)
        Return "-1"
    End Function

    Private Sub FillcmbEmployee()
        ' Finally closes the connection whether or not the query succeeds.
        Dim aConn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            cmbEmployee.Items.Clear()
            ' The All entry has value 0 and sits at index 0; both SelectedDarid and FromRegistry
            ' rely on its position.
            cmbEmployee.Items.Add(New JalbeRa.Core.ValueText(0, ResMan.GetResourceString("AllMasculine", "Visi")))
            Using command As New MySqlCommand("call prc_get_employees()", aConn.Connection)
                command.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = command.ExecuteReader
                    While reader.Read
                        ' A NULL darid becomes 0 and a NULL name an empty string, so every row
                        ' read adds one item.
                        cmbEmployee.Items.Add(New JalbeRa.Core.ValueText(If(IsDBNull(reader("darid")), 0, reader("darid")),
                                              JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(reader("employee")), "", reader("employee")))))
                    End While
                    reader.Close()
                End Using
            End Using
            ' All is the default selection. FromRegistry changes it only when a saved darid
            ' matches.
            cmbEmployee.SelectedIndex = 0
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.FillcmbEmployee")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shown also calls this directly, passing on its own arguments.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            FillScheduleList()
            ucdgvList.SetFocusDGV()
            ucdgvList.SetFilterConditionInfo()
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.btnPreview_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FillScheduleList()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            ' If the procedure does not exist, the grid keeps its earlier contents and no message
            ' is shown.
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_get_schedule", cn.Connection) Then Exit Sub
            Using cn.Connection
                Using cmd As New MySqlCommand()
                    With cmd
                        .Connection = cn.Connection
                        .CommandText = "call prc_get_schedule(@p_date_from, @p_date_to, @p_darid)"
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                        ' Dates are sent as yyyy-MM-dd text, so the time of day in the pickers is
                        ' ignored.
                        .Parameters.AddWithValue("@p_date_from", dtpDateFrom.Value.ToString("yyyy-MM-dd"))
                        .Parameters.AddWithValue("@p_date_to", dtpDateTo.Value.ToString("yyyy-MM-dd"))
                        ' Sends "-1" for All, otherwise the chosen employee's darid.
                        .Parameters.AddWithValue("@p_darid", SelectedDarid())
                    End With
                    With ucdgvList
                        .Initialize(cn, cmd, "prc_get_schedule", "0", 9, ResMan.Culture, strResourcesPath, Me.Text,
                                    SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        ' The subtitle joins the main company's name, code and address with "; ".
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                    End With
                End Using
            End Using
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.FillScheduleList")
        Finally
            ' This also runs on the early Exit Sub taken when the procedure is missing.
            cn.Connection.Close()
        End Try
    End Sub

    Private Sub laClearFilterCriteria_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles laClearFilterCriteria.Click
        Try
            JalbeRa.Info.WinApp.ClearFilter(SplitContainerHorizontal.Panel1)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.laClearFilterCriteria_Click")
        End Try
    End Sub

    Private Sub laEmployee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles laEmployee.Click
        Try
            JalbeRa.Info.WinApp.ClearOnLabelClick(SplitContainerHorizontal.Panel1, laEmployee)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.laEmployee_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The Paint event follows the box's own drawing, so Clear erases its frame. Only the caption
    ''' is drawn back, in black at the top-left corner.
    ''' </summary>
    Private Sub gbPeriod_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbPeriod.Paint
        Try
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(gbPeriod.Text, gbPeriod.Font, Brushes.Black, 0, 0)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormSchedule.gbPeriod_Paint")
        End Try
    End Sub
End Class
