<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThreeHorizParts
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
        Me.SplitContainerHorizontalOuter = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerHorizontalInner = New System.Windows.Forms.SplitContainer()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalInner.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        Me.SplitContainerHorizontalOuter.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainerHorizontalOuter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerHorizontalOuter.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerHorizontalOuter.Name = "SplitContainerHorizontalOuter"
        Me.SplitContainerHorizontalOuter.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerHorizontalOuter.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerHorizontalOuter.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerHorizontalOuter.Panel2.Controls.Add(Me.SplitContainerHorizontalInner)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(926, 457)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 40
        Me.SplitContainerHorizontalOuter.SplitterWidth = 6
        Me.SplitContainerHorizontalOuter.TabIndex = 1
        '
        'SplitContainerHorizontalInner
        '
        Me.SplitContainerHorizontalInner.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainerHorizontalInner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerHorizontalInner.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerHorizontalInner.Name = "SplitContainerHorizontalInner"
        Me.SplitContainerHorizontalInner.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerHorizontalInner.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerHorizontalInner.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerHorizontalInner.Size = New System.Drawing.Size(926, 411)
        Me.SplitContainerHorizontalInner.SplitterDistance = 189
        Me.SplitContainerHorizontalInner.SplitterWidth = 6
        Me.SplitContainerHorizontalInner.TabIndex = 1
        '
        'frmThreeHorizParts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(926, 457)
        Me.Controls.Add(Me.SplitContainerHorizontalOuter)
        Me.Name = "frmThreeHorizParts"
        Me.Text = "frmThreeHorizParts"
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalInner.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents SplitContainerHorizontalOuter As System.Windows.Forms.SplitContainer
    Protected WithEvents SplitContainerHorizontalInner As System.Windows.Forms.SplitContainer
End Class
