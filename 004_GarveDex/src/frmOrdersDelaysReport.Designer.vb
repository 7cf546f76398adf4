<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrdersDelaysReport
    Inherits ValsaTix.frmTopPanelBottomDGVsMasterDetailsBase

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
        Me.paMasterUcDataGridView = New System.Windows.Forms.Panel()
        Me.UcDGV1 = New RenraRel.ucDGV()
        Me.UcDGVMaster = New RenraRel.ucDGV()
        Me.paMasterSums = New System.Windows.Forms.Panel()
        Me.laDelayedColor = New System.Windows.Forms.Label()
        Me.laNotDelayedHasPrimaryTermColor = New System.Windows.Forms.Label()
        Me.laNotDelayedHasProductionTermColor = New System.Windows.Forms.Label()
        Me.laDelayValue = New System.Windows.Forms.Label()
        Me.laPreviouslyValue = New System.Windows.Forms.Label()
        Me.laDelayed = New System.Windows.Forms.Label()
        Me.laPreviuously = New System.Windows.Forms.Label()
        Me.paDetailsGridView = New System.Windows.Forms.Panel()
        Me.UcDGVDetails = New RenraRel.ucDGV()
        Me.laClearFilterCriteria = New System.Windows.Forms.Label()
        Me.cmbWarehouse = New System.Windows.Forms.ComboBox()
        Me.laManufactory = New System.Windows.Forms.Label()
        Me.cmbExecutivePerson = New System.Windows.Forms.ComboBox()
        Me.laExecutivePerson = New System.Windows.Forms.Label()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.gbDelays = New System.Windows.Forms.GroupBox()
        Me.paDelaysFilter = New System.Windows.Forms.Panel()
        Me.rbCheckNotLate = New System.Windows.Forms.RadioButton()
        Me.rbCheckProductionTerm = New System.Windows.Forms.RadioButton()
        Me.rbCheckTerm = New System.Windows.Forms.RadioButton()
        Me.rbCheckAll = New System.Windows.Forms.RadioButton()
        Me.gbPeriods = New System.Windows.Forms.GroupBox()
        Me.paPeriodsFilter = New System.Windows.Forms.Panel()
        Me.cbOrderDate = New System.Windows.Forms.CheckBox()
        Me.cbPostDate = New System.Windows.Forms.CheckBox()
        Me.laOrderDateTo = New System.Windows.Forms.Label()
        Me.laPostDateTo = New System.Windows.Forms.Label()
        Me.dtpOrderDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpPostDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpOrderDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.dtpPostDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.laOrderDateFrom = New System.Windows.Forms.Label()
        Me.laPostDateFrom = New System.Windows.Forms.Label()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalInner.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalInner.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalInner.SuspendLayout()
        Me.paMasterUcDataGridView.SuspendLayout()
        Me.paMasterSums.SuspendLayout()
        Me.paDetailsGridView.SuspendLayout()
        Me.gbDelays.SuspendLayout()
        Me.paDelaysFilter.SuspendLayout()
        Me.gbPeriods.SuspendLayout()
        Me.paPeriodsFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        '
        'SplitContainerHorizontalOuter.Panel1
        '
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laClearFilterCriteria)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbWarehouse)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laManufactory)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbExecutivePerson)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laExecutivePerson)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbDelays)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbPeriods)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(1155, 610)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 188
        '
        'SplitContainerHorizontalInner
        '
        '
        'SplitContainerHorizontalInner.Panel1
        '
        Me.SplitContainerHorizontalInner.Panel1.Controls.Add(Me.paMasterUcDataGridView)
        '
        'SplitContainerHorizontalInner.Panel2
        '
        Me.SplitContainerHorizontalInner.Panel2.Controls.Add(Me.paDetailsGridView)
        Me.SplitContainerHorizontalInner.Size = New System.Drawing.Size(1155, 416)
        Me.SplitContainerHorizontalInner.SplitterDistance = 380
        '
        'paMasterUcDataGridView
        '
        Me.paMasterUcDataGridView.Controls.Add(Me.UcDGV1)
        Me.paMasterUcDataGridView.Controls.Add(Me.UcDGVMaster)
        Me.paMasterUcDataGridView.Controls.Add(Me.paMasterSums)
        Me.paMasterUcDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.paMasterUcDataGridView.Location = New System.Drawing.Point(0, 0)
        Me.paMasterUcDataGridView.Name = "paMasterUcDataGridView"
        Me.paMasterUcDataGridView.Size = New System.Drawing.Size(1155, 380)
        Me.paMasterUcDataGridView.TabIndex = 1
        '
        'UcDGV1
        '
        Me.UcDGV1.AllowPopupShowHideColumns = True
        Me.UcDGV1.AutoSize = True
        Me.UcDGV1.DataGridViewIsSortable = True
        Me.UcDGV1.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.UcDGV1.DynamicVisibleColumnsRegKey = Nothing
        Me.UcDGV1.Location = New System.Drawing.Point(493, 179)
        Me.UcDGV1.Name = "UcDGV1"
        Me.UcDGV1.ReportSubtitle = Nothing
        Me.UcDGV1.ReportSubtitle1 = Nothing
        Me.UcDGV1.ReportSubtitle2 = Nothing
        Me.UcDGV1.ReportTitle = Nothing
        Me.UcDGV1.ResourceManager = Nothing
        Me.UcDGV1.ShowDataGridViewFilter = False
        Me.UcDGV1.Size = New System.Drawing.Size(0, 45)
        Me.UcDGV1.SplitterPanel = Nothing
        Me.UcDGV1.StoredProcedureDsId = Nothing
        Me.UcDGV1.StoredProcedureName = Nothing
        Me.UcDGV1.TabIndex = 3
        '
        'UcDGVMaster
        '
        Me.UcDGVMaster.AllowPopupShowHideColumns = True
        Me.UcDGVMaster.AutoSize = True
        Me.UcDGVMaster.DataGridViewIsSortable = True
        Me.UcDGVMaster.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.UcDGVMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcDGVMaster.DynamicVisibleColumnsRegKey = Nothing
        Me.UcDGVMaster.Location = New System.Drawing.Point(0, 0)
        Me.UcDGVMaster.Name = "UcDGVMaster"
        Me.UcDGVMaster.ReportSubtitle = Nothing
        Me.UcDGVMaster.ReportSubtitle1 = Nothing
        Me.UcDGVMaster.ReportSubtitle2 = Nothing
        Me.UcDGVMaster.ReportTitle = Nothing
        Me.UcDGVMaster.ResourceManager = Nothing
        Me.UcDGVMaster.ShowDataGridViewFilter = False
        Me.UcDGVMaster.Size = New System.Drawing.Size(1155, 357)
        Me.UcDGVMaster.SplitterPanel = Nothing
        Me.UcDGVMaster.StoredProcedureDsId = Nothing
        Me.UcDGVMaster.StoredProcedureName = Nothing
        Me.UcDGVMaster.TabIndex = 0
        '
        'paMasterSums
        '
        Me.paMasterSums.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.paMasterSums.Controls.Add(Me.laDelayedColor)
        Me.paMasterSums.Controls.Add(Me.laNotDelayedHasPrimaryTermColor)
        Me.paMasterSums.Controls.Add(Me.laNotDelayedHasProductionTermColor)
        Me.paMasterSums.Controls.Add(Me.laDelayValue)
        Me.paMasterSums.Controls.Add(Me.laPreviouslyValue)
        Me.paMasterSums.Controls.Add(Me.laDelayed)
        Me.paMasterSums.Controls.Add(Me.laPreviuously)
        Me.paMasterSums.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.paMasterSums.Location = New System.Drawing.Point(0, 357)
        Me.paMasterSums.Name = "paMasterSums"
        Me.paMasterSums.Size = New System.Drawing.Size(1155, 23)
        Me.paMasterSums.TabIndex = 2
        '
        'laDelayedColor
        '
        Me.laDelayedColor.AutoSize = True
        Me.laDelayedColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laDelayedColor.Location = New System.Drawing.Point(506, 4)
        Me.laDelayedColor.Name = "laDelayedColor"
        Me.laDelayedColor.Size = New System.Drawing.Size(55, 13)
        Me.laDelayedColor.TabIndex = 30
        Me.laDelayedColor.Text = "Pavėluota"
        Me.laDelayedColor.Visible = False
        '
        'laNotDelayedHasPrimaryTermColor
        '
        Me.laNotDelayedHasPrimaryTermColor.AutoSize = True
        Me.laNotDelayedHasPrimaryTermColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laNotDelayedHasPrimaryTermColor.Location = New System.Drawing.Point(677, 4)
        Me.laNotDelayedHasPrimaryTermColor.Name = "laNotDelayedHasPrimaryTermColor"
        Me.laNotDelayedHasPrimaryTermColor.Size = New System.Drawing.Size(172, 13)
        Me.laNotDelayedHasPrimaryTermColor.TabIndex = 31
        Me.laNotDelayedHasPrimaryTermColor.Text = "Nepavėluota ir yra pirminis terminas"
        Me.laNotDelayedHasPrimaryTermColor.Visible = False
        '
        'laNotDelayedHasProductionTermColor
        '
        Me.laNotDelayedHasProductionTermColor.AutoSize = True
        Me.laNotDelayedHasProductionTermColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laNotDelayedHasProductionTermColor.Location = New System.Drawing.Point(961, 4)
        Me.laNotDelayedHasProductionTermColor.Name = "laNotDelayedHasProductionTermColor"
        Me.laNotDelayedHasProductionTermColor.Size = New System.Drawing.Size(180, 13)
        Me.laNotDelayedHasProductionTermColor.TabIndex = 32
        Me.laNotDelayedHasProductionTermColor.Text = "Nepavėluota ir yra gamybos terminas"
        Me.laNotDelayedHasProductionTermColor.Visible = False
        '
        'laDelayValue
        '
        Me.laDelayValue.AutoSize = True
        Me.laDelayValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laDelayValue.Location = New System.Drawing.Point(168, 3)
        Me.laDelayValue.Name = "laDelayValue"
        Me.laDelayValue.Size = New System.Drawing.Size(0, 13)
        Me.laDelayValue.TabIndex = 28
        '
        'laPreviouslyValue
        '
        Me.laPreviouslyValue.AutoSize = True
        Me.laPreviouslyValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laPreviouslyValue.Location = New System.Drawing.Point(400, 3)
        Me.laPreviouslyValue.Name = "laPreviouslyValue"
        Me.laPreviouslyValue.Size = New System.Drawing.Size(0, 13)
        Me.laPreviouslyValue.TabIndex = 29
        '
        'laDelayed
        '
        Me.laDelayed.AutoSize = True
        Me.laDelayed.Location = New System.Drawing.Point(10, 3)
        Me.laDelayed.Name = "laDelayed"
        Me.laDelayed.Size = New System.Drawing.Size(140, 13)
        Me.laDelayed.TabIndex = 27
        Me.laDelayed.Text = "Iš viso pavėluota užsakymų:"
        '
        'laPreviuously
        '
        Me.laPreviuously.AutoSize = True
        Me.laPreviuously.Location = New System.Drawing.Point(242, 3)
        Me.laPreviuously.Name = "laPreviuously"
        Me.laPreviuously.Size = New System.Drawing.Size(152, 13)
        Me.laPreviuously.TabIndex = 26
        Me.laPreviuously.Text = "Iš viso nepavėluota užsakymų:"
        '
        'paDetailsGridView
        '
        Me.paDetailsGridView.Controls.Add(Me.UcDGVDetails)
        Me.paDetailsGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.paDetailsGridView.Location = New System.Drawing.Point(0, 0)
        Me.paDetailsGridView.Name = "paDetailsGridView"
        Me.paDetailsGridView.Size = New System.Drawing.Size(1155, 32)
        Me.paDetailsGridView.TabIndex = 1
        '
        'UcDGVDetails
        '
        Me.UcDGVDetails.AllowPopupShowHideColumns = True
        Me.UcDGVDetails.AutoSize = True
        Me.UcDGVDetails.DataGridViewIsSortable = True
        Me.UcDGVDetails.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.UcDGVDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcDGVDetails.DynamicVisibleColumnsRegKey = Nothing
        Me.UcDGVDetails.Location = New System.Drawing.Point(0, 0)
        Me.UcDGVDetails.Name = "UcDGVDetails"
        Me.UcDGVDetails.ReportSubtitle = Nothing
        Me.UcDGVDetails.ReportSubtitle1 = Nothing
        Me.UcDGVDetails.ReportSubtitle2 = Nothing
        Me.UcDGVDetails.ReportTitle = Nothing
        Me.UcDGVDetails.ResourceManager = Nothing
        Me.UcDGVDetails.ShowDataGridViewFilter = False
        Me.UcDGVDetails.Size = New System.Drawing.Size(1155, 32)
        Me.UcDGVDetails.SplitterPanel = Nothing
        Me.UcDGVDetails.StoredProcedureDsId = Nothing
        Me.UcDGVDetails.StoredProcedureName = Nothing
        Me.UcDGVDetails.TabIndex = 1
        '
        'laClearFilterCriteria
        '
        Me.laClearFilterCriteria.AutoSize = True
        Me.laClearFilterCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClearFilterCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laClearFilterCriteria.Location = New System.Drawing.Point(720, 134)
        Me.laClearFilterCriteria.Name = "laClearFilterCriteria"
        Me.laClearFilterCriteria.Size = New System.Drawing.Size(102, 13)
        Me.laClearFilterCriteria.TabIndex = 63
        Me.laClearFilterCriteria.Text = "Išvalyti filtro kriterijus"
        Me.laClearFilterCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbWarehouse
        '
        Me.cmbWarehouse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWarehouse.FormattingEnabled = True
        Me.cmbWarehouse.Location = New System.Drawing.Point(493, 159)
        Me.cmbWarehouse.Name = "cmbWarehouse"
        Me.cmbWarehouse.Size = New System.Drawing.Size(212, 21)
        Me.cmbWarehouse.TabIndex = 60
        Me.cmbWarehouse.Tag = "laManufactory"
        '
        'laManufactory
        '
        Me.laManufactory.AutoSize = True
        Me.laManufactory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laManufactory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laManufactory.Location = New System.Drawing.Point(422, 162)
        Me.laManufactory.Name = "laManufactory"
        Me.laManufactory.Size = New System.Drawing.Size(43, 13)
        Me.laManufactory.TabIndex = 59
        Me.laManufactory.Text = "Cechas"
        '
        'cmbExecutivePerson
        '
        Me.cmbExecutivePerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExecutivePerson.FormattingEnabled = True
        Me.cmbExecutivePerson.Location = New System.Drawing.Point(170, 159)
        Me.cmbExecutivePerson.Name = "cmbExecutivePerson"
        Me.cmbExecutivePerson.Size = New System.Drawing.Size(237, 21)
        Me.cmbExecutivePerson.TabIndex = 58
        Me.cmbExecutivePerson.Tag = "laExecutivePerson"
        '
        'laExecutivePerson
        '
        Me.laExecutivePerson.AutoSize = True
        Me.laExecutivePerson.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laExecutivePerson.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laExecutivePerson.Location = New System.Drawing.Point(47, 162)
        Me.laExecutivePerson.Name = "laExecutivePerson"
        Me.laExecutivePerson.Size = New System.Drawing.Size(93, 13)
        Me.laExecutivePerson.TabIndex = 57
        Me.laExecutivePerson.Text = "Atsakingas asmuo"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(723, 39)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(128, 23)
        Me.btnPreview.TabIndex = 62
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'gbDelays
        '
        Me.gbDelays.Controls.Add(Me.paDelaysFilter)
        Me.gbDelays.Location = New System.Drawing.Point(419, 20)
        Me.gbDelays.Name = "gbDelays"
        Me.gbDelays.Size = New System.Drawing.Size(292, 133)
        Me.gbDelays.TabIndex = 61
        Me.gbDelays.TabStop = False
        Me.gbDelays.Text = "Vėlavimai"
        '
        'paDelaysFilter
        '
        Me.paDelaysFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paDelaysFilter.Controls.Add(Me.rbCheckNotLate)
        Me.paDelaysFilter.Controls.Add(Me.rbCheckProductionTerm)
        Me.paDelaysFilter.Controls.Add(Me.rbCheckTerm)
        Me.paDelaysFilter.Controls.Add(Me.rbCheckAll)
        Me.paDelaysFilter.Location = New System.Drawing.Point(6, 19)
        Me.paDelaysFilter.Name = "paDelaysFilter"
        Me.paDelaysFilter.Size = New System.Drawing.Size(280, 108)
        Me.paDelaysFilter.TabIndex = 0
        '
        'rbCheckNotLate
        '
        Me.rbCheckNotLate.AutoSize = True
        Me.rbCheckNotLate.Location = New System.Drawing.Point(14, 81)
        Me.rbCheckNotLate.Name = "rbCheckNotLate"
        Me.rbCheckNotLate.Size = New System.Drawing.Size(82, 17)
        Me.rbCheckNotLate.TabIndex = 59
        Me.rbCheckNotLate.TabStop = True
        Me.rbCheckNotLate.Text = "Nepavėluoti"
        Me.rbCheckNotLate.UseVisualStyleBackColor = True
        '
        'rbCheckProductionTerm
        '
        Me.rbCheckProductionTerm.AutoSize = True
        Me.rbCheckProductionTerm.Location = New System.Drawing.Point(14, 56)
        Me.rbCheckProductionTerm.Name = "rbCheckProductionTerm"
        Me.rbCheckProductionTerm.Size = New System.Drawing.Size(130, 17)
        Me.rbCheckProductionTerm.TabIndex = 58
        Me.rbCheckProductionTerm.TabStop = True
        Me.rbCheckProductionTerm.Text = "Nuo gamybos termino "
        Me.rbCheckProductionTerm.UseVisualStyleBackColor = True
        '
        'rbCheckTerm
        '
        Me.rbCheckTerm.AutoSize = True
        Me.rbCheckTerm.Location = New System.Drawing.Point(14, 33)
        Me.rbCheckTerm.Name = "rbCheckTerm"
        Me.rbCheckTerm.Size = New System.Drawing.Size(123, 17)
        Me.rbCheckTerm.TabIndex = 57
        Me.rbCheckTerm.TabStop = True
        Me.rbCheckTerm.Text = "Nuo pirminio termino "
        Me.rbCheckTerm.UseVisualStyleBackColor = True
        '
        'rbCheckAll
        '
        Me.rbCheckAll.AutoSize = True
        Me.rbCheckAll.Location = New System.Drawing.Point(14, 8)
        Me.rbCheckAll.Name = "rbCheckAll"
        Me.rbCheckAll.Size = New System.Drawing.Size(41, 17)
        Me.rbCheckAll.TabIndex = 56
        Me.rbCheckAll.TabStop = True
        Me.rbCheckAll.Text = "Visi"
        Me.rbCheckAll.UseVisualStyleBackColor = True
        '
        'gbPeriods
        '
        Me.gbPeriods.Controls.Add(Me.paPeriodsFilter)
        Me.gbPeriods.Location = New System.Drawing.Point(39, 20)
        Me.gbPeriods.Name = "gbPeriods"
        Me.gbPeriods.Size = New System.Drawing.Size(374, 133)
        Me.gbPeriods.TabIndex = 56
        Me.gbPeriods.TabStop = False
        Me.gbPeriods.Text = "Laikotarpiai"
        '
        'paPeriodsFilter
        '
        Me.paPeriodsFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodsFilter.Controls.Add(Me.cbOrderDate)
        Me.paPeriodsFilter.Controls.Add(Me.cbPostDate)
        Me.paPeriodsFilter.Controls.Add(Me.laOrderDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.laPostDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpOrderDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpPostDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpOrderDateFrom)
        Me.paPeriodsFilter.Controls.Add(Me.dtpPostDateFrom)
        Me.paPeriodsFilter.Controls.Add(Me.laOrderDateFrom)
        Me.paPeriodsFilter.Controls.Add(Me.laPostDateFrom)
        Me.paPeriodsFilter.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodsFilter.Name = "paPeriodsFilter"
        Me.paPeriodsFilter.Size = New System.Drawing.Size(362, 108)
        Me.paPeriodsFilter.TabIndex = 0
        '
        'cbOrderDate
        '
        Me.cbOrderDate.AutoSize = True
        Me.cbOrderDate.Location = New System.Drawing.Point(7, 73)
        Me.cbOrderDate.Name = "cbOrderDate"
        Me.cbOrderDate.Size = New System.Drawing.Size(15, 14)
        Me.cbOrderDate.TabIndex = 14
        Me.cbOrderDate.UseVisualStyleBackColor = True
        '
        'cbPostDate
        '
        Me.cbPostDate.AutoSize = True
        Me.cbPostDate.Location = New System.Drawing.Point(7, 16)
        Me.cbPostDate.Name = "cbPostDate"
        Me.cbPostDate.Size = New System.Drawing.Size(15, 14)
        Me.cbPostDate.TabIndex = 12
        Me.cbPostDate.UseVisualStyleBackColor = True
        '
        'laOrderDateTo
        '
        Me.laOrderDateTo.AutoSize = True
        Me.laOrderDateTo.Location = New System.Drawing.Point(235, 74)
        Me.laOrderDateTo.Name = "laOrderDateTo"
        Me.laOrderDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laOrderDateTo.TabIndex = 11
        Me.laOrderDateTo.Text = "iki"
        '
        'laPostDateTo
        '
        Me.laPostDateTo.AutoSize = True
        Me.laPostDateTo.Location = New System.Drawing.Point(235, 16)
        Me.laPostDateTo.Name = "laPostDateTo"
        Me.laPostDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laPostDateTo.TabIndex = 9
        Me.laPostDateTo.Text = "iki"
        '
        'dtpOrderDateTo
        '
        Me.dtpOrderDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpOrderDateTo.Location = New System.Drawing.Point(258, 71)
        Me.dtpOrderDateTo.Name = "dtpOrderDateTo"
        Me.dtpOrderDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpOrderDateTo.TabIndex = 8
        '
        'dtpPostDateTo
        '
        Me.dtpPostDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPostDateTo.Location = New System.Drawing.Point(258, 13)
        Me.dtpPostDateTo.Name = "dtpPostDateTo"
        Me.dtpPostDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpPostDateTo.TabIndex = 6
        '
        'dtpOrderDateFrom
        '
        Me.dtpOrderDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpOrderDateFrom.Location = New System.Drawing.Point(137, 71)
        Me.dtpOrderDateFrom.Name = "dtpOrderDateFrom"
        Me.dtpOrderDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpOrderDateFrom.TabIndex = 5
        '
        'dtpPostDateFrom
        '
        Me.dtpPostDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPostDateFrom.Location = New System.Drawing.Point(137, 13)
        Me.dtpPostDateFrom.Name = "dtpPostDateFrom"
        Me.dtpPostDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpPostDateFrom.TabIndex = 3
        '
        'laOrderDateFrom
        '
        Me.laOrderDateFrom.AutoSize = True
        Me.laOrderDateFrom.Location = New System.Drawing.Point(22, 74)
        Me.laOrderDateFrom.Name = "laOrderDateFrom"
        Me.laOrderDateFrom.Size = New System.Drawing.Size(101, 13)
        Me.laOrderDateFrom.TabIndex = 2
        Me.laOrderDateFrom.Text = "Užsakymo data nuo"
        '
        'laPostDateFrom
        '
        Me.laPostDateFrom.AutoSize = True
        Me.laPostDateFrom.Location = New System.Drawing.Point(22, 16)
        Me.laPostDateFrom.Name = "laPostDateFrom"
        Me.laPostDateFrom.Size = New System.Drawing.Size(109, 13)
        Me.laPostDateFrom.TabIndex = 0
        Me.laPostDateFrom.Text = "Pajamavimo data nuo"
        '
        'frmOrdersDelaysReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1155, 610)
        Me.Name = "frmOrdersDelaysReport"
        Me.Text = "frmOrdersDelaysReport"
        Me.SplitContainerHorizontalOuter.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel1.PerformLayout()
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        Me.SplitContainerHorizontalInner.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalInner.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalInner.ResumeLayout(False)
        Me.paMasterUcDataGridView.ResumeLayout(False)
        Me.paMasterUcDataGridView.PerformLayout()
        Me.paMasterSums.ResumeLayout(False)
        Me.paMasterSums.PerformLayout()
        Me.paDetailsGridView.ResumeLayout(False)
        Me.paDetailsGridView.PerformLayout()
        Me.gbDelays.ResumeLayout(False)
        Me.paDelaysFilter.ResumeLayout(False)
        Me.paDelaysFilter.PerformLayout()
        Me.gbPeriods.ResumeLayout(False)
        Me.paPeriodsFilter.ResumeLayout(False)
        Me.paPeriodsFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents paMasterUcDataGridView As System.Windows.Forms.Panel
    Friend WithEvents paMasterSums As System.Windows.Forms.Panel
    Friend WithEvents UcDGVMaster As RenraRel.ucDGV
    Friend WithEvents paDetailsGridView As System.Windows.Forms.Panel
    Friend WithEvents UcDGV1 As RenraRel.ucDGV
    Friend WithEvents laClearFilterCriteria As System.Windows.Forms.Label
    Friend WithEvents cmbWarehouse As System.Windows.Forms.ComboBox
    Friend WithEvents laManufactory As System.Windows.Forms.Label
    Friend WithEvents cmbExecutivePerson As System.Windows.Forms.ComboBox
    Friend WithEvents laExecutivePerson As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents gbDelays As System.Windows.Forms.GroupBox
    Friend WithEvents paDelaysFilter As System.Windows.Forms.Panel
    Friend WithEvents rbCheckNotLate As System.Windows.Forms.RadioButton
    Friend WithEvents rbCheckProductionTerm As System.Windows.Forms.RadioButton
    Friend WithEvents rbCheckTerm As System.Windows.Forms.RadioButton
    Friend WithEvents rbCheckAll As System.Windows.Forms.RadioButton
    Friend WithEvents gbPeriods As System.Windows.Forms.GroupBox
    Friend WithEvents paPeriodsFilter As System.Windows.Forms.Panel
    Friend WithEvents cbOrderDate As System.Windows.Forms.CheckBox
    Friend WithEvents cbPostDate As System.Windows.Forms.CheckBox
    Friend WithEvents laOrderDateTo As System.Windows.Forms.Label
    Friend WithEvents laPostDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpOrderDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPostDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpOrderDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPostDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laOrderDateFrom As System.Windows.Forms.Label
    Friend WithEvents laPostDateFrom As System.Windows.Forms.Label
    Friend WithEvents laPreviuously As System.Windows.Forms.Label
    Friend WithEvents laDelayed As System.Windows.Forms.Label
    Friend WithEvents laDelayValue As System.Windows.Forms.Label
    Friend WithEvents laPreviouslyValue As System.Windows.Forms.Label
    Friend WithEvents UcDGVDetails As RenraRel.ucDGV
    Friend WithEvents laDelayedColor As System.Windows.Forms.Label
    Friend WithEvents laNotDelayedHasPrimaryTermColor As System.Windows.Forms.Label
    Friend WithEvents laNotDelayedHasProductionTermColor As System.Windows.Forms.Label

End Class
