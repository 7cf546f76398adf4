' Drives a report window that shows material consumption for products of posted orders. The user
' sets filters for dates, document numbers, product text, warehouse, customer, currency and order
' types; a preview then builds report parameters, calls a MySQL stored procedure, passes text
' columns through a character conversion and binds the rows to the embedded RDLC report. Load sets
' captions, default date ranges and fixed report labels. Shown fills the lookup lists and order
' types from the database, restores saved choices from the registry, and runs the preview at once
' when a user parameter asks for it. Closing writes the choices back under keys made of the form
' name and the control name. The checked order types live in two shared fields: a dot-separated
' code string kept in step by deferred ItemCheck callbacks, and a comma-separated letter string
' derived from it, which both the filter caption and the stored procedure call read.
Imports System.ComponentModel
Imports JalbeRa
Imports Microsoft.Reporting.WinForms

Public Class frmMaterConsumptInOrdersProductsRep

    Inherits cytano.frmThreeHorizPartsReportViewer

    ' String to store order types that had been checked
    Private sOrderTypesChecked As String = ""
    ''' <summary>
    ''' Letter form of sOrderTypesChecked, rebuilt by OrderTypesListAsLiteras, for example "0.3.10"
    ''' becomes "P,R,C". It is shown in the order-type caption of the report and sent as the
    ''' order-type argument of the stored procedure.
    ''' </summary>
    Private strOrderTypesChecked As String = ""
    ''' <summary>
    ''' Set by the shared KeyDown handler of the three combo boxes: False after Delete or Backspace,
    ''' True after any other key. The TextChanged handler auto-completes only while it is True, so
    ''' deleting characters does not re-complete the text.
    ''' </summary>
    Private match As Boolean

    ' Tooltipas
    Private tt As New ToolTip, g As System.Drawing.Graphics

#Region " form "

    ' Form Load
    Private Sub frmMaterConsumptInOrdersProductsRep_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Cursor = Cursors.WaitCursor
            ' Captions come first, then date defaults from the user parameters, then the labels
            ' that never change between previews.
            SetUI()
            SetIntervalsOfDates()
            SetFixedReportParameters()
            ' In local mode the report is rendered from the embedded RDLC, with data supplied in
            ' code rather than by a report server.
            ReportViewer.ProcessingMode = ProcessingMode.Local
            ' The display name is the viewer's report title, which the viewer also uses as the
            ' default name when exporting.
            ReportViewer.LocalReport.DisplayName = ResMan.GetResourceString("tbpMaterConsumpInOrdersProductsReportUC", "MEDŽIAGŲ SUNAUDOJIMO UŽPAJAMUOTIEMS UŽSAKYMŲ GAMINIAMS ATASKAITA")
        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep_Load")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ' Form shown
    Private Sub frmMaterConsumptInOrdersProductsRep_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Cursor = Cursors.WaitCursor
            ' Lets the form finish painting and show the wait cursor before the database calls
            ' below block the UI thread.
            Application.DoEvents()

            ' Runs before FillGuides has loaded the order types from the database. The box is
            ' synced while its Tag is "n", so its CheckedChanged handler changes no items.
            cbAllNoneTypesInitSet()
            ' Called with Nothing arguments only to queue the deferred caption, code string and
            ' all/none updates. Because they go through BeginInvoke, they run after this handler
            ' returns, by which time FillGuides and FromRegistry have loaded and restored the
            ' list.
            cklbOrderTypes_ItemCheck(Nothing, Nothing)

            ' The lists must be filled before FromRegistry runs, because restoring the checked
            ' order types matches saved codes against the items FillGuides loads.
            FillCustomersList()
            FillWarehousesList()
            FillCurrenciesList()
            FillGuides("UT")

            FromRegistry()
            ' CheckedChanged fires only on an actual change. This explicit call aligns the enabled
            ' state of the date pickers even when restoring left both check boxes as they were.
            cbPostDateFrom_CheckedChanged(Nothing, Nothing)


            ' Get auto fill parameter
            Dim auto_fill = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbFillMaterConsumptReportOnFormLoad", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), "")
            ' Set before any preview, so the auto-fill path below renders this report definition.
            ' The string must match the resource name of the RDLC embedded in the assembly.
            ReportViewer.LocalReport.ReportEmbeddedResource = "cytano.repMaterConsumptInOrdersProducts.rdlc"

            ' Only the exact value "1", after trimming, starts the preview. At this point
            ' sOrderTypesChecked still holds the string restored from the registry, because the
            ' queued ItemCheck updates have not run yet.
            If Trim(auto_fill) = "1" Then
                btnPreview_Click(sender, e)
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep_Shown")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ' Form closing
    Private Sub frmMaterConsumptInOrdersProductsRep_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Try
            ' Saving here lets FromRegistry restore the same choices the next time the form opens.
            ToRegistry()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep_Closing")
        End Try
    End Sub

#End Region

