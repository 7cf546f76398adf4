' Builds an Intrastat dispatches report from filters the user sets: a date range, catalog types,
' EU countries, catalog tree groups, warehouse, contractor, document kinds, company code and
' document number. On Load the captions, default dates and catalog tree are set up. On Shown the
' check lists and combo boxes are filled from stored procedures, and earlier choices are restored
' from the Velroro registry, which FormClosing writes back. The checked catalog types and
' countries are cached as dot-separated value strings in two fields, refreshed after every
' ItemCheck and all/none toggle, and these strings are what the report call sends. The lists must
' be filled before FromRegistry runs, because restoring only checks items that already exist.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports MySql.Data.common
Imports RenraRel
Imports JalbeRa
Imports JalbeRa.Core
Imports JalbeRa.Info
Imports JalbeRa.Region
Imports JalbeRa.MySQL
Imports JalbeRaExcel
Imports System.Drawing.Printing




Public Class frmIntrastatDispatches

    Inherits frmPanelTreeDGV

    ''' <summary>
    ''' Dot-separated Values of the checked catalog types, e.g. "3.7.12", sent as
    ''' p_product_type_list. ItemCheck updates it after a delay, so it can lag the list by one
    ''' queued message; the all/none handler and SetCheckedCatalogTypesList also write it.
    ''' </summary>
    Dim sCatalogTypesChecked As String
    ''' <summary>
    ''' Dot-separated codes of the checked countries, sent as p_countries_codes_list; updated the
    ''' same way as the catalog types field.
    ''' </summary>
    Dim sCountriesChecked As String
    ''' <summary>
    ''' False right after Delete or Backspace in the warehouse or contractor combo, so the next
    ''' TextChanged does not autocomplete over text the user is removing.
    ''' </summary>
    Dim match As Boolean
    ''' <summary>
    ''' One shared tooltip that shows the full text of filter boxes whose content is wider than the
    ''' box.
    ''' </summary>
    Dim tt As New ToolTip
    ''' <summary>
    ''' Graphics taken from the form handle, used only to measure combo box text; it is disposed and
    ''' taken again on each mouse enter.
    ''' </summary>
    Dim g As Graphics

#Region "Form events"

    ''' <summary>
    ''' Captions and default dates are set before the tree is initialized with its root query; the
    ''' tree itself is filled only in Shown.
    ''' </summary>
    Private Sub frmIntrastatDispatches_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            SetUI()
            SetIntervalsOfDates()

            With ucTreeViewCatalog
                .Initialize(Me.Name, ResMan.GetResourceString("gbCatalog", "Katalogas"), cnMain, True, "call prc_get_tree_root_id_sel('pg_seima', 'kodas', 'pgs_id', 'root')", "prod_prc_lines_tree", ResMan.Culture, strResourcesPath, "resource")
                .TreeLoadMessage()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.Load")
        End Try
    End Sub

    Private Sub frmIntrastatDispatches_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Lets the form paint before the slower database work below.
            Application.DoEvents()
            ' Runs while both check lists are still empty, so both all/none boxes start unchecked;
            ' their Tag guard keeps this from touching any list.
            cbAllNoneTypesInitSet()
            cbAllNoneCountriesInitSet()

            ' Called with no sender only to queue the caption and field refresh. The queued
            ' delegates run at the DoEvents below, after the lists are filled and restored, so the
            ' captions show the restored counts.
            cklbCatalogTypes_ItemCheck(Nothing, Nothing)
            cklbCountries_ItemCheck(Nothing, Nothing)

            ' FromRegistry checks items by Value, so both lists must be filled first; "PT" and "1"
            ' go unchanged to the stored procedures.
            FillGuides("PT")
            FillCountries("1")
            FromRegistry()
            Application.DoEvents()

            ' The tree is filled before the parameter that may check all of its nodes is read.
            ucTreeViewCatalog.FillTreeView()
            FillWarehousesList()
            FillContractorsList("1")

            'parameter "cbCheckAllCatalogTreeNodesOnFormsLoad" meaning:
            'on forms load all catalog tree nodes will be checked when value is 1
            Dim catalogTree As String = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbCheckAllCatalogTreeNodesOnFormsLoad", ConnInfo.GetConnEmplDaridFromWinReg(), "")
            ' Only the exact value 1 after trimming enables this; any other value or a missing
            ' parameter leaves the nodes as FillTreeView left them.
            If Microsoft.VisualBasic.Trim(catalogTree) = "1" Then
                ucTreeViewCatalog.CheckAllTreeNodes()
            End If

            'parameter "cbFillIntrastatReportsOnFormsLoad" meaning:
            'on form load if value is 1 - automatic report generation will be executed
            Dim reportGeneration As String = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbFillIntrastatReportsOnFormsLoad", ConnInfo.GetConnEmplDaridFromWinReg(), "")
            ' Runs the report by reusing the Preview click handler, and only after every list and
            ' restored filter is in place.
            If Microsoft.VisualBasic.Trim(reportGeneration) = "1" Then
                btnPreview_Click(sender, e)
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.Shown")
        End Try
    End Sub

    Private Sub frmIntrastatDispatches_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Saves the tree state first and then this form's filter choices, so the next Shown
            ' can restore both.
            ucTreeViewCatalog.ToRegistry()
            Me.ToRegistry()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.FormClosing")
        End Try
    End Sub

#End Region

#Region "Reports translations and grid settings"
    Protected Overrides Sub SetUI()
        Try
            ' The base setup runs first; the lines after it then set the captions of this form's
            ' own controls.
            MyBase.SetUI()
            With ResMan
                Me.Text = .GetResourceString("tsmiIntrastatDispatches", "Intrastato išvežimo ataskaita")
                gbPeriod.Text = .GetResourceString("gbPeriod", "Laikotarpis")
                laDateFrom.Text = .GetResourceString("laDateFrom", "Data nuo")
                laDateTo.Text = .GetResourceString("laDateTo", "iki")
                rbOperationDate.Text = .GetResourceString("rbOperationDate", "Operacijos data")
                rbDocumentDate.Text = .GetResourceString("rbDocumentDate", "Dokumento data")
                gbCatalogTypes.Text = .GetResourceString("gbCatalogTypes", "Katalogo tipai")
                laCatalogTypes.Text = .GetResourceString("laCatalogTypes", "Tipai")
                gbCountries.Text = .GetResourceString("gbCountriesEU", "ES šalys")
                laCountries.Text = .GetResourceString("laCountries", "Šalys")
                gbDocuments.Text = .GetResourceString("gbDocuments", "Dokumentai")
                cbSellDocuments.Text = .GetResourceString("cbSellDocuments", "pardavimo")
                cbSuppliersReturnsDocuments.Text = .GetResourceString("cbSuppliersReturnsDocuments", "grąžinimų tiekėjams")
                laWarehouse.Text = .GetResourceString("laWarehouse", "Sandėlis")
                laCompanyCode.Text = .GetResourceString("laCompanyCode", "Įmonės kodas")
                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
                laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")
                laContractor.Text = .GetResourceString("laContractor", "Kontrahentas")
                laDocNo.Text = .GetResourceString("laDocNo", "Dok. Nr.")
            End With
            With UcDGV1
                .DataGridViewHint = ""
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
                ' One type per grid column. The first entry is a text marker, not a type, which
                ' leaves the 23 column types at indexes 1 to 23.
                .data_types = New List(Of String)({"starts at 1", "string", "string", "string", "string", "string", "String", "String", "String", "String", _
                                                "String", "decimal", "decimal", "String", "String", _
                                                "String", "String", "String", "decimal", "String", "decimal", "decimal", "decimal", "string"})
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.SetUI")
        End Try
    End Sub
#End Region

#Region "Work with Registry"
    Private Sub FromRegistry()
        Try
            Dim sr As String
            ' A missing value ("") counts as checked, so Operation date is selected on first use;
            ' Document date is selected only by a stored "1".
            rbOperationDate.Checked = JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbOperationDate.Name & "", "") = "1" Or JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbOperationDate.Name & "", "") = ""
            rbDocumentDate.Checked = JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & rbDocumentDate.Name & "", "") = "1"

            ' Restoring only sets checks, so it relies on FillGuides and FillCountries having just
            ' cleared and refilled the lists.
            SetCheckedCatalogTypesList()
            SetCheckedCountriesList()

            ' Both document kinds default to checked when nothing is stored.
            cbSellDocuments.Checked = JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbSellDocuments.Name & "", "") = "1" Or JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbSellDocuments.Name & "", "") = ""
            cbSuppliersReturnsDocuments.Checked = JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbSuppliersReturnsDocuments.Name & "", "") = "1" Or JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbSuppliersReturnsDocuments.Name & "", "") = ""

            sr = JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & SplitContainerVertical.Name & ".SplitterDistance", "")
            ' Applied only when a value is stored. A non-numeric value makes CInt throw, and the
            ' catch then skips the company code step below.
            If Trim(sr) <> "" Then SplitContainerVertical.SplitterDistance = CInt(sr)

            Dim db_field As String = Trim(Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & tbCompanyCode.Name, ""))
            ' Falls back to the main company code from the Windows registry when no code was saved
            ' for this form.
            If db_field Is Nothing OrElse db_field = "" Then
                tbCompanyCode.Text = ConnInfo.GetMainCompCodeFromWinReg()
            Else
                tbCompanyCode.Text = db_field
            End If


        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.FromRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the saved type list into the field and checks each item whose Value equals a token
    ''' after trimming, case-sensitively; "3.12" checks the items coded 3 and 12. Tokens with no
    ''' matching item are ignored, and the field keeps the raw stored text until a later ItemCheck
    ''' recomputes it.
    ''' </summary>
    Private Sub SetCheckedCatalogTypesList()
        Try
            sCatalogTypesChecked = JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cklbCatalogTypes.Name, "")
            Dim asCatalogTypes() As String = sCatalogTypesChecked.Split(".")

            For Each sType As String In asCatalogTypes
                For i As Integer = 0 To cklbCatalogTypes.Items.Count - 1
                    If Trim(sType) = Trim(CType(cklbCatalogTypes.Items(i), Core.ValueText).Value.ToString) Then
                        cklbCatalogTypes.SetItemChecked(i, True)
                    End If
                Next
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.SetCheckedCatalogTypesList")
        End Try
    End Sub

    ''' <summary>
    ''' Restores checked countries, comparing codes case-insensitively, so a stored "de.PL" checks
    ''' the items coded de and pl in either case.
    ''' </summary>
    Private Sub SetCheckedCountriesList()
        ' A separate connection for the per-country lookups; Finally closes it.
        Dim cn As New Connection(True, "", "", "", "", "")
        Try
            sCountriesChecked = JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cklbCountries.Name, "")
            Dim asCountries() As String = sCountriesChecked.Split(".")
            ' With nothing saved, it checks every country whose unions field in the salis table is
            ' eu, except lt. This costs one lookup query per list item.
            If Trim(sCountriesChecked) = "" Then
                For i As Integer = 0 To cklbCountries.Items.Count - 1
                    If LCase(Trim(JalbeRa.MySQL.DB.FieldValueFromTableRecordById("salis", "unions", "sal_kodas", LCase(Trim(CType(cklbCountries.Items(i), Core.ValueText3).Value.ToString)), cn.Connection, ""))) = "eu" And LCase(Trim(CType(cklbCountries.Items(i), Core.ValueText3).Value.ToString)) <> "lt" Then
                        cklbCountries.SetItemChecked(i, True)
                    End If
                Next
            Else
                For Each sCountry As String In asCountries
                    For i As Integer = 0 To cklbCountries.Items.Count - 1
                        If LCase(Trim(sCountry)) = LCase(Trim(CType(cklbCountries.Items(i), Core.ValueText3).Value.ToString)) Then
                            cklbCountries.SetItemChecked(i, True)
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.SetCheckedCountriesList")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Every value is stored as text. Radio buttons and check boxes become 1 or 0, the lists are
    ''' rebuilt from the current checked items rather than the cached fields, and the splitter
    ''' position and trimmed company code are added.
    ''' </summary>
    Private Sub ToRegistry()
        Try
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbOperationDate.Name, If(rbOperationDate.Checked, "1", "0"))
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & rbDocumentDate.Name, If(rbDocumentDate.Checked, "1", "0"))

            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cklbCatalogTypes.Name, GetCheckedCatalogTypesList())
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cklbCountries.Name, GetCheckedCountriesList())

            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbSellDocuments.Name, If(cbSellDocuments.Checked, "1", "0"))
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbSuppliersReturnsDocuments.Name, If(cbSuppliersReturnsDocuments.Checked, "1", "0"))

            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & SplitContainerVertical.Name & ".SplitterDistance", SplitContainerVertical.SplitterDistance.ToString)
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & tbCompanyCode.Name, Trim(tbCompanyCode.Text))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.ToRegistry")
        End Try
    End Sub

    'get list of checked selected prccatalog ids
    Private Function GetCheckedCatalogTypesList() As String
        ' Joins the Value of each checked type with a dot, adding a dot only once the result is
        ' non-empty: codes 3, 7 and 12 give "3.7.12", and nothing checked gives "".
        Dim sHere As String = ""

        Try
            For Each elem In cklbCatalogTypes.CheckedItems
                sHere += If(Trim(sHere) <> "", ".", "") & CType(elem, Core.ValueText).Value.ToString
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.GetCheckedCatalogTypesList")
        End Try

        Return sHere

    End Function

    'get list of checked selected countries ids
    Private Function GetCheckedCountriesList() As String
        ' Same joining for country codes, e.g. "de.pl"; the dot matches the p_delim sent with the
        ' report.
        Dim sHere As String = ""
        Try
            For Each elem In cklbCountries.CheckedItems
                sHere += If(Trim(sHere) <> "", ".", "") & CType(elem, Core.ValueText3).Value.ToString
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.GetCheckedCountriesList")
        End Try
        Return sHere
    End Function
