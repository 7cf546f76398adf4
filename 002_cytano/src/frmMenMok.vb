Imports MySql.Data.MySqlClient

''' <summary>
''' Monthly pay report and payslips ("Atlyginimo mėnesio ataskaita ir algalapiai") of one year and
''' month (prc_get_monthly_pay_report). It opens on the current month; the grid's print button
''' prints the sheet.
''' </summary>
Public Class frmMenMok

    ''' <summary>
    ''' The year and month pickers take today's values before Shown runs the first report.
    ''' </summary>
    Private Sub frmMenMok_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetUI()
            ' Setting a NumericUpDown outside its Minimum–Maximum throws, and the catch below
            ' would report it, leaving the picker unchanged.
            nudYear.Value = Date.Today.Year
            nudMonth.Value = Date.Today.Month
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmMenMok.Load")
        End Try
    End Sub

    Private Sub frmMenMok_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' The first load uses the current year and month set in Load.
            btnPreview_Click(sender, e)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmMenMok.Shown")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            With ResMan
                ' The caption lookups pass a key and a default Lithuanian text, and the form
                ' caption later becomes the grid's report title.
                Me.Text = .GetResourceString("tsmiDUsk", "Atlyginimo mėnesio ataskaita ir algalapiai")
                laYear.Text = .GetResourceString("laYear", "Metai")
                laMonth.Text = .GetResourceString("laMonth", "Mėnuo")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
            End With
            With ucdgvList
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmMenMok.SetUI")
        End Try
    End Sub

    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            ' The wait cursor is set and painted through DoEvents before the blocking query.
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            FillMonthlyPayReport()
            ucdgvList.SetFocusDGV()
        Catch ex As System.Exception
            ' This reset keeps the error dialog from appearing under the wait cursor, and Finally
            ' restores it after success too.
            Me.Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmMenMok.btnPreview_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FillMonthlyPayReport()
        ' Each preview opens a separate connection, and Finally closes it.
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            ' A missing procedure ends the method silently, and the previous grid stays.
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_get_monthly_pay_report", cn.Connection) Then Exit Sub
            Using cn.Connection
                Using cmd As New MySqlCommand()
                    With cmd
                        .Connection = cn.Connection
                        .CommandText = "call prc_get_monthly_pay_report(@p_year, @p_month)"
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                        ' CInt turns each picker's Decimal into an integer, so the year and month
                        ' go to the procedure as numbers rather than text.
                        .Parameters.AddWithValue("@p_year", CInt(nudYear.Value))
                        .Parameters.AddWithValue("@p_month", CInt(nudMonth.Value))
                    End With
                    With ucdgvList
                        .Initialize(cn, cmd, "prc_get_monthly_pay_report", "0", 9, ResMan.Culture, strResourcesPath, Me.Text,
                                    SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                        ' The month is padded to two digits, so month 3 gives "-03" and month 11
                        ' stays "-11", making the subtitle read year-month.
                        .ReportSubtitle1 = CInt(nudYear.Value).ToString & "-" & CInt(nudMonth.Value).ToString("00")
                    End With
                End Using
            End Using
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmMenMok.FillMonthlyPayReport")
        Finally
            ' The connection is closed on every path, including the early return.
            cn.Connection.Close()
        End Try
    End Sub
End Class
