<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDGV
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.paTop = New System.Windows.Forms.Panel()
        Me.dgvVelroroDGV = New System.Windows.Forms.DataGridView()
        Me.paBottom = New System.Windows.Forms.Panel()
        Me.laDataGridViewHint = New System.Windows.Forms.Label()
        Me.laFilterCondition = New System.Windows.Forms.Label()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnMenuExport = New RenraRel.ucMenuButton()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.cmsMenuButton = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.paTop.SuspendLayout()
        CType(Me.dgvVelroroDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.paBottom.SuspendLayout()
        Me.flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'paTop
        '
        Me.paTop.BackColor = System.Drawing.SystemColors.Control
        Me.paTop.Controls.Add(Me.dgvVelroroDGV)
        Me.paTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.paTop.Location = New System.Drawing.Point(0, 0)
        Me.paTop.Name = "paTop"
        Me.paTop.Size = New System.Drawing.Size(661, 244)
        Me.paTop.TabIndex = 0
        '
        'dgvVelroroDGV
        '
        Me.dgvVelroroDGV.AllowUserToAddRows = False
        Me.dgvVelroroDGV.AllowUserToDeleteRows = False
        Me.dgvVelroroDGV.AllowUserToOrderColumns = True
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.dgvVelroroDGV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvVelroroDGV.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvVelroroDGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvVelroroDGV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvVelroroDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVelroroDGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVelroroDGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvVelroroDGV.GridColor = System.Drawing.SystemColors.Control
        Me.dgvVelroroDGV.Location = New System.Drawing.Point(0, 0)
        Me.dgvVelroroDGV.Name = "dgvVelroroDGV"
        Me.dgvVelroroDGV.RowHeadersWidth = 25
        Me.dgvVelroroDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVelroroDGV.Size = New System.Drawing.Size(661, 244)
        Me.dgvVelroroDGV.TabIndex = 2
        '
        'paBottom
        '
        Me.paBottom.BackColor = System.Drawing.SystemColors.Control
        Me.paBottom.Controls.Add(Me.laDataGridViewHint)
        Me.paBottom.Controls.Add(Me.laFilterCondition)
        Me.paBottom.Controls.Add(Me.flpButtons)
        Me.paBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.paBottom.Location = New System.Drawing.Point(0, 244)
        Me.paBottom.Name = "paBottom"
        Me.paBottom.Size = New System.Drawing.Size(661, 45)
        Me.paBottom.TabIndex = 1
        '
        'laDataGridViewHint
        '
        Me.laDataGridViewHint.AutoSize = True
        Me.laDataGridViewHint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laDataGridViewHint.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.laDataGridViewHint.Location = New System.Drawing.Point(3, 28)
        Me.laDataGridViewHint.Name = "laDataGridViewHint"
        Me.laDataGridViewHint.Size = New System.Drawing.Size(0, 13)
        Me.laDataGridViewHint.TabIndex = 2
        '
        'laFilterCondition
        '
        Me.laFilterCondition.AutoSize = True
        Me.laFilterCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laFilterCondition.ForeColor = System.Drawing.SystemColors.Highlight
        Me.laFilterCondition.Location = New System.Drawing.Point(3, 11)
        Me.laFilterCondition.Name = "laFilterCondition"
        Me.laFilterCondition.Size = New System.Drawing.Size(0, 13)
        Me.laFilterCondition.TabIndex = 1
        '
        'flpButtons
        '
        Me.flpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpButtons.BackColor = System.Drawing.SystemColors.Control
        Me.flpButtons.Controls.Add(Me.btnMenuExport)
        Me.flpButtons.Controls.Add(Me.btnPrint)
        Me.flpButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.flpButtons.Location = New System.Drawing.Point(344, 7)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(317, 30)
        Me.flpButtons.TabIndex = 0
        '
        'btnMenuExport
        '
        Me.btnMenuExport.Location = New System.Drawing.Point(164, 3)
        Me.btnMenuExport.Menu = Nothing
        Me.btnMenuExport.Name = "btnMenuExport"
        Me.btnMenuExport.Size = New System.Drawing.Size(150, 22)
        Me.btnMenuExport.TabIndex = 4
        Me.btnMenuExport.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(8, 3)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(150, 22)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'cmsMenuButton
        '
        Me.cmsMenuButton.Name = "cmsMenuButton"
        Me.cmsMenuButton.Size = New System.Drawing.Size(61, 4)
        '
        'ucDGV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.paTop)
        Me.Controls.Add(Me.paBottom)
        Me.Name = "ucDGV"
        Me.Size = New System.Drawing.Size(661, 289)
        Me.paTop.ResumeLayout(False)
        CType(Me.dgvVelroroDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.paBottom.ResumeLayout(False)
        Me.paBottom.PerformLayout()
        Me.flpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents paTop As System.Windows.Forms.Panel
    Friend WithEvents paBottom As System.Windows.Forms.Panel
    Friend WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents dgvVelroroDGV As System.Windows.Forms.DataGridView
    Friend WithEvents laDataGridViewHint As System.Windows.Forms.Label
    Friend WithEvents laFilterCondition As System.Windows.Forms.Label
    Friend WithEvents btnMenuExport As RenraRel.ucMenuButton
    Friend WithEvents cmsMenuButton As System.Windows.Forms.ContextMenuStrip

End Class
