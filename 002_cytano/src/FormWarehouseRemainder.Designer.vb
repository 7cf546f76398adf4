<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWarehouseRemainder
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWarehouseRemainder))
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.PanelSettings = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnHideSettings = New System.Windows.Forms.Button()
        Me.btnMinusColumns = New System.Windows.Forms.Button()
        Me.btnPlusColumns = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.btnMinusRows = New System.Windows.Forms.Button()
        Me.btnPlusRows = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.btnPlus = New System.Windows.Forms.Button()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PanelSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(65, 12)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(135, 26)
        Me.DateTimePicker1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Data:"
        '
        'PanelMain
        '
        Me.PanelMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelMain.Location = New System.Drawing.Point(15, 46)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(773, 392)
        Me.PanelMain.TabIndex = 2
        '
        'PanelSettings
        '
        Me.PanelSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSettings.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelSettings.Controls.Add(Me.Label4)
        Me.PanelSettings.Controls.Add(Me.Label3)
        Me.PanelSettings.Controls.Add(Me.btnHideSettings)
        Me.PanelSettings.Controls.Add(Me.btnMinusColumns)
        Me.PanelSettings.Controls.Add(Me.btnPlusColumns)
        Me.PanelSettings.Controls.Add(Me.TextBox2)
        Me.PanelSettings.Controls.Add(Me.btnMinusRows)
        Me.PanelSettings.Controls.Add(Me.btnPlusRows)
        Me.PanelSettings.Controls.Add(Me.TextBox1)
        Me.PanelSettings.Controls.Add(Me.Label2)
        Me.PanelSettings.Location = New System.Drawing.Point(513, 4)
        Me.PanelSettings.Name = "PanelSettings"
        Me.PanelSettings.Size = New System.Drawing.Size(275, 88)
        Me.PanelSettings.TabIndex = 45
        Me.PanelSettings.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.Label4.Location = New System.Drawing.Point(186, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 16)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "eilutės"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.Label3.Location = New System.Drawing.Point(35, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "stulpeliai"
        '
        'btnHideSettings
        '
        Me.btnHideSettings.Location = New System.Drawing.Point(236, 3)
        Me.btnHideSettings.Name = "btnHideSettings"
        Me.btnHideSettings.Size = New System.Drawing.Size(32, 23)
        Me.btnHideSettings.TabIndex = 7
        Me.btnHideSettings.Text = "X"
        Me.btnHideSettings.UseVisualStyleBackColor = True
        '
        'btnMinusColumns
        '
        Me.btnMinusColumns.Location = New System.Drawing.Point(238, 53)
        Me.btnMinusColumns.Name = "btnMinusColumns"
        Me.btnMinusColumns.Size = New System.Drawing.Size(30, 22)
        Me.btnMinusColumns.TabIndex = 6
        Me.btnMinusColumns.Text = "-"
        Me.btnMinusColumns.UseVisualStyleBackColor = True
        '
        'btnPlusColumns
        '
        Me.btnPlusColumns.Location = New System.Drawing.Point(153, 53)
        Me.btnPlusColumns.Name = "btnPlusColumns"
        Me.btnPlusColumns.Size = New System.Drawing.Size(30, 22)
        Me.btnPlusColumns.TabIndex = 5
        Me.btnPlusColumns.Text = "+"
        Me.btnPlusColumns.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(190, 52)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(43, 22)
        Me.TextBox2.TabIndex = 4
        Me.TextBox2.Text = "4"
        '
        'btnMinusRows
        '
        Me.btnMinusRows.Location = New System.Drawing.Point(95, 53)
        Me.btnMinusRows.Name = "btnMinusRows"
        Me.btnMinusRows.Size = New System.Drawing.Size(30, 22)
        Me.btnMinusRows.TabIndex = 3
        Me.btnMinusRows.Text = "-"
        Me.btnMinusRows.UseVisualStyleBackColor = True
        '
        'btnPlusRows
        '
        Me.btnPlusRows.Location = New System.Drawing.Point(10, 53)
        Me.btnPlusRows.Name = "btnPlusRows"
        Me.btnPlusRows.Size = New System.Drawing.Size(30, 22)
        Me.btnPlusRows.TabIndex = 2
        Me.btnPlusRows.Text = "+"
        Me.btnPlusRows.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(46, 52)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(43, 22)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "4"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.Label2.Location = New System.Drawing.Point(91, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Nustatymai"
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.BackColor = System.Drawing.SystemColors.Control
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(751, 4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(37, 36)
        Me.Button5.TabIndex = 43
        Me.Button5.UseVisualStyleBackColor = False
        '
        'btnPlus
        '
        Me.btnPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.btnPlus.Location = New System.Drawing.Point(675, 4)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(32, 36)
        Me.btnPlus.TabIndex = 44
        Me.btnPlus.Text = "+"
        Me.btnPlus.UseVisualStyleBackColor = True
        '
        'btnMinus
        '
        Me.btnMinus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMinus.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.btnMinus.Location = New System.Drawing.Point(713, 4)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(32, 36)
        Me.btnMinus.TabIndex = 45
        Me.btnMinus.Text = "-"
        Me.btnMinus.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.Label5.Location = New System.Drawing.Point(232, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(177, 20)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Paskutinį kartą naujinta:"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        '
        'FormWarehouseRemainder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PanelSettings)
        Me.Controls.Add(Me.btnMinus)
        Me.Controls.Add(Me.btnPlus)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Name = "FormWarehouseRemainder"
        Me.ShowIcon = True
        Me.Text = "Bunkerių judėjimų ataskaita"
        Me.PanelSettings.ResumeLayout(False)
        Me.PanelSettings.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label1 As Label
    Friend WithEvents PanelMain As Panel
    Friend WithEvents Button5 As Button
    Friend WithEvents btnPlus As Button
    Friend WithEvents PanelSettings As Panel
    Friend WithEvents btnHideSettings As Button
    Friend WithEvents btnMinusColumns As Button
    Friend WithEvents btnPlusColumns As Button
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents btnMinusRows As Button
    Friend WithEvents btnPlusRows As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnMinus As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Timer1 As Timer
End Class
