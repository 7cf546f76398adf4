<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThreePartsAsT
    Inherits cytano.frmChildCytaNo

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
        Me.SplitContainerHorizontal = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerVertical = New System.Windows.Forms.SplitContainer()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        CType(Me.SplitContainerVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerVertical.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontal
        '
        Me.SplitContainerHorizontal.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainerHorizontal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerHorizontal.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerHorizontal.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerHorizontal.Name = "SplitContainerHorizontal"
        Me.SplitContainerHorizontal.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerHorizontal.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerHorizontal.Panel2.Controls.Add(Me.SplitContainerVertical)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(882, 510)
        Me.SplitContainerHorizontal.SplitterDistance = 71
        Me.SplitContainerHorizontal.SplitterWidth = 6
        Me.SplitContainerHorizontal.TabIndex = 1
        '
        'SplitContainerVertical
        '
        Me.SplitContainerVertical.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainerVertical.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerVertical.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerVertical.Name = "SplitContainerVertical"
        Me.SplitContainerVertical.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainerVertical.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainerVertical.Size = New System.Drawing.Size(882, 433)
        Me.SplitContainerVertical.SplitterDistance = 144
        Me.SplitContainerVertical.SplitterWidth = 8
        Me.SplitContainerVertical.TabIndex = 0
        '
        'frmThreePartsAsT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(882, 510)
        Me.Controls.Add(Me.SplitContainerHorizontal)
        Me.Name = "frmThreePartsAsT"
        Me.Text = "frmThreePartsAsT"
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        CType(Me.SplitContainerVertical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerVertical.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents SplitContainerHorizontal As System.Windows.Forms.SplitContainer
    Protected WithEvents SplitContainerVertical As System.Windows.Forms.SplitContainer
End Class
