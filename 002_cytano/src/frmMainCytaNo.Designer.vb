<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainCytaNo
    Inherits ValsaTix.frmMainMdiMultiCult

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainCytaNo))
        Me.MainMenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmiAiTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPrognosis = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEfficiency = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSchedule = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCrmClients = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiKonkursBusen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMeetingPlanReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSupply = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSupplyReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSupplierDeliveryReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCommerce = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCommerceReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOrdersDelaysReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWarehouse = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiConsignation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiConsignGoods = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPostingSoldConsignGoods = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiIntrastat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiIntrastatDispatches = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiIntrastatArrivals = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWarehouseReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiResidualsMovementsReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPackages = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWarehouseRemainder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWarehouseMovement = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProduction = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProductionPlanning = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSubgroupsProductionCapacityDuringWeeks = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProductionPlanReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOperationsManagement = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOperationsWorkflowAccounts = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProductionReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProductionProfitabilityReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaterConsumptInOrdersProducts = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGamKriaut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProjects = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProjectManagement = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSankaupine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDienosAtaskaita = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGamybStatist = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPrekiuVietos = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiIrankiaiMechanizmai = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMechGraf = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDirbtasLaikas = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDarbuUzduotys = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRent = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRentReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRentReport1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRentReport2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBookkeeping = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTransactionLogSheet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCirculationReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPersonnel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPersonnelProjectPlanning = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDUdarb = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDUtb = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDUsk = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDUnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiActivityDocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTileVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTileHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiCloseLastWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCloseAllWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSpecial = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLithuanian = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEnglish = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRussian = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiEmployee = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDivision = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiEndOfWork = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWorkerCategories = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenuStrip1
        '
        Me.MainMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAiTools, Me.tsmiCrmClients, Me.tsmiSupply, Me.tsmiCommerce, Me.tsmiWarehouse, Me.tsmiProduction, Me.tsmiProjects, Me.tsmiRent, Me.tsmiBookkeeping, Me.tsmiPersonnel, Me.tsmiTemplates, Me.tsmiDocuments, Me.tsmiWindows, Me.tsmiSpecial})
        Me.MainMenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MainMenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenuStrip1.MdiWindowListItem = Me.tsmiWindows
        Me.MainMenuStrip1.Name = "MainMenuStrip1"
        Me.MainMenuStrip1.Size = New System.Drawing.Size(949, 24)
        Me.MainMenuStrip1.TabIndex = 1
        '
        'tsmiAiTools
        '
        Me.tsmiAiTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiPrognosis, Me.tsmiEfficiency, Me.tsmiSchedule})
        Me.tsmiAiTools.Name = "tsmiAiTools"
        Me.tsmiAiTools.Size = New System.Drawing.Size(71, 20)
        Me.tsmiAiTools.Text = "DI įrankiai"
        Me.tsmiAiTools.Visible = False
        '
        'tsmiPrognosis
        '
        Me.tsmiPrognosis.Name = "tsmiPrognosis"
        Me.tsmiPrognosis.Size = New System.Drawing.Size(204, 22)
        Me.tsmiPrognosis.Text = "Užsakymų prognozė"
        '
        'tsmiEfficiency
        '
        Me.tsmiEfficiency.Name = "tsmiEfficiency"
        Me.tsmiEfficiency.Size = New System.Drawing.Size(204, 22)
        Me.tsmiEfficiency.Text = "Darbuotojų efektyvumas"
        '
        'tsmiSchedule
        '
        Me.tsmiSchedule.Name = "tsmiSchedule"
        Me.tsmiSchedule.Size = New System.Drawing.Size(204, 22)
        Me.tsmiSchedule.Text = "Dienotvarkė"
        '
        'tsmiCrmClients
        '
        Me.tsmiCrmClients.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiKonkursBusen, Me.tsmiMeetingPlanReport})
        Me.tsmiCrmClients.Name = "tsmiCrmClients"
        Me.tsmiCrmClients.Size = New System.Drawing.Size(95, 20)
        Me.tsmiCrmClients.Text = "CRM (Klientai)"
        Me.tsmiCrmClients.Visible = False
        '
        'tsmiKonkursBusen
        '
        Me.tsmiKonkursBusen.Name = "tsmiKonkursBusen"
        Me.tsmiKonkursBusen.Size = New System.Drawing.Size(215, 22)
        Me.tsmiKonkursBusen.Text = "Konkursų būsenų ataskaita"
        '
        'tsmiMeetingPlanReport
        '
        Me.tsmiMeetingPlanReport.Name = "tsmiMeetingPlanReport"
        Me.tsmiMeetingPlanReport.Size = New System.Drawing.Size(215, 22)
        Me.tsmiMeetingPlanReport.Text = "Susitikimų planas"
        '
        'tsmiSupply
        '
        Me.tsmiSupply.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSupplyReports})
        Me.tsmiSupply.Name = "tsmiSupply"
        Me.tsmiSupply.Size = New System.Drawing.Size(65, 20)
        Me.tsmiSupply.Text = "Tiekimas"
        Me.tsmiSupply.Visible = False
        '
        'tsmiSupplyReports
        '
        Me.tsmiSupplyReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSupplierDeliveryReport})
        Me.tsmiSupplyReports.Name = "tsmiSupplyReports"
        Me.tsmiSupplyReports.Size = New System.Drawing.Size(128, 22)
        Me.tsmiSupplyReports.Text = "Ataskaitos"
        '
        'tsmiSupplierDeliveryReport
        '
        Me.tsmiSupplierDeliveryReport.Name = "tsmiSupplierDeliveryReport"
        Me.tsmiSupplierDeliveryReport.Size = New System.Drawing.Size(220, 22)
        Me.tsmiSupplierDeliveryReport.Text = "Tiekėjo pristatymo ataskaita"
        '
        'tsmiCommerce
        '
        Me.tsmiCommerce.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCommerceReports})
        Me.tsmiCommerce.Name = "tsmiCommerce"
        Me.tsmiCommerce.Size = New System.Drawing.Size(72, 20)
        Me.tsmiCommerce.Text = "Komercija"
        Me.tsmiCommerce.Visible = False
        '
        'tsmiCommerceReports
        '
        Me.tsmiCommerceReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOrdersDelaysReport})
        Me.tsmiCommerceReports.Name = "tsmiCommerceReports"
        Me.tsmiCommerceReports.Size = New System.Drawing.Size(128, 22)
        Me.tsmiCommerceReports.Text = "Ataskaitos"
        '
        'tsmiOrdersDelaysReport
        '
        Me.tsmiOrdersDelaysReport.Name = "tsmiOrdersDelaysReport"
        Me.tsmiOrdersDelaysReport.Size = New System.Drawing.Size(228, 22)
        Me.tsmiOrdersDelaysReport.Text = "Užsakymų vėlavimų ataskaita"
        '
        'tsmiWarehouse
        '
        Me.tsmiWarehouse.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiConsignation, Me.tsmiIntrastat, Me.tsmiWarehouseReports})
        Me.tsmiWarehouse.Name = "tsmiWarehouse"
        Me.tsmiWarehouse.Size = New System.Drawing.Size(62, 20)
        Me.tsmiWarehouse.Text = "Sandėlis"
        Me.tsmiWarehouse.Visible = False
        '
        'tsmiConsignation
        '
        Me.tsmiConsignation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiConsignGoods, Me.tsmiPostingSoldConsignGoods})
        Me.tsmiConsignation.Name = "tsmiConsignation"
        Me.tsmiConsignation.Size = New System.Drawing.Size(141, 22)
        Me.tsmiConsignation.Text = "Konsignacija"
        '
        'tsmiConsignGoods
        '
        Me.tsmiConsignGoods.Name = "tsmiConsignGoods"
        Me.tsmiConsignGoods.Size = New System.Drawing.Size(615, 22)
        Me.tsmiConsignGoods.Text = "Konsignacinių prekių sąrašas"
        '
        'tsmiPostingSoldConsignGoods
        '
        Me.tsmiPostingSoldConsignGoods.Name = "tsmiPostingSoldConsignGoods"
        Me.tsmiPostingSoldConsignGoods.Size = New System.Drawing.Size(615, 22)
        Me.tsmiPostingSoldConsignGoods.Text = "Parduotų konsignacinių prekių galutinis užpajamavimas pagal iš konsignantų gautas " &
    "sąskaitas-faktūras"
        '
        'tsmiIntrastat
        '
        Me.tsmiIntrastat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiIntrastatDispatches, Me.tsmiIntrastatArrivals})
        Me.tsmiIntrastat.Name = "tsmiIntrastat"
        Me.tsmiIntrastat.Size = New System.Drawing.Size(141, 22)
        Me.tsmiIntrastat.Text = "Intrastatas"
        '
        'tsmiIntrastatDispatches
        '
        Me.tsmiIntrastatDispatches.Name = "tsmiIntrastatDispatches"
        Me.tsmiIntrastatDispatches.Size = New System.Drawing.Size(222, 22)
        Me.tsmiIntrastatDispatches.Text = "Intrastato išvežimo ataskaita"
        '
        'tsmiIntrastatArrivals
        '
        Me.tsmiIntrastatArrivals.Name = "tsmiIntrastatArrivals"
        Me.tsmiIntrastatArrivals.Size = New System.Drawing.Size(222, 22)
        Me.tsmiIntrastatArrivals.Text = "Intrastato įvežimo ataskaita"
        '
        'tsmiWarehouseReports
        '
        Me.tsmiWarehouseReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiResidualsMovementsReport, Me.tsmiPackages, Me.tsmiWarehouseRemainder, Me.tsmiWarehouseMovement})
        Me.tsmiWarehouseReports.Name = "tsmiWarehouseReports"
        Me.tsmiWarehouseReports.Size = New System.Drawing.Size(141, 22)
        Me.tsmiWarehouseReports.Text = "Ataskaitos"
        '
        'tsmiResidualsMovementsReport
        '
        Me.tsmiResidualsMovementsReport.Name = "tsmiResidualsMovementsReport"
        Me.tsmiResidualsMovementsReport.Size = New System.Drawing.Size(290, 22)
        Me.tsmiResidualsMovementsReport.Text = "Materialių vertybių judėjimas per periodą"
        '
        'tsmiPackages
        '
        Me.tsmiPackages.Name = "tsmiPackages"
        Me.tsmiPackages.Size = New System.Drawing.Size(290, 22)
        Me.tsmiPackages.Text = "Pakuočių apskaitos ataskaita"
        '
        'tsmiWarehouseRemainder
        '
        Me.tsmiWarehouseRemainder.Name = "tsmiWarehouseRemainder"
        Me.tsmiWarehouseRemainder.Size = New System.Drawing.Size(290, 22)
        Me.tsmiWarehouseRemainder.Text = "Sandėlių likučiai"
        '
        'tsmiWarehouseMovement
        '
        Me.tsmiWarehouseMovement.Name = "tsmiWarehouseMovement"
        Me.tsmiWarehouseMovement.Size = New System.Drawing.Size(290, 22)
        Me.tsmiWarehouseMovement.Text = "Judėjimas sandėliuose"
        '
        'tsmiProduction
        '
        Me.tsmiProduction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiProductionPlanning, Me.tsmiOperationsManagement, Me.tsmiProductionReports})
        Me.tsmiProduction.Name = "tsmiProduction"
        Me.tsmiProduction.Size = New System.Drawing.Size(63, 20)
        Me.tsmiProduction.Text = "Gamyba"
        Me.tsmiProduction.Visible = False
        '
        'tsmiProductionPlanning
        '
        Me.tsmiProductionPlanning.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSubgroupsProductionCapacityDuringWeeks, Me.tsmiProductionPlanReport})
        Me.tsmiProductionPlanning.Name = "tsmiProductionPlanning"
        Me.tsmiProductionPlanning.Size = New System.Drawing.Size(178, 22)
        Me.tsmiProductionPlanning.Text = "Planavimas"
        '
        'tsmiSubgroupsProductionCapacityDuringWeeks
        '
        Me.tsmiSubgroupsProductionCapacityDuringWeeks.Name = "tsmiSubgroupsProductionCapacityDuringWeeks"
        Me.tsmiSubgroupsProductionCapacityDuringWeeks.Size = New System.Drawing.Size(206, 22)
        Me.tsmiSubgroupsProductionCapacityDuringWeeks.Text = "Gamybiniai pajėgumai"
        '
        'tsmiProductionPlanReport
        '
        Me.tsmiProductionPlanReport.Name = "tsmiProductionPlanReport"
        Me.tsmiProductionPlanReport.Size = New System.Drawing.Size(206, 22)
        Me.tsmiProductionPlanReport.Text = "Gamybos plano ataskaita"
        '
        'tsmiOperationsManagement
        '
        Me.tsmiOperationsManagement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOperationsWorkflowAccounts})
        Me.tsmiOperationsManagement.Name = "tsmiOperationsManagement"
        Me.tsmiOperationsManagement.Size = New System.Drawing.Size(178, 22)
        Me.tsmiOperationsManagement.Text = "Operacijų valdymas"
        '
        'tsmiOperationsWorkflowAccounts
        '
        Me.tsmiOperationsWorkflowAccounts.Name = "tsmiOperationsWorkflowAccounts"
        Me.tsmiOperationsWorkflowAccounts.Size = New System.Drawing.Size(209, 22)
        Me.tsmiOperationsWorkflowAccounts.Text = "Operacijų eiga ir paskyros"
        '
        'tsmiProductionReports
        '
        Me.tsmiProductionReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiProductionProfitabilityReport, Me.tsmiMaterConsumptInOrdersProducts, Me.tsmiGamKriaut})
        Me.tsmiProductionReports.Name = "tsmiProductionReports"
        Me.tsmiProductionReports.Size = New System.Drawing.Size(178, 22)
        Me.tsmiProductionReports.Text = "Ataskaitos"
        '
        'tsmiProductionProfitabilityReport
        '
        Me.tsmiProductionProfitabilityReport.Name = "tsmiProductionProfitabilityReport"
        Me.tsmiProductionProfitabilityReport.Size = New System.Drawing.Size(457, 22)
        Me.tsmiProductionProfitabilityReport.Text = "Gamybos pelningumo ataskaita"
        '
        'tsmiMaterConsumptInOrdersProducts
        '
        Me.tsmiMaterConsumptInOrdersProducts.Name = "tsmiMaterConsumptInOrdersProducts"
        Me.tsmiMaterConsumptInOrdersProducts.Size = New System.Drawing.Size(457, 22)
        Me.tsmiMaterConsumptInOrdersProducts.Text = "Medžiagų sunaudojimo užpajamuotiems užsakymų gaminiams ataskaita"
        '
        'tsmiGamKriaut
        '
        Me.tsmiGamKriaut.Name = "tsmiGamKriaut"
        Me.tsmiGamKriaut.Size = New System.Drawing.Size(457, 22)
        Me.tsmiGamKriaut.Text = "Gamybos staklių ataskaita"
        '
        'tsmiProjects
        '
        Me.tsmiProjects.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiProjectManagement, Me.tsmiSankaupine, Me.tsmiDienosAtaskaita, Me.tsmiGamybStatist, Me.tsmiPrekiuVietos, Me.tsmiIrankiaiMechanizmai, Me.tsmiDirbtasLaikas, Me.tsmiDarbuUzduotys})
        Me.tsmiProjects.Name = "tsmiProjects"
        Me.tsmiProjects.Size = New System.Drawing.Size(65, 20)
        Me.tsmiProjects.Text = "Projektai"
        Me.tsmiProjects.Visible = False
        '
        'tsmiProjectManagement
        '
        Me.tsmiProjectManagement.Name = "tsmiProjectManagement"
        Me.tsmiProjectManagement.Size = New System.Drawing.Size(247, 22)
        Me.tsmiProjectManagement.Text = "Projektų vykdymo valdymas"
        '
        'tsmiSankaupine
        '
        Me.tsmiSankaupine.Name = "tsmiSankaupine"
        Me.tsmiSankaupine.Size = New System.Drawing.Size(247, 22)
        Me.tsmiSankaupine.Text = "Projektų ataskaita"
        '
        'tsmiDienosAtaskaita
        '
        Me.tsmiDienosAtaskaita.Name = "tsmiDienosAtaskaita"
        Me.tsmiDienosAtaskaita.Size = New System.Drawing.Size(247, 22)
        Me.tsmiDienosAtaskaita.Text = "Dienos darbų ataskaita"
        '
        'tsmiGamybStatist
        '
        Me.tsmiGamybStatist.Name = "tsmiGamybStatist"
        Me.tsmiGamybStatist.Size = New System.Drawing.Size(247, 22)
        Me.tsmiGamybStatist.Text = "Darbų ataskaita"
        '
        'tsmiPrekiuVietos
        '
        Me.tsmiPrekiuVietos.Name = "tsmiPrekiuVietos"
        Me.tsmiPrekiuVietos.Size = New System.Drawing.Size(247, 22)
        Me.tsmiPrekiuVietos.Text = "Prekių sandėlių vietos"
        '
        'tsmiIrankiaiMechanizmai
        '
        Me.tsmiIrankiaiMechanizmai.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMechGraf})
        Me.tsmiIrankiaiMechanizmai.Name = "tsmiIrankiaiMechanizmai"
        Me.tsmiIrankiaiMechanizmai.Size = New System.Drawing.Size(247, 22)
        Me.tsmiIrankiaiMechanizmai.Text = "Įrankiai ir mechanizmai"
        '
        'tsmiMechGraf
        '
        Me.tsmiMechGraf.Name = "tsmiMechGraf"
        Me.tsmiMechGraf.Size = New System.Drawing.Size(187, 22)
        Me.tsmiMechGraf.Text = "Mechanizmų grafikas"
        '
        'tsmiDirbtasLaikas
        '
        Me.tsmiDirbtasLaikas.Name = "tsmiDirbtasLaikas"
        Me.tsmiDirbtasLaikas.Size = New System.Drawing.Size(247, 22)
        Me.tsmiDirbtasLaikas.Text = "Dirbto laiko palyginimo ataskaita"
        '
        'tsmiDarbuUzduotys
        '
        Me.tsmiDarbuUzduotys.Name = "tsmiDarbuUzduotys"
        Me.tsmiDarbuUzduotys.Size = New System.Drawing.Size(247, 22)
        Me.tsmiDarbuUzduotys.Text = "Darbų užduotys"
        '
        'tsmiRent
        '
        Me.tsmiRent.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRentReport})
        Me.tsmiRent.Name = "tsmiRent"
        Me.tsmiRent.Size = New System.Drawing.Size(59, 20)
        Me.tsmiRent.Text = "Nuoma"
        Me.tsmiRent.Visible = False
        '
        'tsmiRentReport
        '
        Me.tsmiRentReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRentReport1, Me.tsmiRentReport2})
        Me.tsmiRentReport.Name = "tsmiRentReport"
        Me.tsmiRentReport.Size = New System.Drawing.Size(232, 22)
        Me.tsmiRentReport.Text = "Nuomos (skolinimų) ataskaita"
        '
        'tsmiRentReport1
        '
        Me.tsmiRentReport1.Name = "tsmiRentReport1"
        Me.tsmiRentReport1.Size = New System.Drawing.Size(483, 22)
        Me.tsmiRentReport1.Text = "Nuomojamo turto judėjimas ir mėnesio nuomos mokėsčio apskaičiavimas"
        '
        'tsmiRentReport2
        '
        Me.tsmiRentReport2.Name = "tsmiRentReport2"
        Me.tsmiRentReport2.Size = New System.Drawing.Size(483, 22)
        Me.tsmiRentReport2.Text = "Klientų nuomos mokesčių ataskaita.  Sąskaitų faktūrų už nuomą registravimas"
        '
        'tsmiBookkeeping
        '
        Me.tsmiBookkeeping.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTransactionLogSheet, Me.tsmiCirculationReport})
        Me.tsmiBookkeeping.Name = "tsmiBookkeeping"
        Me.tsmiBookkeeping.Size = New System.Drawing.Size(75, 20)
        Me.tsmiBookkeeping.Text = "Buhalterija"
        Me.tsmiBookkeeping.Visible = False
        '
        'tsmiTransactionLogSheet
        '
        Me.tsmiTransactionLogSheet.Name = "tsmiTransactionLogSheet"
        Me.tsmiTransactionLogSheet.Size = New System.Drawing.Size(183, 22)
        Me.tsmiTransactionLogSheet.Text = "Bendrasis Žurnalas"
        '
        'tsmiCirculationReport
        '
        Me.tsmiCirculationReport.Name = "tsmiCirculationReport"
        Me.tsmiCirculationReport.Size = New System.Drawing.Size(183, 22)
        Me.tsmiCirculationReport.Text = "Apyvartinis Žiniraštis"
        '
        'tsmiPersonnel
        '
        Me.tsmiPersonnel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiPersonnelProjectPlanning, Me.tsmiDU, Me.tsmiWorkerCategories})
        Me.tsmiPersonnel.Name = "tsmiPersonnel"
        Me.tsmiPersonnel.Size = New System.Drawing.Size(75, 20)
        Me.tsmiPersonnel.Text = "Personalas"
        '
        'tsmiPersonnelProjectPlanning
        '
        Me.tsmiPersonnelProjectPlanning.Name = "tsmiPersonnelProjectPlanning"
        Me.tsmiPersonnelProjectPlanning.Size = New System.Drawing.Size(304, 22)
        Me.tsmiPersonnelProjectPlanning.Text = "Darbuotojų planavimo projektams ataskaita"
        '
        'tsmiDU
        '
        Me.tsmiDU.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDUdarb, Me.tsmiDUtb, Me.tsmiDUsk, Me.tsmiDUnu})
        Me.tsmiDU.Name = "tsmiDU"
        Me.tsmiDU.Size = New System.Drawing.Size(304, 22)
        Me.tsmiDU.Text = "DU"
        '
        'tsmiDUdarb
        '
        Me.tsmiDUdarb.Name = "tsmiDUdarb"
        Me.tsmiDUdarb.Size = New System.Drawing.Size(293, 22)
        Me.tsmiDUdarb.Text = "Darbuotojai"
        '
        'tsmiDUtb
        '
        Me.tsmiDUtb.Name = "tsmiDUtb"
        Me.tsmiDUtb.Size = New System.Drawing.Size(293, 22)
        Me.tsmiDUtb.Text = "Tabeliai"
        '
        'tsmiDUsk
        '
        Me.tsmiDUsk.Name = "tsmiDUsk"
        Me.tsmiDUsk.Size = New System.Drawing.Size(293, 22)
        Me.tsmiDUsk.Text = "Atlyginimo mėnesio ataskaita ir algalapiai"
        '
        'tsmiDUnu
        '
        Me.tsmiDUnu.Name = "tsmiDUnu"
        Me.tsmiDUnu.Size = New System.Drawing.Size(293, 22)
        Me.tsmiDUnu.Text = "Nustatymai"
        '
        'tsmiTemplates
        '
        Me.tsmiTemplates.Name = "tsmiTemplates"
        Me.tsmiTemplates.Size = New System.Drawing.Size(64, 20)
        Me.tsmiTemplates.Text = "Šablonai"
        Me.tsmiTemplates.Visible = False
        '
        'tsmiDocuments
        '
        Me.tsmiDocuments.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiActivityDocuments})
        Me.tsmiDocuments.Name = "tsmiDocuments"
        Me.tsmiDocuments.Size = New System.Drawing.Size(84, 20)
        Me.tsmiDocuments.Text = "Dokumentai"
        Me.tsmiDocuments.Visible = False
        '
        'tsmiActivityDocuments
        '
        Me.tsmiActivityDocuments.Name = "tsmiActivityDocuments"
        Me.tsmiActivityDocuments.Size = New System.Drawing.Size(180, 22)
        Me.tsmiActivityDocuments.Text = "Veiklos dokumentai"
        '
        'tsmiWindows
        '
        Me.tsmiWindows.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCascade, Me.tsmiTileVertical, Me.tsmiTileHorizontal, Me.ToolStripMenuItem1, Me.tsmiCloseLastWindow, Me.tsmiCloseAllWindows})
        Me.tsmiWindows.Name = "tsmiWindows"
        Me.tsmiWindows.Size = New System.Drawing.Size(54, 20)
        Me.tsmiWindows.Tag = "AllwaysVisible"
        Me.tsmiWindows.Text = "Langai"
        '
        'tsmiCascade
        '
        Me.tsmiCascade.Name = "tsmiCascade"
        Me.tsmiCascade.Size = New System.Drawing.Size(187, 22)
        Me.tsmiCascade.Tag = "AllwaysVisible"
        Me.tsmiCascade.Text = "Kaskadu"
        '
        'tsmiTileVertical
        '
        Me.tsmiTileVertical.Name = "tsmiTileVertical"
        Me.tsmiTileVertical.Size = New System.Drawing.Size(187, 22)
        Me.tsmiTileVertical.Tag = "AllwaysVisible"
        Me.tsmiTileVertical.Text = "Greta vertikaliai"
        '
        'tsmiTileHorizontal
        '
        Me.tsmiTileHorizontal.Name = "tsmiTileHorizontal"
        Me.tsmiTileHorizontal.Size = New System.Drawing.Size(187, 22)
        Me.tsmiTileHorizontal.Tag = "AllwaysVisible"
        Me.tsmiTileHorizontal.Text = "Greta horizontaliai"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(184, 6)
        Me.ToolStripMenuItem1.Tag = "AllwaysVisible"
        '
        'tsmiCloseLastWindow
        '
        Me.tsmiCloseLastWindow.AutoToolTip = True
        Me.tsmiCloseLastWindow.Name = "tsmiCloseLastWindow"
        Me.tsmiCloseLastWindow.Size = New System.Drawing.Size(187, 22)
        Me.tsmiCloseLastWindow.Tag = "AllwaysVisible"
        Me.tsmiCloseLastWindow.Text = "Uždaryti aktyvų langą"
        '
        'tsmiCloseAllWindows
        '
        Me.tsmiCloseAllWindows.Name = "tsmiCloseAllWindows"
        Me.tsmiCloseAllWindows.Size = New System.Drawing.Size(187, 22)
        Me.tsmiCloseAllWindows.Tag = "AllwaysVisible"
        Me.tsmiCloseAllWindows.Text = "Uždaryti visus langus"
        '
        'tsmiSpecial
        '
        Me.tsmiSpecial.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLanguage, Me.ToolStripSeparator1, Me.tsmiParameters, Me.ToolStripMenuItem2, Me.tsmiHelp, Me.ToolStripSeparator2, Me.tsmiEmployee, Me.tsmiDivision, Me.ToolStripMenuItem3, Me.tsmiEndOfWork, Me.ToolStripMenuItem4, Me.tsmiAbout})
        Me.tsmiSpecial.Name = "tsmiSpecial"
        Me.tsmiSpecial.Size = New System.Drawing.Size(68, 20)
        Me.tsmiSpecial.Tag = "AllwaysVisible"
        Me.tsmiSpecial.Text = "Specialus"
        '
        'tsmiLanguage
        '
        Me.tsmiLanguage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLithuanian, Me.tsmiEnglish, Me.tsmiRussian})
        Me.tsmiLanguage.Name = "tsmiLanguage"
        Me.tsmiLanguage.Size = New System.Drawing.Size(151, 22)
        Me.tsmiLanguage.Tag = "AllwaysVisible"
        Me.tsmiLanguage.Text = "Kalba"
        '
        'tsmiLithuanian
        '
        Me.tsmiLithuanian.Image = My.Resources.Resources.Lithuania
        Me.tsmiLithuanian.Name = "tsmiLithuanian"
        Me.tsmiLithuanian.Size = New System.Drawing.Size(116, 22)
        Me.tsmiLithuanian.Tag = "AllwaysVisible"
        Me.tsmiLithuanian.Text = "Lietuvių"
        '
        'tsmiEnglish
        '
        Me.tsmiEnglish.Image = My.Resources.Resources.UnitedKingdom
        Me.tsmiEnglish.Name = "tsmiEnglish"
        Me.tsmiEnglish.Size = New System.Drawing.Size(116, 22)
        Me.tsmiEnglish.Tag = "AllwaysVisible"
        Me.tsmiEnglish.Text = "Anglų"
        '
        'tsmiRussian
        '
        Me.tsmiRussian.Image = My.Resources.Resources.RussianFederation
        Me.tsmiRussian.Name = "tsmiRussian"
        Me.tsmiRussian.Size = New System.Drawing.Size(116, 22)
        Me.tsmiRussian.Tag = "AllwaysVisible"
        Me.tsmiRussian.Text = "Rusų"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(148, 6)
        Me.ToolStripSeparator1.Tag = "AllwaysVisble"
        '
        'tsmiParameters
        '
        Me.tsmiParameters.Name = "tsmiParameters"
        Me.tsmiParameters.Size = New System.Drawing.Size(151, 22)
        Me.tsmiParameters.Tag = "AllwaysVisible"
        Me.tsmiParameters.Text = "Parametrai"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(148, 6)
        Me.ToolStripMenuItem2.Tag = "AllwaysVisible"
        '
        'tsmiHelp
        '
        Me.tsmiHelp.Name = "tsmiHelp"
        Me.tsmiHelp.Size = New System.Drawing.Size(151, 22)
        Me.tsmiHelp.Tag = "AllwaysVisible"
        Me.tsmiHelp.Text = "Pagalba"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(148, 6)
        Me.ToolStripSeparator2.Tag = "AllwaysVisible"
        '
        'tsmiEmployee
        '
        Me.tsmiEmployee.Name = "tsmiEmployee"
        Me.tsmiEmployee.Size = New System.Drawing.Size(151, 22)
        Me.tsmiEmployee.Tag = "AllwaysVisible"
        Me.tsmiEmployee.Text = "Darbuotojas:"
        '
        'tsmiDivision
        '
        Me.tsmiDivision.Name = "tsmiDivision"
        Me.tsmiDivision.Size = New System.Drawing.Size(151, 22)
        Me.tsmiDivision.Tag = "AllwaysVisible"
        Me.tsmiDivision.Text = "Padalinys:"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(148, 6)
        Me.ToolStripMenuItem3.Tag = "AllwaysVisible"
        '
        'tsmiEndOfWork
        '
        Me.tsmiEndOfWork.Name = "tsmiEndOfWork"
        Me.tsmiEndOfWork.Size = New System.Drawing.Size(151, 22)
        Me.tsmiEndOfWork.Tag = "AllwaysVisible"
        Me.tsmiEndOfWork.Text = "Darbo pabaiga"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(148, 6)
        Me.ToolStripMenuItem4.Tag = "AllwaysVisible"
        '
        'tsmiAbout
        '
        Me.tsmiAbout.Name = "tsmiAbout"
        Me.tsmiAbout.Size = New System.Drawing.Size(151, 22)
        Me.tsmiAbout.Tag = "AllwaysVisible"
        Me.tsmiAbout.Text = "Apie..."
        '
        'tsmiWorkerCategories
        '
        Me.tsmiWorkerCategories.Name = "tsmiWorkerCategories"
        Me.tsmiWorkerCategories.Size = New System.Drawing.Size(304, 22)
        Me.tsmiWorkerCategories.Text = "Darbuotojų kategorijų įkainiai"
        '
        'frmMainCytaNo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(949, 443)
        Me.Controls.Add(Me.MainMenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MainMenuStrip1
        Me.Name = "frmMainCytaNo"
        Me.Text = "frmMainCytaNo"
        Me.Controls.SetChildIndex(Me.MainMenuStrip1, 0)
        Me.MainMenuStrip1.ResumeLayout(False)
        Me.MainMenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenuStrip1 As MenuStrip
    Friend WithEvents tsmiWarehouse As ToolStripMenuItem
    Friend WithEvents tsmiWindows As ToolStripMenuItem
    Friend WithEvents tsmiCascade As ToolStripMenuItem
    Friend WithEvents tsmiTileVertical As ToolStripMenuItem
    Friend WithEvents tsmiTileHorizontal As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents tsmiCloseLastWindow As ToolStripMenuItem
    Friend WithEvents tsmiCloseAllWindows As ToolStripMenuItem
    Friend WithEvents tsmiSpecial As ToolStripMenuItem
    Friend WithEvents tsmiParameters As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents tsmiEmployee As ToolStripMenuItem
    Friend WithEvents tsmiDivision As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents tsmiEndOfWork As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents tsmiAbout As ToolStripMenuItem
    Friend WithEvents tsmiLanguage As ToolStripMenuItem
    Friend WithEvents tsmiLithuanian As ToolStripMenuItem
    Friend WithEvents tsmiEnglish As ToolStripMenuItem
    Friend WithEvents tsmiRussian As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsmiProduction As ToolStripMenuItem
    Friend WithEvents tsmiProductionReports As ToolStripMenuItem
    Friend WithEvents tsmiProductionProfitabilityReport As ToolStripMenuItem
    Friend WithEvents tsmiHelp As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsmiConsignation As ToolStripMenuItem
    Friend WithEvents tsmiConsignGoods As ToolStripMenuItem
    Friend WithEvents tsmiPostingSoldConsignGoods As ToolStripMenuItem
    Friend WithEvents tsmiIntrastat As ToolStripMenuItem
    Friend WithEvents tsmiIntrastatDispatches As ToolStripMenuItem
    Friend WithEvents tsmiIntrastatArrivals As ToolStripMenuItem
    Friend WithEvents tsmiProductionPlanning As ToolStripMenuItem
    Friend WithEvents tsmiSubgroupsProductionCapacityDuringWeeks As ToolStripMenuItem
    Friend WithEvents tsmiProductionPlanReport As ToolStripMenuItem
    Friend WithEvents tsmiMaterConsumptInOrdersProducts As ToolStripMenuItem
    Friend WithEvents tsmiWarehouseReports As ToolStripMenuItem
    Friend WithEvents tsmiCommerce As ToolStripMenuItem
    Friend WithEvents tsmiCommerceReports As ToolStripMenuItem
    Friend WithEvents tsmiOrdersDelaysReport As ToolStripMenuItem
    Friend WithEvents tsmiResidualsMovementsReport As ToolStripMenuItem
    Friend WithEvents tsmiOperationsManagement As ToolStripMenuItem
    Friend WithEvents tsmiOperationsWorkflowAccounts As ToolStripMenuItem
    Friend WithEvents tsmiCrmClients As ToolStripMenuItem
    Friend WithEvents tsmiMeetingPlanReport As ToolStripMenuItem
    Friend WithEvents tsmiSupply As ToolStripMenuItem
    Friend WithEvents tsmiSupplyReports As ToolStripMenuItem
    Friend WithEvents tsmiSupplierDeliveryReport As ToolStripMenuItem
    Friend WithEvents tsmiPackages As ToolStripMenuItem
    Friend WithEvents tsmiProjects As ToolStripMenuItem
    Friend WithEvents tsmiProjectManagement As ToolStripMenuItem
    Friend WithEvents tsmiRent As ToolStripMenuItem
    Friend WithEvents tsmiRentReport As ToolStripMenuItem
    Friend WithEvents tsmiRentReport1 As ToolStripMenuItem
    Friend WithEvents tsmiRentReport2 As ToolStripMenuItem
    Friend WithEvents tsmiPersonnel As ToolStripMenuItem
    Friend WithEvents tsmiPersonnelProjectPlanning As ToolStripMenuItem
    Friend WithEvents tsmiBookkeeping As ToolStripMenuItem
    Friend WithEvents tsmiTransactionLogSheet As ToolStripMenuItem
    Friend WithEvents tsmiCirculationReport As ToolStripMenuItem
    Friend WithEvents tsmiTemplates As ToolStripMenuItem
    Friend WithEvents tsmiSankaupine As ToolStripMenuItem
    Friend WithEvents tsmiDienosAtaskaita As ToolStripMenuItem
    Friend WithEvents tsmiGamybStatist As ToolStripMenuItem
    Friend WithEvents tsmiPrekiuVietos As ToolStripMenuItem
    Friend WithEvents tsmiKonkursBusen As ToolStripMenuItem
    Friend WithEvents tsmiGamKriaut As ToolStripMenuItem
    Friend WithEvents tsmiDU As ToolStripMenuItem
    Friend WithEvents tsmiDUdarb As ToolStripMenuItem
    Friend WithEvents tsmiDUtb As ToolStripMenuItem
    Friend WithEvents tsmiDUsk As ToolStripMenuItem
    Friend WithEvents tsmiDUnu As ToolStripMenuItem
    Friend WithEvents tsmiIrankiaiMechanizmai As ToolStripMenuItem
    Friend WithEvents tsmiMechGraf As ToolStripMenuItem
    Friend WithEvents tsmiDirbtasLaikas As ToolStripMenuItem
    Friend WithEvents tsmiWarehouseRemainder As ToolStripMenuItem
    Friend WithEvents tsmiWarehouseMovement As ToolStripMenuItem
    Friend WithEvents tsmiDocuments As ToolStripMenuItem
    Friend WithEvents tsmiActivityDocuments As ToolStripMenuItem
    Friend WithEvents tsmiDarbuUzduotys As ToolStripMenuItem
    Friend WithEvents tsmiAiTools As ToolStripMenuItem
    Friend WithEvents tsmiPrognosis As ToolStripMenuItem
    Friend WithEvents tsmiEfficiency As ToolStripMenuItem
    Friend WithEvents tsmiSchedule As ToolStripMenuItem
    Friend WithEvents tsmiWorkerCategories As ToolStripMenuItem
End Class
