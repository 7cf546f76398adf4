<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntrastatDispatches
    Inherits frmPanelTreeDGV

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
        Me.gbPeriod = New System.Windows.Forms.GroupBox()
        Me.paPeriodFilter = New System.Windows.Forms.Panel()
        Me.rbDocumentDate = New System.Windows.Forms.RadioButton()
        Me.rbOperationDate = New System.Windows.Forms.RadioButton()
        Me.laDateTo = New System.Windows.Forms.Label()
        Me.dtpDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.laDateFrom = New System.Windows.Forms.Label()
        Me.gbCatalogTypes = New System.Windows.Forms.GroupBox()
        Me.paCatalogGroupsTypesFilter = New System.Windows.Forms.Panel()
        Me.cbAllNoneTypes = New System.Windows.Forms.CheckBox()
        Me.cklbCatalogTypes = New System.Windows.Forms.CheckedListBox()
        Me.laCatalogTypes = New System.Windows.Forms.Label()
        Me.cmbWarehouse = New System.Windows.Forms.ComboBox()
        Me.laWarehouse = New System.Windows.Forms.Label()
        Me.laCompanyCode = New System.Windows.Forms.Label()
        Me.tbCompanyCode = New System.Windows.Forms.TextBox()
        Me.gbDocuments = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbSuppliersReturnsDocuments = New System.Windows.Forms.CheckBox()
        Me.cbSellDocuments = New System.Windows.Forms.CheckBox()
        Me.laClearFilterCriteria = New System.Windows.Forms.Label()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.gbCountries = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cbAllNoneCountries = New System.Windows.Forms.CheckBox()
        Me.cklbCountries = New System.Windows.Forms.CheckedListBox()
        Me.laCountries = New System.Windows.Forms.Label()
        Me.laContractor = New System.Windows.Forms.Label()
        Me.cmbContractor = New System.Windows.Forms.ComboBox()
        Me.laDocNo = New System.Windows.Forms.Label()
        Me.tbDocNo = New System.Windows.Forms.TextBox()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel1.SuspendLayout()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        CType(Me.SplitContainerVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerVertical.SuspendLayout()
        Me.gbPeriod.SuspendLayout()
        Me.paPeriodFilter.SuspendLayout()
        Me.gbCatalogTypes.SuspendLayout()
        Me.paCatalogGroupsTypesFilter.SuspendLayout()
        Me.gbDocuments.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbCountries.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontal
        '
        '
        'SplitContainerHorizontal.Panel1
        '
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.tbDocNo)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laDocNo)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbContractor)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laContractor)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbCountries)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laClearFilterCriteria)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbDocuments)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.tbCompanyCode)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laCompanyCode)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbWarehouse)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laWarehouse)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbCatalogTypes)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbPeriod)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(1218, 584)
        Me.SplitContainerHorizontal.SplitterDistance = 180
        '
        'SplitContainerVertical
        '
        Me.SplitContainerVertical.Size = New System.Drawing.Size(1218, 398)
        Me.SplitContainerVertical.SplitterDistance = 281
        Me.SplitContainerVertical.SplitterWidth = 8
        '
        'gbPeriod
        '
        Me.gbPeriod.Controls.Add(Me.paPeriodFilter)
        Me.gbPeriod.Location = New System.Drawing.Point(12, 12)
        Me.gbPeriod.Name = "gbPeriod"
        Me.gbPeriod.Size = New System.Drawing.Size(330, 133)
        Me.gbPeriod.TabIndex = 4
        Me.gbPeriod.TabStop = False
        Me.gbPeriod.Text = "Laikotarpis"
        '
        'paPeriodFilter
        '
        Me.paPeriodFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodFilter.Controls.Add(Me.rbDocumentDate)
        Me.paPeriodFilter.Controls.Add(Me.rbOperationDate)
        Me.paPeriodFilter.Controls.Add(Me.laDateTo)
        Me.paPeriodFilter.Controls.Add(Me.dtpDateTo)
        Me.paPeriodFilter.Controls.Add(Me.dtpDateFrom)
        Me.paPeriodFilter.Controls.Add(Me.laDateFrom)
        Me.paPeriodFilter.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodFilter.Name = "paPeriodFilter"
        Me.paPeriodFilter.Size = New System.Drawing.Size(317, 109)
        Me.paPeriodFilter.TabIndex = 0
        '
        'rbDocumentDate
        '
        Me.rbDocumentDate.AutoSize = True
        Me.rbDocumentDate.Location = New System.Drawing.Point(175, 87)
        Me.rbDocumentDate.Name = "rbDocumentDate"
        Me.rbDocumentDate.Size = New System.Drawing.Size(104, 17)
        Me.rbDocumentDate.TabIndex = 13
        Me.rbDocumentDate.TabStop = True
        Me.rbDocumentDate.Text = "Dokumento data"
        Me.rbDocumentDate.UseVisualStyleBackColor = True
        Me.rbDocumentDate.Visible = False
        '
        'rbOperationDate
        '
        Me.rbOperationDate.AutoSize = True
        Me.rbOperationDate.Location = New System.Drawing.Point(15, 87)
        Me.rbOperationDate.Name = "rbOperationDate"
        Me.rbOperationDate.Size = New System.Drawing.Size(99, 17)
        Me.rbOperationDate.TabIndex = 12
        Me.rbOperationDate.TabStop = True
        Me.rbOperationDate.Text = "Operacijos data"
        Me.rbOperationDate.UseVisualStyleBackColor = True
        Me.rbOperationDate.Visible = False
        '
        'laDateTo
        '
        Me.laDateTo.AutoSize = True
        Me.laDateTo.Location = New System.Drawing.Point(175, 44)
        Me.laDateTo.Name = "laDateTo"
        Me.laDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laDateTo.TabIndex = 9
        Me.laDateTo.Text = "iki"
        '
        'dtpDateTo
        '
        Me.dtpDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateTo.Location = New System.Drawing.Point(202, 41)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateTo.TabIndex = 6
        '
        'dtpDateFrom
        '
        Me.dtpDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateFrom.Location = New System.Drawing.Point(72, 41)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateFrom.TabIndex = 3
        '
        'laDateFrom
        '
        Me.laDateFrom.AutoSize = True
        Me.laDateFrom.Location = New System.Drawing.Point(15, 43)
        Me.laDateFrom.Name = "laDateFrom"
        Me.laDateFrom.Size = New System.Drawing.Size(51, 13)
        Me.laDateFrom.TabIndex = 0
        Me.laDateFrom.Text = "Data nuo"
        '
        'gbCatalogTypes
        '
        Me.gbCatalogTypes.Controls.Add(Me.paCatalogGroupsTypesFilter)
        Me.gbCatalogTypes.Location = New System.Drawing.Point(348, 12)
        Me.gbCatalogTypes.Name = "gbCatalogTypes"
        Me.gbCatalogTypes.Size = New System.Drawing.Size(280, 133)
        Me.gbCatalogTypes.TabIndex = 7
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
        Me.paCatalogGroupsTypesFilter.Size = New System.Drawing.Size(268, 109)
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
        'cmbWarehouse
        '
        Me.cmbWarehouse.FormattingEnabled = True
        Me.cmbWarehouse.Location = New System.Drawing.Point(88, 151)
        Me.cmbWarehouse.Name = "cmbWarehouse"
        Me.cmbWarehouse.Size = New System.Drawing.Size(247, 21)
        Me.cmbWarehouse.TabIndex = 16
        Me.cmbWarehouse.Tag = "laWarehouse"
        '
        'laWarehouse
        '
        Me.laWarehouse.AutoSize = True
        Me.laWarehouse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laWarehouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laWarehouse.Location = New System.Drawing.Point(15, 154)
        Me.laWarehouse.Name = "laWarehouse"
        Me.laWarehouse.Size = New System.Drawing.Size(47, 13)
        Me.laWarehouse.TabIndex = 15
        Me.laWarehouse.Text = "Sandėlis"
        '
        'laCompanyCode
        '
        Me.laCompanyCode.AutoSize = True
        Me.laCompanyCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.laCompanyCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laCompanyCode.Location = New System.Drawing.Point(359, 154)
        Me.laCompanyCode.Name = "laCompanyCode"
        Me.laCompanyCode.Size = New System.Drawing.Size(73, 13)
        Me.laCompanyCode.TabIndex = 17
        Me.laCompanyCode.Text = "Įmonės kodas"
        '
        'tbCompanyCode
        '
        Me.tbCompanyCode.Location = New System.Drawing.Point(466, 151)
        Me.tbCompanyCode.Name = "tbCompanyCode"
        Me.tbCompanyCode.Size = New System.Drawing.Size(156, 20)
        Me.tbCompanyCode.TabIndex = 18
        Me.tbCompanyCode.Tag = ""
        '
        'gbDocuments
        '
        Me.gbDocuments.Controls.Add(Me.Panel1)
        Me.gbDocuments.Location = New System.Drawing.Point(919, 12)
        Me.gbDocuments.Name = "gbDocuments"
        Me.gbDocuments.Size = New System.Drawing.Size(175, 133)
        Me.gbDocuments.TabIndex = 19
        Me.gbDocuments.TabStop = False
        Me.gbDocuments.Text = "Dokumentai"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cbSuppliersReturnsDocuments)
        Me.Panel1.Controls.Add(Me.cbSellDocuments)
        Me.Panel1.Location = New System.Drawing.Point(6, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(163, 109)
        Me.Panel1.TabIndex = 0
        '
        'cbSuppliersReturnsDocuments
        '
        Me.cbSuppliersReturnsDocuments.AutoSize = True
        Me.cbSuppliersReturnsDocuments.Location = New System.Drawing.Point(10, 62)
        Me.cbSuppliersReturnsDocuments.Name = "cbSuppliersReturnsDocuments"
        Me.cbSuppliersReturnsDocuments.Size = New System.Drawing.Size(117, 17)
        Me.cbSuppliersReturnsDocuments.TabIndex = 4
        Me.cbSuppliersReturnsDocuments.Text = "grąžinimų tiekėjams"
        Me.cbSuppliersReturnsDocuments.UseVisualStyleBackColor = True
        '
        'cbSellDocuments
        '
        Me.cbSellDocuments.AutoSize = True
        Me.cbSellDocuments.Location = New System.Drawing.Point(10, 20)
        Me.cbSellDocuments.Name = "cbSellDocuments"
        Me.cbSellDocuments.Size = New System.Drawing.Size(75, 17)
        Me.cbSellDocuments.TabIndex = 3
        Me.cbSellDocuments.Text = "pardavimo"
        Me.cbSellDocuments.UseVisualStyleBackColor = True
        '
        'laClearFilterCriteria
        '
        Me.laClearFilterCriteria.AutoSize = True
        Me.laClearFilterCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClearFilterCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laClearFilterCriteria.Location = New System.Drawing.Point(1100, 127)
        Me.laClearFilterCriteria.Name = "laClearFilterCriteria"
        Me.laClearFilterCriteria.Size = New System.Drawing.Size(102, 13)
        Me.laClearFilterCriteria.TabIndex = 21
        Me.laClearFilterCriteria.Text = "Išvalyti filtro kriterijus"
        Me.laClearFilterCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(1103, 31)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(103, 23)
        Me.btnPreview.TabIndex = 20
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'gbCountries
        '
        Me.gbCountries.Controls.Add(Me.Panel2)
        Me.gbCountries.Location = New System.Drawing.Point(633, 12)
        Me.gbCountries.Name = "gbCountries"
        Me.gbCountries.Size = New System.Drawing.Size(280, 133)
        Me.gbCountries.TabIndex = 28
        Me.gbCountries.TabStop = False
        Me.gbCountries.Text = "Pasaulio šalys"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.cbAllNoneCountries)
        Me.Panel2.Controls.Add(Me.cklbCountries)
        Me.Panel2.Controls.Add(Me.laCountries)
        Me.Panel2.Location = New System.Drawing.Point(6, 19)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(268, 109)
        Me.Panel2.TabIndex = 0
        '
        'cbAllNoneCountries
        '
        Me.cbAllNoneCountries.AutoSize = True
        Me.cbAllNoneCountries.Location = New System.Drawing.Point(57, 6)
        Me.cbAllNoneCountries.Name = "cbAllNoneCountries"
        Me.cbAllNoneCountries.Size = New System.Drawing.Size(15, 14)
        Me.cbAllNoneCountries.TabIndex = 3
        Me.cbAllNoneCountries.UseVisualStyleBackColor = True
        '
        'cklbCountries
        '
        Me.cklbCountries.CheckOnClick = True
        Me.cklbCountries.FormattingEnabled = True
        Me.cklbCountries.Location = New System.Drawing.Point(78, 3)
        Me.cklbCountries.Name = "cklbCountries"
        Me.cklbCountries.Size = New System.Drawing.Size(185, 94)
        Me.cklbCountries.TabIndex = 2
        Me.cklbCountries.Tag = "laCountries"
        '
        'laCountries
        '
        Me.laCountries.AutoSize = True
        Me.laCountries.Location = New System.Drawing.Point(4, 5)
        Me.laCountries.Name = "laCountries"
        Me.laCountries.Size = New System.Drawing.Size(32, 13)
        Me.laCountries.TabIndex = 1
        Me.laCountries.Text = "Šalys"
        '
        'laContractor
        '
        Me.laContractor.AutoSize = True
        Me.laContractor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laContractor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laContractor.Location = New System.Drawing.Point(636, 154)
        Me.laContractor.Name = "laContractor"
        Me.laContractor.Size = New System.Drawing.Size(70, 13)
        Me.laContractor.TabIndex = 29
        Me.laContractor.Text = "Kontrahentas"
        '
        'cmbContractor
        '
        Me.cmbContractor.DropDownWidth = 488
        Me.cmbContractor.FormattingEnabled = True
        Me.cmbContractor.Location = New System.Drawing.Point(718, 151)
        Me.cmbContractor.Name = "cmbContractor"
        Me.cmbContractor.Size = New System.Drawing.Size(245, 21)
        Me.cmbContractor.TabIndex = 30
        Me.cmbContractor.Tag = "laContractor"
        '
        'laDocNo
        '
        Me.laDocNo.AutoSize = True
        Me.laDocNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laDocNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laDocNo.Location = New System.Drawing.Point(980, 154)
        Me.laDocNo.Name = "laDocNo"
        Me.laDocNo.Size = New System.Drawing.Size(47, 13)
        Me.laDocNo.TabIndex = 31
        Me.laDocNo.Text = "Dok. Nr."
        '
        'tbDocNo
        '
        Me.tbDocNo.Location = New System.Drawing.Point(1033, 151)
        Me.tbDocNo.Name = "tbDocNo"
        Me.tbDocNo.Size = New System.Drawing.Size(173, 20)
        Me.tbDocNo.TabIndex = 32
        Me.tbDocNo.Tag = "laDocNo"
        '
        'frmIntrastatDispatches
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1218, 584)
        Me.Name = "frmIntrastatDispatches"
        Me.Text = ""
        Me.SplitContainerHorizontal.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel1.PerformLayout()
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        CType(Me.SplitContainerVertical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerVertical.ResumeLayout(False)
        Me.gbPeriod.ResumeLayout(False)
        Me.paPeriodFilter.ResumeLayout(False)
        Me.paPeriodFilter.PerformLayout()
        Me.gbCatalogTypes.ResumeLayout(False)
        Me.paCatalogGroupsTypesFilter.ResumeLayout(False)
        Me.paCatalogGroupsTypesFilter.PerformLayout()
        Me.gbDocuments.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gbCountries.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbPeriod As System.Windows.Forms.GroupBox
    Friend WithEvents paPeriodFilter As System.Windows.Forms.Panel
    Friend WithEvents laDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laDateFrom As System.Windows.Forms.Label
    Friend WithEvents gbCatalogTypes As System.Windows.Forms.GroupBox
    Friend WithEvents paCatalogGroupsTypesFilter As System.Windows.Forms.Panel
    Friend WithEvents cbAllNoneTypes As System.Windows.Forms.CheckBox
    Friend WithEvents cklbCatalogTypes As System.Windows.Forms.CheckedListBox
    Friend WithEvents laCatalogTypes As System.Windows.Forms.Label
    Friend WithEvents cmbWarehouse As System.Windows.Forms.ComboBox
    Friend WithEvents laWarehouse As System.Windows.Forms.Label
    Friend WithEvents laCompanyCode As System.Windows.Forms.Label
    Friend WithEvents tbCompanyCode As System.Windows.Forms.TextBox
    Friend WithEvents rbDocumentDate As System.Windows.Forms.RadioButton
    Friend WithEvents rbOperationDate As System.Windows.Forms.RadioButton
    Friend WithEvents gbDocuments As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbSuppliersReturnsDocuments As System.Windows.Forms.CheckBox
    Friend WithEvents cbSellDocuments As System.Windows.Forms.CheckBox
    Friend WithEvents laClearFilterCriteria As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents gbCountries As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbAllNoneCountries As System.Windows.Forms.CheckBox
    Friend WithEvents cklbCountries As System.Windows.Forms.CheckedListBox
    Friend WithEvents laCountries As System.Windows.Forms.Label
    Friend WithEvents cmbContractor As System.Windows.Forms.ComboBox
    Friend WithEvents laContractor As System.Windows.Forms.Label
    Friend WithEvents tbDocNo As System.Windows.Forms.TextBox
    Friend WithEvents laDocNo As System.Windows.Forms.Label

End Class
