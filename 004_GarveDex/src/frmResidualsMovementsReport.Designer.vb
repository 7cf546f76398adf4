<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResidualsMovementsReport
    Inherits ValsaTix.frmPanelTreeDGVBase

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
        Me.UcTreeViewCatalog = New RenraRel.ucTreeView()
        Me.UcDGV1 = New RenraRel.ucDGV()
        Me.laClearFilterCriteria = New System.Windows.Forms.Label()
        Me.btnTotalReport = New System.Windows.Forms.Button()
        Me.gbProducts = New System.Windows.Forms.GroupBox()
        Me.paProductsFilter = New System.Windows.Forms.Panel()
        Me.cbFullExact = New System.Windows.Forms.CheckBox()
        Me.rbFilterByFragment = New System.Windows.Forms.RadioButton()
        Me.rbFilterFromBegin = New System.Windows.Forms.RadioButton()
        Me.tbProductCode = New System.Windows.Forms.TextBox()
        Me.laProductCode = New System.Windows.Forms.Label()
        Me.tbProductName = New System.Windows.Forms.TextBox()
        Me.laProductName = New System.Windows.Forms.Label()
        Me.gbCatalogTypes = New System.Windows.Forms.GroupBox()
        Me.paCatalogGroupsTypesFilter = New System.Windows.Forms.Panel()
        Me.cbAllNoneTypes = New System.Windows.Forms.CheckBox()
        Me.cklbCatalogTypes = New System.Windows.Forms.CheckedListBox()
        Me.laCatalogTypes = New System.Windows.Forms.Label()
        Me.gbPeriod = New System.Windows.Forms.GroupBox()
        Me.paPeriodFilter = New System.Windows.Forms.Panel()
        Me.rbDocumentDate = New System.Windows.Forms.RadioButton()
        Me.rbPostingDate = New System.Windows.Forms.RadioButton()
        Me.laDateTo = New System.Windows.Forms.Label()
        Me.dtpDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.laDateFrom = New System.Windows.Forms.Label()
        Me.gbWarehouses = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbAllNoneStores = New System.Windows.Forms.CheckBox()
        Me.cklbStores = New System.Windows.Forms.CheckedListBox()
        Me.laStores = New System.Windows.Forms.Label()
        Me.tbDocNo = New System.Windows.Forms.TextBox()
        Me.laProducer = New System.Windows.Forms.Label()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.laCustomer = New System.Windows.Forms.Label()
        Me.cmbAmount = New System.Windows.Forms.ComboBox()
        Me.laAmount = New System.Windows.Forms.Label()
        Me.cmbProducer = New System.Windows.Forms.ComboBox()
        Me.laOrderNo = New System.Windows.Forms.Label()
        Me.btnDetailedReport = New System.Windows.Forms.Button()
        Me.cbFullGrPath = New System.Windows.Forms.CheckBox()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel1.SuspendLayout()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        CType(Me.SplitContainerVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerVertical.Panel1.SuspendLayout()
        Me.SplitContainerVertical.Panel2.SuspendLayout()
        Me.SplitContainerVertical.SuspendLayout()
        Me.gbProducts.SuspendLayout()
        Me.paProductsFilter.SuspendLayout()
        Me.gbCatalogTypes.SuspendLayout()
        Me.paCatalogGroupsTypesFilter.SuspendLayout()
        Me.gbPeriod.SuspendLayout()
        Me.paPeriodFilter.SuspendLayout()
        Me.gbWarehouses.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontal.Panel1
        '
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cbFullGrPath)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.btnDetailedReport)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laOrderNo)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbProducer)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbAmount)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laAmount)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.tbDocNo)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laProducer)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbCustomer)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laCustomer)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbWarehouses)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbCatalogTypes)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbPeriod)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbProducts)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laClearFilterCriteria)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.btnTotalReport)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(1239, 572)
        Me.SplitContainerHorizontal.SplitterDistance = 187
        '
        'SplitContainerVertical.Panel1
        '
        Me.SplitContainerVertical.Panel1.Controls.Add(Me.UcTreeViewCatalog)
        '
        'SplitContainerVertical.Panel2
        '
        Me.SplitContainerVertical.Panel2.Controls.Add(Me.UcDGV1)
        Me.SplitContainerVertical.Size = New System.Drawing.Size(1239, 379)
        Me.SplitContainerVertical.SplitterDistance = 365
        '
        'UcTreeViewCatalog
        '
        Me.UcTreeViewCatalog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcTreeViewCatalog.Location = New System.Drawing.Point(0, 0)
        Me.UcTreeViewCatalog.Name = "UcTreeViewCatalog"
        Me.UcTreeViewCatalog.ResourceManager = Nothing
        Me.UcTreeViewCatalog.RootSQL = Nothing
        Me.UcTreeViewCatalog.Size = New System.Drawing.Size(365, 379)
        Me.UcTreeViewCatalog.TabIndex = 0
        '
        'UcDGV1
        '
        Me.UcDGV1.AllowPopupShowHideColumns = True
        Me.UcDGV1.AutoSize = True
        Me.UcDGV1.DataGridViewIsSortable = True
        Me.UcDGV1.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.UcDGV1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcDGV1.DynamicVisibleColumnsRegKey = Nothing
        Me.UcDGV1.Location = New System.Drawing.Point(0, 0)
        Me.UcDGV1.Name = "UcDGV1"
        Me.UcDGV1.ReportSubtitle = Nothing
        Me.UcDGV1.ReportSubtitle1 = Nothing
        Me.UcDGV1.ReportSubtitle2 = Nothing
        Me.UcDGV1.ReportTitle = Nothing
        Me.UcDGV1.ResourceManager = Nothing
        Me.UcDGV1.ShowDataGridViewFilter = False
        Me.UcDGV1.Size = New System.Drawing.Size(870, 379)
        Me.UcDGV1.SplitterPanel = Nothing
        Me.UcDGV1.StoredProcedureDsId = Nothing
        Me.UcDGV1.StoredProcedureName = Nothing
        Me.UcDGV1.TabIndex = 0
        '
        'laClearFilterCriteria
        '
        Me.laClearFilterCriteria.AutoSize = True
        Me.laClearFilterCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClearFilterCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laClearFilterCriteria.Location = New System.Drawing.Point(1084, 122)
        Me.laClearFilterCriteria.Name = "laClearFilterCriteria"
        Me.laClearFilterCriteria.Size = New System.Drawing.Size(102, 13)
        Me.laClearFilterCriteria.TabIndex = 23
        Me.laClearFilterCriteria.Text = "Išvalyti filtro kriterijus"
        Me.laClearFilterCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnTotalReport
        '
        Me.btnTotalReport.Location = New System.Drawing.Point(1087, 31)
        Me.btnTotalReport.Name = "btnTotalReport"
        Me.btnTotalReport.Size = New System.Drawing.Size(140, 23)
        Me.btnTotalReport.TabIndex = 22
        Me.btnTotalReport.Text = "Suminė ataskaita"
        Me.btnTotalReport.UseVisualStyleBackColor = True
        '
        'gbProducts
        '
        Me.gbProducts.Controls.Add(Me.paProductsFilter)
        Me.gbProducts.Location = New System.Drawing.Point(764, 12)
        Me.gbProducts.Name = "gbProducts"
        Me.gbProducts.Size = New System.Drawing.Size(317, 133)
        Me.gbProducts.TabIndex = 24
        Me.gbProducts.TabStop = False
        Me.gbProducts.Text = "Prekės"
        '
        'paProductsFilter
        '
        Me.paProductsFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paProductsFilter.Controls.Add(Me.cbFullExact)
        Me.paProductsFilter.Controls.Add(Me.rbFilterByFragment)
        Me.paProductsFilter.Controls.Add(Me.rbFilterFromBegin)
        Me.paProductsFilter.Controls.Add(Me.tbProductCode)
        Me.paProductsFilter.Controls.Add(Me.laProductCode)
        Me.paProductsFilter.Controls.Add(Me.tbProductName)
        Me.paProductsFilter.Controls.Add(Me.laProductName)
        Me.paProductsFilter.Location = New System.Drawing.Point(6, 19)
        Me.paProductsFilter.Name = "paProductsFilter"
        Me.paProductsFilter.Size = New System.Drawing.Size(308, 104)
        Me.paProductsFilter.TabIndex = 0
        '
        'cbFullExact
        '
        Me.cbFullExact.AutoSize = True
        Me.cbFullExact.Location = New System.Drawing.Point(155, 75)
        Me.cbFullExact.Name = "cbFullExact"
        Me.cbFullExact.Size = New System.Drawing.Size(121, 17)
        Me.cbFullExact.TabIndex = 6
        Me.cbFullExact.Text = "Tik pilnas sutapimas"
        Me.cbFullExact.UseVisualStyleBackColor = True
        '
        'rbFilterByFragment
        '
        Me.rbFilterByFragment.AutoSize = True
        Me.rbFilterByFragment.Location = New System.Drawing.Point(154, 44)
        Me.rbFilterByFragment.Name = "rbFilterByFragment"
        Me.rbFilterByFragment.Size = New System.Drawing.Size(135, 17)
        Me.rbFilterByFragment.TabIndex = 5
        Me.rbFilterByFragment.TabStop = True
        Me.rbFilterByFragment.Text = "Pagal žodžio fragmentą"
        Me.rbFilterByFragment.UseVisualStyleBackColor = True
        '
        'rbFilterFromBegin
        '
        Me.rbFilterFromBegin.AutoSize = True
        Me.rbFilterFromBegin.Location = New System.Drawing.Point(154, 21)
        Me.rbFilterFromBegin.Name = "rbFilterFromBegin"
        Me.rbFilterFromBegin.Size = New System.Drawing.Size(122, 17)
        Me.rbFilterFromBegin.TabIndex = 4
        Me.rbFilterFromBegin.TabStop = True
        Me.rbFilterFromBegin.Text = "Pagal žodžio pradžią"
        Me.rbFilterFromBegin.UseVisualStyleBackColor = True
        '
        'tbProductCode
        '
        Me.tbProductCode.Location = New System.Drawing.Point(6, 75)
        Me.tbProductCode.Name = "tbProductCode"
        Me.tbProductCode.Size = New System.Drawing.Size(142, 20)
        Me.tbProductCode.TabIndex = 3
        Me.tbProductCode.Tag = "laProductCode"
        '
        'laProductCode
        '
        Me.laProductCode.AutoSize = True
        Me.laProductCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductCode.Location = New System.Drawing.Point(3, 59)
        Me.laProductCode.Name = "laProductCode"
        Me.laProductCode.Size = New System.Drawing.Size(37, 13)
        Me.laProductCode.TabIndex = 2
        Me.laProductCode.Text = "Kodas"
        '
        'tbProductName
        '
        Me.tbProductName.Location = New System.Drawing.Point(5, 21)
        Me.tbProductName.Name = "tbProductName"
        Me.tbProductName.Size = New System.Drawing.Size(142, 20)
        Me.tbProductName.TabIndex = 1
        Me.tbProductName.Tag = "laProductName"
        '
        'laProductName
        '
        Me.laProductName.AutoSize = True
        Me.laProductName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductName.Location = New System.Drawing.Point(3, 5)
        Me.laProductName.Name = "laProductName"
        Me.laProductName.Size = New System.Drawing.Size(67, 13)
        Me.laProductName.TabIndex = 0
        Me.laProductName.Text = "Pavadinimas"
        '
        'gbCatalogTypes
        '
        Me.gbCatalogTypes.Controls.Add(Me.paCatalogGroupsTypesFilter)
        Me.gbCatalogTypes.Location = New System.Drawing.Point(192, 12)
        Me.gbCatalogTypes.Name = "gbCatalogTypes"
        Me.gbCatalogTypes.Size = New System.Drawing.Size(280, 133)
        Me.gbCatalogTypes.TabIndex = 26
        Me.gbCatalogTypes.TabStop = False
        Me.gbCatalogTypes.Text = "Katalogo tipai"
        '
        'paCatalogGroupsTypesFilter
        '
        Me.paCatalogGroupsTypesFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paCatalogGroupsTypesFilter.Controls.Add(Me.cbAllNoneTypes)
        Me.paCatalogGroupsTypesFilter.Controls.Add(Me.cklbCatalogTypes)
        Me.paCatalogGroupsTypesFilter.Controls.Add(Me.laCatalogTypes)
        Me.paCatalogGroupsTypesFilter.Location = New System.Drawing.Point(6, 19)
        Me.paCatalogGroupsTypesFilter.Name = "paCatalogGroupsTypesFilter"
        Me.paCatalogGroupsTypesFilter.Size = New System.Drawing.Size(268, 104)
        Me.paCatalogGroupsTypesFilter.TabIndex = 0
        '
        'cbAllNoneTypes
        '
        Me.cbAllNoneTypes.AutoSize = True
        Me.cbAllNoneTypes.Location = New System.Drawing.Point(57, 6)
        Me.cbAllNoneTypes.Name = "cbAllNoneTypes"
        Me.cbAllNoneTypes.Size = New System.Drawing.Size(15, 14)
        Me.cbAllNoneTypes.TabIndex = 3
        Me.cbAllNoneTypes.UseVisualStyleBackColor = True
        '
        'cklbCatalogTypes
        '
        Me.cklbCatalogTypes.CheckOnClick = True
        Me.cklbCatalogTypes.FormattingEnabled = True
        Me.cklbCatalogTypes.Location = New System.Drawing.Point(78, 3)
        Me.cklbCatalogTypes.Name = "cklbCatalogTypes"
        Me.cklbCatalogTypes.Size = New System.Drawing.Size(185, 94)
        Me.cklbCatalogTypes.TabIndex = 2
        Me.cklbCatalogTypes.Tag = "laCatalogTypes"
        '
        'laCatalogTypes
        '
        Me.laCatalogTypes.AutoSize = True
        Me.laCatalogTypes.Location = New System.Drawing.Point(4, 5)
        Me.laCatalogTypes.Name = "laCatalogTypes"
        Me.laCatalogTypes.Size = New System.Drawing.Size(30, 13)
        Me.laCatalogTypes.TabIndex = 1
        Me.laCatalogTypes.Text = "Tipai"
        '
        'gbPeriod
        '
        Me.gbPeriod.Controls.Add(Me.paPeriodFilter)
        Me.gbPeriod.Location = New System.Drawing.Point(12, 12)
        Me.gbPeriod.Name = "gbPeriod"
        Me.gbPeriod.Size = New System.Drawing.Size(174, 133)
        Me.gbPeriod.TabIndex = 25
        Me.gbPeriod.TabStop = False
        Me.gbPeriod.Text = "Laikotarpis"
        '
        'paPeriodFilter
        '
        Me.paPeriodFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodFilter.Controls.Add(Me.rbDocumentDate)
        Me.paPeriodFilter.Controls.Add(Me.rbPostingDate)
        Me.paPeriodFilter.Controls.Add(Me.laDateTo)
        Me.paPeriodFilter.Controls.Add(Me.dtpDateTo)
        Me.paPeriodFilter.Controls.Add(Me.dtpDateFrom)
        Me.paPeriodFilter.Controls.Add(Me.laDateFrom)
        Me.paPeriodFilter.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodFilter.Name = "paPeriodFilter"
        Me.paPeriodFilter.Size = New System.Drawing.Size(160, 104)
        Me.paPeriodFilter.TabIndex = 0
        '
        'rbDocumentDate
        '
        Me.rbDocumentDate.AutoSize = True
        Me.rbDocumentDate.Location = New System.Drawing.Point(6, 78)
        Me.rbDocumentDate.Name = "rbDocumentDate"
        Me.rbDocumentDate.Size = New System.Drawing.Size(104, 17)
        Me.rbDocumentDate.TabIndex = 13
        Me.rbDocumentDate.TabStop = True
        Me.rbDocumentDate.Text = "Dokumento data"
        Me.rbDocumentDate.UseVisualStyleBackColor = True
        '
        'rbPostingDate
        '
        Me.rbPostingDate.AutoSize = True
        Me.rbPostingDate.Location = New System.Drawing.Point(6, 59)
        Me.rbPostingDate.Name = "rbPostingDate"
        Me.rbPostingDate.Size = New System.Drawing.Size(106, 17)
        Me.rbPostingDate.TabIndex = 12
        Me.rbPostingDate.TabStop = True
        Me.rbPostingDate.Text = "Pajamavimo data"
        Me.rbPostingDate.UseVisualStyleBackColor = True
        '
        'laDateTo
        '
        Me.laDateTo.AutoSize = True
        Me.laDateTo.Location = New System.Drawing.Point(37, 37)
        Me.laDateTo.Name = "laDateTo"
        Me.laDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laDateTo.TabIndex = 9
        Me.laDateTo.Text = "iki"
        '
        'dtpDateTo
        '
        Me.dtpDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateTo.Location = New System.Drawing.Point(60, 35)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateTo.TabIndex = 6
        '
        'dtpDateFrom
        '
        Me.dtpDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateFrom.Location = New System.Drawing.Point(60, 7)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateFrom.TabIndex = 3
        '
        'laDateFrom
        '
        Me.laDateFrom.AutoSize = True
        Me.laDateFrom.Location = New System.Drawing.Point(3, 9)
        Me.laDateFrom.Name = "laDateFrom"
        Me.laDateFrom.Size = New System.Drawing.Size(51, 13)
        Me.laDateFrom.TabIndex = 0
        Me.laDateFrom.Text = "Data nuo"
        '
        'gbWarehouses
        '
        Me.gbWarehouses.Controls.Add(Me.Panel1)
        Me.gbWarehouses.Location = New System.Drawing.Point(478, 13)
        Me.gbWarehouses.Name = "gbWarehouses"
        Me.gbWarehouses.Size = New System.Drawing.Size(280, 132)
        Me.gbWarehouses.TabIndex = 27
        Me.gbWarehouses.TabStop = False
        Me.gbWarehouses.Text = "Sandėliai"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cbAllNoneStores)
        Me.Panel1.Controls.Add(Me.cklbStores)
        Me.Panel1.Controls.Add(Me.laStores)
        Me.Panel1.Location = New System.Drawing.Point(6, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(268, 103)
        Me.Panel1.TabIndex = 0
        '
        'cbAllNoneStores
        '
        Me.cbAllNoneStores.AutoSize = True
        Me.cbAllNoneStores.Location = New System.Drawing.Point(63, 6)
        Me.cbAllNoneStores.Name = "cbAllNoneStores"
        Me.cbAllNoneStores.Size = New System.Drawing.Size(15, 14)
        Me.cbAllNoneStores.TabIndex = 3
        Me.cbAllNoneStores.UseVisualStyleBackColor = True
        '
        'cklbStores
        '
        Me.cklbStores.CheckOnClick = True
        Me.cklbStores.FormattingEnabled = True
        Me.cklbStores.Location = New System.Drawing.Point(78, 3)
        Me.cklbStores.Name = "cklbStores"
        Me.cklbStores.Size = New System.Drawing.Size(185, 94)
        Me.cklbStores.TabIndex = 2
        Me.cklbStores.Tag = "laStores"
        '
        'laStores
        '
        Me.laStores.AutoSize = True
        Me.laStores.Location = New System.Drawing.Point(0, 5)
        Me.laStores.Name = "laStores"
        Me.laStores.Size = New System.Drawing.Size(50, 13)
        Me.laStores.TabIndex = 1
        Me.laStores.Text = "Sandėliai"
        '
        'tbDocNo
        '
        Me.tbDocNo.Location = New System.Drawing.Point(1027, 157)
        Me.tbDocNo.Name = "tbDocNo"
        Me.tbDocNo.Size = New System.Drawing.Size(200, 20)
        Me.tbDocNo.TabIndex = 36
        Me.tbDocNo.Tag = "laOrderNo"
        '
        'laProducer
        '
        Me.laProducer.AutoSize = True
        Me.laProducer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProducer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laProducer.Location = New System.Drawing.Point(625, 161)
        Me.laProducer.Name = "laProducer"
        Me.laProducer.Size = New System.Drawing.Size(59, 13)
        Me.laProducer.TabIndex = 35
        Me.laProducer.Text = "Gamintojas"
        '
        'cmbCustomer
        '
        Me.cmbCustomer.DropDownWidth = 400
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Location = New System.Drawing.Point(372, 157)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(217, 21)
        Me.cmbCustomer.TabIndex = 34
        Me.cmbCustomer.Tag = "laCustomer"
        '
        'laCustomer
        '
        Me.laCustomer.AutoSize = True
        Me.laCustomer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laCustomer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laCustomer.Location = New System.Drawing.Point(306, 161)
        Me.laCustomer.Name = "laCustomer"
        Me.laCustomer.Size = New System.Drawing.Size(60, 13)
        Me.laCustomer.TabIndex = 33
        Me.laCustomer.Text = "Užsakovas"
        '
        'cmbAmount
        '
        Me.cmbAmount.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.cmbAmount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAmount.DropDownWidth = 63
        Me.cmbAmount.FormattingEnabled = True
        Me.cmbAmount.Location = New System.Drawing.Point(216, 158)
        Me.cmbAmount.Name = "cmbAmount"
        Me.cmbAmount.Size = New System.Drawing.Size(63, 21)
        Me.cmbAmount.TabIndex = 38
        Me.cmbAmount.Tag = "laAmount"
        '
        'laAmount
        '
        Me.laAmount.AutoSize = True
        Me.laAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laAmount.Location = New System.Drawing.Point(81, 161)
        Me.laAmount.Name = "laAmount"
        Me.laAmount.Size = New System.Drawing.Size(105, 13)
        Me.laAmount.TabIndex = 37
        Me.laAmount.Text = "Kokius likučius rodyti"
        '
        'cmbProducer
        '
        Me.cmbProducer.DropDownWidth = 400
        Me.cmbProducer.FormattingEnabled = True
        Me.cmbProducer.Location = New System.Drawing.Point(710, 158)
        Me.cmbProducer.Name = "cmbProducer"
        Me.cmbProducer.Size = New System.Drawing.Size(200, 21)
        Me.cmbProducer.TabIndex = 39
        Me.cmbProducer.Tag = "laProducer"
        '
        'laOrderNo
        '
        Me.laOrderNo.AutoSize = True
        Me.laOrderNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laOrderNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laOrderNo.Location = New System.Drawing.Point(947, 160)
        Me.laOrderNo.Name = "laOrderNo"
        Me.laOrderNo.Size = New System.Drawing.Size(73, 13)
        Me.laOrderNo.TabIndex = 40
        Me.laOrderNo.Text = "Užsakymo Nr."
        '
        'btnDetailedReport
        '
        Me.btnDetailedReport.Location = New System.Drawing.Point(1087, 64)
        Me.btnDetailedReport.Name = "btnDetailedReport"
        Me.btnDetailedReport.Size = New System.Drawing.Size(140, 23)
        Me.btnDetailedReport.TabIndex = 41
        Me.btnDetailedReport.Text = "Detali ataskaita"
        Me.btnDetailedReport.UseVisualStyleBackColor = True
        '
        'cbFullGrPath
        '
        Me.cbFullGrPath.AutoSize = True
        Me.cbFullGrPath.Location = New System.Drawing.Point(18, 141)
        Me.cbFullGrPath.Name = "cbFullGrPath"
        Me.cbFullGrPath.Size = New System.Drawing.Size(192, 17)
        Me.cbFullGrPath.TabIndex = 8
        Me.cbFullGrPath.Text = "Rodyti pilnus katalogo grupių kelius"
        Me.cbFullGrPath.UseVisualStyleBackColor = True
        '
        'frmResidualsMovementsReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1239, 572)
        Me.Name = "frmResidualsMovementsReport"
        Me.Text = "frmResidualsMovementsReport"
        Me.SplitContainerHorizontal.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel1.PerformLayout()
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        Me.SplitContainerVertical.Panel1.ResumeLayout(False)
        Me.SplitContainerVertical.Panel2.ResumeLayout(False)
        Me.SplitContainerVertical.Panel2.PerformLayout()
        CType(Me.SplitContainerVertical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerVertical.ResumeLayout(False)
        Me.gbProducts.ResumeLayout(False)
        Me.paProductsFilter.ResumeLayout(False)
        Me.paProductsFilter.PerformLayout()
        Me.gbCatalogTypes.ResumeLayout(False)
        Me.paCatalogGroupsTypesFilter.ResumeLayout(False)
        Me.paCatalogGroupsTypesFilter.PerformLayout()
        Me.gbPeriod.ResumeLayout(False)
        Me.paPeriodFilter.ResumeLayout(False)
        Me.paPeriodFilter.PerformLayout()
        Me.gbWarehouses.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcTreeViewCatalog As RenraRel.ucTreeView
    Friend WithEvents UcDGV1 As RenraRel.ucDGV
    Friend WithEvents laClearFilterCriteria As System.Windows.Forms.Label
    Friend WithEvents btnTotalReport As System.Windows.Forms.Button
    Friend WithEvents gbProducts As System.Windows.Forms.GroupBox
    Friend WithEvents paProductsFilter As System.Windows.Forms.Panel
    Friend WithEvents cbFullExact As System.Windows.Forms.CheckBox
    Friend WithEvents rbFilterByFragment As System.Windows.Forms.RadioButton
    Friend WithEvents rbFilterFromBegin As System.Windows.Forms.RadioButton
    Friend WithEvents tbProductCode As System.Windows.Forms.TextBox
    Friend WithEvents laProductCode As System.Windows.Forms.Label
    Friend WithEvents tbProductName As System.Windows.Forms.TextBox
    Friend WithEvents laProductName As System.Windows.Forms.Label
    Friend WithEvents gbCatalogTypes As System.Windows.Forms.GroupBox
    Friend WithEvents paCatalogGroupsTypesFilter As System.Windows.Forms.Panel
    Friend WithEvents cbAllNoneTypes As System.Windows.Forms.CheckBox
    Friend WithEvents cklbCatalogTypes As System.Windows.Forms.CheckedListBox
    Friend WithEvents laCatalogTypes As System.Windows.Forms.Label
    Friend WithEvents gbPeriod As System.Windows.Forms.GroupBox
    Friend WithEvents paPeriodFilter As System.Windows.Forms.Panel
    Friend WithEvents rbDocumentDate As System.Windows.Forms.RadioButton
    Friend WithEvents rbPostingDate As System.Windows.Forms.RadioButton
    Friend WithEvents laDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laDateFrom As System.Windows.Forms.Label
    Friend WithEvents gbWarehouses As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbAllNoneStores As System.Windows.Forms.CheckBox
    Friend WithEvents cklbStores As System.Windows.Forms.CheckedListBox
    Friend WithEvents laStores As System.Windows.Forms.Label
    Friend WithEvents laOrderNo As System.Windows.Forms.Label
    Friend WithEvents cmbProducer As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAmount As System.Windows.Forms.ComboBox
    Friend WithEvents laAmount As System.Windows.Forms.Label
    Friend WithEvents tbDocNo As System.Windows.Forms.TextBox
    Friend WithEvents laProducer As Label
    Friend WithEvents cmbCustomer As ComboBox
    Friend WithEvents laCustomer As Label
    Friend WithEvents btnDetailedReport As Button
    Friend WithEvents cbFullGrPath As CheckBox
End Class
