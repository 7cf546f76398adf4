' Builds an Intrastat arrivals report from the prc_intrastat_import stored procedure and shows it
' in UcDGV1. Load localizes the UI, sets the default date range and prepares the catalog tree.
' Shown then fills the catalog-type and country check lists, the warehouse list and the contractor
' list, restores the saved choices from the registry, and, depending on per-employee parameters,
' checks all tree nodes and runs the report at once. The checked lists are also kept as dot-joined
' strings, which the ItemCheck and all/none handlers refresh and which Preview sends as list
' parameters. On closing, the same choices are written back under "FormName.ControlName" registry
' keys.
Imports MySql.Data.MySqlClient
Imports JalbeRa.Core
Imports JalbeRa.MySQL
Imports JalbeRa.Region
Imports JalbeRa.Info
Imports System.ComponentModel

Imports RenraRel.ucPanelTreeView
Imports GarveDex

Partial Public Class frmIntrastatArrivals
#Region "Variables and Declarations"
    Private sCatalogTypesChecked As String   'checked types list of catalog
    Private sCountriesChecked As String 'checked countries list
    ''' <summary>
    ''' Set by KeyDown on the two combos: False after Delete or Backspace, True after any other key.
    ''' TextChanged autocompletes only while it is True, so erasing characters does not complete the
    ''' text again straight away.
    ''' </summary>
    Private match As Boolean   'krito simboliai rusiuojant pagal pirma rasoma raide (combobox)
    ''' <summary>
    ''' One tooltip shared by the text boxes and combos. MouseEnter shows it only when the control's
    ''' text is too wide to fit, and MouseLeave hides it and clears it.
    ''' </summary>
    Private tt As New ToolTip   'tooltip for dgv include table with texboxboxes content etc.
    ''' <summary>
    ''' Used only to measure combo text in MouseEnter. The previous instance is disposed before a
    ''' new one is taken from the form's handle.
    ''' </summary>
    Private g As Graphics
#End Region

#Region "Events"
    'Paint Functions
    Private Sub SplitContainerHorizontal_Panel1_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainerHorizontal.Panel1.Paint

    End Sub

#End Region

#Region "Form Operations"
    ''' <summary>
    ''' Runs before the form is visible and sets up only things that need no list data. Captions
    ''' come first, then the date range, then the tree, whose items are filled later in Shown by
    ''' FillTreeView.
    ''' </summary>
    Private Sub frmIntrastatArrivals_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            SetUI()
            SetIntervalsOfDates()

            With Me.ucTreeViewCatalog
                ' Passes the form name, the caption, the main connection, the root-id procedure
                ' call and the tree procedure name, along with the culture and resource settings,
                ' to the tree control.
                .Initialize(Name, ResMan.GetResourceString("gbCatalog", "Katalogas"),
                            cnMain, True, "call prc_get_tree_root_id_sel('pg_seima', 'kodas', 'pgs_id', 'root')",
                            "prod_prc_lines_tree", ResMan.Culture, strResourcesPath, "resource")
                .TreeLoadMessage()
            End With
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.Load")
        End Try
    End Sub
    ''' <summary>
    ''' The order of steps matters. The all/none boxes are synced while the lists are still empty,
    ''' so they start unchecked. The lists must be filled before FromRegistry can match saved codes
    ''' against their items. The DoEvents below then runs the work queued with BeginInvoke before
    ''' the tree and combos are filled.
    ''' </summary>
    Private Sub frmIntrastatArrivals_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim sValue As String
        Try
            Application.DoEvents()

            Me.cbAllNoneTypesInitSet()
            Me.cbAllNoneCountriesInitSet()

            ' With no real event, these calls only queue the header-count update, the list-string
            ' refresh and the all/none sync through BeginInvoke. Those delegates run at the
            ' DoEvents below, after filling and restoring. With 3 of 10 items checked, the header
            ' ends with "(3 <separator> 10)".
            cklbCatalogTypes_ItemCheck(Nothing, Nothing)
            cklbCountries_ItemCheck(Nothing, Nothing)

            ' "PT" and "1" are passed through unchanged as the procedure arguments. Both lists
            ' must exist before FromRegistry runs, because it checks items by their Value.
            Me.FillGuides("PT")
            Me.FillCountries("1")

            FromRegistry()

            Application.DoEvents()

            Me.ucTreeViewCatalog.FillTreeView()
            Me.FillWarehousesList()
            Me.FillContractorsList("1")

            ' Per-employee parameter; only a value that is exactly "1" after trimming checks every
            ' catalog node. Any other value, including an empty one, leaves the tree as it was
            ' restored.
            sValue = Global.JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbCheckAllCatalogTreeNodesOnFormsLoad",
                        ConnInfo.GetConnEmplDaridFromWinReg(), "")
            If Trim(sValue) = "1" Then Me.ucTreeViewCatalog.CheckAllTreeNodes()

            sValue = Global.JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbFillIntrastatReportsOnFormsLoad",
                            ConnInfo.GetConnEmplDaridFromWinReg(), "")
            ' Runs the report as though Preview had been clicked, using the filters restored
            ' above.
            If Trim(sValue) = "1" Then btnPreview_Click(sender, e)

        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.Shown")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the tree's state and then the form's own filter choices, so the next Load and Shown
    ''' can restore them.
    ''' </summary>
    Private Sub frmIntrastatArrivals_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.ucTreeViewCatalog.ToRegistry()
            ToRegistry()
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.FormClosing")
        End Try
    End Sub
    ''' <summary>
    ''' Calls the base SetUI first, then sets each caption from the resource manager. The second
    ''' argument of each lookup is the built-in text used when no resource is found.
    ''' </summary>
    Protected Overrides Sub SetUI()
        Try
            'language
            MyBase.SetUI()
            With ResMan

                Me.Text = .GetResourceString("tsmiIntrastatArrivals", "Intrastato įvežimo ataskaita")

                Me.gbPeriod.Text = .GetResourceString("gbPeriod", "Laikotarpis")
                Me.laDateFrom.Text = .GetResourceString("laDateFrom", "Data nuo")
                Me.laDateTo.Text = .GetResourceString("laDateTo", "iki")
                Me.rbOperationDate.Text = .GetResourceString("rbOperationDate", "Operacijos data")
                Me.rbDocumentDate.Text = .GetResourceString("rbDocumentDate", "Dokumento data")
                Me.gbCatalogTypes.Text = .GetResourceString("gbCatalogTypes", "Katalogo tipai")
                Me.laCatalogTypes.Text = .GetResourceString("laCatalogTypes", "Tipai")
                Me.gbCountries.Text = .GetResourceString("gbCountriesEU", "ES šalys")
                Me.laCountries.Text = .GetResourceString("laCountries", "Šalys")
                Me.gbDocuments.Text = .GetResourceString("gbDocuments", "Dokumentai")
                Me.cbPostingDocuments.Text = .GetResourceString("cbPostingDocuments", "pajamavimo")
                Me.cbBuyersReturnsDocuments.Text = .GetResourceString("cbBuyersReturnsDocuments", "grąžinimų iš pirkėjų")
                Me.laWarehouse.Text = .GetResourceString("laWarehouse", "Sandėlis")
                Me.laCompanyCode.Text = .GetResourceString("laCompanyCode", "Įmonės kodas")
                Me.btnPreview.Text = .GetResourceString("Preview", "Peržiūra")

                Me.laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")

                Me.laContractor.Text = .GetResourceString("laContractor", "Kontrahentas")
                Me.laDocNo.Text = .GetResourceString("laDocNo", "Dok. Nr.")

            End With

            With Me.UcDGV1
                ' An empty hint is set before the grid is given its button texts and column types.
                .DataGridViewHint = ""

                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")

                ' The list has 24 entries: a leading "starts at 1" text that is not a type name,
                ' followed by 23 type names in column order. The mixed "string"/"String" spelling
                ' is kept exactly as it is.
                .data_types = (New String() _
                 {
                     "starts at 1", "string", "string", "string", "string", "string", "String", "String", "String", "String", "String",
                    "decimal", "decimal", "String", "String", "String", "String", "String", "decimal", "String", "decimal", "decimal",
                    "decimal", "string"
                 }).ToList

            End With
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.SetUI")
        End Try
    End Sub
    ''' <summary>
    ''' The registry holds "1" or "0" for each switch. A value that was never saved comes back as ""
    ''' and, for the operation-date option and both document boxes, counts as checked. A first run
    ''' therefore filters by operation date with both document kinds included.
    ''' </summary>
    Private Sub FromRegistry()
        Try
            Me.rbOperationDate.Checked = (Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.rbOperationDate.Name, "") = "1") Or (Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.rbOperationDate.Name, "") = "")
            ' Document date is checked only when "1" was saved, so with no saved value the
            ' operation-date option wins.
            Me.rbDocumentDate.Checked = (Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.rbDocumentDate.Name, "") = "1")

            Me.SetCheckedCatalogTypesList()
            Me.SetCheckedCountriesList()

            ' Saved "0" leaves the box unchecked; a missing value (empty string) checks it, the
            ' same as "1".
            Me.cbPostingDocuments.Checked = (Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.cbPostingDocuments.Name, "") = "1") Or (Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.cbPostingDocuments.Name, "") = "")
            Me.cbBuyersReturnsDocuments.Checked = (Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.cbBuyersReturnsDocuments.Name, "") = "1") Or (Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.cbBuyersReturnsDocuments.Name, "") = "")

            Dim sValue As String = Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.SplitContainerVertical.Name & ".SplitterDistance", "")
            ' Restored only when something was saved. A non-numeric value makes CType throw, and
            ' the catch then skips the company-code restore below.
            If Trim(sValue) <> "" Then Me.SplitContainerVertical.SplitterDistance = CType(sValue, Integer)

            ' An empty saved code falls back to the main company code from the connection settings
            ' in the registry.
            Dim Value As String = Trim(Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.tbCompanyCode.Name, ""))
            Me.tbCompanyCode.Text = If(Value = "", Global.JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg(), Value)
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.FromRegistry")
        End Try
    End Sub
    ''' <summary>
    ''' Splits the saved string on "." and checks every item whose trimmed Value equals a piece.
    ''' Items that are not listed are left as they are, not unchecked. An empty saved string yields
    ''' one empty piece, which matches only an item whose Value is empty.
    ''' </summary>
    Private Sub SetCheckedCatalogTypesList()
        Try
            sCatalogTypesChecked = Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cklbCatalogTypes.Name, "")
            Dim cars As String() = sCatalogTypesChecked.Split("."c)
            For Each car In cars
                For j = 0 To cklbCatalogTypes.Items.Count - 1
                    If Trim(car) = Trim(CType(cklbCatalogTypes.Items(j), ValueText).Value.ToString) Then
                        Me.cklbCatalogTypes.SetItemChecked(j, True)
                    End If
                Next
            Next
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.SetCheckedCatalogTypesList")
        End Try
    End Sub

    ''' <summary>
    ''' With nothing saved, every country is checked whose "unions" field in table salis is "eu"
    ''' (ignoring case), except "lt". Otherwise the saved codes are matched to item Values ignoring
    ''' case and spaces. Unmatched items keep their current state.
    ''' </summary>
    Private Sub SetCheckedCountriesList()
        ' A separate connection used only for the default lookups, one query per list item;
        ' Finally closes it whichever branch ran.
        Dim con As New Connection(True, "", "", "", "", "")
        Try
            sCountriesChecked = Global.JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & Me.cklbCountries.Name, "")
            Dim cars As String() = sCountriesChecked.Split("."c)
            If Trim(sCountriesChecked) = "" Then
                For j = 0 To Me.cklbCountries.Items.Count - 1
                    ' Each item's code, lowercased and trimmed, is the record id looked up in
                    ' salis.sal_kodas. An item is checked only if the lookup returns "eu" and the
                    ' code itself is not "lt".
                    If (LCase(Trim(DB.FieldValueFromTableRecordById("salis", "unions", "sal_kodas", LCase(Trim(CType(Me.cklbCountries.Items(j), ValueText3).Value.ToString)), con.Connection, ""))) = "eu") And
                        (LCase(Trim(CType(Me.cklbCountries.Items(j), ValueText3).Value.ToString)) <> "lt") Then
                        ' defaultinis funkcijos užpildymas šalimis
                        Me.cklbCountries.SetItemChecked(j, True)
                    End If
                Next
            Else
                For Each car In cars
                    For j = 0 To Me.cklbCountries.Items.Count - 1
                        If LCase(Trim(car)) = LCase(Trim(CType(Me.cklbCountries.Items(j), ValueText3).Value.ToString)) Then
                            Me.cklbCountries.SetItemChecked(j, True)
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.SetCheckedCountriesList")
        Finally
            con.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of FromRegistry, using the same keys. Switches are stored as explicit "1" or "0", so
    ''' a deliberate "0" stays distinct from the empty value that means "never saved".
    ''' </summary>
    Private Sub ToRegistry()
        Try
            Global.JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & Me.rbOperationDate.Name, If(Me.rbOperationDate.Checked, "1", "0"))
            Global.JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & Me.rbDocumentDate.Name, If(Me.rbDocumentDate.Checked, "1", "0"))

            ' Reads the lists' current check state rather than the cached strings, so what is
            ' saved matches what the user sees on closing.
            Global.JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cklbCatalogTypes.Name, Me.GetCheckedCatalogTypesList())
            Global.JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cklbCountries.Name, Me.GetCheckedCountriesList())

            Global.JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & Me.cbPostingDocuments.Name, If(Me.cbPostingDocuments.Checked, "1", "0"))
            Global.JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & Me.cbBuyersReturnsDocuments.Name, If(Me.cbBuyersReturnsDocuments.Checked, "1", "0"))

            Global.JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & Me.SplitContainerVertical.Name & ".SplitterDistance", Me.SplitContainerVertical.SplitterDistance.ToString)

            Global.JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & Me.tbCompanyCode.Name, Trim(Me.tbCompanyCode.Text))
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.ToRegistry")
        End Try
    End Sub
    ''' <summary>
    ''' Joins the Values of the checked items with "." in list order; values A, B, C give "A.B.C". A
    ''' separator is added only once the result is non-blank after trimming, so an empty first Value
    ''' adds no leading dot. With nothing checked the result is "".
    ''' </summary>
    Private Function GetCheckedCatalogTypesList() As String
        GetCheckedCatalogTypesList = ""
        Try
            For Each code As JalbeRa.Core.ValueText In Me.cklbCatalogTypes.CheckedItems
                GetCheckedCatalogTypesList &= If(Trim(GetCheckedCatalogTypesList) <> "", ".", "") & code.Value.ToString
            Next
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.GetCheckedCatalogTypesList")
        End Try
    End Function

    Private Function GetCheckedCountriesList() As String
        GetCheckedCountriesList = ""
        Try
            ' Each item here is cast to ValueText3, the type FillCountries adds.
            For Each code As JalbeRa.Core.ValueText3 In Me.cklbCountries.CheckedItems
                GetCheckedCountriesList &= If(Trim(GetCheckedCountriesList) <> "", ".", "") & code.Value.ToString
            Next
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.GetCheckedCountriesList")
        End Try
    End Function
    ''' <summary>
    ''' DoEvents lets the wait cursor appear before the query blocks the UI thread. Finally restores
    ''' the default cursor in every case, so the extra reset in the catch only does it earlier.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Me.FillIntrastatArrivalsReport()
            Me.UcDGV1.SetFilterConditionInfo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ExceptionMessage(ex.Message, "frmIntrastatArrivals.btnPreview_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Exits without a message when the procedure is not in the database. Otherwise it builds a
    ''' command with 15 named parameters taken from the filter controls and employee parameters, and
    ''' gives the connection and command to UcDGV1.Initialize, which shows the result in the upper
    ''' panel of the horizontal splitter.
    ''' </summary>
    Private Sub FillIntrastatArrivalsReport()

        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            If Not DB.ExistStoredProcedure("prc_intrastat_import", conn.Connection) Then Exit Sub

            Dim strSQL As String = "call prc_intrastat_import(@p_sign, @p_date_from, @p_date_to, @p_warehouse_id, " &
                            "@p_group_id_list, @p_countries_codes_list, @p_receive, @p_return, @p_product_type_list, " &
                            "@p_company_code, @p_delim, @p_adrid, @p_doc_no, @p_round, @p_pajam)"

            Using conn.Connection
                Using command As New MySqlCommand
                    With command
                        .Connection = conn.Connection
                        .CommandText = strSQL
                        .CommandTimeout = ConnInfo.GetMySQLDataTimeout()

                        ' "0" selects filtering by operation date and "1" by document date. Only
                        ' rbOperationDate is read, so any state other than operation date sends
                        ' "1".
                        .Parameters.AddWithValue("@p_sign", If(Me.rbOperationDate.Checked, "0", "1"))
                        ' Both dates are sent as yyyy/MM/dd text, not as date values.
                        .Parameters.AddWithValue("@p_date_from", Me.dtpDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_date_to", Me.dtpDateTo.Value.ToString("yyyy/MM/dd"))
                        ' "-1" is sent when the combo is blank or nothing in it is selected. Typed
                        ' text that matches no item therefore filters on no warehouse instead of
                        ' failing.
                        .Parameters.AddWithValue("@p_warehouse_id", If(Trim(Me.cmbWarehouse.Text) <> "" And Me.cmbWarehouse.SelectedIndex >= 0,
                                            Trim(CType(Me.cmbWarehouse.Items(Me.cmbWarehouse.SelectedIndex), ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_group_id_list", Me.ucTreeViewCatalog.GetCheckedTreeList())
                        ' The cached strings are sent, not the lists themselves. They are current
                        ' only once the BeginInvoke delegates queued by ItemCheck have run.
                        .Parameters.AddWithValue("@p_countries_codes_list", Trim(sCountriesChecked))
                        .Parameters.AddWithValue("@p_receive", If(Me.cbPostingDocuments.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_return", If(Me.cbBuyersReturnsDocuments.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_product_type_list", Trim(sCatalogTypesChecked))
                        .Parameters.AddWithValue("@p_company_code", Trim(Me.tbCompanyCode.Text))
                        ' Matches the "." separator used by GetChecked... and by the registry
                        ' strings, so the procedure can split both lists.
                        .Parameters.AddWithValue("@p_delim", ".")
                        .Parameters.AddWithValue("@p_adrid", If(Trim(Me.cmbContractor.Text) <> "" And Me.cmbContractor.SelectedIndex >= 0,
                                            Trim(CType(Me.cmbContractor.Items(Me.cmbContractor.SelectedIndex), ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_doc_no", Trim(Me.tbDocNo.Text))
                        ' Rounding and country-of-origin settings are read from per-employee
                        ' parameters and passed on as raw text; an empty value is passed when none
                        ' is set.
                        .Parameters.AddWithValue("@p_round", Global.JalbeRa.MySQL.VelroroParameter.GetParameter(Me.cnMain.Connection, "cbRoundAmountsToWholeNumber",
                                        Global.JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), ""))
                        .Parameters.AddWithValue("@p_pajam", Global.JalbeRa.MySQL.VelroroParameter.GetParameter(Me.cnMain.Connection,
                                        "cbCountryOfOriginLocation", Global.JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), ""))
                        Dim sCommand As String = DB.CommandAsStringApho(command)
                        With Me.UcDGV1
                            .Initialize(conn, command, "prc_intrastat_import", "0", 9, Me.ResMan.Culture,
                                  Me.strResourcesPath, Me.Text, Me.SplitContainerHorizontal.Panel1, "resource",
                                  DataGridViewSelectionMode.FullRowSelect)
                            ' Takes characters 1–4 (the year) and 6–7 (the month) of the
                            ' yyyy/MM/dd text of date-from, giving yyyyMM. Only the start date
                            ' counts, so a range that spans two months reports the first one.
                            .ReportingPeriod = Mid(Me.dtpDateFrom.Value.ToString("yyyy/MM/dd"), 1, 4) & Mid(Me.dtpDateFrom.Value.ToString("yyyy/MM/dd"), 6, 2)
                            .FlowCode = "A"
                            ' Builds the subtitle as "company name; company code; company
                            ' address", read from the main-company registry values.
                            .ReportSubtitle = Global.JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg() & "; " &
                                     Global.JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg() & "; " &
                                     Global.JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg()
                        End With
                    End With
                End Using
            End Using
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.FillIntrastatArrivalsReport")
        Finally
            conn.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' A per-employee parameter gives how many days back date-from starts; an empty value or "NULL"
    ''' means 30. Date-to is always now. A non-numeric value throws during conversion, and the catch
    ''' then leaves date-to unchanged.
    ''' </summary>
    Private Sub SetIntervalsOfDates()
        Try
            Dim sValue As String = Global.JalbeRa.MySQL.VelroroParameter.GetParameter(Me.cnMain.Connection, "nudIntrastatArrivalsIntervalDates",
                                    Global.JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), "")
            If Trim(sValue) = "" Or Trim(sValue) = "NULL" Then
                Me.dtpDateFrom.Value = Global.JalbeRa.Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                ' The text is parsed as Double, negated and converted with CInt, which rounds half
                ' to even. "45" gives -45, so date-from falls 45 days before today.
                Me.dtpDateFrom.Value = Global.JalbeRa.Core.DateFunctions.DateByDaysFromNow(CInt(CType(sValue, Double) * (-1)))
            End If
            Me.dtpDateTo.Value = DateTime.Now
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.SetIntervalsOfDates")
        End Try
    End Sub
    ''' <summary>
    ''' Clears the catalog-type list and adds one ValueText per row: code as Value, converted
    ''' description as Text. A DBNull in either column becomes "". Items that were checked before
    ''' are lost, so FromRegistry must run after this.
    ''' </summary>
    Private Sub FillGuides(ByVal attr As String)
        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            Me.cklbCatalogTypes.Items.Clear()

            Dim strSQL As String = "call prc_get_guides(@p_attr)"
            Using comm As New MySqlCommand(strSQL, conn.Connection)
                comm.CommandTimeout = Global.JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                comm.Parameters.AddWithValue("@p_attr", attr)
                Using reader As MySqlDataReader = comm.ExecuteReader()
                    While reader.Read()
                        Me.cklbCatalogTypes.Items.Add(New Global.JalbeRa.Core.ValueText(
                               If(IsDBNull(reader.Item("code")), "", reader.Item("code")),
                               Global.JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(reader.Item("description")),
                                                            "", reader.Item("description")))))
                    End While
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.FillGuides")
        Finally
            conn.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Clears the country list and adds one ValueText3 per row holding code, union and converted
    ''' name, with DBNull turned into "". The eu argument goes to the procedure unchanged.
    ''' </summary>
    Private Sub FillCountries(ByVal eu As String)
        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            Me.cklbCountries.Items.Clear()

            Dim strSQL As String = "call prc_get_countries(@p_eu)"
            Using comm As New MySqlCommand(strSQL, conn.Connection)
                comm.CommandTimeout = Global.JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                comm.Parameters.AddWithValue("@p_eu", eu)
                Using reader As MySqlDataReader = comm.ExecuteReader()
                    While reader.Read()
                        Me.cklbCountries.Items.Add(New Global.JalbeRa.Core.ValueText3(
                               If(IsDBNull(reader.Item("sal_kodas")), "", reader.Item("sal_kodas")),
                               If(IsDBNull(reader.Item("sal_sajunga")), "", reader.Item("sal_sajunga")),
                               Global.JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(reader.Item("sal_pavad")),
                                                            "", reader.Item("sal_pavad")))))
                    End While
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.FillCountries")
        Finally
            conn.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the warehouse combo with paid as Value and converted pavad as Text. The -1 argument is
    ''' written directly into the call, not bound as a parameter.
    ''' </summary>
    Private Sub FillWarehousesList()
        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            Me.cmbWarehouse.Items.Clear()

            Dim strSQL As String = "call prc_get_warehouses(-1)"
            Using comm As New MySqlCommand(strSQL, conn.Connection)
                comm.CommandTimeout = Global.JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                Using reader As MySqlDataReader = comm.ExecuteReader()
                    While reader.Read()
                        Me.cmbWarehouse.Items.Add(New Global.JalbeRa.Core.ValueText(
                               If(IsDBNull(reader.Item("paid")), "", reader.Item("paid")),
                               Global.JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(reader.Item("pavad")), "", reader.Item("pavad")))))
                    End While
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.FillWarehousesList")
        Finally
            conn.Connection.Close()
        End Try
    End Sub
    Private Sub FillContractorsList(ByVal eu As String)
        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            cmbContractor.Items.Clear()

            Dim strSQL As String = "call prc_get_contractors(@p_eu)"
            Using comm As New MySqlCommand(strSQL, conn.Connection)
                comm.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                comm.Parameters.AddWithValue("@p_eu", eu)
                Using reader As MySqlDataReader = comm.ExecuteReader()
                    While reader.Read()
                        Me.cmbContractor.Items.Add(New ValueText(
                               If(IsDBNull(reader.Item("adrid")), "", reader.Item("adrid")),
                               Charc_swli(If(IsDBNull(reader.Item("adrorg")), "", reader.Item("adrorg")))))
                    End While
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.FillContractorsList")
        Finally
            conn.Connection.Close()
        End Try
    End Sub
#End Region

#Region "Combo box Functions"
    ''' <summary>
    ''' Shared by both combos. It runs before TextChanged for the same keystroke, so match already
    ''' reflects the key that changed the text.
    ''' </summary>
    Private Sub cbWarehouse_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbWarehouse.KeyDown, cmbContractor.KeyDown

        Try
            Select Case e.KeyCode
                Case Keys.Delete
                    match = False
                Case Keys.Back   'backspase
                    match = False
                Case Else
                    match = True
            End Select
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_KeyDown")
        End Try
    End Sub
    ''' <summary>
    ''' Autocomplete for both combos. The first item whose ToString starts with the typed text,
    ''' ignoring case, replaces that text, and SendKeys then selects the part that was added. Typing
    ''' "Ab" with an item "Abcdef" sends "{left 4}+{End}", which leaves "cdef" selected so the next
    ''' key overwrites it.
    ''' </summary>
    Private Sub cbWarehouse_TextChanged(sender As Object, e As System.EventArgs) Handles cmbWarehouse.TextChanged, cmbContractor.TextChanged
        Dim hasilLen As Short
        Dim cmb As ComboBox
        Try
            If match Then
                If TypeOf sender Is ComboBox Then
                    cmb = CType(sender, ComboBox)
                    ' Blank text would match every item, so completion is skipped.
                    If Trim(cmb.Text) = "" Then Exit Sub
                    hasilLen = Len(cmb.Text)
                    With cmb
                        For Each vt As ValueText In cmb.Items
                            If vt.ToString.ToUpper.StartsWith(.Text.ToUpper) Then
                                .Text = vt.Text
                                .Focus()
                                System.Windows.Forms.SendKeys.Send("{left " & Len(.Text) - hasilLen & "}+{End}")
                                Exit For
                            End If
                        Next
                    End With
                    cmb = Nothing
                End If
            End If
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_TextChanged")
        End Try
    End Sub
#End Region

#Region "Clear Filter Functions"
    ''' <summary>
    ''' Passes the filter panel to ClearFilter, which resets the criteria inside it.
    ''' </summary>
    Private Sub laClearFilterCriteria_Click(sender As Object, e As EventArgs) Handles laClearFilterCriteria.Click
        Try
            ClearFilter(SplitContainerHorizontal.Panel1)
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Tag "n" stops the CheckedChanged handler from running while Checked is set here. Without it,
    ''' syncing the box would check or uncheck the whole list. An empty list leaves the box
    ''' unchecked; otherwise it is checked only when every item is checked.
    ''' </summary>
    Private Sub cbAllNoneTypesInitSet()
        Try
            With Me.cbAllNoneTypes
                .Tag = "n"
                With Me.cklbCatalogTypes
                    If .Items.Count = 0 Then
                        cbAllNoneTypes.Checked = False
                    Else
                        cbAllNoneTypes.Checked = .CheckedItems.Count = .Items.Count
                    End If
                End With
                .Tag = ""
            End With
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.cbAllNoneTypesInitSet")
        End Try
    End Sub
    ''' <summary>
    ''' Same guard and rule as cbAllNoneTypesInitSet, applied to the country list and its all/none
    ''' box.
    ''' </summary>
    Private Sub cbAllNoneCountriesInitSet()
        Try
            With Me.cbAllNoneCountries
                .Tag = "n"
                With Me.cklbCountries
                    If .Items.Count = 0 Then
                        cbAllNoneCountries.Checked = False
                    Else
                        cbAllNoneCountries.Checked = .CheckedItems.Count = .Items.Count
                    End If
                End With
                .Tag = ""
            End With
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals.cbAllNoneCountriesInitSet")
        End Try
    End Sub

    ''' <summary>
    ''' A user toggle checks or unchecks every type. Each SetItemChecked raises ItemCheck, which
    ''' queues header and all/none updates. The Tag "n" exit skips this whole body, including the
    ''' string refresh at the end.
    ''' </summary>
    Private Sub cbAllNoneTypes_CheckedChanged(sender As Object, e As EventArgs) Handles cbAllNoneTypes.CheckedChanged
        Try
            If TypeOf sender Is CheckBox Then
                With Me.cklbCatalogTypes
                    With CType(sender, CheckBox)
                        If .Tag = "n" Then Exit Sub
                        For j = 0 To Me.cklbCatalogTypes.Items.Count - 1
                            If .Checked Then
                                Me.cklbCatalogTypes.SetItemChecked(j, True)
                            Else
                                Me.cklbCatalogTypes.SetItemChecked(j, False)
                            End If
                        Next
                    End With
                End With
            End If
            ' Every SetItemChecked call has finished by now, so reading the checked items directly
            ' gives the new state without deferring.
            sCatalogTypesChecked = GetCheckedCatalogTypesList()
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_CheckedChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Country version of cbAllNoneTypes_CheckedChanged: toggles every country, then rebuilds
    ''' sCountriesChecked from the finished state.
    ''' </summary>
    Private Sub cbAllNoneCountries_CheckedChanged(sender As Object, e As EventArgs) Handles cbAllNoneCountries.CheckedChanged
        Try
            If TypeOf sender Is CheckBox Then
                With Me.cklbCountries
                    With CType(sender, CheckBox)
                        If .Tag = "n" Then Exit Sub
                        For j = 0 To Me.cklbCountries.Items.Count - 1
                            If .Checked Then
                                Me.cklbCountries.SetItemChecked(j, True)
                            Else
                                Me.cklbCountries.SetItemChecked(j, False)
                            End If
                        Next
                    End With
                End With
            End If
            sCountriesChecked = GetCheckedCountriesList()
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_CheckedChanged")
        End Try
    End Sub

