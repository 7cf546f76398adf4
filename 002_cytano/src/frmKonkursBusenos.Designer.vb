<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKonkursBusenos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKonkursBusenos))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ChkIstorija = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbCustomers = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbProjects = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClearCustomers = New System.Windows.Forms.Button()
        Me.btnClearProjects = New System.Windows.Forms.Button()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.dtpStart = New System.Windows.Forms.DateTimePicker()
        Me.lblTid = New System.Windows.Forms.Label()
        Me.txtTid = New System.Windows.Forms.TextBox()
        Me.cbDarbuotojas = New System.Windows.Forms.ComboBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbBusena = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbSalis = New System.Windows.Forms.ComboBox()
        Me.chkLaikas = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkLaikas)
        Me.Panel1.Controls.Add(Me.ChkIstorija)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cbCustomers)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cbProjects)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnClearCustomers)
        Me.Panel1.Controls.Add(Me.btnClearProjects)
        Me.Panel1.Controls.Add(Me.dtpEnd)
        Me.Panel1.Controls.Add(Me.dtpStart)
        Me.Panel1.Location = New System.Drawing.Point(13, 13)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(587, 101)
        Me.Panel1.TabIndex = 1004
        '
        'ChkIstorija
        '
        Me.ChkIstorija.AutoSize = True
        Me.ChkIstorija.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChkIstorija.Location = New System.Drawing.Point(344, 69)
        Me.ChkIstorija.Name = "ChkIstorija"
        Me.ChkIstorija.Size = New System.Drawing.Size(135, 21)
        Me.ChkIstorija.TabIndex = 1021
        Me.ChkIstorija.Text = "su būklės istorija"
        Me.ChkIstorija.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(205, 74)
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
        Me.Label4.Location = New System.Drawing.Point(62, 74)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 17)
        Me.Label4.TabIndex = 1004
        Me.Label4.Text = "Nuo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(11, 73)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 17)
        Me.Label3.TabIndex = 1003
        Me.Label3.Text = "Data"
        '
        'cbCustomers
        '
        Me.cbCustomers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCustomers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCustomers.FormattingEnabled = True
        Me.cbCustomers.Location = New System.Drawing.Point(99, 4)
        Me.cbCustomers.Margin = New System.Windows.Forms.Padding(4)
        Me.cbCustomers.Name = "cbCustomers"
        Me.cbCustomers.Size = New System.Drawing.Size(439, 24)
        Me.cbCustomers.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(11, 42)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 17)
        Me.Label2.TabIndex = 1002
        Me.Label2.Text = "Projektas"
        '
        'cbProjects
        '
        Me.cbProjects.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbProjects.FormattingEnabled = True
        Me.cbProjects.Location = New System.Drawing.Point(99, 37)
        Me.cbProjects.Margin = New System.Windows.Forms.Padding(4)
        Me.cbProjects.Name = "cbProjects"
        Me.cbProjects.Size = New System.Drawing.Size(439, 24)
        Me.cbProjects.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(11, 10)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 17)
        Me.Label1.TabIndex = 1001
        Me.Label1.Text = "Užsakovas"
        '
        'btnClearCustomers
        '
        Me.btnClearCustomers.Image = Global.cytano.My.Resources.Resources.Close_16x
        Me.btnClearCustomers.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClearCustomers.Location = New System.Drawing.Point(547, 4)
        Me.btnClearCustomers.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClearCustomers.Name = "btnClearCustomers"
        Me.btnClearCustomers.Size = New System.Drawing.Size(29, 26)
        Me.btnClearCustomers.TabIndex = 11
        Me.btnClearCustomers.UseVisualStyleBackColor = True
        '
        'btnClearProjects
        '
        Me.btnClearProjects.Image = Global.cytano.My.Resources.Resources.Close_16x
        Me.btnClearProjects.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClearProjects.Location = New System.Drawing.Point(547, 37)
        Me.btnClearProjects.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClearProjects.Name = "btnClearProjects"
        Me.btnClearProjects.Size = New System.Drawing.Size(29, 26)
        Me.btnClearProjects.TabIndex = 13
        Me.btnClearProjects.UseVisualStyleBackColor = True
        '
        'dtpEnd
        '
        Me.dtpEnd.CustomFormat = "yyyy-MM-dd"
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.Location = New System.Drawing.Point(233, 69)
        Me.dtpEnd.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(101, 22)
        Me.dtpEnd.TabIndex = 22
        '
        'dtpStart
        '
        Me.dtpStart.CustomFormat = "yyyy-MM-dd"
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStart.Location = New System.Drawing.Point(101, 69)
        Me.dtpStart.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(99, 22)
        Me.dtpStart.TabIndex = 21
        '
        'lblTid
        '
        Me.lblTid.AutoSize = True
        Me.lblTid.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTid.Location = New System.Drawing.Point(1055, 13)
        Me.lblTid.Name = "lblTid"
        Me.lblTid.Size = New System.Drawing.Size(28, 17)
        Me.lblTid.TabIndex = 1019
        Me.lblTid.Text = "Tid"
        '
        'txtTid
        '
        Me.txtTid.Location = New System.Drawing.Point(1087, 12)
        Me.txtTid.Name = "txtTid"
        Me.txtTid.Size = New System.Drawing.Size(57, 22)
        Me.txtTid.TabIndex = 1018
        '
        'cbDarbuotojas
        '
        Me.cbDarbuotojas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbDarbuotojas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbDarbuotojas.FormattingEnabled = True
        Me.cbDarbuotojas.Location = New System.Drawing.Point(724, 15)
        Me.cbDarbuotojas.Name = "cbDarbuotojas"
        Me.cbDarbuotojas.Size = New System.Drawing.Size(121, 24)
        Me.cbDarbuotojas.TabIndex = 1016
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Info
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblMessage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblMessage.Location = New System.Drawing.Point(848, 42)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(62, 25)
        Me.lblMessage.TabIndex = 1015
        Me.lblMessage.Text = "ccccc"
        '
        'btnPrint
        '
        Me.btnPrint.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPrint.Location = New System.Drawing.Point(740, 78)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(89, 28)
        Me.btnPrint.TabIndex = 1014
        Me.btnPrint.Text = "ExportExel"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreview.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPreview.Location = New System.Drawing.Point(631, 78)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(89, 28)
        Me.btnPreview.TabIndex = 1012
        Me.btnPreview.Text = "Peržiūrėti !"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnSettings
        '
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.BackColor = System.Drawing.SystemColors.Control
        Me.btnSettings.FlatAppearance.BorderSize = 0
        Me.btnSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSettings.Image = Global.cytano.My.Resources.Resources.settings_32x32
        Me.btnSettings.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSettings.Location = New System.Drawing.Point(1121, 37)
        Me.btnSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(49, 44)
        Me.btnSettings.TabIndex = 1013
        Me.btnSettings.UseVisualStyleBackColor = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(13, 118)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(8, 8, 8, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 51
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(1418, 511)
        Me.DataGridView1.TabIndex = 1020
        Me.DataGridView1.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(631, 18)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 17)
        Me.Label6.TabIndex = 1021
        Me.Label6.Text = "Pardavėjas"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(635, 47)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 17)
        Me.Label7.TabIndex = 1022
        Me.Label7.Text = "Būklė"
        '
        'cbBusena
        '
        Me.cbBusena.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbBusena.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbBusena.FormattingEnabled = True
        Me.cbBusena.Location = New System.Drawing.Point(724, 45)
        Me.cbBusena.Name = "cbBusena"
        Me.cbBusena.Size = New System.Drawing.Size(121, 24)
        Me.cbBusena.TabIndex = 1023
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(866, 17)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 17)
        Me.Label8.TabIndex = 1024
        Me.Label8.Text = "Šalis"
        '
        'cbSalis
        '
        Me.cbSalis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbSalis.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbSalis.FormattingEnabled = True
        Me.cbSalis.Location = New System.Drawing.Point(911, 14)
        Me.cbSalis.Name = "cbSalis"
        Me.cbSalis.Size = New System.Drawing.Size(121, 24)
        Me.cbSalis.TabIndex = 1025
        '
        'chkLaikas
        '
        Me.chkLaikas.AutoSize = True
        Me.chkLaikas.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkLaikas.Location = New System.Drawing.Point(485, 70)
        Me.chkLaikas.Name = "chkLaikas"
        Me.chkLaikas.Size = New System.Drawing.Size(78, 21)
        Me.chkLaikas.TabIndex = 1022
        Me.chkLaikas.Text = "su laiku"
        Me.chkLaikas.UseVisualStyleBackColor = True
        '
        'frmKonkursBusenos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1476, 676)
        Me.Controls.Add(Me.cbSalis)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbBusena)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.lblTid)
        Me.Controls.Add(Me.txtTid)
        Me.Controls.Add(Me.cbDarbuotojas)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmKonkursBusenos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmKonkursBusenos"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbCustomers As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbProjects As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClearCustomers As System.Windows.Forms.Button
    Friend WithEvents btnClearProjects As System.Windows.Forms.Button
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTid As System.Windows.Forms.Label
    Friend WithEvents txtTid As System.Windows.Forms.TextBox
    Friend WithEvents cbDarbuotojas As System.Windows.Forms.ComboBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ChkIstorija As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbBusena As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbSalis As System.Windows.Forms.ComboBox
    Friend WithEvents chkLaikas As System.Windows.Forms.CheckBox
End Class
