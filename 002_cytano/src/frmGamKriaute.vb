Imports MySql.Data.MySqlClient

''' <summary>
''' Production machines report ("Gamybos staklių ataskaita") of a period
''' (prc_production_machines_report). The period starts 30 days back.
''' </summary>
Public Class frmGamKriaute

    ''' <summary>
    ''' Load sets the default period and Shown then queries it once; the user can change both dates
    ''' and press Preview again.
    ''' </summary>
    Private Sub frmGamKriaute_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetUI()
            dtpDateFrom.Value = JalbeRa.Core.DateFunctions.DateByDaysFromNow(-30)
            ' Date.Now includes the time of day, but only its yyyy-MM-dd part is sent, so the
            ' period ends on the current date.
            dtpDateTo.Value = Date.Now
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmGamKriaute.Load")
        End Try
    End Sub

    Private Sub frmGamKriaute_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Calling the click handler directly makes the first load run exactly as a button
            ' press would.
            btnPreview_Click(sender, e)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmGamKriaute.Shown")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            With ResMan
                Me.Text = .GetResourceString("tsmiGamKriaut", "Gamybos staklių ataskaita")
                ' This caption is the text that gbPeriod_Paint draws, because the default group
                ' box rendering is wiped there.
                gbPeriod.Text = .GetResourceString("gbPeriod", "Laikotarpis")
                laDateFrom.Text = .GetResourceString("laDateFrom", "Data nuo")
                laDateTo.Text = .GetResourceString("laDateTo", "iki")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
            End With
            With ucdgvList
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmGamKriaute.SetUI")
        End Try
    End Sub

    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents makes the wait cursor visible before the query blocks the UI thread.
            Application.DoEvents()
            FillMachinesReport()
            ucdgvList.SetFocusDGV()
        Catch ex As System.Exception
            ' The cursor is reset early so the error dialog does not show the wait cursor; Finally
            ' covers the normal path.
            Me.Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmGamKriaute.btnPreview_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FillMachinesReport()
        ' A new connection is made per preview and closed in Finally.
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            ' If the database lacks the procedure, the method returns quietly and the grid keeps
            ' its last result.
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_production_machines_report", cn.Connection) Then Exit Sub
            Using cn.Connection
                Using cmd As New MySqlCommand()
                    With cmd
                        .Connection = cn.Connection
                        ' The placeholder names here must match the names given to AddWithValue
                        ' below.
                        .CommandText = "call prc_production_machines_report(@p_date_from, @p_date_to)"
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                        ' Both dates go as yyyy-MM-dd text, which keeps the time part and regional
                        ' formats out of the call.
                        .Parameters.AddWithValue("@p_date_from", dtpDateFrom.Value.ToString("yyyy-MM-dd"))
                        .Parameters.AddWithValue("@p_date_to", dtpDateTo.Value.ToString("yyyy-MM-dd"))
                    End With
                    With ucdgvList
                        ' The command already holds both dates when it is handed to the grid with
                        ' the connection.
                        .Initialize(cn, cmd, "prc_production_machines_report", "0", 9, ResMan.Culture, strResourcesPath, Me.Text,
                                    SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                        ' The two date strings are joined with " - ", giving "yyyy-MM-dd -
                        ' yyyy-MM-dd", the same values the procedure received.
                        .ReportSubtitle1 = dtpDateFrom.Value.ToString("yyyy-MM-dd") & " - " & dtpDateTo.Value.ToString("yyyy-MM-dd")
                    End With
                End Using
            End Using
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmGamKriaute.FillMachinesReport")
        Finally
            ' Closing here covers the early return and query failures alike.
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The group box draws its frame and caption before raising Paint.
    ''' </summary>
    Private Sub gbPeriod_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbPeriod.Paint
        Try
            ' Clear wipes that frame, and the caption is redrawn in black at the top left, so the
            ' box shows no border.
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(gbPeriod.Text, gbPeriod.Font, Brushes.Black, 0, 0)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmGamKriaute.gbPeriod_Paint")
        End Try
    End Sub
End Class
