<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPackagesReport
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
        Me.gbPeriod = New System.Windows.Forms.GroupBox()
        Me.paPeriodsFilter = New System.Windows.Forms.Panel()
        Me.laDateTo = New System.Windows.Forms.Label()
        Me.dtpDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.laDateFrom = New System.Windows.Forms.Label()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.UcDGVMaster = New RenraRel.ucDGV()
        Me.UcDGVDetails = New RenraRel.ucDGV()
        Me.gbOthersOptions = New System.Windows.Forms.GroupBox()
        Me.paOthersOptions = New System.Windows.Forms.Panel()
        Me.cbShowZeroWeight = New System.Windows.Forms.CheckBox()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalInner.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalInner.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalInner.SuspendLayout()
        Me.gbPeriod.SuspendLayout()
        Me.paPeriodsFilter.SuspendLayout()
        Me.gbOthersOptions.SuspendLayout()
        Me.paOthersOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbOthersOptions)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbPeriod)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(824, 736)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 101
        '
        'SplitContainerHorizontalInner
        '
        Me.SplitContainerHorizontalInner.Panel1.Controls.Add(Me.UcDGVMaster)
        Me.SplitContainerHorizontalInner.Panel2.Controls.Add(Me.UcDGVDetails)
        Me.SplitContainerHorizontalInner.Size = New System.Drawing.Size(824, 629)
        Me.SplitContainerHorizontalInner.SplitterDistance = 586
        '
        'gbPeriod
        '
        Me.gbPeriod.Controls.Add(Me.paPeriodsFilter)
        Me.gbPeriod.Location = New System.Drawing.Point(21, 12)
        Me.gbPeriod.Name = "gbPeriod"
        Me.gbPeriod.Size = New System.Drawing.Size(331, 81)
        Me.gbPeriod.TabIndex = 57
        Me.gbPeriod.TabStop = False
        Me.gbPeriod.Text = "Laikotarpis"
        '
        'paPeriodsFilter
        '
        Me.paPeriodsFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodsFilter.Controls.Add(Me.laDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpDateTo)
        Me.paPeriodsFilter.Controls.Add(Me.dtpDateFrom)
        Me.paPeriodsFilter.Controls.Add(Me.laDateFrom)
        Me.paPeriodsFilter.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodsFilter.Name = "paPeriodsFilter"
        Me.paPeriodsFilter.Size = New System.Drawing.Size(319, 56)
        Me.paPeriodsFilter.TabIndex = 0
        '
        'laDateTo
        '
        Me.laDateTo.AutoSize = True
        Me.laDateTo.Location = New System.Drawing.Point(182, 21)
        Me.laDateTo.Name = "laDateTo"
        Me.laDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laDateTo.TabIndex = 9
        Me.laDateTo.Text = "iki"
        '
        'dtpDateTo
        '
        Me.dtpDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateTo.Location = New System.Drawing.Point(210, 18)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateTo.TabIndex = 6
        '
        'dtpDateFrom
        '
        Me.dtpDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateFrom.Location = New System.Drawing.Point(79, 18)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateFrom.TabIndex = 3
        '
        'laDateFrom
        '
        Me.laDateFrom.AutoSize = True
        Me.laDateFrom.Location = New System.Drawing.Point(12, 21)
        Me.laDateFrom.Name = "laDateFrom"
        Me.laDateFrom.Size = New System.Drawing.Size(51, 13)
        Me.laDateFrom.TabIndex = 0
        Me.laDateFrom.Text = "Data nuo"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(676, 31)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(128, 23)
        Me.btnPreview.TabIndex = 63
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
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
        Me.UcDGVMaster.Size = New System.Drawing.Size(824, 586)
        Me.UcDGVMaster.SplitterPanel = Nothing
        Me.UcDGVMaster.StoredProcedureDsId = Nothing
        Me.UcDGVMaster.StoredProcedureName = Nothing
        Me.UcDGVMaster.TabIndex = 1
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
        Me.UcDGVDetails.Size = New System.Drawing.Size(824, 39)
        Me.UcDGVDetails.SplitterPanel = Nothing
        Me.UcDGVDetails.StoredProcedureDsId = Nothing
        Me.UcDGVDetails.StoredProcedureName = Nothing
        Me.UcDGVDetails.TabIndex = 2
        '
        'gbOthersOptions
        '
        Me.gbOthersOptions.Controls.Add(Me.paOthersOptions)
        Me.gbOthersOptions.Location = New System.Drawing.Point(358, 12)
        Me.gbOthersOptions.Name = "gbOthersOptions"
        Me.gbOthersOptions.Size = New System.Drawing.Size(259, 81)
        Me.gbOthersOptions.TabIndex = 64
        Me.gbOthersOptions.TabStop = False
        Me.gbOthersOptions.Text = "Kiti pasirinkimai"
        '
        'paOthersOptions
        '
        Me.paOthersOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paOthersOptions.Controls.Add(Me.cbShowZeroWeight)
        Me.paOthersOptions.Location = New System.Drawing.Point(6, 19)
        Me.paOthersOptions.Name = "paOthersOptions"
        Me.paOthersOptions.Size = New System.Drawing.Size(244, 56)
        Me.paOthersOptions.TabIndex = 0
        '
        'cbShowZeroWeight
        '
        Me.cbShowZeroWeight.AutoSize = True
        Me.cbShowZeroWeight.Location = New System.Drawing.Point(15, 20)
        Me.cbShowZeroWeight.Name = "cbShowZeroWeight"
        Me.cbShowZeroWeight.Size = New System.Drawing.Size(181, 17)
        Me.cbShowZeroWeight.TabIndex = 9
        Me.cbShowZeroWeight.Text = "Rodyti eilutes su nuliniais svoriais"
        Me.cbShowZeroWeight.UseVisualStyleBackColor = True
        '
        'frmPackagesReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(824, 736)
        Me.Name = "frmPackagesReport"
        Me.Text = "frmPackagesReport"
        Me.SplitContainerHorizontalOuter.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        Me.SplitContainerHorizontalInner.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalInner.Panel1.PerformLayout()
        Me.SplitContainerHorizontalInner.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontalInner.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalInner.ResumeLayout(False)
        Me.gbPeriod.ResumeLayout(False)
        Me.paPeriodsFilter.ResumeLayout(False)
        Me.paPeriodsFilter.PerformLayout()
        Me.gbOthersOptions.ResumeLayout(False)
        Me.paOthersOptions.ResumeLayout(False)
        Me.paOthersOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbPeriod As System.Windows.Forms.GroupBox
    Friend WithEvents paPeriodsFilter As System.Windows.Forms.Panel
    Friend WithEvents laDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laDateFrom As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents UcDGVMaster As RenraRel.ucDGV
    Friend WithEvents UcDGVDetails As RenraRel.ucDGV
    Friend WithEvents gbOthersOptions As System.Windows.Forms.GroupBox
    Friend WithEvents paOthersOptions As System.Windows.Forms.Panel
    Friend WithEvents cbShowZeroWeight As System.Windows.Forms.CheckBox
End Class
