<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSubgrProdCapacPerWeeks
    Inherits cytano.frmTopPanelBottomDGV

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnConfirm = New System.Windows.Forms.Button()
        Me.cmbGroup = New System.Windows.Forms.ComboBox()
        Me.laGroup = New System.Windows.Forms.Label()
        Me.laFromWeek = New System.Windows.Forms.Label()
        Me.cmbFromWeek = New System.Windows.Forms.ComboBox()
        Me.laToWeek = New System.Windows.Forms.Label()
        Me.cmbToWeek = New System.Windows.Forms.ComboBox()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel1.SuspendLayout()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        Me.SuspendLayout()
        '
        'ucdgvList
        '
        Me.ucdgvList.Size = New System.Drawing.Size(1317, 374)
        '
        'SplitContainerHorizontal
        '
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbToWeek)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laToWeek)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbFromWeek)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laFromWeek)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.btnConfirm)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.cmbGroup)
        Me.SplitContainerHorizontal.Panel1.Controls.Add(Me.laGroup)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(1317, 424)
        Me.SplitContainerHorizontal.SplitterDistance = 44
        '
        'btnConfirm
        '
        Me.btnConfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.btnConfirm.Location = New System.Drawing.Point(1012, 13)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(205, 23)
        Me.btnConfirm.TabIndex = 24
        Me.btnConfirm.Text = "Patvirtinti"
        Me.btnConfirm.UseVisualStyleBackColor = True
        '
        'cmbGroup
        '
        Me.cmbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroup.FormattingEnabled = True
        Me.cmbGroup.Location = New System.Drawing.Point(62, 15)
        Me.cmbGroup.Name = "cmbGroup"
        Me.cmbGroup.Size = New System.Drawing.Size(205, 21)
        Me.cmbGroup.TabIndex = 22
        Me.cmbGroup.Tag = "laGroup"
        '
        'laGroup
        '
        Me.laGroup.AutoSize = True
        Me.laGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.laGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laGroup.Location = New System.Drawing.Point(9, 18)
        Me.laGroup.Name = "laGroup"
        Me.laGroup.Size = New System.Drawing.Size(36, 13)
        Me.laGroup.TabIndex = 21
        Me.laGroup.Text = "Grupė"
        '
        'laFromWeek
        '
        Me.laFromWeek.AutoSize = True
        Me.laFromWeek.Cursor = System.Windows.Forms.Cursors.Default
        Me.laFromWeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laFromWeek.Location = New System.Drawing.Point(374, 18)
        Me.laFromWeek.Name = "laFromWeek"
        Me.laFromWeek.Size = New System.Drawing.Size(69, 13)
        Me.laFromWeek.TabIndex = 25
        Me.laFromWeek.Text = "Savaitės nuo"
        '
        'cmbFromWeek
        '
        Me.cmbFromWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFromWeek.FormattingEnabled = True
        Me.cmbFromWeek.Location = New System.Drawing.Point(449, 15)
        Me.cmbFromWeek.Name = "cmbFromWeek"
        Me.cmbFromWeek.Size = New System.Drawing.Size(205, 21)
        Me.cmbFromWeek.TabIndex = 26
        Me.cmbFromWeek.Tag = ""
        '
        'laToWeek
        '
        Me.laToWeek.AutoSize = True
        Me.laToWeek.Cursor = System.Windows.Forms.Cursors.Default
        Me.laToWeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laToWeek.Location = New System.Drawing.Point(660, 18)
        Me.laToWeek.Name = "laToWeek"
        Me.laToWeek.Size = New System.Drawing.Size(17, 13)
        Me.laToWeek.TabIndex = 27
        Me.laToWeek.Text = "iki"
        '
        'cmbToWeek
        '
        Me.cmbToWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbToWeek.FormattingEnabled = True
        Me.cmbToWeek.Location = New System.Drawing.Point(683, 15)
        Me.cmbToWeek.Name = "cmbToWeek"
        Me.cmbToWeek.Size = New System.Drawing.Size(205, 21)
        Me.cmbToWeek.TabIndex = 28
        Me.cmbToWeek.Tag = ""
        '
        'frmSubgrProdCapacPerWeeks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1317, 424)
        Me.Name = "frmSubgrProdCapacPerWeeks"
        Me.Text = "Gamybiniai pajėgumai"
        Me.SplitContainerHorizontal.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel1.PerformLayout()
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnConfirm As Button
    Friend WithEvents cmbGroup As ComboBox
    Friend WithEvents laGroup As Label
    Friend WithEvents cmbToWeek As ComboBox
    Friend WithEvents laToWeek As Label
    Friend WithEvents cmbFromWeek As ComboBox
    Friend WithEvents laFromWeek As Label
End Class
