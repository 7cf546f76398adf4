' A WinForms form that filters production orders and shows their per-operation progress in a grid
' control, colouring each operation cell by how much of it is done. On Load it sets captions and
' the default date ranges, and on Shown it restores the saved filter choices, loads the customer
' list and may run the query at once. btnPreview_Click builds the stored-procedure call from the
' filter controls and hands it to ucdgvOrdersMaster, which then raises the formatting and
' double-click events handled at the end of the form. FirstOperationColumnId links the two: the
' fill step sets it and the cell formatting reads it. On closing, the filter choices are written
' back under keys prefixed with the form name, and FromRegistry reads them on the next opening.
Imports MySql.Data.MySqlClient
Imports JalbeRa
Imports RenraRel
Imports ValsaTix

Public Class frmProdOperOrders

    ''' <summary>
    ''' Set on each key press in cmbCustomer and read by cmbCustomer_TextChanged to decide whether
    ''' the typed text should be auto-completed.
    ''' </summary>
    Private match As Boolean
    ''' <summary>
    ''' One tooltip shared by all filter inputs, used to show a value's full text when it does not
    ''' fit in its control.
    ''' </summary>
    Private tt As New ToolTip
    ''' <summary>
    ''' Kept between MouseEnter calls so the previous Graphics can be disposed before a new one is
    ''' made for measuring combo box text.
    ''' </summary>
    Private g As Graphics
    ''' <summary>
    ''' Index of the first grid column that holds operation progress; cells left of it are never
    ''' coloured. Starts at "10" and is replaced after each fill if the grid reports its own value.
    ''' </summary>
    Private FirstOperationColumnId As String = "10"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Captions and date defaults are set here, before Shown, so the controls are ready when the
    ''' saved state is restored and the query may run.
    ''' </summary>
    Private Sub frmProdOperOrders_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            SetUI()
            SetIntervalsOfDates()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, Me.Name & ".Load")
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: the saved checkbox states must be restored before the date controls'
    ''' enabled states are recomputed, and both must be done before an automatic preview reads the
    ''' filters.
    ''' </summary>
    Private Sub frmProdOperOrders_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Cursor = Cursors.WaitCursor
            ' Lets the wait cursor be painted before the blocking database calls below.
            Application.DoEvents()
            FromRegistry()
            FillCustomersList()
            ' Called directly because restoring a checkbox to the value it already has raises no
            ' CheckedChanged, which would leave the date pickers' enabled states out of step.
            cbProjectDate_CheckedChanged(Nothing, Nothing)
            ' Per-employee setting read through cnMain for the id from GetConnEmplDaridFromWinReg;
            ' only the exact text "1" after trimming triggers the automatic preview.
            Dim VelroroParameterFillProdOperAccFormOnFormLoad As String = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbFillProdOperAccFormOnFormLoad", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")
            If Trim(VelroroParameterFillProdOperAccFormOnFormLoad) = "1" Then
                btnPreview_Click(sender, e)
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders.Shown")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmProdOperOrders_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ToRegistry()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders.FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the base SetUI first, then fills every caption from the resource manager; each key is
    ''' paired with a default text.
    ''' </summary>
    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            With resMan
                Me.Text = .GetResourceString("tsmiOperationsWorkflowAccounts", "Operacijų eiga - Projektai")
                gbPeriods.Text = .GetResourceString("gbPeriods", "Laikotarpiai")
                laProjectDateFrom.Text = .GetResourceString("laProjectDateFrom", "Projekto (užsakymo) data nuo")
                laManagerTermDateFrom.Text = .GetResourceString("laManagerTermDateFrom", "Vadybininko termino data nuo")
                laProductionTermDateFrom.Text = .GetResourceString("laProductionTermDateFrom", "Gamybos termino data nuo")
                ' The three "to" labels share one resource key, so they always show the same text.
                laProjectDateTo.Text = .GetResourceString("laDateTo", "iki")
                laManagerTermDateTo.Text = .GetResourceString("laDateTo", "iki")
                laProductionTermDateTo.Text = .GetResourceString("laDateTo", "iki")
                laCustomer.Text = .GetResourceString("CustomerCustomer", "Užsakovas")
                laOrderState.Text = .GetResourceString("OrderState", "Užsakymo būsena")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
                laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")

                gbProducts.Text = .GetResourceString("gbProductionProducts", "Gaminiai")
                laProductName.Text = .GetResourceString("laProductionProductName", "Gaminio pavadinimas")
                laProductCode.Text = .GetResourceString("laProductionProductCode", "Gaminio kodas")
                rbFilterFromBegin.Text = .GetResourceString("rbFilterFromBegin", "Pagal žodžio pradžią")
                rbFilterByFragment.Text = .GetResourceString("rbFilterByFragment", "Pagal žodžio fragmentą")
                cbFullExact.Text = .GetResourceString("cbFullExact", "Tik pilnas sutapimas")

                gbNumbers.Text = .GetResourceString("gbNumbers", "Numeriai")
                laProjectOrderNo.Text = .GetResourceString("laProjectOrderNo", "Projekto (užsakymo) Nr.")
            End With
            ' Clears the grid's hint and gives its print and export buttons their captions.
            With ucdgvOrdersMaster
                .DataGridViewHint = ""
                .btnPrintText = resMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = resMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders.SetUI")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the filter options saved by ToRegistry. It first compares a stored structure marker
    ''' with the result of prc_get_operation_workflow_structure, and if they differ it blanks the
    ''' saved column settings of the three operation grids so layouts saved for another set of
    ''' operation columns are not applied.
    ''' </summary>
    Private Sub FromRegistry()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim OVES As String = Core.VelroroRegistry.GetVelroroParameter(Me.Name & ".OVES", "")
            Dim sqlQuery0 As String = "call prc_get_operation_workflow_structure()"
            Dim res As String = ""
            Using prc_get_operation_workflow_structure As New MySqlCommand(sqlQuery0, cn.Connection)
                prc_get_operation_workflow_structure.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                Using dR = prc_get_operation_workflow_structure.ExecuteReader
                    ' Only the first row's "res" is read; no row or a NULL value gives "", which
                    ' is then compared like any other value.
                    If dR.Read Then
                        res = If(IsDBNull(dR("res")), "", dR("res"))
                    End If
                    dR.Close()
                End Using
            End Using
            ' Any difference, including a first run where OVES is still empty and res is not,
            ' resets the layouts and stores the new marker.
            If String.Compare(OVES, res) <> 0 Then
                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operation_0_dgvDisplayColumns", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operation_0_dgvDisplayColumnsDisplayIndexes", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operation_0_dgvDisplayColumnsWidths", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operation_0_dgvPermanentColumns", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operation_0_dgvPermanentVisibleColumns", "")

                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operations_0_dgvDisplayColumns", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operations_0_dgvDisplayColumnsDisplayIndexes", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operations_0_dgvDisplayColumnsWidths", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operations_0_dgvPermanentColumns", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_order_positions_operations_0_dgvPermanentVisibleColumns", "")

                Core.VelroroRegistry.SetVelroroParameter("prc_orders_operations_0_dgvDisplayColumns", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_orders_operations_0_dgvDisplayColumnsDisplayIndexes", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_orders_operations_0_dgvDisplayColumnsWidths", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_orders_operations_0_dgvPermanentColumns", "")
                Core.VelroroRegistry.SetVelroroParameter("prc_orders_operations_0_dgvPermanentVisibleColumns", "")

                ' Saved last, so a failure in one of the resets above leaves the old marker and
                ' the resets run again next time.
                Core.VelroroRegistry.SetVelroroParameter(Me.Name & ".OVES", res)
            End If
            ' Works out to checked when the saved value is "1", "0" or empty, so it is checked on
            ' a first run with nothing saved.
            rbFilterFromBegin.Checked = Not (Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbFilterFromBegin.Name, "") <> "1" AndAlso Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbFilterFromBegin.Name, "") <> "") OrElse Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbFilterFromBegin.Name, "") = "0"
            ' Set after rbFilterFromBegin, so a saved "1" here takes effect after the line above.
            rbFilterByFragment.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbFilterByFragment.Name, "") = "1"
            cbFullExact.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbFullExact.Name, "") = "1"

            ' The project-date filter defaults to on when nothing has been saved; the other two
            ' date filters default to off.
            cbProjectDate.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbProjectDate.Name, "") = "1" Or Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbProjectDate.Name, "") = ""
            cbManagerTermDate.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbManagerTermDate.Name, "") = "1"
            cbProductionTermDate.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbProductionTermDate.Name, "") = "1"
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders.FromRegistry")
        Finally
            ' The connection made for the structure query is closed whether or not the restore
            ' succeeds.
            cn.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes each option as "1" or "0" under the form name plus the control name, the same keys
    ''' FromRegistry reads.
    ''' </summary>
    Private Sub ToRegistry()
        Try
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbFilterFromBegin.Name, If(rbFilterFromBegin.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbFilterByFragment.Name, If(rbFilterByFragment.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbFullExact.Name, If(cbFullExact.Checked, "1", "0"))

            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbProjectDate.Name, If(cbProjectDate.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbManagerTermDate.Name, If(cbManagerTermDate.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbProductionTermDate.Name, If(cbProductionTermDate.Checked, "1", "0"))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders.ToRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds cmbCustomer: item 0 is always the "all" entry with value 0, and the rest come one
    ''' per row of prc_get_customers.
    ''' </summary>
    Private Sub FillCustomersList()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            cmbCustomer.Items.Clear()
            ' FillucdgvOrdersMaster relies on this entry being at index 0: any selected index
            ' above 0 is a real customer.
            cmbCustomer.Items.Add(New Core.ValueText(0, resMan.GetResourceString("AllMasculine", "Visi")))
            Dim sqlQuery0 As String = "call prc_get_customers()"
            Using prc_get_customers As New MySqlCommand(sqlQuery0, cn.Connection)
                prc_get_customers.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                Using dR = prc_get_customers.ExecuteReader
                    While dR.Read
                        ' Each item pairs adrid with username passed through
                        ' Core.CharsConversions.Charc_swli; a NULL in either column becomes "".
                        cmbCustomer.Items.Add(
                            New Core.ValueText(
                                If(IsDBNull(dR("adrid")), "", dR("adrid")),
                                Core.CharsConversions.Charc_swli(
                                    If(IsDBNull(dR("username")),
                                    "",
                                    dR("username")))))
                    End While
                    dR.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders.FillContractorsList")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the query and then sets up the grid: focus, filter info, no sorting and no
    ''' show/hide-columns popup.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            Cursor = Cursors.WaitCursor
            FillucdgvOrdersMaster()
            ucdgvOrdersMaster.SetFocusDGV()
            ucdgvOrdersMaster.SetFilterConditionInfo()
            ucdgvOrdersMaster.DataGridViewIsSortable = False
            ucdgvOrdersMaster.AllowPopupShowHideColumns = False
            Application.DoEvents()
        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the call to prc_orders_operations from every filter control and gives the command and
    ''' connection to ucdgvOrdersMaster, which fills the grid. If the procedure does not exist in
    ''' the database, nothing is done and the grid keeps whatever it showed before.
    ''' </summary>
    Private Sub FillucdgvOrdersMaster()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_orders_operations", cn.Connection) Then
                Exit Sub
            End If

            ' The Using block disposes the connection at its end; the Finally below also closes it
            ' on the error paths.
            Using cn.Connection
                Using cmd As New MySqlCommand
                    With cmd
                        .Connection = cn.Connection
                        .CommandText = "call prc_orders_operations(@p_from_begin, @p_exact, @p_code, @p_name, @p_project_order_date_from, @p_project_order_date_to, @p_manager_term_date_from, @p_manager_term_date_to, @p_production_term_date_from, @p_production_term_date_to, @p_filter_by_project_order_dates, @p_filter_by_manager_term_dates, @p_filter_by_production_term_dates, @p_projects_orders_nums, @p_customer_id, @p_order_state_id, @p_delim)"
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                        ' "1" asks for matching from the start of the word and "0" for matching a
                        ' fragment; the exact flag can only be "1" while start matching is
                        ' selected, because of rbFilterFromBegin_CheckedChanged.
                        .Parameters.AddWithValue("@p_from_begin", If(rbFilterFromBegin.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_exact", If(cbFullExact.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_code", Trim(tbProductCode.Text))
                        .Parameters.AddWithValue("@p_name", Trim(tbProductName.Text))
                        ' All six dates are sent as "yyyy/MM/dd" text even when their checkbox is
                        ' off; the three flag parameters below carry whether each range is in use.
                        .Parameters.AddWithValue("@p_project_order_date_from", dtpProjectDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_project_order_date_to", dtpProjectDateTo.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_manager_term_date_from", dtpManagerTermDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_manager_term_date_to", dtpManagerTermDateTo.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_production_term_date_from", dtpProductionTermDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_production_term_date_to", dtpProductionTermDateTo.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_filter_by_project_order_dates", If(cbProjectDate.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_filter_by_manager_term_dates", If(cbManagerTermDate.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_filter_by_production_term_dates", If(cbProductionTermDate.Checked, "1", "0"))

                        ' Sent untrimmed, and ";" is passed as @p_delim next to it.
                        .Parameters.AddWithValue("@p_projects_orders_nums", txtProjectNo.Text)
                        ' Index 0 is the "all" entry and -1 means nothing is selected; both send
                        ' "-1". For example, selecting index 3 sends that item's adrid, trimmed.
                        .Parameters.AddWithValue("@p_customer_id", If(cmbCustomer.SelectedIndex > 0, Trim(TryCast(cmbCustomer.Items(cmbCustomer.SelectedIndex), Core.ValueText).Value.ToString), "-1"))
                        ' Follows the same rule as the customer list: index 0 or no selection
                        ' sends "-1".
                        .Parameters.AddWithValue("@p_order_state_id", If(cmbOrderState.SelectedIndex > 0, Trim(TryCast(cmbOrderState.Items(cmbOrderState.SelectedIndex), Core.ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_delim", ";")
                    End With
                    Dim sqlQuery = JalbeRa.MySQL.DB.CommandAsString(cmd)
                    sqlQuery = JalbeRa.MySQL.DB.CommandAsStringApho(cmd)
                    With ucdgvOrdersMaster
                        ' The grid receives the open connection, the prepared command and the
                        ' filter panel.
                        .Initialize(cn, cmd, "prc_orders_operations", "0", 9, resMan.Culture, strResourcesPath, Me.Text, Me.SplitContainerHorizontalOuter.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        ' The report subtitle joins the main company's name, code and address from
                        ' the registry with "; ".
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                        .DataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        .DataGridView.MultiSelect = False
                        ' An empty or missing grid parameter keeps the current value, so the "10"
                        ' default survives until the grid supplies a column id.
                        FirstOperationColumnId = If(Trim(.ParamByColumnName("first_operation_column_id")) = "", FirstOperationColumnId, Trim(.ParamByColumnName("first_operation_column_id")))
                    End With
                    ' Freezing a DataGridView column also freezes every column to its left, so the
                    ' order columns up to the product total stay visible while the operation
                    ' columns scroll.
                    ucdgvOrdersMaster.DataGridView.Columns("total_products").Frozen = True
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, Me.Name & ".FillucdgvOrdersMaster")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets each "from" date back from today by a number of days taken from a per-employee
    ''' parameter, and every "to" date to now. An empty or "NULL" parameter gives 30 days; for
    ''' example "14" becomes CDbl 14 × -1 = -14, so DateByDaysFromNow(-14). Text that is not a
    ''' number makes CDbl throw, and the catch reports it, so the pickers after it keep their
    ''' current values.
    ''' </summary>
    Private Sub SetIntervalsOfDates()
        Try
            Dim VelroroParameterNUDProjectDatesInterval As String = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudProjDatesIntervalProdOperAccForm", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")

            If Trim(VelroroParameterNUDProjectDatesInterval) = "" Or Trim(VelroroParameterNUDProjectDatesInterval) = "NULL" Then
                dtpProjectDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpProjectDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(CDbl(VelroroParameterNUDProjectDatesInterval) * -1)
            End If

            ' The same variable is reused for the manager-term interval, read under its own
            ' parameter name.
            VelroroParameterNUDProjectDatesInterval = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudManagerTermIntervalProdOperAccForm", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")

            If Trim(VelroroParameterNUDProjectDatesInterval) = "" Or Trim(VelroroParameterNUDProjectDatesInterval) = "NULL" Then
                dtpManagerTermDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpManagerTermDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(CDbl(VelroroParameterNUDProjectDatesInterval) * -1)
            End If

            ' Production-term interval, with the same empty/"NULL" fallback of 30 days.
            VelroroParameterNUDProjectDatesInterval = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudTermIntervalProdOperAccForm", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")

            If Trim(VelroroParameterNUDProjectDatesInterval) = "" Or Trim(VelroroParameterNUDProjectDatesInterval) = "NULL" Then
                dtpProductionTermDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpProductionTermDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(CDbl(VelroroParameterNUDProjectDatesInterval) * -1)
            End If

            ' The "to" dates are set only if all three intervals parse.
            dtpProjectDateTo.Value = Date.Now
            dtpManagerTermDateTo.Value = Date.Now
            dtpProductionTermDateTo.Value = Date.Now
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders.SetIntervalsOfDates")
        End Try
    End Sub

    ''' <summary>
    ''' Delete and Backspace turn auto-completion off so the text the user erases is not filled in
    ''' again; any other key turns it back on.
    ''' </summary>
    Private Sub cmbCustomer_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbCustomer.KeyDown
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
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_KeyDown")
        End Try
    End Sub

    ''' <summary>
    ''' Auto-completes cmbCustomer: it takes the first item whose text starts with the typed text,
    ''' ignoring case, puts that item's full text in the box and selects the added part. For
    ''' example, typing "ab" (l = 2) and matching a five-letter item sends {left 3} and then
    ''' Shift+End, leaving the caret after "ab" with the last three letters selected, so the next
    ''' key replaces them.
    ''' </summary>
    Private Sub cmbCustomer_TextChanged(sender As Object, e As EventArgs) Handles cmbCustomer.TextChanged
        Try
            If match Then
                If TypeOf (sender) Is ComboBox Then
                    Dim cb As ComboBox = CType(sender, ComboBox)
                    ' Blank or whitespace-only text is never completed.
                    If Trim(cb.Text) = "" Then
                        Exit Sub
                    End If
                    Dim l As Short = Len(cb.Text)
                    For Each z As Core.ValueText In cb.Items
                        If z.ToString.ToUpper.StartsWith(cb.Text.ToUpper) Then
                            cb.Text = z.Text
                            cb.Focus()
                            ' The shift is the completed text's length minus what was typed, so
                            ' only the added characters end up selected.
                            SendKeys.Send("{left " & Len(cb.Text) - l & "}" & "+{End}")
                            Exit For
                        End If
                    Next
                    cb = Nothing
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both radio buttons: fragment search unchecks and disables the exact-match option,
    ''' and start-of-word search enables it again without checking it.
    ''' </summary>
    Private Sub rbFilterFromBegin_CheckedChanged(sender As Object, e As EventArgs) Handles rbFilterByFragment.CheckedChanged, rbFilterFromBegin.CheckedChanged
        Try
            If rbFilterByFragment.Checked Then
                cbFullExact.Checked = False
                cbFullExact.Enabled = False
            Else
                cbFullExact.Enabled = True
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the filter controls in the top panel through Info.WinApp.ClearFilter.
    ''' </summary>
    Private Sub laClearFilterCriteria_Click(sender As Object, e As EventArgs) Handles laClearFilterCriteria.Click
        Try
            Info.WinApp.ClearFilter(Me.SplitContainerHorizontalOuter.Panel1)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking a filter label passes that label and the filter panel to
    ''' Info.WinApp.ClearOnLabelClick.
    ''' </summary>
    Private Sub laCustomer_Click(sender As Object, e As EventArgs) Handles laCustomer.Click, laOrderState.Click, laProjectOrderNo.Click, laProductCode.Click, laProductName.Click
        Try
            If TypeOf (sender) Is Label Then
                Info.WinApp.ClearOnLabelClick(Me.SplitContainerHorizontalOuter.Panel1, CType(sender, Label))
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the whole value in a tooltip when it is wider than its control. Text boxes are checked
    ''' by the screen positions of their first and last characters, and combo boxes by the measured
    ''' width of their text.
    ''' </summary>
    Private Sub txtProjectNo_MouseEnter(sender As Object, e As EventArgs) Handles txtProjectNo.MouseEnter, cmbCustomer.MouseEnter, cmbOrderState.MouseEnter, tbProductName.MouseEnter, tbProductCode.MouseEnter
        Try
            If TypeOf (sender) Is TextBoxBase Then
                tt.Hide(CType(sender, TextBoxBase))
                ' The tooltip is cleared first, so the comparison below is between the text and an
                ' empty string.
                tt.SetToolTip(CType(sender, TextBoxBase), String.Empty)
                Dim txtB As TextBoxBase
                txtB = CType(sender, TextBoxBase)
                If txtB.Text <> tt.GetToolTip(CType(sender, TextBoxBase)) Then
                    Dim tCh1 As Point = txtB.GetPositionFromCharIndex(0)
                    ' Line breaks are removed before counting, so the index aims at the last
                    ' visible character; the tooltip is shown when either end lies past the right
                    ' edge.
                    Dim tCh2 As Point = txtB.GetPositionFromCharIndex(txtB.Text.Replace(ControlChars.NewLine, "").Replace(ControlChars.Cr, "").Length - 1)
                    If tCh1.X > txtB.Width OrElse tCh2.X > txtB.Width Then
                        tt.SetToolTip(CType(sender, TextBoxBase), txtB.Text)
                        tt.Show(txtB.Text, CType(sender, TextBoxBase))

                    End If
                End If
                txtB = Nothing
            ElseIf TypeOf (sender) Is ComboBox Then
                ' A new Graphics is made from the form's handle on each entry, after the previous
                ' one is disposed.
                If g IsNot Nothing Then g.Dispose()
                g = Graphics.FromHwnd(Handle)
                tt.SetToolTip(CType(sender, ComboBox), String.Empty)
                tt.Hide(CType(sender, ComboBox))
                Dim cmb As ComboBox
                cmb = CType(sender, ComboBox)
                If cmb.Text <> tt.GetToolTip(CType(sender, ComboBox)) Then
                    ' The text is measured in the combo box's own font against the full control
                    ' width.
                    If g.MeasureString(cmb.Text.Replace(ControlChars.NewLine, "").Replace(ControlChars.Cr, ""), cmb.Font).Width > cmb.Size.Width Then
                        tt.SetToolTip(CType(sender, ComboBox), cmb.Text)
                        tt.Show(cmb.Text, CType(sender, ComboBox))

                    End If
                End If
                cmb = Nothing
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_MouseEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Hides the tooltip and clears its text for the control being left, so it does not come back
    ''' when the tooltip next activates.
    ''' </summary>
    Private Sub txtProjectNo_MouseLeave(sender As Object, e As EventArgs) Handles txtProjectNo.MouseLeave, cmbCustomer.MouseLeave, cmbOrderState.MouseLeave, tbProductName.MouseLeave, tbProductCode.MouseLeave
        Try
            With tt
                If TypeOf (sender) Is TextBoxBase Then
                    .Hide(CType(sender, TextBoxBase))
                    .SetToolTip(CType(sender, TextBoxBase), String.Empty)
                ElseIf TypeOf (sender) Is ComboBox Then
                    .Hide(CType(sender, ComboBox))
                    .SetToolTip(CType(sender, ComboBox), String.Empty)
                End If
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_MouseLeave")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the three group boxes: it paints over the box's surface in the system control
    ''' colour and draws only its caption, in black, at the top-left corner.
    ''' </summary>
    Private Sub gbPeriods_Paint(sender As Object, e As PaintEventArgs) Handles gbPeriods.Paint, gbProducts.Paint, gbNumbers.Paint
        Try
            Dim gb As GroupBox = CType(sender, GroupBox)
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(gb.Text, gb.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a data cell (not a header, where the row or column index is negative) opens
    ''' the positions form modally for that row's uzid and project number; the Using block disposes
    ''' the form after the dialog closes.
    ''' </summary>
    Private Sub ucdgvOrdersMaster_DGVCellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles ucdgvOrdersMaster.DGVCellMouseDoubleClick
        Try
            If e.RowIndex >= 0 AndAlso Not e.ColumnIndex < 0 Then
                Dim row As DataGridViewRow = ucdgvOrdersMaster.DataGridView.Rows(e.RowIndex)
                Using frmProdOperOrdersPositions As New frmProdOperOrdersPositions
                With frmProdOperOrdersPositions
                    .WindowState = FormWindowState.Maximized
                    .uzid = CStr(row.Cells("uzid").Value.ToString)
                    .OrderNum = CStr(row.Cells("project").Value.ToString)
                    .ShowDialog()
                End With
                End Using
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_DGVCellMouseDoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the three date checkboxes; each call recomputes the enabled state of all three
    ''' ranges' labels and pickers, whichever box changed.
    ''' </summary>
    Private Sub cbProjectDate_CheckedChanged(sender As Object, e As EventArgs) Handles cbProjectDate.CheckedChanged, cbManagerTermDate.CheckedChanged, cbProductionTermDate.CheckedChanged
        Try
            laProjectDateFrom.Enabled = cbProjectDate.Checked
            laProjectDateTo.Enabled = cbProjectDate.Checked
            dtpProjectDateFrom.Enabled = cbProjectDate.Checked
            dtpProjectDateTo.Enabled = cbProjectDate.Checked

            laManagerTermDateFrom.Enabled = cbManagerTermDate.Checked
            laManagerTermDateTo.Enabled = cbManagerTermDate.Checked
            dtpManagerTermDateFrom.Enabled = cbManagerTermDate.Checked
            dtpManagerTermDateTo.Enabled = cbManagerTermDate.Checked

            laProductionTermDateFrom.Enabled = cbProductionTermDate.Checked
            laProductionTermDateTo.Enabled = cbProductionTermDate.Checked
            dtpProductionTermDateFrom.Enabled = cbProductionTermDate.Checked
            dtpProductionTermDateTo.Enabled = cbProductionTermDate.Checked
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Colours progress cells whose value has the form "done/total": red when done is 0, yellow
    ''' when 0 &lt; done &lt; total, and green when done equals total. For example "3 / 10" is split
    ''' at the first "/" into "3" and "10", both pass the digit check, and 0 &lt; 3 &lt; 10 gives
    ''' yellow. A done count above the total, or any part with other characters, leaves the cell
    ''' unchanged.
    ''' </summary>
    Private Sub ucdgvOrdersMaster_DGVCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles ucdgvOrdersMaster.DGVCellFormatting
        Try
            If TypeOf (sender) Is DataGridView Then
                Dim dgv As DataGridView = CType(sender, DataGridView)
                ' With one row or none there is nothing to colour.
                If dgv.RowCount <= 1 Then Exit Sub
                ' Columns to the left of the first operation column hold order data and are
                ' skipped.
                If e.ColumnIndex < CDbl(FirstOperationColumnId) Then
                    Exit Sub
                End If
                ' The last row of the grid is never coloured, and negative header indexes are
                ' excluded.
                If e.RowIndex < CType(sender, DataGridView).RowCount - 1 AndAlso e.RowIndex >= 0 AndAlso Not e.ColumnIndex < 0 Then
                    Dim dgvc As DataGridViewCell = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex)
                    If InStr(1, Trim(dgvc.Value.ToString), "/") > 0 Then
                        Dim doneQty As String = Trim(Mid(dgvc.Value.ToString, 1, (InStr(dgvc.Value.ToString, "/") - 1)))
                        Dim totalQty As String = Trim(Mid(dgvc.Value.ToString, InStr(dgvc.Value.ToString, "/") + 1, Len(dgvc.Value.ToString)))
                        ' Only digits, commas, dots and spaces are allowed in either part, so
                        ' "n/a" or a date with slashes and letters is skipped.
                        If System.Text.RegularExpressions.Regex.IsMatch(doneQty, "^[0-9,. ]+$") AndAlso System.Text.RegularExpressions.Regex.IsMatch(totalQty, "^[0-9,. ]+$") Then
                            If CInt(doneQty) = 0 Then
                                dgvc.Style.BackColor = ColorTranslator.FromHtml("#FF0000")
                                ' The formatting style's normal colours are copied into its
                                ' selection colours, so a selected row does not paint these cells
                                ' with the selection highlight.
                                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
                            ElseIf CInt(doneQty) > 0 And CInt(doneQty) < CInt(totalQty) Then
                                dgvc.Style.BackColor = ColorTranslator.FromHtml("#FFFF00")
                                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
                            ElseIf CInt(doneQty) > 0 And CInt(doneQty) = CInt(totalQty) Then
                                dgvc.Style.BackColor = ColorTranslator.FromHtml("#008000")
                                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProdOperOrders." & sender.name & "_DGVCellFormatting")
        End Try
    End Sub

End Class
