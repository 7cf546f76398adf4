Imports MySql.Data.MySqlClient

''' <summary>
''' Sold consigned goods of a period, consignor and warehouse (prc_get_sold_consign_goods). The
''' user selects rows and e-mails them to the consignor through frmSendMailSoldConsignGoods.
''' Opened as a default instance MDI child. The consignor and warehouse choices persist in the
''' registry.
''' </summary>
Public Class frmConsignGoods

    ''' <summary>
    ''' Runs before Shown. SetIntervalsOfDates reads a database parameter here, so the period is set
    ''' before the first preview.
    ''' </summary>
    Private Sub frmConsignGoods_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetUI()
            SetIntervalsOfDates()
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.Load")
        End Try
    End Sub

    ''' <summary>
    ''' The lists are filled and the saved choices restored before the first preview, which reads
    ''' them.
    ''' </summary>
    Private Sub frmConsignGoods_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor and the form paint before the three database reads
            ' hold up the UI thread.
            Application.DoEvents()
            FillcmbConsignorsList()
            FillcmbWarehousesList()
            FromRegistry()
            btnPreview_Click(sender, e)
        Catch ex As System.Exception
            ' The cursor is reset before the error message, so the message does not appear under a
            ' busy cursor. Finally resets it after success too.
            Me.Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.Shown")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Both choices are saved on each close, "-1" for All, and FromRegistry restores them on the
    ''' next opening.
    ''' </summary>
    Private Sub frmConsignGoods_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ToRegistry()
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.FormClosing")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try
            ' The base form's setup runs first. The captions below then replace the title and the
            ' labels.
            MyBase.SetUI()
            With ResMan
                Me.Text = .GetResourceString("tsmiConsignGoods", "Konsignacinių prekių sąrašas")
                gbPeriod.Text = .GetResourceString("gbSoldPeriod", "Pardavimo laikotarpis")
                laDateFrom.Text = .GetResourceString("laDateFrom", "Data nuo")
                laDateTo.Text = .GetResourceString("laDateTo", "iki")
                laConsignor.Text = .GetResourceString("consignor", "Konsignantas")
                laWarehouse.Text = .GetResourceString("warehouse", "Sandėlis")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
                btnSendMail.Text = .GetResourceString("btnSendMailConsignGoods", "Siųsti el. laišką")
                laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")
            End With
            With ucdgvList
                ' The grid hint asks the user to mark the goods to send. btnSendMail_Click reads
                ' that row selection.
                .DataGridViewHint = ResMan.GetResourceString("ConsignGoodsDataGridViewHint", "Pažymėkite prekes, kurias norite siųsti konsignantui el. laišku")
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.SetUI")
        End Try
    End Sub

    ''' <summary>
    ''' From is today minus the nudSoldDatesIntervalConsignation days (30 when unset), To is today.
    ''' </summary>
    Private Sub SetIntervalsOfDates()
        ' This connection serves only the parameter read. Finally closes it even when the read
        ' fails.
        Dim aConn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            ' The setting is read for the connected employee's darid, with "" as the result when
            ' it is unset.
            Dim sInterval As String = JalbeRa.MySQL.VelroroParameter.GetParameter(aConn.Connection, "nudSoldDatesIntervalConsignation", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")
            ' Or evaluates both tests. A blank value and the literal text "NULL" both count as
            ' unset and give a 30-day period.
            If Trim(sInterval) = "" Or Trim(sInterval) = "NULL" Then
                dtpDateFrom.Value = JalbeRa.Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                ' The value is negated and then rounded by CInt, which rounds halves to even:
                ' "14.6" gives -15 days and "2.5" gives -2. Text that is not a number throws here,
                ' and the catch leaves both pickers unchanged.
                dtpDateFrom.Value = JalbeRa.Core.DateFunctions.DateByDaysFromNow(CInt(CDbl(sInterval) * (-1)))
            End If
            ' Date.Now carries the time of day, but the queries and the mail form get only the
            ' yyyy-MM-dd part.
            dtpDateTo.Value = Date.Now
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.SetIntervalsOfDates")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub

    Private Sub FromRegistry()
        Try
            ' The registry value is named after the form and the combo, e.g.
            ' "frmConsignGoods.cmbConsignors". An empty or unknown saved value leaves the combo at
            ' All.
            SelectByValue(cmbConsignors, JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cmbConsignors.Name, ""))
            SelectByValue(cmbWarehouse, JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cmbWarehouse.Name, ""))
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.FromRegistry")
        End Try
    End Sub

    Private Sub ToRegistry()
        Try
            ' Stores "-1" for All or no selection. SelectByValue finds no match for it, so All
            ' stays selected on the next opening.
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cmbConsignors.Name, SelectedValue(cmbConsignors))
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cmbWarehouse.Name, SelectedValue(cmbWarehouse))
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.ToRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' The Value of the selected item, or "-1" for the "All" entry at index 0 or no selection.
    ''' </summary>
    Private Function SelectedValue(cmb As ComboBox) As String
        ' With nothing selected (index -1), this also falls through to "-1", the value the
        ' procedure receives for All.
        If cmb.SelectedIndex > 0 Then Return Trim(CType(cmb.Items(cmb.SelectedIndex), JalbeRa.Core.ValueText).Value.ToString)
        Return "-1"
    End Function

    Private Sub SelectByValue(cmb As ComboBox, aValue As String)
        ' Starts at 1 so the All entry is never matched. The first item whose Value text equals
        ' the trimmed value is selected, and the search stops there.
        For i As Integer = 1 To cmb.Items.Count - 1
            If CType(cmb.Items(i), JalbeRa.Core.ValueText).Value.ToString = Trim(aValue) Then
                cmb.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Item 0 is the "All" entry; SelectedValue sends -1 for it.
    ''' </summary>
    Private Sub FillcmbConsignorsList()
        Dim aConn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            cmbConsignors.Items.Clear()
            ' The All entry has value 0 and index 0. SelectedValue, SelectByValue and
            ' btnSendMail_Click all rely on its position.
            cmbConsignors.Items.Add(New JalbeRa.Core.ValueText(0, ResMan.GetResourceString("AllMasculine", "Visi")))
            Using command As New MySqlCommand("call prc_get_consignors(-1)", aConn.Connection)
                command.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = command.ExecuteReader
                    While reader.Read
                        ' A NULL adrid becomes 0 and a NULL name an empty string, so every row
                        ' read adds one item.
                        cmbConsignors.Items.Add(New JalbeRa.Core.ValueText(If(IsDBNull(reader("adrid")), 0, reader("adrid")),
                                                JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(reader("username")), "", reader("username")))))
                    End While
                    reader.Close()
                End Using
            End Using
            ' All is the default. FromRegistry, called after both lists are filled, changes it
            ' only on a match.
            cmbConsignors.SelectedIndex = 0
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.FillConsignorsList")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub

    Private Sub FillcmbWarehousesList()
        Dim aConn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            cmbWarehouse.Items.Clear()
            ' Same layout as the consignor list: All at index 0 with value 0, then one item per
            ' warehouse row.
            cmbWarehouse.Items.Add(New JalbeRa.Core.ValueText(0, ResMan.GetResourceString("AllMasculine", "Visi")))
            Using command As New MySqlCommand("call prc_get_warehouses(-1)", aConn.Connection)
                command.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = command.ExecuteReader
                    While reader.Read
                        ' A NULL paid becomes 0 and a NULL name an empty string.
                        cmbWarehouse.Items.Add(New JalbeRa.Core.ValueText(If(IsDBNull(reader("paid")), 0, reader("paid")),
                                               JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(reader("pavad")), "", reader("pavad")))))
                    End While
                    reader.Close()
                End Using
            End Using
            cmbWarehouse.SelectedIndex = 0
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.FillWarehousesList")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub

    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor show before the query holds up the UI thread.
            Application.DoEvents()
            FillSoldConsignGoodsList()
            ucdgvList.SetFocusDGV()
            ucdgvList.SetFilterConditionInfo()
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.btnPreview_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FillSoldConsignGoodsList()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            ' If the procedure does not exist, the grid keeps its earlier contents and no message
            ' is shown.
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_get_sold_consign_goods", cn.Connection) Then Exit Sub
            Dim sSql As String = "call prc_get_sold_consign_goods(@p_date_from, @p_date_to, @p_consignor_adrid, @p_warehouse_paid)"
            ' Using disposes the connection once the grid has been initialized. Finally still
            ' calls Close afterwards.
            Using cn.Connection
                Using cmd As New MySqlCommand()
                    With cmd
                        .Connection = cn.Connection
                        .CommandText = sSql
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                        ' Dates go as yyyy-MM-dd text. btnSendMail_Click hands the mail form the
                        ' same strings, so the mail covers the same period as the list.
                        .Parameters.AddWithValue("@p_date_from", dtpDateFrom.Value.ToString("yyyy-MM-dd"))
                        .Parameters.AddWithValue("@p_date_to", dtpDateTo.Value.ToString("yyyy-MM-dd"))
                        ' Sends "-1" for All, otherwise the chosen item's Value. Sending mail
                        ' needs both combos to name a specific item.
                        .Parameters.AddWithValue("@p_consignor_adrid", SelectedValue(cmbConsignors))
                        .Parameters.AddWithValue("@p_warehouse_paid", SelectedValue(cmbWarehouse))
                    End With
                    With ucdgvList
                        .Initialize(cn, cmd, "prc_get_sold_consign_goods", "0", 9, ResMan.Culture, strResourcesPath, Me.Text,
                                    SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        ' The subtitle joins the main company's name, code and address with "; ".
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                    End With
                End Using
            End Using
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.FillSoldConsignGoodsList")
        Finally
            ' This also runs on the early Exit Sub, when the Using block was never entered.
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The mail is built from the grid's selected rows (ucEmailRtfBody reads dgv.SelectedRows by
    ''' column name), so one consignor and one warehouse must be chosen and at least one goods row
    ''' selected. The totals row, the grid's last, is never sent. With cbRefreshListAfterEmailSent
    ''' set to "1" the list is reloaded when the mail window closes.
    ''' </summary>
    Private Sub btnSendMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSendMail.Click
        Try
            ' Or evaluates both tests. All (index 0) or no selection (-1) in either combo stops
            ' here, before the grid is read.
            If cmbConsignors.SelectedIndex <= 0 Or cmbWarehouse.SelectedIndex <= 0 Then
                MessageBox.Show(ResMan.GetResourceString("ConsignChooseConsignorWarehouse", "Pasirinkite konsignantą ir sandėlį ir paspauskite ""Peržiūra""."),
                                My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim dgv As DataGridView = ucdgvList.DataGridView
            ' This runs before the count check, so a selection that holds only the totals row
            ' counts as no selection.
            If dgv.Rows.Count > 0 Then dgv.Rows(dgv.Rows.Count - 1).Selected = False
            If dgv.SelectedRows.Count = 0 Then
                MessageBox.Show(ResMan.GetResourceString("ConsignSelectGoods", "Pažymėkite siunčiamas prekes."),
                                My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' sColumns joins, with ";", the names (not header texts) of the visible columns in
            ' collection order: visible A and C with B hidden give "A;C".
            Dim sColumns As String = ""
            For Each col As DataGridViewColumn In dgv.Columns
                If col.Visible Then sColumns = sColumns & If(sColumns <> "", ";", "") & col.Name
            Next
            ' The mail form is modal, and Using disposes it after it closes. It reads the rows
            ' itself through the dgv it is given.
            Using frm As New frmSendMailSoldConsignGoods
                frm.sold_date_from = dtpDateFrom.Value.ToString("yyyy-MM-dd")
                frm.sold_date_to = dtpDateTo.Value.ToString("yyyy-MM-dd")
                frm.consignor_adrid = SelectedValue(cmbConsignors)
                frm.warehouse_paid = SelectedValue(cmbWarehouse)
                frm.dgv = dgv
                ' Along with the grid, the mail form gets the period, both ids as strings and the
                ' visible column names.
                frm.dgv_columns = sColumns
                frm.ShowDialog(Me)
            End Using
            ' Read after the mail window closes, for the connected employee. Finally closes this
            ' connection, and the outer Catch reports any failure.
            Dim aConn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
            Try
                ' Only the exact text "1", after trimming, reloads the list with the current
                ' filters. Any other value, or a missing one, leaves the grid as it is.
                If Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(aConn.Connection, "cbRefreshListAfterEmailSent", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")) = "1" Then
                    btnPreview_Click(sender, e)
                End If
            Finally
                aConn.Connection.Close()
            End Try
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.btnSendMail_Click")
        End Try
    End Sub

    Private Sub laClearFilterCriteria_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles laClearFilterCriteria.Click
        Try
            JalbeRa.Info.WinApp.ClearFilter(SplitContainerHorizontal.Panel1)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.laClearFilterCriteria_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Each of these labels is named in the Tag of the combo beside it.
    ''' </summary>
    Private Sub laConsignor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles laConsignor.Click, laWarehouse.Click
        Try
            ' One handler serves both labels. Only a Label sender is passed on, together with the
            ' panel the form's grid was initialized with.
            If TypeOf sender Is Label Then JalbeRa.Info.WinApp.ClearOnLabelClick(SplitContainerHorizontal.Panel1, CType(sender, Label))
        Catch ex As System.Exception
            ' sender.name is resolved at run time, so the caption names the clicked control, e.g.
            ' "frmConsignGoods.laConsignor_Click".
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods." + sender.name + "_Click")
        End Try
    End Sub

    Private Sub gbPeriod_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbPeriod.Paint
        Try
            ' Using the sender rather than gbPeriod lets this handler serve any group box attached
            ' to it.
            Dim gb As GroupBox = CType(sender, GroupBox)
            ' The Paint event follows the box's own drawing, so Clear erases its frame. Only the
            ' caption remains, drawn in black at the top-left corner.
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(gb.Text, gb.Font, Brushes.Black, 0, 0)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods." + sender.name + "_Paint")
        End Try
    End Sub
End Class