#End Region

#Region "TextBoxes Mouse Enter Leave"
    ''' <summary>
    ''' Shows the full text as a tooltip only when it overflows the control. Text boxes compare the
    ''' pixel positions of the first and last characters with the width. Combos measure the text
    ''' with g and compare it with the combo width.
    ''' </summary>
    Private Sub tbDocNo_MouseEnter(sender As Object, e As EventArgs) Handles tbDocNo.MouseEnter, tbCompanyCode.MouseEnter, cmbContractor.MouseEnter, cmbWarehouse.MouseEnter
        Dim cmb As ComboBox

        Try
            If TypeOf sender Is TextBoxBase Then
                tt.Hide(CType(sender, TextBoxBase))
                tt.SetToolTip(CType(sender, TextBoxBase), String.Empty)
                With CType(sender, TextBoxBase)
                    ' The tooltip was just set to empty, so this exit happens only when the text
                    ' itself is empty. That avoids asking for the position of index -1 below.
                    If .Text = tt.GetToolTip(CType(sender, TextBoxBase)) Then Exit Sub

                    Dim topLeft As Point = .GetPositionFromCharIndex(0)
                    ' CR and LF are removed before counting, so the last index points at a visible
                    ' character.
                    Dim botRight As Point = .GetPositionFromCharIndex(.Text.Replace(vbCrLf, "").Replace(vbCr, "").Length - 1)
                    If topLeft.X > .Width OrElse botRight.X > .Width Then
                        tt.SetToolTip(CType(sender, TextBoxBase), .Text)
                        tt.Show(.Text, CType(sender, TextBoxBase))
                    End If
                End With
            ElseIf TypeOf sender Is ComboBox Then
                If g IsNot Nothing Then g.Dispose()
                g = Graphics.FromHwnd(Me.Handle)
                tt.SetToolTip(CType(sender, ComboBox), String.Empty)
                tt.Hide(CType(sender, ComboBox))
                cmb = CType(sender, ComboBox)

                ' As with text boxes, this exit only happens for an empty combo text, because the
                ' tooltip was cleared just above.
                If cmb.Text = tt.GetToolTip(CType(sender, ComboBox)) Then Exit Sub

                If g.MeasureString(cmb.Text.Replace(vbCrLf, "").Replace(vbCr, ""), cmb.Font).Width > cmb.Size.Width Then
                    tt.SetToolTip(CType(sender, ComboBox), cmb.Text)
                    tt.Show(cmb.Text, CType(sender, ComboBox))
                End If
            End If
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_MouseEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Hides and clears the tooltip so MouseEnter starts from an empty tooltip next time.
    ''' </summary>
    Private Sub tbDocNo_MouseLeave(sender As Object, e As EventArgs) Handles tbDocNo.MouseLeave, tbCompanyCode.MouseLeave, cmbContractor.MouseLeave, cmbWarehouse.MouseLeave
        Try
            With Me.tt
                If TypeOf sender Is TextBoxBase Then
                    .Hide(CType(sender, TextBoxBase))
                    .SetToolTip(CType(sender, TextBoxBase), String.Empty)
                ElseIf TypeOf sender Is ComboBox Then
                    .Hide(CType(sender, ComboBox))
                    .SetToolTip(CType(sender, ComboBox), String.Empty)
                End If
            End With
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_MouseLeave")
        End Try
    End Sub
