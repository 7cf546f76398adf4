<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDienosAtaskaita
    Inherits cytano.frmTopPanelBottomDGV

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
        Me.laDate = New System.Windows.Forms.Label()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.btnPreview = New System.Windows.Forms.Button()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel1.SuspendLayout()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        Me.SuspendLayout()
        '
        'ucdgvList
        '
        Me.ucdgvList.Size = New System.Drawing.Size(984, 480)
        '
        'SplitContainerHorizontal
        '
        '
        'SplitContainerHorizontal.Panel1
        '
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.dtpDate)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laDate)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(984, 561)
        Me.SplitContainerHorizontal.SplitterDistance = 55
        '
        'laDate
        '
        Me.laDate.AutoSize = True
        Me.laDate.Location = New System.Drawing.Point(8, 10)
        Me.laDate.Name = "laDate"
        Me.laDate.Size = New System.Drawing.Size(30, 13)
        Me.laDate.TabIndex = 0
        Me.laDate.Text = "Data"
        '
        'dtpDate
        '
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate.Location = New System.Drawing.Point(8, 27)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(92, 20)
        Me.dtpDate.TabIndex = 1
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(120, 25)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(140, 23)
        Me.btnPreview.TabIndex = 2
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'frmDienosAtaskaita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Name = "frmDienosAtaskaita"
        Me.Text = "Dienos darbų ataskaita"
        Me.SplitContainerHorizontal.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel1.PerformLayout()
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents laDate As System.Windows.Forms.Label
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnPreview As System.Windows.Forms.Button
End Class
