' Main MDI window of the application. On load it opens the main connection, applies the stored UI
' language, relabels the menus through ResMan, and shows or disables menus according to the
' company configuration. It then hands the first reachable menu's form name to FormByName. Most
' menu handlers open one form in one of three ways: as a maximised MDI child, as a modeless window
' owned by this form, or as a modal dialog that is disposed after it closes. The three language
' items share one handler, which sets ResMan.CompanyLanguage, reruns SetUI and closes the open
' windows. TsmiToFormName and FormNameToTsmi are hand-kept lookup tables between menu items and
' form class names, and GetMenues collects the menu tree that the startup lookup scans.
Imports JalbeRa
Imports GarveDex

Public Class frmMainCytaNo
    ''' <summary>
    ''' Startup order matters here. The connection is opened first, then the language is applied and
    ''' the texts are set, then ShowMenus and DisableMenus run, and only then is the menu tree
    ''' scanned. The scan reads each item's Available flag, so it has to see the menus as
    ''' configured.
    ''' </summary>
    Private Sub FrmMainCytaNo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Try
                ' This has its own Try so that a failed open ends startup quietly. The form closes
                ' and the rest of Load is skipped, and the outer handler never reports it.
                If cnMain.Connection.State <> ConnectionState.Open Then cnMain.Connection.Open()
            Catch
                Me.Close()
                Exit Sub
            End Try
            Me.WindowState = FormWindowState.Maximized
            Me.ShowIcon = True

            Dim args As String() = Environment.GetCommandLineArgs()

            ' SetResourceManager goes through tsmiLithuanian_Click, which calls SetUI itself. So
            ' on a recognised language, SetUI runs twice during Load, and the second run on the
            ' next line relabels everything again.
            SetResourceManager()
            SetUI()
            ' The company's configured main menus are shown, and its disabled ones disabled.
            Info.WinApp.ShowMenus(Me)
            Info.WinApp.DisableMenus(Me)

            ' This list is filled in pre-order: each item comes before its drop-down children.
            ' Items that are not Available are left out together with everything beneath them.
            Dim Menues As New List(Of ToolStripItem)

            For Each MainMenuItem As ToolStripMenuItem In MainMenuStrip1.Items
                GetMenues(MainMenuItem, Menues)
            Next

            ' Only the first collected item that has a form name in TsmiToFormName is used; Exit
            ' For stops the search there. For example, if the first visible top-level menu's first
            ' visible child is tsmiMeetingPlanReport, "frmMeetingPlanReport" is passed and the
            ' scan ends.
            For Each tsmi In Menues
                If TsmiToFormName(tsmi) <> "" Then
                    JalbeRa.Controls.Forms.FormByName(TsmiToFormName(tsmi), Me)
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Any failure after the connection step is reported with ExceptionMessage and a
            ' location tag instead of being thrown out of Load.
            Core.Exception.ExceptionMessage(ex.Message, "FrmMainCytaNo.Load")
        End Try
    End Sub
    ''' <summary>
    ''' Maps the trimmed stored language code to the matching menu item, then calls the shared
    ''' language handler with that item as sender. The handler decides the language by the sender's
    ''' name, so the method name tsmiLithuanian_Click does not limit it to Lithuanian. A code other
    ''' than blank, "lt-LT", "en-US" or "ru-RU" matches no branch, so nothing is checked or changed.
    ''' </summary>
    Protected Sub SetResourceManager()
        Try
            If Trim(ResMan.CompanyLanguage) = "" Then
                ' A blank stored language is first saved as "lt-LT" through
                ' SetCompanyLanguageToWinReg, so the next start finds a value. Lithuanian is then
                ' applied.
                JalbeRa.MySQL.ConnInfo.SetCompanyLanguageToWinReg("lt-LT")
                tsmiLithuanian_Click(tsmiLithuanian, Nothing)
            ElseIf Trim(ResMan.CompanyLanguage) = "lt-LT" Then
                tsmiLithuanian_Click(tsmiLithuanian, Nothing)
            ElseIf Trim(ResMan.CompanyLanguage) = "en-US" Then
                tsmiLithuanian_Click(tsmiEnglish, Nothing)
            ElseIf Trim(ResMan.CompanyLanguage) = "ru-RU" Then
                tsmiLithuanian_Click(tsmiRussian, Nothing)
            End If

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.SetResourceManager")
        End Try
    End Sub

    ''' <summary>
    ''' Calls the base SetUI first, then sets the window title and every menu caption for the
    ''' current ResMan language.
    ''' </summary>
    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            ' Uses a separate connection for the title lookup. Connect is called only when
            ' CheckCommandLineArguments returns True, and the connection is closed again once the
            ' title is set.
            Dim conn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
            If Core.CommandLineArguments.CheckCommandLineArguments() Then
                conn.Connect()
            End If

            ' The company name for the title comes from the database function fnc_get_company_name
            ' when that routine exists; otherwise it comes from GetMainCompNameFromWinReg.
            ' Example: a ProductName of "App" and a function result of "Co" give the title "App
            ' (Co)".
            If JalbeRa.MySQL.DB.ExistStoredProcedure("fnc_get_company_name", conn.Connection) Then
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand("select fnc_get_company_name()", conn.Connection)
                    Text = My.Application.Info.ProductName & " (" & cmd.ExecuteScalar & ")"
                End Using
            Else
                Text = My.Application.Info.ProductName & " (" & JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & ")"
            End If
            If conn.Connection.State = ConnectionState.Open Then conn.Connection.Close()

            ' Each GetResourceString call takes a resource key and a Lithuanian fallback text.
            ' tsmiProductionReports and tsmiWarehouseReports share the key "Reports", so both
            ' always show the same caption.
            With ResMan
                tsmiWarehouse.Text = .GetResourceString("tsmiWarehouse", "Sandėlis")
                tsmiConsignGoods.Text = .GetResourceString("tsmiConsignGoods", "Konsignacinių prekių sąrašas")
                tsmiPostingSoldConsignGoods.Text = .GetResourceString("tsmiPostingSoldConsignGoods", "Parduotų konsignacinių prekių galutinis užpajamavimas pagal iš konsignantų gautas sąskaitas-faktūras")
                tsmiProduction.Text = .GetResourceString("tsmiProduction", "Gamyba")
                tsmiProductionReports.Text = .GetResourceString("Reports", "Ataskaitos")
                tsmiWarehouseReports.Text = .GetResourceString("Reports", "Ataskaitos")
                tsmiProductionProfitabilityReport.Text = .GetResourceString("tsmiProductionProfitabilityReport", "Gamybos pelningumo ataskaita")
                tsmiConsignation.Text = .GetResourceString("tsmiConsignation", "Konsignacija")
                tsmiIntrastat.Text = .GetResourceString("tsmiIntrastat", "Intrastatas")
                tsmiIntrastatDispatches.Text = .GetResourceString("tsmiIntrastatDispatches", "Intrastato išvežimo ataskaita")
                tsmiIntrastatArrivals.Text = .GetResourceString("tsmiIntrastatArrivals", "Intrastato įvežimo ataskaita")
                tsmiResidualsMovementsReport.Text = .GetResourceString("tsmiResidualsMovementsReport", "Materialių vertybių judėjimas per periodą")
                tsmiOperationsManagement.Text = .GetResourceString("tsmiOperationsManagement", "Operacijų valdymas")
                tsmiOperationsWorkflowAccounts.Text = .GetResourceString("tsmiOperationsWorkflowAccounts", "Operacijų eiga ir paskyros")
                tsmiProductionPlanning.Text = .GetResourceString("tsmiProductionPlanning", "Planavimas")
                tsmiSubgroupsProductionCapacityDuringWeeks.Text = .GetResourceString("tsmiSubgroupsProductionCapacityDuringWeeks", "Gamybiniai pajėgumai")
                tsmiProductionPlanReport.Text = .GetResourceString("tsmiProductionPlanReport", "Gamybos plano ataskaita")
                tsmiMaterConsumptInOrdersProducts.Text = .GetResourceString("tsmiMaterConsumpInOrdersProducts", "Medžiagų sunaudojimo užpajamuotiems užsakymų gaminiams ataskaita")
                tsmiCommerce.Text = .GetResourceString("tsmiCommerce", "Komercija")
                tsmiCommerceReports.Text = .GetResourceString("tsmiCommerceReports", "Ataskaitos")
                tsmiOrdersDelaysReport.Text = .GetResourceString("tsmiOrdersDelaysReport", "Užsakymų vėlavimų ataskaita")
                tsmiSupply.Text = .GetResourceString("tsmiSupply", "Tiekimas")
                tsmiSupplyReports.Text = .GetResourceString("tsmiSupplyReports", "Ataskaitos")
                tsmiSupplierDeliveryReport.Text = .GetResourceString("tsmiSupplierDeliveryReport", "Tiekėjo pristatymo ataskaita")
                tsmiCrmClients.Text = .GetResourceString("tsmiCrmClients", "CRM (Klientai)")
                tsmiMeetingPlanReport.Text = .GetResourceString("tsmiMeetingPlanReport", "Susitikimų planas")
                tsmiPackages.Text = .GetResourceString("tsmiPackages", "Pakuočių apskaitos ataskaita")
                tsmiWindows.Text = .GetResourceString("tsmiWindows", "Langai")
                tsmiCascade.Text = .GetResourceString("tsmiCascade", "Kaskadu")
                tsmiTileVertical.Text = .GetResourceString("tsmiTileVertical", "Vertikaliai")
                tsmiTileHorizontal.Text = .GetResourceString("tsmiTileHorizontal", "Horizontaliai")
                tsmiCloseLastWindow.Text = .GetResourceString("tsmiCloseLastWindow", "Uždaryti paskutinį")
                tsmiCloseAllWindows.Text = .GetResourceString("tsmiCloseAllWindows", "Uždaryti visus")
                tsmiProjects.Text = .GetResourceString("tsmiProjects", "Projektai")
                tsmiProjectManagement.Text = .GetResourceString("tsmiProjectManagement", "Projektų vykdymo valdymas")
                ' From here on, a few items use their own Name as the key and their current Text
                ' as the fallback. If a key is missing in the newly chosen language, the caption
                ' left by the previous call stays in place.
                tsmiRent.Text = .GetResourceString(tsmiRent.Name, tsmiRent.Text)
                tsmiRentReport.Text = .GetResourceString(tsmiRentReport.Name, tsmiRentReport.Text)
                tsmiRentReport1.Text = .GetResourceString(tsmiRentReport1.Name, tsmiRentReport1.Text)
                tsmiRentReport2.Text = .GetResourceString(tsmiRentReport2.Name, tsmiRentReport2.Text)
                tsmiBookkeeping.Text = .GetResourceString(tsmiBookkeeping.Name, tsmiBookkeeping.Text)
                tsmiTransactionLogSheet.Text = .GetResourceString(tsmiTransactionLogSheet.Name, tsmiTransactionLogSheet.Text)
                tsmiCirculationReport.Text = .GetResourceString(tsmiCirculationReport.Name, tsmiCirculationReport.Text)
                tsmiTemplates.Text = .GetResourceString(tsmiTemplates.Name, tsmiTemplates.Text)
                tsmiSpecial.Text = .GetResourceString("tsmiSpecial", "Specialus")
                tsmiLanguage.Text = .GetResourceString("tsmiLanguage", "Kalba")
                tsmiHelp.Text = .GetResourceString("tsmiHelp", "Pagalba")
                tsmiLithuanian.Text = .GetResourceString("tsmiLithuanian", "Lietuvių")
                tsmiEnglish.Text = .GetResourceString("tsmiEnglish", "Anglų")
                tsmiRussian.Text = .GetResourceString("tsmiRussian", "Rusų")
                tsmiParameters.Text = .GetResourceString("tsmiParameters", "Parametrai")
                ' The employee caption is rebuilt only when a stored employee uid is non-blank,
                ' giving "<label>: <name> <surname> (<uid>)". With a blank uid, the item keeps
                ' whatever text it already had.
                If Trim(JalbeRa.MySQL.ConnInfo.GetConnEmplUidFromWinReg) <> "" Then tsmiEmployee.Text = .GetResourceString("tsmiEmployee", "Darbuotojas") & ": " _
                     & JalbeRa.MySQL.ConnInfo.GetConnEmplNameFromWinReg & " " & JalbeRa.MySQL.ConnInfo.GetConnEmplSurnameFromWinReg _
                     & " (" & JalbeRa.MySQL.ConnInfo.GetConnEmplUidFromWinReg & ")"
                ' Unlike the employee caption, the division caption is always rebuilt, even when
                ' the stored division is empty, which leaves just "<label>: ".
                tsmiDivision.Text = .GetResourceString("tsmiDivision", "Padalinys") & ": " _
                    & JalbeRa.MySQL.ConnInfo.GetConnEmplDivisionFromWinReg
                tsmiEndOfWork.Text = .GetResourceString("tsmiEndOfWork", "Darbo pabaiga")
                tsmiAbout.Text = .GetResourceString("tsmiAbout", "Apie...")
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.SetUI")
        End Try
    End Sub
    ''' <summary>
    ''' Shows the parameters dialog modally with a wait cursor. The Finally block restores the
    ''' default cursor whether or not the dialog throws.
    ''' </summary>
    Private Sub tsmiParameters_Click(sender As Object, e As EventArgs) Handles tsmiParameters.Click
        Try
            Cursor = Cursors.WaitCursor
            ' frmParameters is used by its class name, which in VB refers to the form's default
            ' instance rather than a new object.
            frmParameters.ShowDialog()
        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiParameters_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens a new modeless window owned by this form, not an MDI child. It is maximised after
    ''' Show, so it first appears at its designed size.
    ''' </summary>
    Private Sub tsmiProjectManagement_Click(sender As Object, e As EventArgs) Handles tsmiProjectManagement.Click
        Dim frm As New frmBuilding
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' Modal dialog: ShowDialog returns only after the user closes the form. A form shown modally
    ''' is not disposed on close, which is why Dispose follows.
    ''' </summary>
    Private Sub SankaupinėToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmiSankaupine.Click
        Dim frm As New FormAccumulationReport
        frm.WindowState = FormWindowState.Maximized
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub
    Private Sub tsmiAccountStatementReport_Click(sender As Object, e As EventArgs)
        Try
            Dim frm As New FormAccumulationReport
            frm.ShowDialog(Me)
            frm.Dispose()
            frm.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiAccountStatementReport_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Same modal-then-dispose pattern as above, with the form maximised before it is shown. A
    ''' failure is reported rather than thrown.
    ''' </summary>
    Private Sub TsmiRentReport1_Click(sender As Object, e As EventArgs) Handles tsmiRentReport1.Click
        Try
            Dim frm As New FormRent
            frm.WindowState = FormWindowState.Maximized
            frm.ShowDialog(Me)
            frm.Dispose()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.TsmiRentReport1_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Same modal-then-dispose pattern, but the form is shown at its designed size.
    ''' </summary>
    Private Sub TsmiRentReport2_Click(sender As Object, e As EventArgs) Handles tsmiRentReport2.Click
        Try
            Dim frm As New BillReport
            frm.ShowDialog(Me)
            frm.Dispose()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.TsmiRentReport2_Click")
        End Try
    End Sub
    Private Sub tsmiAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiAbout.Click
        Try
            frmAboutCytaNo.ShowDialog()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiAbout_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Uses the form's VB default instance as an MDI child. While that instance is alive, repeated
    ''' clicks reuse the same window instead of opening a second one.
    ''' </summary>
    Private Sub tsmiConsignGoods_Click(sender As Object, e As EventArgs) Handles tsmiConsignGoods.Click
        Try
            With frmConsignGoods
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .ShowIcon = True
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiConsignGoods_Click")
        End Try
    End Sub
    Private Sub tsmiPostingSoldConsignGoods_Click(sender As Object, e As EventArgs) Handles tsmiPostingSoldConsignGoods.Click
        Try
            With frmConsignation1
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiPostingSoldConsignGoods_Click")
        End Try
    End Sub
    Private Sub tsmiProductionProfitabilityReport_Click(sender As Object, e As EventArgs) Handles tsmiProductionProfitabilityReport.Click
        Try
            With frmProductionProfitabilityReport
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiProductionProfitabilityReport_Click")
        End Try
    End Sub
    Private Sub tsmiMaterConsumptInOrdersProducts_Click(sender As Object, e As EventArgs) Handles tsmiMaterConsumptInOrdersProducts.Click
        Try
            With frmMaterConsumptInOrdersProductsRep
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiMaterConsumptInOrdersProducts_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Shared by all three language items. It checks only the clicked item, sets
    ''' ResMan.CompanyLanguage, relabels the UI and closes open windows. SetResourceManager also
    ''' calls it directly, with a menu item as sender and Nothing as the event args.
    ''' </summary>
    Private Sub tsmiLithuanian_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiLithuanian.Click, tsmiEnglish.Click, tsmiRussian.Click
        Try
            ' A sender that is not a ToolStripMenuItem is ignored entirely. Because sender is an
            ' Object, the later .name reads are late-bound.
            If TypeOf (sender) Is ToolStripMenuItem Then
                tsmiLithuanian.Checked = False
                tsmiEnglish.Checked = False
                tsmiRussian.Checked = False
                ' All three items were just unchecked, so the Not Checked test always passes. Only
                ' the item whose lowercased, trimmed name matches ends up checked.
                If (LCase(Trim(sender.name)) = "tsmilithuanian") And (Not tsmiLithuanian.Checked) Then tsmiLithuanian.Checked = True
                If (LCase(Trim(sender.name)) = "tsmienglish") And (Not tsmiEnglish.Checked) Then tsmiEnglish.Checked = True
                If (LCase(Trim(sender.name)) = "tsmirussian") And (Not tsmiRussian.Checked) Then tsmiRussian.Checked = True

                ' The sender's name picks the culture code. Example: tsmiEnglish gives
                ' "tsmienglish", which gives "en-US". An item name outside the three gives "".
                ResMan.CompanyLanguage = If(LCase(Trim(sender.name)) = "tsmilithuanian", "lt-LT",
                If(LCase(Trim(sender.name)) = "tsmienglish", "en-US",
                If(LCase(Trim(sender.name)) = "tsmirussian", "ru-RU", "")))
                ' SetUI runs after the language is set, so every caption is read in the new
                ' language.
                SetUI()
                ' Passes the same sender and args on to the close-all-windows handler, so the base
                ' close-all runs after every language change, including the one made at startup.
                tsmiCloseAllWindows_Click(sender, e)
            End If

        Catch ex As Exception
            ' The error location is built from the sender's name, for example
            ' "frmMainCytaNo.tsmiRussian_Click".
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo." & sender.name & "_Click")
        End Try
    End Sub
    Private Sub tsmiIntrastatDispatches_Click(sender As Object, e As EventArgs) Handles tsmiIntrastatDispatches.Click
        Try
            With frmIntrastatDispatches
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiIntrastatDispatches_Click")
        End Try
    End Sub
    Private Sub tsmiTransactionLogSheet_Click(sender As Object, e As EventArgs) Handles tsmiTransactionLogSheet.Click
        Try
            With FormTransactionLogSheet
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiTransactionLogSheet_Click")
        End Try
    End Sub
    Private Sub tsmiCirculationReport_Click(sender As Object, e As EventArgs) Handles tsmiCirculationReport.Click
        Try
            With FormCirculationReport
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiCirculationReport_Click")
        End Try
    End Sub
    Private Sub tsmiIntrastatArrivals_Click(sender As Object, e As EventArgs) Handles tsmiIntrastatArrivals.Click
        Try
            With frmIntrastatArrivals
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiIntrastatArrivals_Click")
        End Try
    End Sub
    Private Sub tsmiSubgroupsProductionCapacityDuringWeeks_Click(sender As Object, e As EventArgs) Handles tsmiSubgroupsProductionCapacityDuringWeeks.Click
        Try
            With frmSubgrProdCapacPerWeeks
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiSubgroupsProductionCapacityDuringWeeks_Click")
        End Try
    End Sub
    Private Sub tsmiProductionPlanReport_Click(sender As Object, e As EventArgs) Handles tsmiProductionPlanReport.Click
        Try
            With frmProductionPlanReport
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiProductionPlanReport_Click")
        End Try
    End Sub
    ''' <summary>
    ''' With New creates a fresh form on every click, so repeated clicks open more windows. The
    ''' handlers above that use default instances reuse one window instead.
    ''' </summary>
    Private Sub tsmiOrdersDelaysReports_Click(sender As Object, e As EventArgs) Handles tsmiOrdersDelaysReport.Click
        Try
            With New frmOrdersDelaysReport
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiOrdersDelaysReports_Click")
        End Try
    End Sub
    Private Sub tsmiResidualsMovementsReport_Click(sender As Object, e As EventArgs) Handles tsmiResidualsMovementsReport.Click
        Try
            With New frmResidualsMovementsReport
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiResidualsMovementsReport_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Opens a new instance modally with this form as owner.
    ''' </summary>
    Private Sub tsmiPersonnelProjectPlanning_Click(sender As Object, e As EventArgs) Handles tsmiPersonnelProjectPlanning.Click
        Try
            Dim frm As New FrmPersonnelProjectPlanning
            frm.ShowDialog(Me)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiPersonnelProjectPlanningNew_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Before opening the operations form, this checks that the catalogue has exactly one group
    ''' with code OVES. It reads the count from prc_get_cat_gr_cnt_with_code_oves and stops with a
    ''' message for any other count.
    ''' </summary>
    Private Sub tsmiOperationsWorkflowAccounts_Click(sender As Object, e As EventArgs) Handles tsmiOperationsWorkflowAccounts.Click
        Dim conn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim sqlString As String = "call prc_get_cat_gr_cnt_with_code_oves()"

            Dim CatGrWithCodeOVESCount As String = ""
            Using command As New MySql.Data.MySqlClient.MySqlCommand(sqlString, conn.Connection)
                ' The command timeout comes from the configured MySQL data timeout rather than the
                ' provider default.
                command.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                Using reader As MySql.Data.MySqlClient.MySqlDataReader = command.ExecuteReader

                    If reader.Read Then
                        ' Only the first row is read. A DBNull count, or no row at all, leaves the
                        ' string empty.
                        CatGrWithCodeOVESCount = If(IsDBNull(reader("cat_gr_cnt")), "", reader("cat_gr_cnt"))
                    End If
                    reader.Close()

                End Using
            End Using
            ' The count string is converted with CDbl. An empty string does not convert, so that
            ' case ends in the Catch below rather than in either message.
            If CDbl(CatGrWithCodeOVESCount) = 0 Then
                MsgBox(ResMan.GetResourceString("OVES0", "Kataloge nėra grupių su kodu OVES"), vbInformation, ResMan.GetResourceString("strMessage", "Pranešimas"))
                Exit Sub
            ElseIf CDbl(CatGrWithCodeOVESCount) > 1 Then
                MsgBox(ResMan.GetResourceString("OVES_MoreThan1", "Kataloge ne viena grupė su kodu OVES, bet") & " " & CatGrWithCodeOVESCount.ToString, vbInformation, ResMan.GetResourceString("strMessage", "Pranešimas"))
                Exit Sub
            End If
            ' The form is a new instance from the RalviZa namespace, opened as a maximised MDI
            ' child.
            Dim frm As New RalviZa.frmProdOperOrders
            With frm
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiOperationsWorkflowAccounts_Click")
        Finally
            ' The connection is closed in every case, including the early Exit Sub paths and
            ' exceptions.
            conn.Connection.Close()
        End Try
    End Sub
    Private Sub tsmiMeetingPlanReport_Click(sender As Object, e As EventArgs) Handles tsmiMeetingPlanReport.Click
        Try
            With New frmMeetingPlanReport
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiMeetingPlanReport_Click")
        End Try
    End Sub
    Private Sub tsmiSupplierDeliveryReport_Click(sender As Object, e As EventArgs) Handles tsmiSupplierDeliveryReport.Click
        Try
            With New frmSupplierDeliveryReport
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiSupplierDeliveryReport_Click")
        End Try
    End Sub
    Private Sub tsmiPackages_Click(sender As Object, e As EventArgs) Handles tsmiPackages.Click
        Try
            With New frmPackagesReport
                .MdiParent = Me
                .WindowState = FormWindowState.Maximized
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiPackages_Click")
        End Try
    End Sub
    ''' <summary>
    ''' A new MDI child shown at its designed size. Unlike the nearby report handlers, it is not
    ''' maximised.
    ''' </summary>
    Private Sub tsmiTemplates_Click(sender As Object, e As EventArgs) Handles tsmiTemplates.Click
        Try
            With New FormTemplates
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiTemplates_Click")
        End Try
    End Sub
    ''' <summary>
    ''' This handler and the following ones without Try open a new modeless window owned by this
    ''' form and then maximise it. An exception here is not caught locally.
    ''' </summary>
    Private Sub tsmiDienosAtaskaita_Click(sender As Object, e As EventArgs) Handles tsmiDienosAtaskaita.Click
        Dim frm As New frmDienosAtaskaita
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized


    End Sub
    Private Sub PrekiuVietosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmiPrekiuVietos.Click
        Dim frm As New FrmProductLocation
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized

    End Sub
    Private Sub GamybųGrafikaiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmiGamybStatist.Click
        Dim frm As New FrmManufactureStatistic
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized
    End Sub
    Private Sub tsmiKonkursBusen_Click(sender As Object, e As EventArgs) Handles tsmiKonkursBusen.Click
        Dim frm As New frmKonkursBusenos
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized
    End Sub
    Private Sub tsmiStakliuStat_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub tsmiGamKriaut_Click(sender As Object, e As EventArgs) Handles tsmiGamKriaut.Click
        Dim frm As New frmGamKriaute
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized
    End Sub
    Private Sub tsmiDUdarb_Click_1(sender As Object, e As EventArgs) Handles tsmiDUdarb.Click
        Dim frm As New frmDuDarbuotojai
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized
    End Sub
    Private Sub tsmiDUtb_Click(sender As Object, e As EventArgs) Handles tsmiDUtb.Click
        Dim frm As New frmDUTabelis
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized
    End Sub
    Private Sub tsmiDUsk_Click_2(sender As Object, e As EventArgs) Handles tsmiDUsk.Click
        Dim frm As New frmMenMok
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized
    End Sub
    Private Sub tsmiDUnu_Click_1(sender As Object, e As EventArgs) Handles tsmiDUnu.Click
        Dim frm As New frmDUNustatymai
        frm.Show(Me)
        frm.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' ShowIcon and WindowState are set after Show, so the window first appears with its designed
    ''' settings and then changes.
    ''' </summary>
    Private Sub TsmiMechGraf_Click(sender As Object, e As EventArgs) Handles tsmiMechGraf.Click
        Try
            Dim frm As New FormMechGraph
            frm.Show(Me)
            frm.ShowIcon = True
            frm.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.TsmiMechGraf_Click")
        End Try
    End Sub
    Private Sub TsmiDirbtasLaikas_Click(sender As Object, e As EventArgs) Handles tsmiDirbtasLaikas.Click
        Try
            Dim frm As New FormWages
            frm.Show(Me)
            frm.ShowIcon = True
            frm.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.TsmiDirbtasLaikas_Click")
        End Try
    End Sub
    Private Sub TsmiWarehouseRemainder_Click(sender As Object, e As EventArgs) Handles tsmiWarehouseRemainder.Click
        ' "full" mode. The next handler opens the same form in its dated mode. Both are modal and
        ' not disposed here.
        Dim frm As New FormWarehouseRemainder("full")
        frm.ShowIcon = True
        frm.WindowState = FormWindowState.Maximized
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' The same form in its dated mode (any mode but "full"): the stock of each bunker on the date
    ''' picked, under the form's own title "Bunkerių judėjimų ataskaita".
    ''' </summary>
    Private Sub TsmiWarehouseMovement_Click(sender As Object, e As EventArgs) Handles tsmiWarehouseMovement.Click
        Dim frm As New FormWarehouseRemainder("date")
        frm.ShowIcon = True
        frm.WindowState = FormWindowState.Maximized
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Opens the form's VB default instance modally.
    ''' </summary>
    Private Sub tsmiActivityDocuments_Click(sender As Object, e As EventArgs) Handles tsmiActivityDocuments.Click
        Try
            FormDocuments.ShowDialog()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiActivityDocuments_Click")
        End Try
    End Sub
    Private Sub tsmiDarbuUzduotys_Click(sender As Object, e As EventArgs) Handles tsmiDarbuUzduotys.Click
        Try
            FormWorkTask.ShowDialog()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiDarbuUzduotys_Click")
        End Try
    End Sub
    ''' <summary>
    ''' These window-arrangement items only forward to the base class handlers, adding this form's
    ''' error reporting around them.
    ''' </summary>
    Private Sub tsmiCascade_Click(sender As Object, e As EventArgs) Handles tsmiCascade.Click
        Try
            MyBase.CascadeToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiCascade_Click")
        End Try
    End Sub
    Private Sub tsmiTileVertical_Click(sender As Object, e As EventArgs) Handles tsmiTileVertical.Click
        Try
            MyBase.TileVerticalToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiTileVertical_Click")
        End Try
    End Sub
    Private Sub tsmiTileHorizontal_Click(sender As Object, e As EventArgs) Handles tsmiTileHorizontal.Click
        Try
            MyBase.TileHorizontalToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiTileHorizontal_Click")
        End Try
    End Sub
    Private Sub tsmiCloseLastWindow_Click(sender As Object, e As EventArgs) Handles tsmiCloseLastWindow.Click
        Try
            MyBase.CloseActiveToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiCloseLastWindow_Click")
        End Try
    End Sub
    Private Sub tsmiCloseAllWindows_Click(sender As Object, e As EventArgs) Handles tsmiCloseAllWindows.Click
        Try
            MyBase.CloseAllToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiCloseAllWindows_Click")
        End Try
    End Sub
    Private Sub tsmiHelp_Click(sender As Object, e As EventArgs) Handles tsmiHelp.Click
        Try
            ' Help needs both the strHelpPath directory and cytano.chm inside it. Each missing
            ' piece gives its own message.
            If IO.Directory.Exists(strHelpPath) Then
                ' The path is strHelpPath plus the platform separator plus cytano.chm. For
                ' example, strHelpPath "Help" on Windows gives "Help\cytano.chm", which opens at
                ' its table of contents.
                If My.Computer.FileSystem.FileExists(strHelpPath & IO.Path.DirectorySeparatorChar & "cytano.chm") Then
                    Help.ShowHelp(ParentForm, strHelpPath & IO.Path.DirectorySeparatorChar & "cytano.chm", HelpNavigator.TableOfContents, Nothing)
                Else
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("HelpSubfolderNotContainsHelpFile", "Help pakatalogyje nėra pagalbos failo."), My.Application.Info.ProductName, System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information)
                End If
            Else
                System.Windows.MessageBox.Show(ResMan.GetResourceString("HelpSubfolderNotExists", "Visai nėra Help pakatalogio."), My.Application.Info.ProductName, System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information)
            End If

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiHelp_Click")
        End Try
    End Sub
    Private Sub tsmiEndOfWork_Click(sender As Object, e As EventArgs) Handles tsmiEndOfWork.Click
        Try
            ' Asks through the WPF MessageBox. The result is compared as an integer with
            ' MessageBoxResult.Yes.
            Dim res As Integer = CInt(System.Windows.MessageBox.Show(ResMan.GetResourceString("EndOfWorkQuestion", "Baigti darbą?"), My.Application.Info.ProductName, System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question))
            If res = CInt(System.Windows.MessageBoxResult.Yes) Then
                ' Disconnect runs before End because the End statement stops the process at once,
                ' without raising FormClosing, so the closing handler's disconnect would not run.
                cnMain.Disconnect()
                End
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.tsmiEndOfWork_Click")
        End Try
    End Sub
    ''' <summary>
    ''' On a normal close, the main connection is disconnected. When ResMan is Nothing, the handler
    ''' returns without touching cnMain.
    ''' </summary>
    Public Sub frmMainCytaNo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If ResMan Is Nothing Then Exit Sub
            cnMain.Disconnect()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmMainCytaNo.FormClosing")
        End Try

    End Sub
    ''' <summary>
    ''' Lookup from a form class name to its menu item, returning Nothing for any name not listed.
    ''' It is kept by hand and is not an exact inverse of TsmiToFormName. For example, "frmBuilding"
    ''' gives tsmiSankaupine here, while TsmiToFormName gives "frmBuilding" for both
    ''' tsmiProjectManagement and tsmiSankaupine. FormDocuments and FormWorkTask appear only in the
    ''' other direction.
    ''' </summary>
    Private Function FormNameToTsmi(formName As String) As ToolStripMenuItem
        Select Case formName
            Case "frmMeetingPlanReport"
                Return tsmiMeetingPlanReport
            Case "frmSupplierDeliveryReport"
                Return tsmiSupplierDeliveryReport
            Case "frmOrdersDelaysReport"
                Return tsmiOrdersDelaysReport
            Case "frmConsignGoods"
                Return tsmiConsignGoods
            Case "frmConsignation1"
                Return tsmiPostingSoldConsignGoods
            Case "frmIntrastatDispatches"
                Return tsmiIntrastatDispatches
            Case "frmIntrastatArrivals"
                Return tsmiIntrastatArrivals
            Case "frmResidualsMovementsReport"
                Return tsmiResidualsMovementsReport
            Case "frmPackagesReport"
                Return tsmiPackages
            Case "frmSubgrProdCapacPerWeeks"
                Return tsmiSubgroupsProductionCapacityDuringWeeks
            Case "frmProductionPlanReport"
                Return tsmiProductionPlanReport
            Case "frmProdOperOrders"
                Return tsmiOperationsWorkflowAccounts
            Case "frmProductionProfitabilityReport"
                Return tsmiProductionProfitabilityReport
            Case "frmMaterConsumptInOrdersProductsRep"
                Return tsmiMaterConsumptInOrdersProducts
            Case "FormProjectReport"
                Return tsmiSankaupine
            Case "FormRent"
                Return tsmiRentReport1
            Case "BillReport"
                Return tsmiRentReport2
            Case "FormTransactionLogSheet"
                Return tsmiTransactionLogSheet
            Case "FrmPersonnelProjectPlanning"
                Return tsmiPersonnelProjectPlanning
            Case "FormCirculationReport"
                Return tsmiCirculationReport
            Case "FormTemplates"
                Return tsmiTemplates
            Case "FormAccumulationReport"
                Return tsmiProjectManagement
            Case "frmBuilding"
                Return tsmiSankaupine
            Case "FormMechGraph"
                Return tsmiMechGraf
            Case "FormWages"
                Return tsmiDirbtasLaikas
            Case "FormPrognosis"
                Return tsmiPrognosis
            Case "FormEfficiency"
                Return tsmiEfficiency
            Case "FormSchedule"
                Return tsmiSchedule
            Case "FormWorkerCategories"
                Return tsmiWorkerCategories
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Lookup from a menu item to a form class name, matched on the item's Name. Load uses it to
    ''' find the first item with a form. Any unlisted item, including section headers, gives "",
    ''' which Load skips.
    ''' </summary>
    Private Function TsmiToFormName(tsmi As ToolStripMenuItem) As String

        Select Case tsmi.Name
            Case tsmiMeetingPlanReport.Name
                Return "frmMeetingPlanReport"
            Case tsmiSupplierDeliveryReport.Name
                Return "frmSupplierDeliveryReport"
            Case tsmiOrdersDelaysReport.Name
                Return "frmOrdersDelaysReport"
            Case tsmiConsignGoods.Name
                Return "frmConsignGoods"
            Case tsmiPostingSoldConsignGoods.Name
                Return "frmConsignation1"
            Case tsmiIntrastatDispatches.Name
                Return "frmIntrastatDispatches"
            Case tsmiIntrastatArrivals.Name
                Return "frmIntrastatArrivals"
            Case tsmiResidualsMovementsReport.Name
                Return "frmResidualsMovementsReport"
            Case tsmiPackages.Name
                Return "frmPackagesReport"
            Case tsmiSubgroupsProductionCapacityDuringWeeks.Name
                Return "frmSubgrProdCapacPerWeeks"
            Case tsmiProductionPlanReport.Name
                Return "frmProductionPlanReport"
            Case tsmiOperationsWorkflowAccounts.Name
                Return "frmProdOperOrders"
            Case tsmiProductionProfitabilityReport.Name
                Return "frmProductionProfitabilityReport"
            Case tsmiMaterConsumptInOrdersProducts.Name
                Return "frmMaterConsumptInOrdersProductsRep"
            Case tsmiRentReport1.Name
                Return "FormRent"
            Case tsmiRentReport2.Name
                Return "BillReport"
            Case tsmiTransactionLogSheet.Name
                Return "FormTransactionLogSheet"
            Case tsmiPersonnelProjectPlanning.Name
                Return "FrmPersonnelProjectPlanning"
            Case tsmiCirculationReport.Name
                Return "FormCirculationReport"
            Case tsmiTemplates.Name
                Return "FormTemplates"
            Case tsmiProjectManagement.Name
                Return "frmBuilding"
            Case tsmiSankaupine.Name
                Return "frmBuilding"
            Case tsmiMechGraf.Name
                Return "FormMechGraph"
            Case tsmiDirbtasLaikas.Name
                Return "FormWages"
            Case tsmiActivityDocuments.Name
                Return "FormDocuments"
            Case tsmiDarbuUzduotys.Name
                Return "FormWorkTask"
            Case tsmiEfficiency.Name
                Return "FormEfficiency"
            Case tsmiPrognosis.Name
                Return "FormPrognosis"
            Case tsmiSchedule.Name
                Return "FormSchedule"
            Case tsmiWorkerCategories.Name
                Return "FormWorkerCategories"
            Case Else
                Return ""
        End Select

    End Function
    ''' <summary>
    ''' Recursively adds Current and its drop-down descendants to menues in pre-order. Each
    ''' recursive call appends to the same caller-owned list.
    ''' </summary>
    Public Sub GetMenues(Current As ToolStripItem, ByRef menues As List(Of ToolStripItem))
        ' An unavailable item is neither added nor descended into, so a hidden top-level menu
        ' removes its whole subtree from the scan.
        If Not Current.Available Then
            Exit Sub
        Else
            menues.Add(Current)
        End If

        If TypeOf (Current) Is ToolStripMenuItem Then
            For Each SubMenuItem As ToolStripItem In CType(Current, ToolStripMenuItem).DropDownItems
                ' Reaching a separator ends this call. The rest of that drop-down, meaning the
                ' separator and every item after it, is not collected, although sibling drop-downs
                ' higher up are still walked.
                If TypeOf (SubMenuItem) Is ToolStripSeparator Then
                    Exit Sub
                Else
                    GetMenues(SubMenuItem, menues)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' This handler and the three after it open a new modeless window owned by this form, at its
    ''' designed size and state, without local error handling.
    ''' </summary>
    Private Sub tsmiPrognosis_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiPrognosis.Click
        Dim frm As New FormPrognosis
        frm.Show(Me)
    End Sub
    Private Sub tsmiEfficiency_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiEfficiency.Click
        Dim frm As New FormEfficiency
        frm.Show(Me)
    End Sub
    Private Sub tsmiSchedule_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiSchedule.Click
        Dim frm As New FormSchedule
        frm.Show(Me)
    End Sub
    Private Sub tsmiWorkerCategories_Click(sender As Object, e As EventArgs) Handles tsmiWorkerCategories.Click
        Dim frm As New FormWorkerCategories
        frm.Show(Me)
    End Sub
End Class