#End Region

#Region "Labels Click"
    ''' <summary>
    ''' Clears the whole group-box surface with the control colour and draws only the caption, in
    ''' black, at the top-left. Anything already drawn for the box in this paint pass is erased.
    ''' </summary>
    Private Sub gbPeriod_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) _
                         Handles gbPeriod.Paint, gbCatalogTypes.Paint, gbDocuments.Paint, gbCountries.Paint
        Try
            Dim box As GroupBox = CType(sender, GroupBox)

            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(box.Text, box.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_Paint")
        End Try
    End Sub
    ''' <summary>
    ''' Passes the clicked label and the filter panel to ClearOnLabelClick, so clicking a caption
    ''' clears the field it belongs to.
    ''' </summary>
    Private Sub laWarehouse_Click(sender As Object, e As EventArgs) Handles laContractor.Click, laWarehouse.Click, laDocNo.Click
        Try
            If TypeOf sender Is Label Then ClearOnLabelClick(SplitContainerHorizontal.Panel1, CType(sender, Label))
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_Click")
        End Try
    End Sub
#End Region

#Region "CheckList functions"
    ''' <summary>
    ''' ItemCheck is raised before the item's state changes, so CheckedItems still holds the old
    ''' state at this point. BeginInvoke delays the header count, the cached string and the all/none
    ''' sync until after the change is applied. Checking a fourth of 10 items then shows "(4
    ''' &lt;separator&gt; 10)", not 3.
    ''' </summary>
    Private Sub cklbCatalogTypes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles cklbCatalogTypes.ItemCheck
        Try
            BeginInvoke(CType(Sub() Me.gbCatalogTypes.Text = ResMan.GetResourceString("gbCatalogTypes", "Katalogo tipai") & " (" &
                    Me.cklbCatalogTypes.CheckedItems.Count.ToString & " " & ResMan.GetResourceString("PageSeparator", "iš") & " " &
                    Me.cklbCatalogTypes.Items.Count.ToString & ")", MethodInvoker))

            ' Queued delegates run in the order they were posted. The string is rebuilt after the
            ' header and before the all/none box is synced.
            BeginInvoke(CType(Sub() Me.sCatalogTypesChecked = GetCheckedCatalogTypesList, MethodInvoker))
            BeginInvoke(CType(Sub() Me.cbAllNoneTypesInitSet(), MethodInvoker))
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_ItemCheck")
        End Try
    End Sub

    ''' <summary>
    ''' Country version of the deferred updates. Its header is built from the same resource key that
    ''' SetUI uses, so the count is added to the localized caption.
    ''' </summary>
    Private Sub cklbCountries_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles cklbCountries.ItemCheck
        Try
            BeginInvoke(CType(Sub() Me.gbCountries.Text = ResMan.GetResourceString("gbCountriesEU", "ES šalys") & " (" &
                    Me.cklbCountries.CheckedItems.Count.ToString & " " & ResMan.GetResourceString("PageSeparator", "iš") & " " &
                    Me.cklbCountries.Items.Count.ToString & ")", MethodInvoker))
            BeginInvoke(CType(Sub() Me.sCountriesChecked = GetCheckedCountriesList, MethodInvoker))
            BeginInvoke(CType(Sub() Me.cbAllNoneCountriesInitSet(), MethodInvoker))
        Catch ex As Exception
            Global.JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatArrivals." & sender.name & "_ItemCheck")
        End Try
    End Sub
#End Region

End Class