#Region " constant parameters for report "

    ''' <summary>
    ''' Sends the labels that do not depend on the filters: report title, company line, page texts,
    ''' field captions and column headers. Each comes from the resource manager with a built-in
    ''' default text, and every name must be a parameter declared in the RDLC.
    ''' </summary>
    Private Sub SetFixedReportParameters()
        Dim report_params As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Try
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ReportTitleParameter", ResMan.GetResourceString("tbpMaterConsumpInOrdersProductsReportUC", "MEDŽIAGŲ SUNAUDOJIMO UŽPAJAMUOTIEMS UŽSAKYMŲ GAMINIAMS ATASKAITA")))
            ' The company line is the name, code and address read from the Windows registry,
            ' joined with "; ".
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CompanyDataParameter", JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PrintedLabelParameter", ResMan.GetResourceString("Printed", "Atspausdinta")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PageTextParameter", ResMan.GetResourceString("PageText", "Puslapis")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PageSeparatorParameter", ResMan.GetResourceString("PageSeparator", "iš")))

            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDocNoPar", ResMan.GetResourceString("PostDocNoPar", "Paj.dok.Nr:")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDocDatePar", ResMan.GetResourceString("PostDocDatePar", "Paj.dok.data:")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CurrencyPar", ResMan.GetResourceString("CurrencyPar", "Valiuta:")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdNoPar", ResMan.GetResourceString("OrdNoPar", "Užs.Nr:")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdDatePar", ResMan.GetResourceString("OrdDatePar", "Užs.data:")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CustomerPar", ResMan.GetResourceString("CustomerPar", "Užsakovas:")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("WarehousePar", ResMan.GetResourceString("WarehousePar", "Sandėlis:")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("UnitPar", ResMan.GetResourceString("UnitPar", "Mato vienetas:")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CostPar", ResMan.GetResourceString("CostPar", "Savikaina:")))

            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("DetailHeaderPar", ResMan.GetResourceString("DetailHeaderPar", "Detalė")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("DetailCountHeaderPar", ResMan.GetResourceString("DetailCountHeaderPar", "Detalių skaičius gaminyje")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("MaterConsForDetailHeaderPar", ResMan.GetResourceString("MaterConsForDetailHeaderPar", "Sunaudota medžiagos detalei")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("MaterCostForDetailHeaderPar", ResMan.GetResourceString("MaterCostForDetailHeaderPar", "Medžiagos savikainos suma detalei")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("MaterConsForProductHeaderPar", ResMan.GetResourceString("MaterConsForProductHeaderPar", "Sunaudota medžiagos gaminiui")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("MaterCostForProductHeaderPar", ResMan.GetResourceString("MaterCostForProductHeaderPar", "Medžiagos savikainos suma gaminiui")))

            ' Texts for the expand and collapse toggles in the report, paired with the
            ' ExpandOrCollapse parameters that SetVariableReportParameters sends.
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("tbExpandProductsPar", ResMan.GetResourceString("tbExpandProductsPar", "Išskleisti gaminius")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("tbCollapseProductsPar", ResMan.GetResourceString("tbCollapseProductsPar", "Suskleisti gaminius")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("tbExpandMaterialsPar", ResMan.GetResourceString("tbExpandMaterialsPar", "Išskleisti medžiagas")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("tbCollapseMaterialsPar", ResMan.GetResourceString("tbCollapseMaterialsPar", "Suskleisti medžiagas")))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("UnitCostPar", ResMan.GetResourceString("UnitCostPar", "vnt.savik.")))

            ReportViewer.LocalReport.SetParameters(report_params)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.SetFixedReportParameters")
        End Try
    End Sub

#End Region

#Region " variable parameters for report "

    ''' <summary>
    ''' Builds the filter captions for the report header. Every filter contributes a caption
    ''' parameter and a value parameter. An unused filter sends its "all" caption with an empty
    ''' value, so the same set of parameter names is sent on every preview.
    ''' </summary>
    Private Sub SetVariableReportParameters()
        Dim report_params As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Try

            '  Order types checked (in the same order as in the checklistbox)
            GetCheckedOrderTypesList()

            '  Post date
            If cbPostDate.Checked Then
                ' The caption shows the pickers' displayed text, while GetData sends the same
                ' dates as yyyy-MM-dd. The "to" word is padded with a space on both sides, so the
                ' four parts can be joined directly into caption, from, " iki ", to.
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDateFilterPar", ResMan.GetResourceString("PostDateFilterPar", "Pajamavimo data nuo ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDateFromFilterPar", dtpPostDateFrom.Text))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDateToWordFilterPar", " " & ResMan.GetResourceString("laDateTo", "iki") & " "))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDateToFilterPar", dtpPostDateTo.Text))
            Else
                ' With the date filter off, the from and to parts are empty, so only the "all
                ' dates" caption remains.
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDateFilterPar", ResMan.GetResourceString("PostDateFilterParAll", "Pajamavimo datos: Visos")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDateFromFilterPar", ""))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDateToWordFilterPar", ""))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostDateToFilterPar", ""))
            End If

            '  Order date
            If cbOrderDate.Checked Then
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdDateFilterPar", ResMan.GetResourceString("OrdDateFilterPar", "Užsakymo data nuo ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdDateFromFilterPar", dtpOrderDateFrom.Text))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdDateToWordFilterPar", " " & ResMan.GetResourceString("laDateTo", "iki") & " "))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdDateToFilterPar", dtpOrderDateTo.Text))
            Else
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdDateFilterPar", ResMan.GetResourceString("OrdDateFilterParAll", "Užsakymo datos: Visos")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdDateFromFilterPar", ""))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdDateToWordFilterPar", ""))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrdDateToFilterPar", ""))
            End If

            '  Post document number
            If Trim(tbPostDocNo.Text) <> "" Then
                ' Blank or whitespace-only text counts as no filter. The value is sent untrimmed
                ' here, although GetData trims it before querying.
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostNumFilterPar", ResMan.GetResourceString("PostNumFilterPar", "Pajamavimo dokumento Nr: ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostNumValueFilterPar", tbPostDocNo.Text))
            Else
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostNumFilterPar", ResMan.GetResourceString("PostNumFilterParAll", "Pajamavimo dokumento Nr: Visi")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("PostNumValueFilterPar", ""))
            End If

            '  Order document number
            If Trim(tbOrderDocNo.Text) <> "" Then
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrderNumFilterPar", ResMan.GetResourceString("OrderNumFilterPar", "Užsakymo Nr: ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrderNumValueFilterPar", tbOrderDocNo.Text))
            Else
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrderNumFilterPar", ResMan.GetResourceString("OrderNumFilterParAll", "Užsakymo Nr: Visi")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrderNumValueFilterPar", ""))
            End If

            '  Warehouse
            If cmbWarehouse.SelectedIndex >= 0 And Trim(cmbWarehouse.Text) <> "" Then
                ' A combo counts as a filter only when it has a selected item and non-blank text.
                ' Otherwise the "all" caption is used, matching the -1 id that GetData sends in
                ' the same case.
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("WarehouseFilterPar", ResMan.GetResourceString("WarehouseFilterPar", "Sandėlis: ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("WarehouseValueFilterPar", Trim(cmbWarehouse.Text)))
            Else
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("WarehouseFilterPar", ResMan.GetResourceString("WarehouseFilterParAll", "Sandėlis: Visi")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("WarehouseValueFilterPar", ""))
            End If

            '  Customer
            If cmbCustomer.SelectedIndex >= 0 And Trim(cmbCustomer.Text) <> "" Then
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CustomerFilterPar", ResMan.GetResourceString("CustomerFilterPar", "Užsakovas: ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CustomerValueFilterPar", Trim(cmbCustomer.Text)))
            Else
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CustomerFilterPar", ResMan.GetResourceString("CustomerFilterParAll", "Užsakovas: Visi")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CustomerValueFilterPar", ""))
            End If

            '  Currency
            If cmbCurrency.SelectedIndex >= 0 And Trim(cmbCurrency.Text) <> "" Then
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CurrencyFilterPar", ResMan.GetResourceString("CurrencyFilterPar", "Valiuta: ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CurrencyValueFilterPar", Trim(cmbCurrency.Text)))
            Else
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CurrencyFilterPar", ResMan.GetResourceString("CurrencyFilterParAll", "Valiuta: Visos")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("CurrencyValueFilterPar", ""))
            End If

            '  Product name
            If Trim(tbProductName.Text) <> "" Then
                ' Product name and code are sent exactly as typed. Whether they match from the
                ' start of a word or by fragment is a separate flag that GetData passes to the
                ' procedure.
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ProductNameFilterPar", ResMan.GetResourceString("ProductNameFilterPar", "Gaminio pavadinimas: ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ProductNameValueFilterPar", tbProductName.Text))
            Else
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ProductNameFilterPar", ResMan.GetResourceString("ProductNameFilterParAll", "Gaminio pavadinimas: Visi")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ProductNameValueFilterPar", ""))
            End If

            '  Product code
            If Trim(tbProductCode.Text) <> "" Then
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ProductCodeFilterPar", ResMan.GetResourceString("ProductCodeFilterPar", "Gaminio kodas: ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ProductCodeValueFilterPar", tbProductCode.Text))
            Else
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ProductCodeFilterPar", ResMan.GetResourceString("ProductCodeFilterParAll", "Gaminio kodas: Visi")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ProductCodeValueFilterPar", ""))
            End If

            '  Order types
            If Trim(sOrderTypesChecked) <> "" Then
                ' The test is on the code string sOrderTypesChecked, but the value shown is the
                ' letter string. With nothing checked, the caption says no type is selected rather
                ' than all.
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrderTypesFilterPar", ResMan.GetResourceString("OrderTypesFilterPar", "Užsakymų tipai: ")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrderTypesValueFilterPar", strOrderTypesChecked))
            Else
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrderTypesFilterPar", ResMan.GetResourceString("OrderTypesFilterParNone", "Užsakymų tipai: Jokio")))
                report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("OrderTypesValueFilterPar", ""))
            End If

            ' Both groupings are sent as "Collapse" on every preview.
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ExpandOrCollapseProductsPar", "Collapse"))
            report_params.Add(New Microsoft.Reporting.WinForms.ReportParameter("ExpandOrCollapseMaterialsPar", "Collapse"))

            ReportViewer.LocalReport.SetParameters(report_params)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.SetVariableReportParameters")
        End Try
    End Sub

