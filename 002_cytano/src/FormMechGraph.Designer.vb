<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormMechGraph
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMechGraph))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BReport = New System.Windows.Forms.Button()
        Me.BAddF = New System.Windows.Forms.Button()
        Me.DateTimePickerNuo = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerIki = New System.Windows.Forms.DateTimePicker()
        Me.BExport = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PanelFiltrai = New System.Windows.Forms.Panel()
        Me.checkboxVykdProj = New System.Windows.Forms.CheckBox()
        Me.checkboxVykd = New System.Windows.Forms.CheckBox()
        Me.ComboBoxVykd = New System.Windows.Forms.ComboBox()
        Me.lbLaikotarpis = New System.Windows.Forms.Label()
        Me.lbIki = New System.Windows.Forms.Label()
        Me.lbNuo = New System.Windows.Forms.Label()
        Me.CheckBoxMechGroup = New System.Windows.Forms.CheckBox()
        Me.ComboBoxMechGroup = New System.Windows.Forms.ComboBox()
        Me.checkboxProjektas = New System.Windows.Forms.CheckBox()
        Me.ComboBoxProj = New System.Windows.Forms.ComboBox()
        Me.checkboxUzsakovas = New System.Windows.Forms.CheckBox()
        Me.comboboxUzsakovas = New System.Windows.Forms.ComboBox()
        Me.lbFiltrai = New System.Windows.Forms.Label()
        Me.PanelMechFiltrai = New System.Windows.Forms.Panel()
        Me.rbNeparuosti = New System.Windows.Forms.RadioButton()
        Me.rbKonk = New System.Windows.Forms.RadioButton()
        Me.rbVisiUz = New System.Windows.Forms.RadioButton()
        Me.rbVisi = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelOther = New System.Windows.Forms.Panel()
        Me.BNext = New System.Windows.Forms.Button()
        Me.bSave = New System.Windows.Forms.Button()
        Me.cbNuoma = New System.Windows.Forms.CheckBox()
        Me.lbVykdName = New System.Windows.Forms.Label()
        Me.BDelete = New System.Windows.Forms.Button()
        Me.lbUzs = New System.Windows.Forms.Label()
        Me.lbUzsName = New System.Windows.Forms.Label()
        Me.lbVykd = New System.Windows.Forms.Label()
        Me.lbTime = New System.Windows.Forms.Label()
        Me.lbProjektas = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.comboboxProjectRight = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbName = New System.Windows.Forms.Label()
        Me.PanelGant = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.PanelPrideti = New System.Windows.Forms.Panel()
        Me.BClosePridetiPanel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LbMech = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBoxmechanizmasP = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LbVykdytojas = New System.Windows.Forms.Label()
        Me.dtpNuoP = New System.Windows.Forms.DateTimePicker()
        Me.dtpIkiP = New System.Windows.Forms.DateTimePicker()
        Me.ComboBoxVykdytojasP = New System.Windows.Forms.ComboBox()
        Me.LbProject = New System.Windows.Forms.Label()
        Me.BPrideti = New System.Windows.Forms.Button()
        Me.ComboBoxProjPrideti = New System.Windows.Forms.ComboBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.PanelFiltrai.SuspendLayout()
        Me.PanelMechFiltrai.SuspendLayout()
        Me.PanelOther.SuspendLayout()
        Me.PanelGant.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPrideti.SuspendLayout()
        Me.SuspendLayout()
        '
        'BReport
        '
        Me.BReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BReport.Location = New System.Drawing.Point(1323, 137)
        Me.BReport.Name = "BReport"
        Me.BReport.Size = New System.Drawing.Size(75, 23)
        Me.BReport.TabIndex = 16
        Me.BReport.Text = "Ataskaita"
        Me.BReport.UseVisualStyleBackColor = True
        '
        'BAddF
        '
        Me.BAddF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BAddF.Location = New System.Drawing.Point(1323, 166)
        Me.BAddF.Name = "BAddF"
        Me.BAddF.Size = New System.Drawing.Size(75, 23)
        Me.BAddF.TabIndex = 18
        Me.BAddF.Text = "Pridėti"
        Me.BAddF.UseVisualStyleBackColor = True
        Me.BAddF.Visible = False
        '
        'DateTimePickerNuo
        '
        Me.DateTimePickerNuo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerNuo.Location = New System.Drawing.Point(130, 94)
        Me.DateTimePickerNuo.Name = "DateTimePickerNuo"
        Me.DateTimePickerNuo.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePickerNuo.TabIndex = 23
        '
        'DateTimePickerIki
        '
        Me.DateTimePickerIki.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerIki.Location = New System.Drawing.Point(299, 94)
        Me.DateTimePickerIki.Name = "DateTimePickerIki"
        Me.DateTimePickerIki.Size = New System.Drawing.Size(131, 20)
        Me.DateTimePickerIki.TabIndex = 24
        '
        'BExport
        '
        Me.BExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BExport.Location = New System.Drawing.Point(1322, 526)
        Me.BExport.Name = "BExport"
        Me.BExport.Size = New System.Drawing.Size(127, 23)
        Me.BExport.TabIndex = 33
        Me.BExport.Text = "Eksportuoti į Word"
        Me.BExport.UseVisualStyleBackColor = True
        Me.BExport.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(1412, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(37, 36)
        Me.Button2.TabIndex = 41
        Me.Button2.UseVisualStyleBackColor = False
        '
        'PanelFiltrai
        '
        Me.PanelFiltrai.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFiltrai.Controls.Add(Me.checkboxVykdProj)
        Me.PanelFiltrai.Controls.Add(Me.checkboxVykd)
        Me.PanelFiltrai.Controls.Add(Me.ComboBoxVykd)
        Me.PanelFiltrai.Controls.Add(Me.lbLaikotarpis)
        Me.PanelFiltrai.Controls.Add(Me.lbIki)
        Me.PanelFiltrai.Controls.Add(Me.lbNuo)
        Me.PanelFiltrai.Controls.Add(Me.CheckBoxMechGroup)
        Me.PanelFiltrai.Controls.Add(Me.ComboBoxMechGroup)
        Me.PanelFiltrai.Controls.Add(Me.checkboxProjektas)
        Me.PanelFiltrai.Controls.Add(Me.ComboBoxProj)
        Me.PanelFiltrai.Controls.Add(Me.checkboxUzsakovas)
        Me.PanelFiltrai.Controls.Add(Me.comboboxUzsakovas)
        Me.PanelFiltrai.Controls.Add(Me.DateTimePickerNuo)
        Me.PanelFiltrai.Controls.Add(Me.DateTimePickerIki)
        Me.PanelFiltrai.Location = New System.Drawing.Point(12, 12)
        Me.PanelFiltrai.Name = "PanelFiltrai"
        Me.PanelFiltrai.Size = New System.Drawing.Size(675, 122)
        Me.PanelFiltrai.TabIndex = 22
        '
        'checkboxVykdProj
        '
        Me.checkboxVykdProj.AutoSize = True
        Me.checkboxVykdProj.Location = New System.Drawing.Point(529, 94)
        Me.checkboxVykdProj.Name = "checkboxVykdProj"
        Me.checkboxVykdProj.Size = New System.Drawing.Size(132, 17)
        Me.checkboxVykdProj.TabIndex = 59
        Me.checkboxVykdProj.Text = "Tik vykdytojo projektai"
        Me.checkboxVykdProj.UseVisualStyleBackColor = True
        '
        'checkboxVykd
        '
        Me.checkboxVykd.AutoSize = True
        Me.checkboxVykd.Location = New System.Drawing.Point(17, 42)
        Me.checkboxVykd.Name = "checkboxVykd"
        Me.checkboxVykd.Size = New System.Drawing.Size(68, 17)
        Me.checkboxVykd.TabIndex = 58
        Me.checkboxVykd.Text = "Vadovas"
        Me.checkboxVykd.UseVisualStyleBackColor = True
        '
        'ComboBoxVykd
        '
        Me.ComboBoxVykd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxVykd.FormattingEnabled = True
        Me.ComboBoxVykd.Location = New System.Drawing.Point(100, 40)
        Me.ComboBoxVykd.Name = "ComboBoxVykd"
        Me.ComboBoxVykd.Size = New System.Drawing.Size(230, 21)
        Me.ComboBoxVykd.TabIndex = 57
        '
        'lbLaikotarpis
        '
        Me.lbLaikotarpis.AutoSize = True
        Me.lbLaikotarpis.Location = New System.Drawing.Point(29, 97)
        Me.lbLaikotarpis.Name = "lbLaikotarpis"
        Me.lbLaikotarpis.Size = New System.Drawing.Size(58, 13)
        Me.lbLaikotarpis.TabIndex = 56
        Me.lbLaikotarpis.Text = "Laikotarpis"
        '
        'lbIki
        '
        Me.lbIki.AutoSize = True
        Me.lbIki.Location = New System.Drawing.Point(276, 100)
        Me.lbIki.Name = "lbIki"
        Me.lbIki.Size = New System.Drawing.Size(17, 13)
        Me.lbIki.TabIndex = 51
        Me.lbIki.Text = "iki"
        '
        'lbNuo
        '
        Me.lbNuo.AutoSize = True
        Me.lbNuo.Location = New System.Drawing.Point(97, 97)
        Me.lbNuo.Name = "lbNuo"
        Me.lbNuo.Size = New System.Drawing.Size(25, 13)
        Me.lbNuo.TabIndex = 43
        Me.lbNuo.Text = "nuo"
        '
        'CheckBoxMechGroup
        '
        Me.CheckBoxMechGroup.AutoSize = True
        Me.CheckBoxMechGroup.Location = New System.Drawing.Point(345, 18)
        Me.CheckBoxMechGroup.Name = "CheckBoxMechGroup"
        Me.CheckBoxMechGroup.Size = New System.Drawing.Size(116, 17)
        Me.CheckBoxMechGroup.TabIndex = 47
        Me.CheckBoxMechGroup.Text = "Mechanizmų grupė"
        Me.CheckBoxMechGroup.UseVisualStyleBackColor = True
        '
        'ComboBoxMechGroup
        '
        Me.ComboBoxMechGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMechGroup.FormattingEnabled = True
        Me.ComboBoxMechGroup.Location = New System.Drawing.Point(467, 16)
        Me.ComboBoxMechGroup.Name = "ComboBoxMechGroup"
        Me.ComboBoxMechGroup.Size = New System.Drawing.Size(194, 21)
        Me.ComboBoxMechGroup.TabIndex = 46
        '
        'checkboxProjektas
        '
        Me.checkboxProjektas.AutoSize = True
        Me.checkboxProjektas.Location = New System.Drawing.Point(17, 69)
        Me.checkboxProjektas.Name = "checkboxProjektas"
        Me.checkboxProjektas.Size = New System.Drawing.Size(70, 17)
        Me.checkboxProjektas.TabIndex = 45
        Me.checkboxProjektas.Text = "Projektas"
        Me.checkboxProjektas.UseVisualStyleBackColor = True
        '
        'ComboBoxProj
        '
        Me.ComboBoxProj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxProj.FormattingEnabled = True
        Me.ComboBoxProj.Location = New System.Drawing.Point(100, 67)
        Me.ComboBoxProj.Name = "ComboBoxProj"
        Me.ComboBoxProj.Size = New System.Drawing.Size(561, 21)
        Me.ComboBoxProj.TabIndex = 44
        '
        'checkboxUzsakovas
        '
        Me.checkboxUzsakovas.AutoSize = True
        Me.checkboxUzsakovas.Location = New System.Drawing.Point(17, 16)
        Me.checkboxUzsakovas.Name = "checkboxUzsakovas"
        Me.checkboxUzsakovas.Size = New System.Drawing.Size(79, 17)
        Me.checkboxUzsakovas.TabIndex = 43
        Me.checkboxUzsakovas.Text = "Užsakovas"
        Me.checkboxUzsakovas.UseVisualStyleBackColor = True
        '
        'comboboxUzsakovas
        '
        Me.comboboxUzsakovas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboboxUzsakovas.FormattingEnabled = True
        Me.comboboxUzsakovas.Location = New System.Drawing.Point(100, 14)
        Me.comboboxUzsakovas.Name = "comboboxUzsakovas"
        Me.comboboxUzsakovas.Size = New System.Drawing.Size(230, 21)
        Me.comboboxUzsakovas.TabIndex = 22
        '
        'lbFiltrai
        '
        Me.lbFiltrai.AutoSize = True
        Me.lbFiltrai.Location = New System.Drawing.Point(27, 7)
        Me.lbFiltrai.Name = "lbFiltrai"
        Me.lbFiltrai.Size = New System.Drawing.Size(31, 13)
        Me.lbFiltrai.TabIndex = 42
        Me.lbFiltrai.Text = "Filtrai"
        '
        'PanelMechFiltrai
        '
        Me.PanelMechFiltrai.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMechFiltrai.Controls.Add(Me.rbNeparuosti)
        Me.PanelMechFiltrai.Controls.Add(Me.rbKonk)
        Me.PanelMechFiltrai.Controls.Add(Me.rbVisiUz)
        Me.PanelMechFiltrai.Controls.Add(Me.rbVisi)
        Me.PanelMechFiltrai.Enabled = False
        Me.PanelMechFiltrai.Location = New System.Drawing.Point(693, 12)
        Me.PanelMechFiltrai.Name = "PanelMechFiltrai"
        Me.PanelMechFiltrai.Size = New System.Drawing.Size(134, 122)
        Me.PanelMechFiltrai.TabIndex = 52
        '
        'rbNeparuosti
        '
        Me.rbNeparuosti.AutoSize = True
        Me.rbNeparuosti.Location = New System.Drawing.Point(17, 85)
        Me.rbNeparuosti.Name = "rbNeparuosti"
        Me.rbNeparuosti.Size = New System.Drawing.Size(93, 17)
        Me.rbNeparuosti.TabIndex = 3
        Me.rbNeparuosti.Text = "Neparuošti už."
        Me.rbNeparuosti.UseVisualStyleBackColor = True
        '
        'rbKonk
        '
        Me.rbKonk.AutoSize = True
        Me.rbKonk.Location = New System.Drawing.Point(17, 64)
        Me.rbKonk.Name = "rbKonk"
        Me.rbKonk.Size = New System.Drawing.Size(98, 17)
        Me.rbKonk.TabIndex = 2
        Me.rbKonk.Text = "Konkuruojantys"
        Me.rbKonk.UseVisualStyleBackColor = True
        '
        'rbVisiUz
        '
        Me.rbVisiUz.AutoSize = True
        Me.rbVisiUz.Location = New System.Drawing.Point(17, 41)
        Me.rbVisiUz.Name = "rbVisiUz"
        Me.rbVisiUz.Size = New System.Drawing.Size(82, 17)
        Me.rbVisiUz.TabIndex = 1
        Me.rbVisiUz.Text = "Visi užsakyti"
        Me.rbVisiUz.UseVisualStyleBackColor = True
        '
        'rbVisi
        '
        Me.rbVisi.AutoSize = True
        Me.rbVisi.Checked = True
        Me.rbVisi.Location = New System.Drawing.Point(17, 18)
        Me.rbVisi.Name = "rbVisi"
        Me.rbVisi.Size = New System.Drawing.Size(41, 17)
        Me.rbVisi.TabIndex = 0
        Me.rbVisi.TabStop = True
        Me.rbVisi.Text = "Visi"
        Me.rbVisi.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(708, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Mechanizmų filtras"
        '
        'PanelOther
        '
        Me.PanelOther.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelOther.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOther.Controls.Add(Me.BNext)
        Me.PanelOther.Controls.Add(Me.bSave)
        Me.PanelOther.Controls.Add(Me.cbNuoma)
        Me.PanelOther.Controls.Add(Me.lbVykdName)
        Me.PanelOther.Controls.Add(Me.BDelete)
        Me.PanelOther.Controls.Add(Me.lbUzs)
        Me.PanelOther.Controls.Add(Me.lbUzsName)
        Me.PanelOther.Controls.Add(Me.lbVykd)
        Me.PanelOther.Controls.Add(Me.lbTime)
        Me.PanelOther.Controls.Add(Me.lbProjektas)
        Me.PanelOther.Controls.Add(Me.Label2)
        Me.PanelOther.Controls.Add(Me.Label3)
        Me.PanelOther.Controls.Add(Me.comboboxProjectRight)
        Me.PanelOther.Controls.Add(Me.DateTimePicker1)
        Me.PanelOther.Controls.Add(Me.DateTimePicker2)
        Me.PanelOther.Location = New System.Drawing.Point(833, 12)
        Me.PanelOther.Name = "PanelOther"
        Me.PanelOther.Size = New System.Drawing.Size(576, 122)
        Me.PanelOther.TabIndex = 52
        '
        'BNext
        '
        Me.BNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BNext.Location = New System.Drawing.Point(327, 51)
        Me.BNext.Name = "BNext"
        Me.BNext.Size = New System.Drawing.Size(75, 23)
        Me.BNext.TabIndex = 63
        Me.BNext.Text = "Kitas"
        Me.BNext.UseVisualStyleBackColor = True
        Me.BNext.Visible = False
        '
        'bSave
        '
        Me.bSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSave.Location = New System.Drawing.Point(408, 51)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(75, 23)
        Me.bSave.TabIndex = 62
        Me.bSave.Text = "Išsaugoti"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.Visible = False
        '
        'cbNuoma
        '
        Me.cbNuoma.AutoSize = True
        Me.cbNuoma.Location = New System.Drawing.Point(470, 86)
        Me.cbNuoma.Name = "cbNuoma"
        Me.cbNuoma.Size = New System.Drawing.Size(60, 17)
        Me.cbNuoma.TabIndex = 61
        Me.cbNuoma.Text = "Nuoma"
        Me.cbNuoma.UseVisualStyleBackColor = True
        '
        'lbVykdName
        '
        Me.lbVykdName.AutoSize = True
        Me.lbVykdName.Location = New System.Drawing.Point(92, 70)
        Me.lbVykdName.Name = "lbVykdName"
        Me.lbVykdName.Size = New System.Drawing.Size(58, 13)
        Me.lbVykdName.TabIndex = 60
        Me.lbVykdName.Text = "Vykdytojas"
        '
        'BDelete
        '
        Me.BDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BDelete.Location = New System.Drawing.Point(489, 51)
        Me.BDelete.Name = "BDelete"
        Me.BDelete.Size = New System.Drawing.Size(75, 23)
        Me.BDelete.TabIndex = 59
        Me.BDelete.Text = "Ištrinti"
        Me.BDelete.UseVisualStyleBackColor = True
        Me.BDelete.Visible = False
        '
        'lbUzs
        '
        Me.lbUzs.AutoSize = True
        Me.lbUzs.Location = New System.Drawing.Point(7, 45)
        Me.lbUzs.Name = "lbUzs"
        Me.lbUzs.Size = New System.Drawing.Size(63, 13)
        Me.lbUzs.TabIndex = 59
        Me.lbUzs.Text = "Užsakovas:"
        '
        'lbUzsName
        '
        Me.lbUzsName.AutoSize = True
        Me.lbUzsName.Location = New System.Drawing.Point(92, 45)
        Me.lbUzsName.Name = "lbUzsName"
        Me.lbUzsName.Size = New System.Drawing.Size(116, 13)
        Me.lbUzsName.TabIndex = 58
        Me.lbUzsName.Text = "Užsakovas/vairuotojas"
        '
        'lbVykd
        '
        Me.lbVykd.AutoSize = True
        Me.lbVykd.Location = New System.Drawing.Point(15, 67)
        Me.lbVykd.Name = "lbVykd"
        Me.lbVykd.Size = New System.Drawing.Size(52, 13)
        Me.lbVykd.TabIndex = 57
        Me.lbVykd.Text = "Vadovas:"
        '
        'lbTime
        '
        Me.lbTime.AutoSize = True
        Me.lbTime.Location = New System.Drawing.Point(7, 89)
        Me.lbTime.Name = "lbTime"
        Me.lbTime.Size = New System.Drawing.Size(61, 13)
        Me.lbTime.TabIndex = 56
        Me.lbTime.Text = "Laikotarpis:"
        '
        'lbProjektas
        '
        Me.lbProjektas.AutoSize = True
        Me.lbProjektas.Location = New System.Drawing.Point(13, 21)
        Me.lbProjektas.Name = "lbProjektas"
        Me.lbProjektas.Size = New System.Drawing.Size(54, 13)
        Me.lbProjektas.TabIndex = 55
        Me.lbProjektas.Text = "Projektas:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(280, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 13)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "iki"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(100, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "nuo"
        '
        'comboboxProjectRight
        '
        Me.comboboxProjectRight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboboxProjectRight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboboxProjectRight.Enabled = False
        Me.comboboxProjectRight.FormattingEnabled = True
        Me.comboboxProjectRight.Location = New System.Drawing.Point(95, 16)
        Me.comboboxProjectRight.Name = "comboboxProjectRight"
        Me.comboboxProjectRight.Size = New System.Drawing.Size(469, 21)
        Me.comboboxProjectRight.TabIndex = 44
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Enabled = False
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(131, 85)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker1.TabIndex = 23
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Enabled = False
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(316, 84)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(131, 20)
        Me.DateTimePicker2.TabIndex = 24
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(314, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(158, 13)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "(paspausti du kartus ant grafiko)"
        '
        'lbName
        '
        Me.lbName.AutoSize = True
        Me.lbName.Location = New System.Drawing.Point(843, 7)
        Me.lbName.Name = "lbName"
        Me.lbName.Size = New System.Drawing.Size(67, 13)
        Me.lbName.TabIndex = 54
        Me.lbName.Text = "Pavadinimas"
        '
        'PanelGant
        '
        Me.PanelGant.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelGant.Controls.Add(Me.DataGridView1)
        Me.PanelGant.Location = New System.Drawing.Point(12, 137)
        Me.PanelGant.Name = "PanelGant"
        Me.PanelGant.Size = New System.Drawing.Size(1304, 364)
        Me.PanelGant.TabIndex = 55
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(3, 4)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(1298, 358)
        Me.DataGridView1.TabIndex = 0
        '
        'PanelPrideti
        '
        Me.PanelPrideti.Controls.Add(Me.Label4)
        Me.PanelPrideti.Controls.Add(Me.BClosePridetiPanel)
        Me.PanelPrideti.Controls.Add(Me.Label5)
        Me.PanelPrideti.Controls.Add(Me.LbMech)
        Me.PanelPrideti.Controls.Add(Me.Label6)
        Me.PanelPrideti.Controls.Add(Me.ComboBoxmechanizmasP)
        Me.PanelPrideti.Controls.Add(Me.Label7)
        Me.PanelPrideti.Controls.Add(Me.LbVykdytojas)
        Me.PanelPrideti.Controls.Add(Me.dtpNuoP)
        Me.PanelPrideti.Controls.Add(Me.dtpIkiP)
        Me.PanelPrideti.Controls.Add(Me.ComboBoxVykdytojasP)
        Me.PanelPrideti.Controls.Add(Me.LbProject)
        Me.PanelPrideti.Controls.Add(Me.BPrideti)
        Me.PanelPrideti.Controls.Add(Me.ComboBoxProjPrideti)
        Me.PanelPrideti.Location = New System.Drawing.Point(12, 8)
        Me.PanelPrideti.Name = "PanelPrideti"
        Me.PanelPrideti.Size = New System.Drawing.Size(675, 127)
        Me.PanelPrideti.TabIndex = 57
        Me.PanelPrideti.Visible = False
        '
        'BClosePridetiPanel
        '
        Me.BClosePridetiPanel.Location = New System.Drawing.Point(644, 7)
        Me.BClosePridetiPanel.Name = "BClosePridetiPanel"
        Me.BClosePridetiPanel.Size = New System.Drawing.Size(24, 23)
        Me.BClosePridetiPanel.TabIndex = 67
        Me.BClosePridetiPanel.Text = "X"
        Me.BClosePridetiPanel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 66
        Me.Label5.Text = "Laikotarpis"
        '
        'LbMech
        '
        Me.LbMech.AutoSize = True
        Me.LbMech.Location = New System.Drawing.Point(11, 44)
        Me.LbMech.Name = "LbMech"
        Me.LbMech.Size = New System.Drawing.Size(72, 13)
        Me.LbMech.TabIndex = 63
        Me.LbMech.Text = "Mechanizmas"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(294, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "iki"
        '
        'ComboBoxmechanizmasP
        '
        Me.ComboBoxmechanizmasP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxmechanizmasP.FormattingEnabled = True
        Me.ComboBoxmechanizmasP.Location = New System.Drawing.Point(96, 36)
        Me.ComboBoxmechanizmasP.Name = "ComboBoxmechanizmasP"
        Me.ComboBoxmechanizmasP.Size = New System.Drawing.Size(531, 21)
        Me.ComboBoxmechanizmasP.TabIndex = 64
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(94, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(25, 13)
        Me.Label7.TabIndex = 64
        Me.Label7.Text = "nuo"
        '
        'LbVykdytojas
        '
        Me.LbVykdytojas.AutoSize = True
        Me.LbVykdytojas.Location = New System.Drawing.Point(11, 71)
        Me.LbVykdytojas.Name = "LbVykdytojas"
        Me.LbVykdytojas.Size = New System.Drawing.Size(58, 13)
        Me.LbVykdytojas.TabIndex = 61
        Me.LbVykdytojas.Text = "Vykdytojas"
        Me.LbVykdytojas.Visible = False
        '
        'dtpNuoP
        '
        Me.dtpNuoP.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNuoP.Location = New System.Drawing.Point(142, 93)
        Me.dtpNuoP.Name = "dtpNuoP"
        Me.dtpNuoP.Size = New System.Drawing.Size(140, 20)
        Me.dtpNuoP.TabIndex = 62
        '
        'dtpIkiP
        '
        Me.dtpIkiP.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpIkiP.Location = New System.Drawing.Point(327, 94)
        Me.dtpIkiP.Name = "dtpIkiP"
        Me.dtpIkiP.Size = New System.Drawing.Size(131, 20)
        Me.dtpIkiP.TabIndex = 63
        '
        'ComboBoxVykdytojasP
        '
        Me.ComboBoxVykdytojasP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxVykdytojasP.FormattingEnabled = True
        Me.ComboBoxVykdytojasP.Location = New System.Drawing.Point(96, 63)
        Me.ComboBoxVykdytojasP.Name = "ComboBoxVykdytojasP"
        Me.ComboBoxVykdytojasP.Size = New System.Drawing.Size(232, 21)
        Me.ComboBoxVykdytojasP.TabIndex = 62
        Me.ComboBoxVykdytojasP.Visible = False
        '
        'LbProject
        '
        Me.LbProject.AutoSize = True
        Me.LbProject.Location = New System.Drawing.Point(11, 17)
        Me.LbProject.Name = "LbProject"
        Me.LbProject.Size = New System.Drawing.Size(51, 13)
        Me.LbProject.TabIndex = 57
        Me.LbProject.Text = "Projektas"
        '
        'BPrideti
        '
        Me.BPrideti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BPrideti.Location = New System.Drawing.Point(596, 97)
        Me.BPrideti.Name = "BPrideti"
        Me.BPrideti.Size = New System.Drawing.Size(75, 23)
        Me.BPrideti.TabIndex = 60
        Me.BPrideti.Text = "Pridėti"
        Me.BPrideti.UseVisualStyleBackColor = True
        '
        'ComboBoxProjPrideti
        '
        Me.ComboBoxProjPrideti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxProjPrideti.FormattingEnabled = True
        Me.ComboBoxProjPrideti.Location = New System.Drawing.Point(96, 9)
        Me.ComboBoxProjPrideti.Name = "ComboBoxProjPrideti"
        Me.ComboBoxProjPrideti.Size = New System.Drawing.Size(531, 21)
        Me.ComboBoxProjPrideti.TabIndex = 57
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(15, 507)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(1298, 45)
        Me.RichTextBox1.TabIndex = 58
        Me.RichTextBox1.Text = ""
        '
        'FormMechGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1461, 561)
        Me.Controls.Add(Me.PanelPrideti)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.PanelGant)
        Me.Controls.Add(Me.lbName)
        Me.Controls.Add(Me.PanelOther)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PanelMechFiltrai)
        Me.Controls.Add(Me.lbFiltrai)
        Me.Controls.Add(Me.PanelFiltrai)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.BExport)
        Me.Controls.Add(Me.BAddF)
        Me.Controls.Add(Me.BReport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "FormMechGraph"
        Me.ShowIcon = True
        Me.Text = "Mechanizmų užsakymai"
        Me.PanelFiltrai.ResumeLayout(False)
        Me.PanelFiltrai.PerformLayout()
        Me.PanelMechFiltrai.ResumeLayout(False)
        Me.PanelMechFiltrai.PerformLayout()
        Me.PanelOther.ResumeLayout(False)
        Me.PanelOther.PerformLayout()
        Me.PanelGant.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPrideti.ResumeLayout(False)
        Me.PanelPrideti.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BReport As Button
    Friend WithEvents BAddF As Button
    Friend WithEvents DateTimePickerNuo As DateTimePicker
    Friend WithEvents DateTimePickerIki As DateTimePicker
    Friend WithEvents BExport As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents PanelFiltrai As Panel
    Friend WithEvents CheckBoxMechGroup As CheckBox
    Friend WithEvents ComboBoxMechGroup As ComboBox
    Friend WithEvents checkboxProjektas As CheckBox
    Friend WithEvents ComboBoxProj As ComboBox
    Friend WithEvents checkboxUzsakovas As CheckBox
    Friend WithEvents comboboxUzsakovas As ComboBox
    Friend WithEvents lbFiltrai As Label
    Friend WithEvents lbIki As Label
    Friend WithEvents lbNuo As Label
    Friend WithEvents PanelMechFiltrai As Panel
    Friend WithEvents rbNeparuosti As RadioButton
    Friend WithEvents rbKonk As RadioButton
    Friend WithEvents rbVisiUz As RadioButton
    Friend WithEvents rbVisi As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents PanelOther As Panel
    Friend WithEvents lbVykdName As Label
    Friend WithEvents lbUzs As Label
    Friend WithEvents lbUzsName As Label
    Friend WithEvents lbVykd As Label
    Friend WithEvents lbTime As Label
    Friend WithEvents lbProjektas As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents comboboxProjectRight As ComboBox
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents lbName As Label
    Friend WithEvents PanelGant As Panel
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents lbLaikotarpis As Label
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents BDelete As Button
    Friend WithEvents PanelPrideti As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents LbMech As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents ComboBoxmechanizmasP As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents LbVykdytojas As Label
    Friend WithEvents dtpNuoP As DateTimePicker
    Friend WithEvents dtpIkiP As DateTimePicker
    Friend WithEvents ComboBoxVykdytojasP As ComboBox
    Friend WithEvents LbProject As Label
    Friend WithEvents BPrideti As Button
    Friend WithEvents ComboBoxProjPrideti As ComboBox
    Friend WithEvents BClosePridetiPanel As Button
    Friend WithEvents checkboxVykd As CheckBox
    Friend WithEvents ComboBoxVykd As ComboBox
    Friend WithEvents bSave As Button
    Friend WithEvents cbNuoma As CheckBox
    Friend WithEvents BNext As Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents checkboxVykdProj As CheckBox
End Class
