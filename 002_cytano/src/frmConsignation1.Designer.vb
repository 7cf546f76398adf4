<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsignation1
    Inherits cytano.frmTopPanelBottomDGVsMasterDetails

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsignation1))
        Me.laSentMailDateTo = New System.Windows.Forms.Label
        Me.dtpSentMailDateTo = New System.Windows.Forms.DateTimePicker
        Me.dtpSentMailDateFrom = New System.Windows.Forms.DateTimePicker
        Me.laSentMailDateFrom = New System.Windows.Forms.Label
        Me.cmbConsignors = New System.Windows.Forms.ComboBox
        Me.laConsignor = New System.Windows.Forms.Label
        Me.btnPreview = New System.Windows.Forms.Button
        Me.dgvMaster = New System.Windows.Forms.DataGridView
        Me.cbEmailDate = New System.Windows.Forms.CheckBox
        Me.btnPosting = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.cmbWarehouse = New System.Windows.Forms.ComboBox
        Me.laWarehouse = New System.Windows.Forms.Label
        Me.paDetailsGridView = New System.Windows.Forms.Panel
        Me.dgvDetails = New System.Windows.Forms.DataGridView
        Me.paDetailsSums = New System.Windows.Forms.Panel
        Me.laCostSumValue = New System.Windows.Forms.Label
        Me.laCostSumLabel = New System.Windows.Forms.Label
        Me.laAmountSumValue = New System.Windows.Forms.Label
        Me.laAmountSumLabel = New System.Windows.Forms.Label
        Me.laTotalValue = New System.Windows.Forms.Label
        Me.laTotalLabel = New System.Windows.Forms.Label
        Me.laSentMailDateTime = New System.Windows.Forms.Label
        Me.cmbEmailSentDatetimes = New System.Windows.Forms.ComboBox
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalInner.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalInner.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalInner.SuspendLayout()
        CType(Me.dgvMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.paDetailsGridView.SuspendLayout()
        CType(Me.dgvDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.paDetailsSums.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbEmailSentDatetimes)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laSentMailDateTime)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbWarehouse)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laWarehouse)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnDelete)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnPosting)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cbEmailDate)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.cmbConsignors)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laConsignor)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laSentMailDateTo)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.dtpSentMailDateTo)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.dtpSentMailDateFrom)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.laSentMailDateFrom)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(1219, 414)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 75
        '
        'SplitContainerHorizontalInner
        '
        Me.SplitContainerHorizontalInner.Panel1.Controls.Add(Me.dgvMaster)
        Me.SplitContainerHorizontalInner.Panel2.AccessibleName = "|Panel1"
        Me.SplitContainerHorizontalInner.Panel2.Controls.Add(Me.paDetailsGridView)
        Me.SplitContainerHorizontalInner.Panel2.Controls.Add(Me.paDetailsSums)
        Me.SplitContainerHorizontalInner.Size = New System.Drawing.Size(1219, 333)
        Me.SplitContainerHorizontalInner.SplitterDistance = 119
        '
        'laSentMailDateTo
        '
        Me.laSentMailDateTo.AutoSize = True
        Me.laSentMailDateTo.Location = New System.Drawing.Point(305, 19)
        Me.laSentMailDateTo.Name = "laSentMailDateTo"
        Me.laSentMailDateTo.Size = New System.Drawing.Size(17, 13)
        Me.laSentMailDateTo.TabIndex = 15
        Me.laSentMailDateTo.Text = "iki"
        '
        'dtpSentMailDateTo
        '
        Me.dtpSentMailDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSentMailDateTo.Location = New System.Drawing.Point(330, 16)
        Me.dtpSentMailDateTo.Name = "dtpSentMailDateTo"
        Me.dtpSentMailDateTo.Size = New System.Drawing.Size(92, 20)
        Me.dtpSentMailDateTo.TabIndex = 14
        '
        'dtpSentMailDateFrom
        '
        Me.dtpSentMailDateFrom.Cursor = System.Windows.Forms.Cursors.Default
        Me.dtpSentMailDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSentMailDateFrom.Location = New System.Drawing.Point(207, 16)
        Me.dtpSentMailDateFrom.Name = "dtpSentMailDateFrom"
        Me.dtpSentMailDateFrom.Size = New System.Drawing.Size(92, 20)
        Me.dtpSentMailDateFrom.TabIndex = 13
        '
        'laSentMailDateFrom
        '
        Me.laSentMailDateFrom.AutoSize = True
        Me.laSentMailDateFrom.Location = New System.Drawing.Point(44, 19)
        Me.laSentMailDateFrom.Name = "laSentMailDateFrom"
        Me.laSentMailDateFrom.Size = New System.Drawing.Size(142, 13)
        Me.laSentMailDateFrom.TabIndex = 12
        Me.laSentMailDateFrom.Text = "El. laiško išsiuntimo data nuo"
        '
        'cmbConsignors
        '
        Me.cmbConsignors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConsignors.FormattingEnabled = True
        Me.cmbConsignors.Location = New System.Drawing.Point(544, 16)
        Me.cmbConsignors.Name = "cmbConsignors"
        Me.cmbConsignors.Size = New System.Drawing.Size(310, 21)
        Me.cmbConsignors.TabIndex = 17
        Me.cmbConsignors.Tag = "laConsignor"
        '
        'laConsignor
        '
        Me.laConsignor.AutoSize = True
        Me.laConsignor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laConsignor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laConsignor.Location = New System.Drawing.Point(459, 19)
        Me.laConsignor.Name = "laConsignor"
        Me.laConsignor.Size = New System.Drawing.Size(71, 13)
        Me.laConsignor.TabIndex = 16
        Me.laConsignor.Text = "Konsignantas"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(886, 31)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(103, 23)
        Me.btnPreview.TabIndex = 18
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'dgvMaster
        '
        Me.dgvMaster.AllowUserToAddRows = False
        Me.dgvMaster.AllowUserToOrderColumns = True
        Me.dgvMaster.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvMaster.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMaster.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvMaster.Location = New System.Drawing.Point(0, 0)
        Me.dgvMaster.MultiSelect = False
        Me.dgvMaster.Name = "dgvMaster"
        Me.dgvMaster.RowHeadersWidth = 25
        Me.dgvMaster.Size = New System.Drawing.Size(1219, 119)
        Me.dgvMaster.TabIndex = 0
        '
        'cbEmailDate
        '
        Me.cbEmailDate.AutoSize = True
        Me.cbEmailDate.Location = New System.Drawing.Point(23, 19)
        Me.cbEmailDate.Name = "cbEmailDate"
        Me.cbEmailDate.Size = New System.Drawing.Size(15, 14)
        Me.cbEmailDate.TabIndex = 19
        Me.cbEmailDate.UseVisualStyleBackColor = True
        '
        'btnPosting
        '
        Me.btnPosting.Location = New System.Drawing.Point(995, 31)
        Me.btnPosting.Name = "btnPosting"
        Me.btnPosting.Size = New System.Drawing.Size(103, 23)
        Me.btnPosting.TabIndex = 20
        Me.btnPosting.Text = "Užpajamuoti"
        Me.btnPosting.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(1104, 31)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(103, 23)
        Me.btnDelete.TabIndex = 21
        Me.btnDelete.Text = "Pašalinti"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'cmbWarehouse
        '
        Me.cmbWarehouse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWarehouse.FormattingEnabled = True
        Me.cmbWarehouse.Location = New System.Drawing.Point(544, 46)
        Me.cmbWarehouse.Name = "cmbWarehouse"
        Me.cmbWarehouse.Size = New System.Drawing.Size(310, 21)
        Me.cmbWarehouse.TabIndex = 23
        Me.cmbWarehouse.Tag = "laWarehouse"
        '
        'laWarehouse
        '
        Me.laWarehouse.AutoSize = True
        Me.laWarehouse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laWarehouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laWarehouse.Location = New System.Drawing.Point(459, 49)
        Me.laWarehouse.Name = "laWarehouse"
        Me.laWarehouse.Size = New System.Drawing.Size(47, 13)
        Me.laWarehouse.TabIndex = 22
        Me.laWarehouse.Text = "Sandėlis"
        '
        'paDetailsGridView
        '
        Me.paDetailsGridView.Controls.Add(Me.dgvDetails)
        Me.paDetailsGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.paDetailsGridView.Location = New System.Drawing.Point(0, 0)
        Me.paDetailsGridView.Name = "paDetailsGridView"
        Me.paDetailsGridView.Size = New System.Drawing.Size(1219, 187)
        Me.paDetailsGridView.TabIndex = 0
        '
        'dgvDetails
        '
        Me.dgvDetails.AllowUserToAddRows = False
        Me.dgvDetails.AllowUserToOrderColumns = True
        Me.dgvDetails.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetails.Location = New System.Drawing.Point(0, 0)
        Me.dgvDetails.MultiSelect = False
        Me.dgvDetails.Name = "dgvDetails"
        Me.dgvDetails.ReadOnly = True
        Me.dgvDetails.RowHeadersWidth = 25
        Me.dgvDetails.Size = New System.Drawing.Size(1219, 187)
        Me.dgvDetails.TabIndex = 2
        '
        'paDetailsSums
        '
        Me.paDetailsSums.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.paDetailsSums.Controls.Add(Me.laCostSumValue)
        Me.paDetailsSums.Controls.Add(Me.laCostSumLabel)
        Me.paDetailsSums.Controls.Add(Me.laAmountSumValue)
        Me.paDetailsSums.Controls.Add(Me.laAmountSumLabel)
        Me.paDetailsSums.Controls.Add(Me.laTotalValue)
        Me.paDetailsSums.Controls.Add(Me.laTotalLabel)
        Me.paDetailsSums.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.paDetailsSums.Location = New System.Drawing.Point(0, 187)
        Me.paDetailsSums.Name = "paDetailsSums"
        Me.paDetailsSums.Size = New System.Drawing.Size(1219, 23)
        Me.paDetailsSums.TabIndex = 1
        '
        'laCostSumValue
        '
        Me.laCostSumValue.AutoSize = True
        Me.laCostSumValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laCostSumValue.Location = New System.Drawing.Point(456, 4)
        Me.laCostSumValue.Name = "laCostSumValue"
        Me.laCostSumValue.Size = New System.Drawing.Size(0, 13)
        Me.laCostSumValue.TabIndex = 5
        '
        'laCostSumLabel
        '
        Me.laCostSumLabel.AutoSize = True
        Me.laCostSumLabel.Location = New System.Drawing.Point(340, 4)
        Me.laCostSumLabel.Name = "laCostSumLabel"
        Me.laCostSumLabel.Size = New System.Drawing.Size(0, 13)
        Me.laCostSumLabel.TabIndex = 4
        '
        'laAmountSumValue
        '
        Me.laAmountSumValue.AutoSize = True
        Me.laAmountSumValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laAmountSumValue.Location = New System.Drawing.Point(253, 4)
        Me.laAmountSumValue.Name = "laAmountSumValue"
        Me.laAmountSumValue.Size = New System.Drawing.Size(0, 13)
        Me.laAmountSumValue.TabIndex = 3
        '
        'laAmountSumLabel
        '
        Me.laAmountSumLabel.AutoSize = True
        Me.laAmountSumLabel.Location = New System.Drawing.Point(130, 4)
        Me.laAmountSumLabel.Name = "laAmountSumLabel"
        Me.laAmountSumLabel.Size = New System.Drawing.Size(0, 13)
        Me.laAmountSumLabel.TabIndex = 2
        '
        'laTotalValue
        '
        Me.laTotalValue.AutoSize = True
        Me.laTotalValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laTotalValue.Location = New System.Drawing.Point(94, 4)
        Me.laTotalValue.Name = "laTotalValue"
        Me.laTotalValue.Size = New System.Drawing.Size(0, 13)
        Me.laTotalValue.TabIndex = 1
        '
        'laTotalLabel
        '
        Me.laTotalLabel.AutoSize = True
        Me.laTotalLabel.Location = New System.Drawing.Point(12, 4)
        Me.laTotalLabel.Name = "laTotalLabel"
        Me.laTotalLabel.Size = New System.Drawing.Size(0, 13)
        Me.laTotalLabel.TabIndex = 0
        '
        'laSentMailDateTime
        '
        Me.laSentMailDateTime.AutoSize = True
        Me.laSentMailDateTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laSentMailDateTime.Location = New System.Drawing.Point(20, 49)
        Me.laSentMailDateTime.Name = "laSentMailDateTime"
        Me.laSentMailDateTime.Size = New System.Drawing.Size(159, 13)
        Me.laSentMailDateTime.TabIndex = 24
        Me.laSentMailDateTime.Text = "El. laiško išsiuntimo data ir laikas"
        '
        'cmbEmailSentDatetimes
        '
        Me.cmbEmailSentDatetimes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmailSentDatetimes.FormattingEnabled = True
        Me.cmbEmailSentDatetimes.Location = New System.Drawing.Point(207, 46)
        Me.cmbEmailSentDatetimes.Name = "cmbEmailSentDatetimes"
        Me.cmbEmailSentDatetimes.Size = New System.Drawing.Size(215, 21)
        Me.cmbEmailSentDatetimes.TabIndex = 25
        Me.cmbEmailSentDatetimes.Tag = "laSentMailDateTime"
        '
        'frmConsignation1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1219, 414)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConsignation1"
        Me.Text = "frmConsignation1"
        Me.SplitContainerHorizontalOuter.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel1.PerformLayout()
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        Me.SplitContainerHorizontalInner.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalInner.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalInner.ResumeLayout(False)
        CType(Me.dgvMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.paDetailsGridView.ResumeLayout(False)
        CType(Me.dgvDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.paDetailsSums.ResumeLayout(False)
        Me.paDetailsSums.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents laSentMailDateTo As System.Windows.Forms.Label
    Friend WithEvents dtpSentMailDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpSentMailDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents laSentMailDateFrom As System.Windows.Forms.Label
    Friend WithEvents cmbConsignors As System.Windows.Forms.ComboBox
    Friend WithEvents laConsignor As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents dgvMaster As System.Windows.Forms.DataGridView
    Friend WithEvents cbEmailDate As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnPosting As System.Windows.Forms.Button
    Friend WithEvents cmbWarehouse As System.Windows.Forms.ComboBox
    Friend WithEvents laWarehouse As System.Windows.Forms.Label
    Friend WithEvents paDetailsSums As System.Windows.Forms.Panel
    Friend WithEvents paDetailsGridView As System.Windows.Forms.Panel
    Friend WithEvents dgvDetails As System.Windows.Forms.DataGridView
    Friend WithEvents laCostSumLabel As System.Windows.Forms.Label
    Friend WithEvents laAmountSumValue As System.Windows.Forms.Label
    Friend WithEvents laAmountSumLabel As System.Windows.Forms.Label
    Friend WithEvents laTotalValue As System.Windows.Forms.Label
    Friend WithEvents laTotalLabel As System.Windows.Forms.Label
    Friend WithEvents laCostSumValue As System.Windows.Forms.Label
    Friend WithEvents laSentMailDateTime As System.Windows.Forms.Label
    Friend WithEvents cmbEmailSentDatetimes As System.Windows.Forms.ComboBox
End Class
