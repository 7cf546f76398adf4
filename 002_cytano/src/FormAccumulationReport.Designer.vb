<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAccumulationReport
    Inherits ValsaTix.frmAny

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.cbCustomers = New System.Windows.Forms.ComboBox()
        Me.dtpStart = New System.Windows.Forms.DateTimePicker()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.cbProjects = New System.Windows.Forms.ComboBox()
        Me.btnClearCustomers = New System.Windows.Forms.Button()
        Me.btnClearProjects = New System.Windows.Forms.Button()
        Me.btnMoreInfo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(12, 92)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(1083, 416)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.TabStop = False
        '
        'btnSettings
        '
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.BackColor = System.Drawing.SystemColors.Control
        Me.btnSettings.FlatAppearance.BorderSize = 0
        Me.btnSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSettings.Image = My.Resources.Resources.settings_32x32
        Me.btnSettings.Location = New System.Drawing.Point(1058, 12)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(37, 36)
        Me.btnSettings.TabIndex = 999
        Me.btnSettings.UseVisualStyleBackColor = False
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Location = New System.Drawing.Point(1020, 63)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(75, 23)
        Me.btnPreview.TabIndex = 0
        Me.btnPreview.Text = "Peržiūrėti"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'cbCustomers
        '
        Me.cbCustomers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCustomers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCustomers.FormattingEnabled = True
        Me.cbCustomers.Location = New System.Drawing.Point(74, 3)
        Me.cbCustomers.Name = "cbCustomers"
        Me.cbCustomers.Size = New System.Drawing.Size(330, 21)
        Me.cbCustomers.TabIndex = 10
        '
        'dtpStart
        '
        Me.dtpStart.CustomFormat = "yyyy-MM"
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStart.Location = New System.Drawing.Point(121, 55)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(62, 20)
        Me.dtpStart.TabIndex = 21
        '
        'dtpEnd
        '
        Me.dtpEnd.CustomFormat = "yyyy-MM"
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.Location = New System.Drawing.Point(258, 55)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(62, 20)
        Me.dtpEnd.TabIndex = 22
        '
        'cbProjects
        '
        Me.cbProjects.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbProjects.FormattingEnabled = True
        Me.cbProjects.Location = New System.Drawing.Point(74, 30)
        Me.cbProjects.Name = "cbProjects"
        Me.cbProjects.Size = New System.Drawing.Size(330, 21)
        Me.cbProjects.TabIndex = 12
        '
        'btnClearCustomers
        '
        Me.btnClearCustomers.Image = My.Resources.Resources.Close_16x
        Me.btnClearCustomers.Location = New System.Drawing.Point(410, 3)
        Me.btnClearCustomers.Name = "btnClearCustomers"
        Me.btnClearCustomers.Size = New System.Drawing.Size(22, 21)
        Me.btnClearCustomers.TabIndex = 11
        Me.btnClearCustomers.UseVisualStyleBackColor = True
        '
        'btnClearProjects
        '
        Me.btnClearProjects.Image = My.Resources.Resources.Close_16x
        Me.btnClearProjects.Location = New System.Drawing.Point(410, 30)
        Me.btnClearProjects.Name = "btnClearProjects"
        Me.btnClearProjects.Size = New System.Drawing.Size(22, 21)
        Me.btnClearProjects.TabIndex = 13
        Me.btnClearProjects.UseVisualStyleBackColor = True
        '
        'btnMoreInfo
        '
        Me.btnMoreInfo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnMoreInfo.Location = New System.Drawing.Point(526, 514)
        Me.btnMoreInfo.Name = "btnMoreInfo"
        Me.btnMoreInfo.Size = New System.Drawing.Size(75, 23)
        Me.btnMoreInfo.TabIndex = 1000
        Me.btnMoreInfo.Text = "Plačiau"
        Me.btnMoreInfo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 1001
        Me.Label1.Text = "Užsakovas"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 1002
        Me.Label2.Text = "Projektas"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cbCustomers)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cbProjects)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnClearCustomers)
        Me.Panel1.Controls.Add(Me.btnClearProjects)
        Me.Panel1.Controls.Add(Me.dtpEnd)
        Me.Panel1.Controls.Add(Me.dtpStart)
        Me.Panel1.Location = New System.Drawing.Point(12, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(440, 82)
        Me.Panel1.TabIndex = 1003
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 1003
        Me.Label3.Text = "Data"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(88, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 1004
        Me.Label4.Text = "Nuo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(234, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 13)
        Me.Label5.TabIndex = 1005
        Me.Label5.Text = "Iki"
        '
        'FormAccumulationReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1107, 549)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnMoreInfo)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "FormAccumulationReport"
        Me.ShowIcon = True
        Me.Text = "FormAccumulationReport"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents btnPreview As Button
    Friend WithEvents cbCustomers As ComboBox
    Friend WithEvents dtpStart As DateTimePicker
    Friend WithEvents dtpEnd As DateTimePicker
    Friend WithEvents cbProjects As ComboBox
    Friend WithEvents btnClearCustomers As Button
    Friend WithEvents btnClearProjects As Button
    Friend WithEvents btnMoreInfo As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
End Class
