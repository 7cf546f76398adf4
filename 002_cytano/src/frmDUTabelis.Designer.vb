<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDUTabelis
    Inherits ValsaTix.frmAny

    'Form overrides dispose to clean up the component list.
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbProjektas = New System.Windows.Forms.ComboBox()
        Me.btnObjektai = New System.Windows.Forms.Button()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.cbDarbuotojas = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtEnd = New System.Windows.Forms.DateTimePicker()
        Me.dtStart = New System.Windows.Forms.DateTimePicker()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLaikSuma = New System.Windows.Forms.Label()
        Me.lblSumKat = New System.Windows.Forms.Label()
        Me.lblTarifai = New System.Windows.Forms.Label()
        Me.lblSumaAtlyg = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cbProjektas)
        Me.Panel1.Controls.Add(Me.btnObjektai)
        Me.Panel1.Controls.Add(Me.chkAll)
        Me.Panel1.Controls.Add(Me.btnDel)
        Me.Panel1.Controls.Add(Me.btnPreview)
        Me.Panel1.Controls.Add(Me.cbDarbuotojas)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.dtEnd)
        Me.Panel1.Controls.Add(Me.dtStart)
        Me.Panel1.Location = New System.Drawing.Point(13, 13)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(661, 77)
        Me.Panel1.TabIndex = 1007
        '
        'btnExit
        '
        Me.btnExit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnExit.Location = New System.Drawing.Point(492, 43)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(89, 23)
        Me.btnExit.TabIndex = 1029
        Me.btnExit.Text = "Išeiti"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 17)
        Me.Label2.TabIndex = 1028
        Me.Label2.Text = "Projektas"
        '
        'cbProjektas
        '
        Me.cbProjektas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbProjektas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbProjektas.FormattingEnabled = True
        Me.cbProjektas.Location = New System.Drawing.Point(83, 44)
        Me.cbProjektas.Name = "cbProjektas"
        Me.cbProjektas.Size = New System.Drawing.Size(197, 24)
        Me.cbProjektas.TabIndex = 1027
        '
        'btnObjektai
        '
        Me.btnObjektai.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnObjektai.Location = New System.Drawing.Point(394, 43)
        Me.btnObjektai.Name = "btnObjektai"
        Me.btnObjektai.Size = New System.Drawing.Size(89, 23)
        Me.btnObjektai.TabIndex = 1026
        Me.btnObjektai.Text = "Objektai"
        Me.btnObjektai.UseVisualStyleBackColor = True
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(597, 45)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(52, 21)
        Me.chkAll.TabIndex = 1025
        Me.chkAll.Text = "Visi"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDel.Location = New System.Drawing.Point(551, 9)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(89, 23)
        Me.btnDel.TabIndex = 1024
        Me.btnDel.Text = "Trinti"
        Me.btnDel.UseVisualStyleBackColor = True
        Me.btnDel.Visible = False
        '
        'btnPreview
        '
        Me.btnPreview.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreview.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPreview.Location = New System.Drawing.Point(298, 45)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(89, 23)
        Me.btnPreview.TabIndex = 1022
        Me.btnPreview.Text = "Peržiūrėti !"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'cbDarbuotojas
        '
        Me.cbDarbuotojas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbDarbuotojas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbDarbuotojas.FormattingEnabled = True
        Me.cbDarbuotojas.Location = New System.Drawing.Point(298, 8)
        Me.cbDarbuotojas.Name = "cbDarbuotojas"
        Me.cbDarbuotojas.Size = New System.Drawing.Size(197, 24)
        Me.cbDarbuotojas.TabIndex = 1018
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(151, 12)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 17)
        Me.Label5.TabIndex = 1005
        Me.Label5.Text = "Iki"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(8, 12)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 17)
        Me.Label4.TabIndex = 1004
        Me.Label4.Text = "Nuo"
        '
        'dtEnd
        '
        Me.dtEnd.CustomFormat = "yyyy-MM-dd"
        Me.dtEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtEnd.Location = New System.Drawing.Point(183, 10)
        Me.dtEnd.Margin = New System.Windows.Forms.Padding(4)
        Me.dtEnd.Name = "dtEnd"
        Me.dtEnd.Size = New System.Drawing.Size(97, 22)
        Me.dtEnd.TabIndex = 22
        '
        'dtStart
        '
        Me.dtStart.CustomFormat = "yyyy-MM-dd"
        Me.dtStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtStart.Location = New System.Drawing.Point(52, 10)
        Me.dtStart.Margin = New System.Windows.Forms.Padding(4)
        Me.dtStart.Name = "dtStart"
        Me.dtStart.Size = New System.Drawing.Size(96, 22)
        Me.dtStart.TabIndex = 21
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 106)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 51
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.Size = New System.Drawing.Size(1202, 511)
        Me.DataGridView1.TabIndex = 1008
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.Label1.Location = New System.Drawing.Point(666, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 18)
        Me.Label1.TabIndex = 1009
        Me.Label1.Text = "Laikas(viso)"
        '
        'lblLaikSuma
        '
        Me.lblLaikSuma.AutoSize = True
        Me.lblLaikSuma.Location = New System.Drawing.Point(757, 7)
        Me.lblLaikSuma.Name = "lblLaikSuma"
        Me.lblLaikSuma.Size = New System.Drawing.Size(28, 17)
        Me.lblLaikSuma.TabIndex = 1010
        Me.lblLaikSuma.Text = "     "
        '
        'lblSumKat
        '
        Me.lblSumKat.AutoSize = True
        Me.lblSumKat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.lblSumKat.Location = New System.Drawing.Point(669, 27)
        Me.lblSumKat.Name = "lblSumKat"
        Me.lblSumKat.Size = New System.Drawing.Size(40, 18)
        Me.lblSumKat.TabIndex = 1011
        Me.lblSumKat.Text = "        "
        '
        'lblTarifai
        '
        Me.lblTarifai.AutoSize = True
        Me.lblTarifai.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.lblTarifai.Location = New System.Drawing.Point(668, 52)
        Me.lblTarifai.Name = "lblTarifai"
        Me.lblTarifai.Size = New System.Drawing.Size(40, 18)
        Me.lblTarifai.TabIndex = 1012
        Me.lblTarifai.Text = "        "
        '
        'lblSumaAtlyg
        '
        Me.lblSumaAtlyg.AutoSize = True
        Me.lblSumaAtlyg.Location = New System.Drawing.Point(874, 7)
        Me.lblSumaAtlyg.Name = "lblSumaAtlyg"
        Me.lblSumaAtlyg.Size = New System.Drawing.Size(28, 17)
        Me.lblSumaAtlyg.TabIndex = 1013
        Me.lblSumaAtlyg.Text = "     "
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.lblSumaAtlyg)
        Me.Panel2.Controls.Add(Me.lblLaikSuma)
        Me.Panel2.Controls.Add(Me.lblTarifai)
        Me.Panel2.Controls.Add(Me.lblSumKat)
        Me.Panel2.Location = New System.Drawing.Point(13, 639)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1201, 78)
        Me.Panel2.TabIndex = 1014
        '
        'frmDUTabelis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1226, 723)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmDUTabelis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDU_Tebelis"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents chkAll As CheckBox
    Friend WithEvents btnDel As Button
    Friend WithEvents btnPreview As Button
    Friend WithEvents cbDarbuotojas As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents dtEnd As DateTimePicker
    Friend WithEvents dtStart As DateTimePicker
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents btnObjektai As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblLaikSuma As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cbProjektas As ComboBox
    Friend WithEvents lblSumKat As Label
    Friend WithEvents lblTarifai As Label
    Friend WithEvents lblSumaAtlyg As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnExit As Button
End Class
