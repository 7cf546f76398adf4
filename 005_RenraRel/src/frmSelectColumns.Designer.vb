<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColumns
    Inherits ValsaTix.frmAny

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
        Me.paTop = New System.Windows.Forms.Panel()
        Me.cklbColumns = New System.Windows.Forms.CheckedListBox()
        Me.paBottom = New System.Windows.Forms.Panel()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cbSelectDeselectAll = New System.Windows.Forms.CheckBox()
        Me.paTop.SuspendLayout()
        Me.paBottom.SuspendLayout()
        Me.flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'paTop
        '
        Me.paTop.Controls.Add(Me.cklbColumns)
        Me.paTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.paTop.Location = New System.Drawing.Point(0, 0)
        Me.paTop.Name = "paTop"
        Me.paTop.Size = New System.Drawing.Size(276, 293)
        Me.paTop.TabIndex = 0
        '
        'cklbColumns
        '
        Me.cklbColumns.CheckOnClick = True
        Me.cklbColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cklbColumns.FormattingEnabled = True
        Me.cklbColumns.Location = New System.Drawing.Point(0, 0)
        Me.cklbColumns.Name = "cklbColumns"
        Me.cklbColumns.Size = New System.Drawing.Size(276, 293)
        Me.cklbColumns.TabIndex = 0
        '
        'paBottom
        '
        Me.paBottom.Controls.Add(Me.flpButtons)
        Me.paBottom.Controls.Add(Me.cbSelectDeselectAll)
        Me.paBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.paBottom.Location = New System.Drawing.Point(0, 293)
        Me.paBottom.Name = "paBottom"
        Me.paBottom.Size = New System.Drawing.Size(276, 60)
        Me.paBottom.TabIndex = 1
        '
        'flpButtons
        '
        Me.flpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpButtons.Controls.Add(Me.btnOK)
        Me.flpButtons.Controls.Add(Me.btnCancel)
        Me.flpButtons.Location = New System.Drawing.Point(112, 27)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(164, 33)
        Me.flpButtons.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCancel.Location = New System.Drawing.Point(84, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cbSelectDeselectAll
        '
        Me.cbSelectDeselectAll.AutoSize = True
        Me.cbSelectDeselectAll.Location = New System.Drawing.Point(3, 7)
        Me.cbSelectDeselectAll.Name = "cbSelectDeselectAll"
        Me.cbSelectDeselectAll.Size = New System.Drawing.Size(145, 17)
        Me.cbSelectDeselectAll.TabIndex = 0
        Me.cbSelectDeselectAll.Text = "Pažymėti / Atžymėti visus"
        Me.cbSelectDeselectAll.UseVisualStyleBackColor = True
        '
        'frmSelectColumns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(284, 361)
        Me.Controls.Add(Me.paTop)
        Me.Controls.Add(Me.paBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmSelectColumns"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 8, 8)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Rodomi stulpeliai"
        Me.paTop.ResumeLayout(False)
        Me.paBottom.ResumeLayout(False)
        Me.paBottom.PerformLayout()
        Me.flpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents paTop As System.Windows.Forms.Panel
    Friend WithEvents paBottom As System.Windows.Forms.Panel
    Friend WithEvents cbSelectDeselectAll As System.Windows.Forms.CheckBox
    Friend WithEvents cklbColumns As System.Windows.Forms.CheckedListBox
    Friend WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
