Partial Class frmParameters
    Inherits ValsaTix.frmAny

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbcAllParameters = New System.Windows.Forms.TabControl()
        Me.tbpLocalParameters = New System.Windows.Forms.TabPage()
        Me.tbcLocalParameters = New System.Windows.Forms.TabControl()
        Me.tbpCrmClients = New System.Windows.Forms.TabPage()
        Me.tbcCrmClients = New System.Windows.Forms.TabControl()
        Me.tbpCrmClientsReports = New System.Windows.Forms.TabPage()
        Me.tbcCrmClientsReports = New System.Windows.Forms.TabControl()
        Me.tbpMeetingPlanReport = New System.Windows.Forms.TabPage()
        Me.cbFillMeetingsPlanReportOnFormLoad = New System.Windows.Forms.CheckBox()
        Me.gbPeriodIntervalMeetingPlanReport = New System.Windows.Forms.GroupBox()
        Me.paMeetingPlanReport = New System.Windows.Forms.Panel()
        Me.nudDatesIntervalMeetingPlanReport = New System.Windows.Forms.NumericUpDown()
        Me.laFromDateMeetingPlanReport = New System.Windows.Forms.Label()
        Me.tbpCommerce = New System.Windows.Forms.TabPage()
        Me.tbcCommerce = New System.Windows.Forms.TabControl()
        Me.tbpCommerceReports = New System.Windows.Forms.TabPage()
        Me.tbcCommerceReports = New System.Windows.Forms.TabControl()
        Me.tbpOrdersDelaysReport = New System.Windows.Forms.TabPage()
        Me.gbPeriodIntervalOrdersDelaysReport = New System.Windows.Forms.GroupBox()
        Me.paOrdersDelaysReport = New System.Windows.Forms.Panel()
        Me.nudOrdersDatesIntervalOrdersDelaysReport = New System.Windows.Forms.NumericUpDown()
        Me.laOrdersDatesIntervalOrdersDelaysReport = New System.Windows.Forms.Label()
        Me.nudPostingDatesIntervalOrdersDelaysReport = New System.Windows.Forms.NumericUpDown()
        Me.laPostingDatesIntervalOrdersDelaysReport = New System.Windows.Forms.Label()
        Me.cbFillOrdersDelaysReportOnFormLoad = New System.Windows.Forms.CheckBox()
        Me.tbpSupply = New System.Windows.Forms.TabPage()
        Me.tbcSupply = New System.Windows.Forms.TabControl()
        Me.tbpSupplyReports = New System.Windows.Forms.TabPage()
        Me.tbcSupplyReports = New System.Windows.Forms.TabControl()
        Me.tbpSupplierDeliveryReport = New System.Windows.Forms.TabPage()
        Me.gbPeriodIntervalSupplierDeliveryReport = New System.Windows.Forms.GroupBox()
        Me.paSupplierDeliveryReport = New System.Windows.Forms.Panel()
        Me.nudOrdersDatesIntervalSupplierDeliveryReport = New System.Windows.Forms.NumericUpDown()
        Me.laOrderDatesIntervalSupplierDeliveryReport = New System.Windows.Forms.Label()
        Me.nudPostingDatesIntervalSupplierDeliveryReport = New System.Windows.Forms.NumericUpDown()
        Me.laPostingDatesIntervalSupplierDeliveryReport = New System.Windows.Forms.Label()
        Me.cbFillSupplierDeliveryReportOnFormLoad = New System.Windows.Forms.CheckBox()
        Me.tbpWarehouse = New System.Windows.Forms.TabPage()
        Me.tbcWarehouse = New System.Windows.Forms.TabControl()
        Me.tbpConsignation = New System.Windows.Forms.TabPage()
        Me.gbConsignEmailSettings = New System.Windows.Forms.GroupBox()
        Me.paContentSettings = New System.Windows.Forms.Panel()
        Me.cbRefreshListAfterEmailSent = New System.Windows.Forms.CheckBox()
        Me.cbConsignShowSupplierCodeInEmail = New System.Windows.Forms.CheckBox()
        Me.cbConsignCollapseSamePositionsInEmail = New System.Windows.Forms.CheckBox()
        Me.gbEmailParts = New System.Windows.Forms.GroupBox()
        Me.paEmailParts = New System.Windows.Forms.Panel()
        Me.cbUseLeaderEmail = New System.Windows.Forms.CheckBox()
        Me.cbUseResponsiblePersonEmail = New System.Windows.Forms.CheckBox()
        Me.tbSubject = New System.Windows.Forms.TextBox()
        Me.laSubject = New System.Windows.Forms.Label()
        Me.tbSellerName = New System.Windows.Forms.TextBox()
        Me.tbConsignorName = New System.Windows.Forms.TextBox()
        Me.laSellerName = New System.Windows.Forms.Label()
        Me.laConsignorName = New System.Windows.Forms.Label()
        Me.rtbGoodBye = New System.Windows.Forms.RichTextBox()
        Me.rtbSalute = New System.Windows.Forms.RichTextBox()
        Me.laGoodBye = New System.Windows.Forms.Label()
        Me.laSalute = New System.Windows.Forms.Label()
        Me.gbPeriodsIntervalsConsignation = New System.Windows.Forms.GroupBox()
        Me.paPeriodsIntervalsConsignation = New System.Windows.Forms.Panel()
        Me.nudEmailSentDatesIntervalConsignation = New System.Windows.Forms.NumericUpDown()
        Me.laEmailSentDates = New System.Windows.Forms.Label()
        Me.nudInvoicesDatesIntervalConsignation = New System.Windows.Forms.NumericUpDown()
        Me.nudSoldDatesIntervalConsignation = New System.Windows.Forms.NumericUpDown()
        Me.nudGetDatesIntervalConsignation = New System.Windows.Forms.NumericUpDown()
        Me.laInvoicesDatesIntervalConsignation = New System.Windows.Forms.Label()
        Me.laSoldDatesIntervalConsignation = New System.Windows.Forms.Label()
        Me.laGetDatesIntervalConsignation = New System.Windows.Forms.Label()
        Me.tbpWarehouseReports = New System.Windows.Forms.TabPage()
        Me.tbcWarehouseReports = New System.Windows.Forms.TabControl()
        Me.tbpIntrastat = New System.Windows.Forms.TabPage()
        Me.cbRoundAmountsToWholeNumber = New System.Windows.Forms.CheckBox()
        Me.cbCheckAllCatalogTreeNodesOnFormsLoad = New System.Windows.Forms.CheckBox()
        Me.cbFillIntrastatReportsOnFormsLoad = New System.Windows.Forms.CheckBox()
        Me.gbPeriodsIntervalsIntrastat = New System.Windows.Forms.GroupBox()
        Me.paPeriodsIntervalsIntrastat = New System.Windows.Forms.Panel()
        Me.nudIntrastatArrivalsIntervalDates = New System.Windows.Forms.NumericUpDown()
        Me.laIntrastatArrivalsIntervalDates = New System.Windows.Forms.Label()
        Me.nudIntrastatDispatchesIntervalDates = New System.Windows.Forms.NumericUpDown()
        Me.laIntrastatDispatchesIntervalDates = New System.Windows.Forms.Label()
        Me.tbpResidualsMovementsReport = New System.Windows.Forms.TabPage()
        Me.cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad = New System.Windows.Forms.CheckBox()
        Me.cbFillResidualsMovementsReportOnFormsLoad = New System.Windows.Forms.CheckBox()
        Me.gbPeriodsIntervalsResidualsMovementsReport = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.nudGetDatesIntervalResidualsMovementsReport = New System.Windows.Forms.NumericUpDown()
        Me.laResidualsMovementsIntervalDates = New System.Windows.Forms.Label()
        Me.tbpPackagesReport = New System.Windows.Forms.TabPage()
        Me.cbFillPackagesSheetOnFormLoad = New System.Windows.Forms.CheckBox()
        Me.gbPackagesPeriod = New System.Windows.Forms.GroupBox()
        Me.paPackagesPeriod = New System.Windows.Forms.Panel()
        Me.nudPackagesDates = New System.Windows.Forms.NumericUpDown()
        Me.laPackagesDates = New System.Windows.Forms.Label()
        Me.tbpProduction = New System.Windows.Forms.TabPage()
        Me.tbcProduction = New System.Windows.Forms.TabControl()
        Me.tbpProductionPlanning = New System.Windows.Forms.TabPage()
        Me.nudProdPlanSkipDays = New System.Windows.Forms.NumericUpDown()
        Me.laProdPlanWeekSkipDays = New System.Windows.Forms.Label()
        Me.cmbProdPlanBegWeek = New System.Windows.Forms.ComboBox()
        Me.laProdPlanBegWeek = New System.Windows.Forms.Label()
        Me.tbpOperations = New System.Windows.Forms.TabPage()
        Me.cbFillProdOperAccFormOnFormLoad = New System.Windows.Forms.CheckBox()
        Me.gbPeriodIntervalProdOperAccForm = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.nudManagerTermIntervalProdOperAccForm = New System.Windows.Forms.NumericUpDown()
        Me.laFromDateManagerTerm = New System.Windows.Forms.Label()
        Me.nudTermIntervalProdOperAccForm = New System.Windows.Forms.NumericUpDown()
        Me.laFromDateProdTerm = New System.Windows.Forms.Label()
        Me.nudProjDatesIntervalProdOperAccForm = New System.Windows.Forms.NumericUpDown()
        Me.laFromDateProjectsOrders = New System.Windows.Forms.Label()
        Me.tbpProductionReports = New System.Windows.Forms.TabPage()
        Me.tbcProductionReports = New System.Windows.Forms.TabControl()
        Me.tbpProfitabilityReport = New System.Windows.Forms.TabPage()
        Me.cbFillProductionProfitableReportOnFormLoad = New System.Windows.Forms.CheckBox()
        Me.gbPeriodIntervalProductionProfitability = New System.Windows.Forms.GroupBox()
        Me.paPeriodIntervalProductionProfitability = New System.Windows.Forms.Panel()
        Me.nudDatesIntervalProductionProfitability = New System.Windows.Forms.NumericUpDown()
        Me.laFromDateProductionProfitability = New System.Windows.Forms.Label()
        Me.tbpMaterConsumpInOrdersProductsReport = New System.Windows.Forms.TabPage()
        Me.cbFillMaterConsumptReportOnFormLoad = New System.Windows.Forms.CheckBox()
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep = New System.Windows.Forms.GroupBox()
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep = New System.Windows.Forms.Panel()
        Me.nudOrdersDatesIntervalMaterConsumptRep = New System.Windows.Forms.NumericUpDown()
        Me.laOrdersDatesIntervalMaterConsumptRep = New System.Windows.Forms.Label()
        Me.nudPostingDatesIntervalMaterConsumptRep = New System.Windows.Forms.NumericUpDown()
        Me.laPostingDatesIntervalMaterConsumptRep = New System.Windows.Forms.Label()
        Me.tbpGlobalParameters = New System.Windows.Forms.TabPage()
        Me.gbEmail = New System.Windows.Forms.GroupBox()
        Me.paEmail = New System.Windows.Forms.Panel()
        Me.laEmailSend = New System.Windows.Forms.Label()
        Me.cbEmailUseSSLconnection = New System.Windows.Forms.CheckBox()
        Me.tbEmailDisplayName = New System.Windows.Forms.TextBox()
        Me.laEmailDisplayName = New System.Windows.Forms.Label()
        Me.tbEmailPort = New System.Windows.Forms.TextBox()
        Me.laEmailPort = New System.Windows.Forms.Label()
        Me.tbEmailServer = New System.Windows.Forms.TextBox()
        Me.laEmailServer = New System.Windows.Forms.Label()
        Me.tbEmailUserPassword = New System.Windows.Forms.TextBox()
        Me.laEmailUserPassword = New System.Windows.Forms.Label()
        Me.tbEmailFrom = New System.Windows.Forms.TextBox()
        Me.laEmailUserName = New System.Windows.Forms.Label()
        Me.gbDatabaseConnectionParameters = New System.Windows.Forms.GroupBox()
        Me.paDatabase = New System.Windows.Forms.Panel()
        Me.nudTimeToWaitForConnectionToOpen = New System.Windows.Forms.NumericUpDown()
        Me.laTimeToWaitForConnectionToOpen = New System.Windows.Forms.Label()
        Me.nudTimeToWaitForDataFromDBRetrieving = New System.Windows.Forms.NumericUpDown()
        Me.laTimeToWaitForDataFromDBRetrieving = New System.Windows.Forms.Label()
        Me.cbCountryOfOriginLocation = New System.Windows.Forms.CheckBox()
        Me.tbcAllParameters.SuspendLayout()
        Me.tbpLocalParameters.SuspendLayout()
        Me.tbcLocalParameters.SuspendLayout()
        Me.tbpCrmClients.SuspendLayout()
        Me.tbcCrmClients.SuspendLayout()
        Me.tbpCrmClientsReports.SuspendLayout()
        Me.tbcCrmClientsReports.SuspendLayout()
        Me.tbpMeetingPlanReport.SuspendLayout()
        Me.gbPeriodIntervalMeetingPlanReport.SuspendLayout()
        Me.paMeetingPlanReport.SuspendLayout()
        CType(Me.nudDatesIntervalMeetingPlanReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpCommerce.SuspendLayout()
        Me.tbcCommerce.SuspendLayout()
        Me.tbpCommerceReports.SuspendLayout()
        Me.tbcCommerceReports.SuspendLayout()
        Me.tbpOrdersDelaysReport.SuspendLayout()
        Me.gbPeriodIntervalOrdersDelaysReport.SuspendLayout()
        Me.paOrdersDelaysReport.SuspendLayout()
        CType(Me.nudOrdersDatesIntervalOrdersDelaysReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPostingDatesIntervalOrdersDelaysReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpSupply.SuspendLayout()
        Me.tbcSupply.SuspendLayout()
        Me.tbpSupplyReports.SuspendLayout()
        Me.tbcSupplyReports.SuspendLayout()
        Me.tbpSupplierDeliveryReport.SuspendLayout()
        Me.gbPeriodIntervalSupplierDeliveryReport.SuspendLayout()
        Me.paSupplierDeliveryReport.SuspendLayout()
        CType(Me.nudOrdersDatesIntervalSupplierDeliveryReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPostingDatesIntervalSupplierDeliveryReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpWarehouse.SuspendLayout()
        Me.tbcWarehouse.SuspendLayout()
        Me.tbpConsignation.SuspendLayout()
        Me.gbConsignEmailSettings.SuspendLayout()
        Me.paContentSettings.SuspendLayout()
        Me.gbEmailParts.SuspendLayout()
        Me.paEmailParts.SuspendLayout()
        Me.gbPeriodsIntervalsConsignation.SuspendLayout()
        Me.paPeriodsIntervalsConsignation.SuspendLayout()
        CType(Me.nudEmailSentDatesIntervalConsignation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInvoicesDatesIntervalConsignation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSoldDatesIntervalConsignation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGetDatesIntervalConsignation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpWarehouseReports.SuspendLayout()
        Me.tbcWarehouseReports.SuspendLayout()
        Me.tbpIntrastat.SuspendLayout()
        Me.gbPeriodsIntervalsIntrastat.SuspendLayout()
        Me.paPeriodsIntervalsIntrastat.SuspendLayout()
        CType(Me.nudIntrastatArrivalsIntervalDates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIntrastatDispatchesIntervalDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpResidualsMovementsReport.SuspendLayout()
        Me.gbPeriodsIntervalsResidualsMovementsReport.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.nudGetDatesIntervalResidualsMovementsReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpPackagesReport.SuspendLayout()
        Me.gbPackagesPeriod.SuspendLayout()
        Me.paPackagesPeriod.SuspendLayout()
        CType(Me.nudPackagesDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpProduction.SuspendLayout()
        Me.tbcProduction.SuspendLayout()
        Me.tbpProductionPlanning.SuspendLayout()
        CType(Me.nudProdPlanSkipDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpOperations.SuspendLayout()
        Me.gbPeriodIntervalProdOperAccForm.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.nudManagerTermIntervalProdOperAccForm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTermIntervalProdOperAccForm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudProjDatesIntervalProdOperAccForm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpProductionReports.SuspendLayout()
        Me.tbcProductionReports.SuspendLayout()
        Me.tbpProfitabilityReport.SuspendLayout()
        Me.gbPeriodIntervalProductionProfitability.SuspendLayout()
        Me.paPeriodIntervalProductionProfitability.SuspendLayout()
        CType(Me.nudDatesIntervalProductionProfitability, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpMaterConsumpInOrdersProductsReport.SuspendLayout()
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep.SuspendLayout()
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.SuspendLayout()
        CType(Me.nudOrdersDatesIntervalMaterConsumptRep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPostingDatesIntervalMaterConsumptRep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpGlobalParameters.SuspendLayout()
        Me.gbEmail.SuspendLayout()
        Me.paEmail.SuspendLayout()
        Me.gbDatabaseConnectionParameters.SuspendLayout()
        Me.paDatabase.SuspendLayout()
        CType(Me.nudTimeToWaitForConnectionToOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTimeToWaitForDataFromDBRetrieving, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbcAllParameters
        '
        Me.tbcAllParameters.Controls.Add(Me.tbpLocalParameters)
        Me.tbcAllParameters.Controls.Add(Me.tbpGlobalParameters)
        Me.tbcAllParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcAllParameters.Location = New System.Drawing.Point(0, 0)
        Me.tbcAllParameters.Name = "tbcAllParameters"
        Me.tbcAllParameters.SelectedIndex = 0
        Me.tbcAllParameters.Size = New System.Drawing.Size(1147, 604)
        Me.tbcAllParameters.TabIndex = 5
        '
        'tbpLocalParameters
        '
        Me.tbpLocalParameters.BackColor = System.Drawing.SystemColors.Control
        Me.tbpLocalParameters.Controls.Add(Me.tbcLocalParameters)
        Me.tbpLocalParameters.Location = New System.Drawing.Point(4, 22)
        Me.tbpLocalParameters.Name = "tbpLocalParameters"
        Me.tbpLocalParameters.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpLocalParameters.Size = New System.Drawing.Size(1139, 578)
        Me.tbpLocalParameters.TabIndex = 0
        Me.tbpLocalParameters.Text = "Lokalūs parametrai"
        '
        'tbcLocalParameters
        '
        Me.tbcLocalParameters.Controls.Add(Me.tbpCrmClients)
        Me.tbcLocalParameters.Controls.Add(Me.tbpCommerce)
        Me.tbcLocalParameters.Controls.Add(Me.tbpSupply)
        Me.tbcLocalParameters.Controls.Add(Me.tbpWarehouse)
        Me.tbcLocalParameters.Controls.Add(Me.tbpProduction)
        Me.tbcLocalParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcLocalParameters.Location = New System.Drawing.Point(3, 3)
        Me.tbcLocalParameters.Name = "tbcLocalParameters"
        Me.tbcLocalParameters.SelectedIndex = 0
        Me.tbcLocalParameters.Size = New System.Drawing.Size(1133, 572)
        Me.tbcLocalParameters.TabIndex = 1
        '
        'tbpCrmClients
        '
        Me.tbpCrmClients.BackColor = System.Drawing.SystemColors.Control
        Me.tbpCrmClients.Controls.Add(Me.tbcCrmClients)
        Me.tbpCrmClients.Location = New System.Drawing.Point(4, 22)
        Me.tbpCrmClients.Name = "tbpCrmClients"
        Me.tbpCrmClients.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpCrmClients.Size = New System.Drawing.Size(1125, 546)
        Me.tbpCrmClients.TabIndex = 5
        Me.tbpCrmClients.Text = "CRM (Klientai)"
        '
        'tbcCrmClients
        '
        Me.tbcCrmClients.Controls.Add(Me.tbpCrmClientsReports)
        Me.tbcCrmClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcCrmClients.Location = New System.Drawing.Point(3, 3)
        Me.tbcCrmClients.Name = "tbcCrmClients"
        Me.tbcCrmClients.SelectedIndex = 0
        Me.tbcCrmClients.Size = New System.Drawing.Size(1119, 540)
        Me.tbcCrmClients.TabIndex = 7
        '
        'tbpCrmClientsReports
        '
        Me.tbpCrmClientsReports.BackColor = System.Drawing.SystemColors.Control
        Me.tbpCrmClientsReports.Controls.Add(Me.tbcCrmClientsReports)
        Me.tbpCrmClientsReports.Location = New System.Drawing.Point(4, 22)
        Me.tbpCrmClientsReports.Name = "tbpCrmClientsReports"
        Me.tbpCrmClientsReports.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpCrmClientsReports.Size = New System.Drawing.Size(1111, 514)
        Me.tbpCrmClientsReports.TabIndex = 4
        Me.tbpCrmClientsReports.Text = "Ataskaitos"
        '
        'tbcCrmClientsReports
        '
        Me.tbcCrmClientsReports.Controls.Add(Me.tbpMeetingPlanReport)
        Me.tbcCrmClientsReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcCrmClientsReports.Location = New System.Drawing.Point(3, 3)
        Me.tbcCrmClientsReports.Name = "tbcCrmClientsReports"
        Me.tbcCrmClientsReports.SelectedIndex = 0
        Me.tbcCrmClientsReports.Size = New System.Drawing.Size(1105, 508)
        Me.tbcCrmClientsReports.TabIndex = 0
        '
        'tbpMeetingPlanReport
        '
        Me.tbpMeetingPlanReport.BackColor = System.Drawing.SystemColors.Control
        Me.tbpMeetingPlanReport.Controls.Add(Me.cbFillMeetingsPlanReportOnFormLoad)
        Me.tbpMeetingPlanReport.Controls.Add(Me.gbPeriodIntervalMeetingPlanReport)
        Me.tbpMeetingPlanReport.Location = New System.Drawing.Point(4, 22)
        Me.tbpMeetingPlanReport.Name = "tbpMeetingPlanReport"
        Me.tbpMeetingPlanReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpMeetingPlanReport.Size = New System.Drawing.Size(1097, 482)
        Me.tbpMeetingPlanReport.TabIndex = 0
        Me.tbpMeetingPlanReport.Text = "Susitikimų plano ataskaita"
        '
        'cbFillMeetingsPlanReportOnFormLoad
        '
        Me.cbFillMeetingsPlanReportOnFormLoad.AutoSize = True
        Me.cbFillMeetingsPlanReportOnFormLoad.Location = New System.Drawing.Point(28, 110)
        Me.cbFillMeetingsPlanReportOnFormLoad.Name = "cbFillMeetingsPlanReportOnFormLoad"
        Me.cbFillMeetingsPlanReportOnFormLoad.Size = New System.Drawing.Size(277, 17)
        Me.cbFillMeetingsPlanReportOnFormLoad.TabIndex = 8
        Me.cbFillMeetingsPlanReportOnFormLoad.Text = "Susitikimų plano ataskaitą užpildyti atidarant jos formą"
        Me.cbFillMeetingsPlanReportOnFormLoad.UseVisualStyleBackColor = True
        '
        'gbPeriodIntervalMeetingPlanReport
        '
        Me.gbPeriodIntervalMeetingPlanReport.Controls.Add(Me.paMeetingPlanReport)
        Me.gbPeriodIntervalMeetingPlanReport.Location = New System.Drawing.Point(15, 19)
        Me.gbPeriodIntervalMeetingPlanReport.Name = "gbPeriodIntervalMeetingPlanReport"
        Me.gbPeriodIntervalMeetingPlanReport.Size = New System.Drawing.Size(608, 75)
        Me.gbPeriodIntervalMeetingPlanReport.TabIndex = 7
        Me.gbPeriodIntervalMeetingPlanReport.TabStop = False
        Me.gbPeriodIntervalMeetingPlanReport.Text = "Laikotarpis iškart atidarius susitikimų plano ataskaitos formą (iki šiandien dieno" & _
            "mis)"
        '
        'paMeetingPlanReport
        '
        Me.paMeetingPlanReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paMeetingPlanReport.Controls.Add(Me.nudDatesIntervalMeetingPlanReport)
        Me.paMeetingPlanReport.Controls.Add(Me.laFromDateMeetingPlanReport)
        Me.paMeetingPlanReport.Location = New System.Drawing.Point(6, 19)
        Me.paMeetingPlanReport.Name = "paMeetingPlanReport"
        Me.paMeetingPlanReport.Size = New System.Drawing.Size(596, 48)
        Me.paMeetingPlanReport.TabIndex = 0
        '
        'nudDatesIntervalMeetingPlanReport
        '
        Me.nudDatesIntervalMeetingPlanReport.Location = New System.Drawing.Point(199, 13)
        Me.nudDatesIntervalMeetingPlanReport.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudDatesIntervalMeetingPlanReport.Name = "nudDatesIntervalMeetingPlanReport"
        Me.nudDatesIntervalMeetingPlanReport.ReadOnly = True
        Me.nudDatesIntervalMeetingPlanReport.Size = New System.Drawing.Size(120, 20)
        Me.nudDatesIntervalMeetingPlanReport.TabIndex = 3
        '
        'laFromDateMeetingPlanReport
        '
        Me.laFromDateMeetingPlanReport.AutoSize = True
        Me.laFromDateMeetingPlanReport.Location = New System.Drawing.Point(3, 15)
        Me.laFromDateMeetingPlanReport.Name = "laFromDateMeetingPlanReport"
        Me.laFromDateMeetingPlanReport.Size = New System.Drawing.Size(43, 13)
        Me.laFromDateMeetingPlanReport.TabIndex = 0
        Me.laFromDateMeetingPlanReport.Text = "Datoms"
        '
        'tbpCommerce
        '
        Me.tbpCommerce.BackColor = System.Drawing.SystemColors.Control
        Me.tbpCommerce.Controls.Add(Me.tbcCommerce)
        Me.tbpCommerce.Location = New System.Drawing.Point(4, 22)
        Me.tbpCommerce.Name = "tbpCommerce"
        Me.tbpCommerce.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpCommerce.Size = New System.Drawing.Size(1125, 546)
        Me.tbpCommerce.TabIndex = 4
        Me.tbpCommerce.Text = "Komercija"
        '
        'tbcCommerce
        '
        Me.tbcCommerce.Controls.Add(Me.tbpCommerceReports)
        Me.tbcCommerce.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcCommerce.Location = New System.Drawing.Point(3, 3)
        Me.tbcCommerce.Name = "tbcCommerce"
        Me.tbcCommerce.SelectedIndex = 0
        Me.tbcCommerce.Size = New System.Drawing.Size(1119, 540)
        Me.tbcCommerce.TabIndex = 7
        '
        'tbpCommerceReports
        '
        Me.tbpCommerceReports.BackColor = System.Drawing.SystemColors.Control
        Me.tbpCommerceReports.Controls.Add(Me.tbcCommerceReports)
        Me.tbpCommerceReports.Location = New System.Drawing.Point(4, 22)
        Me.tbpCommerceReports.Name = "tbpCommerceReports"
        Me.tbpCommerceReports.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpCommerceReports.Size = New System.Drawing.Size(1111, 514)
        Me.tbpCommerceReports.TabIndex = 4
        Me.tbpCommerceReports.Text = "Ataskaitos"
        '
        'tbcCommerceReports
        '
        Me.tbcCommerceReports.Controls.Add(Me.tbpOrdersDelaysReport)
        Me.tbcCommerceReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcCommerceReports.Location = New System.Drawing.Point(3, 3)
        Me.tbcCommerceReports.Name = "tbcCommerceReports"
        Me.tbcCommerceReports.SelectedIndex = 0
        Me.tbcCommerceReports.Size = New System.Drawing.Size(1105, 508)
        Me.tbcCommerceReports.TabIndex = 0
        '
        'tbpOrdersDelaysReport
        '
        Me.tbpOrdersDelaysReport.BackColor = System.Drawing.SystemColors.Control
        Me.tbpOrdersDelaysReport.Controls.Add(Me.gbPeriodIntervalOrdersDelaysReport)
        Me.tbpOrdersDelaysReport.Controls.Add(Me.cbFillOrdersDelaysReportOnFormLoad)
        Me.tbpOrdersDelaysReport.Location = New System.Drawing.Point(4, 22)
        Me.tbpOrdersDelaysReport.Name = "tbpOrdersDelaysReport"
        Me.tbpOrdersDelaysReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpOrdersDelaysReport.Size = New System.Drawing.Size(1097, 482)
        Me.tbpOrdersDelaysReport.TabIndex = 0
        Me.tbpOrdersDelaysReport.Text = "Užsakymų vėlavimų ataskaita"
        '
        'gbPeriodIntervalOrdersDelaysReport
        '
        Me.gbPeriodIntervalOrdersDelaysReport.Controls.Add(Me.paOrdersDelaysReport)
        Me.gbPeriodIntervalOrdersDelaysReport.Location = New System.Drawing.Point(8, 18)
        Me.gbPeriodIntervalOrdersDelaysReport.Name = "gbPeriodIntervalOrdersDelaysReport"
        Me.gbPeriodIntervalOrdersDelaysReport.Size = New System.Drawing.Size(608, 107)
        Me.gbPeriodIntervalOrdersDelaysReport.TabIndex = 7
        Me.gbPeriodIntervalOrdersDelaysReport.TabStop = False
        Me.gbPeriodIntervalOrdersDelaysReport.Text = "Laikotarpiai iškart atidarius užsakymų vėlavimų ataskaitos formą (iki šiandien die" & _
            "nomis)"
        '
        'paOrdersDelaysReport
        '
        Me.paOrdersDelaysReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paOrdersDelaysReport.Controls.Add(Me.nudOrdersDatesIntervalOrdersDelaysReport)
        Me.paOrdersDelaysReport.Controls.Add(Me.laOrdersDatesIntervalOrdersDelaysReport)
        Me.paOrdersDelaysReport.Controls.Add(Me.nudPostingDatesIntervalOrdersDelaysReport)
        Me.paOrdersDelaysReport.Controls.Add(Me.laPostingDatesIntervalOrdersDelaysReport)
        Me.paOrdersDelaysReport.Location = New System.Drawing.Point(6, 19)
        Me.paOrdersDelaysReport.Name = "paOrdersDelaysReport"
        Me.paOrdersDelaysReport.Size = New System.Drawing.Size(596, 78)
        Me.paOrdersDelaysReport.TabIndex = 0
        '
        'nudOrdersDatesIntervalOrdersDelaysReport
        '
        Me.nudOrdersDatesIntervalOrdersDelaysReport.Location = New System.Drawing.Point(199, 43)
        Me.nudOrdersDatesIntervalOrdersDelaysReport.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudOrdersDatesIntervalOrdersDelaysReport.Name = "nudOrdersDatesIntervalOrdersDelaysReport"
        Me.nudOrdersDatesIntervalOrdersDelaysReport.ReadOnly = True
        Me.nudOrdersDatesIntervalOrdersDelaysReport.Size = New System.Drawing.Size(120, 20)
        Me.nudOrdersDatesIntervalOrdersDelaysReport.TabIndex = 6
        '
        'laOrdersDatesIntervalOrdersDelaysReport
        '
        Me.laOrdersDatesIntervalOrdersDelaysReport.AutoSize = True
        Me.laOrdersDatesIntervalOrdersDelaysReport.Location = New System.Drawing.Point(3, 45)
        Me.laOrdersDatesIntervalOrdersDelaysReport.Name = "laOrdersDatesIntervalOrdersDelaysReport"
        Me.laOrdersDatesIntervalOrdersDelaysReport.Size = New System.Drawing.Size(93, 13)
        Me.laOrdersDatesIntervalOrdersDelaysReport.TabIndex = 5
        Me.laOrdersDatesIntervalOrdersDelaysReport.Text = "Užsakymų datoms"
        '
        'nudPostingDatesIntervalOrdersDelaysReport
        '
        Me.nudPostingDatesIntervalOrdersDelaysReport.Location = New System.Drawing.Point(199, 13)
        Me.nudPostingDatesIntervalOrdersDelaysReport.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudPostingDatesIntervalOrdersDelaysReport.Name = "nudPostingDatesIntervalOrdersDelaysReport"
        Me.nudPostingDatesIntervalOrdersDelaysReport.ReadOnly = True
        Me.nudPostingDatesIntervalOrdersDelaysReport.Size = New System.Drawing.Size(120, 20)
        Me.nudPostingDatesIntervalOrdersDelaysReport.TabIndex = 3
        '
        'laPostingDatesIntervalOrdersDelaysReport
        '
        Me.laPostingDatesIntervalOrdersDelaysReport.AutoSize = True
        Me.laPostingDatesIntervalOrdersDelaysReport.Location = New System.Drawing.Point(3, 15)
        Me.laPostingDatesIntervalOrdersDelaysReport.Name = "laPostingDatesIntervalOrdersDelaysReport"
        Me.laPostingDatesIntervalOrdersDelaysReport.Size = New System.Drawing.Size(101, 13)
        Me.laPostingDatesIntervalOrdersDelaysReport.TabIndex = 0
        Me.laPostingDatesIntervalOrdersDelaysReport.Text = "Pajamavimo datoms"
        '
        'cbFillOrdersDelaysReportOnFormLoad
        '
        Me.cbFillOrdersDelaysReportOnFormLoad.AutoSize = True
        Me.cbFillOrdersDelaysReportOnFormLoad.Location = New System.Drawing.Point(14, 143)
        Me.cbFillOrdersDelaysReportOnFormLoad.Name = "cbFillOrdersDelaysReportOnFormLoad"
        Me.cbFillOrdersDelaysReportOnFormLoad.Size = New System.Drawing.Size(295, 17)
        Me.cbFillOrdersDelaysReportOnFormLoad.TabIndex = 8
        Me.cbFillOrdersDelaysReportOnFormLoad.Text = "Užsakymų vėlavimų ataskaitą užpildyti atidarant jos formą"
        Me.cbFillOrdersDelaysReportOnFormLoad.UseVisualStyleBackColor = True
        '
        'tbpSupply
        '
        Me.tbpSupply.BackColor = System.Drawing.SystemColors.Control
        Me.tbpSupply.Controls.Add(Me.tbcSupply)
        Me.tbpSupply.Location = New System.Drawing.Point(4, 22)
        Me.tbpSupply.Name = "tbpSupply"
        Me.tbpSupply.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpSupply.Size = New System.Drawing.Size(1125, 546)
        Me.tbpSupply.TabIndex = 6
        Me.tbpSupply.Text = "Tiekimas"
        '
        'tbcSupply
        '
        Me.tbcSupply.Controls.Add(Me.tbpSupplyReports)
        Me.tbcSupply.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcSupply.Location = New System.Drawing.Point(3, 3)
        Me.tbcSupply.Name = "tbcSupply"
        Me.tbcSupply.SelectedIndex = 0
        Me.tbcSupply.Size = New System.Drawing.Size(1119, 540)
        Me.tbcSupply.TabIndex = 7
        '
        'tbpSupplyReports
        '
        Me.tbpSupplyReports.BackColor = System.Drawing.SystemColors.Control
        Me.tbpSupplyReports.Controls.Add(Me.tbcSupplyReports)
        Me.tbpSupplyReports.Location = New System.Drawing.Point(4, 22)
        Me.tbpSupplyReports.Name = "tbpSupplyReports"
        Me.tbpSupplyReports.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpSupplyReports.Size = New System.Drawing.Size(1111, 514)
        Me.tbpSupplyReports.TabIndex = 4
        Me.tbpSupplyReports.Text = "Ataskaitos"
        '
        'tbcSupplyReports
        '
        Me.tbcSupplyReports.Controls.Add(Me.tbpSupplierDeliveryReport)
        Me.tbcSupplyReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcSupplyReports.Location = New System.Drawing.Point(3, 3)
        Me.tbcSupplyReports.Name = "tbcSupplyReports"
        Me.tbcSupplyReports.SelectedIndex = 0
        Me.tbcSupplyReports.Size = New System.Drawing.Size(1105, 508)
        Me.tbcSupplyReports.TabIndex = 0
        '
        'tbpSupplierDeliveryReport
        '
        Me.tbpSupplierDeliveryReport.BackColor = System.Drawing.SystemColors.Control
        Me.tbpSupplierDeliveryReport.Controls.Add(Me.gbPeriodIntervalSupplierDeliveryReport)
        Me.tbpSupplierDeliveryReport.Controls.Add(Me.cbFillSupplierDeliveryReportOnFormLoad)
        Me.tbpSupplierDeliveryReport.Location = New System.Drawing.Point(4, 22)
        Me.tbpSupplierDeliveryReport.Name = "tbpSupplierDeliveryReport"
        Me.tbpSupplierDeliveryReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpSupplierDeliveryReport.Size = New System.Drawing.Size(1097, 482)
        Me.tbpSupplierDeliveryReport.TabIndex = 0
        Me.tbpSupplierDeliveryReport.Text = "Tiekėjo pristatymo ataskaita"
        '
        'gbPeriodIntervalSupplierDeliveryReport
        '
        Me.gbPeriodIntervalSupplierDeliveryReport.Controls.Add(Me.paSupplierDeliveryReport)
        Me.gbPeriodIntervalSupplierDeliveryReport.Location = New System.Drawing.Point(8, 18)
        Me.gbPeriodIntervalSupplierDeliveryReport.Name = "gbPeriodIntervalSupplierDeliveryReport"
        Me.gbPeriodIntervalSupplierDeliveryReport.Size = New System.Drawing.Size(608, 107)
        Me.gbPeriodIntervalSupplierDeliveryReport.TabIndex = 9
        Me.gbPeriodIntervalSupplierDeliveryReport.TabStop = False
        Me.gbPeriodIntervalSupplierDeliveryReport.Text = "Laikotarpiai iškart atidarius tiekėjo pristatymo ataskaitos formą (iki šiandien di" & _
            "enomis)"
        '
        'paSupplierDeliveryReport
        '
        Me.paSupplierDeliveryReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paSupplierDeliveryReport.Controls.Add(Me.nudOrdersDatesIntervalSupplierDeliveryReport)
        Me.paSupplierDeliveryReport.Controls.Add(Me.laOrderDatesIntervalSupplierDeliveryReport)
        Me.paSupplierDeliveryReport.Controls.Add(Me.nudPostingDatesIntervalSupplierDeliveryReport)
        Me.paSupplierDeliveryReport.Controls.Add(Me.laPostingDatesIntervalSupplierDeliveryReport)
        Me.paSupplierDeliveryReport.Location = New System.Drawing.Point(6, 19)
        Me.paSupplierDeliveryReport.Name = "paSupplierDeliveryReport"
        Me.paSupplierDeliveryReport.Size = New System.Drawing.Size(596, 78)
        Me.paSupplierDeliveryReport.TabIndex = 0
        '
        'nudOrdersDatesIntervalSupplierDeliveryReport
        '
        Me.nudOrdersDatesIntervalSupplierDeliveryReport.Location = New System.Drawing.Point(199, 43)
        Me.nudOrdersDatesIntervalSupplierDeliveryReport.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudOrdersDatesIntervalSupplierDeliveryReport.Name = "nudOrdersDatesIntervalSupplierDeliveryReport"
        Me.nudOrdersDatesIntervalSupplierDeliveryReport.ReadOnly = True
        Me.nudOrdersDatesIntervalSupplierDeliveryReport.Size = New System.Drawing.Size(120, 20)
        Me.nudOrdersDatesIntervalSupplierDeliveryReport.TabIndex = 6
        '
        'laOrderDatesIntervalSupplierDeliveryReport
        '
        Me.laOrderDatesIntervalSupplierDeliveryReport.AutoSize = True
        Me.laOrderDatesIntervalSupplierDeliveryReport.Location = New System.Drawing.Point(3, 45)
        Me.laOrderDatesIntervalSupplierDeliveryReport.Name = "laOrderDatesIntervalSupplierDeliveryReport"
        Me.laOrderDatesIntervalSupplierDeliveryReport.Size = New System.Drawing.Size(93, 13)
        Me.laOrderDatesIntervalSupplierDeliveryReport.TabIndex = 5
        Me.laOrderDatesIntervalSupplierDeliveryReport.Text = "Užsakymų datoms"
        '
        'nudPostingDatesIntervalSupplierDeliveryReport
        '
        Me.nudPostingDatesIntervalSupplierDeliveryReport.Location = New System.Drawing.Point(199, 13)
        Me.nudPostingDatesIntervalSupplierDeliveryReport.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudPostingDatesIntervalSupplierDeliveryReport.Name = "nudPostingDatesIntervalSupplierDeliveryReport"
        Me.nudPostingDatesIntervalSupplierDeliveryReport.ReadOnly = True
        Me.nudPostingDatesIntervalSupplierDeliveryReport.Size = New System.Drawing.Size(120, 20)
        Me.nudPostingDatesIntervalSupplierDeliveryReport.TabIndex = 3
        '
        'laPostingDatesIntervalSupplierDeliveryReport
        '
        Me.laPostingDatesIntervalSupplierDeliveryReport.AutoSize = True
        Me.laPostingDatesIntervalSupplierDeliveryReport.Location = New System.Drawing.Point(3, 15)
        Me.laPostingDatesIntervalSupplierDeliveryReport.Name = "laPostingDatesIntervalSupplierDeliveryReport"
        Me.laPostingDatesIntervalSupplierDeliveryReport.Size = New System.Drawing.Size(101, 13)
        Me.laPostingDatesIntervalSupplierDeliveryReport.TabIndex = 0
        Me.laPostingDatesIntervalSupplierDeliveryReport.Text = "Pajamavimo datoms"
        '
        'cbFillSupplierDeliveryReportOnFormLoad
        '
        Me.cbFillSupplierDeliveryReportOnFormLoad.AutoSize = True
        Me.cbFillSupplierDeliveryReportOnFormLoad.Location = New System.Drawing.Point(14, 143)
        Me.cbFillSupplierDeliveryReportOnFormLoad.Name = "cbFillSupplierDeliveryReportOnFormLoad"
        Me.cbFillSupplierDeliveryReportOnFormLoad.Size = New System.Drawing.Size(286, 17)
        Me.cbFillSupplierDeliveryReportOnFormLoad.TabIndex = 8
        Me.cbFillSupplierDeliveryReportOnFormLoad.Text = "Tiekėjo pristatymo ataskaitą užpildyti atidarant jos formą"
        Me.cbFillSupplierDeliveryReportOnFormLoad.UseVisualStyleBackColor = True
        '
        'tbpWarehouse
        '
        Me.tbpWarehouse.BackColor = System.Drawing.SystemColors.Control
        Me.tbpWarehouse.Controls.Add(Me.tbcWarehouse)
        Me.tbpWarehouse.Location = New System.Drawing.Point(4, 22)
        Me.tbpWarehouse.Name = "tbpWarehouse"
        Me.tbpWarehouse.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpWarehouse.Size = New System.Drawing.Size(1125, 546)
        Me.tbpWarehouse.TabIndex = 3
        Me.tbpWarehouse.Text = "Sandėlis"
        '
        'tbcWarehouse
        '
        Me.tbcWarehouse.Controls.Add(Me.tbpConsignation)
        Me.tbcWarehouse.Controls.Add(Me.tbpWarehouseReports)
        Me.tbcWarehouse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcWarehouse.Location = New System.Drawing.Point(3, 3)
        Me.tbcWarehouse.Name = "tbcWarehouse"
        Me.tbcWarehouse.SelectedIndex = 0
        Me.tbcWarehouse.Size = New System.Drawing.Size(1119, 540)
        Me.tbcWarehouse.TabIndex = 6
        '
        'tbpConsignation
        '
        Me.tbpConsignation.BackColor = System.Drawing.SystemColors.Control
        Me.tbpConsignation.Controls.Add(Me.gbConsignEmailSettings)
        Me.tbpConsignation.Controls.Add(Me.gbEmailParts)
        Me.tbpConsignation.Controls.Add(Me.gbPeriodsIntervalsConsignation)
        Me.tbpConsignation.Location = New System.Drawing.Point(4, 22)
        Me.tbpConsignation.Name = "tbpConsignation"
        Me.tbpConsignation.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpConsignation.Size = New System.Drawing.Size(1111, 514)
        Me.tbpConsignation.TabIndex = 2
        Me.tbpConsignation.Text = "Konsignacija"
        '
        'gbConsignEmailSettings
        '
        Me.gbConsignEmailSettings.Controls.Add(Me.paContentSettings)
        Me.gbConsignEmailSettings.Location = New System.Drawing.Point(8, 206)
        Me.gbConsignEmailSettings.Name = "gbConsignEmailSettings"
        Me.gbConsignEmailSettings.Size = New System.Drawing.Size(538, 125)
        Me.gbConsignEmailSettings.TabIndex = 3
        Me.gbConsignEmailSettings.TabStop = False
        Me.gbConsignEmailSettings.Text = "Elektroninio laiško nustatymai"
        '
        'paContentSettings
        '
        Me.paContentSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paContentSettings.Controls.Add(Me.cbRefreshListAfterEmailSent)
        Me.paContentSettings.Controls.Add(Me.cbConsignShowSupplierCodeInEmail)
        Me.paContentSettings.Controls.Add(Me.cbConsignCollapseSamePositionsInEmail)
        Me.paContentSettings.Location = New System.Drawing.Point(6, 19)
        Me.paContentSettings.Name = "paContentSettings"
        Me.paContentSettings.Size = New System.Drawing.Size(526, 102)
        Me.paContentSettings.TabIndex = 0
        '
        'cbRefreshListAfterEmailSent
        '
        Me.cbRefreshListAfterEmailSent.AutoSize = True
        Me.cbRefreshListAfterEmailSent.Location = New System.Drawing.Point(6, 65)
        Me.cbRefreshListAfterEmailSent.Name = "cbRefreshListAfterEmailSent"
        Me.cbRefreshListAfterEmailSent.Size = New System.Drawing.Size(338, 17)
        Me.cbRefreshListAfterEmailSent.TabIndex = 15
        Me.cbRefreshListAfterEmailSent.Text = "Atnaujinti konsignacinių prekių sąrašą iškart po el. laiško išsiuntimo"
        Me.cbRefreshListAfterEmailSent.UseVisualStyleBackColor = True
        '
        'cbConsignShowSupplierCodeInEmail
        '
        Me.cbConsignShowSupplierCodeInEmail.AutoSize = True
        Me.cbConsignShowSupplierCodeInEmail.Location = New System.Drawing.Point(6, 40)
        Me.cbConsignShowSupplierCodeInEmail.Name = "cbConsignShowSupplierCodeInEmail"
        Me.cbConsignShowSupplierCodeInEmail.Size = New System.Drawing.Size(203, 17)
        Me.cbConsignShowSupplierCodeInEmail.TabIndex = 14
        Me.cbConsignShowSupplierCodeInEmail.Text = "Rodyti tiekėjo kodą el. laiško lentelėje"
        Me.cbConsignShowSupplierCodeInEmail.UseVisualStyleBackColor = True
        '
        'cbConsignCollapseSamePositionsInEmail
        '
        Me.cbConsignCollapseSamePositionsInEmail.AutoSize = True
        Me.cbConsignCollapseSamePositionsInEmail.Location = New System.Drawing.Point(6, 16)
        Me.cbConsignCollapseSamePositionsInEmail.Name = "cbConsignCollapseSamePositionsInEmail"
        Me.cbConsignCollapseSamePositionsInEmail.Size = New System.Drawing.Size(325, 17)
        Me.cbConsignCollapseSamePositionsInEmail.TabIndex = 13
        Me.cbConsignCollapseSamePositionsInEmail.Text = "Sutraukti pozicijas su vienodais prekių kodais el. laiško lentelėje"
        Me.cbConsignCollapseSamePositionsInEmail.UseVisualStyleBackColor = True
        '
        'gbEmailParts
        '
        Me.gbEmailParts.Controls.Add(Me.paEmailParts)
        Me.gbEmailParts.Location = New System.Drawing.Point(566, 18)
        Me.gbEmailParts.Name = "gbEmailParts"
        Me.gbEmailParts.Size = New System.Drawing.Size(538, 425)
        Me.gbEmailParts.TabIndex = 3
        Me.gbEmailParts.TabStop = False
        Me.gbEmailParts.Text = "Elektroninio laiško dalys"
        '
        'paEmailParts
        '
        Me.paEmailParts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paEmailParts.Controls.Add(Me.cbUseLeaderEmail)
        Me.paEmailParts.Controls.Add(Me.cbUseResponsiblePersonEmail)
        Me.paEmailParts.Controls.Add(Me.tbSubject)
        Me.paEmailParts.Controls.Add(Me.laSubject)
        Me.paEmailParts.Controls.Add(Me.tbSellerName)
        Me.paEmailParts.Controls.Add(Me.tbConsignorName)
        Me.paEmailParts.Controls.Add(Me.laSellerName)
        Me.paEmailParts.Controls.Add(Me.laConsignorName)
        Me.paEmailParts.Controls.Add(Me.rtbGoodBye)
        Me.paEmailParts.Controls.Add(Me.rtbSalute)
        Me.paEmailParts.Controls.Add(Me.laGoodBye)
        Me.paEmailParts.Controls.Add(Me.laSalute)
        Me.paEmailParts.Location = New System.Drawing.Point(6, 19)
        Me.paEmailParts.Name = "paEmailParts"
        Me.paEmailParts.Size = New System.Drawing.Size(526, 400)
        Me.paEmailParts.TabIndex = 0
        '
        'cbUseLeaderEmail
        '
        Me.cbUseLeaderEmail.AutoSize = True
        Me.cbUseLeaderEmail.Location = New System.Drawing.Point(10, 30)
        Me.cbUseLeaderEmail.Name = "cbUseLeaderEmail"
        Me.cbUseLeaderEmail.Size = New System.Drawing.Size(376, 17)
        Me.cbUseLeaderEmail.TabIndex = 12
        Me.cbUseLeaderEmail.Text = "Į el. laišką automatiškai įrašyti tiekėjo-konsignanto vadovo el. pašto adresą"
        Me.cbUseLeaderEmail.UseVisualStyleBackColor = True
        '
        'cbUseResponsiblePersonEmail
        '
        Me.cbUseResponsiblePersonEmail.AutoSize = True
        Me.cbUseResponsiblePersonEmail.Location = New System.Drawing.Point(10, 7)
        Me.cbUseResponsiblePersonEmail.Name = "cbUseResponsiblePersonEmail"
        Me.cbUseResponsiblePersonEmail.Size = New System.Drawing.Size(425, 17)
        Me.cbUseResponsiblePersonEmail.TabIndex = 11
        Me.cbUseResponsiblePersonEmail.Text = "Į el. laišką automatiškai įrašyti tiekėjo-konsignanto atsakingo asmens el. pašto " & _
            "adresą"
        Me.cbUseResponsiblePersonEmail.UseVisualStyleBackColor = True
        '
        'tbSubject
        '
        Me.tbSubject.Location = New System.Drawing.Point(10, 73)
        Me.tbSubject.Name = "tbSubject"
        Me.tbSubject.Size = New System.Drawing.Size(503, 20)
        Me.tbSubject.TabIndex = 10
        Me.tbSubject.Tag = ""
        '
        'laSubject
        '
        Me.laSubject.AutoSize = True
        Me.laSubject.Location = New System.Drawing.Point(3, 57)
        Me.laSubject.Name = "laSubject"
        Me.laSubject.Size = New System.Drawing.Size(34, 13)
        Me.laSubject.TabIndex = 9
        Me.laSubject.Text = "Tema"
        '
        'tbSellerName
        '
        Me.tbSellerName.Location = New System.Drawing.Point(10, 273)
        Me.tbSellerName.Name = "tbSellerName"
        Me.tbSellerName.Size = New System.Drawing.Size(503, 20)
        Me.tbSellerName.TabIndex = 8
        Me.tbSellerName.Tag = ""
        '
        'tbConsignorName
        '
        Me.tbConsignorName.Location = New System.Drawing.Point(10, 228)
        Me.tbConsignorName.Name = "tbConsignorName"
        Me.tbConsignorName.Size = New System.Drawing.Size(503, 20)
        Me.tbConsignorName.TabIndex = 7
        Me.tbConsignorName.Tag = ""
        '
        'laSellerName
        '
        Me.laSellerName.AutoSize = True
        Me.laSellerName.Location = New System.Drawing.Point(3, 257)
        Me.laSellerName.Name = "laSellerName"
        Me.laSellerName.Size = New System.Drawing.Size(217, 13)
        Me.laSellerName.TabIndex = 6
        Me.laSellerName.Text = "Konsignacinių prekių pardavėjo pavadinimas"
        '
        'laConsignorName
        '
        Me.laConsignorName.AutoSize = True
        Me.laConsignorName.Location = New System.Drawing.Point(3, 212)
        Me.laConsignorName.Name = "laConsignorName"
        Me.laConsignorName.Size = New System.Drawing.Size(201, 13)
        Me.laConsignorName.TabIndex = 5
        Me.laConsignorName.Text = "Konsignacinių prekių tiekėjo pavadinimas"
        '
        'rtbGoodBye
        '
        Me.rtbGoodBye.Location = New System.Drawing.Point(10, 319)
        Me.rtbGoodBye.Name = "rtbGoodBye"
        Me.rtbGoodBye.Size = New System.Drawing.Size(503, 70)
        Me.rtbGoodBye.TabIndex = 4
        Me.rtbGoodBye.Text = ""
        '
        'rtbSalute
        '
        Me.rtbSalute.Location = New System.Drawing.Point(10, 115)
        Me.rtbSalute.Name = "rtbSalute"
        Me.rtbSalute.Size = New System.Drawing.Size(503, 84)
        Me.rtbSalute.TabIndex = 3
        Me.rtbSalute.Text = ""
        '
        'laGoodBye
        '
        Me.laGoodBye.AutoSize = True
        Me.laGoodBye.Location = New System.Drawing.Point(3, 303)
        Me.laGoodBye.Name = "laGoodBye"
        Me.laGoodBye.Size = New System.Drawing.Size(78, 13)
        Me.laGoodBye.TabIndex = 2
        Me.laGoodBye.Text = "Atsisveikinimas"
        '
        'laSalute
        '
        Me.laSalute.AutoSize = True
        Me.laSalute.Location = New System.Drawing.Point(3, 99)
        Me.laSalute.Name = "laSalute"
        Me.laSalute.Size = New System.Drawing.Size(81, 13)
        Me.laSalute.TabIndex = 1
        Me.laSalute.Text = "Pasisveikinimas"
        '
        'gbPeriodsIntervalsConsignation
        '
        Me.gbPeriodsIntervalsConsignation.Controls.Add(Me.paPeriodsIntervalsConsignation)
        Me.gbPeriodsIntervalsConsignation.Location = New System.Drawing.Point(8, 18)
        Me.gbPeriodsIntervalsConsignation.Name = "gbPeriodsIntervalsConsignation"
        Me.gbPeriodsIntervalsConsignation.Size = New System.Drawing.Size(538, 161)
        Me.gbPeriodsIntervalsConsignation.TabIndex = 2
        Me.gbPeriodsIntervalsConsignation.TabStop = False
        Me.gbPeriodsIntervalsConsignation.Text = "Laikotarpiai iškart atidarius konsignacijos formas (iki šiandien dienomis)"
        '
        'paPeriodsIntervalsConsignation
        '
        Me.paPeriodsIntervalsConsignation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodsIntervalsConsignation.Controls.Add(Me.nudEmailSentDatesIntervalConsignation)
        Me.paPeriodsIntervalsConsignation.Controls.Add(Me.laEmailSentDates)
        Me.paPeriodsIntervalsConsignation.Controls.Add(Me.nudInvoicesDatesIntervalConsignation)
        Me.paPeriodsIntervalsConsignation.Controls.Add(Me.nudSoldDatesIntervalConsignation)
        Me.paPeriodsIntervalsConsignation.Controls.Add(Me.nudGetDatesIntervalConsignation)
        Me.paPeriodsIntervalsConsignation.Controls.Add(Me.laInvoicesDatesIntervalConsignation)
        Me.paPeriodsIntervalsConsignation.Controls.Add(Me.laSoldDatesIntervalConsignation)
        Me.paPeriodsIntervalsConsignation.Controls.Add(Me.laGetDatesIntervalConsignation)
        Me.paPeriodsIntervalsConsignation.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodsIntervalsConsignation.Name = "paPeriodsIntervalsConsignation"
        Me.paPeriodsIntervalsConsignation.Size = New System.Drawing.Size(526, 133)
        Me.paPeriodsIntervalsConsignation.TabIndex = 0
        '
        'nudEmailSentDatesIntervalConsignation
        '
        Me.nudEmailSentDatesIntervalConsignation.Location = New System.Drawing.Point(199, 101)
        Me.nudEmailSentDatesIntervalConsignation.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudEmailSentDatesIntervalConsignation.Name = "nudEmailSentDatesIntervalConsignation"
        Me.nudEmailSentDatesIntervalConsignation.ReadOnly = True
        Me.nudEmailSentDatesIntervalConsignation.Size = New System.Drawing.Size(120, 20)
        Me.nudEmailSentDatesIntervalConsignation.TabIndex = 7
        '
        'laEmailSentDates
        '
        Me.laEmailSentDates.AutoSize = True
        Me.laEmailSentDates.Location = New System.Drawing.Point(3, 103)
        Me.laEmailSentDates.Name = "laEmailSentDates"
        Me.laEmailSentDates.Size = New System.Drawing.Size(134, 13)
        Me.laEmailSentDates.TabIndex = 6
        Me.laEmailSentDates.Text = "El. laiškų išsiuntimų datoms"
        '
        'nudInvoicesDatesIntervalConsignation
        '
        Me.nudInvoicesDatesIntervalConsignation.Location = New System.Drawing.Point(199, 72)
        Me.nudInvoicesDatesIntervalConsignation.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudInvoicesDatesIntervalConsignation.Name = "nudInvoicesDatesIntervalConsignation"
        Me.nudInvoicesDatesIntervalConsignation.ReadOnly = True
        Me.nudInvoicesDatesIntervalConsignation.Size = New System.Drawing.Size(120, 20)
        Me.nudInvoicesDatesIntervalConsignation.TabIndex = 5
        '
        'nudSoldDatesIntervalConsignation
        '
        Me.nudSoldDatesIntervalConsignation.Location = New System.Drawing.Point(199, 43)
        Me.nudSoldDatesIntervalConsignation.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudSoldDatesIntervalConsignation.Name = "nudSoldDatesIntervalConsignation"
        Me.nudSoldDatesIntervalConsignation.ReadOnly = True
        Me.nudSoldDatesIntervalConsignation.Size = New System.Drawing.Size(120, 20)
        Me.nudSoldDatesIntervalConsignation.TabIndex = 4
        '
        'nudGetDatesIntervalConsignation
        '
        Me.nudGetDatesIntervalConsignation.Location = New System.Drawing.Point(199, 13)
        Me.nudGetDatesIntervalConsignation.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudGetDatesIntervalConsignation.Name = "nudGetDatesIntervalConsignation"
        Me.nudGetDatesIntervalConsignation.ReadOnly = True
        Me.nudGetDatesIntervalConsignation.Size = New System.Drawing.Size(120, 20)
        Me.nudGetDatesIntervalConsignation.TabIndex = 3
        '
        'laInvoicesDatesIntervalConsignation
        '
        Me.laInvoicesDatesIntervalConsignation.AutoSize = True
        Me.laInvoicesDatesIntervalConsignation.Location = New System.Drawing.Point(3, 74)
        Me.laInvoicesDatesIntervalConsignation.Name = "laInvoicesDatesIntervalConsignation"
        Me.laInvoicesDatesIntervalConsignation.Size = New System.Drawing.Size(124, 13)
        Me.laInvoicesDatesIntervalConsignation.TabIndex = 2
        Me.laInvoicesDatesIntervalConsignation.Text = "Sąskaitų faktūrų  datoms"
        '
        'laSoldDatesIntervalConsignation
        '
        Me.laSoldDatesIntervalConsignation.AutoSize = True
        Me.laSoldDatesIntervalConsignation.Location = New System.Drawing.Point(3, 45)
        Me.laSoldDatesIntervalConsignation.Name = "laSoldDatesIntervalConsignation"
        Me.laSoldDatesIntervalConsignation.Size = New System.Drawing.Size(94, 13)
        Me.laSoldDatesIntervalConsignation.TabIndex = 1
        Me.laSoldDatesIntervalConsignation.Text = "Pardavimo datoms"
        '
        'laGetDatesIntervalConsignation
        '
        Me.laGetDatesIntervalConsignation.AutoSize = True
        Me.laGetDatesIntervalConsignation.Location = New System.Drawing.Point(3, 15)
        Me.laGetDatesIntervalConsignation.Name = "laGetDatesIntervalConsignation"
        Me.laGetDatesIntervalConsignation.Size = New System.Drawing.Size(80, 13)
        Me.laGetDatesIntervalConsignation.TabIndex = 0
        Me.laGetDatesIntervalConsignation.Text = "Gavimo datoms"
        '
        'tbpWarehouseReports
        '
        Me.tbpWarehouseReports.BackColor = System.Drawing.SystemColors.Control
        Me.tbpWarehouseReports.Controls.Add(Me.tbcWarehouseReports)
        Me.tbpWarehouseReports.Location = New System.Drawing.Point(4, 22)
        Me.tbpWarehouseReports.Name = "tbpWarehouseReports"
        Me.tbpWarehouseReports.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpWarehouseReports.Size = New System.Drawing.Size(1111, 514)
        Me.tbpWarehouseReports.TabIndex = 4
        Me.tbpWarehouseReports.Text = "Ataskaitos"
        '
        'tbcWarehouseReports
        '
        Me.tbcWarehouseReports.Controls.Add(Me.tbpIntrastat)
        Me.tbcWarehouseReports.Controls.Add(Me.tbpResidualsMovementsReport)
        Me.tbcWarehouseReports.Controls.Add(Me.tbpPackagesReport)
        Me.tbcWarehouseReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcWarehouseReports.Location = New System.Drawing.Point(3, 3)
        Me.tbcWarehouseReports.Name = "tbcWarehouseReports"
        Me.tbcWarehouseReports.SelectedIndex = 0
        Me.tbcWarehouseReports.Size = New System.Drawing.Size(1105, 508)
        Me.tbcWarehouseReports.TabIndex = 0
        '
        'tbpIntrastat
        '
        Me.tbpIntrastat.BackColor = System.Drawing.SystemColors.Control
        Me.tbpIntrastat.Controls.Add(Me.cbCountryOfOriginLocation)
        Me.tbpIntrastat.Controls.Add(Me.cbRoundAmountsToWholeNumber)
        Me.tbpIntrastat.Controls.Add(Me.cbCheckAllCatalogTreeNodesOnFormsLoad)
        Me.tbpIntrastat.Controls.Add(Me.cbFillIntrastatReportsOnFormsLoad)
        Me.tbpIntrastat.Controls.Add(Me.gbPeriodsIntervalsIntrastat)
        Me.tbpIntrastat.Location = New System.Drawing.Point(4, 22)
        Me.tbpIntrastat.Name = "tbpIntrastat"
        Me.tbpIntrastat.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpIntrastat.Size = New System.Drawing.Size(1097, 482)
        Me.tbpIntrastat.TabIndex = 4
        Me.tbpIntrastat.Text = "Intrastatas"
        '
        'cbRoundAmountsToWholeNumber
        '
        Me.cbRoundAmountsToWholeNumber.AutoSize = True
        Me.cbRoundAmountsToWholeNumber.Location = New System.Drawing.Point(14, 189)
        Me.cbRoundAmountsToWholeNumber.Name = "cbRoundAmountsToWholeNumber"
        Me.cbRoundAmountsToWholeNumber.Size = New System.Drawing.Size(322, 17)
        Me.cbRoundAmountsToWholeNumber.TabIndex = 7
        Me.cbRoundAmountsToWholeNumber.Text = "Apvalinti sumas iki sveiko skaičiaus (faktūrinė ir statistinė vertė)"
        Me.cbRoundAmountsToWholeNumber.UseVisualStyleBackColor = True
        '
        'cbCheckAllCatalogTreeNodesOnFormsLoad
        '
        Me.cbCheckAllCatalogTreeNodesOnFormsLoad.AutoSize = True
        Me.cbCheckAllCatalogTreeNodesOnFormsLoad.Location = New System.Drawing.Point(14, 143)
        Me.cbCheckAllCatalogTreeNodesOnFormsLoad.Name = "cbCheckAllCatalogTreeNodesOnFormsLoad"
        Me.cbCheckAllCatalogTreeNodesOnFormsLoad.Size = New System.Drawing.Size(384, 17)
        Me.cbCheckAllCatalogTreeNodesOnFormsLoad.TabIndex = 6
        Me.cbCheckAllCatalogTreeNodesOnFormsLoad.Text = "Pažymėti visus katalogo medžio mazgus atidarant intrastato ataskaitų formas"
        Me.cbCheckAllCatalogTreeNodesOnFormsLoad.UseVisualStyleBackColor = True
        '
        'cbFillIntrastatReportsOnFormsLoad
        '
        Me.cbFillIntrastatReportsOnFormsLoad.AutoSize = True
        Me.cbFillIntrastatReportsOnFormsLoad.Location = New System.Drawing.Point(14, 166)
        Me.cbFillIntrastatReportsOnFormsLoad.Name = "cbFillIntrastatReportsOnFormsLoad"
        Me.cbFillIntrastatReportsOnFormsLoad.Size = New System.Drawing.Size(250, 17)
        Me.cbFillIntrastatReportsOnFormsLoad.TabIndex = 5
        Me.cbFillIntrastatReportsOnFormsLoad.Text = "Intrastato ataskaitas užpildyti atidarant jų formas"
        Me.cbFillIntrastatReportsOnFormsLoad.UseVisualStyleBackColor = True
        '
        'gbPeriodsIntervalsIntrastat
        '
        Me.gbPeriodsIntervalsIntrastat.Controls.Add(Me.paPeriodsIntervalsIntrastat)
        Me.gbPeriodsIntervalsIntrastat.Location = New System.Drawing.Point(8, 18)
        Me.gbPeriodsIntervalsIntrastat.Name = "gbPeriodsIntervalsIntrastat"
        Me.gbPeriodsIntervalsIntrastat.Size = New System.Drawing.Size(538, 107)
        Me.gbPeriodsIntervalsIntrastat.TabIndex = 4
        Me.gbPeriodsIntervalsIntrastat.TabStop = False
        Me.gbPeriodsIntervalsIntrastat.Text = "Laikotarpiai iškart atidarius intrastato ataskaitų formas (iki šiandien dienomis)"
        '
        'paPeriodsIntervalsIntrastat
        '
        Me.paPeriodsIntervalsIntrastat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodsIntervalsIntrastat.Controls.Add(Me.nudIntrastatArrivalsIntervalDates)
        Me.paPeriodsIntervalsIntrastat.Controls.Add(Me.laIntrastatArrivalsIntervalDates)
        Me.paPeriodsIntervalsIntrastat.Controls.Add(Me.nudIntrastatDispatchesIntervalDates)
        Me.paPeriodsIntervalsIntrastat.Controls.Add(Me.laIntrastatDispatchesIntervalDates)
        Me.paPeriodsIntervalsIntrastat.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodsIntervalsIntrastat.Name = "paPeriodsIntervalsIntrastat"
        Me.paPeriodsIntervalsIntrastat.Size = New System.Drawing.Size(526, 78)
        Me.paPeriodsIntervalsIntrastat.TabIndex = 0
        '
        'nudIntrastatArrivalsIntervalDates
        '
        Me.nudIntrastatArrivalsIntervalDates.Location = New System.Drawing.Point(199, 43)
        Me.nudIntrastatArrivalsIntervalDates.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudIntrastatArrivalsIntervalDates.Name = "nudIntrastatArrivalsIntervalDates"
        Me.nudIntrastatArrivalsIntervalDates.ReadOnly = True
        Me.nudIntrastatArrivalsIntervalDates.Size = New System.Drawing.Size(120, 20)
        Me.nudIntrastatArrivalsIntervalDates.TabIndex = 6
        '
        'laIntrastatArrivalsIntervalDates
        '
        Me.laIntrastatArrivalsIntervalDates.AutoSize = True
        Me.laIntrastatArrivalsIntervalDates.Location = New System.Drawing.Point(3, 45)
        Me.laIntrastatArrivalsIntervalDates.Name = "laIntrastatArrivalsIntervalDates"
        Me.laIntrastatArrivalsIntervalDates.Size = New System.Drawing.Size(182, 13)
        Me.laIntrastatArrivalsIntervalDates.TabIndex = 5
        Me.laIntrastatArrivalsIntervalDates.Text = "Ataskaitos įvežimo ataskaitos datoms"
        '
        'nudIntrastatDispatchesIntervalDates
        '
        Me.nudIntrastatDispatchesIntervalDates.Location = New System.Drawing.Point(199, 13)
        Me.nudIntrastatDispatchesIntervalDates.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudIntrastatDispatchesIntervalDates.Name = "nudIntrastatDispatchesIntervalDates"
        Me.nudIntrastatDispatchesIntervalDates.ReadOnly = True
        Me.nudIntrastatDispatchesIntervalDates.Size = New System.Drawing.Size(120, 20)
        Me.nudIntrastatDispatchesIntervalDates.TabIndex = 3
        '
        'laIntrastatDispatchesIntervalDates
        '
        Me.laIntrastatDispatchesIntervalDates.AutoSize = True
        Me.laIntrastatDispatchesIntervalDates.Location = New System.Drawing.Point(3, 15)
        Me.laIntrastatDispatchesIntervalDates.Name = "laIntrastatDispatchesIntervalDates"
        Me.laIntrastatDispatchesIntervalDates.Size = New System.Drawing.Size(182, 13)
        Me.laIntrastatDispatchesIntervalDates.TabIndex = 0
        Me.laIntrastatDispatchesIntervalDates.Text = "Intrastato išvežimo ataskaitos datoms"
        '
        'tbpResidualsMovementsReport
        '
        Me.tbpResidualsMovementsReport.BackColor = System.Drawing.SystemColors.Control
        Me.tbpResidualsMovementsReport.Controls.Add(Me.cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad)
        Me.tbpResidualsMovementsReport.Controls.Add(Me.cbFillResidualsMovementsReportOnFormsLoad)
        Me.tbpResidualsMovementsReport.Controls.Add(Me.gbPeriodsIntervalsResidualsMovementsReport)
        Me.tbpResidualsMovementsReport.Location = New System.Drawing.Point(4, 22)
        Me.tbpResidualsMovementsReport.Name = "tbpResidualsMovementsReport"
        Me.tbpResidualsMovementsReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpResidualsMovementsReport.Size = New System.Drawing.Size(1097, 482)
        Me.tbpResidualsMovementsReport.TabIndex = 5
        Me.tbpResidualsMovementsReport.Text = "Materialių vertybių judėjimas per periodą"
        '
        'cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad
        '
        Me.cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad.AutoSize = True
        Me.cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad.Location = New System.Drawing.Point(14, 99)
        Me.cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad.Name = "cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad"
        Me.cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad.Size = New System.Drawing.Size(522, 17)
        Me.cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad.TabIndex = 8
        Me.cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad.Text = "Pažymėti visus katalogo medžio mazgus atidarant materialių vertybių judėjimo per " & _
            "periodą ataskaitos formą"
        Me.cbCheckAllCatalogTreeNodesOnResidualsMovementsReportFormLoad.UseVisualStyleBackColor = True
        '
        'cbFillResidualsMovementsReportOnFormsLoad
        '
        Me.cbFillResidualsMovementsReportOnFormsLoad.AutoSize = True
        Me.cbFillResidualsMovementsReportOnFormsLoad.Location = New System.Drawing.Point(14, 122)
        Me.cbFillResidualsMovementsReportOnFormsLoad.Name = "cbFillResidualsMovementsReportOnFormsLoad"
        Me.cbFillResidualsMovementsReportOnFormsLoad.Size = New System.Drawing.Size(383, 17)
        Me.cbFillResidualsMovementsReportOnFormsLoad.TabIndex = 7
        Me.cbFillResidualsMovementsReportOnFormsLoad.Text = "Materialių vertybių judėjimo per periodą ataskaitą užpildyti atidarant jos formą"
        Me.cbFillResidualsMovementsReportOnFormsLoad.UseVisualStyleBackColor = True
        '
        'gbPeriodsIntervalsResidualsMovementsReport
        '
        Me.gbPeriodsIntervalsResidualsMovementsReport.Controls.Add(Me.Panel1)
        Me.gbPeriodsIntervalsResidualsMovementsReport.Location = New System.Drawing.Point(8, 18)
        Me.gbPeriodsIntervalsResidualsMovementsReport.Name = "gbPeriodsIntervalsResidualsMovementsReport"
        Me.gbPeriodsIntervalsResidualsMovementsReport.Size = New System.Drawing.Size(700, 75)
        Me.gbPeriodsIntervalsResidualsMovementsReport.TabIndex = 5
        Me.gbPeriodsIntervalsResidualsMovementsReport.TabStop = False
        Me.gbPeriodsIntervalsResidualsMovementsReport.Text = "Laikotarpiai iškart atidarius materialių vertybių judėjimo per periodą ataskaitą (" & _
            "iki šiandien dienomis)"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.nudGetDatesIntervalResidualsMovementsReport)
        Me.Panel1.Controls.Add(Me.laResidualsMovementsIntervalDates)
        Me.Panel1.Location = New System.Drawing.Point(6, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(688, 48)
        Me.Panel1.TabIndex = 0
        '
        'nudGetDatesIntervalResidualsMovementsReport
        '
        Me.nudGetDatesIntervalResidualsMovementsReport.Location = New System.Drawing.Point(401, 13)
        Me.nudGetDatesIntervalResidualsMovementsReport.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudGetDatesIntervalResidualsMovementsReport.Name = "nudGetDatesIntervalResidualsMovementsReport"
        Me.nudGetDatesIntervalResidualsMovementsReport.ReadOnly = True
        Me.nudGetDatesIntervalResidualsMovementsReport.Size = New System.Drawing.Size(120, 20)
        Me.nudGetDatesIntervalResidualsMovementsReport.TabIndex = 3
        '
        'laResidualsMovementsIntervalDates
        '
        Me.laResidualsMovementsIntervalDates.AutoSize = True
        Me.laResidualsMovementsIntervalDates.Location = New System.Drawing.Point(3, 15)
        Me.laResidualsMovementsIntervalDates.Name = "laResidualsMovementsIntervalDates"
        Me.laResidualsMovementsIntervalDates.Size = New System.Drawing.Size(310, 13)
        Me.laResidualsMovementsIntervalDates.TabIndex = 0
        Me.laResidualsMovementsIntervalDates.Text = "Materialių vertybių likučių judėjimo per periodą ataskaitos datoms"
        '
        'tbpPackagesReport
        '
        Me.tbpPackagesReport.BackColor = System.Drawing.SystemColors.Control
        Me.tbpPackagesReport.Controls.Add(Me.cbFillPackagesSheetOnFormLoad)
        Me.tbpPackagesReport.Controls.Add(Me.gbPackagesPeriod)
        Me.tbpPackagesReport.Location = New System.Drawing.Point(4, 22)
        Me.tbpPackagesReport.Name = "tbpPackagesReport"
        Me.tbpPackagesReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpPackagesReport.Size = New System.Drawing.Size(1097, 482)
        Me.tbpPackagesReport.TabIndex = 6
        Me.tbpPackagesReport.Text = "Pakuočių apskaitos ataskaita"
        '
        'cbFillPackagesSheetOnFormLoad
        '
        Me.cbFillPackagesSheetOnFormLoad.AutoSize = True
        Me.cbFillPackagesSheetOnFormLoad.Location = New System.Drawing.Point(28, 110)
        Me.cbFillPackagesSheetOnFormLoad.Name = "cbFillPackagesSheetOnFormLoad"
        Me.cbFillPackagesSheetOnFormLoad.Size = New System.Drawing.Size(289, 17)
        Me.cbFillPackagesSheetOnFormLoad.TabIndex = 5
        Me.cbFillPackagesSheetOnFormLoad.Text = "Pakuočių apskaitos ataskaitą užpildyti atidarant jo formą"
        Me.cbFillPackagesSheetOnFormLoad.UseVisualStyleBackColor = True
        '
        'gbPackagesPeriod
        '
        Me.gbPackagesPeriod.Controls.Add(Me.paPackagesPeriod)
        Me.gbPackagesPeriod.Location = New System.Drawing.Point(15, 19)
        Me.gbPackagesPeriod.Name = "gbPackagesPeriod"
        Me.gbPackagesPeriod.Size = New System.Drawing.Size(538, 75)
        Me.gbPackagesPeriod.TabIndex = 4
        Me.gbPackagesPeriod.TabStop = False
        Me.gbPackagesPeriod.Text = "Laikotarpis iškart atidarius pakuočių apskaitos žiniaraščio formą (iki šiandien di" & _
            "enomis)"
        '
        'paPackagesPeriod
        '
        Me.paPackagesPeriod.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPackagesPeriod.Controls.Add(Me.nudPackagesDates)
        Me.paPackagesPeriod.Controls.Add(Me.laPackagesDates)
        Me.paPackagesPeriod.Location = New System.Drawing.Point(6, 19)
        Me.paPackagesPeriod.Name = "paPackagesPeriod"
        Me.paPackagesPeriod.Size = New System.Drawing.Size(526, 48)
        Me.paPackagesPeriod.TabIndex = 0
        '
        'nudPackagesDates
        '
        Me.nudPackagesDates.Location = New System.Drawing.Point(199, 13)
        Me.nudPackagesDates.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudPackagesDates.Name = "nudDatesIntervalPackagesSheet"
        Me.nudPackagesDates.ReadOnly = True
        Me.nudPackagesDates.Size = New System.Drawing.Size(120, 20)
        Me.nudPackagesDates.TabIndex = 3
        '
        'laPackagesDates
        '
        Me.laPackagesDates.AutoSize = True
        Me.laPackagesDates.Location = New System.Drawing.Point(3, 15)
        Me.laPackagesDates.Name = "laPackagesDates"
        Me.laPackagesDates.Size = New System.Drawing.Size(43, 13)
        Me.laPackagesDates.TabIndex = 0
        Me.laPackagesDates.Text = "Datoms"
        '
        'tbpProduction
        '
        Me.tbpProduction.BackColor = System.Drawing.SystemColors.Control
        Me.tbpProduction.Controls.Add(Me.tbcProduction)
        Me.tbpProduction.Location = New System.Drawing.Point(4, 22)
        Me.tbpProduction.Name = "tbpProduction"
        Me.tbpProduction.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpProduction.Size = New System.Drawing.Size(1125, 546)
        Me.tbpProduction.TabIndex = 1
        Me.tbpProduction.Text = "Gamyba"
        '
        'tbcProduction
        '
        Me.tbcProduction.Controls.Add(Me.tbpProductionPlanning)
        Me.tbcProduction.Controls.Add(Me.tbpOperations)
        Me.tbcProduction.Controls.Add(Me.tbpProductionReports)
        Me.tbcProduction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcProduction.Location = New System.Drawing.Point(3, 3)
        Me.tbcProduction.Name = "tbcProduction"
        Me.tbcProduction.SelectedIndex = 0
        Me.tbcProduction.Size = New System.Drawing.Size(1119, 540)
        Me.tbcProduction.TabIndex = 5
        '
        'tbpProductionPlanning
        '
        Me.tbpProductionPlanning.BackColor = System.Drawing.SystemColors.Control
        Me.tbpProductionPlanning.Controls.Add(Me.nudProdPlanSkipDays)
        Me.tbpProductionPlanning.Controls.Add(Me.laProdPlanWeekSkipDays)
        Me.tbpProductionPlanning.Controls.Add(Me.cmbProdPlanBegWeek)
        Me.tbpProductionPlanning.Controls.Add(Me.laProdPlanBegWeek)
        Me.tbpProductionPlanning.Location = New System.Drawing.Point(4, 22)
        Me.tbpProductionPlanning.Name = "tbpProductionPlanning"
        Me.tbpProductionPlanning.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpProductionPlanning.Size = New System.Drawing.Size(1111, 514)
        Me.tbpProductionPlanning.TabIndex = 1
        Me.tbpProductionPlanning.Text = "Planavimas"
        '
        'nudProdPlanSkipDays
        '
        Me.nudProdPlanSkipDays.Location = New System.Drawing.Point(372, 60)
        Me.nudProdPlanSkipDays.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudProdPlanSkipDays.Name = "nudProdPlanSkipDays"
        Me.nudProdPlanSkipDays.ReadOnly = True
        Me.nudProdPlanSkipDays.Size = New System.Drawing.Size(204, 20)
        Me.nudProdPlanSkipDays.TabIndex = 29
        '
        'laProdPlanWeekSkipDays
        '
        Me.laProdPlanWeekSkipDays.AutoSize = True
        Me.laProdPlanWeekSkipDays.Location = New System.Drawing.Point(18, 62)
        Me.laProdPlanWeekSkipDays.Name = "laProdPlanWeekSkipDays"
        Me.laProdPlanWeekSkipDays.Size = New System.Drawing.Size(320, 13)
        Me.laProdPlanWeekSkipDays.TabIndex = 28
        Me.laProdPlanWeekSkipDays.Text = "Minimalus praleidžiamų prieš gamybos plano savaitę dienų skaičius"
        '
        'cmbProdPlanBegWeek
        '
        Me.cmbProdPlanBegWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProdPlanBegWeek.FormattingEnabled = True
        Me.cmbProdPlanBegWeek.Location = New System.Drawing.Point(372, 24)
        Me.cmbProdPlanBegWeek.Name = "cmbProdPlanBegWeek"
        Me.cmbProdPlanBegWeek.Size = New System.Drawing.Size(204, 21)
        Me.cmbProdPlanBegWeek.TabIndex = 27
        Me.cmbProdPlanBegWeek.Tag = ""
        '
        'laProdPlanBegWeek
        '
        Me.laProdPlanBegWeek.AutoSize = True
        Me.laProdPlanBegWeek.Location = New System.Drawing.Point(18, 27)
        Me.laProdPlanBegWeek.Name = "laProdPlanBegWeek"
        Me.laProdPlanBegWeek.Size = New System.Drawing.Size(181, 13)
        Me.laProdPlanBegWeek.TabIndex = 5
        Me.laProdPlanBegWeek.Text = "Gamybos planavimo pradžios savaitė"
        '
        'tbpOperations
        '
        Me.tbpOperations.BackColor = System.Drawing.SystemColors.Control
        Me.tbpOperations.Controls.Add(Me.cbFillProdOperAccFormOnFormLoad)
        Me.tbpOperations.Controls.Add(Me.gbPeriodIntervalProdOperAccForm)
        Me.tbpOperations.Location = New System.Drawing.Point(4, 22)
        Me.tbpOperations.Name = "tbpOperations"
        Me.tbpOperations.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpOperations.Size = New System.Drawing.Size(1111, 514)
        Me.tbpOperations.TabIndex = 4
        Me.tbpOperations.Text = "Operacijos"
        '
        'cbFillProdOperAccFormOnFormLoad
        '
        Me.cbFillProdOperAccFormOnFormLoad.AutoSize = True
        Me.cbFillProdOperAccFormOnFormLoad.Location = New System.Drawing.Point(30, 166)
        Me.cbFillProdOperAccFormOnFormLoad.Name = "cbFillProdOperAccFormOnFormLoad"
        Me.cbFillProdOperAccFormOnFormLoad.Size = New System.Drawing.Size(271, 17)
        Me.cbFillProdOperAccFormOnFormLoad.TabIndex = 7
        Me.cbFillProdOperAccFormOnFormLoad.Text = "Operacijų eigos ir paskyrų formą užpildyti ją atidarant"
        Me.cbFillProdOperAccFormOnFormLoad.UseVisualStyleBackColor = True
        '
        'gbPeriodIntervalProdOperAccForm
        '
        Me.gbPeriodIntervalProdOperAccForm.Controls.Add(Me.Panel2)
        Me.gbPeriodIntervalProdOperAccForm.Location = New System.Drawing.Point(24, 19)
        Me.gbPeriodIntervalProdOperAccForm.Name = "gbPeriodIntervalProdOperAccForm"
        Me.gbPeriodIntervalProdOperAccForm.Size = New System.Drawing.Size(538, 130)
        Me.gbPeriodIntervalProdOperAccForm.TabIndex = 6
        Me.gbPeriodIntervalProdOperAccForm.TabStop = False
        Me.gbPeriodIntervalProdOperAccForm.Text = "Laikotarpiai iškart atidarius operacijų eigos ir paskyrų formą (iki šiandien dien" & _
            "omis)"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.nudManagerTermIntervalProdOperAccForm)
        Me.Panel2.Controls.Add(Me.laFromDateManagerTerm)
        Me.Panel2.Controls.Add(Me.nudTermIntervalProdOperAccForm)
        Me.Panel2.Controls.Add(Me.laFromDateProdTerm)
        Me.Panel2.Controls.Add(Me.nudProjDatesIntervalProdOperAccForm)
        Me.Panel2.Controls.Add(Me.laFromDateProjectsOrders)
        Me.Panel2.Location = New System.Drawing.Point(6, 19)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(526, 105)
        Me.Panel2.TabIndex = 0
        '
        'nudManagerTermIntervalProdOperAccForm
        '
        Me.nudManagerTermIntervalProdOperAccForm.Location = New System.Drawing.Point(188, 40)
        Me.nudManagerTermIntervalProdOperAccForm.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudManagerTermIntervalProdOperAccForm.Name = "nudManagerTermIntervalProdOperAccForm"
        Me.nudManagerTermIntervalProdOperAccForm.ReadOnly = True
        Me.nudManagerTermIntervalProdOperAccForm.Size = New System.Drawing.Size(120, 20)
        Me.nudManagerTermIntervalProdOperAccForm.TabIndex = 12
        '
        'laFromDateManagerTerm
        '
        Me.laFromDateManagerTerm.AutoSize = True
        Me.laFromDateManagerTerm.Location = New System.Drawing.Point(3, 42)
        Me.laFromDateManagerTerm.Name = "laFromDateManagerTerm"
        Me.laFromDateManagerTerm.Size = New System.Drawing.Size(139, 13)
        Me.laFromDateManagerTerm.TabIndex = 11
        Me.laFromDateManagerTerm.Text = "Vadybininkų terminų datoms"
        '
        'nudTermIntervalProdOperAccForm
        '
        Me.nudTermIntervalProdOperAccForm.Location = New System.Drawing.Point(188, 73)
        Me.nudTermIntervalProdOperAccForm.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudTermIntervalProdOperAccForm.Name = "nudTermIntervalProdOperAccForm"
        Me.nudTermIntervalProdOperAccForm.ReadOnly = True
        Me.nudTermIntervalProdOperAccForm.Size = New System.Drawing.Size(120, 20)
        Me.nudTermIntervalProdOperAccForm.TabIndex = 10
        '
        'laFromDateProdTerm
        '
        Me.laFromDateProdTerm.AutoSize = True
        Me.laFromDateProdTerm.Location = New System.Drawing.Point(3, 75)
        Me.laFromDateProdTerm.Name = "laFromDateProdTerm"
        Me.laFromDateProdTerm.Size = New System.Drawing.Size(125, 13)
        Me.laFromDateProdTerm.TabIndex = 9
        Me.laFromDateProdTerm.Text = "Gamybos terminų datoms"
        '
        'nudProjDatesIntervalProdOperAccForm
        '
        Me.nudProjDatesIntervalProdOperAccForm.Location = New System.Drawing.Point(188, 11)
        Me.nudProjDatesIntervalProdOperAccForm.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudProjDatesIntervalProdOperAccForm.Name = "nudProjDatesIntervalProdOperAccForm"
        Me.nudProjDatesIntervalProdOperAccForm.ReadOnly = True
        Me.nudProjDatesIntervalProdOperAccForm.Size = New System.Drawing.Size(120, 20)
        Me.nudProjDatesIntervalProdOperAccForm.TabIndex = 8
        '
        'laFromDateProjectsOrders
        '
        Me.laFromDateProjectsOrders.AutoSize = True
        Me.laFromDateProjectsOrders.Location = New System.Drawing.Point(3, 13)
        Me.laFromDateProjectsOrders.Name = "laFromDateProjectsOrders"
        Me.laFromDateProjectsOrders.Size = New System.Drawing.Size(139, 13)
        Me.laFromDateProjectsOrders.TabIndex = 7
        Me.laFromDateProjectsOrders.Text = "Projektų (užsakymų) datoms"
        '
        'tbpProductionReports
        '
        Me.tbpProductionReports.BackColor = System.Drawing.SystemColors.Control
        Me.tbpProductionReports.Controls.Add(Me.tbcProductionReports)
        Me.tbpProductionReports.Location = New System.Drawing.Point(4, 22)
        Me.tbpProductionReports.Name = "tbpProductionReports"
        Me.tbpProductionReports.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpProductionReports.Size = New System.Drawing.Size(1111, 514)
        Me.tbpProductionReports.TabIndex = 3
        Me.tbpProductionReports.Text = "Ataskaitos"
        '
        'tbcProductionReports
        '
        Me.tbcProductionReports.Controls.Add(Me.tbpProfitabilityReport)
        Me.tbcProductionReports.Controls.Add(Me.tbpMaterConsumpInOrdersProductsReport)
        Me.tbcProductionReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcProductionReports.Location = New System.Drawing.Point(3, 3)
        Me.tbcProductionReports.Name = "tbcProductionReports"
        Me.tbcProductionReports.SelectedIndex = 0
        Me.tbcProductionReports.Size = New System.Drawing.Size(1105, 508)
        Me.tbcProductionReports.TabIndex = 0
        '
        'tbpProfitabilityReport
        '
        Me.tbpProfitabilityReport.BackColor = System.Drawing.SystemColors.Control
        Me.tbpProfitabilityReport.Controls.Add(Me.cbFillProductionProfitableReportOnFormLoad)
        Me.tbpProfitabilityReport.Controls.Add(Me.gbPeriodIntervalProductionProfitability)
        Me.tbpProfitabilityReport.Location = New System.Drawing.Point(4, 22)
        Me.tbpProfitabilityReport.Name = "tbpProfitabilityReport"
        Me.tbpProfitabilityReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpProfitabilityReport.Size = New System.Drawing.Size(1097, 482)
        Me.tbpProfitabilityReport.TabIndex = 5
        Me.tbpProfitabilityReport.Text = "Pelningumo ataskaita"
        '
        'cbFillProductionProfitableReportOnFormLoad
        '
        Me.cbFillProductionProfitableReportOnFormLoad.AutoSize = True
        Me.cbFillProductionProfitableReportOnFormLoad.Location = New System.Drawing.Point(28, 110)
        Me.cbFillProductionProfitableReportOnFormLoad.Name = "cbFillProductionProfitableReportOnFormLoad"
        Me.cbFillProductionProfitableReportOnFormLoad.Size = New System.Drawing.Size(302, 17)
        Me.cbFillProductionProfitableReportOnFormLoad.TabIndex = 5
        Me.cbFillProductionProfitableReportOnFormLoad.Text = "Gamybos pelningumo ataskaitą užpildyti atidarant jos formą"
        Me.cbFillProductionProfitableReportOnFormLoad.UseVisualStyleBackColor = True
        '
        'gbPeriodIntervalProductionProfitability
        '
        Me.gbPeriodIntervalProductionProfitability.Controls.Add(Me.paPeriodIntervalProductionProfitability)
        Me.gbPeriodIntervalProductionProfitability.Location = New System.Drawing.Point(15, 19)
        Me.gbPeriodIntervalProductionProfitability.Name = "gbPeriodIntervalProductionProfitability"
        Me.gbPeriodIntervalProductionProfitability.Size = New System.Drawing.Size(538, 75)
        Me.gbPeriodIntervalProductionProfitability.TabIndex = 4
        Me.gbPeriodIntervalProductionProfitability.TabStop = False
        Me.gbPeriodIntervalProductionProfitability.Text = "Laikotarpis iškart atidarius gamybos pelningumo ataskaitos formą (iki šiandien die" & _
            "nomis)"
        '
        'paPeriodIntervalProductionProfitability
        '
        Me.paPeriodIntervalProductionProfitability.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodIntervalProductionProfitability.Controls.Add(Me.nudDatesIntervalProductionProfitability)
        Me.paPeriodIntervalProductionProfitability.Controls.Add(Me.laFromDateProductionProfitability)
        Me.paPeriodIntervalProductionProfitability.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodIntervalProductionProfitability.Name = "paPeriodIntervalProductionProfitability"
        Me.paPeriodIntervalProductionProfitability.Size = New System.Drawing.Size(526, 48)
        Me.paPeriodIntervalProductionProfitability.TabIndex = 0
        '
        'nudDatesIntervalProductionProfitability
        '
        Me.nudDatesIntervalProductionProfitability.Location = New System.Drawing.Point(199, 13)
        Me.nudDatesIntervalProductionProfitability.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudDatesIntervalProductionProfitability.Name = "nudDatesIntervalProductionProfitability"
        Me.nudDatesIntervalProductionProfitability.ReadOnly = True
        Me.nudDatesIntervalProductionProfitability.Size = New System.Drawing.Size(120, 20)
        Me.nudDatesIntervalProductionProfitability.TabIndex = 3
        '
        'laFromDateProductionProfitability
        '
        Me.laFromDateProductionProfitability.AutoSize = True
        Me.laFromDateProductionProfitability.Location = New System.Drawing.Point(3, 15)
        Me.laFromDateProductionProfitability.Name = "laFromDateProductionProfitability"
        Me.laFromDateProductionProfitability.Size = New System.Drawing.Size(43, 13)
        Me.laFromDateProductionProfitability.TabIndex = 0
        Me.laFromDateProductionProfitability.Text = "Datoms"
        '
        'tbpMaterConsumpInOrdersProductsReport
        '
        Me.tbpMaterConsumpInOrdersProductsReport.BackColor = System.Drawing.SystemColors.Control
        Me.tbpMaterConsumpInOrdersProductsReport.Controls.Add(Me.cbFillMaterConsumptReportOnFormLoad)
        Me.tbpMaterConsumpInOrdersProductsReport.Controls.Add(Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep)
        Me.tbpMaterConsumpInOrdersProductsReport.Location = New System.Drawing.Point(4, 22)
        Me.tbpMaterConsumpInOrdersProductsReport.Name = "tbpMaterConsumpInOrdersProductsReport"
        Me.tbpMaterConsumpInOrdersProductsReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpMaterConsumpInOrdersProductsReport.Size = New System.Drawing.Size(1097, 482)
        Me.tbpMaterConsumpInOrdersProductsReport.TabIndex = 6
        Me.tbpMaterConsumpInOrdersProductsReport.Text = "Medžiagų sunaudojimo užpajamuotiems užsakymų gaminiams ataskaita"
        '
        'cbFillMaterConsumptReportOnFormLoad
        '
        Me.cbFillMaterConsumptReportOnFormLoad.AutoSize = True
        Me.cbFillMaterConsumptReportOnFormLoad.Location = New System.Drawing.Point(21, 142)
        Me.cbFillMaterConsumptReportOnFormLoad.Name = "cbFillMaterConsumptReportOnFormLoad"
        Me.cbFillMaterConsumptReportOnFormLoad.Size = New System.Drawing.Size(309, 17)
        Me.cbFillMaterConsumptReportOnFormLoad.TabIndex = 6
        Me.cbFillMaterConsumptReportOnFormLoad.Text = "Medžiagų sunaudojimo ataskaitą užpildyti atidarant jos formą"
        Me.cbFillMaterConsumptReportOnFormLoad.UseVisualStyleBackColor = True
        '
        'gbPeriodIntervalMaterialConsumptionPostOrdProdRep
        '
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep.Controls.Add(Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep)
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep.Location = New System.Drawing.Point(15, 19)
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep.Name = "gbPeriodIntervalMaterialConsumptionPostOrdProdRep"
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep.Size = New System.Drawing.Size(538, 107)
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep.TabIndex = 5
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep.TabStop = False
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep.Text = "Laikotarpiai iškart atidarius medžiagų sunaudojimo ataskaitos formą (iki šiandien " & _
            "dienomis)"
        '
        'paPeriodIntervalMaterialConsumptionPostOrdProdRep
        '
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.Controls.Add(Me.nudOrdersDatesIntervalMaterConsumptRep)
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.Controls.Add(Me.laOrdersDatesIntervalMaterConsumptRep)
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.Controls.Add(Me.nudPostingDatesIntervalMaterConsumptRep)
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.Controls.Add(Me.laPostingDatesIntervalMaterConsumptRep)
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.Name = "paPeriodIntervalMaterialConsumptionPostOrdProdRep"
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.Size = New System.Drawing.Size(526, 78)
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.TabIndex = 0
        '
        'nudOrdersDatesIntervalMaterConsumptRep
        '
        Me.nudOrdersDatesIntervalMaterConsumptRep.Location = New System.Drawing.Point(199, 43)
        Me.nudOrdersDatesIntervalMaterConsumptRep.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudOrdersDatesIntervalMaterConsumptRep.Name = "nudOrdersDatesIntervalMaterConsumptRep"
        Me.nudOrdersDatesIntervalMaterConsumptRep.ReadOnly = True
        Me.nudOrdersDatesIntervalMaterConsumptRep.Size = New System.Drawing.Size(120, 20)
        Me.nudOrdersDatesIntervalMaterConsumptRep.TabIndex = 6
        '
        'laOrdersDatesIntervalMaterConsumptRep
        '
        Me.laOrdersDatesIntervalMaterConsumptRep.AutoSize = True
        Me.laOrdersDatesIntervalMaterConsumptRep.Location = New System.Drawing.Point(3, 45)
        Me.laOrdersDatesIntervalMaterConsumptRep.Name = "laOrdersDatesIntervalMaterConsumptRep"
        Me.laOrdersDatesIntervalMaterConsumptRep.Size = New System.Drawing.Size(93, 13)
        Me.laOrdersDatesIntervalMaterConsumptRep.TabIndex = 5
        Me.laOrdersDatesIntervalMaterConsumptRep.Text = "Užsakymų datoms"
        '
        'nudPostingDatesIntervalMaterConsumptRep
        '
        Me.nudPostingDatesIntervalMaterConsumptRep.Location = New System.Drawing.Point(199, 13)
        Me.nudPostingDatesIntervalMaterConsumptRep.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudPostingDatesIntervalMaterConsumptRep.Name = "nudPostingDatesIntervalMaterConsumptRep"
        Me.nudPostingDatesIntervalMaterConsumptRep.ReadOnly = True
        Me.nudPostingDatesIntervalMaterConsumptRep.Size = New System.Drawing.Size(120, 20)
        Me.nudPostingDatesIntervalMaterConsumptRep.TabIndex = 3
        '
        'laPostingDatesIntervalMaterConsumptRep
        '
        Me.laPostingDatesIntervalMaterConsumptRep.AutoSize = True
        Me.laPostingDatesIntervalMaterConsumptRep.Location = New System.Drawing.Point(3, 15)
        Me.laPostingDatesIntervalMaterConsumptRep.Name = "laPostingDatesIntervalMaterConsumptRep"
        Me.laPostingDatesIntervalMaterConsumptRep.Size = New System.Drawing.Size(101, 13)
        Me.laPostingDatesIntervalMaterConsumptRep.TabIndex = 0
        Me.laPostingDatesIntervalMaterConsumptRep.Text = "Pajamavimo datoms"
        '
        'tbpGlobalParameters
        '
        Me.tbpGlobalParameters.BackColor = System.Drawing.SystemColors.Control
        Me.tbpGlobalParameters.Controls.Add(Me.gbEmail)
        Me.tbpGlobalParameters.Controls.Add(Me.gbDatabaseConnectionParameters)
        Me.tbpGlobalParameters.Location = New System.Drawing.Point(4, 22)
        Me.tbpGlobalParameters.Name = "tbpGlobalParameters"
        Me.tbpGlobalParameters.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpGlobalParameters.Size = New System.Drawing.Size(1139, 578)
        Me.tbpGlobalParameters.TabIndex = 1
        Me.tbpGlobalParameters.Text = "Globalūs parametrai"
        '
        'gbEmail
        '
        Me.gbEmail.Controls.Add(Me.paEmail)
        Me.gbEmail.Location = New System.Drawing.Point(8, 147)
        Me.gbEmail.Name = "gbEmail"
        Me.gbEmail.Size = New System.Drawing.Size(476, 183)
        Me.gbEmail.TabIndex = 5
        Me.gbEmail.TabStop = False
        Me.gbEmail.Text = "Elektroninis paštas"
        '
        'paEmail
        '
        Me.paEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paEmail.Controls.Add(Me.laEmailSend)
        Me.paEmail.Controls.Add(Me.cbEmailUseSSLconnection)
        Me.paEmail.Controls.Add(Me.tbEmailDisplayName)
        Me.paEmail.Controls.Add(Me.laEmailDisplayName)
        Me.paEmail.Controls.Add(Me.tbEmailPort)
        Me.paEmail.Controls.Add(Me.laEmailPort)
        Me.paEmail.Controls.Add(Me.tbEmailServer)
        Me.paEmail.Controls.Add(Me.laEmailServer)
        Me.paEmail.Controls.Add(Me.tbEmailUserPassword)
        Me.paEmail.Controls.Add(Me.laEmailUserPassword)
        Me.paEmail.Controls.Add(Me.tbEmailFrom)
        Me.paEmail.Controls.Add(Me.laEmailUserName)
        Me.paEmail.Location = New System.Drawing.Point(6, 19)
        Me.paEmail.Name = "paEmail"
        Me.paEmail.Size = New System.Drawing.Size(462, 156)
        Me.paEmail.TabIndex = 0
        '
        'laEmailSend
        '
        Me.laEmailSend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.laEmailSend.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laEmailSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laEmailSend.Location = New System.Drawing.Point(319, 136)
        Me.laEmailSend.Name = "laEmailSend"
        Me.laEmailSend.Size = New System.Drawing.Size(134, 13)
        Me.laEmailSend.TabIndex = 16
        Me.laEmailSend.Text = "Elektroninis laiškas"
        Me.laEmailSend.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbEmailUseSSLconnection
        '
        Me.cbEmailUseSSLconnection.AutoSize = True
        Me.cbEmailUseSSLconnection.Location = New System.Drawing.Point(130, 132)
        Me.cbEmailUseSSLconnection.Name = "cbEmailUseSSLconnection"
        Me.cbEmailUseSSLconnection.Size = New System.Drawing.Size(135, 17)
        Me.cbEmailUseSSLconnection.TabIndex = 15
        Me.cbEmailUseSSLconnection.Text = "Naudoti ssl prisijungimą"
        Me.cbEmailUseSSLconnection.UseVisualStyleBackColor = True
        '
        'tbEmailDisplayName
        '
        Me.tbEmailDisplayName.Location = New System.Drawing.Point(130, 102)
        Me.tbEmailDisplayName.Name = "tbEmailDisplayName"
        Me.tbEmailDisplayName.Size = New System.Drawing.Size(323, 20)
        Me.tbEmailDisplayName.TabIndex = 14
        Me.tbEmailDisplayName.Tag = ""
        '
        'laEmailDisplayName
        '
        Me.laEmailDisplayName.AutoSize = True
        Me.laEmailDisplayName.Location = New System.Drawing.Point(3, 105)
        Me.laEmailDisplayName.Name = "laEmailDisplayName"
        Me.laEmailDisplayName.Size = New System.Drawing.Size(87, 13)
        Me.laEmailDisplayName.TabIndex = 13
        Me.laEmailDisplayName.Text = "Rodomas vardas"
        '
        'tbEmailPort
        '
        Me.tbEmailPort.Location = New System.Drawing.Point(374, 72)
        Me.tbEmailPort.Name = "tbEmailPort"
        Me.tbEmailPort.Size = New System.Drawing.Size(79, 20)
        Me.tbEmailPort.TabIndex = 12
        Me.tbEmailPort.Tag = ""
        '
        'laEmailPort
        '
        Me.laEmailPort.AutoSize = True
        Me.laEmailPort.Location = New System.Drawing.Point(331, 75)
        Me.laEmailPort.Name = "laEmailPort"
        Me.laEmailPort.Size = New System.Drawing.Size(37, 13)
        Me.laEmailPort.TabIndex = 11
        Me.laEmailPort.Text = "Portas"
        '
        'tbEmailServer
        '
        Me.tbEmailServer.Location = New System.Drawing.Point(130, 72)
        Me.tbEmailServer.Name = "tbEmailServer"
        Me.tbEmailServer.Size = New System.Drawing.Size(182, 20)
        Me.tbEmailServer.TabIndex = 10
        Me.tbEmailServer.Tag = ""
        '
        'laEmailServer
        '
        Me.laEmailServer.AutoSize = True
        Me.laEmailServer.Location = New System.Drawing.Point(3, 75)
        Me.laEmailServer.Name = "laEmailServer"
        Me.laEmailServer.Size = New System.Drawing.Size(73, 13)
        Me.laEmailServer.TabIndex = 9
        Me.laEmailServer.Text = "Pašto serveris"
        '
        'tbEmailUserPassword
        '
        Me.tbEmailUserPassword.Location = New System.Drawing.Point(130, 42)
        Me.tbEmailUserPassword.Name = "tbEmailUserPassword"
        Me.tbEmailUserPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbEmailUserPassword.Size = New System.Drawing.Size(323, 20)
        Me.tbEmailUserPassword.TabIndex = 8
        Me.tbEmailUserPassword.Tag = ""
        '
        'laEmailUserPassword
        '
        Me.laEmailUserPassword.AutoSize = True
        Me.laEmailUserPassword.Location = New System.Drawing.Point(3, 45)
        Me.laEmailUserPassword.Name = "laEmailUserPassword"
        Me.laEmailUserPassword.Size = New System.Drawing.Size(61, 13)
        Me.laEmailUserPassword.TabIndex = 7
        Me.laEmailUserPassword.Text = "Slaptažodis"
        '
        'tbEmailFrom
        '
        Me.tbEmailFrom.Location = New System.Drawing.Point(130, 12)
        Me.tbEmailFrom.Name = "tbEmailFrom"
        Me.tbEmailFrom.Size = New System.Drawing.Size(323, 20)
        Me.tbEmailFrom.TabIndex = 6
        Me.tbEmailFrom.Tag = ""
        '
        'laEmailUserName
        '
        Me.laEmailUserName.AutoSize = True
        Me.laEmailUserName.Location = New System.Drawing.Point(3, 15)
        Me.laEmailUserName.Name = "laEmailUserName"
        Me.laEmailUserName.Size = New System.Drawing.Size(84, 13)
        Me.laEmailUserName.TabIndex = 5
        Me.laEmailUserName.Text = "Vartotojo vardas"
        '
        'gbDatabaseConnectionParameters
        '
        Me.gbDatabaseConnectionParameters.Controls.Add(Me.paDatabase)
        Me.gbDatabaseConnectionParameters.Location = New System.Drawing.Point(8, 17)
        Me.gbDatabaseConnectionParameters.Name = "gbDatabaseConnectionParameters"
        Me.gbDatabaseConnectionParameters.Size = New System.Drawing.Size(597, 108)
        Me.gbDatabaseConnectionParameters.TabIndex = 4
        Me.gbDatabaseConnectionParameters.TabStop = False
        Me.gbDatabaseConnectionParameters.Text = "Maksimalūs laukimo laikai"
        '
        'paDatabase
        '
        Me.paDatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paDatabase.Controls.Add(Me.nudTimeToWaitForConnectionToOpen)
        Me.paDatabase.Controls.Add(Me.laTimeToWaitForConnectionToOpen)
        Me.paDatabase.Controls.Add(Me.nudTimeToWaitForDataFromDBRetrieving)
        Me.paDatabase.Controls.Add(Me.laTimeToWaitForDataFromDBRetrieving)
        Me.paDatabase.Location = New System.Drawing.Point(6, 19)
        Me.paDatabase.Name = "paDatabase"
        Me.paDatabase.Size = New System.Drawing.Size(586, 79)
        Me.paDatabase.TabIndex = 0
        '
        'nudTimeToWaitForConnectionToOpen
        '
        Me.nudTimeToWaitForConnectionToOpen.Location = New System.Drawing.Point(459, 12)
        Me.nudTimeToWaitForConnectionToOpen.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudTimeToWaitForConnectionToOpen.Name = "nudTimeToWaitForConnectionToOpen"
        Me.nudTimeToWaitForConnectionToOpen.ReadOnly = True
        Me.nudTimeToWaitForConnectionToOpen.Size = New System.Drawing.Size(120, 20)
        Me.nudTimeToWaitForConnectionToOpen.TabIndex = 5
        '
        'laTimeToWaitForConnectionToOpen
        '
        Me.laTimeToWaitForConnectionToOpen.AutoSize = True
        Me.laTimeToWaitForConnectionToOpen.Location = New System.Drawing.Point(3, 14)
        Me.laTimeToWaitForConnectionToOpen.Name = "laTimeToWaitForConnectionToOpen"
        Me.laTimeToWaitForConnectionToOpen.Size = New System.Drawing.Size(410, 13)
        Me.laTimeToWaitForConnectionToOpen.TabIndex = 4
        Me.laTimeToWaitForConnectionToOpen.Text = "Maksimalus laikas, kurį laukiama kol bus prisijungta prie duomenų bazės (sekundėm" & _
            "is)"
        '
        'nudTimeToWaitForDataFromDBRetrieving
        '
        Me.nudTimeToWaitForDataFromDBRetrieving.Location = New System.Drawing.Point(459, 42)
        Me.nudTimeToWaitForDataFromDBRetrieving.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudTimeToWaitForDataFromDBRetrieving.Name = "nudTimeToWaitForDataFromDBRetrieving"
        Me.nudTimeToWaitForDataFromDBRetrieving.ReadOnly = True
        Me.nudTimeToWaitForDataFromDBRetrieving.Size = New System.Drawing.Size(120, 20)
        Me.nudTimeToWaitForDataFromDBRetrieving.TabIndex = 3
        '
        'laTimeToWaitForDataFromDBRetrieving
        '
        Me.laTimeToWaitForDataFromDBRetrieving.AutoSize = True
        Me.laTimeToWaitForDataFromDBRetrieving.Location = New System.Drawing.Point(3, 44)
        Me.laTimeToWaitForDataFromDBRetrieving.Name = "laTimeToWaitForDataFromDBRetrieving"
        Me.laTimeToWaitForDataFromDBRetrieving.Size = New System.Drawing.Size(350, 13)
        Me.laTimeToWaitForDataFromDBRetrieving.TabIndex = 0
        Me.laTimeToWaitForDataFromDBRetrieving.Text = "Maksimalus laikas, kurį laukiama duomenų bazės duomenų (sekundėmis)"
        '
        'cbCountryOfOriginLocation
        '
        Me.cbCountryOfOriginLocation.AutoSize = True
        Me.cbCountryOfOriginLocation.Location = New System.Drawing.Point(14, 212)
        Me.cbCountryOfOriginLocation.Name = "cbCountryOfOriginLocation"
        Me.cbCountryOfOriginLocation.Size = New System.Drawing.Size(565, 17)
        Me.cbCountryOfOriginLocation.TabIndex = 8
        Me.cbCountryOfOriginLocation.Text = "Įvežimo ataskaitoje prekės kilmės šalis iš prekės charakteristikos pajamavimo dok" & _
            "umente (be varnelės iš gamintojo)"
        Me.cbCountryOfOriginLocation.UseVisualStyleBackColor = True
        '
        'frmParameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1155, 612)
        Me.Controls.Add(Me.tbcAllParameters)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmParameters"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 8, 8)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmParameters"
        Me.tbcAllParameters.ResumeLayout(False)
        Me.tbpLocalParameters.ResumeLayout(False)
        Me.tbcLocalParameters.ResumeLayout(False)
        Me.tbpCrmClients.ResumeLayout(False)
        Me.tbcCrmClients.ResumeLayout(False)
        Me.tbpCrmClientsReports.ResumeLayout(False)
        Me.tbcCrmClientsReports.ResumeLayout(False)
        Me.tbpMeetingPlanReport.ResumeLayout(False)
        Me.tbpMeetingPlanReport.PerformLayout()
        Me.gbPeriodIntervalMeetingPlanReport.ResumeLayout(False)
        Me.paMeetingPlanReport.ResumeLayout(False)
        Me.paMeetingPlanReport.PerformLayout()
        CType(Me.nudDatesIntervalMeetingPlanReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpCommerce.ResumeLayout(False)
        Me.tbcCommerce.ResumeLayout(False)
        Me.tbpCommerceReports.ResumeLayout(False)
        Me.tbcCommerceReports.ResumeLayout(False)
        Me.tbpOrdersDelaysReport.ResumeLayout(False)
        Me.tbpOrdersDelaysReport.PerformLayout()
        Me.gbPeriodIntervalOrdersDelaysReport.ResumeLayout(False)
        Me.paOrdersDelaysReport.ResumeLayout(False)
        Me.paOrdersDelaysReport.PerformLayout()
        CType(Me.nudOrdersDatesIntervalOrdersDelaysReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPostingDatesIntervalOrdersDelaysReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpSupply.ResumeLayout(False)
        Me.tbcSupply.ResumeLayout(False)
        Me.tbpSupplyReports.ResumeLayout(False)
        Me.tbcSupplyReports.ResumeLayout(False)
        Me.tbpSupplierDeliveryReport.ResumeLayout(False)
        Me.tbpSupplierDeliveryReport.PerformLayout()
        Me.gbPeriodIntervalSupplierDeliveryReport.ResumeLayout(False)
        Me.paSupplierDeliveryReport.ResumeLayout(False)
        Me.paSupplierDeliveryReport.PerformLayout()
        CType(Me.nudOrdersDatesIntervalSupplierDeliveryReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPostingDatesIntervalSupplierDeliveryReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpWarehouse.ResumeLayout(False)
        Me.tbcWarehouse.ResumeLayout(False)
        Me.tbpConsignation.ResumeLayout(False)
        Me.gbConsignEmailSettings.ResumeLayout(False)
        Me.paContentSettings.ResumeLayout(False)
        Me.paContentSettings.PerformLayout()
        Me.gbEmailParts.ResumeLayout(False)
        Me.paEmailParts.ResumeLayout(False)
        Me.paEmailParts.PerformLayout()
        Me.gbPeriodsIntervalsConsignation.ResumeLayout(False)
        Me.paPeriodsIntervalsConsignation.ResumeLayout(False)
        Me.paPeriodsIntervalsConsignation.PerformLayout()
        CType(Me.nudEmailSentDatesIntervalConsignation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInvoicesDatesIntervalConsignation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSoldDatesIntervalConsignation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGetDatesIntervalConsignation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpWarehouseReports.ResumeLayout(False)
        Me.tbcWarehouseReports.ResumeLayout(False)
        Me.tbpIntrastat.ResumeLayout(False)
        Me.tbpIntrastat.PerformLayout()
        Me.gbPeriodsIntervalsIntrastat.ResumeLayout(False)
        Me.paPeriodsIntervalsIntrastat.ResumeLayout(False)
        Me.paPeriodsIntervalsIntrastat.PerformLayout()
        CType(Me.nudIntrastatArrivalsIntervalDates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIntrastatDispatchesIntervalDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpResidualsMovementsReport.ResumeLayout(False)
        Me.tbpResidualsMovementsReport.PerformLayout()
        Me.gbPeriodsIntervalsResidualsMovementsReport.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.nudGetDatesIntervalResidualsMovementsReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpPackagesReport.ResumeLayout(False)
        Me.tbpPackagesReport.PerformLayout()
        Me.gbPackagesPeriod.ResumeLayout(False)
        Me.paPackagesPeriod.ResumeLayout(False)
        Me.paPackagesPeriod.PerformLayout()
        CType(Me.nudPackagesDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpProduction.ResumeLayout(False)
        Me.tbcProduction.ResumeLayout(False)
        Me.tbpProductionPlanning.ResumeLayout(False)
        Me.tbpProductionPlanning.PerformLayout()
        CType(Me.nudProdPlanSkipDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpOperations.ResumeLayout(False)
        Me.tbpOperations.PerformLayout()
        Me.gbPeriodIntervalProdOperAccForm.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.nudManagerTermIntervalProdOperAccForm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTermIntervalProdOperAccForm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudProjDatesIntervalProdOperAccForm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpProductionReports.ResumeLayout(False)
        Me.tbcProductionReports.ResumeLayout(False)
        Me.tbpProfitabilityReport.ResumeLayout(False)
        Me.tbpProfitabilityReport.PerformLayout()
        Me.gbPeriodIntervalProductionProfitability.ResumeLayout(False)
        Me.paPeriodIntervalProductionProfitability.ResumeLayout(False)
        Me.paPeriodIntervalProductionProfitability.PerformLayout()
        CType(Me.nudDatesIntervalProductionProfitability, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpMaterConsumpInOrdersProductsReport.ResumeLayout(False)
        Me.tbpMaterConsumpInOrdersProductsReport.PerformLayout()
        Me.gbPeriodIntervalMaterialConsumptionPostOrdProdRep.ResumeLayout(False)
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.ResumeLayout(False)
        Me.paPeriodIntervalMaterialConsumptionPostOrdProdRep.PerformLayout()
        CType(Me.nudOrdersDatesIntervalMaterConsumptRep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPostingDatesIntervalMaterConsumptRep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpGlobalParameters.ResumeLayout(False)
        Me.gbEmail.ResumeLayout(False)
        Me.paEmail.ResumeLayout(False)
        Me.paEmail.PerformLayout()
        Me.gbDatabaseConnectionParameters.ResumeLayout(False)
        Me.paDatabase.ResumeLayout(False)
        Me.paDatabase.PerformLayout()
        CType(Me.nudTimeToWaitForConnectionToOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTimeToWaitForDataFromDBRetrieving, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
