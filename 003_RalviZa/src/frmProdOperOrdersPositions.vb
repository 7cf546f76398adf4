' Shows the positions of one order as a grid with one progress cell per operation, filled by the
' stored procedure prc_order_positions_operations and filtered by product code and name. Load
' localizes the captions. Shown restores the filter options from the registry and then fills the
' grid through the preview handler. Closing saves those options back. Grid events colour the ware
' name cell and the "done/total" operation cells, and a double-click opens a detail form for the
' clicked operation column. The opener must set uzid and OrderNum before showing the form, because
' the title and the query use them.
Imports JalbeRa
Imports JalbeRa.MySQL
Imports MySql.Data.MySqlClient

Public Class frmProdOperOrdersPositions
    ''' <summary>
    ''' A single tooltip is shared by the filter text boxes; each mouse enter resets and
    ''' recalculates it, and each mouse leave clears it.
    ''' </summary>
    Private tt As New ToolTip
    ''' <summary>
    ''' Used only to measure ComboBox text; it is disposed and recreated on every ComboBox mouse
    ''' enter, so at most one instance is held.
    ''' </summary>
    Private g As Graphics
    Public uzid As String
    Public OrderNum As String
    ''' <summary>
    ''' Column indexes are kept as strings and compared with the integer ColumnIndex in
    ''' DGVCellFormatting, so VB converts them implicitly; "6" and "12" are only defaults that each
    ''' fill may replace.
    ''' </summary>
    Private WareNameColumnId As String = "6"
    Private FirstOperationColumnId As String = "12"

    ''' <summary>
    ''' Only the captions are set here; the data loads in Shown, so the query runs after the form is
    ''' first displayed.
    ''' </summary>
    Private Sub frmProdOperOrdersPositions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            SetUI()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, Me.name & "_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmProdOperOrdersPositions_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The filter options must be restored before btnPreview_Click, because the fill reads
            ' them into the procedure parameters; DoEvents lets the form paint before the query
            ' blocks the UI.
            FromRegistry()
            Application.DoEvents()
            btnPreview_Click(sender, e)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions.Shown")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmProdOperOrdersPositions_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Any error is only reported, so closing is never cancelled.
            ToRegistry()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions.FormClosing")
        End Try
    End Sub

    Private Sub FromRegistry()
        Try
            ' Each registry read is repeated. Tracing the expression: a stored "1" gives True, a
            ' missing "" gives Not(True AndAlso False) = True, and "0" gives False OrElse True =
            ' True. Only some other stored value leaves this button unchecked, so the next line
            ' can then turn on fragment mode.
            rbFilterFromBegin.Checked = Not (Core.VelroroRegistry.GetVelroroParameter(Me.name & "." & rbFilterFromBegin.Name, "") <> "1" AndAlso Core.VelroroRegistry.GetVelroroParameter(Me.name & "." & rbFilterFromBegin.Name, "") <> "") OrElse Core.VelroroRegistry.GetVelroroParameter(Me.name & "." & rbFilterFromBegin.Name, "") = "0"
            rbFilterByFragment.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.name & "." & rbFilterByFragment.Name, "") = "1"
            ' The exact-match box is read after both radio buttons, so its stored value is applied
            ' after the CheckedChanged handler has run. ToRegistry saves "0" whenever fragment
            ' mode had cleared it, so the two settings stay consistent.
            cbFullExact.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.name & "." & cbFullExact.Name, "") = "1"
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions.FromRegistry")
        End Try
    End Sub

    Private Sub ToRegistry()
        Try
            ' The keys are the form name plus the control name, the same keys that FromRegistry
            ' reads; values are always "1" or "0".
            Core.VelroroRegistry.SetVelroroParameter(Me.name & "." & rbFilterFromBegin.Name, If(rbFilterFromBegin.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.name & "." & rbFilterByFragment.Name, If(rbFilterByFragment.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.name & "." & cbFullExact.Name, If(cbFullExact.Checked, "1", "0"))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions.ToRegistry")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try
            ' The base setup runs first, then each caption takes its resource string, falling back
            ' to the Lithuanian text. OrderNum goes into the title, so it must be set before Load.
            MyBase.SetUI()
            With Me.ResMan
                Me.Text = .GetResourceString("OperationsWorkflowAccountsOrderPositions", "Operacijų eiga - Projektas") & " '" & OrderNum & "'"
                gbProducts.Text = .GetResourceString("gbProductionProducts", "Gaminiai")
                laProductName.Text = .GetResourceString("laProductionProductName", "Gaminio pavadinimas")
                laProductCode.Text = .GetResourceString("laProductionProductCode", "Gaminio kodas")
                rbFilterFromBegin.Text = .GetResourceString("rbFilterFromBegin", "Pagal žodžio pradžią")
                rbFilterByFragment.Text = .GetResourceString("rbFilterByFragment", "Pagal žodžio fragmentą")
                cbFullExact.Text = .GetResourceString("cbFullExact", "Tik pilnas sutapimas")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
            End With
            With ucdgvOrderPositions
                .DataGridViewHint = ""
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions.SetUI")
        End Try
    End Sub

    ''' <summary>
    ''' This runs from both the button and the Shown event. Sorting and the column show/hide popup
    ''' are switched off after each fill.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            FillucdgvOrderPositions()
            ucdgvOrderPositions.SetFocusDGV()
            ucdgvOrderPositions.SetFilterConditionInfo()
            ucdgvOrderPositions.DataGridViewIsSortable = False
            ucdgvOrderPositions.AllowPopupShowHideColumns = False
            Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions." & sender.name & "_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FillucdgvOrderPositions()
        ' The connection is created before the Try so that Finally can close it on every path,
        ' including the early exit when the procedure does not exist. In that case the grid keeps
        ' whatever it showed before.
        Dim dbc As Connection = New Connection(True)
        Try
            If Not DB.ExistStoredProcedure("prc_order_positions_operations", dbc.Connection) Then
                Exit Sub
            End If
            Using dbc.Connection
                Using cmd As New MySqlCommand
                    With cmd
                        .Connection = dbc.Connection
                        ' The option flags are sent as "1"/"0" and the filter texts are trimmed;
                        ' blank filters reach the procedure as empty strings.
                        .CommandText = "call prc_order_positions_operations(@p_uzid, @p_from_begin, @p_exact, @p_code, @p_name)"
                        .CommandTimeout = ConnInfo.GetMySQLDataTimeout
                        .Parameters.AddWithValue("@p_uzid", uzid)
                        .Parameters.AddWithValue("@p_from_begin", If(rbFilterFromBegin.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_exact", If(cbFullExact.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_code", Trim(tbProductCode.Text))
                        .Parameters.AddWithValue("@p_name", Trim(tbProductName.Text))
                    End With
                    Dim sqladdon As String = DB.CommandAsString(cmd)
                    sqladdon = DB.CommandAsStringApho(cmd)
                    With ucdgvOrderPositions
                        ' The open connection and the prepared command are handed to the grid
                        ' control together with the procedure name, culture, resource path, window
                        ' title and the filter panel. The report subtitle below joins the company
                        ' name, code and address read from the registry with "; ".
                        .Initialize(dbc, cmd, "prc_order_positions_operations", "0", 9, ResMan.Culture, strResourcesPath, Me.Text, SplitContainerHorizontalOuter.Panel1, , DataGridViewSelectionMode.FullRowSelect)
                        .ReportSubtitle = ConnInfo.GetMainCompNameFromWinReg & "; " &
                                    ConnInfo.GetMainCompCodeFromWinReg & "; " &
                                    ConnInfo.GetMainCompAddrFromWinReg
                        .DataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        .DataGridView.MultiSelect = False
                        ' When the control reports a blank value for a column parameter, the
                        ' current value is kept, so an index from an earlier fill stays in effect.
                        WareNameColumnId = If(Trim(.ParamByColumnName("ware_name_column_id")) = "", WareNameColumnId, Trim(.ParamByColumnName("ware_name_column_id")))
                        FirstOperationColumnId = If(Trim(.ParamByColumnName("first_operation_column_id")) = "", FirstOperationColumnId, Trim(.ParamByColumnName("first_operation_column_id")))
                    End With
                    ' Freezing this column keeps it, and every column displayed to its left, in
                    ' view during horizontal scrolling. If the column is absent, the lookup
                    ' returns Nothing and the resulting exception is reported by the Catch.
                    ucdgvOrderPositions.DataGridView.Columns("ProductQuantity").Frozen = True
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions.FillucdgvOrdersMaster")
        Finally
            dbc.Connection.Close()
        End Try
    End Sub

    Private Sub rbFilterFromBegin_CheckedChanged(sender As Object, e As EventArgs) Handles rbFilterByFragment.CheckedChanged, rbFilterFromBegin.CheckedChanged
        Try
            ' Both radio buttons share this handler, so exact matching is only available with the
            ' from-beginning search. Choosing fragment search clears and locks the box, and this
            ' also happens when FromRegistry sets the radio buttons.
            If rbFilterByFragment.Checked Then
                cbFullExact.Checked = False
                cbFullExact.Enabled = False
            Else
                cbFullExact.Enabled = True
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions." & sender.name & "_CheckedChanged")
        End Try
    End Sub

    Private Sub laProductName_Click(sender As Object, e As EventArgs) Handles laProductName.Click, laProductCode.Click
        Try
            ' Only clicks on labels are passed to ClearOnLabelClick, together with the filter
            ' panel that holds them.
            If TypeOf sender Is Label Then
                Info.WinApp.ClearOnLabelClick(SplitContainerHorizontalOuter.Panel1, sender)
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions." & sender.name & "_Click")
        End Try
    End Sub

    Private Sub txtProjectNo_MouseEnter(sender As Object, e As EventArgs) Handles tbProductName.MouseEnter, tbProductCode.MouseEnter
        Try
            If TypeOf sender Is TextBoxBase Then
                ' Hiding and clearing the tooltip first means the comparison below is made against
                ' an empty string, so any non-empty text is checked and empty text is skipped.
                tt.Hide(sender)
                tt.SetToolTip(sender, String.Empty)
                Dim txt As TextBoxBase = sender
                If txt.Text <> tt.GetToolTip(sender) Then
                    Dim firstCharPt As Point = txt.GetPositionFromCharIndex(0)
                    ' This is the position of the last visible character, with line breaks removed
                    ' from the count. For a box 100 px wide whose last character sits at X = 140,
                    ' the test below is true and the full text is shown as a tooltip.
                    Dim lastCharPt As Point = txt.GetPositionFromCharIndex(txt.Text.Replace(vbCrLf, "").Replace(vbCr, "").Length - 1)
                    If firstCharPt.X > txt.Width OrElse lastCharPt.X > txt.Width Then
                        tt.SetToolTip(sender, txt.Text)
                        tt.Show(txt.Text, sender)
                    End If
                End If
                txt = Nothing
            ElseIf TypeOf sender Is ComboBox Then
                If g IsNot Nothing Then g.Dispose()
                g = Graphics.FromHwnd(Me.Handle)
                tt.SetToolTip(sender, String.Empty)
                tt.Hide(sender)
                Dim cbx As ComboBox = sender
                If cbx.Text <> tt.GetToolTip(sender) Then
                    ' ComboBoxes have no character positions, so their text is measured with the
                    ' form's Graphics in the box's font and compared with the control's width.
                    Dim txtSize = g.MeasureString(cbx.Text.Replace(vbCrLf, "").Replace(vbCr, ""), cbx.Font)
                    If txtSize.Width > cbx.Size.Width Then
                        tt.SetToolTip(sender, cbx.Text)
                        tt.Show(cbx.Text, sender)
                    End If
                End If
                cbx = Nothing
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions." & sender.name & "_MouseEnter")
        End Try
    End Sub

    Private Sub txtProjectNo_MouseLeave(sender As Object, e As EventArgs) Handles tbProductName.MouseLeave, tbProductCode.MouseLeave
        Try
            ' Clearing the text on leave forces the next mouse enter to measure again, even if the
            ' text has not changed.
            With tt
                If TypeOf sender Is TextBoxBase Then
                    .Hide(sender)
                    .SetToolTip(sender, String.Empty)
                ElseIf TypeOf sender Is ComboBox Then
                    .Hide(sender)
                    .SetToolTip(sender, String.Empty)
                End If
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions." & sender.name & "_MouseLeave")
        End Try
    End Sub

    ''' <summary>
    ''' Sukuria grupės skydelio (dėžutės) rėmelį su pavadinimu viršutinėje kairėje dalyje.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub gbPeriods_Paint(sender As Object, e As PaintEventArgs) Handles gbProducts.Paint
        ' The whole surface is cleared to the control colour, and only the caption is drawn, at
        ' (0,0), in black in the group box font.
        Try
            Dim gb As GroupBox = sender
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(gb.Text, gb.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions." & sender.name & "_Paint")
        End Try
    End Sub

    Private Sub ucdgvOrderPositions_DGVCellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles ucdgvOrderPositions.DGVCellMouseDoubleClick
        Dim dbc As Connection = New Connection(True, "", "", "", "", "")
        Try
            ' Clicks on header cells (index -1) are ignored.
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
                Exit Sub
            End If
            Dim columnName As String = ucdgvOrderPositions.ColumnNameByIndex(e.ColumnIndex)
            If Trim(columnName) = "" Then
                Exit Sub
            End If
            ' The stored routine maps a grid column name to an operation id. One input
            ' VarChar(255) parameter and one Int32 output parameter are added, and the output is
            ' read from iColumns after Execute.
            Dim sp As New StoredProcedure(dbc, "fnc_an_darb_chid_by_column_name")
            Dim iColumns As New Dictionary(Of String, MySqlParameter)
            Dim param As SQLParameterParts
            With param
                .name = "p_column_name"
                .size = 255
                .scale = 0
                .precision = 0
                .type = MySqlDbType.VarChar
                .value = columnName
            End With
            sp.AddParam(param)
            ' The same param variable is refilled for the output parameter after the first
            ' AddParam; only this second parameter gets an explicit Output direction.
            With param
                .name = "o_chid"
                .direction = ParameterDirection.Output
                .size = 0
                .scale = 0
                .precision = 0
                .type = MySqlDbType.Int32
                .value = Nothing
            End With
            sp.AddParam(param)
            sp.Execute(iColumns)
            Dim chid = iColumns("o_chid").Value.ToString
            ' chid is a string compared with 0 by implicit conversion. A zero or negative id, for
            ' example from a column that is not an operation, ends the handler without opening
            ' anything. A null result converts to "" and fails the conversion, and the Catch
            ' reports it.
            If Not chid > 0 Then Exit Sub
            Dim row As DataGridViewRow = ucdgvOrderPositions.DataGridView.Rows(e.RowIndex)
            ' The detail form opens maximized and modal for the same order and the resolved id;
            ' Dispose is called explicitly because a form shown with ShowDialog is not disposed
            ' when it closes.
            With New frmProdOperOrdersPositionsOperation()
                .WindowState = FormWindowState.Maximized
                .uzid = uzid
                .OrderNum = OrderNum
                .chid = chid
                .ShowDialog()
                .Dispose()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_DGVCellMouseDoubleClick")
        Finally
            dbc.Connection.Close()
        End Try
    End Sub

    Private Sub ucdgvOrderPositions_DGVRowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles ucdgvOrderPositions.DGVRowPostPaint
        Try
            ' Grids with a single row are skipped entirely, and in larger grids the last row is
            ' never coloured.
            If TypeOf sender Is DataGridView AndAlso sender.RowCount > 1 Then
                If e.RowIndex < sender.RowCount - 1 Then
                    Dim row As DataGridViewRow = sender.Rows(e.RowIndex)
                    If Trim(row.Cells("WareStateColor").Value.ToString) <> "" Then
                        ' WareStateColor holds an HTML colour such as "#FF0000" that becomes the
                        ' back colour of the WareName cell; a blank value leaves the cell style
                        ' unchanged.
                        row.Cells("WareName").Style.BackColor = ColorTranslator.FromHtml(Trim(row.Cells("WareStateColor").Value.ToString))
                    End If
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions." & sender.name & "_DGVRowPostPaint")
        End Try
    End Sub

    Private Sub ucdgvOrderPositions_DGVCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles ucdgvOrderPositions.DGVCellFormatting
        Try
            If TypeOf sender Is DataGridView Then
                Dim dgv As DataGridView = sender
                If dgv.RowCount > 1 Then
                    If e.RowIndex < sender.RowCount - 1 Then
                        ' Selection colours are set to the normal colours so the state colour of
                        ' the ware name cell stays visible when its row is selected.
                        If e.ColumnIndex = WareNameColumnId Then
                            e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                            e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
                        End If
                    End If
                    ' Operation columns are all columns from FirstOperationColumnId onward; with
                    ' the default "12", columns 12 and later are checked, except in the last row.
                    If e.ColumnIndex >= FirstOperationColumnId Then
                        If e.RowIndex < sender.RowCount - 1 AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                            Dim cell As DataGridViewCell = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex)
                            If InStr(1, Trim(cell.Value.ToString), "/") > 0 Then
                                ' The value is split at the first "/" into a done part and a total
                                ' part, each trimmed; both must consist only of digits, commas,
                                ' dots and spaces before CInt is applied.
                                Dim operData1 As String = Trim(Mid(cell.Value.ToString, 1, InStr(cell.Value.ToString, "/") - 1))
                                Dim operData2 As String = Trim(Mid(cell.Value.ToString, InStr(cell.Value.ToString, "/") + 1, Len(cell.Value.ToString)))
                                If System.Text.RegularExpressions.Regex.IsMatch(operData1, "^[0-9,. ]+$") AndAlso System.Text.RegularExpressions.Regex.IsMatch(operData2, "^[0-9,. ]+$") Then
                                    ' For example, "0 / 5" turns red, "3 / 5" turns yellow because
                                    ' 0 < 3 < 5, and "5 / 5" turns green. A value such as "6 / 5"
                                    ' matches no branch and keeps its current colour. Selection
                                    ' colours copy the normal ones so the status colour still
                                    ' shows on a selected row.
                                    If CInt(operData1) = 0 Then
                                        cell.Style.BackColor = ColorTranslator.FromHtml("#FF0000")
                                        e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                                        e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
                                    ElseIf CInt(operData1) > 0 And CInt(operData1) < CInt(operData2) Then
                                        cell.Style.BackColor = ColorTranslator.FromHtml("#FFFF00")
                                        e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                                        e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
                                    ElseIf CInt(operData1) > 0 And CInt(operData1) = CInt(operData2) Then
                                        cell.Style.BackColor = ColorTranslator.FromHtml("#008000")
                                        e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                                        e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositions." & sender.name & "_DGVCellFormatting")
        End Try
    End Sub

End Class
