' Builds a stock movement report for a chosen date period, filtered by catalog tree groups,
' catalog types, warehouses, customer, producer, order number and product code or name. Load sets
' up captions, the catalog tree and the default dates. Shown fills the filter lists from stored
' procedures, restores the user's last choices from stored settings, and can check all tree nodes
' or run the total report at once, depending on per-employee server parameters. Both report
' buttons go through FillResidualsMovementsReport, which packs every filter into one call of
' prc_residuals_movements_report and passes that call to the grid control. The checked catalog
' types and stores are kept as dot-joined value strings in two fields, refreshed whenever checks
' change and saved again on closing.
Imports JalbeRa
Imports ValsaTix
Imports RenraRel
Imports MySql.Data.MySqlClient
Public Class frmResidualsMovementsReport
    Inherits frmPanelTreeDGVBase
    Private sCatalogTypesChecked As String
    Private sStoresChecked As String

    ''' <summary>
    ''' Set by the combo boxes' KeyDown handler and read by their TextChanged handler. It is False
    ''' after Delete or Backspace, so deleting text does not trigger autocompletion again.
    ''' </summary>
    Private match As Boolean
    ''' <summary>
    ''' One tooltip shared by every filter text box and combo box. It is used to show the full text
    ''' when that text does not fit in the control.
    ''' </summary>
    Private tt As New ToolTip()
    ''' <summary>
    ''' Graphics kept between MouseEnter events for measuring combo box text. The previous instance
    ''' is disposed before a new one is created.
    ''' </summary>
    Private g As Graphics