#End Region

#Region " registry "

    ' Load parameters from registry during form load
    Private Sub FromRegistry()
        Try

            ' A missing key returns the default "", which counts as checked here. A first run
            ' therefore starts with filter-from-beginning and both date filters on, while
            ' rbFilterByFragment and cbFullExact start off. Each key is read twice, once per
            ' comparison.
            rbFilterFromBegin.Checked = Core.VelroroRegistry.GetVelroroParameter(Name & "." & rbFilterFromBegin.Name, "") = "1" Or Core.VelroroRegistry.GetVelroroParameter(Name & "." & rbFilterFromBegin.Name, "") = ""
            rbFilterByFragment.Checked = Core.VelroroRegistry.GetVelroroParameter(Name & "." & rbFilterByFragment.Name, "") = "1"
            cbFullExact.Checked = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cbFullExact.Name, "") = "1"

            cbPostDate.Checked = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cbPostDate.Name, "") = "1" Or Core.VelroroRegistry.GetVelroroParameter(Name & "." & cbPostDate.Name, "") = ""
            cbOrderDate.Checked = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cbOrderDate.Name, "") = "1" Or Core.VelroroRegistry.GetVelroroParameter(Name & "." & cbOrderDate.Name, "") = ""

            ' Must follow FillGuides because it checks items already in the list. Each
            ' SetItemChecked raises ItemCheck, which queues the caption refresh.
            SetCheckedOrderTypesList()

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.FromRegistry")
        End Try
    End Sub

    ' Save parameters to registry before form closing
    Private Sub ToRegistry()
        Try

            ' Every value is stored as "1" or "0" under the key form name + "." + control name,
            ' the same keys FromRegistry reads.
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & rbFilterFromBegin.Name, If(rbFilterFromBegin.Checked = True, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & rbFilterByFragment.Name, If(rbFilterByFragment.Checked = True, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cbFullExact.Name, If(cbFullExact.Checked = True, "1", "0"))

            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cbPostDate.Name, If(cbPostDate.Checked = True, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cbOrderDate.Name, If(cbOrderDate.Checked = True, "1", "0"))

            ' Stores the dot-separated codes, for example "0.3.10", which SetCheckedOrderTypesList
            ' reads back.
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cklbOrderTypes.Name, GetCheckedOrderTypesList())
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.ToRegistry")
        End Try
    End Sub

#End Region


