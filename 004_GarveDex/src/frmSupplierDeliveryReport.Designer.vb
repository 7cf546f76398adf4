<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupplierDeliveryReport
    Inherits ValsaTix.frmPanelDGVBase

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
        Me.cmbSupplier = New System.Windows.Forms.ComboBox()
        Me.laSupplier = New System.Windows.Forms.Label()
        Me.laClearFilterCriteria = New System.Windows.Forms.Label()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.ucdgvList = New RenraRel.ucDGV()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        Me.gbPeriods.SuspendLayout()
        Me.paPeriodsFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        '
        'SplitContainerHorizontalOuter.Panel1
        '
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laClearFilterCriteria)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbSupplier)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laSupplier)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbPeriods)
        '
        'SplitContainerHorizontalOuter.Panel2
        '
        Me.SplitContainerHorizontalOuter.Panel2.Controls.Add(Me.ucdgvList)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(861, 518)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 161
        '
        'gbPeriods
        '
        Me.gbPeriods.Controls.Add(Me.paPeriodsFilter)
        Me.gbPeriods.Location = New System.Drawing.Point(39, 20)
        Me.gbPeriods.Name = "gbPeriods"
        Me.gbPeriods.Size = New System.Drawing.Size(374, 133)
        Me.gbPeriods.TabIndex = 57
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
        'cmbSupplier
        '
        Me.cmbSupplier.FormattingEnabled = True
        Me.cmbSupplier.Location = New System.Drawing.Point(422, 52)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(237, 21)
        Me.cmbSupplier.TabIndex = 60
        Me.cmbSupplier.Tag = "laSupplier"
        '
        'laSupplier
        '
        Me.laSupplier.AutoSize = True
        Me.laSupplier.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laSupplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laSupplier.Location = New System.Drawing.Point(419, 33)
        Me.laSupplier.Name = "laSupplier"
        Me.laSupplier.Size = New System.Drawing.Size(47, 13)
        Me.laSupplier.TabIndex = 59
        Me.laSupplier.Text = "Tiekėjas"
        '
        'laClearFilterCriteria
        '
        Me.laClearFilterCriteria.AutoSize = True
        Me.laClearFilterCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClearFilterCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laClearFilterCriteria.Location = New System.Drawing.Point(420, 134)
        Me.laClearFilterCriteria.Name = "laClearFilterCriteria"
        Me.laClearFilterCriteria.Size = New System.Drawing.Size(102, 13)
        Me.laClearFilterCriteria.TabIndex = 65
        Me.laClearFilterCriteria.Text = "Išvalyti filtro kriterijus"
        Me.laClearFilterCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(690, 51)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(126, 23)
        Me.btnPreview.TabIndex = 66
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'ucdgvList
        '
        Me.ucdgvList.AllowPopupShowHideColumns = True
        Me.ucdgvList.AutoSize = True
        Me.ucdgvList.DataGridViewIsSortable = True
        Me.ucdgvList.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ucdgvList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucdgvList.DynamicVisibleColumnsRegKey = Nothing
        Me.ucdgvList.Location = New System.Drawing.Point(0, 0)
        Me.ucdgvList.Name = "ucdgvList"
        Me.ucdgvList.ReportSubtitle = Nothing
        Me.ucdgvList.ReportSubtitle1 = Nothing
        Me.ucdgvList.ReportSubtitle2 = Nothing
        Me.ucdgvList.ReportTitle = Nothing
        Me.ucdgvList.ResourceManager = Nothing
        Me.ucdgvList.ShowDataGridViewFilter = False
        Me.ucdgvList.Size = New System.Drawing.Size(861, 351)
        Me.ucdgvList.SplitterPanel = Nothing
        Me.ucdgvList.StoredProcedureDsId = Nothing
        Me.ucdgvList.StoredProcedureName = Nothing
        Me.ucdgvList.TabIndex = 2
        '
        'frmSupplierDeliveryReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(861, 518)
        Me.Name = "frmSupplierDeliveryReport"
        Me.Text = ""
        Me.SplitContainerHorizontalOuter.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel1.PerformLayout()
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        Me.gbPeriods.ResumeLayout(False)
        Me.paPeriodsFilter.ResumeLayout(False)
        Me.paPeriodsFilter.PerformLayout()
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
    Friend WithEvents cmbSupplier As System.Windows.Forms.ComboBox
    Friend WithEvents laSupplier As System.Windows.Forms.Label
    Friend WithEvents laClearFilterCriteria As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Protected WithEvents ucdgvList As RenraRel.ucDGV
End Class
