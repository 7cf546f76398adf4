<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeetingPlanReport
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
        Me.gbPeriodAndTown = New System.Windows.Forms.GroupBox()
        Me.paPeriodAndTown = New System.Windows.Forms.Panel()
        Me.laDateTo = New System.Windows.Forms.Label()
        Me.dtpDateTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.laDateFrom = New System.Windows.Forms.Label()
        Me.gbEmployeeAndWork = New System.Windows.Forms.GroupBox()
        Me.laWork = New System.Windows.Forms.Label()
        Me.cmbWork = New System.Windows.Forms.ComboBox()
        Me.cmbEmployee = New System.Windows.Forms.ComboBox()
        Me.laEmployee = New System.Windows.Forms.Label()
        Me.paEmployeeAndWork = New System.Windows.Forms.Panel()
        Me.gbClientAndRelevance = New System.Windows.Forms.GroupBox()
        Me.laRelevance = New System.Windows.Forms.Label()
        Me.cmbRelevance = New System.Windows.Forms.ComboBox()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.laClient = New System.Windows.Forms.Label()
        Me.paCustomerAndRelevance = New System.Windows.Forms.Panel()
        Me.laTown = New System.Windows.Forms.Label()
        Me.cmbTown = New System.Windows.Forms.ComboBox()
        Me.gbRegions = New System.Windows.Forms.GroupBox()
        Me.boxSelectedRegions = New Oli.Controls.DragDropListBox()
        Me.boxNotSelectedRegions = New Oli.Controls.DragDropListBox()
        Me.laSelectedRegions = New System.Windows.Forms.Label()
        Me.laNotSelectedRegions = New System.Windows.Forms.Label()
        Me.paRegions = New System.Windows.Forms.Panel()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.laClearFilterCriteria = New System.Windows.Forms.Label()
        Me.ucdgvList = New RenraRel.ucDGV()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        Me.gbPeriodAndTown.SuspendLayout()
        Me.paPeriodAndTown.SuspendLayout()
        Me.gbEmployeeAndWork.SuspendLayout()
        Me.gbClientAndRelevance.SuspendLayout()
        Me.gbRegions.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        '
        'SplitContainerHorizontalOuter.Panel1
        '
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laClearFilterCriteria)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbRegions)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbTown)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laTown)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbClientAndRelevance)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbEmployeeAndWork)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbPeriodAndTown)
        '
        'SplitContainerHorizontalOuter.Panel2
        '
        Me.SplitContainerHorizontalOuter.Panel2.Controls.Add(Me.ucdgvList)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(1192, 483)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 187
        '
        'gbPeriodAndTown
        '
        Me.gbPeriodAndTown.Controls.Add(Me.paPeriodAndTown)
        Me.gbPeriodAndTown.Location = New System.Drawing.Point(12, 12)
        Me.gbPeriodAndTown.Name = "gbPeriodAndTown"
        Me.gbPeriodAndTown.Size = New System.Drawing.Size(237, 167)
        Me.gbPeriodAndTown.TabIndex = 26
        Me.gbPeriodAndTown.TabStop = False
        Me.gbPeriodAndTown.Text = "Laikotarpis ir miestas"
        '
        'paPeriodAndTown
        '
        Me.paPeriodAndTown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodAndTown.Controls.Add(Me.laDateTo)
        Me.paPeriodAndTown.Controls.Add(Me.dtpDateTo)
        Me.paPeriodAndTown.Controls.Add(Me.dtpDateFrom)
        Me.paPeriodAndTown.Controls.Add(Me.laDateFrom)
        Me.paPeriodAndTown.Location = New System.Drawing.Point(7, 19)
        Me.paPeriodAndTown.Name = "paPeriodAndTown"
        Me.paPeriodAndTown.Size = New System.Drawing.Size(225, 142)
        Me.paPeriodAndTown.TabIndex = 0
        '
        'laDateTo
        '
        Me.laDateTo.AutoSize = True
        Me.laDateTo.Location = New System.Drawing.Point(66, 52)
        Me.laDateTo.Name = "laDateTo"
        Me.laDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laDateTo.TabIndex = 9
        Me.laDateTo.Text = "iki"
        '
        'dtpDateTo
        '
        Me.dtpDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateTo.Location = New System.Drawing.Point(89, 50)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateTo.TabIndex = 6
        '
        'dtpDateFrom
        '
        Me.dtpDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateFrom.Location = New System.Drawing.Point(89, 22)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateFrom.TabIndex = 3
        '
        'laDateFrom
        '
        Me.laDateFrom.AutoSize = True
        Me.laDateFrom.Location = New System.Drawing.Point(32, 24)
        Me.laDateFrom.Name = "laDateFrom"
        Me.laDateFrom.Size = New System.Drawing.Size(51, 13)
        Me.laDateFrom.TabIndex = 0
        Me.laDateFrom.Text = "Data nuo"
        '
        'gbEmployeeAndWork
        '
        Me.gbEmployeeAndWork.Controls.Add(Me.laWork)
        Me.gbEmployeeAndWork.Controls.Add(Me.cmbWork)
        Me.gbEmployeeAndWork.Controls.Add(Me.cmbEmployee)
        Me.gbEmployeeAndWork.Controls.Add(Me.laEmployee)
        Me.gbEmployeeAndWork.Controls.Add(Me.paEmployeeAndWork)
        Me.gbEmployeeAndWork.Location = New System.Drawing.Point(257, 12)
        Me.gbEmployeeAndWork.Name = "gbEmployeeAndWork"
        Me.gbEmployeeAndWork.Size = New System.Drawing.Size(237, 167)
        Me.gbEmployeeAndWork.TabIndex = 27
        Me.gbEmployeeAndWork.TabStop = False
        Me.gbEmployeeAndWork.Text = "Darbuotojas ir darbas"
        '
        'laWork
        '
        Me.laWork.AutoSize = True
        Me.laWork.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laWork.Location = New System.Drawing.Point(13, 110)
        Me.laWork.Name = "laWork"
        Me.laWork.Size = New System.Drawing.Size(41, 13)
        Me.laWork.TabIndex = 37
        Me.laWork.Text = "Darbas"
        '
        'cmbWork
        '
        Me.cmbWork.DropDownWidth = 210
        Me.cmbWork.FormattingEnabled = True
        Me.cmbWork.Location = New System.Drawing.Point(15, 128)
        Me.cmbWork.Name = "cmbWork"
        Me.cmbWork.Size = New System.Drawing.Size(210, 21)
        Me.cmbWork.TabIndex = 36
        Me.cmbWork.Tag = "laWork"
        '
        'cmbEmployee
        '
        Me.cmbEmployee.DropDownWidth = 210
        Me.cmbEmployee.FormattingEnabled = True
        Me.cmbEmployee.Location = New System.Drawing.Point(15, 44)
        Me.cmbEmployee.Name = "cmbEmployee"
        Me.cmbEmployee.Size = New System.Drawing.Size(210, 21)
        Me.cmbEmployee.TabIndex = 35
        Me.cmbEmployee.Tag = "laEmployee"
        '
        'laEmployee
        '
        Me.laEmployee.AutoSize = True
        Me.laEmployee.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laEmployee.Location = New System.Drawing.Point(13, 26)
        Me.laEmployee.Name = "laEmployee"
        Me.laEmployee.Size = New System.Drawing.Size(64, 13)
        Me.laEmployee.TabIndex = 1
        Me.laEmployee.Text = "Darbuotojas"
        '
        'paEmployeeAndWork
        '
        Me.paEmployeeAndWork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paEmployeeAndWork.Location = New System.Drawing.Point(7, 19)
        Me.paEmployeeAndWork.Name = "paEmployeeAndWork"
        Me.paEmployeeAndWork.Size = New System.Drawing.Size(225, 142)
        Me.paEmployeeAndWork.TabIndex = 38
        '
        'gbClientAndRelevance
        '
        Me.gbClientAndRelevance.Controls.Add(Me.laRelevance)
        Me.gbClientAndRelevance.Controls.Add(Me.cmbRelevance)
        Me.gbClientAndRelevance.Controls.Add(Me.cmbCustomer)
        Me.gbClientAndRelevance.Controls.Add(Me.laClient)
        Me.gbClientAndRelevance.Controls.Add(Me.paCustomerAndRelevance)
        Me.gbClientAndRelevance.Location = New System.Drawing.Point(503, 12)
        Me.gbClientAndRelevance.Name = "gbClientAndRelevance"
        Me.gbClientAndRelevance.Size = New System.Drawing.Size(237, 167)
        Me.gbClientAndRelevance.TabIndex = 28
        Me.gbClientAndRelevance.TabStop = False
        Me.gbClientAndRelevance.Text = "Klientas ir jo svarbumas"
        '
        'laRelevance
        '
        Me.laRelevance.AutoSize = True
        Me.laRelevance.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laRelevance.Location = New System.Drawing.Point(13, 110)
        Me.laRelevance.Name = "laRelevance"
        Me.laRelevance.Size = New System.Drawing.Size(93, 13)
        Me.laRelevance.TabIndex = 37
        Me.laRelevance.Text = "Kliento svarbumas"
        '
        'cmbRelevance
        '
        Me.cmbRelevance.DropDownWidth = 210
        Me.cmbRelevance.FormattingEnabled = True
        Me.cmbRelevance.Location = New System.Drawing.Point(15, 128)
        Me.cmbRelevance.Name = "cmbRelevance"
        Me.cmbRelevance.Size = New System.Drawing.Size(210, 21)
        Me.cmbRelevance.TabIndex = 36
        Me.cmbRelevance.Tag = "laRelevance"
        '
        'cmbCustomer
        '
        Me.cmbCustomer.DropDownWidth = 400
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Location = New System.Drawing.Point(15, 44)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(210, 21)
        Me.cmbCustomer.TabIndex = 35
        Me.cmbCustomer.Tag = "laClient"
        '
        'laClient
        '
        Me.laClient.AutoSize = True
        Me.laClient.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClient.Location = New System.Drawing.Point(13, 26)
        Me.laClient.Name = "laClient"
        Me.laClient.Size = New System.Drawing.Size(44, 13)
        Me.laClient.TabIndex = 1
        Me.laClient.Text = "Klientas"
        '
        'paCustomerAndRelevance
        '
        Me.paCustomerAndRelevance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paCustomerAndRelevance.Location = New System.Drawing.Point(7, 19)
        Me.paCustomerAndRelevance.Name = "paCustomerAndRelevance"
        Me.paCustomerAndRelevance.Size = New System.Drawing.Size(225, 142)
        Me.paCustomerAndRelevance.TabIndex = 39
        '
        'laTown
        '
        Me.laTown.AutoSize = True
        Me.laTown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laTown.Location = New System.Drawing.Point(25, 122)
        Me.laTown.Name = "laTown"
        Me.laTown.Size = New System.Drawing.Size(43, 13)
        Me.laTown.TabIndex = 29
        Me.laTown.Text = "Miestas"
        '
        'cmbTown
        '
        Me.cmbTown.DropDownWidth = 210
        Me.cmbTown.FormattingEnabled = True
        Me.cmbTown.Location = New System.Drawing.Point(27, 140)
        Me.cmbTown.Name = "cmbTown"
        Me.cmbTown.Size = New System.Drawing.Size(210, 21)
        Me.cmbTown.TabIndex = 36
        Me.cmbTown.Tag = "laTown"
        '
        'gbRegions
        '
        Me.gbRegions.Controls.Add(Me.boxSelectedRegions)
        Me.gbRegions.Controls.Add(Me.boxNotSelectedRegions)
        Me.gbRegions.Controls.Add(Me.laSelectedRegions)
        Me.gbRegions.Controls.Add(Me.laNotSelectedRegions)
        Me.gbRegions.Controls.Add(Me.paRegions)
        Me.gbRegions.Location = New System.Drawing.Point(749, 12)
        Me.gbRegions.Name = "gbRegions"
        Me.gbRegions.Size = New System.Drawing.Size(294, 167)
        Me.gbRegions.TabIndex = 37
        Me.gbRegions.TabStop = False
        Me.gbRegions.Text = "Regionai"
        '
        'boxSelectedRegions
        '
        Me.boxSelectedRegions.AllowDrop = True
        Me.boxSelectedRegions.FormattingEnabled = True
        Me.boxSelectedRegions.Location = New System.Drawing.Point(150, 36)
        Me.boxSelectedRegions.Name = "boxSelectedRegions"
        Me.boxSelectedRegions.Size = New System.Drawing.Size(132, 121)
        Me.boxSelectedRegions.TabIndex = 5
        '
        'boxNotSelectedRegions
        '
        Me.boxNotSelectedRegions.AllowDrop = True
        Me.boxNotSelectedRegions.FormattingEnabled = True
        Me.boxNotSelectedRegions.Location = New System.Drawing.Point(12, 36)
        Me.boxNotSelectedRegions.Name = "boxNotSelectedRegions"
        Me.boxNotSelectedRegions.Size = New System.Drawing.Size(132, 121)
        Me.boxNotSelectedRegions.TabIndex = 4
        '
        'laSelectedRegions
        '
        Me.laSelectedRegions.AutoSize = True
        Me.laSelectedRegions.Location = New System.Drawing.Point(146, 21)
        Me.laSelectedRegions.Name = "laSelectedRegions"
        Me.laSelectedRegions.Size = New System.Drawing.Size(49, 13)
        Me.laSelectedRegions.TabIndex = 3
        Me.laSelectedRegions.Text = "Pasirinkti"
        '
        'laNotSelectedRegions
        '
        Me.laNotSelectedRegions.AutoSize = True
        Me.laNotSelectedRegions.Location = New System.Drawing.Point(9, 21)
        Me.laNotSelectedRegions.Name = "laNotSelectedRegions"
        Me.laNotSelectedRegions.Size = New System.Drawing.Size(62, 13)
        Me.laNotSelectedRegions.TabIndex = 2
        Me.laNotSelectedRegions.Text = "Nepasirinkti"
        '
        'paRegions
        '
        Me.paRegions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paRegions.Location = New System.Drawing.Point(6, 19)
        Me.paRegions.Name = "paRegions"
        Me.paRegions.Size = New System.Drawing.Size(282, 142)
        Me.paRegions.TabIndex = 40
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(1052, 30)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(126, 23)
        Me.btnPreview.TabIndex = 38
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'laClearFilterCriteria
        '
        Me.laClearFilterCriteria.AutoSize = True
        Me.laClearFilterCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClearFilterCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laClearFilterCriteria.Location = New System.Drawing.Point(1049, 160)
        Me.laClearFilterCriteria.Name = "laClearFilterCriteria"
        Me.laClearFilterCriteria.Size = New System.Drawing.Size(102, 13)
        Me.laClearFilterCriteria.TabIndex = 64
        Me.laClearFilterCriteria.Text = "Išvalyti filtro kriterijus"
        Me.laClearFilterCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.ucdgvList.Size = New System.Drawing.Size(1192, 290)
        Me.ucdgvList.SplitterPanel = Nothing
        Me.ucdgvList.StoredProcedureDsId = Nothing
        Me.ucdgvList.StoredProcedureName = Nothing
        Me.ucdgvList.TabIndex = 1
        '
        'frmMeetingPlanReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1192, 483)
        Me.Name = "frmMeetingPlanReport"
        Me.Text = ""
        Me.SplitContainerHorizontalOuter.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel1.PerformLayout()
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        Me.gbPeriodAndTown.ResumeLayout(False)
        Me.paPeriodAndTown.ResumeLayout(False)
        Me.paPeriodAndTown.PerformLayout()
        Me.gbEmployeeAndWork.ResumeLayout(False)
        Me.gbEmployeeAndWork.PerformLayout()
        Me.gbClientAndRelevance.ResumeLayout(False)
        Me.gbClientAndRelevance.PerformLayout()
        Me.gbRegions.ResumeLayout(False)
        Me.gbRegions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbPeriodAndTown As System.Windows.Forms.GroupBox
    Friend WithEvents paPeriodAndTown As System.Windows.Forms.Panel
    Friend WithEvents laDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laDateFrom As System.Windows.Forms.Label
    Friend WithEvents gbEmployeeAndWork As System.Windows.Forms.GroupBox
    Friend WithEvents laEmployee As System.Windows.Forms.Label
    Friend WithEvents gbClientAndRelevance As System.Windows.Forms.GroupBox
    Friend WithEvents laRelevance As System.Windows.Forms.Label
    Friend WithEvents cmbRelevance As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCustomer As System.Windows.Forms.ComboBox
    Friend WithEvents laClient As System.Windows.Forms.Label
    Friend WithEvents laWork As System.Windows.Forms.Label
    Friend WithEvents cmbWork As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEmployee As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTown As System.Windows.Forms.ComboBox
    Friend WithEvents laTown As System.Windows.Forms.Label
    Friend WithEvents gbRegions As System.Windows.Forms.GroupBox
    Friend WithEvents laSelectedRegions As System.Windows.Forms.Label
    Friend WithEvents laNotSelectedRegions As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents laClearFilterCriteria As System.Windows.Forms.Label
    Friend WithEvents boxSelectedRegions As Oli.Controls.DragDropListBox
    Friend WithEvents boxNotSelectedRegions As Oli.Controls.DragDropListBox
    Friend WithEvents paEmployeeAndWork As System.Windows.Forms.Panel
    Friend WithEvents paCustomerAndRelevance As System.Windows.Forms.Panel
    Friend WithEvents paRegions As System.Windows.Forms.Panel
    Protected WithEvents ucdgvList As RenraRel.ucDGV
End Class