#Region " order types "

    ' Set checked items in order types lists from registry
    Private Sub SetCheckedOrderTypesList()
        Try
            ' Also seeds sOrderTypesChecked directly with the saved string, so the field holds the
            ' restored codes before any deferred ItemCheck update runs.
            sOrderTypesChecked = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cklbOrderTypes.Name, "")
            ' Splitting on "." gives one element per saved code. An empty saved string yields a
            ' single empty element, which matches no item because every item value is a number
            ' produced by CInt in FillGuides.
            Dim values As String() = sOrderTypesChecked.Split(CChar("."))

            For Each value_ In values
                For i = 0 To cklbOrderTypes.Items.Count - 1
                    ' Compares trimmed texts, so a saved "3" matches the item whose value is 3.
                    ' Items not named are left unchanged, which relies on FillGuides having just
                    ' reloaded the list unchecked.
                    If Trim(value_) = Trim(DirectCast(cklbOrderTypes.Items(i), Core.ValueText).Value.ToString) Then
                        cklbOrderTypes.SetItemChecked(i, True)
                    End If
                Next
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.SetCheckedCatalogTypesList")
        End Try
    End Sub

    ' Return specific mode table codes imploded by (.)
    Private Function GetCheckedOrderTypesList() As String
        ' Joins the Value of every checked item in list order with "." For example, checked values
        ' 0, 3 and 10 give "0.3.10", and nothing checked gives "".
        Dim l_str As String = ""
        Try
            For Each item_ In cklbOrderTypes.CheckedItems
                ' The "." is added only once l_str is non-empty, so the result never starts with a
                ' separator.
                l_str &= If(Trim(l_str) <> "", ".", "") & DirectCast(item_, Core.ValueText).Value.ToString
            Next

            ' Rebuilds strOrderTypesChecked from the sOrderTypesChecked field as it stands when
            ' this line runs, not from l_str. Callers that assign this function's result to
            ' sOrderTypesChecked do so after the conversion has run.
            OrderTypesListAsLiteras()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.GetCheckedCatalogTypesList")
        End Try
        ' Also returned after an error, holding whatever had been joined so far.
        Return l_str
    End Function

    ' Transform order types set in string sOrderTypesChecked to literas
    '   Separated by "."
    '   Digits converted into literas
    '   Digits:
    '   0-P,1-S,2-U,3-R,4-I,5-N,6-G,7-B,8-F,9-W,10-C,11-T,12-M,13-A,14-K,15-L
    Private Sub OrderTypesListAsLiteras()
        Try
            ' Replacement order matters. "." becomes "," first, then the two-digit codes 10 to 15
            ' are replaced before any single digit, so "10" becomes "C" rather than "SP". Traced:
            ' "0.3.10" gives "0,3,10", then "0,3,C", then "P,R,C".
            strOrderTypesChecked = sOrderTypesChecked.Replace(".", ",").Replace("10", "C").Replace("11", "T").Replace("12", "M").Replace("13", "A").Replace("14", "K").Replace("15", "L").Replace("0", "P").Replace("1", "S").Replace("2", "U").Replace("3", "R").Replace("4", "I").Replace("5", "N").Replace("6", "G").Replace("7", "B").Replace("8", "F").Replace("9", "W")
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.OrderTypesListAsLiteras")
        End Try
    End Sub

#End Region

