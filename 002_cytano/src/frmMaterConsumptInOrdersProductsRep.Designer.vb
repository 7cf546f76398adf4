<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaterConsumptInOrdersProductsRep
    Inherits cytano.frmThreeHorizPartsReportViewer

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
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Me.dtProductMaterialsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dsProductMaterials = New cytano.dsProductMaterials()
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
        Me.cmbWarehouse = New System.Windows.Forms.ComboBox()
        Me.laWarehouse = New System.Windows.Forms.Label()
        Me.gbProducts = New System.Windows.Forms.GroupBox()
        Me.paProductsFilter = New System.Windows.Forms.Panel()
        Me.cbFullExact = New System.Windows.Forms.CheckBox()
        Me.rbFilterByFragment = New System.Windows.Forms.RadioButton()
        Me.rbFilterFromBegin = New System.Windows.Forms.RadioButton()
        Me.tbProductCode = New System.Windows.Forms.TextBox()
        Me.laProductionProductCode = New System.Windows.Forms.Label()
        Me.tbProductName = New System.Windows.Forms.TextBox()
        Me.laProductionProductName = New System.Windows.Forms.Label()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.laCustomer = New System.Windows.Forms.Label()
        Me.gbNumbers = New System.Windows.Forms.GroupBox()
        Me.paNumbers = New System.Windows.Forms.Panel()
        Me.tbPostDocNo = New System.Windows.Forms.TextBox()
        Me.laPostDocNo = New System.Windows.Forms.Label()
        Me.tbOrderDocNo = New System.Windows.Forms.TextBox()
        Me.laOrderDocNo = New System.Windows.Forms.Label()
        Me.cmbCurrency = New System.Windows.Forms.ComboBox()
        Me.laCurrency = New System.Windows.Forms.Label()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.laClearFilterCriteria = New System.Windows.Forms.Label()
        Me.ReportViewer = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.gbOrderTypes = New System.Windows.Forms.GroupBox()
        Me.paOrderGroupsTypesFilter = New System.Windows.Forms.Panel()
        Me.cbAllNoneTypes = New System.Windows.Forms.CheckBox()
        Me.cklbOrderTypes = New System.Windows.Forms.CheckedListBox()
        Me.laOrderTypes = New System.Windows.Forms.Label()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalInner.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalInner.SuspendLayout()
        CType(Me.dtProductMaterialsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsProductMaterials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPeriods.SuspendLayout()
        Me.paPeriodsFilter.SuspendLayout()
        Me.gbProducts.SuspendLayout()
        Me.paProductsFilter.SuspendLayout()
        Me.gbNumbers.SuspendLayout()
        Me.paNumbers.SuspendLayout()
        Me.gbOrderTypes.SuspendLayout()
        Me.paOrderGroupsTypesFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        '
        'SplitContainerHorizontalOuter.Panel1
        '
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbOrderTypes)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laClearFilterCriteria)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbCurrency)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laCurrency)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbNumbers)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbCustomer)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laCustomer)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbProducts)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbWarehouse)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laWarehouse)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbPeriods)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(1272, 457)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 172
        '
        'SplitContainerHorizontalInner
        '
        '
        'SplitContainerHorizontalInner.Panel1
        '
        Me.SplitContainerHorizontalInner.Panel1.Controls.Add(Me.ReportViewer)
        Me.SplitContainerHorizontalInner.Panel2Collapsed = True
        Me.SplitContainerHorizontalInner.Panel2MinSize = 0
        Me.SplitContainerHorizontalInner.Size = New System.Drawing.Size(1272, 279)
        Me.SplitContainerHorizontalInner.SplitterDistance = 249
        '
        'dtProductMaterialsBindingSource
        '
        Me.dtProductMaterialsBindingSource.DataMember = "dtProductMaterials"
        Me.dtProductMaterialsBindingSource.DataSource = Me.dsProductMaterials
        '
        'dsProductMaterials
        '
        Me.dsProductMaterials.DataSetName = "dsProductMaterials"
        Me.dsProductMaterials.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'gbPeriods
        '
        Me.gbPeriods.Controls.Add(Me.paPeriodsFilter)
        Me.gbPeriods.Location = New System.Drawing.Point(8, 8)
        Me.gbPeriods.Name = "gbPeriods"
        Me.gbPeriods.Size = New System.Drawing.Size(363, 130)
        Me.gbPeriods.TabIndex = 2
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
        Me.paPeriodsFilter.Size = New System.Drawing.Size(355, 105)
        Me.paPeriodsFilter.TabIndex = 0
        '
        'cbOrderDate
        '
        Me.cbOrderDate.AutoSize = True
        Me.cbOrderDate.Location = New System.Drawing.Point(5, 74)
        Me.cbOrderDate.Name = "cbOrderDate"
        Me.cbOrderDate.Size = New System.Drawing.Size(15, 14)
        Me.cbOrderDate.TabIndex = 14
        Me.cbOrderDate.UseVisualStyleBackColor = True
        '
        'cbPostDate
        '
        Me.cbPostDate.AutoSize = True
        Me.cbPostDate.Location = New System.Drawing.Point(5, 30)
        Me.cbPostDate.Name = "cbPostDate"
        Me.cbPostDate.Size = New System.Drawing.Size(15, 14)
        Me.cbPostDate.TabIndex = 12
        Me.cbPostDate.UseVisualStyleBackColor = True
        '
        'laOrderDateTo
        '
        Me.laOrderDateTo.AutoSize = True
        Me.laOrderDateTo.Location = New System.Drawing.Point(233, 75)
        Me.laOrderDateTo.Name = "laOrderDateTo"
        Me.laOrderDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laOrderDateTo.TabIndex = 11
        Me.laOrderDateTo.Text = "iki"
        '
        'laPostDateTo
        '
        Me.laPostDateTo.AutoSize = True
        Me.laPostDateTo.Location = New System.Drawing.Point(233, 30)
        Me.laPostDateTo.Name = "laPostDateTo"
        Me.laPostDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laPostDateTo.TabIndex = 9
        Me.laPostDateTo.Text = "iki"
        '
        'dtpOrderDateTo
        '
        Me.dtpOrderDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpOrderDateTo.Location = New System.Drawing.Point(256, 72)
        Me.dtpOrderDateTo.Name = "dtpOrderDateTo"
        Me.dtpOrderDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpOrderDateTo.TabIndex = 8
        '
        'dtpPostDateTo
        '
        Me.dtpPostDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPostDateTo.Location = New System.Drawing.Point(256, 27)
        Me.dtpPostDateTo.Name = "dtpPostDateTo"
        Me.dtpPostDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpPostDateTo.TabIndex = 6
        '
        'dtpOrderDateFrom
        '
        Me.dtpOrderDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpOrderDateFrom.Location = New System.Drawing.Point(135, 72)
        Me.dtpOrderDateFrom.Name = "dtpOrderDateFrom"
        Me.dtpOrderDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpOrderDateFrom.TabIndex = 5
        '
        'dtpPostDateFrom
        '
        Me.dtpPostDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPostDateFrom.Location = New System.Drawing.Point(135, 27)
        Me.dtpPostDateFrom.Name = "dtpPostDateFrom"
        Me.dtpPostDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpPostDateFrom.TabIndex = 3
        '
        'laOrderDateFrom
        '
        Me.laOrderDateFrom.AutoSize = True
        Me.laOrderDateFrom.Location = New System.Drawing.Point(20, 75)
        Me.laOrderDateFrom.Name = "laOrderDateFrom"
        Me.laOrderDateFrom.Size = New System.Drawing.Size(101, 13)
        Me.laOrderDateFrom.TabIndex = 2
        Me.laOrderDateFrom.Text = "Užsakymo data nuo"
        '
        'laPostDateFrom
        '
        Me.laPostDateFrom.AutoSize = True
        Me.laPostDateFrom.Location = New System.Drawing.Point(20, 30)
        Me.laPostDateFrom.Name = "laPostDateFrom"
        Me.laPostDateFrom.Size = New System.Drawing.Size(109, 13)
        Me.laPostDateFrom.TabIndex = 0
        Me.laPostDateFrom.Text = "Pajamavimo data nuo"
        '
        'cmbWarehouse
        '
        Me.cmbWarehouse.FormattingEnabled = True
        Me.cmbWarehouse.Location = New System.Drawing.Point(73, 143)
        Me.cmbWarehouse.Name = "cmbWarehouse"
        Me.cmbWarehouse.Size = New System.Drawing.Size(296, 21)
        Me.cmbWarehouse.TabIndex = 17
        Me.cmbWarehouse.Tag = "laWarehouse"
        '
        'laWarehouse
        '
        Me.laWarehouse.AutoSize = True
        Me.laWarehouse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laWarehouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laWarehouse.Location = New System.Drawing.Point(11, 146)
        Me.laWarehouse.Name = "laWarehouse"
        Me.laWarehouse.Size = New System.Drawing.Size(47, 13)
        Me.laWarehouse.TabIndex = 16
        Me.laWarehouse.Text = "Sandėlis"
        '
        'gbProducts
        '
        Me.gbProducts.Controls.Add(Me.paProductsFilter)
        Me.gbProducts.Location = New System.Drawing.Point(377, 8)
        Me.gbProducts.Name = "gbProducts"
        Me.gbProducts.Size = New System.Drawing.Size(311, 130)
        Me.gbProducts.TabIndex = 18
        Me.gbProducts.TabStop = False
        Me.gbProducts.Text = "Gaminiai"
        '
        'paProductsFilter
        '
        Me.paProductsFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paProductsFilter.Controls.Add(Me.cbFullExact)
        Me.paProductsFilter.Controls.Add(Me.rbFilterByFragment)
        Me.paProductsFilter.Controls.Add(Me.rbFilterFromBegin)
        Me.paProductsFilter.Controls.Add(Me.tbProductCode)
        Me.paProductsFilter.Controls.Add(Me.laProductionProductCode)
        Me.paProductsFilter.Controls.Add(Me.tbProductName)
        Me.paProductsFilter.Controls.Add(Me.laProductionProductName)
        Me.paProductsFilter.Location = New System.Drawing.Point(6, 19)
        Me.paProductsFilter.Name = "paProductsFilter"
        Me.paProductsFilter.Size = New System.Drawing.Size(302, 105)
        Me.paProductsFilter.TabIndex = 0
        '
        'cbFullExact
        '
        Me.cbFullExact.AutoSize = True
        Me.cbFullExact.Location = New System.Drawing.Point(161, 77)
        Me.cbFullExact.Name = "cbFullExact"
        Me.cbFullExact.Size = New System.Drawing.Size(121, 17)
        Me.cbFullExact.TabIndex = 6
        Me.cbFullExact.Text = "Tik pilnas sutapimas"
        Me.cbFullExact.UseVisualStyleBackColor = True
        '
        'rbFilterByFragment
        '
        Me.rbFilterByFragment.AutoSize = True
        Me.rbFilterByFragment.Location = New System.Drawing.Point(161, 34)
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
        Me.rbFilterFromBegin.Location = New System.Drawing.Point(161, 9)
        Me.rbFilterFromBegin.Name = "rbFilterFromBegin"
        Me.rbFilterFromBegin.Size = New System.Drawing.Size(122, 17)
        Me.rbFilterFromBegin.TabIndex = 4
        Me.rbFilterFromBegin.TabStop = True
        Me.rbFilterFromBegin.Text = "Pagal žodžio pradžią"
        Me.rbFilterFromBegin.UseVisualStyleBackColor = True
        '
        'tbProductCode
        '
        Me.tbProductCode.Location = New System.Drawing.Point(6, 72)
        Me.tbProductCode.Name = "tbProductCode"
        Me.tbProductCode.Size = New System.Drawing.Size(143, 20)
        Me.tbProductCode.TabIndex = 3
        Me.tbProductCode.Tag = "laProductionProductCode"
        '
        'laProductionProductCode
        '
        Me.laProductionProductCode.AutoSize = True
        Me.laProductionProductCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductionProductCode.Location = New System.Drawing.Point(3, 56)
        Me.laProductionProductCode.Name = "laProductionProductCode"
        Me.laProductionProductCode.Size = New System.Drawing.Size(77, 13)
        Me.laProductionProductCode.TabIndex = 2
        Me.laProductionProductCode.Text = "Gaminio kodas"
        '
        'tbProductName
        '
        Me.tbProductName.Location = New System.Drawing.Point(6, 27)
        Me.tbProductName.Name = "tbProductName"
        Me.tbProductName.Size = New System.Drawing.Size(143, 20)
        Me.tbProductName.TabIndex = 1
        Me.tbProductName.Tag = "laProductionProductName"
        '
        'laProductionProductName
        '
        Me.laProductionProductName.AutoSize = True
        Me.laProductionProductName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductionProductName.Location = New System.Drawing.Point(3, 11)
        Me.laProductionProductName.Name = "laProductionProductName"
        Me.laProductionProductName.Size = New System.Drawing.Size(107, 13)
        Me.laProductionProductName.TabIndex = 0
        Me.laProductionProductName.Text = "Gaminio pavadinimas"
        '
        'cmbCustomer
        '
        Me.cmbCustomer.DropDownWidth = 373
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Location = New System.Drawing.Point(463, 143)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(222, 21)
        Me.cmbCustomer.TabIndex = 32
        Me.cmbCustomer.Tag = "laCustomer"
        '
        'laCustomer
        '
        Me.laCustomer.AutoSize = True
        Me.laCustomer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laCustomer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laCustomer.Location = New System.Drawing.Point(387, 146)
        Me.laCustomer.Name = "laCustomer"
        Me.laCustomer.Size = New System.Drawing.Size(60, 13)
        Me.laCustomer.TabIndex = 31
        Me.laCustomer.Text = "Užsakovas"
        '
        'gbNumbers
        '
        Me.gbNumbers.Controls.Add(Me.paNumbers)
        Me.gbNumbers.Location = New System.Drawing.Point(694, 8)
        Me.gbNumbers.Name = "gbNumbers"
        Me.gbNumbers.Size = New System.Drawing.Size(228, 130)
        Me.gbNumbers.TabIndex = 33
        Me.gbNumbers.TabStop = False
        Me.gbNumbers.Text = "Numeriai"
        '
        'paNumbers
        '
        Me.paNumbers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paNumbers.Controls.Add(Me.tbPostDocNo)
        Me.paNumbers.Controls.Add(Me.laPostDocNo)
        Me.paNumbers.Controls.Add(Me.tbOrderDocNo)
        Me.paNumbers.Controls.Add(Me.laOrderDocNo)
        Me.paNumbers.Location = New System.Drawing.Point(6, 19)
        Me.paNumbers.Name = "paNumbers"
        Me.paNumbers.Size = New System.Drawing.Size(219, 105)
        Me.paNumbers.TabIndex = 0
        '
        'tbPostDocNo
        '
        Me.tbPostDocNo.Location = New System.Drawing.Point(82, 27)
        Me.tbPostDocNo.Name = "tbPostDocNo"
        Me.tbPostDocNo.Size = New System.Drawing.Size(126, 20)
        Me.tbPostDocNo.TabIndex = 7
        Me.tbPostDocNo.Tag = "laPostDocNo"
        '
        'laPostDocNo
        '
        Me.laPostDocNo.AutoSize = True
        Me.laPostDocNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laPostDocNo.Location = New System.Drawing.Point(3, 30)
        Me.laPostDocNo.Name = "laPostDocNo"
        Me.laPostDocNo.Size = New System.Drawing.Size(63, 13)
        Me.laPostDocNo.TabIndex = 6
        Me.laPostDocNo.Text = "Paj. dok. Nr"
        '
        'tbOrderDocNo
        '
        Me.tbOrderDocNo.Location = New System.Drawing.Point(82, 72)
        Me.tbOrderDocNo.Name = "tbOrderDocNo"
        Me.tbOrderDocNo.Size = New System.Drawing.Size(126, 20)
        Me.tbOrderDocNo.TabIndex = 5
        Me.tbOrderDocNo.Tag = "laOrderDocNo"
        '
        'laOrderDocNo
        '
        Me.laOrderDocNo.AutoSize = True
        Me.laOrderDocNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laOrderDocNo.Location = New System.Drawing.Point(3, 74)
        Me.laOrderDocNo.Name = "laOrderDocNo"
        Me.laOrderDocNo.Size = New System.Drawing.Size(70, 13)
        Me.laOrderDocNo.TabIndex = 2
        Me.laOrderDocNo.Text = "Užsakymo Nr"
        '
        'cmbCurrency
        '
        Me.cmbCurrency.FormattingEnabled = True
        Me.cmbCurrency.Location = New System.Drawing.Point(758, 143)
        Me.cmbCurrency.Name = "cmbCurrency"
        Me.cmbCurrency.Size = New System.Drawing.Size(161, 21)
        Me.cmbCurrency.TabIndex = 35
        Me.cmbCurrency.Tag = "laCurrency"
        '
        'laCurrency
        '
        Me.laCurrency.AutoSize = True
        Me.laCurrency.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laCurrency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laCurrency.Location = New System.Drawing.Point(704, 146)
        Me.laCurrency.Name = "laCurrency"
        Me.laCurrency.Size = New System.Drawing.Size(39, 13)
        Me.laCurrency.TabIndex = 34
        Me.laCurrency.Text = "Valiuta"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(1162, 26)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(102, 23)
        Me.btnPreview.TabIndex = 36
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'laClearFilterCriteria
        '
        Me.laClearFilterCriteria.AutoSize = True
        Me.laClearFilterCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClearFilterCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laClearFilterCriteria.Location = New System.Drawing.Point(1162, 119)
        Me.laClearFilterCriteria.Name = "laClearFilterCriteria"
        Me.laClearFilterCriteria.Size = New System.Drawing.Size(102, 13)
        Me.laClearFilterCriteria.TabIndex = 37
        Me.laClearFilterCriteria.Text = "Išvalyti filtro kriterijus"
        Me.laClearFilterCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ReportViewer
        '
        Me.ReportViewer.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource1.Name = "dsProductMaterials_table"
        ReportDataSource1.Value = Me.dtProductMaterialsBindingSource
        Me.ReportViewer.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer.LocalReport.ReportEmbeddedResource = "cytano.repMaterConsumptInOrdersProducts.rdlc"
        Me.ReportViewer.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer.Name = "ReportViewer"
        Me.ReportViewer.Size = New System.Drawing.Size(1272, 279)
        Me.ReportViewer.TabIndex = 0
        '
        'gbOrderTypes
        '
        Me.gbOrderTypes.Controls.Add(Me.paOrderGroupsTypesFilter)
        Me.gbOrderTypes.Location = New System.Drawing.Point(925, 8)
        Me.gbOrderTypes.Name = "gbOrderTypes"
        Me.gbOrderTypes.Size = New System.Drawing.Size(231, 130)
        Me.gbOrderTypes.TabIndex = 38
        Me.gbOrderTypes.TabStop = False
        Me.gbOrderTypes.Text = "Užsakymų tipai"
        '
        'paOrderGroupsTypesFilter
        '
        Me.paOrderGroupsTypesFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paOrderGroupsTypesFilter.Controls.Add(Me.cbAllNoneTypes)
        Me.paOrderGroupsTypesFilter.Controls.Add(Me.cklbOrderTypes)
        Me.paOrderGroupsTypesFilter.Controls.Add(Me.laOrderTypes)
        Me.paOrderGroupsTypesFilter.Location = New System.Drawing.Point(6, 19)
        Me.paOrderGroupsTypesFilter.Name = "paOrderGroupsTypesFilter"
        Me.paOrderGroupsTypesFilter.Size = New System.Drawing.Size(225, 105)
        Me.paOrderGroupsTypesFilter.TabIndex = 0
        '
        'cbAllNoneTypes
        '
        Me.cbAllNoneTypes.AutoSize = True
        Me.cbAllNoneTypes.Location = New System.Drawing.Point(6, 2)
        Me.cbAllNoneTypes.Name = "cbAllNoneTypes"
        Me.cbAllNoneTypes.Size = New System.Drawing.Size(15, 14)
        Me.cbAllNoneTypes.TabIndex = 3
        Me.cbAllNoneTypes.UseVisualStyleBackColor = True
        '
        'cklbOrderTypes
        '
        Me.cklbOrderTypes.CheckOnClick = True
        Me.cklbOrderTypes.FormattingEnabled = True
        Me.cklbOrderTypes.Location = New System.Drawing.Point(3, 18)
        Me.cklbOrderTypes.Name = "cklbOrderTypes"
        Me.cklbOrderTypes.Size = New System.Drawing.Size(217, 79)
        Me.cklbOrderTypes.TabIndex = 2
        Me.cklbOrderTypes.Tag = "laOrderTypes"
        '
        'laOrderTypes
        '
        Me.laOrderTypes.AutoSize = True
        Me.laOrderTypes.Location = New System.Drawing.Point(22, 3)
        Me.laOrderTypes.Name = "laOrderTypes"
        Me.laOrderTypes.Size = New System.Drawing.Size(30, 13)
        Me.laOrderTypes.TabIndex = 1
        Me.laOrderTypes.Text = "Tipai"
        '
        'frmMaterConsumptInOrdersProductsRep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1272, 457)
        Me.Name = "frmMaterConsumptInOrdersProductsRep"
        Me.Text = "Medžiagų sunaudojimo užpajamuotiems užsakymų gaminiams ataskaita"
        Me.SplitContainerHorizontalOuter.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel1.PerformLayout()
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        Me.SplitContainerHorizontalInner.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalInner.ResumeLayout(False)
        CType(Me.dtProductMaterialsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsProductMaterials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPeriods.ResumeLayout(False)
        Me.paPeriodsFilter.ResumeLayout(False)
        Me.paPeriodsFilter.PerformLayout()
        Me.gbProducts.ResumeLayout(False)
        Me.paProductsFilter.ResumeLayout(False)
        Me.paProductsFilter.PerformLayout()
        Me.gbNumbers.ResumeLayout(False)
        Me.paNumbers.ResumeLayout(False)
        Me.paNumbers.PerformLayout()
        Me.gbOrderTypes.ResumeLayout(False)
        Me.paOrderGroupsTypesFilter.ResumeLayout(False)
        Me.paOrderGroupsTypesFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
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
    Friend WithEvents cmbWarehouse As System.Windows.Forms.ComboBox
    Friend WithEvents laWarehouse As System.Windows.Forms.Label
    Friend WithEvents gbProducts As System.Windows.Forms.GroupBox
    Friend WithEvents paProductsFilter As System.Windows.Forms.Panel
    Friend WithEvents cbFullExact As System.Windows.Forms.CheckBox
    Friend WithEvents rbFilterByFragment As System.Windows.Forms.RadioButton
    Friend WithEvents rbFilterFromBegin As System.Windows.Forms.RadioButton
    Friend WithEvents tbProductCode As System.Windows.Forms.TextBox
    Friend WithEvents laProductionProductCode As System.Windows.Forms.Label
    Friend WithEvents tbProductName As System.Windows.Forms.TextBox
    Friend WithEvents laProductionProductName As System.Windows.Forms.Label
    Friend WithEvents cmbCustomer As System.Windows.Forms.ComboBox
    Friend WithEvents laCustomer As System.Windows.Forms.Label
    Friend WithEvents gbNumbers As System.Windows.Forms.GroupBox
    Friend WithEvents paNumbers As System.Windows.Forms.Panel
    Friend WithEvents tbPostDocNo As System.Windows.Forms.TextBox
    Friend WithEvents laPostDocNo As System.Windows.Forms.Label
    Friend WithEvents tbOrderDocNo As System.Windows.Forms.TextBox
    Friend WithEvents laOrderDocNo As System.Windows.Forms.Label
    Friend WithEvents cmbCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents laCurrency As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents laClearFilterCriteria As System.Windows.Forms.Label
    Friend WithEvents dtProductMaterialsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents dsProductMaterials As cytano.dsProductMaterials
    Friend WithEvents ReportViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents gbOrderTypes As System.Windows.Forms.GroupBox
    Friend WithEvents paOrderGroupsTypesFilter As System.Windows.Forms.Panel
    Friend WithEvents cbAllNoneTypes As System.Windows.Forms.CheckBox
    Friend WithEvents cklbOrderTypes As System.Windows.Forms.CheckedListBox
    Friend WithEvents laOrderTypes As System.Windows.Forms.Label
End Class
