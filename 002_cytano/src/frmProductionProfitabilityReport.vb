' Shows a production profitability report whose filters are product code and name, a date range, a
' catalog price type, a warehouse, a supplier and catalog groups. On load it sets localized
' captions and the default date range. When the form is shown it fills the lookup lists from MySQL
' stored procedures, restores filter settings from the registry and can run the report at once.
' Preview sends the filters as parameters to a report procedure and hands the command to
' ucdgvList. The checked catalog groups live in sCatalogGroupsChecked, which the check-box
' handlers keep up to date and the report reads. The match flag links the key handler to the
' autocomplete text handler, and closing the form saves the settings back to the registry.
Imports JalbeRa.Core
Imports JalbeRa.MySQL
Imports JalbeRa.Info
Imports JalbeRa

Public Class frmProductionProfitabilityReport
    Private sCatalogGroupsChecked As String
    ''' <summary>
    ''' Autocomplete gate. KeyDown sets it to False for Delete and Backspace and to True for any
    ''' other key, so TextChanged completes text only while the user types forward.
    ''' </summary>
    Private match As Boolean

    Private Sub frmProductionProfitabilityReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Captions come first. The date range uses a server parameter that is read on cnMain.
            SetUI()
            SetIntervalsOfDates()
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.Load")
        End Try
    End Sub
    Private Sub frmProductionProfitabilityReport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' DoEvents lets the wait cursor paint before the blocking database reads.
            Cursor = Cursors.WaitCursor : Application.DoEvents()
            ' The order matters. FromRegistry re-checks saved groups by matching them against list
            ' items, so FillCatalogGroups must have filled the list first or nothing gets
            ' re-checked.
            FillCatalogGroups() : FillCatalogPrices() : FillWarehousesList() : FillSuppliersList() : FromRegistry()
            ' Runs after the restore so the all/none box shows the restored checks, while its Tag
            ' guard stops it from checking or unchecking every item.
            cbAllNoneInitSet()
            ' Called directly with Nothing arguments to queue the caption count, the
            ' sCatalogGroupsChecked rebuild and the all/none sync for the restored checks. The
            ' handler's body reads neither argument.
            cklbCatalogGroupNames_ItemCheck(Nothing, Nothing)
            ' A per-employee server setting; only a value of exactly "1" after trimming starts the
            ' report automatically.
            Dim sShowReport As String = VelroroParameter.GetParameter(cnMain.Connection, "cbFillProductionProfitableReportOnFormLoad", ConnInfo.GetConnEmplDaridFromWinReg, "")
            If Trim(sShowReport) = "1" Then btnPreview_Click(sender, e)
        Catch ex As System.Exception
            Cursor = Cursors.Default
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.Shown")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub frmProductionProfitabilityReport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ToRegistry()
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.FormClosing")
        End Try
    End Sub
    Private Sub FromRegistry()
        Try
            rbFilterFromBegin.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbFilterFromBegin.Name, "") = "1" Or VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbFilterFromBegin.Name, "") = ""
            rbFilterByFragment.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbFilterByFragment.Name, "") = "1"
            cbFullExact.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbFullExact.Name, "") = "1"
            rbPostingDate.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbPostingDate.Name, "") = "1" Or VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbPostingDate.Name, "") = ""
            rbDocumentDate.Checked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbDocumentDate.Name, "") = "1"
            SetCheckedCatalogGroupsList()
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.FromRegistry")
        End Try
    End Sub
    Private Sub SetCheckedCatalogGroupsList()
        Try
            ' The setting has the same dot-joined format that GetCheckedCatalogGroupsList writes.
            sCatalogGroupsChecked = VelroroRegistry.GetVelroroParameter(Me.Name & "." & cklbCatalogGroupNames.Name, "")
            Dim cds As String() = sCatalogGroupsChecked.Split("."c)
            For Each cd As String In cds
                ' Every saved token is compared, trimmed, with every item's Value, and each
                ' matching item is checked. Each SetItemChecked raises ItemCheck, which queues the
                ' caption, list and all/none updates.
                For i As Integer = 0 To cklbCatalogGroupNames.Items.Count - 1
                    If Trim(cd) = Trim(CType(cklbCatalogGroupNames.Items(i), ValueText2).Value.ToString) Then cklbCatalogGroupNames.SetItemChecked(i, True)
                Next
            Next
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.SetCheckedCatalogGroupsList")
        End Try
    End Sub
    Private Sub ToRegistry()
        Try
            ' Each flag is stored as "1" or "0" under the form name plus the control name, the
            ' same keys FromRegistry reads.
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbFilterFromBegin.Name, If(rbFilterFromBegin.Checked, "1", "0"))
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbFilterByFragment.Name, If(rbFilterByFragment.Checked, "1", "0"))
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbFullExact.Name, If(cbFullExact.Checked, "1", "0"))
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbPostingDate.Name, If(rbPostingDate.Checked, "1", "0"))
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbDocumentDate.Name, If(rbDocumentDate.Checked, "1", "0"))
            ' Besides returning the id list, the call also writes the column list key described
            ' below.
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & cklbCatalogGroupNames.Name, GetCheckedCatalogGroupsList())
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.ToRegistry")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the dot-joined Values of the checked items and writes their Text1 values, joined by
    ''' "|", to a second registry key that ucdgvList is pointed at. For checked items with Values 3
    ''' and 7 and Text1 "a" and "b", it returns "3.7" and stores "|a|b|". With nothing checked it
    ''' returns "" and stores "". If an exception occurs, it returns the part built so far.
    ''' </summary>
    Private Function GetCheckedCatalogGroupsList() As String
        Dim sColumnNames As String = ""
        GetCheckedCatalogGroupsList = ""
        Try
            For Each cki In cklbCatalogGroupNames.CheckedItems
                ' The dot goes in only once the result is non-empty, so the list never starts with
                ' a separator.
                GetCheckedCatalogGroupsList = GetCheckedCatalogGroupsList & If(Trim(GetCheckedCatalogGroupsList) <> "", ".", "") & CType(cki, ValueText2).Value.ToString
                sColumnNames = sColumnNames & "|" & CType(cki, ValueText2).Text1
            Next
            ' The trailing "|" is added only when at least one name exists, so every name is
            ' enclosed by bars: "|a" becomes "|a|b", then "|a|b|".
            VelroroRegistry.SetVelroroParameter(Me.Name & "." & cklbCatalogGroupNames.Name & ".DynamicVisibleColumns", sColumnNames & If(Trim(sColumnNames) <> "", "|", ""))
            ucdgvList.DynamicVisibleColumnsRegKey = Me.Name & "." & cklbCatalogGroupNames.Name & ".DynamicVisibleColumns"
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.GetCheckedCatalogGroupsList")
        End Try
    End Function
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            Cursor = Cursors.WaitCursor : Application.DoEvents()
            ' Rebuilds the grid from the current filter controls and sCatalogGroupsChecked.
            FillProductionProfitabilityReport()
            ' Called after the grid is set up so the filter description matches the new query.
            ucdgvList.SetFilterConditionInfo()
        Catch ex As System.Exception
            Cursor = Cursors.Default
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.btnPreview_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub SetIntervalsOfDates()
        Try
            ' The parameter is a number of days back from now. An empty value or "NULL" falls back
            ' to 30 days.
            Dim s As String = VelroroParameter.GetParameter(cnMain.Connection, "nudDatesIntervalProductionProfitability", ConnInfo.GetConnEmplDaridFromWinReg, "")
            If Trim(s) = "" Or Trim(s) = "NULL" Then 'jeigu parametras nenustatytas, tada dabar-30
                dtpDateFrom.Value = DateByDaysFromNow(-30)
            Else 'priesingu atveju imame sistemos nustatyma min. plus arba minus. Cia tas pats kaip ir -dabar
                ' The value is negated, so "14" puts the start two weeks back. CInt rounds, so
                ' "7.6" becomes -8 days. A non-numeric value throws before dtpDateTo is set,
                ' leaving both pickers unchanged.
                dtpDateFrom.Value = DateByDaysFromNow(CInt(CDbl(s) * (-1)))
            End If
            dtpDateTo.Value = Date.Now
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.SetIntervalsOfDates")
        End Try
    End Sub
    Private Sub FillSuppliersList()
        ' This local connection hides the cnMain used elsewhere in the form, so the list is read
        ' on its own connection, which the Finally closes.
        Dim cnMain As New Connection(True, "", "", "", "", "")
        Try
            cbAdressee.Items.Clear()
            Dim s = "call prc_get_suppliers()"
            Using cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(s, cnMain.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using dr As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        ' A database null becomes "" for both the id and the name. The name passes
                        ' through CharsConversions.Charc_swli before it is shown. The id becomes
                        ' the ValueText Value that the report sends as @p_provider_id.
                        cbAdressee.Items.Add(New ValueText(If(IsDBNull(dr("adrid")), "", dr("adrid")), CharsConversions.Charc_swli(If(IsDBNull(dr("username")), "", dr("username")))))
                    End While
                    dr.Close()
                End Using
            End Using
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.FillSuppliersList")
        Finally
            cnMain.Connection.Close()
        End Try
    End Sub
    Private Sub FillWarehousesList()
        Dim cnMain As New Connection(True, "", "", "", "", "")
        Try
            cbWarehouse.Items.Clear()
            ' The procedure is called with the fixed argument -1. Each row's paid column becomes
            ' the Value that is sent as @p_warehouse_id.
            Dim s = "call prc_get_warehouses(-1)"
            Using cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(s, cnMain.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using dr As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        cbWarehouse.Items.Add(New ValueText(If(IsDBNull(dr("paid")), "", dr("paid")), CharsConversions.Charc_swli(If(IsDBNull(dr("pavad")), "", dr("pavad")))))
                    End While
                    dr.Close()
                End Using
            End Using
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.FillWarehousesList")
        Finally
            cnMain.Connection.Close()
        End Try
    End Sub
    Private Sub FillCatalogGroups()
        Dim cnMain As New Connection(True, "", "", "", "", "")
        Try
            cklbCatalogGroupNames.Items.Clear()
            Dim s = "call prc_get_catalog_groups()"
            Using cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(s, cnMain.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using dr As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        ' Each group keeps three columns. Its Value is what the registry stores
                        ' and the report filters on, and its Text1 feeds the visible column list.
                        cklbCatalogGroupNames.Items.Add(New ValueText2(If(IsDBNull(dr("pgs_id")), "", dr("pgs_id")), If(IsDBNull(dr("col_name")), "", dr("col_name")), CharsConversions.Charc_swli(If(IsDBNull(dr("pavad")), "", dr("pavad")))))
                    End While
                    dr.Close()
                End Using
            End Using
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.FillCatalogGroups")
        Finally
            cnMain.Connection.Close()
        End Try
    End Sub
    Private Sub FillCatalogPrices()
        Try
            With cbCatalogPriceWithVAT
                .Items.Clear()
                ' The empty item at index 0 sends price id "2", the same as the "Price" item at
                ' index 2. Every other item sends its own index, so the order of these items sets
                ' the ids: cost 1, price 2, the three dealer prices 3 to 5, web 6.
                .Items.Add("")
                .Items.Add(ResMan.GetResourceString("cost", "Savikaina"))
                .Items.Add(ResMan.GetResourceString("Price", "Kaina"))
                .Items.Add(ResMan.GetResourceString("DealerPrice1", "Dilerinė kaina 1"))
                .Items.Add(ResMan.GetResourceString("DealerPrice2", "Dilerinė kaina 2"))
                .Items.Add(ResMan.GetResourceString("DealerPrice3", "Dilerinė kaina 3"))
                .Items.Add(ResMan.GetResourceString("WebPrice", "Internetinė kaina"))
                .Text = .Items(0)
            End With
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.FillCatalogPrices")
        End Try
    End Sub
    ''' <summary>
    ''' KeyDown fires before the TextChanged that the key causes, so match already reflects the key
    ''' just pressed.
    ''' </summary>
    Private Sub cbWarehouse_KeyDown(sender As Object, e As KeyEventArgs) Handles cbAdressee.KeyDown, cbWarehouse.KeyDown
        'Del ir BackSpace nematchinti: usera gali trinti simbolius kombo, kitu atveju (kai tik jis taiko - rodomas tik vienas simbolis su match)
        Try
            Select Case e.KeyCode
                Case Keys.Delete : match = False
                Case Keys.Back : match = False
                Case Else : match = True
            End Select
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_KeyDown")
        End Try
    End Sub
    Private Sub cbWarehouse_TextChanged(sender As Object, e As EventArgs) Handles cbAdressee.TextChanged, cbWarehouse.TextChanged
        Try
            ' Holds the length of the typed text, so the caret can be moved back past the
            ' completed part.
            Dim iCharacterQantity As Int16
            If match Then
                If TypeOf sender Is ComboBox Then
                    With CType(sender, ComboBox)
                        If Trim(.Text) = "" Then Exit Sub
                        iCharacterQantity = Len(.Text)
                        ' Items are searched in list order. The first one whose text starts with
                        ' the typed text, ignoring case, wins.
                        For Each it As ValueText In .Items
                            If it.ToString.ToUpper.StartsWith(.Text.ToUpper) Then
                                .Text = it.Text
                                .Focus()
                                ' Moves the caret left by the number of completed characters, then
                                ' Shift+End selects the completed tail, so the next key overwrites
                                ' it. For example, typing "ka" (2 characters) against "Kaunas" (6)
                                ' sends "{left 4}+{End}", which selects "unas".
                                SendKeys.Send("{left " & Len(.Text) - iCharacterQantity & "}+{End}")
                                Exit For
                            End If
                        Next
                    End With
                End If
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_TextChanged")
        End Try
    End Sub
    Private Sub FillProductionProfitabilityReport()
        Dim cnMain As New Connection(True, "", "", "", "", "")
        Try
            ' When the procedure is not found in the database, the report silently does nothing.
            If Not DB.ExistStoredProcedure("prc_report_of_production_profitability", cnMain.Connection) Then Exit Sub
            Dim sSql As String = "call prc_report_of_production_profitability(@p_from_begin, @p_exact, @p_code, @p_name, " _
                & "@p_document_date_from, @p_document_date_to, @p_key_date_from, @p_key_date_to," _
                & "@p_catalog_price_id, @p_warehouse_id, @p_provider_id, @p_group_id_list, @p_delim)"
            Using cnMain.Connection
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand
                    With cmd
                        .Connection = cnMain.Connection : .CommandText = sSql : .CommandTimeout = ConnInfo.GetMySQLDataTimeout
                        .Parameters.AddWithValue("@p_from_begin", If(rbFilterFromBegin.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_exact", If(cbFullExact.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_code", Trim(tbProductCode.Text))
                        .Parameters.AddWithValue("@p_name", Trim(tbProductName.Text))
                        ' Dates are sent as yyyy/MM/dd, and only the pair that belongs to the
                        ' selected date radio button is filled. The other pair is sent as empty
                        ' strings.
                        .Parameters.AddWithValue("@p_document_date_from", If(rbDocumentDate.Checked, dtpDateFrom.Value.ToString("yyyy/MM/dd"), ""))
                        .Parameters.AddWithValue("@p_document_date_to", If(rbDocumentDate.Checked, dtpDateTo.Value.ToString("yyyy/MM/dd"), ""))
                        .Parameters.AddWithValue("@p_key_date_from", If(rbPostingDate.Checked, dtpDateFrom.Value.ToString("yyyy/MM/dd"), ""))
                        .Parameters.AddWithValue("@p_key_date_to", If(rbPostingDate.Checked, dtpDateTo.Value.ToString("yyyy/MM/dd"), ""))
                        ' SelectedIndex is sent as the price id, with index 0 mapped to "2" (see
                        ' FillCatalogPrices).
                        .Parameters.AddWithValue("@p_catalog_price_id", If(cbCatalogPriceWithVAT.SelectedIndex = 0, "2", cbCatalogPriceWithVAT.SelectedIndex.ToString))
                        .Parameters.AddWithValue("@p_warehouse_id", If(Trim(cbWarehouse.Text) <> "" And cbWarehouse.SelectedIndex >= 0, Trim(CType(cbWarehouse.Items(cbWarehouse.SelectedIndex), ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_provider_id", If(Trim(cbAdressee.Text) <> "" And cbAdressee.SelectedIndex >= 0, Trim(CType(cbAdressee.Items(cbAdressee.SelectedIndex), ValueText).Value.ToString), "-1"))
                        ' Uses the cached list rather than re-reading the checked items, so it
                        ' depends on the ItemCheck and all/none handlers having updated it.
                        .Parameters.AddWithValue("@p_group_id_list", Trim(sCatalogGroupsChecked))
                        .Parameters.AddWithValue("@p_delim", ".")
                    End With
                    Dim s As String = DB.CommandAsStringApho(cmd)
                    With ucdgvList
                        ' Initialize receives the open connection and the prepared command inside
                        ' the Using blocks. After it returns, the Using block and the Finally
                        ' close the connection.
                        .Initialize(cnMain, cmd, "prc_report_of_production_profitability", "0", 9, ResMan.Culture, strResourcesPath, Me.Text, SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        ' The company name, code and address from the registry, separated by "; ",
                        ' become the printed subtitle.
                        .ReportSubtitle = ConnInfo.GetMainCompNameFromWinReg & "; " & ConnInfo.GetMainCompCodeFromWinReg & "; " & ConnInfo.GetMainCompAddrFromWinReg
                    End With
                End Using
            End Using
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.FormProductionProfitabilityReport")
        Finally
            cnMain.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Each GetResourceString call takes a resource key and the Lithuanian text to use as a
    ''' fallback. The base SetUI runs first.
    ''' </summary>
    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            With ResMan
                Me.Text = .GetResourceString("tsmiProductionProfitabilityReport", "Gamybos pelningumo ataskaita")
                gbPeriod.Text = .GetResourceString("gbPeriod", "Laikotarpis")
                laDateFrom.Text = .GetResourceString("laDateFrom", "Data nuo")
                laDateTo.Text = .GetResourceString("laDateTo", "iki")
                rbPostingDate.Text = .GetResourceString("rbPostingDate", "Pajamavimo data")
                rbDocumentDate.Text = .GetResourceString("rbDocumentDate", "Tiekėjo dokumento data")
                gbProducts.Text = .GetResourceString("gbProducts", "Prekės")
                laProductName.Text = .GetResourceString("laProductName", "Pavadinimas")
                laProductCode.Text = .GetResourceString("laProductCode", "Kodas")
                rbFilterFromBegin.Text = .GetResourceString("rbFilterFromBegin", "Pagal žodžio pradžią")
                rbFilterByFragment.Text = .GetResourceString("rbFilterByFragment", "Pagal žodžio fragmentą")
                cbFullExact.Text = .GetResourceString("cbFullExact", "Tik pilnas sutapimas")
                gbCatalogGroups.Text = .GetResourceString("gbCatalogGroups", "Katalogo grupės")
                laCatalogGroupNames.Text = .GetResourceString("Group names", "Grupės")
                laCatalogPriceWithVAT.Text = .GetResourceString("laCatalogPriceWithVAT", "Katalogo kaina, su PVM")
                laWarehouse.Text = .GetResourceString("laWarehouse", "Sandėlis")
                laAdressee.Text = .GetResourceString("laAdressee", "Adresatas")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
                laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")
            End With
            With ucdgvList
                ' The hint describes the double-click drill-down that ucdgvList_DGVCellDoubleClick
                ' carries out.
                .DataGridViewHint = ResMan.GetResourceString("ProfitDataGridViewHint", "Dukart spragtelėjus įrašą pačioje lentelėje atrinks tik to sandėlio ar adresato informaciją")
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With

        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.SetUI")
        End Try
    End Sub
    ''' <summary>
    ''' Handles both radio buttons. Fragment matching unchecks and locks the exact-match box, and
    ''' matching from the beginning unlocks it again.
    ''' </summary>
    Private Sub rbFilterFromBegin_CheckedChanged(sender As Object, e As EventArgs) Handles rbFilterFromBegin.CheckedChanged, rbFilterByFragment.CheckedChanged
        Try
            If rbFilterByFragment.Checked Then
                cbFullExact.Checked = False
                cbFullExact.Enabled = False
            Else
                cbFullExact.Enabled = True
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_CheckedChanged")
        End Try
    End Sub
    Private Sub laClearFilterCriteria_Click(sender As Object, e As EventArgs) Handles laClearFilterCriteria.Click
        Try
            ' Clears the filter inputs inside Panel1, the panel that is also passed to
            ' ucdgvList.Initialize.
            WinApp.ClearFilter(SplitContainerHorizontal.Panel1)
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Syncs the all/none box with the list. The box is checked only when every item is checked,
    ''' and unchecked when the list is empty. Tag "n" makes cbAllNone_CheckedChanged return early
    ''' while the box is being set here.
    ''' </summary>
    Private Sub cbAllNoneInitSet()
        Try
            cbAllNone.Tag = "n"
            With cklbCatalogGroupNames
                If .Items.Count = 0 Then
                    cbAllNone.Checked = False
                Else
                    cbAllNone.Checked = (.CheckedItems.Count = .Items.Count)
                End If
            End With
            cbAllNone.Tag = ""
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport.cbAllNoneInitSet")
        End Try
    End Sub
    Private Sub cbAllNone_CheckedChanged(sender As Object, e As EventArgs) Handles cbAllNone.CheckedChanged
        Try
            If TypeOf sender Is CheckBox Then
                With CType(sender, CheckBox)
                    ' Skips the mass update while cbAllNoneInitSet is changing the box.
                    If .Tag = "n" Then Exit Sub
                    For i As Int32 = 0 To cklbCatalogGroupNames.Items.Count - 1
                        ' Each SetItemChecked raises ItemCheck, which queues its three deferred
                        ' callbacks for every item.
                        If .Checked Then cklbCatalogGroupNames.SetItemChecked(i, True) Else cklbCatalogGroupNames.SetItemChecked(i, False)
                    Next
                End With
            End If
            ' The loop has already finished, so the checked items are up to date when the list is
            ' rebuilt here.
            sCatalogGroupsChecked = GetCheckedCatalogGroupsList()
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_CheckedChanged")
        End Try
    End Sub
    ''' <summary>
    ''' One tooltip is shared by the hovered combos. g measures text against the form's window and
    ''' is disposed and recreated on every mouse enter.
    ''' </summary>
    Dim tt As New ToolTip
    Dim g As Graphics
    Private Sub cbAdressee_MouseEnter(sender As Object, e As EventArgs) Handles cbAdressee.MouseEnter, cbWarehouse.MouseEnter
        Try
            If TypeOf sender Is TextBoxBase Then
                tt.Hide(CType(sender, TextBoxBase)) : tt.SetToolTip(CType(sender, TextBoxBase), String.Empty)
                With CType(sender, TextBoxBase)
                    If .Text = tt.GetToolTip(CType(sender, TextBoxBase)) Then Exit Sub
                    Dim posFirstCharacter As Point = .GetPositionFromCharIndex(0)
                    Dim posLastCharacter As Point = .GetPositionFromCharIndex(.Text.Replace(vbNewLine, "").Replace(Chr(13), "").Length - 1)
                    If posFirstCharacter.X > .Width OrElse posLastCharacter.X > .Width Then
                        tt.SetToolTip(CType(sender, TextBoxBase), .Text)
                        tt.Show(.Text, CType(sender, TextBoxBase))
                    End If
                End With
            ElseIf TypeOf sender Is ComboBox Then
                If g IsNot Nothing Then g.Dispose()
                g = Graphics.FromHwnd(Me.Handle)
                ' The tooltip is cleared first, so GetToolTip returns an empty string and the next
                ' check exits when the combo is empty.
                tt.SetToolTip(CType(sender, ComboBox), String.Empty) : tt.Hide(CType(sender, ComboBox))
                With CType(sender, ComboBox)
                    If .Text = tt.GetToolTip(CType(sender, ComboBox)) Then Exit Sub
                    ' The full text is shown as a tooltip only when its measured width is wider
                    ' than the combo, that is, when the text is cut off.
                    If g.MeasureString(.Text.Replace(vbNewLine, "").Replace(Chr(13), ""), .Font).Width > .Size.Width Then
                        tt.SetToolTip(CType(sender, ComboBox), .Text)
                        tt.Show(.Text, CType(sender, ComboBox))
                    End If
                End With
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_MouseEnter")
        End Try
    End Sub
    Private Sub cbAdressee_MouseLeave(sender As Object, e As EventArgs) Handles cbAdressee.MouseLeave, cbWarehouse.MouseLeave
        Try
            With tt
                If TypeOf sender Is TextBoxBase Then
                    ' Clears and hides the tooltip so the next mouse enter measures the text
                    ' again.
                    .Hide(CType(sender, TextBoxBase)) : .SetToolTip(CType(sender, TextBoxBase), String.Empty)
                ElseIf TypeOf sender Is ComboBox Then
                    .Hide(CType(sender, ComboBox)) : .SetToolTip(CType(sender, ComboBox), String.Empty)
                End If
            End With
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_MouseLeave")
        End Try
    End Sub
    Private Sub gbPeriod_Paint(sender As Object, e As PaintEventArgs) Handles gbPeriod.Paint, gbProducts.Paint, gbCatalogGroups.Paint
        Try
            Dim p As GroupBox = CType(sender, GroupBox)
            ' Fills the whole group box with the control colour and draws only the caption at the
            ' top-left in black, so no frame is painted.
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(p.Text, p.Font, Brushes.Black, 0, 0)
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_Paint")
        End Try
    End Sub
    Private Sub laProductName_Click(sender As Object, e As EventArgs) Handles laProductName.Click, laProductCode.Click, laAdressee.Click, laWarehouse.Click, laCatalogPriceWithVAT.Click
        Try
            If TypeOf sender Is Label Then
                ' For these labels, the clearing is left to WinApp.ClearOnLabelClick, which gets
                ' the panel and the clicked label.
                WinApp.ClearOnLabelClick(SplitContainerHorizontal.Panel1, CType(sender, Label))
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_Click")
        End Try
    End Sub
    Private Sub ucdgvList_DGVCellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles ucdgvList.DGVCellDoubleClick
        Try
            If TypeOf sender Is DataGridView Then
                With CType(sender, DataGridView)
                    ' Ignores grids with fewer than three rows and rows whose first cell is "-1".
                    If .RowCount <= 2 Or Trim(.CurrentRow.Cells(0).Value.ToString) = "-1" Then Exit Sub
                    ' Column 4 drills down by warehouse and column 5 by supplier. The cell text
                    ' goes into the combo and the report runs again. The drill-down takes effect
                    ' only if setting Text leaves that combo's SelectedIndex on a matching item;
                    ' otherwise "-1" is sent.
                    If .CurrentCell.ColumnIndex = 4 Then
                        cbWarehouse.Text = .CurrentRow.Cells("Sandelis").Value.ToString
                        btnPreview_Click(sender, e)
                    ElseIf .CurrentCell.ColumnIndex = 5 Then
                        cbAdressee.Text = .CurrentRow.Cells("Adresatas").Value.ToString
                        btnPreview_Click(sender, e)
                    End If
                End With
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_DGVCellDoubleClick")
        End Try
    End Sub
    Private Sub cklbCatalogGroupNames_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles cklbCatalogGroupNames.ItemCheck
        Try 'Komentarai: Turi busti BeginInvoke nes Item_check duoda iskvietima, kai uz menito stabtelima, tai yra, issisaugo pirminiame pavidale, pakolei, kol nepakeicia puslapio.
            ' ItemCheck fires before the new check state is applied, so anything read at this
            ' point would be stale. BeginInvoke puts these three steps in order after the change:
            ' the caption count, for example "Katalogo grupės (2 iš 5)", then the id list rebuild
            ' (which also writes the column key), then the all/none sync.
            BeginInvoke(New MethodInvoker(Sub()
                                              gbCatalogGroups.Text = ResMan.GetResourceString("gbCatalogGroups", "Katalogo grupės") & " (" & cklbCatalogGroupNames.CheckedItems.Count.ToString & " " & ResMan.GetResourceString("PageSeparator", "iš") & " " & cklbCatalogGroupNames.Items.Count.ToString & ")"
                                          End Sub))
            BeginInvoke(New MethodInvoker(Sub()
                                              sCatalogGroupsChecked = GetCheckedCatalogGroupsList()
                                          End Sub))
            BeginInvoke(New MethodInvoker(Sub()
                                              cbAllNoneInitSet()
                                          End Sub))
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmProductionProfitabilityReport." + sender.name + "_ItemCheck")
        End Try
    End Sub
End Class
