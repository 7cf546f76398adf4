' Builds an orders-delay report from stored procedures into a master grid, with a details grid for
' the products of each order. Load sets the captions and the default date ranges. Shown fills the
' responsible-person and warehouse combos, restores the saved checkbox, radio and splitter state,
' and may run the report at once. btnPreview_Click is the one refresh path, used by the button,
' the combos, a double click and Shown. Entering a master row stores its uzid in sMasterId and
' loads that order's products. A combo Tag of "n" stops refreshes while code changes the combos,
' and settings are written back when the form closes.
Option Explicit On

Imports ValsaTix
Imports JalbeRa.Info.WinApp
Imports JalbeRa.Core
Imports MySql.Data.MySqlClient
Imports JalbeRa.MySQL
Imports JalbeRa

Public Class frmOrdersDelaysReport
    Inherits frmTopPanelBottomDGVsMasterDetailsBase
    ''' <summary>
    ''' Holds the uzid of the master row entered last; it is set in UcDGVMaster_DGVRowEnter and
    ''' passed to FillDetailsList. It stays "" until a row is entered.
    ''' </summary>
    Private sMasterId As String = ""
    Private Sub frmOrdersDelaysReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Load runs before Shown, so the captions and date defaults exist before Shown
            ' restores saved state and may run the report.
            SetUI()
            SetIntervalsOfDates()
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.Load")
        End Try
    End Sub

    Private Sub frmOrdersDelaysReport_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Dim sFillOrdersDelaysReportOnFormLoad As String = ""
            Dim sWarehouseTag As String = ""
            Dim sExecutivePersonTag As String = ""

            ' The current Tags are saved so they can be put back at the end. Meanwhile "n" makes
            ' cmbExecutivePerson_TextChanged return early, so filling the combos and setting
            ' SelectedIndex = 0 do not run the report.
            sExecutivePersonTag = CStr(cmbExecutivePerson.Tag)
            sWarehouseTag = CStr(cmbWarehouse.Tag)

            Cursor = Cursors.WaitCursor
            UcDGVMaster.DGVSelectionMode = DataGridViewSelectionMode.CellSelect
            ' DoEvents lets the wait cursor show before the database calls start.
            Application.DoEvents()

            cmbExecutivePerson.Tag = "n"
            cmbWarehouse.Tag = "n"

            'Padaryti visu vadovybiu pasirinkimu:
            FillcmbExecutivePerson()
            FillcmbWarehouse()
            FromRegistry()

            ' Setting Checked in FromRegistry raises CheckedChanged only when the value changes.
            ' This direct call syncs the enabled state of the date controls even when the saved
            ' value matches the designer default.
            cbGetDateFrom_CheckedChanged(Nothing, Nothing)

            ' When no radio was saved as "1" (for example on first use), All is chosen so the
            ' lateness filter has a visible selection.
            If rbCheckAll.Checked = False AndAlso rbCheckTerm.Checked = False AndAlso rbCheckProductionTerm.Checked = False AndAlso rbCheckNotLate.Checked = False Then
                rbCheckAll.Checked = True
            End If

            ' Putting the saved Tags back re-enables auto-refresh for later user changes to the
            ' combos.
            cmbExecutivePerson.Tag = sExecutivePersonTag
            cmbWarehouse.Tag = sWarehouseTag

            ' The setting is read per employee id from the registry. A missing value comes back as
            ' "", which counts as enabled.
            sFillOrdersDelaysReportOnFormLoad = VelroroParameter.GetParameter(cnMain.Connection, "cbFillOrdersDelaysReportOnFormLoad", ConnInfo.GetConnEmplDaridFromWinReg(), "")

            ' Example: "0" leaves the grid empty until Preview is pressed; "1", "" or blank spaces
            ' run the report right away.
            If Trim(sFillOrdersDelaysReportOnFormLoad) = "1" OrElse Trim(sFillOrdersDelaysReportOnFormLoad) = "" Then
                btnPreview_Click(sender, e)
            End If

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Exception.ExceptionMessage(ex.Message, "OrdersDelaysReport.Shown")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmOrdersDelaysReport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            ToRegistry()

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "OrdersDelaysReport.FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' Keys are the form name, a dot and the control name, the same keys ToRegistry writes. A
    ''' control is checked only when its value is exactly "1", so a missing key leaves it unchecked.
    ''' </summary>
    Private Sub FromRegistry()
        Try
            Dim sParamValue As String = ""

            cbPostDate.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbPostDate.Name, "") = "1"
            cbOrderDate.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbOrderDate.Name, "") = "1"
            rbCheckAll.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbCheckAll.Name, "") = "1"
            rbCheckTerm.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbCheckTerm.Name, "") = "1"
            rbCheckProductionTerm.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbCheckProductionTerm.Name, "") = "1"
            rbCheckNotLate.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbCheckNotLate.Name, "") = "1"

            sParamValue = VelroroRegistry.GetVelroroParameter(Me.Name & "." & SplitContainerHorizontalInner.Name & ".SplitterDistance", "")
            ' The splitter distance is applied only when a value was saved. A non-numeric value
            ' makes CType throw, and the handler below reports it; the settings already applied
            ' stay in place.
            If Trim(sParamValue) <> "" Then
                SplitContainerHorizontalInner.SplitterDistance = CType(sParamValue, Integer)
            End If

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.FromRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Writes "1" or "0" for each checkbox and radio, and the splitter distance as text, under the
    ''' keys FromRegistry reads.
    ''' </summary>
    Private Sub ToRegistry()
        Try

            VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbPostDate.Name, If(cbPostDate.Checked = True, "1", "0"))
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbOrderDate.Name, If(cbOrderDate.Checked = True, "1", "0"))
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbCheckAll.Name, If(rbCheckAll.Checked = True, "1", "0"))
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbCheckTerm.Name, If(rbCheckTerm.Checked = True, "1", "0"))
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbCheckProductionTerm.Name, If(rbCheckProductionTerm.Checked = True, "1", "0"))
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbCheckNotLate.Name, If(rbCheckNotLate.Checked = True, "1", "0"))

            VelroroRegistry.SetVelroroParameter(Me.Name & "." & SplitContainerHorizontalInner.Name & ".SplitterDistance", SplitContainerHorizontalInner.SplitterDistance.ToString)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.ToRegistry")
        End Try
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            Cursor = Cursors.WaitCursor
            ' After the fill, the master grid gets focus and its current cell is set to column 1
            ' of row 0. This raises DGVRowEnter, which loads the details of the first order. With
            ' an empty grid the cell lookup throws and the handler below reports it.
            FillOrdersDelaysReportList()
            UcDGVMaster.SetFocusDGV()
            UcDGVMaster.DataGridView.CurrentCell = UcDGVMaster.DataGridView(1, 0)
            UcDGVMaster.SetFilterConditionInfo()
            Application.DoEvents()
        Catch ex As System.Exception
            Cursor = Cursors.Default
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport." + sender.name + "_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub SetIntervalsOfDates()
        Try
            Dim sParam As String = ""
            ' Both settings are day counts back from today. Example: "14" gives
            ' DateByDaysFromNow(-14), and "" or "NULL" gives 30 days back. CDbl then CInt rounds
            ' fractions, so "7.6" becomes -8 days.
            sParam = VelroroParameter.GetParameter(cnMain.Connection, "nudPostingDatesIntervalOrdersDelaysReport", ConnInfo.GetConnEmplDaridFromWinReg(), "")
            If Trim(sParam) = "" Or Trim(sParam) = "NULL" Then
                dtpPostDateFrom.Value = DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpPostDateFrom.Value = DateFunctions.DateByDaysFromNow(CInt(CDbl(sParam) * -1))
            End If

            sParam = VelroroParameter.GetParameter(cnMain.Connection, "nudOrdersDatesIntervalOrdersDelaysReport", ConnInfo.GetConnEmplDaridFromWinReg(), "")
            If Trim(sParam) = "" Or Trim(sParam) = "NULL" Then
                dtpOrderDateFrom.Value = DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpOrderDateFrom.Value = DateFunctions.DateByDaysFromNow(CInt(CDbl(sParam) * -1))
            End If

            ' Both ranges end today, whatever their start.
            dtpPostDateTo.Value = Date.Now
            dtpOrderDateTo.Value = Date.Now
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.SetIntervalsOfDates")
        End Try
    End Sub

    Private Sub FillcmbExecutivePerson()
        ' Each fill method opens its own connection and closes it in Finally, even when the query
        ' fails.
        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            Dim sSql As String = "call prc_get_employees()"
            Dim iDarid As Integer
            Dim sEmployee As String

            cmbExecutivePerson.Items.Clear()
            ' Index 0 is always the "All" entry with value 0. FillOrdersDelaysReportList treats
            ' index 0 as no filter and sends "-1" instead of this value.
            cmbExecutivePerson.Items.Add(New Core.ValueText(0, ResMan.GetResourceString("AllMasculine", "Visi")))

            Using cmd As New MySqlCommand(sSql, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = cmd.ExecuteReader

                    While reader.Read()
                        iDarid = If(IsDBNull(reader("darid")) = True, "", reader("darid"))
                        sEmployee = If(IsDBNull(reader("employee")) = True, "", reader("employee"))
                        ' The name is passed through CharsConversions.Charc_swli before it is
                        ' shown.
                        sEmployee = CharsConversions.Charc_swli(CStr(sEmployee))

                        cmbExecutivePerson.Items.Add(New Core.ValueText(iDarid, sEmployee))
                    End While

                    reader.Close()
                End Using
            End Using

            ' Selecting index 0 raises TextChanged; callers set the Tag to "n" first so no report
            ' runs here.
            cmbExecutivePerson.SelectedIndex = 0
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.FillOrdersDelaysReportList")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as FillcmbExecutivePerson, using prc_get_warehouses(3) and the paid
    ''' and pavad columns, with an "All" entry at index 0.
    ''' </summary>
    Private Sub FillcmbWarehouse()
        Dim conn As New Connection(True, "", "", "", "", "")

        Try
            Dim sSql As String
            Dim iPaid As Integer
            Dim sPavad As String
            sSql = "call prc_get_warehouses(3)"

            cmbWarehouse.Items.Clear()
            cmbWarehouse.Items.Add(New Core.ValueText(0, ResMan.GetResourceString("AllMasculine", "Visi")))

            Using cmd As New MySqlCommand(sSql, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = cmd.ExecuteReader

                    While reader.Read()
                        iPaid = If(IsDBNull(reader("paid")) = True, "", reader("paid"))
                        sPavad = If(IsDBNull(reader("pavad")) = True, "", reader("pavad"))
                        sPavad = CharsConversions.Charc_swli(sPavad)

                        cmbWarehouse.Items.Add(New Core.ValueText(iPaid, sPavad))

                    End While

                    reader.Close()
                End Using
            End Using

            cmbWarehouse.SelectedIndex = 0

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.FillWarehousesList")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns quietly when the procedure is missing from the database, leaving the grid and totals
    ''' as they were. Parameters are added in a different order from the call text; MySqlCommand
    ''' matches them by name.
    ''' </summary>
    Private Sub FillOrdersDelaysReportList()
        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            If DB.ExistStoredProcedure("prc_orders_delays_report", conn.Connection) = False Then
                Exit Sub
            End If

            Dim sSql As String = "call prc_orders_delays_report(@p_post_date_from, @p_post_date_to, @p_filter_by_post_dates, @p_order_date_from, @p_order_date_to, @p_filter_by_order_dates, @p_filter_by_late, @p_darid, @p_warehouse_id)"
            Dim sFilterByLate As String

            Using conn.Connection
                Using cmd As New MySqlCommand
                    With cmd
                        .Connection = conn.Connection
                        .CommandText = sSql
                        .CommandTimeout = ConnInfo.GetMySQLDataTimeout

                        ' The dates are sent as yyyy/MM/dd strings even when their flag is "0";
                        ' the flag tells the procedure whether to apply that range.
                        .Parameters.AddWithValue("@p_filter_by_post_dates", If(cbPostDate.Checked = True, "1", "0"))
                        .Parameters.AddWithValue("@p_post_date_from", dtpPostDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_post_date_to", dtpPostDateTo.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_filter_by_order_dates", If(cbOrderDate.Checked = True, "1", "0"))
                        .Parameters.AddWithValue("@p_order_date_from", dtpOrderDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_order_date_to", dtpOrderDateTo.Value.ToString("yyyy/MM/dd"))

                        ' The radios map to lateness codes: All 0, Term 1, ProductionTerm 2,
                        ' NotLate 3. If no radio is checked, "0" is sent.
                        If rbCheckAll.Checked = True Then
                            sFilterByLate = "0"
                        ElseIf rbCheckTerm.Checked = True Then
                            sFilterByLate = "1"
                        ElseIf rbCheckProductionTerm.Checked = True Then
                            sFilterByLate = "2"
                        ElseIf rbCheckNotLate.Checked = True Then
                            sFilterByLate = "3"
                        Else
                            sFilterByLate = "0"
                        End If
                        .Parameters.AddWithValue("@p_filter_by_late", sFilterByLate)

                        ' Index 0 is the "All" entry, so "-1" is sent. Otherwise the Value of the
                        ' selected ValueText is sent as text, so darid 17 is sent as "17".
                        .Parameters.AddWithValue("@p_darid", If(cmbExecutivePerson.SelectedIndex > 0, Trim(CType(cmbExecutivePerson.Items(cmbExecutivePerson.SelectedIndex), Core.ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_warehouse_id", If(cmbWarehouse.SelectedIndex > 0, Trim(CType(cmbWarehouse.Items(cmbWarehouse.SelectedIndex), Core.ValueText).Value.ToString), "-1"))
                    End With

                    With UcDGVMaster
                        ' The prepared command, the connection and the procedure name go to the
                        ' master grid control along with Panel1 of the outer splitter.
                        .Initialize(conn, cmd, "prc_orders_delays_report", "0", 9, ResMan.Culture, strResourcesPath, Text, SplitContainerHorizontalOuter.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)

                        .ReportSubtitle = ConnInfo.GetMainCompNameFromWinReg() & "; " & ConnInfo.GetMainCompCodeFromWinReg() & "; " & ConnInfo.GetMainCompAddrFromWinReg()

                        ' The totals are reset to "0" first, so if reading them below throws,
                        ' figures from the previous run are not left on screen.
                        laDelayValue.Text = "0"
                        laPreviouslyValue.Text = "0"

                        ' Totals are read back from the grid by column name; a blank value is
                        ' shown as "0".
                        Dim sQuantityMinus As String = Trim(.ParamByColumnName("quantity_minus"))
                        Dim sQuantityPlus As String = Trim(.ParamByColumnName("quantity_plus"))

                        laDelayValue.Text = If(sQuantityMinus = "", "0", sQuantityMinus)
                        laPreviouslyValue.Text = If(sQuantityPlus = "", "0", sQuantityPlus)

                        laDelayedColor.Visible = True
                        laNotDelayedHasPrimaryTermColor.Visible = True
                        laNotDelayedHasProductionTermColor.Visible = True

                        ' Legend colours come as HTML colour strings (for example "#FF0000") and
                        ' are converted with ColorTranslator.FromHtml.
                        laDelayedColor.BackColor = ColorTranslator.FromHtml(Trim(.ParamByColumnName("DelayedColor")))
                        laNotDelayedHasPrimaryTermColor.BackColor = ColorTranslator.FromHtml(Trim(.ParamByColumnName("NotDelayedHasPrimaryTermColor")))
                        laNotDelayedHasProductionTermColor.BackColor = ColorTranslator.FromHtml(Trim(.ParamByColumnName("NotDelayedHasProductionTermColor")))
                    End With
                End Using
            End Using

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.FillOrdersDelaysReportList")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the products of one order into the details grid. It returns without changes if the
    ''' procedure is missing or the id is blank, so the details grid then keeps its earlier rows.
    ''' </summary>
    Private Sub FillDetailsList(aUzid As String)
        Dim conn As New Connection(True, "", "", "", "", "")

        Try
            If DB.ExistStoredProcedure("prc_orders_delays_report_order_products", conn.Connection) = False Then
                Exit Sub
            End If

            If Trim(aUzid) = "" Then
                Exit Sub
            End If

            Dim sSql As String = "call prc_orders_delays_report_order_products(@p_uzid)"
            Using conn.Connection
                Using cmd As New MySqlCommand
                    With cmd
                        .Connection = conn.Connection
                        .CommandText = sSql
                        .CommandTimeout = ConnInfo.GetMySQLDataTimeout

                        .Parameters.AddWithValue("@p_uzid", aUzid)
                    End With

                    With UcDGVDetails
                        ' Follows the same Initialize pattern as the master grid, but on
                        ' UcDGVDetails with the order-products procedure.
                        .Initialize(conn, cmd, "prc_orders_delays_report_order_products", "0", 9, ResMan.Culture, strResourcesPath, Text, SplitContainerHorizontalOuter.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        .ReportSubtitle = ConnInfo.GetMainCompNameFromWinReg() & "; " & ConnInfo.GetMainCompCodeFromWinReg() & "; " & ConnInfo.GetMainCompAddrFromWinReg()
                    End With
                End Using

                conn.Connection.Close()
            End Using
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.FillDetailsList")
        Finally
            conn.Connection.Close()
        End Try
    End Sub


    Protected Overrides Sub SetUI()
        Try
            ' The base SetUI runs first, and the captions set here then override anything it set
            ' for the same controls.
            MyBase.SetUI()

            With ResMan
                ' Each caption comes from ResMan by key, and the second argument is the fallback
                ' text used when the key is not found.
                Text = .GetResourceString("tsmiOrdersDelaysReport", "Užsakymų vėlavimų ataskaita")
                gbPeriods.Text = .GetResourceString("gbPeriods", "Laikotarpiai")
                laPostDateFrom.Text = .GetResourceString("laPostDateFrom", "Pajamavimo data nuo")
                ' Both "to" labels share the laDateTo key.
                laPostDateTo.Text = .GetResourceString("laDateTo", "iki")
                laOrderDateFrom.Text = .GetResourceString("laOrderDateFrom", "Užsakymo data nuo")
                laOrderDateTo.Text = .GetResourceString("laDateTo", "iki")
                gbDelays.Text = .GetResourceString("gbDelays", "Vėlavimai")
                rbCheckAll.Text = .GetResourceString("AllMasculine", "Visi")
                rbCheckTerm.Text = .GetResourceString("CheckTerm", "Nuo pirminio termino")
                rbCheckProductionTerm.Text = .GetResourceString("CheckProductionTerm", "Nuo gamybos termino")
                rbCheckNotLate.Text = .GetResourceString("CheckNotLate", "Nepavėluoti")
                laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")
                laManufactory.Text = .GetResourceString("laManufactory", "Cechas")
                laExecutivePerson.Text = .GetResourceString("ExecutivePerson", "Atsakingas asmuo")
                laDelayed.Text = .GetResourceString("laDelayed", "Iš viso pavėluota užsakymų:")
                laPreviuously.Text = .GetResourceString("laPreviuously", "Iš viso nepavėluota užsakymų:")
                laDelayedColor.Text = .GetResourceString("laDelayedColor", "Pavėluota")
                laNotDelayedHasPrimaryTermColor.Text = .GetResourceString("laNotDelayedHasPrimaryTermColor", "Nepavėluota ir yra pirminis terminas")
                laNotDelayedHasProductionTermColor.Text = .GetResourceString("laNotDelayedHasProductionTermColor", "Nepavėluota ir yra gamybos terminas")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
            End With

            With UcDGVMaster
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With

            With UcDGVDetails
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.SetUI")
        End Try
    End Sub

    Private Sub laClearFilterCriteria_Click(sender As Object, e As EventArgs) Handles laClearFilterCriteria.Click
        Try
            ' The Tags are saved and set to "n" so that resetting both combos to "All" does not
            ' run the report once per combo. The report is not rerun here; the user presses
            ' Preview.
            Dim sManufactoryTag As String = CStr(cmbWarehouse.Tag)
            Dim sExecutivePersonTag As String = CStr(cmbExecutivePerson.Tag)

            cmbExecutivePerson.Tag = "n"
            cmbWarehouse.Tag = "n"

            ' ClearFilter works on Panel1 of the outer splitter, the same container given to the
            ' grids' Initialize.
            ClearFilter(Me.SplitContainerHorizontalOuter.Panel1)
            cmbExecutivePerson.SelectedIndex = 0
            cmbWarehouse.SelectedIndex = 0

            cmbExecutivePerson.Tag = sExecutivePersonTag
            cmbWarehouse.Tag = sManufactoryTag

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport." + sender.name + "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Reruns the whole report on a double click. It ignores the click when the sender is not a
    ''' DataGridView, when the grid has two rows or fewer, or when the current row's first cell is
    ''' "-1".
    ''' </summary>
    Private Sub UcDGVMaster_DGVCellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles UcDGVMaster.DGVCellDoubleClick
        Try
            Dim dgv As DataGridView

            If TypeOf (sender) Is DataGridView Then
                dgv = CType(sender, DataGridView)
            Else
                Exit Sub
            End If

            If dgv.RowCount <= 2 Or Trim(dgv.CurrentRow.Cells(0).Value.ToString) = "-1" Then
                Exit Sub
            End If

            btnPreview_Click(sender, e)

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport." + sender.name + "_DGVCellDoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Returns early when the grid has no current cell or no selected cells, which can happen while
    ''' the grid is being filled or cleared.
    ''' </summary>
    Private Sub UcDGVMaster_DGVRowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles UcDGVMaster.DGVRowEnter
        Try
            Dim row As DataGridViewRow
            Dim iCurRowIndex As Integer

            If UcDGVMaster.DataGridView.CurrentCell Is Nothing Then
                Exit Sub
            End If

            If UcDGVMaster.DataGridView.SelectedCells.Count <= 0 Then
                Exit Sub
            End If

            ' The row entered: Mono moves the selection only after RowEnter, so the selected
            ' cell still lies in the row left.
            iCurRowIndex = e.RowIndex
            row = UcDGVMaster.DataGridView.Rows(iCurRowIndex)

            ' The field keeps the order id of the entered row.
            sMasterId = Convert.ToString(row.Cells("uzid").Value)

            ' The last row clears the details grid instead of running a query; every other row
            ' loads the products of sMasterId.
            If UcDGVMaster.DataGridView.Rows.Count - 1 = e.RowIndex Then
                UcDGVDetails.DataGridView.Rows.Clear()
            Else
                FillDetailsList(sMasterId)
            End If

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport.dgvMaster_DGVRowEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Colours each row except the last from its "Color" column, an HTML colour string.
    ''' </summary>
    Private Sub UcDGVMaster_DGVRowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles UcDGVMaster.DGVRowPostPaint
        Try
            Dim dgv As DataGridView

            If TypeOf (sender) Is DataGridView Then
                dgv = CType(sender, DataGridView)
                If e.RowIndex < dgv.RowCount - 1 Then
                    Dim row As DataGridViewRow = dgv.Rows(e.RowIndex)
                    ' Because the back colour is set only when it differs, the row is invalidated
                    ' once; the repaint that follows finds the colours equal and does not
                    ' invalidate it again.
                    Dim rowColor As Color = ColorTranslator.FromHtml(Trim(row.Cells("Color").Value.ToString))
                    ' Mono does not repaint a row whose style changes, so the row is invalidated to
                    ' show its new colour.
                    If row.DefaultCellStyle.BackColor <> rowColor Then row.DefaultCellStyle.BackColor = rowColor : dgv.InvalidateRow(e.RowIndex)
                End If
            End If

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport." + sender.name + "_DGVRowPostPaint")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both checkboxes and syncs both date groups each time, so Shown can call
    ''' it directly with Nothing arguments.
    ''' </summary>
    Private Sub cbGetDateFrom_CheckedChanged(sender As Object, e As EventArgs) Handles cbPostDate.CheckedChanged,
        cbOrderDate.CheckedChanged
        Try
            dtpPostDateFrom.Enabled = cbPostDate.Checked
            dtpPostDateTo.Enabled = cbPostDate.Checked
            laPostDateFrom.Enabled = cbPostDate.Checked
            laPostDateTo.Enabled = cbPostDate.Checked

            dtpOrderDateFrom.Enabled = cbOrderDate.Checked
            dtpOrderDateTo.Enabled = cbOrderDate.Checked
            laOrderDateFrom.Enabled = cbOrderDate.Checked
            laOrderDateTo.Enabled = cbOrderDate.Checked
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport." + sender.name + "_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both group boxes: it paints the whole area in the system control colour and draws
    ''' only the caption at the top left in black, so no frame is drawn.
    ''' </summary>
    Private Sub gbDelays_Paint(sender As Object, e As PaintEventArgs) Handles gbDelays.Paint,
        gbPeriods.Paint
        Try
            Dim gb As GroupBox = CType(sender, GroupBox)

            ' Clear the GroupBox, and redraw with a new group caption.
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(gb.Text, gb.Font, Brushes.Black, 0, 0)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport." + sender.name + "_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the manufactory and executive-person labels. The clicked label and Panel1 are
    ''' passed to ClearOnLabelClick.
    ''' </summary>
    Private Sub laExecutivePerson_Click(sender As Object, e As EventArgs) Handles laManufactory.Click, laExecutivePerson.Click
        Try
            If TypeOf (sender) Is Label Then
                ClearOnLabelClick(SplitContainerHorizontalOuter.Panel1, CType(sender, Label))
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport." + sender.name + "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Any text change in either combo reruns the report, unless its Tag is "n"; the check ignores
    ''' case and surrounding spaces.
    ''' </summary>
    Private Sub cmbExecutivePerson_TextChanged(sender As Object, e As EventArgs) Handles cmbExecutivePerson.TextChanged, cmbWarehouse.TextChanged
        Try
            If TypeOf (sender) Is ComboBox Then
                Dim cmb As ComboBox = CType(sender, ComboBox)
                If LCase(Trim(CStr(cmb.Tag))) = "n" Then Exit Sub
                btnPreview_Click(sender, e)
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport." + sender.name + "_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Arrow keys released in either combo rerun the report, whether or not the selection changed.
    ''' </summary>
    Private Sub cmbExecutivePerson_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbWarehouse.KeyUp, cmbExecutivePerson.KeyUp
        Try
            If TypeOf (sender) Is ComboBox Then
                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
                    btnPreview_Click(sender, e)
                End If
            End If
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "frmOrdersDelaysReport." + sender.name + "_KeyUp")
        End Try
    End Sub
End Class
