<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTemplates
    Inherits ValsaTix.frmAny

    'Form turėtų perrašyti išmontuoti , kad išvalytų komponentų sąrašą.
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

    'Būtina Windows Forms dizainerio
    Private components As System.ComponentModel.IContainer

    'Pastaba: žemiau pateikta procedūra būtina „Windows Forms“ dizainerio
    'Galite ją modifikuoti naudodamiesi „Windows Forms“ dizaineriu.  
    'Nemodifikuokite jos redaguodami kodų rengyklę.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTemplates))
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.lblTemplateLocation = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cbGenerateAutomatically = New System.Windows.Forms.CheckBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(210, 126)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(80, 23)
        Me.btnGenerate.TabIndex = 0
        Me.btnGenerate.Text = "Apdoroti"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'lblTemplateLocation
        '
        Me.lblTemplateLocation.AutoSize = True
        Me.lblTemplateLocation.Location = New System.Drawing.Point(214, 12)
        Me.lblTemplateLocation.Name = "lblTemplateLocation"
        Me.lblTemplateLocation.Size = New System.Drawing.Size(72, 13)
        Me.lblTemplateLocation.TabIndex = 6
        Me.lblTemplateLocation.Text = "Šablono vieta"
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(456, 38)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(23, 22)
        Me.Button2.TabIndex = 5
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 38)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(438, 20)
        Me.TextBox1.TabIndex = 4
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Word dokumentai|*.docx|Visi failai|*.*"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(448, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(37, 36)
        Me.Button1.TabIndex = 47
        Me.Button1.UseVisualStyleBackColor = False
        '
        'cbGenerateAutomatically
        '
        Me.cbGenerateAutomatically.AutoSize = True
        Me.cbGenerateAutomatically.Location = New System.Drawing.Point(306, 130)
        Me.cbGenerateAutomatically.Name = "cbGenerateAutomatically"
        Me.cbGenerateAutomatically.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbGenerateAutomatically.Size = New System.Drawing.Size(127, 17)
        Me.cbGenerateAutomatically.TabIndex = 48
        Me.cbGenerateAutomatically.Text = "Apdoroti automatiškai"
        Me.cbGenerateAutomatically.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 86)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(460, 23)
        Me.ProgressBar1.TabIndex = 49
        Me.ProgressBar1.Visible = False
        '
        'FormTemplates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 161)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cbGenerateAutomatically)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblTemplateLocation)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnGenerate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(500, 200)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 200)
        Me.Name = "FormTemplates"
        Me.ShowIcon = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Šablonai"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents lblTemplateLocation As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cbGenerateAutomatically As CheckBox
    Friend WithEvents ProgressBar1 As ProgressBar
End Class
