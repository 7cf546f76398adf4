<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsignGoods
    Inherits cytano.frmTopPanelBottomDGV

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
        Me.laDateFrom = New System.Windows.Forms.Label()
        Me.dtpDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.laDateTo = New System.Windows.Forms.Label()
        Me.dtpDateTo = New System.Windows.Forms.DateTimePicker()
        Me.laConsignor = New System.Windows.Forms.Label()
        Me.cmbConsignors = New System.Windows.Forms.ComboBox()
        Me.laWarehouse = New System.Windows.Forms.Label()
        Me.cmbWarehouse = New System.Windows.Forms.ComboBox()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnSendMail = New System.Windows.Forms.Button()
        Me.laClearFilterCriteria = New System.Windows.Forms.Label()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel1.SuspendLayout()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        Me.gbPeriod.SuspendLayout()
        Me.paPeriodFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'ucdgvList
        '
        Me.ucdgvList.Size = New System.Drawing.Size(984, 440)
        '
        'SplitContainerHorizontal
        '
        '
        'SplitContainerHorizontal.Panel1
        '
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laClearFilterCriteria)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.btnSendMail)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbWarehouse)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laWarehouse)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbConsignors)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laConsignor)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.gbPeriod)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(984, 561)
        Me.SplitContainerHorizontal.SplitterDistance = 115
        '
        'gbPeriod
        '
        Me.gbPeriod.Controls.Add(Me.paPeriodFilter)
        Me.gbPeriod.Location = New System.Drawing.Point(8, 8)
        Me.gbPeriod.Name = "gbPeriod"
        Me.gbPeriod.Size = New System.Drawing.Size(300, 64)
        Me.gbPeriod.TabIndex = 0
        Me.gbPeriod.TabStop = False
        Me.gbPeriod.Text = "Pardavimo laikotarpis"
        '
        'paPeriodFilter
        '
        Me.paPeriodFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paPeriodFilter.Controls.Add(Me.laDateFrom)
        Me.paPeriodFilter.Controls.Add(Me.dtpDateFrom)
        Me.paPeriodFilter.Controls.Add(Me.laDateTo)
        Me.paPeriodFilter.Controls.Add(Me.dtpDateTo)
        Me.paPeriodFilter.Location = New System.Drawing.Point(6, 19)
        Me.paPeriodFilter.Name = "paPeriodFilter"
        Me.paPeriodFilter.Size = New System.Drawing.Size(288, 38)
        Me.paPeriodFilter.TabIndex = 0
        '
        'laDateFrom
        '
        Me.laDateFrom.AutoSize = True
        Me.laDateFrom.Location = New System.Drawing.Point(6, 12)
        Me.laDateFrom.Name = "laDateFrom"
        Me.laDateFrom.Size = New System.Drawing.Size(50, 13)
        Me.laDateFrom.TabIndex = 0
        Me.laDateFrom.Text = "Data nuo"
        '
        'dtpDateFrom
        '
        Me.dtpDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateFrom.Location = New System.Drawing.Point(62, 8)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateFrom.TabIndex = 1
        '
        'laDateTo
        '
        Me.laDateTo.AutoSize = True
        Me.laDateTo.Location = New System.Drawing.Point(162, 12)
        Me.laDateTo.Name = "laDateTo"
        Me.laDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laDateTo.TabIndex = 2
        Me.laDateTo.Text = "iki"
        '
        'dtpDateTo
        '
        Me.dtpDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateTo.Location = New System.Drawing.Point(186, 8)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpDateTo.TabIndex = 3
        '
        'laConsignor
        '
        Me.laConsignor.AutoSize = True
        Me.laConsignor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laConsignor.Location = New System.Drawing.Point(322, 10)
        Me.laConsignor.Name = "laConsignor"
        Me.laConsignor.Size = New System.Drawing.Size(71, 13)
        Me.laConsignor.TabIndex = 1
        Me.laConsignor.Text = "Konsignantas"
        '
        'cmbConsignors
        '
        Me.cmbConsignors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConsignors.FormattingEnabled = True
        Me.cmbConsignors.Location = New System.Drawing.Point(322, 27)
        Me.cmbConsignors.Name = "cmbConsignors"
        Me.cmbConsignors.Size = New System.Drawing.Size(260, 21)
        Me.cmbConsignors.TabIndex = 2
        Me.cmbConsignors.Tag = "laConsignor"
        '
        'laWarehouse
        '
        Me.laWarehouse.AutoSize = True
        Me.laWarehouse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laWarehouse.Location = New System.Drawing.Point(322, 54)
        Me.laWarehouse.Name = "laWarehouse"
        Me.laWarehouse.Size = New System.Drawing.Size(49, 13)
        Me.laWarehouse.TabIndex = 3
        Me.laWarehouse.Text = "Sandėlis"
        '
        'cmbWarehouse
        '
        Me.cmbWarehouse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWarehouse.FormattingEnabled = True
        Me.cmbWarehouse.Location = New System.Drawing.Point(322, 71)
        Me.cmbWarehouse.Name = "cmbWarehouse"
        Me.cmbWarehouse.Size = New System.Drawing.Size(260, 21)
        Me.cmbWarehouse.TabIndex = 4
        Me.cmbWarehouse.Tag = "laWarehouse"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(600, 26)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(140, 23)
        Me.btnPreview.TabIndex = 5
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnSendMail
        '
        Me.btnSendMail.Location = New System.Drawing.Point(600, 70)
        Me.btnSendMail.Name = "btnSendMail"
        Me.btnSendMail.Size = New System.Drawing.Size(140, 23)
        Me.btnSendMail.TabIndex = 6
        Me.btnSendMail.Text = "Siųsti el. laišką"
        Me.btnSendMail.UseVisualStyleBackColor = True
        '
        'laClearFilterCriteria
        '
        Me.laClearFilterCriteria.AutoSize = True
        Me.laClearFilterCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laClearFilterCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laClearFilterCriteria.Location = New System.Drawing.Point(12, 80)
        Me.laClearFilterCriteria.Name = "laClearFilterCriteria"
        Me.laClearFilterCriteria.Size = New System.Drawing.Size(102, 13)
        Me.laClearFilterCriteria.TabIndex = 7
        Me.laClearFilterCriteria.Text = "Išvalyti filtro kriterijus"
        '
        'frmConsignGoods
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Name = "frmConsignGoods"
        Me.Text = "Konsignacinių prekių sąrašas"
        Me.SplitContainerHorizontal.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel1.PerformLayout()
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        Me.gbPeriod.ResumeLayout(False)
        Me.paPeriodFilter.ResumeLayout(False)
        Me.paPeriodFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbPeriod As System.Windows.Forms.GroupBox
    Friend WithEvents paPeriodFilter As System.Windows.Forms.Panel
    Friend WithEvents laDateFrom As System.Windows.Forms.Label
    Friend WithEvents dtpDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents laConsignor As System.Windows.Forms.Label
    Friend WithEvents cmbConsignors As System.Windows.Forms.ComboBox
    Friend WithEvents laWarehouse As System.Windows.Forms.Label
    Friend WithEvents cmbWarehouse As System.Windows.Forms.ComboBox
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnSendMail As System.Windows.Forms.Button
    Friend WithEvents laClearFilterCriteria As System.Windows.Forms.Label
End Class