#Region " report data "

    ' Get report' data from db
    Private Sub GetData()
        ' Each data load opens its own connection, which is closed in Finally whether or not the
        ' query succeeds.
        Dim mcon As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim str_sql As String
            Dim ds As New DataSet
            Dim dt As New DataTable
            ' Invariant culture keeps the DataSet's formatting and comparisons independent of the
            ' user's regional settings.
            ds.Locale = System.Globalization.CultureInfo.InvariantCulture

            ' Argument order: post dates and their 1/0 flag; order dates and their flag; the
            ' from-beginning and full-exact flags; four free-text filters as MySQL parameters; the
            ' warehouse, customer and currency ids (-1 when not selected); the letter list of
            ' order types; and "," as its separator. Dates are sent even when their flag is 0.
            str_sql = "call prc_mater_consumpt_posted_orders_products_wares('" & _
                dtpPostDateFrom.Value.ToString("yyyy-MM-dd") & "','" & dtpPostDateTo.Value.ToString("yyyy-MM-dd") & "'," & _
                If(cbPostDate.Checked, "1", "0") & ",'" & _
                dtpOrderDateFrom.Value.ToString("yyyy-MM-dd") & "','" & dtpOrderDateTo.Value.ToString("yyyy-MM-dd") & "'," & _
                If(cbOrderDate.Checked, "1", "0") & "," & _
                If(rbFilterFromBegin.Checked, "1", "0") & "," & _
                If(cbFullExact.Checked, "1", "0") & "," & _
                "@product_name,@product_code,@post_doc_no,@order_doc_no," & _
                If(cmbWarehouse.SelectedIndex >= 0 And Trim(cmbWarehouse.Text) <> "", Trim(DirectCast(cmbWarehouse.Items(cmbWarehouse.SelectedIndex), Core.ValueText).Value.ToString), "-1") & "," & _
                If(cmbCustomer.SelectedIndex >= 0 And Trim(cmbCustomer.Text) <> "", Trim(DirectCast(cmbCustomer.Items(cmbCustomer.SelectedIndex), Core.ValueText).Value.ToString), "-1") & "," & _
                If(cmbCurrency.SelectedIndex >= 0 And Trim(cmbCurrency.Text) <> "", Trim(DirectCast(cmbCurrency.Items(cmbCurrency.SelectedIndex), Core.ValueText).Value.ToString), "-1") & ",'" & _
                strOrderTypesChecked & "', ',')"
            Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter(str_sql, mcon.Connection)
            ' The four free-text filters are bound to the @ placeholders in the call text, trimmed
            ' here.
            da.SelectCommand.Parameters.AddWithValue("@product_name", Trim(tbProductName.Text))
            da.SelectCommand.Parameters.AddWithValue("@product_code", Trim(tbProductCode.Text))
            da.SelectCommand.Parameters.AddWithValue("@post_doc_no", Trim(tbPostDocNo.Text))
            da.SelectCommand.Parameters.AddWithValue("@order_doc_no", Trim(tbOrderDocNo.Text))
            ds.Clear()
            ' The command timeout comes from the connection settings, so long report queries are
            ' not cut off at the default.
            da.SelectCommand.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
            da.Fill(ds)
            ds.Tables(0).TableName = "dtProductMaterials_table"

            ' Only the first result set is used. Its listed text columns pass through Charc_swli
            ' before binding.
            dt = GetLithunizatedTable(ds.Tables(0))

            ' The binding source keeps the converted table, so Drillthrough can hand the same rows
            ' to a subreport.
            dtProductMaterialsBindingSource.DataSource = dt

            ' Clearing first stops repeated previews from adding the data source again. The name
            ' "dsProductMaterials_table" must match the dataset name in the RDLC.
            ReportViewer.LocalReport.DataSources.Clear()
            ReportViewer.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("dsProductMaterials_table", dtProductMaterialsBindingSource.DataSource))

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.GetData")
        Finally
            mcon.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns a table with the same schema in which the listed text columns have been passed
    ''' through Core.CharsConversions.Charc_swli. If an error stops the loop, the rows imported so
    ''' far are returned.
    ''' </summary>
    Private Function GetLithunizatedTable(ByVal origin_table As DataTable) As DataTable
        Dim lithunizated_table As DataTable = origin_table.Clone()
        Try
            For Each origin_row_ As DataRow In origin_table.Rows
                For Each origin_column_ As DataColumn In origin_table.Columns
                    ' The negated chain of <> tests is true when the trimmed, lower-cased column
                    ' name is one of ware_code, ware_name, good_unit, post_num, post_warehouse,
                    ' ord_num, ord_customer, material_name, material_code or detail_name. The
                    ' OrElse adds unit_name. All other columns keep their values.
                    If Not ((LCase(Trim(origin_column_.ColumnName)) <> "ware_code") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "ware_name") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "good_unit") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "good_unit") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "post_num") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "post_warehouse") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "ord_num") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "ord_customer") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "material_name") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "material_code") AndAlso (LCase(Trim(origin_column_.ColumnName)) <> "detail_name")) OrElse (LCase(Trim(origin_column_.ColumnName)) = "unit_name") Then
                        ' Converts in place in the source row, so the source table changes as well
                        ' as the copy.
                        origin_row_.Item(origin_column_.ColumnName) = Core.CharsConversions.Charc_swli(origin_row_.Field(Of String)(origin_column_.ColumnName))
                    End If
                Next
                ' ImportRow copies the row's values and state into the cloned table after all of
                ' its columns are converted.
                lithunizated_table.ImportRow(origin_row_)
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.GetLithunizatedTable")
        End Try
        Return lithunizated_table
    End Function

#End Region

#Region " button preview "

    ''' <summary>
    ''' Order matters. SetVariableReportParameters also refreshes strOrderTypesChecked through
    ''' GetCheckedOrderTypesList, and GetData then puts that string into the stored procedure call.
    ''' RefreshReport renders only after both steps. Shown calls this directly when auto-fill is on.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            Cursor = Cursors.WaitCursor

            SetVariableReportParameters()
            GetData()
            ReportViewer.RefreshReport()

        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region " dates "

    Private Sub SetIntervalsOfDates()
        Try
            '  Get intervals of dates from parameter of user or default
            Dim value = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudPostingDatesIntervalMaterConsumptRep", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), "")
            ' An empty or "NULL" setting falls back to 30 days back. Otherwise the value is read
            ' as a number of days, negated and rounded by CInt: 45 gives 45 days ago, and 7.5
            ' gives CInt(-7.5) = -8, because CInt rounds halves to even.
            If Trim(value) = "" Or Trim(value) = "NULL" Then
                dtpPostDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpPostDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(CInt(CDbl(value) * -1))
            End If
            value = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudOrdersDatesIntervalMaterConsumptRep", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg(), "")
            If Trim(value) = "" Or Trim(value) = "NULL" Then
                dtpOrderDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpOrderDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(CInt(CDbl(value) * -1))
            End If
            ' Both ranges end at the current date and time.
            dtpPostDateTo.Value = Now
            dtpOrderDateTo.Value = Now

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.SetIntervalsOfDates")
        End Try
    End Sub
#End Region

#Region " FillCustomersList "

    ''' <summary>
    ''' Reloads the customer combo from prc_get_customers. Each row becomes a ValueText whose value
    ''' is adrid, the id GetData sends, and whose text is username after Charc_swli. A NULL name
    ''' becomes an empty text.
    ''' </summary>
    Private Sub FillCustomersList()
        Dim mCon As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim str_sql = "call prc_get_customers()"

            cmbCustomer.Items.Clear()

            Using mycommand_ As New MySql.Data.MySqlClient.MySqlCommand(str_sql, mCon.Connection)
                mycommand_.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                Using reader_ As MySql.Data.MySqlClient.MySqlDataReader = mycommand_.ExecuteReader()
                    While reader_.Read()
                        cmbCustomer.Items.Add(New Core.ValueText(CInt(If(IsDBNull(reader_("adrid")), "", reader_("adrid"))), Core.CharsConversions.Charc_swli(CStr(If(IsDBNull(reader_("username")), "", reader_("username"))))))
                    End While
                    reader_.Close()
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.FillContractorsList")
        Finally
            ' Close runs in Finally, after the reader and command have been disposed by their
            ' Using blocks.
            mCon.Connection.Close()
        End Try
    End Sub

