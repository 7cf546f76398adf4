<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTopBottomParts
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
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontal
        '
        Me.SplitContainerHorizontal.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainerHorizontal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerHorizontal.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerHorizontal.Name = "SplitContainerHorizontal"
        Me.SplitContainerHorizontal.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerHorizontal.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerHorizontal.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(544, 424)
        Me.SplitContainerHorizontal.SplitterDistance = 133
        Me.SplitContainerHorizontal.SplitterWidth = 6
        Me.SplitContainerHorizontal.TabIndex = 0
        '
        'frmTopBottomParts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(544, 424)
        Me.Controls.Add(Me.SplitContainerHorizontal)
        Me.Name = "frmTopBottomParts"
        Me.Text = "frmTopBottomParts"
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents SplitContainerHorizontal As System.Windows.Forms.SplitContainer
End Class
