<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTopPanelBottomDGVsMasterDetails
    Inherits cytano.frmThreeHorizParts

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
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalInner.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(558, 417)
        '
        'SplitContainerHorizontalInner
        '
        Me.SplitContainerHorizontalInner.Size = New System.Drawing.Size(558, 386)
        Me.SplitContainerHorizontalInner.SplitterDistance = 32
        '
        'frmTopPanelBottomDGVsMasterDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(558, 417)
        Me.Name = "frmTopPanelBottomDGVsMasterDetails"
        Me.Text = "frmTopPanelBottomDGVsMasterDetails"
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        CType(Me.SplitContainerHorizontalInner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalInner.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