#End Region

#Region "Work with data"
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            ' The wait cursor is repainted through DoEvents before the blocking query; Finally
            ' restores it on success or error.
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Called both by the button and from Shown when the auto-report parameter is 1.
            Me.FillIntrastatDispachesReport()

            UcDGV1.SetFilterConditionInfo()
        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.btnPreview_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the prc_intrastat_export call from the current filter controls and hands the command
    ''' to the grid control.
    ''' </summary>
    Private Sub FillIntrastatDispachesReport()
        Dim cn As New Connection(True, "", "", "", "", "")
        Try
            ' If the procedure does not exist in the database, the report silently does nothing.
            If Not (JalbeRa.MySQL.DB.ExistStoredProcedure("prc_intrastat_export", cn.Connection)) Then Return

            Dim sp As String = "call prc_intrastat_export(@p_sign, @p_date_from, @p_date_to, @p_warehouse_id, @p_group_id_list, @p_countries_codes_list, @p_sale, @p_return, @p_product_type_list, @p_company_code, @p_delim, @p_adrid, @p_doc_no, @p_round)"

            Using cn.Connection
                Using cmd As New MySqlCommand
                    With cmd
                        .Connection = cn.Connection
                        .CommandText = sp
                        .CommandTimeout() = ConnInfo.GetMySQLDataTimeout()
                        ' p_sign picks the date basis: 0 for operation date, 1 for document date.
                        .Parameters.AddWithValue("@p_sign", If(rbOperationDate.Checked, "0", "1"))
                        ' In a .NET custom format, "/" is replaced by the culture's date
                        ' separator, so the text is year, separator, month, separator, day rather
                        ' than always slashes.
                        .Parameters.AddWithValue("@p_date_from", dtpDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_date_to", dtpDateTo.Value.ToString("yyyy/MM/dd"))
                        ' Sends -1 when the box is empty or its text matches no list item
                        ' (SelectedIndex below 0); otherwise it sends the selected item's Value.
                        .Parameters.AddWithValue("@p_warehouse_id", If(Trim(cmbWarehouse.Text) <> "" And cmbWarehouse.SelectedIndex >= 0, Trim(CType(cmbWarehouse.Items(cmbWarehouse.SelectedIndex), ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_group_id_list", ucTreeViewCatalog.GetCheckedTreeList)
                        ' The country and type lists come from the cached fields, not the check
                        ' lists, so they hold the state after the last queued ItemCheck update.
                        .Parameters.AddWithValue("@p_countries_codes_list", Trim(sCountriesChecked))
                        .Parameters.AddWithValue("@p_sale", If(cbSellDocuments.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_return", If(cbSuppliersReturnsDocuments.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_product_type_list", Trim(sCatalogTypesChecked))
                        .Parameters.AddWithValue("@p_company_code", Trim(tbCompanyCode.Text))
                        ' The dot here matches the separator GetCheckedCatalogTypesList and
                        ' GetCheckedCountriesList use to join values.
                        .Parameters.AddWithValue("@p_delim", ".")
                        ' Same -1 rule as the warehouse, using the contractor's Value.
                        .Parameters.AddWithValue("@p_adrid", If(Trim(cmbContractor.Text) <> "" And cmbContractor.SelectedIndex >= 0, Trim(CType(cmbContractor.Items(cmbContractor.SelectedIndex), ValueText).Value.ToString), "-1"))
                        .Parameters.AddWithValue("@p_doc_no", Trim(tbDocNo.Text))
                        ' The rounding setting is passed exactly as read from the parameter store
                        ' and may be an empty string.
                        .Parameters.AddWithValue("@p_round", VelroroParameter.GetParameter(cnMain.Connection, "cbRoundAmountsToWholeNumber", ConnInfo.GetConnEmplDaridFromWinReg(), ""))

                    End With

                    Dim sql = DB.CommandAsStringApho(cmd)

                    With UcDGV1
                        ' Initialize receives the open connection and command. The two Using
                        ' blocks dispose both on exit, so the grid must be done with them before
                        ' this block ends.
                        .Initialize(cn, cmd, "prc_intrastat_export", "0", 9, ResMan.Culture, strResourcesPath, Me.Text, SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)
                        ' Year then month of the From date, taken from characters 1-4 and 6-7 of
                        ' the formatted text; this holds when the date separator is one character.
                        ' A From date in March yields the year followed by 03.
                        .ReportingPeriod = Mid(dtpDateFrom.Value.ToString("yyyy/MM/dd"), 1, 4) & Mid(dtpDateFrom.Value.ToString("yyyy/MM/dd"), 6, 2)
                        .FlowCode = "D"
                        ' The subtitle is the main company's name, code and address from the
                        ' Windows registry, joined with "; ".
                        .ReportSubtitle = ConnInfo.GetMainCompNameFromWinReg & "; " & ConnInfo.GetMainCompCodeFromWinReg & "; " & ConnInfo.GetMainCompAddrFromWinReg
                    End With

                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.FillIntrastatDispachesReport")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the From date to a configured number of days back and the To date to now.
    ''' </summary>
    Private Sub SetIntervalsOfDates()
        Try
            Dim interval As String = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudIntrastatDispatchesIntervalDates", ConnInfo.GetConnEmplDaridFromWinReg(), "")
            ' An empty or NULL parameter gives a 30-day window.
            If Microsoft.VisualBasic.Trim(interval) = "" Or Microsoft.VisualBasic.Trim(interval) = "NULL" Then
                dtpDateFrom.Value = DateFunctions.DateByDaysFromNow(-30)
            Else
                ' The value is read as a Double, negated and rounded by CInt, which rounds half to
                ' even. So 45 gives 45 days back, and 7.5 becomes -7.5 and then -8. A non-numeric
                ' value throws, and the catch leaves the To date unchanged.
                dtpDateFrom.Value = DateFunctions.DateByDaysFromNow(CInt(CDbl(interval) * (-1)))
            End If
            dtpDateTo.Value = Date.Now()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.SetIntervalsOfDates")
        End Try
    End Sub

    ''' <summary>
    ''' Refills the catalog type list from prc_get_guides for the given attribute. Each item keeps
    ''' the integer code as Value, which restore, saving and the report all match on, plus the
    ''' converted description as its text.
    ''' </summary>
    Private Sub FillGuides(ByVal attr As String)
        Dim cn As New Connection(True, "", "", "", "", "")
        Try
            cklbCatalogTypes.Items.Clear()

            Dim sSQLstring As String = "call prc_get_guides(@attr)"
            Using cmd As New MySqlCommand(sSQLstring, cn.Connection)
                cmd.Parameters.AddWithValue("@attr", attr)
                cmd.CommandTimeout() = ConnInfo.GetMySQLDataTimeout()
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    While dr.Read
                        cklbCatalogTypes.Items.Add(New ValueText(CInt(If(IsDBNull(dr("code")), "", dr("code"))), _
                                             CharsConversions.Charc_swli(CStr(If(IsDBNull(dr("description")), "", dr("description"))))))
                    End While
                    dr.Close()
                End Using
            End Using


        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.FillGuides")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Refills the country list from prc_get_countries. Each ValueText3 holds the country code as
    ''' Value, the union code and the converted name.
    ''' </summary>
    Private Sub FillCountries(ByVal eu As String)
        Dim cn As New Connection(True, "", "", "", "", "")
        Try
            cklbCountries.Items.Clear()

            Dim sSQLstring As String = "call prc_get_countries(@eu)"
            Using cmd As New MySqlCommand(sSQLstring, cn.Connection)
                cmd.Parameters.AddWithValue("@eu", eu)
                cmd.CommandTimeout() = ConnInfo.GetMySQLDataTimeout()
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    While dr.Read
                        cklbCountries.Items.Add(New ValueText3(CStr(If(IsDBNull(dr("sal_kodas")), "", dr("sal_kodas"))), _
                                                                    CStr(If(IsDBNull(dr("sal_sajunga")), "", dr("sal_sajunga"))), _
                                             CharsConversions.Charc_swli(CStr(If(IsDBNull(dr("sal_pavad")), "", dr("sal_pavad"))))))
                    End While
                    dr.Close()
                End Using
            End Using


        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.FillGuides")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Refills the warehouse combo from prc_get_warehouses(-1). The id becomes the item Value later
    ''' sent as p_warehouse_id.
    ''' </summary>
    Private Sub FillWarehousesList()
        Dim cn As New Connection(True, "", "", "", "", "")
        Try
            cmbWarehouse.Items.Clear()

            Dim sSQLstring As String = "call prc_get_warehouses(-1)"
            Using cmd As New MySqlCommand(sSQLstring, cn.Connection)
                cmd.CommandTimeout() = ConnInfo.GetMySQLDataTimeout()
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    While dr.Read
                        cmbWarehouse.Items.Add(New ValueText(CInt(If(IsDBNull(dr("paid")), "", dr("paid"))), _
                                                           CharsConversions.Charc_swli(CStr(If(IsDBNull(dr("pavad")), "", dr("pavad"))))))
                    End While
                    dr.Close()
                End Using
            End Using


        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.FillWarehousesList")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Refills the contractor combo from prc_get_contractors. adrid becomes the item Value later
    ''' sent as p_adrid.
    ''' </summary>
    Private Sub FillContractorsList(ByVal eu As String)
        Dim cn As New Connection(True, "", "", "", "", "")

        Try
            cmbContractor.Items.Clear()

            Dim sSqlString As String = "call prc_get_contractors(@eu)"

            Using cmd As New MySqlCommand(sSqlString, cn.Connection)
                cmd.Parameters.AddWithValue("@eu", eu)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    While dr.Read
                        cmbContractor.Items.Add(New ValueText(CInt(If(IsDBNull(dr("adrid")), "", dr("adrid"))), CharsConversions.Charc_swli(CStr(If(IsDBNull(dr("adrorg")), "", dr("adrorg"))))))
                    End While
                    dr.Close()
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.FillContractorsList")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

#End Region

#Region "Clear Filter Criteria"
    ''' <summary>
    ''' Shared by both combos. KeyDown comes before TextChanged, so match is already false when a
    ''' deletion changes the text.
    ''' </summary>
    Private Sub cbWarehouse_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbWarehouse.KeyDown, cmbContractor.KeyDown
        Try
            match = Not (e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_KeyDown")
        End Try
    End Sub

    ''' <summary>
    ''' Type-ahead for both combos: it finds the first item whose text starts with the typed text,
    ''' ignoring case, puts that item's text in the box and selects the added part.
    ''' </summary>
    Private Sub cbWarehouse_TextChanged(sender As Object, e As System.EventArgs) Handles cmbWarehouse.TextChanged, cmbContractor.TextChanged
        Try
            If match AndAlso TypeOf sender Is ComboBox Then
                Dim cb As ComboBox = CType(sender, ComboBox)
                ' Nothing to complete when the box is blank.
                If Trim(cb.Text) = "" Then Return
                ' Length of what the user typed, before completion.
                Dim cPos As Short = Len(cb.Text)
                For Each vPair As ValueText In cb.Items
                    If vPair.ToString.ToUpper.StartsWith(cb.Text.ToUpper) Then
                        cb.Text = vPair.Text
                        cb.Focus()
                        ' Moves the caret left by the number of added characters, then shift+End
                        ' selects them. Typing "ab" that completes to "Abcde" sends {left
                        ' 3}+{End}, leaving "cde" selected, so the next key overwrites it.
                        SendKeys.Send("{left " & Len(cb.Text) - cPos & "}+{End}")
                        Exit For
                    End If
                Next
                cb = Nothing
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_TextChanged")
        End Try
    End Sub

    Private Sub laClearFilterCriteria_Click(sender As System.Object, e As System.EventArgs) Handles laClearFilterCriteria.Click
        Try
            ' Passes the upper filter panel to ClearFilter.
            JalbeRa.Info.WinApp.ClearFilter(SplitContainerHorizontal.Panel1)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_Click")
        End Try
    End Sub
#End Region

#Region "Checkbox all/none"
    ''' <summary>
    ''' Brings the all/none box in line with the list without running its bulk action: Tag "n" makes
    ''' the CheckedChanged handler return early. The box is checked only when every item is checked,
    ''' and an empty list leaves it unchecked.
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
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.cbAllNoneTypesInitSet")
        End Try
    End Sub

    ''' <summary>
    ''' Same sync for the countries all/none box.
    ''' </summary>
    Private Sub cbAllNoneCountriesInitSet()
        Try
            cbAllNoneCountries.Tag = "n"
            With cklbCountries
                If .Items.Count = 0 Then
                    cbAllNoneCountries.Checked = False
                Else
                    cbAllNoneCountries.Checked = .CheckedItems.Count = .Items.Count
                End If
            End With
            cbAllNoneCountries.Tag = ""
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches.cbAllNoneCountriesInitSet")
        End Try
    End Sub

    ''' <summary>
    ''' Checks or unchecks every type to match the box, unless Tag is "n". Each SetItemChecked
    ''' raises ItemCheck, which queues the caption, field and box refresh.
    ''' </summary>
    Private Sub cbAllNoneTypes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAllNoneTypes.CheckedChanged
        Try
            If TypeOf sender Is CheckBox Then
                With cklbCatalogTypes
                    Dim cb As CheckBox = CType(sender, CheckBox)
                    ' This early Return also skips the field recompute at the end.
                    If cb.Tag = "n" Then Return
                    For Ix As Integer = 0 To .Items.Count - 1
                        If cb.Checked Then
                            .SetItemChecked(Ix, True)
                        Else
                            .SetItemChecked(Ix, False)
                        End If
                    Next
                End With
            End If
            ' Recomputed now, so the field is current before the queued ItemCheck work runs.
            sCatalogTypesChecked = GetCheckedCatalogTypesList()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Same as the types handler, for the country list and its field.
    ''' </summary>
    Private Sub cbAllNoneCountries_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAllNoneCountries.CheckedChanged
        Try
            If TypeOf sender Is CheckBox Then
                With cklbCountries
                    Dim cb As CheckBox = CType(sender, CheckBox)
                    If cb.Tag = "n" Then Return
                    For Ix As Integer = 0 To .Items.Count - 1
                        If cb.Checked Then
                            .SetItemChecked(Ix, True)
                        Else
                            .SetItemChecked(Ix, False)
                        End If
                    Next
                End With
            End If
            sCountriesChecked = GetCheckedCountriesList()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_CheckedChanged")
        End Try
    End Sub
#End Region

#Region "Mouse enter/leave"
    ''' <summary>
    ''' Shows the full text as a tooltip when it does not fit. Text boxes compare character
    ''' positions with the box width; combo boxes measure the string in their font.
    ''' </summary>
    Private Sub tbDocNo_MouseEnter(sender As Object, e As System.EventArgs) Handles tbCompanyCode.MouseEnter, cmbWarehouse.MouseEnter, cmbContractor.MouseEnter, tbDocNo.MouseEnter
        Try
            If TypeOf sender Is TextBoxBase Then
                tt.Hide(sender)
                ' The tooltip was just cleared, so the check below compares with an empty string
                ' and exits only for an empty box, which also avoids asking for the position of
                ' index -1.
                tt.SetToolTip(sender, String.Empty)
                With CType(sender, TextBoxBase)
                    If .Text = tt.GetToolTip(sender) Then Exit Try
                    Dim FirstCharPosition As Point = .GetPositionFromCharIndex(0)
                    ' Line breaks are removed before taking the last character index.
                    Dim LastCharPosition As Point = .GetPositionFromCharIndex(.Text.Replace(ControlChars.CrLf, String.Empty).Replace(ControlChars.Cr, String.Empty).Length - 1)

                    ' A character past the right edge means the text is scrolled or clipped.
                    If (FirstCharPosition.X > .Width) OrElse (LastCharPosition.X > .Width) Then
                        tt.SetToolTip(sender, .Text)
                        tt.Show(.Text, sender)
                    End If
                End With
            ElseIf TypeOf sender Is ComboBox Then
                ' The previous Graphics is disposed before a new one is taken from the form
                ' handle.
                If g IsNot Nothing Then g.Dispose()
                g = Graphics.FromHwnd(Me.Handle)
                tt.SetToolTip(sender, String.Empty)
                tt.Hide(sender)
                With CType(sender, ComboBox)
                    If .Text = tt.GetToolTip(sender) Then Exit Try
                    ' Compares the rendered text width in the combo's font with the combo's width.
                    If g.MeasureString(.Text.Replace(ControlChars.CrLf, String.Empty).Replace(ControlChars.Cr, String.Empty), .Font).Width > .Size.Width Then
                        tt.SetToolTip(sender, .Text)
                        tt.Show(.Text, sender)
                    End If
                End With
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_MouseEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Hides and clears the tooltip when the pointer leaves either kind of control.
    ''' </summary>
    Private Sub tbDocNo_MouseLeave(sender As Object, e As System.EventArgs) Handles tbCompanyCode.MouseLeave, cmbWarehouse.MouseLeave, cmbContractor.MouseLeave, tbDocNo.MouseLeave
        Try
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
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_MouseLeave")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Shared by four group boxes. It clears the whole surface to the control color and draws the
    ''' caption in black at the top-left, so what was drawn before is replaced by the caption alone.
    ''' </summary>
    Private Sub gbPeriod_Paint(sender As Object, e As PaintEventArgs) Handles gbPeriod.Paint, gbCatalogTypes.Paint, gbDocuments.Paint, gbCountries.Paint
        Try
            Dim groupBox As GroupBox = CType(sender, GroupBox)
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(groupBox.Text, groupBox.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' For the warehouse, contractor and document number labels, it passes the clicked label and
    ''' the filter panel to ClearOnLabelClick.
    ''' </summary>
    Private Sub laWarehouse_Click(sender As Object, e As EventArgs) Handles laWarehouse.Click, laContractor.Click, laDocNo.Click
        Try
            If TypeOf sender Is Label Then
                JalbeRa.Info.WinApp.ClearOnLabelClick(SplitContainerHorizontal.Panel1, CType(sender, Label))
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' ItemCheck is raised before the item's state changes, so the work is queued with BeginInvoke
    ''' to read CheckedItems after the change. The caption then shows the count, e.g. "(3 iš 10)"
    ''' with three of ten types checked, and then the field and the all/none box are refreshed.
    ''' </summary>
    Private Sub cklbCatalogTypes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles cklbCatalogTypes.ItemCheck
        Try
            BeginInvoke(CType(Sub() gbCatalogTypes.Text = ResMan.GetResourceString("gbCatalogTypes", "Katalogo tipai") & " (" & cklbCatalogTypes.CheckedItems.Count.ToString & " " & ResMan.GetResourceString("PageSeparator", "iš") & " " & cklbCatalogTypes.Items.Count.ToString & ")", MethodInvoker))
            BeginInvoke(CType(Sub() sCatalogTypesChecked = GetCheckedCatalogTypesList(), MethodInvoker))
            BeginInvoke(CType(Sub() cbAllNoneTypesInitSet(), MethodInvoker))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_ItemCheck")
        End Try
    End Sub

    ''' <summary>
    ''' Same queued refresh for countries. Unchecking one of five checked countries gives "(4 iš 5)"
    ''' and turns the all/none box off without unchecking the rest.
    ''' </summary>
    Private Sub cklbCountries_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles cklbCountries.ItemCheck
        Try
            BeginInvoke(CType(Sub() gbCountries.Text = ResMan.GetResourceString("gbCountriesEU", "ES šalys") & " (" & cklbCountries.CheckedItems.Count.ToString & " " & ResMan.GetResourceString("PageSeparator", "iš") & " " & cklbCountries.Items.Count.ToString & ")", MethodInvoker))
            BeginInvoke(CType(Sub() sCountriesChecked = GetCheckedCountriesList(), MethodInvoker))
            BeginInvoke(CType(Sub() cbAllNoneCountriesInitSet(), MethodInvoker))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmIntrastatDispatches." & sender.Name & "_ItemCheck")
        End Try
    End Sub


End Class
