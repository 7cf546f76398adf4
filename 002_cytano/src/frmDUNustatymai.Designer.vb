<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDUNustatymai
    Inherits ValsaTix.frmAny

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbNustatymai = New System.Windows.Forms.ComboBox()
        Me.btnClearProjects = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtNeisdirbtLaik = New System.Windows.Forms.TextBox()
        Me.txtKompens = New System.Windows.Forms.TextBox()
        Me.txtVirsvPoKetv = New System.Windows.Forms.TextBox()
        Me.txtVirsval = New System.Windows.Forms.TextBox()
        Me.txtExtra = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNormatyv = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.BtnNew = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnEnter = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBazinis = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtKategorija = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblAdrid = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnPreview)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cbNustatymai)
        Me.Panel1.Controls.Add(Me.btnClearProjects)
        Me.Panel1.Location = New System.Drawing.Point(4, 4)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(587, 68)
        Me.Panel1.TabIndex = 1007
        '
        'btnExit
        '
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnExit.Location = New System.Drawing.Point(473, 24)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(89, 28)
        Me.btnExit.TabIndex = 1021
        Me.btnExit.Text = "Išeiti"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreview.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPreview.Location = New System.Drawing.Point(364, 24)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(89, 28)
        Me.btnPreview.TabIndex = 1013
        Me.btnPreview.Text = "Peržiūrėti"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(11, 24)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 17)
        Me.Label2.TabIndex = 1002
        Me.Label2.Text = "Nustatymai"
        '
        'cbNustatymai
        '
        Me.cbNustatymai.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbNustatymai.FormattingEnabled = True
        Me.cbNustatymai.Location = New System.Drawing.Point(99, 19)
        Me.cbNustatymai.Margin = New System.Windows.Forms.Padding(4)
        Me.cbNustatymai.Name = "cbNustatymai"
        Me.cbNustatymai.Size = New System.Drawing.Size(197, 24)
        Me.cbNustatymai.TabIndex = 12
        '
        'btnClearProjects
        '
        Me.btnClearProjects.Image = My.Resources.Resources.Close_16x
        Me.btnClearProjects.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClearProjects.Location = New System.Drawing.Point(305, 19)
        Me.btnClearProjects.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClearProjects.Name = "btnClearProjects"
        Me.btnClearProjects.Size = New System.Drawing.Size(29, 26)
        Me.btnClearProjects.TabIndex = 13
        Me.btnClearProjects.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(4, 79)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 51
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.Size = New System.Drawing.Size(1154, 389)
        Me.DataGridView1.TabIndex = 1008
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.txtNeisdirbtLaik)
        Me.Panel2.Controls.Add(Me.txtKompens)
        Me.Panel2.Controls.Add(Me.txtVirsvPoKetv)
        Me.Panel2.Controls.Add(Me.txtVirsval)
        Me.Panel2.Controls.Add(Me.txtExtra)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.txtNormatyv)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.lblId)
        Me.Panel2.Controls.Add(Me.BtnNew)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.btnEnter)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtBazinis)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.txtKategorija)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Location = New System.Drawing.Point(4, 474)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1154, 126)
        Me.Panel2.TabIndex = 1023
        '
        'txtNeisdirbtLaik
        '
        Me.txtNeisdirbtLaik.Location = New System.Drawing.Point(451, 94)
        Me.txtNeisdirbtLaik.Name = "txtNeisdirbtLaik"
        Me.txtNeisdirbtLaik.Size = New System.Drawing.Size(128, 22)
        Me.txtNeisdirbtLaik.TabIndex = 9
        '
        'txtKompens
        '
        Me.txtKompens.Location = New System.Drawing.Point(451, 67)
        Me.txtKompens.Name = "txtKompens"
        Me.txtKompens.Size = New System.Drawing.Size(128, 22)
        Me.txtKompens.TabIndex = 8
        '
        'txtVirsvPoKetv
        '
        Me.txtVirsvPoKetv.Location = New System.Drawing.Point(451, 39)
        Me.txtVirsvPoKetv.Name = "txtVirsvPoKetv"
        Me.txtVirsvPoKetv.Size = New System.Drawing.Size(128, 22)
        Me.txtVirsvPoKetv.TabIndex = 7
        '
        'txtVirsval
        '
        Me.txtVirsval.Location = New System.Drawing.Point(451, 11)
        Me.txtVirsval.Name = "txtVirsval"
        Me.txtVirsval.Size = New System.Drawing.Size(128, 22)
        Me.txtVirsval.TabIndex = 6
        '
        'txtExtra
        '
        Me.txtExtra.Location = New System.Drawing.Point(118, 94)
        Me.txtExtra.Name = "txtExtra"
        Me.txtExtra.Size = New System.Drawing.Size(109, 22)
        Me.txtExtra.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(280, 94)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 17)
        Me.Label14.TabIndex = 1025
        Me.Label14.Text = "NeisdirbtasLaikas"
        '
        'txtNormatyv
        '
        Me.txtNormatyv.Location = New System.Drawing.Point(118, 68)
        Me.txtNormatyv.Name = "txtNormatyv"
        Me.txtNormatyv.Size = New System.Drawing.Size(108, 22)
        Me.txtNormatyv.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(278, 68)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 17)
        Me.Label13.TabIndex = 1024
        Me.Label13.Text = "Kompensacija"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(25, 42)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 17)
        Me.Label12.TabIndex = 1023
        Me.Label12.Text = "Bazinis"
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.Location = New System.Drawing.Point(1170, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(20, 17)
        Me.lblId.TabIndex = 1022
        Me.lblId.Text = "   "
        '
        'BtnNew
        '
        Me.BtnNew.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNew.Location = New System.Drawing.Point(705, 17)
        Me.BtnNew.Name = "BtnNew"
        Me.BtnNew.Size = New System.Drawing.Size(75, 23)
        Me.BtnNew.TabIndex = 11
        Me.BtnNew.Text = "Naujas"
        Me.BtnNew.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(25, 16)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 17)
        Me.Label6.TabIndex = 1007
        Me.Label6.Text = "Kategorija"
        '
        'btnEnter
        '
        Me.btnEnter.Location = New System.Drawing.Point(614, 17)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(75, 23)
        Me.btnEnter.TabIndex = 10
        Me.btnEnter.Text = "Įvesti"
        Me.btnEnter.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(25, 70)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 17)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Normatyvinis"
        '
        'txtBazinis
        '
        Me.txtBazinis.Location = New System.Drawing.Point(119, 41)
        Me.txtBazinis.Name = "txtBazinis"
        Me.txtBazinis.Size = New System.Drawing.Size(108, 22)
        Me.txtBazinis.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(278, 43)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(166, 17)
        Me.Label8.TabIndex = 1009
        Me.Label8.Text = "VirsvalandziaiPoKetvircio"
        '
        'txtKategorija
        '
        Me.txtKategorija.Location = New System.Drawing.Point(119, 13)
        Me.txtKategorija.Name = "txtKategorija"
        Me.txtKategorija.Size = New System.Drawing.Size(108, 22)
        Me.txtKategorija.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(278, 16)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 17)
        Me.Label9.TabIndex = 1010
        Me.Label9.Text = "Virsvalandziai"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(25, 95)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 17)
        Me.Label10.TabIndex = 1011
        Me.Label10.Text = "Ekstra"
        '
        'lblAdrid
        '
        Me.lblAdrid.AutoSize = True
        Me.lblAdrid.Location = New System.Drawing.Point(1120, 55)
        Me.lblAdrid.Name = "lblAdrid"
        Me.lblAdrid.Size = New System.Drawing.Size(24, 17)
        Me.lblAdrid.TabIndex = 1027
        Me.lblAdrid.Text = "    "
        '
        'frmDUNustatymai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(1156, 602)
        Me.Controls.Add(Me.lblAdrid)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmDUNustatymai"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DU_nustatymai"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnExit As Button
    Friend WithEvents btnPreview As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents cbNustatymai As ComboBox
    Friend WithEvents btnClearProjects As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Panel2 As Panel
    Friend WithEvents txtKompens As TextBox
    Friend WithEvents txtVirsvPoKetv As TextBox
    Friend WithEvents txtVirsval As TextBox
    Friend WithEvents txtExtra As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtNormatyv As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents lblId As Label
    Friend WithEvents BtnNew As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents btnEnter As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents txtBazinis As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtKategorija As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtNeisdirbtLaik As TextBox
    Friend WithEvents lblAdrid As Label
End Class
