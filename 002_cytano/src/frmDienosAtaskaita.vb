Imports MySql.Data.MySqlClient

''' <summary>
''' Daily work report ("Dienos darbų ataskaita") of one date (prc_get_daily_report). The date
''' starts at today.
''' </summary>
Public Class frmDienosAtaskaita

    ''' <summary>
    ''' Load runs before Shown, so the captions and the date below are already set when Shown
    ''' triggers the first preview.
    ''' </summary>
    Private Sub frmDienosAtaskaita_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' SetUI catches and reports its own errors, so a failure there does not stop the date
            ' from being set.
            SetUI()
            ' Date.Today has no time part, and only the yyyy-MM-dd text of the picker reaches the
            ' query and the subtitle.
            dtpDate.Value = Date.Today
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDienosAtaskaita.Load")
        End Try
    End Sub

    Private Sub frmDienosAtaskaita_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' The report loads only after the window first appears, so the user sees the wait
            ' cursor instead of a delayed form.
            btnPreview_Click(sender, e)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDienosAtaskaita.Shown")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            ' Each lookup passes a resource key and the Lithuanian caption that serves as its
            ' default.
            With ResMan
                Me.Text = .GetResourceString("tsmiDienosAtaskaita", "Dienos darbų ataskaita")
                laDate.Text = .GetResourceString("laDate", "Data")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
            End With
            With ucdgvList
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDienosAtaskaita.SetUI")
        End Try
    End Sub

    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor paint before the query blocks the UI thread.
            Application.DoEvents()
            FillDailyReport()
            ucdgvList.SetFocusDGV()
        Catch ex As System.Exception
            ' The cursor is reset before the message box so the error is not shown under the wait
            ' cursor; Finally resets it on success too.
            Me.Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDienosAtaskaita.btnPreview_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FillDailyReport()
        ' A new connection is made for every preview, and Finally closes it even when the
        ' procedure check exits early.
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            ' If the database lacks the procedure, the grid keeps its previous contents and no
            ' message appears.
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_get_daily_report", cn.Connection) Then Exit Sub
            Using cn.Connection
                Using cmd As New MySqlCommand()
                    With cmd
                        .Connection = cn.Connection
                        .CommandText = "call prc_get_daily_report(@p_date)"
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                        ' The date is sent as yyyy-MM-dd text, so neither the picker's time nor
                        ' the PC's regional date format affects the value passed.
                        .Parameters.AddWithValue("@p_date", dtpDate.Value.ToString("yyyy-MM-dd"))
                    End With
                    With ucdgvList
                        ' The command already has its text, timeout and parameter when it is
                        ' handed to the grid with the connection, the procedure name and the form
                        ' caption.
                        .Initialize(cn, cmd, "prc_get_daily_report", "0", 9, ResMan.Culture, strResourcesPath, Me.Text,
                                    SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        ' The company name, code and address read from the registry, joined with
                        ' "; ".
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                        ' This is the same date string that was passed to the procedure, so the
                        ' printout matches the query.
                        .ReportSubtitle1 = dtpDate.Value.ToString("yyyy-MM-dd")
                    End With
                End Using
            End Using
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDienosAtaskaita.FillDailyReport")
        Finally
            cn.Connection.Close()
        End Try
    End Sub
End Class
