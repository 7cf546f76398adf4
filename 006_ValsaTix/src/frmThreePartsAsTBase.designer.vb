<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThreePartsAsTBase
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
        '
        'SplitContainerHorizontal.Panel2
        '
        Me.SplitContainerHorizontal.Panel2.Controls.Add(Me.SplitContainerVertical)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(759, 485)
        Me.SplitContainerHorizontal.SplitterDistance = 71
        Me.SplitContainerHorizontal.SplitterWidth = 6
        Me.SplitContainerHorizontal.TabIndex = 2
        '
        'SplitContainerVertical
        '
        Me.SplitContainerVertical.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainerVertical.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerVertical.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerVertical.Name = "SplitContainerVertical"
        '
        'SplitContainerVertical.Panel1
        '
        Me.SplitContainerVertical.Panel1.BackColor = System.Drawing.Color.White
        '
        'SplitContainerVertical.Panel2
        '
        Me.SplitContainerVertical.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainerVertical.Size = New System.Drawing.Size(759, 408)
        Me.SplitContainerVertical.SplitterDistance = 123
        Me.SplitContainerVertical.SplitterWidth = 8
        Me.SplitContainerVertical.TabIndex = 0
        '
        'frmThreePartsAsTBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(759, 485)
        Me.Controls.Add(Me.SplitContainerHorizontal)
        Me.Name = "frmThreePartsAsTBase"
        Me.Text = "frmThreePartsAsTBase"
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        CType(Me.SplitContainerVertical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerVertical.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents SplitContainerHorizontal As SplitContainer
    Protected WithEvents SplitContainerVertical As SplitContainer
End Class