#Region "frmPanelTreeDGVBase override properties and methods"

    ''' <summary>
    ''' Does only the work that needs no lists filled. The tree gets its root query and table name
    ''' here, but it is filled later in Shown, after its saved state is available.
    ''' </summary>
    Private Sub frmResidualsMovementsReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            SetUI()
            With UcTreeViewCatalog
                ' Passes the form name and the shared cnMain connection to the tree. The form name
                ' also prefixes the tree's saved settings, which are written back by
                ' UcTreeViewCatalog.ToRegistry when the form closes.
                .Initialize(Me.Name, ResMan.GetResourceString("gbCatalog", "Katalogas"), cnMain, True, "call prc_get_tree_root_id_sel('pg_seima', 'kodas', 'pgs_id', 'root')", "prod_prc_lines_tree", ResMan.Culture, strResourcesPath, "resource")
                .TreeLoadMessage()
            End With
            SetIntervalsOfDates()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.Load")
        End Try
    End Sub

    ''' <summary>
    ''' The heavy loading runs here rather than in Load, so the form is already on screen. The order
    ''' matters: the lists must be filled before FromRegistry can re-check their saved items, and
    ''' the tree must be filled before CheckAllTreeNodes.
    ''' </summary>
    Private Sub frmResidualsMovementsReport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Application.DoEvents()
            ' The initial caption and all/none refresh is queued through the ItemCheck handlers
            ' with BeginInvoke, while both lists are still empty. The queued delegates run only
            ' when messages are next pumped, for example at the DoEvents below, and by then the
            ' lists are filled and restored. The captions therefore show the restored counts.
            cbAllNoneTypesInitSet()
            cklbCatalogTypes_ItemCheck(Nothing, Nothing)

            cbAllNoneStoresInitSet()
            cklbStores_ItemCheck(Nothing, Nothing)

            FillGuides("PT")
            FillStores("-1")
            FromRegistry()
            Application.DoEvents()
            ' Neither filter option was stored as "1", for example on first use, so matching from
            ' the start of a word becomes the default.
            If Not rbFilterFromBegin.Checked AndAlso Not rbFilterByFragment.Checked Then
                rbFilterFromBegin.Checked = True
            End If
            FillCustomersList()
            FillAmountsList()
            FillProducersList()
            UcTreeViewCatalog.FillTreeView()
            ' This is a server-side parameter looked up for the employee id read from the Windows
            ' registry. Only the exact value "1", after trimming, checks every catalog tree node.
            ' Any other value, including empty, leaves the tree as it was restored.
            Dim res As String = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), "")
            If Trim(res) = "1" Then
                UcTreeViewCatalog.CheckAllTreeNodes()
            End If
            ' When this parameter is "1", the total report runs straight away with the filters
            ' just restored. The call reuses the Shown event's sender and arguments, which the
            ' click handler does not read.
            res = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbFillResidualsMovementsReportOnFormsLoad", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), "")
            If Trim(res) = "1" Then
                btnTotalReport_Click(sender, e)
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.Shown")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the tree's state first and then the form's own filters, so the next Shown can restore
    ''' both.
    ''' </summary>
    Private Sub frmResidualsMovementsReport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            UcTreeViewCatalog.ToRegistry()
            ToRegistry()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' The base class sets its own captions first. This override then adds localized texts, each
    ''' with a Lithuanian fallback for when the resource is missing.
    ''' </summary>
    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            With ResMan
                Me.Text = .GetResourceString("tsmiResidualsMovementsReport", "Materialių vertybių judėjimas per periodą")
                gbPeriod.Text = .GetResourceString("gbPeriod", "Laikotarpis")
                laDateFrom.Text = .GetResourceString("laDateFrom", "Data nuo")
                laDateTo.Text = .GetResourceString("laDateTo", "iki")
                rbPostingDate.Text = .GetResourceString("rbPostingDate", "Pajamavimo data")
                rbDocumentDate.Text = .GetResourceString("rbDocumentDate", "Dokumento data")

                gbCatalogTypes.Text = .GetResourceString("gbCatalogTypes", "Katalogo tipai")
                laCatalogTypes.Text = .GetResourceString("laCatalogTypes", "Tipai")
                gbWarehouses.Text = .GetResourceString("gbWarehouses", "Sandėliai")
                gbProducts.Text = .GetResourceString("gbProducts", "Prekės")
                laStores.Text = .GetResourceString("laStores", "Sandėliai")
                laAmount.Text = .GetResourceString("laAmount", "Kokius likučius rodyti")
                laCustomer.Text = .GetResourceString("laCustomer", "Užsakovas")
                laProducer.Text = .GetResourceString("laProducer", "Gamintojas")
                laOrderNo.Text = .GetResourceString("laOrderNo", "Užsakymo Nr.")
                laProductName.Text = .GetResourceString("laProductName", "Pavadinimas")
                laProductCode.Text = .GetResourceString("laProductCode", "Kodas")

                rbFilterFromBegin.Text = .GetResourceString("rbFilterFromBegin", "Pagal žodžio pradžią")
                rbFilterByFragment.Text = .GetResourceString("rbFilterByFragment", "Pagal žodžio fragmentą")

                cbFullExact.Text = .GetResourceString("cbFullExact", "Tik pilnas sutapimas")
                cbFullGrPath.Text = .GetResourceString("cbFullGrPath", "Rodyti pilnus katalogo grupių kelius")

                laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")
                btnTotalReport.Text = .GetResourceString("btnTotalReport", "Suminė ataskaita")
                btnDetailedReport.Text = .GetResourceString("btnDetailedReport", "Detali ataskaita")
            End With
            ' DataGridViewHint is cleared, and the print and export buttons get localized
            ' captions.
            With UcDGV1
                .DataGridViewHint = ""
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
                ' Column type hints for the report grid, listed by position: text columns, then a
                ' run of decimal columns, then text columns again. Keep this list in step if the
                ' stored procedure's column order changes.
                .data_types = New List(Of String)({"starts at 1",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "decimal",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string",
                                                    "string"})
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.SetUI")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the filter choices saved by ToRegistry, all stored as "1"/"0" strings. It must run
    ''' after FillGuides and FillStores, because the list restore can only check items that already
    ''' exist.
    ''' </summary>
    Private Sub FromRegistry()
        Try
            ' The posting-date option is checked when the stored value is "1" or when no value was
            ' ever saved. With no saved state, it therefore becomes the default date basis.
            rbPostingDate.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbPostingDate.Name, "") = "1" Or Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbPostingDate.Name, "") = ""
            rbDocumentDate.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbDocumentDate.Name, "") = "1"

            rbFilterFromBegin.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbFilterFromBegin.Name, "") = "1"
            rbFilterByFragment.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbFilterByFragment.Name, "") = "1"
            cbFullExact.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbFullExact.Name, "") = "1"
            cbFullGrPath.Checked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbFullGrPath.Name, "") = "1"

            ' These restore both the checks and the two dot-joined string fields from the same
            ' saved strings.
            SetCheckedCatalogTypesList()
            SetCheckedStoresList()

            ' The splitter position is restored last. A non-numeric stored value makes CInt throw,
            ' which the catch reports, but every earlier setting has already been applied.
            Dim sr = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & SplitContainerVertical.Name & ".SplitterDistance", "")
            If Trim(sr) <> "" Then
                SplitContainerVertical.SplitterDistance = CInt(sr)
            End If

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.FromRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Splits the saved dot-joined string and checks each item whose trimmed Value equals a token.
    ''' For example, "3.7" checks the items with Values 3 and 7, and tokens with no matching item
    ''' are ignored. Items are only ever checked, never unchecked. An empty saved string gives one
    ''' empty token, which matches only an item whose Value trims to empty.
    ''' </summary>
    Private Sub SetCheckedCatalogTypesList()
        Try
            sCatalogTypesChecked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cklbCatalogTypes.Name, "")
            Dim sTypes() As String = sCatalogTypesChecked.Split(".")
            For Each str As String In sTypes
                For ii As Integer = 0 To cklbCatalogTypes.Items.Count - 1
                    If Trim(str) = Trim(CType(cklbCatalogTypes.Items(ii), Core.ValueText).Value.ToString) Then
                        cklbCatalogTypes.SetItemChecked(ii, True)
                    End If
                Next
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.SetCheckedCatalogTypesList")
        End Try
    End Sub

    ''' <summary>
    ''' Same restore as SetCheckedCatalogTypesList, applied to the warehouse list and its field.
    ''' </summary>
    Private Sub SetCheckedStoresList()
        Try
            sStoresChecked = Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cklbStores.Name, "")
            Dim sStores() As String = sStoresChecked.Split(".")
            For Each str As String In sStores
                For ii As Integer = 0 To cklbStores.Items.Count - 1
                    If Trim(str) = Trim(CType(cklbStores.Items(ii), Core.ValueText).Value.ToString) Then
                        cklbStores.SetItemChecked(ii, True)
                    End If
                Next
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.SetCheckedStoresList")
        End Try
    End Sub

    ''' <summary>
    ''' Writes every filter choice as "1" or "0", the lists as dot-joined Values, and the splitter
    ''' position. FromRegistry reads these back under the same keys, built from the form name plus
    ''' the control name.
    ''' </summary>
    Private Sub ToRegistry()
        Try
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbPostingDate.Name, If(rbPostingDate.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbDocumentDate.Name, If(rbDocumentDate.Checked, "1", "0"))

            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbFilterFromBegin.Name, If(rbFilterFromBegin.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbFilterByFragment.Name, If(rbFilterByFragment.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbFullExact.Name, If(cbFullExact.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbFullGrPath.Name, If(cbFullGrPath.Checked, "1", "0"))

            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cklbCatalogTypes.Name, GetCheckedCatalogTypesList())
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cklbStores.Name, GetCheckedStoresList())
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & SplitContainerVertical.Name & ".SplitterDistance", SplitContainerVertical.SplitterDistance.ToString)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.ToRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Joins the Values of the checked items in list order, adding a dot only once something has
    ''' been collected. For example, checked Values 3 and 7 give "3.7", and no checked items give
    ''' "". The result is returned through the function's name, so an exception still returns
    ''' whatever was joined up to that point.
    ''' </summary>
    Private Function GetCheckedCatalogTypesList() As String
        GetCheckedCatalogTypesList = ""
        Try
            For Each itm In cklbCatalogTypes.CheckedItems
                GetCheckedCatalogTypesList &= If(Trim(GetCheckedCatalogTypesList) <> "", ".", "") & CType(itm, Core.ValueText).Value.ToString
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.GetCheckedCatalogTypesList")
        End Try
    End Function

    ''' <summary>
    ''' Same joining as GetCheckedCatalogTypesList, applied to the checked warehouses.
    ''' </summary>
    Private Function GetCheckedStoresList() As String
        GetCheckedStoresList = ""
        Try
            For Each itm In cklbStores.CheckedItems
                GetCheckedStoresList &= If(Trim(GetCheckedStoresList) <> "", ".", "") & CType(itm, Core.ValueText).Value.ToString
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.GetCheckedStoresList")
        End Try
    End Function

#End Region

#Region "Reports"

    ''' <summary>
    ''' Runs the report on a fresh connection of its own rather than on cnMain. rep_type is "0" for
    ''' the total report and "1" for the detailed one, as the two buttons pass. If the procedure
    ''' does not exist, it exits without a message, and Finally still closes the connection.
    ''' </summary>
    Private Sub FillResidualsMovementsReport(rep_type As String)
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_residuals_movements_report", cn.Connection) Then Exit Sub
            Dim sp As String = "call prc_residuals_movements_report(@p_rep_type,@p_mydarid,@p_code_full,@p_FromBegin,@p_fragment,@p_code,@p_name,@p_ord_col,@p_ord_dir,@p_full_gr_path,@p_group_id_list,@p_bal_begin_date,@p_bal_end_date,@p_cat_type,@p_store,@p_customer,@p_producer,@p_ord_num,@p_lith,@p_which_date,@p_which_rests,@p_delim)"
            Using cn.Connection
                Using cmd As New MySqlCommand
                    With cmd
                        .Connection = cn.Connection
                        .CommandText = sp
                        ' The timeout comes from the shared connection settings, so long reports
                        ' are governed by the same limit as the other queries.
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                        .Parameters.AddWithValue("@p_rep_type", rep_type)
                        .Parameters.AddWithValue("@p_mydarid", "1")
                        .Parameters.AddWithValue("@p_code_full", If(cbFullExact.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_FromBegin", If(rbFilterFromBegin.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_fragment", If(rbFilterByFragment.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_code", Trim(tbProductCode.Text))
                        .Parameters.AddWithValue("@p_name", Trim(tbProductName.Text))
                        ' The sort is fixed to the incoming document date, newest first, whatever
                        ' the user has chosen elsewhere.
                        .Parameters.AddWithValue("@p_ord_col", "inc_doc_date")
                        .Parameters.AddWithValue("@p_ord_dir", "desc")
                        .Parameters.AddWithValue("@p_full_gr_path", If(cbFullGrPath.Checked, "1", "0"))
                        ' The checked catalog tree groups come from the tree control, while the
                        ' catalog types and stores below come from the two cached dot-joined
                        ' fields. @p_delim passes the same dot separator to the procedure.
                        .Parameters.AddWithValue("@p_group_id_list", UcTreeViewCatalog.GetCheckedTreeList())
                        ' A "/" in a custom format string is replaced by the current culture's
                        ' date separator. The text sent here therefore follows that culture.
                        .Parameters.AddWithValue("@p_bal_begin_date", dtpDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_bal_end_date", dtpDateTo.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_cat_type", Trim(sCatalogTypesChecked))
                        .Parameters.AddWithValue("@p_store", Trim(sStoresChecked))
                        ' A Value is sent only when the combo box has non-empty text and a
                        ' selected item. Typed text that does not select an entry falls back to
                        ' "-1", just as an empty box does. The producer filter below follows the
                        ' same rule.
                        .Parameters.AddWithValue("@p_customer", If(Trim(cmbCustomer.Text) <> "" And cmbCustomer.SelectedIndex >= 0, Trim(CType(cmbCustomer.Items(cmbCustomer.SelectedIndex), Core.ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_producer", If(Trim(cmbProducer.Text) <> "" And cmbProducer.SelectedIndex >= 0, Trim(CType(cmbProducer.Items(cmbProducer.SelectedIndex), Core.ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_ord_num", Trim(tbDocNo.Text))
                        .Parameters.AddWithValue("@p_lith", " (sandėlis)")
                        ' "0" selects posting date and "1" selects document date as the date the
                        ' period applies to.
                        .Parameters.AddWithValue("@p_which_date", If(rbPostingDate.Checked, "0", "1"))
                        ' This sends the selected index, not the item's Value. Index 0 is the
                        ' "all" entry that FillAmountsList inserts first, so the procedure's own
                        ' rows start at index 1. For example, its second row is sent as 2. An
                        ' empty or unmatched selection sends "0".
                        .Parameters.AddWithValue("@p_which_rests", If(Trim(cmbAmount.Text) <> "" And cmbAmount.SelectedIndex >= 0, cmbAmount.SelectedIndex, "0"))
                        .Parameters.AddWithValue("@p_delim", ".")
                    End With
                    Dim x As String = JalbeRa.MySQL.DB.CommandAsStringApho(cmd)
                    With UcDGV1
                        ' The grid receives the prepared connection and command while both are
                        ' still inside the Using blocks, before they are disposed. The subtitle
                        ' after it joins the company name, code and address with the period.
                        .Initialize(cn, cmd, "prc_residuals_movements_report", rep_type, 9, ResMan.Culture, strResourcesPath, Me.Text, SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg() & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg() & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg() & "; " & dtpDateFrom.Value.ToString("yyyy/MM/dd") & "-" & dtpDateTo.Value.ToString("yyyy/MM/dd")
                    End With
                    ' Freezing a DataGridView column also freezes every column to its left. The
                    ' columns up to tot_cost_begin therefore stay visible while the decimal
                    ' columns scroll. If the procedure returns no column by that name, the lookup
                    ' gives Nothing, and the resulting exception is reported by the catch.
                    UcDGV1.DataGridView.Columns("tot_cost_begin").Frozen = True
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.FillResidualsMovementsReport")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the total report, refreshes the grid's filter description, then bolds this button and
    ''' unbolds the other. The bold button shows which report type is currently displayed.
    ''' </summary>
    Private Sub btnTotalReport_Click(sender As Object, e As EventArgs) Handles btnTotalReport.Click
        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            FillResidualsMovementsReport("0")
            UcDGV1.SetFilterConditionInfo()
            btnTotalReport.Font = New Font(btnTotalReport.Font.Name, btnTotalReport.Font.Size, FontStyle.Bold)
            btnDetailedReport.Font = New Font(btnDetailedReport.Font.Name, btnDetailedReport.Font.Size, FontStyle.Regular)
        Catch ex As Exception
            ' The cursor is reset before the message box appears, so the error is not shown under
            ' a wait cursor. Finally resets it again on the normal path.
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.btnTotalReport_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the total report handler, with rep_type "1", and this button is the one that ends
    ''' up bold.
    ''' </summary>
    Private Sub btnDetailedReport_Click(sender As Object, e As EventArgs) Handles btnDetailedReport.Click
        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            FillResidualsMovementsReport("1")
            UcDGV1.SetFilterConditionInfo()
            btnTotalReport.Font = New Font(btnTotalReport.Font.Name, btnTotalReport.Font.Size, FontStyle.Regular)
            btnDetailedReport.Font = New Font(btnDetailedReport.Font.Name, btnDetailedReport.Font.Size, FontStyle.Bold)
        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.btnDetailedReport_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Filters"

    ''' <summary>
    ''' The start date goes back the number of days stored in the server parameter, or 30 when the
    ''' parameter is empty or the literal "NULL". The value goes through CDbl before CInt, so "45"
    ''' gives 45 days back. A fractional "7.5" becomes -7.5 and rounds half to even, giving 8 days
    ''' back. The end date is always today.
    ''' </summary>
    Private Sub SetIntervalsOfDates()
        Try
            Dim res As String = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudGetDatesIntervalResidualsMovementsReport", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), "")
            If Trim(res) = "" Or Trim(res) = "NULL" Then
                dtpDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(CInt(CDbl(res) * -1))
            End If
            dtpDateTo.Value = Date.Now
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.SetIntervalsOfDates")
        End Try
    End Sub

    ''' <summary>
    ''' Each row becomes a Value/Text pair: adrid as the Value sent to the report, and the converted
    ''' username as the shown text. A DBNull becomes "" in either part. The list is cleared first,
    ''' so repeated calls do not duplicate entries.
    ''' </summary>
    Private Sub FillCustomersList()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            cmbCustomer.Items.Clear()
            Dim sp As String = "call prc_get_customers()"
            Using cmd As New MySqlCommand(sp, cn.Connection)
                cmd.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    Do While reader.Read()
                        cmbCustomer.Items.Add(New Core.ValueText(If(IsDBNull(reader.Item("adrid")), "", reader.Item("adrid")), Core.CharsConversions.Charc_swli(If(IsDBNull(reader.Item("username")), "", reader.Item("username")))))
                    Loop
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.FillCustomersList")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    Private Sub FillAmountsList()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            cmbAmount.Items.Clear()
            cmbAmount.Items.Add(New Core.ValueText(0, ResMan.GetResourceString("AllMasculine", "Visi")))
            Dim sp As String = "call prc_shown_in_residues()"
            Using cmd As New MySqlCommand(sp, cn.Connection)
                cmd.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    Do While reader.Read()
                        cmbAmount.Items.Add(New Core.ValueText(If(IsDBNull(reader.Item("kodas")), "", reader.Item("kodas")), Core.CharsConversions.Charc_swli(If(IsDBNull(reader.Item("str")), "", reader.Item("str")))))
                    Loop
                    reader.Close()
                End Using
            End Using
            ' Starts with the "all" text shown, so the rests filter begins unrestricted.
            cmbAmount.Text = ResMan.GetResourceString("AllMasculine", "Visi")
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport. cmbAmountList")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as FillCustomersList, with adrid as the Value and the g_pavad column as the
    ''' text.
    ''' </summary>
    Private Sub FillProducersList()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            cmbProducer.Items.Clear()
            Dim sp As String = "call prc_get_producers()"
            Using cmd As New MySqlCommand(sp, cn.Connection)
                cmd.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    Do While reader.Read()
                        cmbProducer.Items.Add(New Core.ValueText(If(IsDBNull(reader.Item("adrid")), "", reader.Item("adrid")), Core.CharsConversions.Charc_swli(If(IsDBNull(reader.Item("g_pavad")), "", reader.Item("g_pavad")))))
                    Loop
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.FillCustomersList")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Refills the catalog type check list from prc_get_guides for the given attribute, with code
    ''' as the Value and the converted description as the text. Clearing it drops every check, which
    ''' is why FromRegistry runs afterwards.
    ''' </summary>
    Private Sub FillGuides(attr As String)
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            cklbCatalogTypes.Items.Clear()
            Dim sp As String = "call prc_get_guides(@p_attr)"
            Using cmd As New MySqlCommand(sp, cn.Connection)
                cmd.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                cmd.Parameters.AddWithValue("@p_attr", attr)
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    Do While reader.Read()
                        cklbCatalogTypes.Items.Add(New Core.ValueText(If(IsDBNull(reader.Item("code")), "", reader.Item("code")), Core.CharsConversions.Charc_swli(If(IsDBNull(reader.Item("description")), "", reader.Item("description")))))
                    Loop
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.FillGuides")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Refills the warehouse check list from prc_get_warehouses, with paid as the Value and the
    ''' converted pavad column as the text. Clearing it drops every check, so restoring must follow.
    ''' </summary>
    Private Sub FillStores(attr As String)
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            cklbStores.Items.Clear()
            Dim sp As String = "call prc_get_warehouses(@p_attr)"
            Using cmd As New MySqlCommand(sp, cn.Connection)
                cmd.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                cmd.Parameters.AddWithValue("@p_attr", attr)
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    Do While reader.Read()
                        cklbStores.Items.Add(New Core.ValueText(If(IsDBNull(reader.Item("paid")), "", reader.Item("paid")), Core.CharsConversions.Charc_swli(If(IsDBNull(reader.Item("pavad")), "", reader.Item("pavad")))))
                    Loop
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.FillStores")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's checked state changes, so CheckedItems still shows the old
    ''' state here. The caption, the cached string and the all/none box are therefore updated in
    ''' delegates queued with BeginInvoke, which run after the change is applied. Shown also calls
    ''' this with Nothing arguments only to queue the same refresh.
    ''' </summary>
    Private Sub cklbCatalogTypes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles cklbCatalogTypes.ItemCheck
        Try
            BeginInvoke(New MethodInvoker(Sub()
                                              ' For example, 3 of 7 items checked gives the
                                              ' caption followed by " (3 <separator> 7)", where
                                              ' the separator is a localized resource.
                                              gbCatalogTypes.Text = ResMan.GetResourceString("gbCatalogTypes", "Katalogo tipai") & " (" & cklbCatalogTypes.CheckedItems.Count.ToString & " " & ResMan.GetResourceString("PageSeparator", "iš") & " " & cklbCatalogTypes.Items.Count.ToString & ")"
                                          End Sub))
            BeginInvoke(New MethodInvoker(Sub()
                                              sCatalogTypesChecked = GetCheckedCatalogTypesList()
                                          End Sub))
            BeginInvoke(New MethodInvoker(Sub()
                                              cbAllNoneTypesInitSet()
                                          End Sub))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_ItemCheck")
        End Try
    End Sub

    ''' <summary>
    ''' Same deferred refresh as the catalog types handler, applied to the warehouse list, its
    ''' caption and sStoresChecked.
    ''' </summary>
    Private Sub cklbStores_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles cklbStores.ItemCheck
        Try
            BeginInvoke(New MethodInvoker(Sub()
                                              gbWarehouses.Text = ResMan.GetResourceString("gbWarehouses", "Sandėliai") & " (" & cklbStores.CheckedItems.Count.ToString & " " & ResMan.GetResourceString("PageSeparator", "iš") & " " & cklbStores.Items.Count.ToString & ")"
                                          End Sub))
            BeginInvoke(New MethodInvoker(Sub()
                                              sStoresChecked = GetCheckedStoresList()
                                          End Sub))
            BeginInvoke(New MethodInvoker(Sub()
                                              cbAllNoneStoresInitSet()
                                          End Sub))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_ItemCheck")
        End Try
    End Sub

    ''' <summary>
    ''' One handler paints the captions of all four group boxes. Clearing to the control color
    ''' removes whatever was already drawn for the box, so only the caption text remains, drawn in
    ''' black at the top-left corner.
    ''' </summary>
    Private Sub gbPeriod_Paint(sender As Object, e As PaintEventArgs) Handles gbPeriod.Paint, gbCatalogTypes.Paint, gbWarehouses.Paint, gbProducts.Paint
        Try
            Dim gb = CType(sender, GroupBox)
            With e
                .Graphics.Clear(SystemColors.Control)
                .Graphics.DrawString(gb.Text, gb.Font, Brushes.Black, 0, 0)
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the all/none box to checked only when the list is non-empty and every item is checked.
    ''' The Tag is set to "n" during the change so that CheckedChanged does not push the new state
    ''' back onto every item. An empty list always shows unchecked.
    ''' </summary>
    Private Sub cbAllNoneTypesInitSet()
        Try
            cbAllNoneTypes.Tag = "n"
            With cklbCatalogTypes
                If .Items.Count = 0 Then
                    cbAllNoneTypes.Checked = False
                Else
                    cbAllNoneTypes.Checked = .CheckedItems.Count = .Items.Count
                End If
            End With
            cbAllNoneTypes.Tag = ""
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.cbAllNoneTypesInitSet")
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as cbAllNoneTypesInitSet, applied to the warehouse list and its all/none box.
    ''' </summary>
    Private Sub cbAllNoneStoresInitSet()
        Try
            cbAllNoneStores.Tag = "n"
            With cklbStores
                If .Items.Count = 0 Then
                    cbAllNoneStores.Checked = False
                Else
                    cbAllNoneStores.Checked = .CheckedItems.Count = .Items.Count
                End If
            End With
            cbAllNoneStores.Tag = ""
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport.cbAllNonestoreInitSet")
        End Try
    End Sub

    ''' <summary>
    ''' A user toggle checks or unchecks every catalog type. Each SetItemChecked raises ItemCheck,
    ''' which queues the caption and field refresh. When the change was made by
    ''' cbAllNoneTypesInitSet, the "n" Tag makes this exit before any item is touched.
    ''' </summary>
    Private Sub cbAllNoneTypes_CheckedChanged(sender As Object, e As EventArgs) Handles cbAllNoneTypes.CheckedChanged
        Try
            If TypeOf sender Is CheckBox Then
                With cklbCatalogTypes
                    Dim cb As CheckBox = CType(sender, CheckBox)
                    If cb.Tag = "n" Then Exit Sub
                    For ii As Integer = 0 To .Items.Count - 1
                        If cb.Checked Then
                            .SetItemChecked(ii, True)
                        Else
                            .SetItemChecked(ii, False)
                        End If
                    Next
                End With
            End If
            ' The field is recomputed at once so it is current even before the queued ItemCheck
            ' refreshes run.
            sCatalogTypesChecked = GetCheckedCatalogTypesList()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Same all/none behavior as cbAllNoneTypes_CheckedChanged, applied to the warehouses.
    ''' </summary>
    Private Sub cbAllNoneStores_CheckedChanged(sender As Object, e As EventArgs) Handles cbAllNoneStores.CheckedChanged
        Try
            If TypeOf sender Is CheckBox Then
                With cklbStores
                    Dim cb As CheckBox = CType(sender, CheckBox)
                    If cb.Tag = "n" Then Exit Sub
                    For ii As Integer = 0 To .Items.Count - 1
                        If cb.Checked Then
                            .SetItemChecked(ii, True)
                        Else
                            .SetItemChecked(ii, False)
                        End If
                    Next
                End With
            End If
            sStoresChecked = GetCheckedStoresList()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Delete and Backspace turn autocompletion off for the next text change, and any other key
    ''' turns it back on. This lets the user shorten text without having it refilled.
    ''' </summary>
    Private Sub cbWarehouse_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbProducer.KeyDown, cmbCustomer.KeyDown, cmbAmount.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Delete
                    match = False
                    Exit Select
                Case Keys.Back
                    match = False
                    Exit Select
                Case Else
                    match = True
                    Exit Select
            End Select
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_KeyDown")
        End Try
    End Sub

    ''' <summary>
    ''' Autocompletes the three filter combo boxes. The first item whose text starts with the typed
    ''' text, ignoring case, replaces the text. SendKeys then moves the caret back over the added
    ''' characters and Shift+End selects them, so further typing overwrites the suggestion. For
    ''' example, typing "ab" (start 2) against "Abcde" sends three Left presses, and "cde" ends up
    ''' selected.
    ''' </summary>
    Private Sub cbWarehouse_TextChanged(sender As Object, e As EventArgs) Handles cmbProducer.TextChanged, cmbCustomer.TextChanged, cmbAmount.TextChanged
        Try
            If match Then
                If TypeOf sender Is ComboBox Then
                    Dim cb As ComboBox = CType(sender, ComboBox)
                    If Trim(cb.Text) = "" Then Exit Sub
                    Dim start As Short = Len(cb.Text)
                    For Each itm As Core.ValueText In cb.Items
                        If itm.ToString.ToUpper.StartsWith(cb.Text.ToUpper) Then
                            cb.Text = itm.Text
                            cb.Focus()
                            SendKeys.Send("{left " & Len(cb.Text) - start & "}+{End}")
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Both filter options share this handler. Fragment matching cannot be combined with an exact
    ''' full match, so the exact-match box is unchecked and disabled. It is enabled again when the
    ''' from-start option is chosen.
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
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The clearing is scoped to the controls on the filter panel, SplitContainerHorizontal.Panel1.
    ''' </summary>
    Private Sub laClearFilterCriteria_Click(sender As Object, e As EventArgs) Handles laClearFilterCriteria.Click
        Try
            Info.WinApp.ClearFilter(SplitContainerHorizontal.Panel1)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking one of these labels hands that label and the filter panel to
    ''' Info.WinApp.ClearOnLabelClick.
    ''' </summary>
    Private Sub laCustomer_Click(sender As Object, e As EventArgs) Handles laCustomer.Click, laAmount.Click, laProducer.Click, laProductName.Click, laOrderNo.Click, laProductCode.Click
        Try
            If TypeOf sender Is Label Then
                Info.WinApp.ClearOnLabelClick(SplitContainerHorizontal.Panel1, CType(sender, Label))
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the full text as a tooltip only when it does not fit in the control. For text boxes,
    ''' the on-screen positions of the first and last characters are compared with the control's
    ''' width. For combo boxes, the text is measured with a Graphics taken from the form's handle.
    ''' Line breaks are removed before measuring, and the tooltip is cleared first, so the
    ''' text-versus-tooltip check passes for any non-empty text.
    ''' </summary>
    Private Sub cmbAmount_MouseEnter(sender As Object, e As EventArgs) Handles cmbProducer.MouseEnter, cmbCustomer.MouseEnter, cmbAmount.MouseEnter, tbProductCode.MouseEnter, tbProductName.MouseEnter, tbDocNo.MouseEnter
        Try
            If TypeOf sender Is TextBoxBase Then
                tt.Hide(CType(sender, TextBoxBase))
                tt.SetToolTip(CType(sender, TextBoxBase), String.Empty)
                With CType(sender, TextBoxBase)
                    If .Text <> tt.GetToolTip(CType(sender, TextBoxBase)) Then
                        Dim pos1, pos2 As Point
                        pos1 = .GetPositionFromCharIndex(0)
                        pos2 = .GetPositionFromCharIndex(.Text.Replace(ControlChars.CrLf, "").Replace(vbCr, "").Length - 1)
                        If pos1.X > .Width OrElse pos2.X > .Width Then
                            tt.SetToolTip(CType(sender, TextBoxBase), .Text)
                            tt.Show(.Text, CType(sender, TextBoxBase))
                        End If
                    End If
                End With
            ElseIf TypeOf sender Is ComboBox Then
                If g IsNot Nothing Then g.Dispose()
                g = Graphics.FromHwnd(Handle)
                tt.SetToolTip(CType(sender, ComboBox), String.Empty)
                tt.Hide(CType(sender, ComboBox))
                With CType(sender, ComboBox)
                    If .Text <> tt.GetToolTip(CType(sender, ComboBox)) Then
                        If g.MeasureString(.Text.Replace(ControlChars.CrLf, "").Replace(vbCr, ""), .Font).Width > .Size.Width Then
                            tt.SetToolTip(CType(sender, ComboBox), .Text)
                            tt.Show(.Text, CType(sender, ComboBox))
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_MouseEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Hides and clears the shared tooltip, so a stale tooltip does not follow the pointer to
    ''' another control.
    ''' </summary>
    Private Sub cmbAmount_MouseLeave(sender As Object, e As EventArgs) Handles cmbProducer.MouseLeave, cmbCustomer.MouseLeave, cmbAmount.MouseLeave, tbProductCode.MouseLeave, tbProductName.MouseLeave, tbDocNo.MouseLeave
        Try
            With tt
                If TypeOf sender Is TextBoxBase Then
                    .Hide(CType(sender, TextBoxBase))
                    .SetToolTip(CType(sender, TextBoxBase), String.Empty)
                ElseIf TypeOf sender Is ComboBox Then
                    .Hide(CType(sender, ComboBox))
                    .SetToolTip(CType(sender, ComboBox), String.Empty)
                End If
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmResidualsMovementsReport." & sender.name & "_MouseLeave")
        End Try
    End Sub

#End Region

End Class