#End Region

    ' Fill warehouses list
    Private Sub FillWarehousesList()
        ' Follows the same pattern as FillCustomersList, calling prc_get_warehouses(-1) with paid
        ' as the value and pavad as the converted text.
        Dim mCon As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim str_sql = "call prc_get_warehouses(-1)"

            cmbWarehouse.Items.Clear()

            Using mycommand_ As New MySql.Data.MySqlClient.MySqlCommand(str_sql, mCon.Connection)
                mycommand_.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                Using reader_ As MySql.Data.MySqlClient.MySqlDataReader = mycommand_.ExecuteReader()
                    While reader_.Read()
                        cmbWarehouse.Items.Add(New Core.ValueText(CInt(If(IsDBNull(reader_("paid")), "", reader_("paid"))), Core.CharsConversions.Charc_swli(CStr(If(IsDBNull(reader_("pavad")), "", reader_("pavad"))))))
                    End While
                    reader_.Close()
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.FillWarehousesList")
        Finally
            mCon.Connection.Close()
        End Try
    End Sub

#Region " FillCurrenciesList "

    ''' <summary>
    ''' Follows the same pattern as FillCustomersList, with valid as the value GetData sends and
    ''' valiuta as the converted text.
    ''' </summary>
    Private Sub FillCurrenciesList()
        Dim mCon As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim str_sql = "call prc_get_currencies()"

            cmbCurrency.Items.Clear()

            Using mycommand_ As New MySql.Data.MySqlClient.MySqlCommand(str_sql, mCon.Connection)
                mycommand_.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()
                Using reader_ As MySql.Data.MySqlClient.MySqlDataReader = mycommand_.ExecuteReader()
                    While reader_.Read()
                        cmbCurrency.Items.Add(New Core.ValueText(CInt(If(IsDBNull(reader_("valid")), "", reader_("valid"))), Core.CharsConversions.Charc_swli(CStr(If(IsDBNull(reader_("valiuta")), "", reader_("valiuta"))))))
                    End While
                    reader_.Close()
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.FillWarehousesList")
        Finally
            mCon.Connection.Close()
        End Try
    End Sub

#End Region

#Region " guides "

    ''' <summary>
    ''' Clears and reloads the order-type checklist from prc_get_guides_material_consumption. Each
    ''' item's value is the numeric code that OrderTypesListAsLiteras later turns into a letter, and
    ''' its text is the converted description. All items arrive unchecked, which
    ''' SetCheckedOrderTypesList relies on.
    ''' </summary>
    Private Sub FillGuides(ByVal attr As String)
        Dim mCon As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try

            cklbOrderTypes.Items.Clear()

            ' Set sql script
            Dim str_sql As String = "call prc_get_guides_material_consumption()"

            Using mycommand_ As New MySql.Data.MySqlClient.MySqlCommand(str_sql, mCon.Connection)

                mycommand_.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()

                Using reader_ As MySql.Data.MySqlClient.MySqlDataReader = mycommand_.ExecuteReader()

                    While reader_.Read()
                        cklbOrderTypes.Items.Add(New Core.ValueText(CInt(If(IsDBNull(reader_("code")), "", reader_("code"))), Core.CharsConversions.Charc_swli(CStr(If(IsDBNull(reader_("description")), "", reader_("description"))))))
                    End While

                    reader_.Close()
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.FillGuides")
        Finally
            mCon.Connection.Close()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shared by the three combo boxes. KeyDown fires before the text changes, so match is already
    ''' set when TextChanged runs for the same keystroke.
    ''' </summary>
    Private Sub cbWarehouse_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmbWarehouse.KeyDown, cmbCustomer.KeyDown, cmbCurrency.KeyDown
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
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_KeyDown")
        End Try
    End Sub

    Private Sub cbWarehouse_TextChanged(sender As Object, e As EventArgs) Handles cmbWarehouse.TextChanged, cmbCustomer.TextChanged, cmbCurrency.TextChanged
        Dim cb As ComboBox
        Dim i As Short
        Dim iv As Core.ValueText
        Try
            If match = True Then
                If TypeOf sender Is ComboBox Then
                    cb = CType(sender, ComboBox)
                    ' There is nothing to complete for blank text, so clearing a combo leaves it
                    ' empty.
                    If Trim(cb.Text) = "" Then Exit Sub
                    ' i keeps the typed length, so only the completed tail is selected afterwards.
                    i = CShort(Len(cb.Text))
                    For Each iv In cb.Items
                        ' Case-insensitive prefix match on each item's ToString. The first hit in
                        ' list order wins, and its Text replaces the typed text.
                        If iv.ToString.ToUpper.StartsWith(cb.Text.ToUpper) Then
                            cb.Text = iv.Text
                            cb.Focus()
                            ' Moves the caret left by the number of added characters, then
                            ' Shift+End selects to the end, so the suggested tail is highlighted
                            ' and the next keystroke replaces it. For example, "ka" (i = 2)
                            ' completed to a six-letter item sends "{left 4}+{End}".
                            SendKeys.Send("{left " & Len(cb.Text) - i & "}+{End}")
                            Exit For
                        End If
                    Next
                    cb = Nothing
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_TextChanged")
        End Try
    End Sub

