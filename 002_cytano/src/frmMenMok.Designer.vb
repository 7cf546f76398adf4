<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenMok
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
        Me.laYear = New System.Windows.Forms.Label()
        Me.nudYear = New System.Windows.Forms.NumericUpDown()
        Me.laMonth = New System.Windows.Forms.Label()
        Me.nudMonth = New System.Windows.Forms.NumericUpDown()
        Me.btnPreview = New System.Windows.Forms.Button()
        CType(Me.nudYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMonth, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.nudMonth)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laMonth)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.nudYear)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laYear)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(984, 561)
        Me.SplitContainerHorizontal.SplitterDistance = 55
        '
        'laYear
        '
        Me.laYear.AutoSize = True
        Me.laYear.Location = New System.Drawing.Point(8, 10)
        Me.laYear.Name = "laYear"
        Me.laYear.Size = New System.Drawing.Size(37, 13)
        Me.laYear.TabIndex = 0
        Me.laYear.Text = "Metai"
        '
        'nudYear
        '
        Me.nudYear.Location = New System.Drawing.Point(8, 27)
        Me.nudYear.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.nudYear.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudYear.Name = "nudYear"
        Me.nudYear.Size = New System.Drawing.Size(70, 20)
        Me.nudYear.TabIndex = 1
        Me.nudYear.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'laMonth
        '
        Me.laMonth.AutoSize = True
        Me.laMonth.Location = New System.Drawing.Point(90, 10)
        Me.laMonth.Name = "laMonth"
        Me.laMonth.Size = New System.Drawing.Size(45, 13)
        Me.laMonth.TabIndex = 2
        Me.laMonth.Text = "Mėnuo"
        '
        'nudMonth
        '
        Me.nudMonth.Location = New System.Drawing.Point(90, 27)
        Me.nudMonth.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nudMonth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMonth.Name = "nudMonth"
        Me.nudMonth.Size = New System.Drawing.Size(50, 20)
        Me.nudMonth.TabIndex = 3
        Me.nudMonth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(160, 25)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(140, 23)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'frmMenMok
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Name = "frmMenMok"
        Me.Text = "Atlyginimo mėnesio ataskaita ir algalapiai"
        Me.SplitContainerHorizontal.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel1.PerformLayout()
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        CType(Me.nudYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMonth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents laYear As System.Windows.Forms.Label
    Friend WithEvents nudYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents laMonth As System.Windows.Forms.Label
    Friend WithEvents nudMonth As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnPreview As System.Windows.Forms.Button
End Class
