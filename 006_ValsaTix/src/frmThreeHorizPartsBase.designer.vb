<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThreeHorizPartsBase
    Inherits frmChildCytaNoBase

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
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
        '
        'SplitContainerHorizontalOuter.Panel2
        '
        Me.SplitContainerHorizontalOuter.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerHorizontalOuter.Panel2.Controls.Add(Me.SplitContainerHorizontalInner)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(741, 593)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 92
        Me.SplitContainerHorizontalOuter.SplitterWidth = 6
        Me.SplitContainerHorizontalOuter.TabIndex = 2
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
        Me.SplitContainerHorizontalInner.Size = New System.Drawing.Size(741, 495)
        Me.SplitContainerHorizontalInner.SplitterDistance = 227
        Me.SplitContainerHorizontalInner.SplitterWidth = 6
        Me.SplitContainerHorizontalInner.TabIndex = 1
        '
        'frmThreeHorizPartsBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(741, 593)
        Me.Controls.Add(Me.SplitContainerHorizontalOuter)
        Me.Name = "frmThreeHorizPartsBase"
        Me.Text = "frmThreeHorizPartsBase"
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalInner.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents SplitContainerHorizontalOuter As SplitContainer
    Protected WithEvents SplitContainerHorizontalInner As SplitContainer
End Class