#Region " Set UI "

    Protected Overrides Sub SetUI()
        ' Set UI language
        ' UserControls objects text
        Try
            ' The base captions are set first, then every caption on this form from the resource
            ' manager, each with a built-in default text.
            MyBase.SetUI()
            With ResMan
                ' Form
                Me.Text = .GetResourceString("tsmiMaterConsumpInOrdersProducts", "Medžiagų sunaudojimo užpajamuotiems užsakymų gaminiams ataskaita")

                '  GroupBox Periods
                gbPeriods.Text = .GetResourceString("gbPeriods", "Laikotarpiai")
                laPostDateFrom.Text = .GetResourceString("laPostDateFrom", "Pajamavimo data nuo")
                laOrderDateFrom.Text = .GetResourceString("laOrderDateFrom", "Užsakymo data nuo")
                ' Both "to" labels share the "laDateTo" key with the "to" word in the variable
                ' report parameters.
                laPostDateTo.Text = .GetResourceString("laDateTo", "iki")
                laOrderDateTo.Text = .GetResourceString("laDateTo", "iki")

                '  GroupBox Products
                gbProducts.Text = .GetResourceString("gbProductionProducts", "Gaminiai")
                laProductionProductName.Text = .GetResourceString("laProductionProductName", "Gaminio pavadinimas")
                laProductionProductCode.Text = .GetResourceString("laProductionProductCode", "Gaminio kodas")
                rbFilterFromBegin.Text = .GetResourceString("rbFilterFromBegin", "Pagal žodžio pradžią")
                rbFilterByFragment.Text = .GetResourceString("rbFilterByFragment", "Pagal žodžio fragmentą")
                cbFullExact.Text = .GetResourceString("cbFullExact", "Tik pilnas sutapimas")

                '  GroupBox Numbers
                gbNumbers.Text = .GetResourceString("gbNumbers", "Numeriai")
                laPostDocNo.Text = .GetResourceString("laPostDocNo", "Pajam.dok. Nr.")
                laOrderDocNo.Text = .GetResourceString("laOrderDocNo", "Užsakymo Nr.")

                laCustomer.Text = .GetResourceString("CustomerCustomer", "Užsakovas")
                laWarehouse.Text = .GetResourceString("laWarehouse", "Sandėlis")
                laCurrency.Text = .GetResourceString("laCurrency", "Valiuta")

                btnPreview.Text = .GetResourceString("Preview", "Peržiūra")

                laClearFilterCriteria.Text = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")

                laOrderTypes.Text = .GetResourceString("laOrderTypes", "Tipai")

            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.SetUI")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shared by both radio buttons. Fragment search cannot be combined with full exact match, so
    ''' the box is cleared and locked. Switching back only unlocks it and leaves it unchecked.
    ''' </summary>
    Private Sub rbFilterFromBegin_CheckedChanged(sender As Object, e As EventArgs) Handles rbFilterFromBegin.CheckedChanged, rbFilterByFragment.CheckedChanged
        Try
            If rbFilterByFragment.Checked Then
                cbFullExact.Checked = False
                cbFullExact.Enabled = False
            Else
                cbFullExact.Enabled = True
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_CheckedChanged")
        End Try
    End Sub

    Private Sub laClearFilterCriteria_Click(sender As Object, e As EventArgs) Handles laClearFilterCriteria.Click
        Try
            ' Info.WinApp.ClearFilter is applied to the filter panel. The three combo boxes are
            ' then blanked, so their non-blank-text tests fail and the preview sends -1 and the
            ' "all" captions for them.
            Info.WinApp.ClearFilter(SplitContainerHorizontalOuter.Panel1)
            cmbCustomer.Text = ""
            cmbCurrency.Text = ""
            cmbWarehouse.Text = ""
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_Click")
        End Try
    End Sub

    ' Set init value of check box AllNoneTypes
    Private Sub cbAllNoneTypesInitSet()
        Try
            ' While Tag is "n", cbAllNoneTypes_CheckedChanged exits at once. Setting Checked here
            ' therefore only mirrors the list and never checks or unchecks its items, and the Tag
            ' is reset afterwards.
            cbAllNoneTypes.Tag = "n"
            With cklbOrderTypes
                If .Items.Count = 0 Then
                    cbAllNoneTypes.Checked = False
                Else
                    ' Checked only when every item is checked: 5 of 5 gives True, 4 of 5 gives
                    ' False. An empty list always gives False.
                    cbAllNoneTypes.Checked = (.CheckedItems.Count = .Items.Count)
                End If
            End With
            cbAllNoneTypes.Tag = ""
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.cbAllNoneTypesInitSet")
        End Try
    End Sub

    ' Check or uncheck all order types
    Private Sub cbAllNoneTypes_CheckedChanged(sender As Object, e As EventArgs) Handles cbAllNoneTypes.CheckedChanged
        Try
            If TypeOf sender Is CheckBox Then
                With Me.cklbOrderTypes
                    Dim cb_all_none = CType(sender, CheckBox)
                    ' Programmatic sync from cbAllNoneTypesInitSet. Leaving here also skips the
                    ' refresh of sOrderTypesChecked below.
                    If cb_all_none.Tag = "n" Then
                        Exit Sub
                    End If
                    ' A user click applies the box's state to every item. Each SetItemChecked
                    ' raises ItemCheck, which queues the caption and all/none updates.
                    For i As Integer = 0 To .Items.Count - 1
                        If cb_all_none.Checked Then
                            .SetItemChecked(i, True)
                        Else
                            .SetItemChecked(i, False)
                        End If
                    Next
                End With
            End If
            ' Refreshed at once. The queued ItemCheck callbacks assign it again later from the
            ' same list.
            sOrderTypesChecked = GetCheckedOrderTypesList()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_CheckedChanged")
        End Try
    End Sub

    Private Sub tbProductName_MouseEnter(sender As Object, e As EventArgs) Handles tbProductName.MouseEnter, tbProductCode.MouseEnter, tbPostDocNo.MouseEnter, tbOrderDocNo.MouseEnter, cmbWarehouse.MouseEnter, cmbCustomer.MouseEnter, cmbCurrency.MouseEnter
        ' Tooltip
        Try
            ' Text boxes: the tooltip is cleared, then the full text is shown only when the first
            ' or last character is drawn beyond the control's width, meaning the text does not
            ' fit.
            If TypeOf sender Is TextBoxBase Then

                tt.Hide(CType(sender, TextBoxBase))
                tt.SetToolTip(CType(sender, TextBoxBase), String.Empty)
                With CType(sender, TextBoxBase)
                    If .Text <> tt.GetToolTip(CType(sender, TextBoxBase)) Then
                        Dim p1, p2 As Point
                        p1 = .GetPositionFromCharIndex(0)
                        ' Index of the last character, counted after CR/LF pairs and lone CRs are
                        ' removed from the text.
                        p2 = .GetPositionFromCharIndex(.Text.Replace(Chr(13) & Chr(10), "").Replace(Chr(13), "").Length - 1)
                        If p1.X > .Width OrElse p2.X > .Width Then
                            tt.SetToolTip(CType(sender, TextBoxBase), .Text)
                            tt.Show(.Text, CType(sender, TextBoxBase))
                        End If
                    End If
                End With
            ElseIf TypeOf sender Is ComboBox Then
                ' Combo boxes are measured with a Graphics made from the form's handle. The
                ' previous one is disposed first, so only one is held at a time.
                If g IsNot Nothing Then g.Dispose()
                g = Graphics.FromHwnd(Handle)
                tt.SetToolTip(CType(sender, ComboBox), String.Empty)
                tt.Hide(CType(sender, ComboBox))
                With CType(sender, ComboBox)
                    If .Text <> tt.GetToolTip(CType(sender, ComboBox)) Then
                        ' The tooltip appears when the measured text is wider than the combo box.
                        If g.MeasureString(.Text.Replace(Chr(13) & Chr(10), "").Replace(Chr(13), ""), .Font).Width > .Size.Width Then
                            tt.SetToolTip(CType(sender, ComboBox), .Text)
                            tt.Show(.Text, CType(sender, ComboBox))
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_MouseEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Hides and clears the tooltip, so the leaving control keeps no tooltip text until the next
    ''' hover sets it again.
    ''' </summary>
    Private Sub tbProductName_MouseLeave(sender As Object, e As EventArgs) Handles tbProductName.MouseLeave, tbProductCode.MouseLeave, tbPostDocNo.MouseLeave, tbOrderDocNo.MouseLeave, cmbWarehouse.MouseLeave, cmbCustomer.MouseLeave, cmbCurrency.MouseLeave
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
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_MouseLeave")
        End Try
    End Sub

    Private Sub gbProduct_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles gbProducts.Paint, gbNumbers.Paint, gbPeriods.Paint, gbOrderTypes.Paint
        Try
            Dim groupB_ As GroupBox = CType(sender, GroupBox)
            ' Wipes the whole group box surface to the control color and draws only the caption at
            ' the top-left in black. These boxes therefore show their title without the standard
            ' frame.
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(groupB_.Text, groupB_.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_Paint")
        End Try
    End Sub

    Private Sub laProductionProductName_Click(ByVal sender As Object, e As EventArgs) Handles laProductionProductName.Click, laProductionProductCode.Click, laPostDocNo.Click, laOrderDocNo.Click, laCustomer.Click, laWarehouse.Click, laCurrency.Click
        Try
            If TypeOf sender Is Label Then
                ' Passes the clicked label, together with the filter panel, to
                ' Info.WinApp.ClearOnLabelClick.
                Info.WinApp.ClearOnLabelClick(SplitContainerHorizontalOuter.Panel1, CType(sender, Label))
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_Click")
        End Try
    End Sub

    Private Sub cbPostDateFrom_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbPostDate.CheckedChanged, cbOrderDate.CheckedChanged
        Try
            ' Recomputes both date groups whichever check box fired, so all pickers and labels
            ' always match their check boxes. Shown calls this once with Nothing for the same
            ' reason.
            dtpPostDateFrom.Enabled = cbPostDate.Checked
            dtpPostDateTo.Enabled = cbPostDate.Checked
            laPostDateFrom.Enabled = cbPostDate.Checked
            laPostDateTo.Enabled = cbPostDate.Checked

            dtpOrderDateFrom.Enabled = cbOrderDate.Checked
            dtpOrderDateTo.Enabled = cbOrderDate.Checked
            laOrderDateFrom.Enabled = cbOrderDate.Checked
            laOrderDateTo.Enabled = cbOrderDate.Checked
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_CheckedChanged")
        End Try
    End Sub

    Private Sub cklbOrderTypes_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles cklbOrderTypes.ItemCheck
        Try
            ' ItemCheck fires before the item's new state is stored, so CheckedItems here still
            ' holds the old set. BeginInvoke defers the three updates until the change is applied,
            ' and they run in the order queued: caption, code string, all/none box.
            Me.BeginInvoke(New MethodInvoker(Sub()
                                                 ' The caption counts checked against total, for
                                                 ' example "(3 iš 12)", using the same separator word
                                                 ' as the page numbering.
                                                 gbOrderTypes.Text = ResMan.GetResourceString("gbOrderTypes", "Užsakymų tipai") & " (" & _
                                                          cklbOrderTypes.CheckedItems.Count.ToString & " " & ResMan.GetResourceString("PageSeparator", "iš") & " " & cklbOrderTypes.Items.Count.ToString & ")"
                                             End Sub))
            Me.BeginInvoke(New MethodInvoker(Sub()
                                                 sOrderTypesChecked = GetCheckedOrderTypesList()
                                             End Sub))
            Me.BeginInvoke(New MethodInvoker(Sub()
                                                 cbAllNoneTypesInitSet()
                                             End Sub))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep." + sender.name + "_ItemCheck")
        End Try
    End Sub

    Private Sub ReportViewer_Drillthrough(ByVal sender As Object, ByVal e As Microsoft.Reporting.WinForms.DrillthroughEventArgs) Handles ReportViewer.Drillthrough
        Try
            ' A drillthrough target report gets its data here: the same converted rows under the
            ' same data source name, plus the same display name as the main report.
            If TypeOf e.Report Is Microsoft.Reporting.WinForms.LocalReport Then
                Dim lr = DirectCast(e.Report, Microsoft.Reporting.WinForms.LocalReport)
                lr.DataSources.Clear()
                lr.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("dsProductMaterials_table", dtProductMaterialsBindingSource.DataSource))
                lr.DisplayName = ResMan.GetResourceString("tbpMaterConsumpInOrdersProductsReportUC", "MEDŽIAGŲ SUNAUDOJIMO UŽPAJAMUOTIEMS UŽSAKYMŲ GAMINIAMS ATASKAITA")
            End If

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMaterConsumptInOrdersProductsRep.ReportViewer_Drillthrough")
        End Try
    End Sub

End Class
