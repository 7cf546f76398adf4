<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProdOperOrders
    Inherits ValsaTix.frmPanelDGVBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ucdgvOrdersMaster = New RenraRel.ucDGV()
        Me.gbPeriods = New System.Windows.Forms.GroupBox()
        Me.paPeriodsFilter = New System.Windows.Forms.Panel()
        Me.cbManagerTermDate = New System.Windows.Forms.CheckBox()
        Me.laManagerTermDateTo = New System.Windows.Forms.Label()
        Me.dtpManagerTermDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpManagerTermDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.laManagerTermDateFrom = New System.Windows.Forms.Label()
        Me.cbProductionTermDate = New System.Windows.Forms.CheckBox()
        Me.cbProjectDate = New System.Windows.Forms.CheckBox()
        Me.laProductionTermDateTo = New System.Windows.Forms.Label()
        Me.laProjectDateTo = New System.Windows.Forms.Label()
        Me.dtpProductionTermDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpProjectDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpProductionTermDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.dtpProjectDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.laProductionTermDateFrom = New System.Windows.Forms.Label()
        Me.laProjectDateFrom = New System.Windows.Forms.Label()
        Me.gbProducts = New System.Windows.Forms.GroupBox()
        Me.paProductsFilter = New System.Windows.Forms.Panel()
        Me.cbFullExact = New System.Windows.Forms.CheckBox()
        Me.rbFilterByFragment = New System.Windows.Forms.RadioButton()
        Me.rbFilterFromBegin = New System.Windows.Forms.RadioButton()
        Me.tbProductCode = New System.Windows.Forms.TextBox()
        Me.laProductCode = New System.Windows.Forms.Label()
        Me.tbProductName = New System.Windows.Forms.TextBox()
        Me.laProductName = New System.Windows.Forms.Label()
        Me.gbNumbers = New System.Windows.Forms.GroupBox()
        Me.paNumbers = New System.Windows.Forms.Panel()
        Me.txtProjectNo = New System.Windows.Forms.TextBox()
        Me.laProjectOrderNo = New System.Windows.Forms.Label()
        Me.cmbOrderState = New System.Windows.Forms.ComboBox()
        Me.laOrderState = New System.Windows.Forms.Label()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.laCustomer = New System.Windows.Forms.Label()
        Me.laClearFilterCriteria = New System.Windows.Forms.Label()
        Me.btnPreview = New System.Windows.Forms.Button()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        Me.gbPeriods.SuspendLayout()
        Me.paPeriodsFilter.SuspendLayout()
        Me.gbProducts.SuspendLayout()
        Me.paProductsFilter.SuspendLayout()
        Me.gbNumbers.SuspendLayout()
        Me.paNumbers.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbOrderState)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laOrderState)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbCustomer)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laCustomer)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laClearFilterCriteria)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbNumbers)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbProducts)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbPeriods)
        Me.SplitContainerHorizontalOuter.Panel2.Controls.Add(Me.ucdgvOrdersMaster)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(1188, 607)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 177
        '
        'ucdgvOrdersMaster
        '
        Me.ucdgvOrdersMaster.AllowPopupShowHideColumns = True
        Me.ucdgvOrdersMaster.AutoSize = True
        Me.ucdgvOrdersMaster.DataGridViewIsSortable = True
        Me.ucdgvOrdersMaster.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ucdgvOrdersMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucdgvOrdersMaster.DynamicVisibleColumnsRegKey = Nothing
        Me.ucdgvOrdersMaster.Location = New System.Drawing.Point(0, 0)
        Me.ucdgvOrdersMaster.Name = "ucdgvOrdersMaster"
        Me.ucdgvOrdersMaster.ReportSubtitle = Nothing
        Me.ucdgvOrdersMaster.ReportSubtitle1 = Nothing
        Me.ucdgvOrdersMaster.ReportSubtitle2 = Nothing
        Me.ucdgvOrdersMaster.ReportTitle = Nothing
        Me.ucdgvOrdersMaster.ResourceManager = Nothing
        Me.ucdgvOrdersMaster.ShowDataGridViewFilter = False
        Me.ucdgvOrdersMaster.Size = New System.Drawing.Size(1188, 424)
        Me.ucdgvOrdersMaster.SplitterPanel = Nothing
        Me.ucdgvOrdersMaster.StoredProcedureDsId = Nothing
        Me.ucdgvOrdersMaster.StoredProcedureName = Nothing
        Me.ucdgvOrdersMaster.TabIndex = 2
        '
        'gbPeriods
        '
        Me.gbPeriods.Controls.Add(Me.paPeriodsFilter)
        Me.gbPeriods.Location = New System.Drawing.Point(12, 4)
        Me.gbPeriods.Name = "gbPeriods"
        Me.gbPeriods.Size = New System.Drawing.Size(413, 138)
        Me.gbPeriods.TabIndex = 58
        Me.gbPeriods.TabStop = False
        Me.gbPeriods.Text = "Laikotarpiai"
        '
        'paPeriodsFilter
        '
        Me.paPeriodsFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodsFilter.Controls.Add(Me.cbManagerTermDate)
        Me.paPeriodsFilter.Controls.Add(Me.laManagerTermDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpManagerTermDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpManagerTermDateFrom)
        Me.paPeriodsFilter.Controls.Add(Me.laManagerTermDateFrom)
        Me.paPeriodsFilter.Controls.Add(Me.cbProductionTermDate)
        Me.paPeriodsFilter.Controls.Add(Me.cbProjectDate)
        Me.paPeriodsFilter.Controls.Add(Me.laProductionTermDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.laProjectDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpProductionTermDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpProjectDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpProductionTermDateFrom)
        Me.paPeriodsFilter.Controls.Add(Me.dtpProjectDateFrom)
        Me.paPeriodsFilter.Controls.Add(Me.laProductionTermDateFrom)
        Me.paPeriodsFilter.Controls.Add(Me.laProjectDateFrom)
        Me.paPeriodsFilter.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodsFilter.Name = "paPeriodsFilter"
        Me.paPeriodsFilter.Size = New System.Drawing.Size(401, 113)
        Me.paPeriodsFilter.TabIndex = 0
        '
        'cbManagerTermDate
        '
        Me.cbManagerTermDate.AutoSize = True
        Me.cbManagerTermDate.Location = New System.Drawing.Point(7, 48)
        Me.cbManagerTermDate.Name = "cbManagerTermDate"
        Me.cbManagerTermDate.Size = New System.Drawing.Size(15, 14)
        Me.cbManagerTermDate.TabIndex = 19
        Me.cbManagerTermDate.UseVisualStyleBackColor = True
        '
        'laManagerTermDateTo
        '
        Me.laManagerTermDateTo.AutoSize = True
        Me.laManagerTermDateTo.Location = New System.Drawing.Point(282, 48)
        Me.laManagerTermDateTo.Name = "laManagerTermDateTo"
        Me.laManagerTermDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laManagerTermDateTo.TabIndex = 18
        Me.laManagerTermDateTo.Text = "iki"
        '
        'dtpManagerTermDateTo
        '
        Me.dtpManagerTermDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpManagerTermDateTo.Location = New System.Drawing.Point(302, 44)
        Me.dtpManagerTermDateTo.Name = "dtpManagerTermDateTo"
        Me.dtpManagerTermDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpManagerTermDateTo.TabIndex = 17
        '
        'dtpManagerTermDateFrom
        '
        Me.dtpManagerTermDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpManagerTermDateFrom.Location = New System.Drawing.Point(187, 44)
        Me.dtpManagerTermDateFrom.Name = "dtpManagerTermDateFrom"
        Me.dtpManagerTermDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpManagerTermDateFrom.TabIndex = 16
        '
        'laManagerTermDateFrom
        '
        Me.laManagerTermDateFrom.AutoSize = True
        Me.laManagerTermDateFrom.Location = New System.Drawing.Point(23, 48)
        Me.laManagerTermDateFrom.Name = "laManagerTermDateFrom"
        Me.laManagerTermDateFrom.Size = New System.Drawing.Size(147, 13)
        Me.laManagerTermDateFrom.TabIndex = 15
        Me.laManagerTermDateFrom.Text = "Vadybininko termino data nuo"
        '
        'cbProductionTermDate
        '
        Me.cbProductionTermDate.AutoSize = True
        Me.cbProductionTermDate.Location = New System.Drawing.Point(7, 80)
        Me.cbProductionTermDate.Name = "cbProductionTermDate"
        Me.cbProductionTermDate.Size = New System.Drawing.Size(15, 14)
        Me.cbProductionTermDate.TabIndex = 14
        Me.cbProductionTermDate.UseVisualStyleBackColor = True
        '
        'cbProjectDate
        '
        Me.cbProjectDate.AutoSize = True
        Me.cbProjectDate.Location = New System.Drawing.Point(7, 16)
        Me.cbProjectDate.Name = "cbProjectDate"
        Me.cbProjectDate.Size = New System.Drawing.Size(15, 14)
        Me.cbProjectDate.TabIndex = 12
        Me.cbProjectDate.UseVisualStyleBackColor = True
        '
        'laProductionTermDateTo
        '
        Me.laProductionTermDateTo.AutoSize = True
        Me.laProductionTermDateTo.Location = New System.Drawing.Point(282, 82)
        Me.laProductionTermDateTo.Name = "laProductionTermDateTo"
        Me.laProductionTermDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laProductionTermDateTo.TabIndex = 11
        Me.laProductionTermDateTo.Text = "iki"
        '
        'laProjectDateTo
        '
        Me.laProjectDateTo.AutoSize = True
        Me.laProjectDateTo.Location = New System.Drawing.Point(282, 14)
        Me.laProjectDateTo.Name = "laProjectDateTo"
        Me.laProjectDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laProjectDateTo.TabIndex = 9
        Me.laProjectDateTo.Text = "iki"
        '
        'dtpProductionTermDateTo
        '
        Me.dtpProductionTermDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpProductionTermDateTo.Location = New System.Drawing.Point(302, 78)
        Me.dtpProductionTermDateTo.Name = "dtpProductionTermDateTo"
        Me.dtpProductionTermDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpProductionTermDateTo.TabIndex = 8
        '
        'dtpProjectDateTo
        '
        Me.dtpProjectDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpProjectDateTo.Location = New System.Drawing.Point(302, 10)
        Me.dtpProjectDateTo.Name = "dtpProjectDateTo"
        Me.dtpProjectDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpProjectDateTo.TabIndex = 6
        '
        'dtpProductionTermDateFrom
        '
        Me.dtpProductionTermDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpProductionTermDateFrom.Location = New System.Drawing.Point(187, 78)
        Me.dtpProductionTermDateFrom.Name = "dtpProductionTermDateFrom"
        Me.dtpProductionTermDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpProductionTermDateFrom.TabIndex = 5
        '
        'dtpProjectDateFrom
        '
        Me.dtpProjectDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpProjectDateFrom.Location = New System.Drawing.Point(187, 10)
        Me.dtpProjectDateFrom.Name = "dtpProjectDateFrom"
        Me.dtpProjectDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpProjectDateFrom.TabIndex = 3
        '
        'laProductionTermDateFrom
        '
        Me.laProductionTermDateFrom.AutoSize = True
        Me.laProductionTermDateFrom.Location = New System.Drawing.Point(22, 80)
        Me.laProductionTermDateFrom.Name = "laProductionTermDateFrom"
        Me.laProductionTermDateFrom.Size = New System.Drawing.Size(133, 13)
        Me.laProductionTermDateFrom.TabIndex = 2
        Me.laProductionTermDateFrom.Text = "Gamybos termino data nuo"
        '
        'laProjectDateFrom
        '
        Me.laProjectDateFrom.AutoSize = True
        Me.laProjectDateFrom.Location = New System.Drawing.Point(22, 16)
        Me.laProjectDateFrom.Name = "laProjectDateFrom"
        Me.laProjectDateFrom.Size = New System.Drawing.Size(147, 13)
        Me.laProjectDateFrom.TabIndex = 0
        Me.laProjectDateFrom.Text = "Projekto (užsakymo) data nuo"
        '
        'gbProducts
        '
        Me.gbProducts.Controls.Add(Me.paProductsFilter)
        Me.gbProducts.Location = New System.Drawing.Point(440, 4)
        Me.gbProducts.Name = "gbProducts"
        Me.gbProducts.Size = New System.Drawing.Size(377, 138)
        Me.gbProducts.TabIndex = 60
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
        Me.paProductsFilter.Controls.Add(Me.laProductCode)
        Me.paProductsFilter.Controls.Add(Me.tbProductName)
        Me.paProductsFilter.Controls.Add(Me.laProductName)
        Me.paProductsFilter.Location = New System.Drawing.Point(6, 19)
        Me.paProductsFilter.Name = "paProductsFilter"
        Me.paProductsFilter.Size = New System.Drawing.Size(364, 115)
        Me.paProductsFilter.TabIndex = 0
        '
        'cbFullExact
        '
        Me.cbFullExact.AutoSize = True
        Me.cbFullExact.Location = New System.Drawing.Point(224, 84)
        Me.cbFullExact.Name = "cbFullExact"
        Me.cbFullExact.Size = New System.Drawing.Size(121, 17)
        Me.cbFullExact.TabIndex = 6
        Me.cbFullExact.Text = "Tik pilnas sutapimas"
        Me.cbFullExact.UseVisualStyleBackColor = True
        '
        'rbFilterByFragment
        '
        Me.rbFilterByFragment.AutoSize = True
        Me.rbFilterByFragment.Location = New System.Drawing.Point(224, 41)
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
        Me.rbFilterFromBegin.Location = New System.Drawing.Point(224, 16)
        Me.rbFilterFromBegin.Name = "rbFilterFromBegin"
        Me.rbFilterFromBegin.Size = New System.Drawing.Size(122, 17)
        Me.rbFilterFromBegin.TabIndex = 4
        Me.rbFilterFromBegin.TabStop = True
        Me.rbFilterFromBegin.Text = "Pagal žodžio pradžią"
        Me.rbFilterFromBegin.UseVisualStyleBackColor = True
        '
        'tbProductCode
        '
        Me.tbProductCode.Location = New System.Drawing.Point(6, 77)
        Me.tbProductCode.Name = "tbProductCode"
        Me.tbProductCode.Size = New System.Drawing.Size(204, 20)
        Me.tbProductCode.TabIndex = 3
        Me.tbProductCode.Tag = "laProductCode"
        '
        'laProductCode
        '
        Me.laProductCode.AutoSize = True
        Me.laProductCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductCode.Location = New System.Drawing.Point(3, 61)
        Me.laProductCode.Name = "laProductCode"
        Me.laProductCode.Size = New System.Drawing.Size(77, 13)
        Me.laProductCode.TabIndex = 2
        Me.laProductCode.Text = "Gaminio kodas"
        '
        'tbProductName
        '
        Me.tbProductName.Location = New System.Drawing.Point(6, 32)
        Me.tbProductName.Name = "tbProductName"
        Me.tbProductName.Size = New System.Drawing.Size(204, 20)
        Me.tbProductName.TabIndex = 1
        Me.tbProductName.Tag = "laProductName"
        '
        'laProductName
        '
        Me.laProductName.AutoSize = True
        Me.laProductName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductName.Location = New System.Drawing.Point(3, 16)
        Me.laProductName.Name = "laProductName"
        Me.laProductName.Size = New System.Drawing.Size(107, 13)
        Me.laProductName.TabIndex = 0
        Me.laProductName.Text = "Gaminio pavadinimas"
        '
        'gbNumbers
        '
        Me.gbNumbers.Controls.Add(Me.paNumbers)
        Me.gbNumbers.Location = New System.Drawing.Point(831, 4)
        Me.gbNumbers.Name = "gbNumbers"
        Me.gbNumbers.Size = New System.Drawing.Size(208, 138)
        Me.gbNumbers.TabIndex = 61
        Me.gbNumbers.TabStop = False
        Me.gbNumbers.Text = "Numeriai"
        '
        'paNumbers
        '
        Me.paNumbers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paNumbers.Controls.Add(Me.txtProjectNo)
        Me.paNumbers.Controls.Add(Me.laProjectOrderNo)
        Me.paNumbers.Location = New System.Drawing.Point(6, 19)
        Me.paNumbers.Name = "paNumbers"
        Me.paNumbers.Size = New System.Drawing.Size(196, 115)
        Me.paNumbers.TabIndex = 0
        '
        'txtProjectNo
        '
        Me.txtProjectNo.Location = New System.Drawing.Point(9, 53)
        Me.txtProjectNo.Name = "txtProjectNo"
        Me.txtProjectNo.Size = New System.Drawing.Size(179, 20)
        Me.txtProjectNo.TabIndex = 7
        Me.txtProjectNo.Tag = "laProjectOrderNo"
        '
        'laProjectOrderNo
        '
        Me.laProjectOrderNo.AutoSize = True
        Me.laProjectOrderNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProjectOrderNo.Location = New System.Drawing.Point(6, 34)
        Me.laProjectOrderNo.Name = "laProjectOrderNo"
        Me.laProjectOrderNo.Size = New System.Drawing.Size(119, 13)
        Me.laProjectOrderNo.TabIndex = 6
        Me.laProjectOrderNo.Text = "Projekto (užsakymo) Nr."
        '
        'cmbOrderState
        '
        Me.cmbOrderState.FormattingEnabled = True
        Me.cmbOrderState.Location = New System.Drawing.Point(564, 148)
        Me.cmbOrderState.Name = "cmbOrderState"
        Me.cmbOrderState.Size = New System.Drawing.Size(246, 21)
        Me.cmbOrderState.TabIndex = 71
        Me.cmbOrderState.Tag = "laOrderState"
        Me.cmbOrderState.Visible = False
        '
        'laOrderState
        '
        Me.laOrderState.AutoSize = True
        Me.laOrderState.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laOrderState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laOrderState.Location = New System.Drawing.Point(443, 151)
        Me.laOrderState.Name = "laOrderState"
        Me.laOrderState.Size = New System.Drawing.Size(94, 13)
        Me.laOrderState.TabIndex = 70
        Me.laOrderState.Text = "Užsakymo būsena"
        Me.laOrderState.Visible = False
        '
        'cmbCustomer
        '
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Location = New System.Drawing.Point(95, 148)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(324, 21)
        Me.cmbCustomer.TabIndex = 69
        Me.cmbCustomer.Tag = "laCustomer"
        '
        'laCustomer
        '
        Me.laCustomer.AutoSize = True
        Me.laCustomer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laCustomer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laCustomer.Location = New System.Drawing.Point(15, 151)
        Me.laCustomer.Name = "laCustomer"
        Me.laCustomer.Size = New System.Drawing.Size(60, 13)
        Me.laCustomer.TabIndex = 68
        Me.laCustomer.Text = "Užsakovas"
        '
        'laClearFilterCriteria
        '
        Me.laClearFilterCriteria.AutoSize = True
        Me.laClearFilterCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClearFilterCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laClearFilterCriteria.Location = New System.Drawing.Point(1045, 125)
        Me.laClearFilterCriteria.Name = "laClearFilterCriteria"
        Me.laClearFilterCriteria.Size = New System.Drawing.Size(102, 13)
        Me.laClearFilterCriteria.TabIndex = 67
        Me.laClearFilterCriteria.Text = "Išvalyti filtro kriterijus"
        Me.laClearFilterCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(1048, 21)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(127, 23)
        Me.btnPreview.TabIndex = 66
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'frmProdOperOrders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1188, 607)
        Me.Name = "frmProdOperOrders"
        Me.Text = "Užsakymai su gamybos operacijomis"
        Me.SplitContainerHorizontalOuter.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel1.PerformLayout()
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        Me.gbPeriods.ResumeLayout(False)
        Me.paPeriodsFilter.ResumeLayout(False)
        Me.paPeriodsFilter.PerformLayout()
        Me.gbProducts.ResumeLayout(False)
        Me.paProductsFilter.ResumeLayout(False)
        Me.paProductsFilter.PerformLayout()
        Me.gbNumbers.ResumeLayout(False)
        Me.paNumbers.ResumeLayout(False)
        Me.paNumbers.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ucdgvOrdersMaster As RenraRel.ucDGV
    Friend WithEvents gbPeriods As System.Windows.Forms.GroupBox
    Friend WithEvents paPeriodsFilter As System.Windows.Forms.Panel
    Friend WithEvents cbManagerTermDate As System.Windows.Forms.CheckBox
    Friend WithEvents laManagerTermDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpManagerTermDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpManagerTermDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laManagerTermDateFrom As System.Windows.Forms.Label
    Friend WithEvents cbProductionTermDate As System.Windows.Forms.CheckBox
    Friend WithEvents cbProjectDate As System.Windows.Forms.CheckBox
    Friend WithEvents laProductionTermDateTo As System.Windows.Forms.Label
    Friend WithEvents laProjectDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpProductionTermDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpProjectDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpProductionTermDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpProjectDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laProductionTermDateFrom As System.Windows.Forms.Label
    Friend WithEvents laProjectDateFrom As System.Windows.Forms.Label
    Friend WithEvents gbProducts As System.Windows.Forms.GroupBox
    Friend WithEvents paProductsFilter As System.Windows.Forms.Panel
    Friend WithEvents cbFullExact As System.Windows.Forms.CheckBox
    Friend WithEvents rbFilterByFragment As System.Windows.Forms.RadioButton
    Friend WithEvents rbFilterFromBegin As System.Windows.Forms.RadioButton
    Friend WithEvents tbProductCode As System.Windows.Forms.TextBox
    Friend WithEvents laProductCode As System.Windows.Forms.Label
    Friend WithEvents tbProductName As System.Windows.Forms.TextBox
    Friend WithEvents laProductName As System.Windows.Forms.Label
    Friend WithEvents gbNumbers As System.Windows.Forms.GroupBox
    Friend WithEvents paNumbers As System.Windows.Forms.Panel
    Friend WithEvents txtProjectNo As System.Windows.Forms.TextBox
    Friend WithEvents laProjectOrderNo As System.Windows.Forms.Label
    Friend WithEvents cmbOrderState As System.Windows.Forms.ComboBox
    Friend WithEvents laOrderState As System.Windows.Forms.Label
    Friend WithEvents cmbCustomer As System.Windows.Forms.ComboBox
    Friend WithEvents laCustomer As System.Windows.Forms.Label
    Friend WithEvents laClearFilterCriteria As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
End Class
