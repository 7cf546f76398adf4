<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductionPlanReport
    Inherits frmTopBottomParts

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
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea4 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend4 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title4 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductionPlanReport))
        Me.tcReportChart = New System.Windows.Forms.TabControl()
        Me.tpReport = New System.Windows.Forms.TabPage()
        Me.ucdgvList = New RenraRel.ucDGV()
        Me.tpChart = New System.Windows.Forms.TabPage()
        Me.chProductionPlan = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.cmbToWeek = New System.Windows.Forms.ComboBox()
        Me.laToWeek = New System.Windows.Forms.Label()
        Me.cmbFromWeek = New System.Windows.Forms.ComboBox()
        Me.laFromWeek = New System.Windows.Forms.Label()
        Me.cmbGroup = New System.Windows.Forms.ComboBox()
        Me.laGroup = New System.Windows.Forms.Label()
        Me.gbDiagramColumnsColors = New System.Windows.Forms.GroupBox()
        Me.paProductsFilter = New System.Windows.Forms.Panel()
        Me.cmbFreeSecondSubgroupColor = New RenraRel.ColorComboBox()
        Me.cmbLoadSecondSubgroupColor = New RenraRel.ColorComboBox()
        Me.cmbFreeFirstSubgroupColor = New RenraRel.ColorComboBox()
        Me.cmbLoadFirstSubgroupColor = New RenraRel.ColorComboBox()
        Me.cmbFreeGroupColor = New RenraRel.ColorComboBox()
        Me.laFreeSecondSubgroupColor = New System.Windows.Forms.Label()
        Me.laLoadSecondSubgroupColor = New System.Windows.Forms.Label()
        Me.laFreeFirstSubgroupColor = New System.Windows.Forms.Label()
        Me.laLoadFirstSubgroupColor = New System.Windows.Forms.Label()
        Me.laFreeGroupColor = New System.Windows.Forms.Label()
        Me.laLoadGroupColor = New System.Windows.Forms.Label()
        Me.cmbLoadGroupColor = New RenraRel.ColorComboBox()
        Me.cbDiagramShowLabels = New System.Windows.Forms.CheckBox()
        Me.cbDiagramShowFullLabelsBold = New System.Windows.Forms.CheckBox()
        Me.btnRecalcCapacitiesLoads = New System.Windows.Forms.Button()
        Me.paChartButtons = New System.Windows.Forms.Panel()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.ttChartButtons = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel1.SuspendLayout()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        Me.tcReportChart.SuspendLayout()
        Me.tpReport.SuspendLayout()
        Me.tpChart.SuspendLayout()
        CType(Me.chProductionPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDiagramColumnsColors.SuspendLayout()
        Me.paProductsFilter.SuspendLayout()
        Me.paChartButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontal
        '
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.paChartButtons)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.btnRecalcCapacitiesLoads)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cbDiagramShowFullLabelsBold)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cbDiagramShowLabels)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbDiagramColumnsColors)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbToWeek)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laToWeek)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbFromWeek)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laFromWeek)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbGroup)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laGroup)
        Me.SplitContainerHorizontal.Panel2.Controls.Add(Me.tcReportChart)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(1317, 424)
        Me.SplitContainerHorizontal.SplitterDistance = 175
        '
        'tcReportChart
        '
        Me.tcReportChart.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tcReportChart.Controls.Add(Me.tpReport)
        Me.tcReportChart.Controls.Add(Me.tpChart)
        Me.tcReportChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcReportChart.Location = New System.Drawing.Point(0, 0)
        Me.tcReportChart.Name = "tcReportChart"
        Me.tcReportChart.SelectedIndex = 0
        Me.tcReportChart.Size = New System.Drawing.Size(1317, 243)
        Me.tcReportChart.TabIndex = 0
        '
        'tpReport
        '
        Me.tpReport.Controls.Add(Me.ucdgvList)
        Me.tpReport.Location = New System.Drawing.Point(4, 4)
        Me.tpReport.Name = "tpReport"
        Me.tpReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tpReport.Size = New System.Drawing.Size(1309, 217)
        Me.tpReport.TabIndex = 0
        Me.tpReport.Text = "Ataskaita"
        Me.tpReport.UseVisualStyleBackColor = True
        '
        'ucdgvList
        '
        Me.ucdgvList.AutoSize = True
        Me.ucdgvList.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ucdgvList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucdgvList.DynamicVisibleColumnsRegKey = Nothing
        Me.ucdgvList.Location = New System.Drawing.Point(3, 3)
        Me.ucdgvList.Name = "ucdgvList"
        Me.ucdgvList.ReportSubtitle = Nothing
        Me.ucdgvList.ReportSubtitle1 = Nothing
        Me.ucdgvList.ReportSubtitle2 = Nothing
        Me.ucdgvList.ReportTitle = Nothing
        Me.ucdgvList.ResourceManager = Nothing
        Me.ucdgvList.ShowDataGridViewFilter = False
        Me.ucdgvList.Size = New System.Drawing.Size(1303, 211)
        Me.ucdgvList.SplitterPanel = Nothing
        Me.ucdgvList.StoredProcedureDsId = Nothing
        Me.ucdgvList.StoredProcedureName = Nothing
        Me.ucdgvList.TabIndex = 0
        '
        'tpChart
        '
        Me.tpChart.Controls.Add(Me.chProductionPlan)
        Me.tpChart.Location = New System.Drawing.Point(4, 4)
        Me.tpChart.Name = "tpChart"
        Me.tpChart.Padding = New System.Windows.Forms.Padding(3)
        Me.tpChart.Size = New System.Drawing.Size(1309, 217)
        Me.tpChart.TabIndex = 1
        Me.tpChart.Text = "Diagrama"
        Me.tpChart.UseVisualStyleBackColor = True
        '
        'chProductionPlan
        '
        ChartArea4.Name = "ChartArea1"
        Me.chProductionPlan.ChartAreas.Add(ChartArea4)
        Me.chProductionPlan.Dock = System.Windows.Forms.DockStyle.Fill
        Legend4.Name = "Legend1"
        Me.chProductionPlan.Legends.Add(Legend4)
        Me.chProductionPlan.Location = New System.Drawing.Point(3, 3)
        Me.chProductionPlan.Name = "chProductionPlan"
        Series4.ChartArea = "ChartArea1"
        Series4.Legend = "Legend1"
        Series4.Name = "Series1"
        Me.chProductionPlan.Series.Add(Series4)
        Me.chProductionPlan.Size = New System.Drawing.Size(1303, 211)
        Me.chProductionPlan.TabIndex = 0
        Title4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Title4.Name = "Title1"
        Title4.Text = "GAMYBINIAI PAJĖGUMAI"
        Me.chProductionPlan.Titles.Add(Title4)
        '
        'cmbToWeek
        '
        Me.cmbToWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbToWeek.FormattingEnabled = True
        Me.cmbToWeek.Location = New System.Drawing.Point(683, 15)
        Me.cmbToWeek.Name = "cmbToWeek"
        Me.cmbToWeek.Size = New System.Drawing.Size(205, 21)
        Me.cmbToWeek.TabIndex = 34
        Me.cmbToWeek.Tag = ""
        '
        'laToWeek
        '
        Me.laToWeek.AutoSize = True
        Me.laToWeek.Cursor = System.Windows.Forms.Cursors.Default
        Me.laToWeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laToWeek.Location = New System.Drawing.Point(660, 18)
        Me.laToWeek.Name = "laToWeek"
        Me.laToWeek.Size = New System.Drawing.Size(17, 13)
        Me.laToWeek.TabIndex = 33
        Me.laToWeek.Text = "iki"
        '
        'cmbFromWeek
        '
        Me.cmbFromWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFromWeek.FormattingEnabled = True
        Me.cmbFromWeek.Location = New System.Drawing.Point(449, 15)
        Me.cmbFromWeek.Name = "cmbFromWeek"
        Me.cmbFromWeek.Size = New System.Drawing.Size(205, 21)
        Me.cmbFromWeek.TabIndex = 32
        Me.cmbFromWeek.Tag = ""
        '
        'laFromWeek
        '
        Me.laFromWeek.AutoSize = True
        Me.laFromWeek.Cursor = System.Windows.Forms.Cursors.Default
        Me.laFromWeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laFromWeek.Location = New System.Drawing.Point(374, 18)
        Me.laFromWeek.Name = "laFromWeek"
        Me.laFromWeek.Size = New System.Drawing.Size(69, 13)
        Me.laFromWeek.TabIndex = 31
        Me.laFromWeek.Text = "Savaitės nuo"
        '
        'cmbGroup
        '
        Me.cmbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroup.FormattingEnabled = True
        Me.cmbGroup.Location = New System.Drawing.Point(62, 15)
        Me.cmbGroup.Name = "cmbGroup"
        Me.cmbGroup.Size = New System.Drawing.Size(205, 21)
        Me.cmbGroup.TabIndex = 30
        Me.cmbGroup.Tag = "laGroup"
        '
        'laGroup
        '
        Me.laGroup.AutoSize = True
        Me.laGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.laGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laGroup.Location = New System.Drawing.Point(9, 18)
        Me.laGroup.Name = "laGroup"
        Me.laGroup.Size = New System.Drawing.Size(36, 13)
        Me.laGroup.TabIndex = 29
        Me.laGroup.Text = "Grupė"
        '
        'gbDiagramColumnsColors
        '
        Me.gbDiagramColumnsColors.Controls.Add(Me.paProductsFilter)
        Me.gbDiagramColumnsColors.Location = New System.Drawing.Point(12, 42)
        Me.gbDiagramColumnsColors.Name = "gbDiagramColumnsColors"
        Me.gbDiagramColumnsColors.Size = New System.Drawing.Size(1211, 80)
        Me.gbDiagramColumnsColors.TabIndex = 35
        Me.gbDiagramColumnsColors.TabStop = False
        Me.gbDiagramColumnsColors.Text = "Diagramos stulpelių spalvos"
        Me.gbDiagramColumnsColors.Visible = False
        '
        'paProductsFilter
        '
        Me.paProductsFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paProductsFilter.Controls.Add(Me.cmbFreeSecondSubgroupColor)
        Me.paProductsFilter.Controls.Add(Me.cmbLoadSecondSubgroupColor)
        Me.paProductsFilter.Controls.Add(Me.cmbFreeFirstSubgroupColor)
        Me.paProductsFilter.Controls.Add(Me.cmbLoadFirstSubgroupColor)
        Me.paProductsFilter.Controls.Add(Me.cmbFreeGroupColor)
        Me.paProductsFilter.Controls.Add(Me.laFreeSecondSubgroupColor)
        Me.paProductsFilter.Controls.Add(Me.laLoadSecondSubgroupColor)
        Me.paProductsFilter.Controls.Add(Me.laFreeFirstSubgroupColor)
        Me.paProductsFilter.Controls.Add(Me.laLoadFirstSubgroupColor)
        Me.paProductsFilter.Controls.Add(Me.laFreeGroupColor)
        Me.paProductsFilter.Controls.Add(Me.laLoadGroupColor)
        Me.paProductsFilter.Controls.Add(Me.cmbLoadGroupColor)
        Me.paProductsFilter.Location = New System.Drawing.Point(6, 19)
        Me.paProductsFilter.Name = "paProductsFilter"
        Me.paProductsFilter.Size = New System.Drawing.Size(1199, 56)
        Me.paProductsFilter.TabIndex = 0
        '
        'cmbFreeSecondSubgroupColor
        '
        Me.cmbFreeSecondSubgroupColor.FormattingEnabled = True
        Me.cmbFreeSecondSubgroupColor.Location = New System.Drawing.Point(967, 26)
        Me.cmbFreeSecondSubgroupColor.Name = "cmbFreeSecondSubgroupColor"
        Me.cmbFreeSecondSubgroupColor.Size = New System.Drawing.Size(154, 21)
        Me.cmbFreeSecondSubgroupColor.SortAlphabetically = True
        Me.cmbFreeSecondSubgroupColor.TabIndex = 40
        '
        'cmbLoadSecondSubgroupColor
        '
        Me.cmbLoadSecondSubgroupColor.FormattingEnabled = True
        Me.cmbLoadSecondSubgroupColor.Location = New System.Drawing.Point(776, 26)
        Me.cmbLoadSecondSubgroupColor.Name = "cmbLoadSecondSubgroupColor"
        Me.cmbLoadSecondSubgroupColor.Size = New System.Drawing.Size(154, 21)
        Me.cmbLoadSecondSubgroupColor.SortAlphabetically = True
        Me.cmbLoadSecondSubgroupColor.TabIndex = 39
        '
        'cmbFreeFirstSubgroupColor
        '
        Me.cmbFreeFirstSubgroupColor.FormattingEnabled = True
        Me.cmbFreeFirstSubgroupColor.Location = New System.Drawing.Point(585, 26)
        Me.cmbFreeFirstSubgroupColor.Name = "cmbFreeFirstSubgroupColor"
        Me.cmbFreeFirstSubgroupColor.Size = New System.Drawing.Size(154, 21)
        Me.cmbFreeFirstSubgroupColor.SortAlphabetically = True
        Me.cmbFreeFirstSubgroupColor.TabIndex = 38
        '
        'cmbLoadFirstSubgroupColor
        '
        Me.cmbLoadFirstSubgroupColor.FormattingEnabled = True
        Me.cmbLoadFirstSubgroupColor.Location = New System.Drawing.Point(394, 26)
        Me.cmbLoadFirstSubgroupColor.Name = "cmbLoadFirstSubgroupColor"
        Me.cmbLoadFirstSubgroupColor.Size = New System.Drawing.Size(154, 21)
        Me.cmbLoadFirstSubgroupColor.SortAlphabetically = True
        Me.cmbLoadFirstSubgroupColor.TabIndex = 37
        '
        'cmbFreeGroupColor
        '
        Me.cmbFreeGroupColor.FormattingEnabled = True
        Me.cmbFreeGroupColor.Location = New System.Drawing.Point(205, 26)
        Me.cmbFreeGroupColor.Name = "cmbFreeGroupColor"
        Me.cmbFreeGroupColor.Size = New System.Drawing.Size(154, 21)
        Me.cmbFreeGroupColor.SortAlphabetically = True
        Me.cmbFreeGroupColor.TabIndex = 36
        '
        'laFreeSecondSubgroupColor
        '
        Me.laFreeSecondSubgroupColor.AutoSize = True
        Me.laFreeSecondSubgroupColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.laFreeSecondSubgroupColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laFreeSecondSubgroupColor.Location = New System.Drawing.Point(964, 7)
        Me.laFreeSecondSubgroupColor.Name = "laFreeSecondSubgroupColor"
        Me.laFreeSecondSubgroupColor.Size = New System.Drawing.Size(159, 13)
        Me.laFreeSecondSubgroupColor.TabIndex = 35
        Me.laFreeSecondSubgroupColor.Text = "Laisvas pajėgumas 2-o pogrupio"
        '
        'laLoadSecondSubgroupColor
        '
        Me.laLoadSecondSubgroupColor.AutoSize = True
        Me.laLoadSecondSubgroupColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.laLoadSecondSubgroupColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laLoadSecondSubgroupColor.Location = New System.Drawing.Point(773, 7)
        Me.laLoadSecondSubgroupColor.Name = "laLoadSecondSubgroupColor"
        Me.laLoadSecondSubgroupColor.Size = New System.Drawing.Size(109, 13)
        Me.laLoadSecondSubgroupColor.TabIndex = 34
        Me.laLoadSecondSubgroupColor.Text = "Apkrova 2-o pogrupio"
        '
        'laFreeFirstSubgroupColor
        '
        Me.laFreeFirstSubgroupColor.AutoSize = True
        Me.laFreeFirstSubgroupColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.laFreeFirstSubgroupColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laFreeFirstSubgroupColor.Location = New System.Drawing.Point(582, 7)
        Me.laFreeFirstSubgroupColor.Name = "laFreeFirstSubgroupColor"
        Me.laFreeFirstSubgroupColor.Size = New System.Drawing.Size(159, 13)
        Me.laFreeFirstSubgroupColor.TabIndex = 33
        Me.laFreeFirstSubgroupColor.Text = "Laisvas pajėgumas 1-o pogrupio"
        '
        'laLoadFirstSubgroupColor
        '
        Me.laLoadFirstSubgroupColor.AutoSize = True
        Me.laLoadFirstSubgroupColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.laLoadFirstSubgroupColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laLoadFirstSubgroupColor.Location = New System.Drawing.Point(391, 7)
        Me.laLoadFirstSubgroupColor.Name = "laLoadFirstSubgroupColor"
        Me.laLoadFirstSubgroupColor.Size = New System.Drawing.Size(109, 13)
        Me.laLoadFirstSubgroupColor.TabIndex = 32
        Me.laLoadFirstSubgroupColor.Text = "Apkrova 1-o pogrupio"
        '
        'laFreeGroupColor
        '
        Me.laFreeGroupColor.AutoSize = True
        Me.laFreeGroupColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.laFreeGroupColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laFreeGroupColor.Location = New System.Drawing.Point(202, 7)
        Me.laFreeGroupColor.Name = "laFreeGroupColor"
        Me.laFreeGroupColor.Size = New System.Drawing.Size(132, 13)
        Me.laFreeGroupColor.TabIndex = 31
        Me.laFreeGroupColor.Text = "Laisvas pajėgumas grupės"
        '
        'laLoadGroupColor
        '
        Me.laLoadGroupColor.AutoSize = True
        Me.laLoadGroupColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.laLoadGroupColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laLoadGroupColor.Location = New System.Drawing.Point(9, 7)
        Me.laLoadGroupColor.Name = "laLoadGroupColor"
        Me.laLoadGroupColor.Size = New System.Drawing.Size(82, 13)
        Me.laLoadGroupColor.TabIndex = 30
        Me.laLoadGroupColor.Text = "Apkrova grupės"
        '
        'cmbLoadGroupColor
        '
        Me.cmbLoadGroupColor.FormattingEnabled = True
        Me.cmbLoadGroupColor.Location = New System.Drawing.Point(12, 26)
        Me.cmbLoadGroupColor.Name = "cmbLoadGroupColor"
        Me.cmbLoadGroupColor.Size = New System.Drawing.Size(154, 21)
        Me.cmbLoadGroupColor.SortAlphabetically = True
        Me.cmbLoadGroupColor.TabIndex = 0
        '
        'cbDiagramShowLabels
        '
        Me.cbDiagramShowLabels.AutoSize = True
        Me.cbDiagramShowLabels.Location = New System.Drawing.Point(31, 138)
        Me.cbDiagramShowLabels.Name = "cbDiagramShowLabels"
        Me.cbDiagramShowLabels.Size = New System.Drawing.Size(255, 17)
        Me.cbDiagramShowLabels.TabIndex = 36
        Me.cbDiagramShowLabels.Text = "Diagramos stulpeliuose rodyti pajėgumų reikšmes"
        Me.cbDiagramShowLabels.UseVisualStyleBackColor = True
        '
        'cbDiagramShowFullLabelsBold
        '
        Me.cbDiagramShowFullLabelsBold.AutoSize = True
        Me.cbDiagramShowFullLabelsBold.Location = New System.Drawing.Point(413, 138)
        Me.cbDiagramShowFullLabelsBold.Name = "cbDiagramShowFullLabelsBold"
        Me.cbDiagramShowFullLabelsBold.Size = New System.Drawing.Size(266, 17)
        Me.cbDiagramShowFullLabelsBold.TabIndex = 38
        Me.cbDiagramShowFullLabelsBold.Text = "Diagramoje pilnas pajėgumų reikšmes rodyti ryškiau"
        Me.cbDiagramShowFullLabelsBold.UseVisualStyleBackColor = True
        '
        'btnRecalcCapacitiesLoads
        '
        Me.btnRecalcCapacitiesLoads.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.btnRecalcCapacitiesLoads.Location = New System.Drawing.Point(1012, 13)
        Me.btnRecalcCapacitiesLoads.Name = "btnRecalcCapacitiesLoads"
        Me.btnRecalcCapacitiesLoads.Size = New System.Drawing.Size(205, 23)
        Me.btnRecalcCapacitiesLoads.TabIndex = 39
        Me.btnRecalcCapacitiesLoads.Text = "Perskaičiuoti apkrovas"
        Me.btnRecalcCapacitiesLoads.UseVisualStyleBackColor = True
        '
        'paChartButtons
        '
        Me.paChartButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.paChartButtons.Controls.Add(Me.btnPrint)
        Me.paChartButtons.Controls.Add(Me.btnPreview)
        Me.paChartButtons.Controls.Add(Me.btnSave)
        Me.paChartButtons.Location = New System.Drawing.Point(1198, 125)
        Me.paChartButtons.Name = "paChartButtons"
        Me.paChartButtons.Padding = New System.Windows.Forms.Padding(1)
        Me.paChartButtons.Size = New System.Drawing.Size(119, 42)
        Me.paChartButtons.TabIndex = 41
        Me.paChartButtons.Visible = False
        '
        'btnPrint
        '
        Me.btnPrint.BackgroundImage = CType(resources.GetObject("btnPrint.BackgroundImage"), System.Drawing.Image)
        Me.btnPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPrint.Location = New System.Drawing.Point(80, 3)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(5)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(35, 35)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.BackgroundImage = CType(resources.GetObject("btnPreview.BackgroundImage"), System.Drawing.Image)
        Me.btnPreview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPreview.Location = New System.Drawing.Point(42, 3)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(5)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(35, 35)
        Me.btnPreview.TabIndex = 3
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.BackgroundImage = CType(resources.GetObject("btnSave.BackgroundImage"), System.Drawing.Image)
        Me.btnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnSave.Location = New System.Drawing.Point(4, 3)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(35, 35)
        Me.btnSave.TabIndex = 2
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'frmProductionPlanReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1317, 424)
        Me.Name = "frmProductionPlanReport"
        Me.Text = "frmProductionPlanReport"
        Me.SplitContainerHorizontal.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel1.PerformLayout()
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        Me.tcReportChart.ResumeLayout(False)
        Me.tpReport.ResumeLayout(False)
        Me.tpReport.PerformLayout()
        Me.tpChart.ResumeLayout(False)
        CType(Me.chProductionPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDiagramColumnsColors.ResumeLayout(False)
        Me.paProductsFilter.ResumeLayout(False)
        Me.paProductsFilter.PerformLayout()
        Me.paChartButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcReportChart As System.Windows.Forms.TabControl
    Friend WithEvents tpReport As System.Windows.Forms.TabPage
    Friend WithEvents tpChart As System.Windows.Forms.TabPage
    Friend WithEvents ucdgvList As RenraRel.ucDGV
    Friend WithEvents cmbToWeek As System.Windows.Forms.ComboBox
    Friend WithEvents laToWeek As System.Windows.Forms.Label
    Friend WithEvents cmbFromWeek As System.Windows.Forms.ComboBox
    Friend WithEvents laFromWeek As System.Windows.Forms.Label
    Friend WithEvents cmbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents laGroup As System.Windows.Forms.Label
    Friend WithEvents chProductionPlan As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents gbDiagramColumnsColors As System.Windows.Forms.GroupBox
    Friend WithEvents paProductsFilter As System.Windows.Forms.Panel
    Friend WithEvents cmbLoadGroupColor As RenraRel.ColorComboBox
    Friend WithEvents laFreeSecondSubgroupColor As System.Windows.Forms.Label
    Friend WithEvents laLoadSecondSubgroupColor As System.Windows.Forms.Label
    Friend WithEvents laFreeFirstSubgroupColor As System.Windows.Forms.Label
    Friend WithEvents laLoadFirstSubgroupColor As System.Windows.Forms.Label
    Friend WithEvents laFreeGroupColor As System.Windows.Forms.Label
    Friend WithEvents laLoadGroupColor As System.Windows.Forms.Label
    Friend WithEvents cbDiagramShowLabels As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFreeGroupColor As RenraRel.ColorComboBox
    Friend WithEvents cmbLoadSecondSubgroupColor As RenraRel.ColorComboBox
    Friend WithEvents cmbFreeFirstSubgroupColor As RenraRel.ColorComboBox
    Friend WithEvents cmbLoadFirstSubgroupColor As RenraRel.ColorComboBox
    Friend WithEvents cmbFreeSecondSubgroupColor As RenraRel.ColorComboBox
    Friend WithEvents cbDiagramShowFullLabelsBold As System.Windows.Forms.CheckBox
    Friend WithEvents btnRecalcCapacitiesLoads As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents paChartButtons As System.Windows.Forms.Panel
    Friend WithEvents ttChartButtons As System.Windows.Forms.ToolTip
End Class
