<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEmailRtfBody
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.rtbEmailBody = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'rtbEmailBody
        '
        Me.rtbEmailBody.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbEmailBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbEmailBody.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.rtbEmailBody.Location = New System.Drawing.Point(0, 0)
        Me.rtbEmailBody.Name = "rtbEmailBody"
        Me.rtbEmailBody.Size = New System.Drawing.Size(333, 411)
        Me.rtbEmailBody.TabIndex = 0
        Me.rtbEmailBody.Text = ""
        Me.rtbEmailBody.WordWrap = False
        '
        'ucEmailRtfBody
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rtbEmailBody)
        Me.Name = "ucEmailRtfBody"
        Me.Size = New System.Drawing.Size(333, 411)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbEmailBody As System.Windows.Forms.RichTextBox

End Class
