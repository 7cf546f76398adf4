<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductionProfitabilityReport
    Inherits frmTopPanelBottomDGV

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
        Me.gbProducts = New System.Windows.Forms.GroupBox()
        Me.paProductsFilter = New System.Windows.Forms.Panel()
        Me.cbFullExact = New System.Windows.Forms.CheckBox()
        Me.rbFilterByFragment = New System.Windows.Forms.RadioButton()
        Me.rbFilterFromBegin = New System.Windows.Forms.RadioButton()
        Me.tbProductCode = New System.Windows.Forms.TextBox()
        Me.laProductCode = New System.Windows.Forms.Label()
        Me.tbProductName = New System.Windows.Forms.TextBox()
        Me.laProductName = New System.Windows.Forms.Label()
        Me.gbPeriod = New System.Windows.Forms.GroupBox()
        Me.paPeriodFilter = New System.Windows.Forms.Panel()
        Me.rbDocumentDate = New System.Windows.Forms.RadioButton()
        Me.rbPostingDate = New System.Windows.Forms.RadioButton()
        Me.laDateTo = New System.Windows.Forms.Label()
        Me.dtpDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.laDateFrom = New System.Windows.Forms.Label()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.gbCatalogGroups = New System.Windows.Forms.GroupBox()
        Me.paCatalogGroupsFilter = New System.Windows.Forms.Panel()
        Me.cbAllNone = New System.Windows.Forms.CheckBox()
        Me.cklbCatalogGroupNames = New System.Windows.Forms.CheckedListBox()
        Me.laCatalogGroupNames = New System.Windows.Forms.Label()
        Me.cbAdressee = New System.Windows.Forms.ComboBox()
        Me.laAdressee = New System.Windows.Forms.Label()
        Me.cbWarehouse = New System.Windows.Forms.ComboBox()
        Me.laWarehouse = New System.Windows.Forms.Label()
        Me.cbCatalogPriceWithVAT = New System.Windows.Forms.ComboBox()
        Me.laCatalogPriceWithVAT = New System.Windows.Forms.Label()
        Me.laClearFilterCriteria = New System.Windows.Forms.Label()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel1.SuspendLayout()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        Me.gbProducts.SuspendLayout()
        Me.paProductsFilter.SuspendLayout()
        Me.gbPeriod.SuspendLayout()
        Me.paPeriodFilter.SuspendLayout()
        Me.gbCatalogGroups.SuspendLayout()
        Me.paCatalogGroupsFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'ucdgvList
        '
        Me.ucdgvList.Size = New System.Drawing.Size(1281, 476)
        '
        'SplitContainerHorizontal
        '
        '
        'SplitContainerHorizontal.Panel1
        '
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laClearFilterCriteria)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cbAdressee)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laAdressee)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cbWarehouse)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laWarehouse)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cbCatalogPriceWithVAT)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laCatalogPriceWithVAT)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbCatalogGroups)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbPeriod)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbProducts)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(1281, 659)
        Me.SplitContainerHorizontal.SplitterDistance = 177
        '
        'gbProducts
        '
        Me.gbProducts.Controls.Add(Me.paProductsFilter)
        Me.gbProducts.Location = New System.Drawing.Point(411, 8)
        Me.gbProducts.Name = "gbProducts"
        Me.gbProducts.Size = New System.Drawing.Size(397, 133)
        Me.gbProducts.TabIndex = 1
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
        Me.paProductsFilter.Size = New System.Drawing.Size(385, 109)
        Me.paProductsFilter.TabIndex = 0
        '
        'cbFullExact
        '
        Me.cbFullExact.AutoSize = True
        Me.cbFullExact.Location = New System.Drawing.Point(234, 77)
        Me.cbFullExact.Name = "cbFullExact"
        Me.cbFullExact.Size = New System.Drawing.Size(121, 17)
        Me.cbFullExact.TabIndex = 6
        Me.cbFullExact.Text = "Tik pilnas sutapimas"
        Me.cbFullExact.UseVisualStyleBackColor = True
        '
        'rbFilterByFragment
        '
        Me.rbFilterByFragment.AutoSize = True
        Me.rbFilterByFragment.Location = New System.Drawing.Point(234, 34)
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
        Me.rbFilterFromBegin.Location = New System.Drawing.Point(234, 9)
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
        Me.tbProductCode.Size = New System.Drawing.Size(208, 20)
        Me.tbProductCode.TabIndex = 3
        Me.tbProductCode.Tag = "laProductCode"
        '
        'laProductCode
        '
        Me.laProductCode.AutoSize = True
        Me.laProductCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductCode.Location = New System.Drawing.Point(3, 56)
        Me.laProductCode.Name = "laProductCode"
        Me.laProductCode.Size = New System.Drawing.Size(37, 13)
        Me.laProductCode.TabIndex = 2
        Me.laProductCode.Text = "Kodas"
        '
        'tbProductName
        '
        Me.tbProductName.Location = New System.Drawing.Point(6, 27)
        Me.tbProductName.Name = "tbProductName"
        Me.tbProductName.Size = New System.Drawing.Size(208, 20)
        Me.tbProductName.TabIndex = 1
        Me.tbProductName.Tag = "laProductName"
        '
        'laProductName
        '
        Me.laProductName.AutoSize = True
        Me.laProductName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductName.Location = New System.Drawing.Point(3, 11)
        Me.laProductName.Name = "laProductName"
        Me.laProductName.Size = New System.Drawing.Size(67, 13)
        Me.laProductName.TabIndex = 0
        Me.laProductName.Text = "Pavadinimas"
        '
        'gbPeriod
        '
        Me.gbPeriod.Controls.Add(Me.paPeriodFilter)
        Me.gbPeriod.Location = New System.Drawing.Point(8, 8)
        Me.gbPeriod.Name = "gbPeriod"
        Me.gbPeriod.Size = New System.Drawing.Size(397, 133)
        Me.gbPeriod.TabIndex = 2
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
        Me.paPeriodFilter.Size = New System.Drawing.Size(385, 109)
        Me.paPeriodFilter.TabIndex = 0
        '
        'rbDocumentDate
        '
        Me.rbDocumentDate.AutoSize = True
        Me.rbDocumentDate.Location = New System.Drawing.Point(150, 52)
        Me.rbDocumentDate.Name = "rbDocumentDate"
        Me.rbDocumentDate.Size = New System.Drawing.Size(140, 17)
        Me.rbDocumentDate.TabIndex = 11
        Me.rbDocumentDate.TabStop = True
        Me.rbDocumentDate.Text = "Tiekėjo dokumento data"
        Me.rbDocumentDate.UseVisualStyleBackColor = True
        '
        'rbPostingDate
        '
        Me.rbPostingDate.AutoSize = True
        Me.rbPostingDate.Location = New System.Drawing.Point(15, 52)
        Me.rbPostingDate.Name = "rbPostingDate"
        Me.rbPostingDate.Size = New System.Drawing.Size(106, 17)
        Me.rbPostingDate.TabIndex = 10
        Me.rbPostingDate.TabStop = True
        Me.rbPostingDate.Text = "Pajamavimo data"
        Me.rbPostingDate.UseVisualStyleBackColor = True
        '
        'laDateTo
        '
        Me.laDateTo.AutoSize = True
        Me.laDateTo.Location = New System.Drawing.Point(257, 15)
        Me.laDateTo.Name = "laDateTo"
        Me.laDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laDateTo.TabIndex = 9
        Me.laDateTo.Text = "iki"
        '
        'dtpDateTo
        '
        Me.dtpDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateTo.Location = New System.Drawing.Point(288, 11)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateTo.TabIndex = 6
        '
        'dtpDateFrom
        '
        Me.dtpDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateFrom.Location = New System.Drawing.Point(150, 11)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateFrom.TabIndex = 3
        '
        'laDateFrom
        '
        Me.laDateFrom.AutoSize = True
        Me.laDateFrom.Location = New System.Drawing.Point(12, 17)
        Me.laDateFrom.Name = "laDateFrom"
        Me.laDateFrom.Size = New System.Drawing.Size(51, 13)
        Me.laDateFrom.TabIndex = 0
        Me.laDateFrom.Text = "Data nuo"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(1169, 27)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(103, 23)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'gbCatalogGroups
        '
        Me.gbCatalogGroups.Controls.Add(Me.paCatalogGroupsFilter)
        Me.gbCatalogGroups.Location = New System.Drawing.Point(814, 8)
        Me.gbCatalogGroups.Name = "gbCatalogGroups"
        Me.gbCatalogGroups.Size = New System.Drawing.Size(349, 133)
        Me.gbCatalogGroups.TabIndex = 5
        Me.gbCatalogGroups.TabStop = False
        Me.gbCatalogGroups.Text = "Katalogo grupės"
        '
        'paCatalogGroupsFilter
        '
        Me.paCatalogGroupsFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paCatalogGroupsFilter.Controls.Add(Me.cbAllNone)
        Me.paCatalogGroupsFilter.Controls.Add(Me.cklbCatalogGroupNames)
        Me.paCatalogGroupsFilter.Controls.Add(Me.laCatalogGroupNames)
        Me.paCatalogGroupsFilter.Location = New System.Drawing.Point(6, 19)
        Me.paCatalogGroupsFilter.Name = "paCatalogGroupsFilter"
        Me.paCatalogGroupsFilter.Size = New System.Drawing.Size(337, 109)
        Me.paCatalogGroupsFilter.TabIndex = 0
        '
        'cbAllNone
        '
        Me.cbAllNone.AutoSize = True
        Me.cbAllNone.Location = New System.Drawing.Point(57, 6)
        Me.cbAllNone.Name = "cbAllNone"
        Me.cbAllNone.Size = New System.Drawing.Size(15, 14)
        Me.cbAllNone.TabIndex = 3
        Me.cbAllNone.UseVisualStyleBackColor = True
        '
        'cklbCatalogGroupNames
        '
        Me.cklbCatalogGroupNames.CheckOnClick = True
        Me.cklbCatalogGroupNames.FormattingEnabled = True
        Me.cklbCatalogGroupNames.Location = New System.Drawing.Point(75, 3)
        Me.cklbCatalogGroupNames.Name = "cklbCatalogGroupNames"
        Me.cklbCatalogGroupNames.Size = New System.Drawing.Size(256, 94)
        Me.cklbCatalogGroupNames.TabIndex = 2
        Me.cklbCatalogGroupNames.Tag = ""
        '
        'laCatalogGroupNames
        '
        Me.laCatalogGroupNames.AutoSize = True
        Me.laCatalogGroupNames.Location = New System.Drawing.Point(4, 5)
        Me.laCatalogGroupNames.Name = "laCatalogGroupNames"
        Me.laCatalogGroupNames.Size = New System.Drawing.Size(41, 13)
        Me.laCatalogGroupNames.TabIndex = 1
        Me.laCatalogGroupNames.Text = "Grupės"
        '
        'cbAdressee
        '
        Me.cbAdressee.FormattingEnabled = True
        Me.cbAdressee.Location = New System.Drawing.Point(898, 148)
        Me.cbAdressee.Name = "cbAdressee"
        Me.cbAdressee.Size = New System.Drawing.Size(256, 21)
        Me.cbAdressee.TabIndex = 16
        Me.cbAdressee.Tag = "laAdressee"
        '
        'laAdressee
        '
        Me.laAdressee.AutoSize = True
        Me.laAdressee.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laAdressee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laAdressee.Location = New System.Drawing.Point(828, 151)
        Me.laAdressee.Name = "laAdressee"
        Me.laAdressee.Size = New System.Drawing.Size(54, 13)
        Me.laAdressee.TabIndex = 15
        Me.laAdressee.Text = "Adresatas"
        '
        'cbWarehouse
        '
        Me.cbWarehouse.FormattingEnabled = True
        Me.cbWarehouse.Location = New System.Drawing.Point(502, 148)
        Me.cbWarehouse.Name = "cbWarehouse"
        Me.cbWarehouse.Size = New System.Drawing.Size(295, 21)
        Me.cbWarehouse.TabIndex = 14
        Me.cbWarehouse.Tag = "laWarehouse"
        '
        'laWarehouse
        '
        Me.laWarehouse.AutoSize = True
        Me.laWarehouse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laWarehouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laWarehouse.Location = New System.Drawing.Point(425, 151)
        Me.laWarehouse.Name = "laWarehouse"
        Me.laWarehouse.Size = New System.Drawing.Size(47, 13)
        Me.laWarehouse.TabIndex = 13
        Me.laWarehouse.Text = "Sandėlis"
        '
        'cbCatalogPriceWithVAT
        '
        Me.cbCatalogPriceWithVAT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCatalogPriceWithVAT.FormattingEnabled = True
        Me.cbCatalogPriceWithVAT.Location = New System.Drawing.Point(165, 148)
        Me.cbCatalogPriceWithVAT.Name = "cbCatalogPriceWithVAT"
        Me.cbCatalogPriceWithVAT.Size = New System.Drawing.Size(225, 21)
        Me.cbCatalogPriceWithVAT.TabIndex = 12
        Me.cbCatalogPriceWithVAT.Tag = "laCatalogPriceWithVAT"
        '
        'laCatalogPriceWithVAT
        '
        Me.laCatalogPriceWithVAT.AutoSize = True
        Me.laCatalogPriceWithVAT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laCatalogPriceWithVAT.Location = New System.Drawing.Point(18, 151)
        Me.laCatalogPriceWithVAT.Name = "laCatalogPriceWithVAT"
        Me.laCatalogPriceWithVAT.Size = New System.Drawing.Size(121, 13)
        Me.laCatalogPriceWithVAT.TabIndex = 11
        Me.laCatalogPriceWithVAT.Text = "Katalogo kaina, su PVM"
        '
        'laClearFilterCriteria
        '
        Me.laClearFilterCriteria.AutoSize = True
        Me.laClearFilterCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClearFilterCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laClearFilterCriteria.Location = New System.Drawing.Point(1166, 123)
        Me.laClearFilterCriteria.Name = "laClearFilterCriteria"
        Me.laClearFilterCriteria.Size = New System.Drawing.Size(102, 13)
        Me.laClearFilterCriteria.TabIndex = 17
        Me.laClearFilterCriteria.Text = "Išvalyti filtro kriterijus"
        Me.laClearFilterCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmProductionProfitabilityReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1289, 667)
        Me.Name = "frmProductionProfitabilityReport"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 8, 8)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.[Show]
        Me.Text = "Gamybos pelningumo ataskaita"
        Me.SplitContainerHorizontal.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel1.PerformLayout()
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        Me.gbProducts.ResumeLayout(False)
        Me.paProductsFilter.ResumeLayout(False)
        Me.paProductsFilter.PerformLayout()
        Me.gbPeriod.ResumeLayout(False)
        Me.paPeriodFilter.ResumeLayout(False)
        Me.paPeriodFilter.PerformLayout()
        Me.gbCatalogGroups.ResumeLayout(False)
        Me.paCatalogGroupsFilter.ResumeLayout(False)
        Me.paCatalogGroupsFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbProducts As System.Windows.Forms.GroupBox
    Friend WithEvents paProductsFilter As System.Windows.Forms.Panel
    Friend WithEvents cbFullExact As System.Windows.Forms.CheckBox
    Friend WithEvents rbFilterByFragment As System.Windows.Forms.RadioButton
    Friend WithEvents rbFilterFromBegin As System.Windows.Forms.RadioButton
    Friend WithEvents tbProductCode As System.Windows.Forms.TextBox
    Friend WithEvents laProductCode As System.Windows.Forms.Label
    Friend WithEvents tbProductName As System.Windows.Forms.TextBox
    Friend WithEvents laProductName As System.Windows.Forms.Label
    Friend WithEvents gbPeriod As System.Windows.Forms.GroupBox
    Friend WithEvents paPeriodFilter As System.Windows.Forms.Panel
    Friend WithEvents laDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laDateFrom As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents gbCatalogGroups As System.Windows.Forms.GroupBox
    Friend WithEvents paCatalogGroupsFilter As System.Windows.Forms.Panel
    Friend WithEvents rbDocumentDate As System.Windows.Forms.RadioButton
    Friend WithEvents rbPostingDate As System.Windows.Forms.RadioButton
    Friend WithEvents laCatalogGroupNames As System.Windows.Forms.Label
    Friend WithEvents cbAdressee As System.Windows.Forms.ComboBox
    Friend WithEvents laAdressee As System.Windows.Forms.Label
    Friend WithEvents cbWarehouse As System.Windows.Forms.ComboBox
    Friend WithEvents laWarehouse As System.Windows.Forms.Label
    Friend WithEvents cbCatalogPriceWithVAT As System.Windows.Forms.ComboBox
    Friend WithEvents laCatalogPriceWithVAT As System.Windows.Forms.Label
    Friend WithEvents laClearFilterCriteria As System.Windows.Forms.Label
    Friend WithEvents cklbCatalogGroupNames As System.Windows.Forms.CheckedListBox
    Friend WithEvents cbAllNone As System.Windows.Forms.CheckBox
End Class
