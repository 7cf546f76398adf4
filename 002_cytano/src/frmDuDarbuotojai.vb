Imports MySql.Data.MySqlClient

''' <summary>
''' Payroll employees ("DU → Darbuotojai"), listed by prc_get_du_employees. It has no filters;
''' the button reloads the list.
''' </summary>
Public Class frmDuDarbuotojai

    ''' <summary>
    ''' The list has no filter to default, so Load only sets the captions before Shown loads the
    ''' list.
    ''' </summary>
    Private Sub frmDuDarbuotojai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetUI()
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDuDarbuotojai.Load")
        End Try
    End Sub

    Private Sub frmDuDarbuotojai_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' The first view and every button press run the same handler, so both load the list
            ' the same way.
            btnPreview_Click(sender, e)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDuDarbuotojai.Shown")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            ' "Preview", "Print" and "Export" are keys shared with the other report forms here, so
            ' editing one resource text changes all of them.
            With ResMan
                Me.Text = .GetResourceString("tsmiDUdarb", "Darbuotojai")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
            End With
            With ucdgvList
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDuDarbuotojai.SetUI")
        End Try
    End Sub

    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            ' The wait cursor is set and painted through DoEvents before the blocking load.
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            FillEmployeesList()
            ' Focus moves to the grid only when loading did not throw.
            ucdgvList.SetFocusDGV()
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDuDarbuotojai.btnPreview_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FillEmployeesList()
        ' Each reload opens its own connection, and Finally closes it.
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            ' If the procedure is missing, the method returns without a message and the earlier
            ' list stays in the grid.
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_get_du_employees", cn.Connection) Then Exit Sub
            Using cn.Connection
                Using cmd As New MySqlCommand()
                    With cmd
                        .Connection = cn.Connection
                        ' There are no parameters, so each reload lists everything the procedure
                        ' returns.
                        .CommandText = "call prc_get_du_employees()"
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                    End With
                    With ucdgvList
                        ' The fully built command and its connection go to the grid together.
                        .Initialize(cn, cmd, "prc_get_du_employees", "0", 9, ResMan.Culture, strResourcesPath, Me.Text,
                                    SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        ' There is no period here, so only the company line is set as a subtitle.
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                    End With
                End Using
            End Using
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDuDarbuotojai.FillEmployeesList")
        Finally
            ' The connection is closed on every exit path, including the early return and a failed
            ' query.
            cn.Connection.Close()
        End Try
    End Sub
End Class
