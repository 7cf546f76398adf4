<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDocuments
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDocuments))
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.lbYear = New System.Windows.Forms.Label()
        Me.lbDocCat = New System.Windows.Forms.Label()
        Me.cmbCategories = New System.Windows.Forms.ComboBox()
        Me.cmbWorkers = New System.Windows.Forms.ComboBox()
        Me.lbWorkers = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.uzid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.did = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.docNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.docCat = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.docName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.workers = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.darids = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dateFrom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dateTo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.file = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.filePath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fileOther = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.notes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnNewDocument = New System.Windows.Forms.Button()
        Me.btnAddFile = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnRemDoc = New System.Windows.Forms.Button()
        Me.btnClearCategoriesFilter = New System.Windows.Forms.Button()
        Me.btnClearWorkersFilter = New System.Windows.Forms.Button()
        Me.pnlWorkers = New System.Windows.Forms.Panel()
        Me.btnDelete1 = New System.Windows.Forms.Button()
        Me.btnDelete10 = New System.Windows.Forms.Button()
        Me.btnPlus9 = New System.Windows.Forms.Button()
        Me.btnDelete9 = New System.Windows.Forms.Button()
        Me.btnPlus8 = New System.Windows.Forms.Button()
        Me.btnDelete8 = New System.Windows.Forms.Button()
        Me.btnPlus7 = New System.Windows.Forms.Button()
        Me.btnDelete7 = New System.Windows.Forms.Button()
        Me.btnPlus6 = New System.Windows.Forms.Button()
        Me.btnDelete6 = New System.Windows.Forms.Button()
        Me.btnPlus5 = New System.Windows.Forms.Button()
        Me.btnDelete5 = New System.Windows.Forms.Button()
        Me.btnPlus4 = New System.Windows.Forms.Button()
        Me.btnDelete4 = New System.Windows.Forms.Button()
        Me.btnPlus3 = New System.Windows.Forms.Button()
        Me.btnDelete3 = New System.Windows.Forms.Button()
        Me.btnPlus2 = New System.Windows.Forms.Button()
        Me.btnDelete2 = New System.Windows.Forms.Button()
        Me.cmbAddWorkers10 = New System.Windows.Forms.ComboBox()
        Me.cmbAddWorkers9 = New System.Windows.Forms.ComboBox()
        Me.cmbAddWorkers8 = New System.Windows.Forms.ComboBox()
        Me.cmbAddWorkers7 = New System.Windows.Forms.ComboBox()
        Me.cmbAddWorkers6 = New System.Windows.Forms.ComboBox()
        Me.cmbAddWorkers5 = New System.Windows.Forms.ComboBox()
        Me.cmbAddWorkers4 = New System.Windows.Forms.ComboBox()
        Me.cmbAddWorkers3 = New System.Windows.Forms.ComboBox()
        Me.cmbAddWorkers2 = New System.Windows.Forms.ComboBox()
        Me.btnDone = New System.Windows.Forms.Button()
        Me.btnPlus1 = New System.Windows.Forms.Button()
        Me.cmbAddWorkers1 = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWorkers.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DateTimePicker1.CustomFormat = "YYYY"
        Me.DateTimePicker1.Location = New System.Drawing.Point(10, 61)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker1.TabIndex = 0
        '
        'lbYear
        '
        Me.lbYear.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbYear.AutoSize = True
        Me.lbYear.Location = New System.Drawing.Point(80, 45)
        Me.lbYear.Name = "lbYear"
        Me.lbYear.Size = New System.Drawing.Size(51, 13)
        Me.lbYear.TabIndex = 1
        Me.lbYear.Text = "Data nuo"
        '
        'lbDocCat
        '
        Me.lbDocCat.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbDocCat.AutoSize = True
        Me.lbDocCat.Location = New System.Drawing.Point(309, 45)
        Me.lbDocCat.Name = "lbDocCat"
        Me.lbDocCat.Size = New System.Drawing.Size(111, 13)
        Me.lbDocCat.TabIndex = 2
        Me.lbDocCat.Text = "Dokumento kategorija"
        '
        'cmbCategories
        '
        Me.cmbCategories.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategories.FormattingEnabled = True
        Me.cmbCategories.Location = New System.Drawing.Point(219, 60)
        Me.cmbCategories.Name = "cmbCategories"
        Me.cmbCategories.Size = New System.Drawing.Size(290, 21)
        Me.cmbCategories.TabIndex = 3
        '
        'cmbWorkers
        '
        Me.cmbWorkers.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbWorkers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWorkers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWorkers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWorkers.FormattingEnabled = True
        Me.cmbWorkers.Location = New System.Drawing.Point(515, 60)
        Me.cmbWorkers.Name = "cmbWorkers"
        Me.cmbWorkers.Size = New System.Drawing.Size(290, 21)
        Me.cmbWorkers.TabIndex = 5
        '
        'lbWorkers
        '
        Me.lbWorkers.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbWorkers.AutoSize = True
        Me.lbWorkers.Location = New System.Drawing.Point(634, 45)
        Me.lbWorkers.Name = "lbWorkers"
        Me.lbWorkers.Size = New System.Drawing.Size(61, 13)
        Me.lbWorkers.TabIndex = 4
        Me.lbWorkers.Text = "Darbuotojai"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeight = 40
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.uzid, Me.did, Me.id, Me.docNr, Me.docCat, Me.docName, Me.workers, Me.darids, Me.dateFrom, Me.dateTo, Me.file, Me.filePath, Me.fileOther, Me.notes})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 89)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(1005, 339)
        Me.DataGridView1.TabIndex = 6
        '
        'uzid
        '
        Me.uzid.HeaderText = "uzid"
        Me.uzid.Name = "uzid"
        Me.uzid.Visible = False
        '
        'did
        '
        Me.did.HeaderText = "did"
        Me.did.Name = "did"
        Me.did.Visible = False
        '
        'id
        '
        Me.id.HeaderText = "Eilės Nr."
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        '
        'docNr
        '
        Me.docNr.HeaderText = "Dokumento Nr."
        Me.docNr.Name = "docNr"
        '
        'docCat
        '
        Me.docCat.HeaderText = "Dokumento kategorija"
        Me.docCat.Name = "docCat"
        Me.docCat.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.docCat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'docName
        '
        Me.docName.HeaderText = "Dokumento pavadinimas"
        Me.docName.Name = "docName"
        '
        'workers
        '
        Me.workers.HeaderText = "Suinteresuoti asmenys"
        Me.workers.Name = "workers"
        '
        'darids
        '
        Me.darids.HeaderText = "darids"
        Me.darids.Name = "darids"
        Me.darids.Visible = False
        '
        'dateFrom
        '
        Me.dateFrom.HeaderText = "Įkelta"
        Me.dateFrom.Name = "dateFrom"
        Me.dateFrom.ReadOnly = True
        '
        'dateTo
        '
        Me.dateTo.HeaderText = "Įkėlimų pabaiga"
        Me.dateTo.Name = "dateTo"
        Me.dateTo.Visible = False
        '
        'file
        '
        Me.file.HeaderText = "Galiojantis dokumentas"
        Me.file.Name = "file"
        Me.file.ReadOnly = True
        '
        'filePath
        '
        Me.filePath.HeaderText = "filePath"
        Me.filePath.Name = "filePath"
        Me.filePath.Visible = False
        '
        'fileOther
        '
        Me.fileOther.HeaderText = "Kiti dokumentai"
        Me.fileOther.Name = "fileOther"
        Me.fileOther.Visible = False
        '
        'notes
        '
        Me.notes.HeaderText = "Pastabos"
        Me.notes.Name = "notes"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(399, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(188, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "VEIKLOS DOKUMENTAI"
        '
        'btnNewDocument
        '
        Me.btnNewDocument.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNewDocument.Location = New System.Drawing.Point(13, 432)
        Me.btnNewDocument.Name = "btnNewDocument"
        Me.btnNewDocument.Size = New System.Drawing.Size(120, 23)
        Me.btnNewDocument.TabIndex = 8
        Me.btnNewDocument.Text = "Naujas dokumentas"
        Me.btnNewDocument.UseVisualStyleBackColor = True
        '
        'btnAddFile
        '
        Me.btnAddFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddFile.Location = New System.Drawing.Point(139, 432)
        Me.btnAddFile.Name = "btnAddFile"
        Me.btnAddFile.Size = New System.Drawing.Size(120, 23)
        Me.btnAddFile.TabIndex = 9
        Me.btnAddFile.Text = "Įkelti dokumentą"
        Me.btnAddFile.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Location = New System.Drawing.Point(265, 432)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(120, 23)
        Me.btnPrint.TabIndex = 10
        Me.btnPrint.Text = "Spausdinti"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(391, 432)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 23)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "Uždaryti"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnRemDoc
        '
        Me.btnRemDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemDoc.Location = New System.Drawing.Point(517, 432)
        Me.btnRemDoc.Name = "btnRemDoc"
        Me.btnRemDoc.Size = New System.Drawing.Size(120, 23)
        Me.btnRemDoc.TabIndex = 12
        Me.btnRemDoc.Text = "Pašalinti dokumentą"
        Me.btnRemDoc.UseVisualStyleBackColor = True
        '
        'btnClearCategoriesFilter
        '
        Me.btnClearCategoriesFilter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnClearCategoriesFilter.Location = New System.Drawing.Point(486, 35)
        Me.btnClearCategoriesFilter.Name = "btnClearCategoriesFilter"
        Me.btnClearCategoriesFilter.Size = New System.Drawing.Size(23, 23)
        Me.btnClearCategoriesFilter.TabIndex = 13
        Me.btnClearCategoriesFilter.Text = "X"
        Me.btnClearCategoriesFilter.UseVisualStyleBackColor = True
        '
        'btnClearWorkersFilter
        '
        Me.btnClearWorkersFilter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnClearWorkersFilter.Location = New System.Drawing.Point(782, 35)
        Me.btnClearWorkersFilter.Name = "btnClearWorkersFilter"
        Me.btnClearWorkersFilter.Size = New System.Drawing.Size(23, 23)
        Me.btnClearWorkersFilter.TabIndex = 14
        Me.btnClearWorkersFilter.Text = "X"
        Me.btnClearWorkersFilter.UseVisualStyleBackColor = True
        '
        'pnlWorkers
        '
        Me.pnlWorkers.Controls.Add(Me.btnDelete1)
        Me.pnlWorkers.Controls.Add(Me.btnDelete10)
        Me.pnlWorkers.Controls.Add(Me.btnPlus9)
        Me.pnlWorkers.Controls.Add(Me.btnDelete9)
        Me.pnlWorkers.Controls.Add(Me.btnPlus8)
        Me.pnlWorkers.Controls.Add(Me.btnDelete8)
        Me.pnlWorkers.Controls.Add(Me.btnPlus7)
        Me.pnlWorkers.Controls.Add(Me.btnDelete7)
        Me.pnlWorkers.Controls.Add(Me.btnPlus6)
        Me.pnlWorkers.Controls.Add(Me.btnDelete6)
        Me.pnlWorkers.Controls.Add(Me.btnPlus5)
        Me.pnlWorkers.Controls.Add(Me.btnDelete5)
        Me.pnlWorkers.Controls.Add(Me.btnPlus4)
        Me.pnlWorkers.Controls.Add(Me.btnDelete4)
        Me.pnlWorkers.Controls.Add(Me.btnPlus3)
        Me.pnlWorkers.Controls.Add(Me.btnDelete3)
        Me.pnlWorkers.Controls.Add(Me.btnPlus2)
        Me.pnlWorkers.Controls.Add(Me.btnDelete2)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers10)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers9)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers8)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers7)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers6)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers5)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers4)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers3)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers2)
        Me.pnlWorkers.Controls.Add(Me.btnDone)
        Me.pnlWorkers.Controls.Add(Me.btnPlus1)
        Me.pnlWorkers.Controls.Add(Me.cmbAddWorkers1)
        Me.pnlWorkers.Location = New System.Drawing.Point(304, 101)
        Me.pnlWorkers.Name = "pnlWorkers"
        Me.pnlWorkers.Size = New System.Drawing.Size(350, 315)
        Me.pnlWorkers.TabIndex = 15
        Me.pnlWorkers.Visible = False
        '
        'btnDelete1
        '
        Me.btnDelete1.Location = New System.Drawing.Point(317, 12)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete1.TabIndex = 45
        Me.btnDelete1.Text = "X"
        Me.btnDelete1.UseVisualStyleBackColor = True
        '
        'btnDelete10
        '
        Me.btnDelete10.Location = New System.Drawing.Point(317, 255)
        Me.btnDelete10.Name = "btnDelete10"
        Me.btnDelete10.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete10.TabIndex = 44
        Me.btnDelete10.Text = "X"
        Me.btnDelete10.UseVisualStyleBackColor = True
        Me.btnDelete10.Visible = False
        '
        'btnPlus9
        '
        Me.btnPlus9.Location = New System.Drawing.Point(292, 228)
        Me.btnPlus9.Name = "btnPlus9"
        Me.btnPlus9.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus9.TabIndex = 43
        Me.btnPlus9.Text = "+"
        Me.btnPlus9.UseVisualStyleBackColor = True
        Me.btnPlus9.Visible = False
        '
        'btnDelete9
        '
        Me.btnDelete9.Location = New System.Drawing.Point(317, 228)
        Me.btnDelete9.Name = "btnDelete9"
        Me.btnDelete9.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete9.TabIndex = 42
        Me.btnDelete9.Text = "X"
        Me.btnDelete9.UseVisualStyleBackColor = True
        Me.btnDelete9.Visible = False
        '
        'btnPlus8
        '
        Me.btnPlus8.Location = New System.Drawing.Point(292, 201)
        Me.btnPlus8.Name = "btnPlus8"
        Me.btnPlus8.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus8.TabIndex = 41
        Me.btnPlus8.Text = "+"
        Me.btnPlus8.UseVisualStyleBackColor = True
        Me.btnPlus8.Visible = False
        '
        'btnDelete8
        '
        Me.btnDelete8.Location = New System.Drawing.Point(317, 201)
        Me.btnDelete8.Name = "btnDelete8"
        Me.btnDelete8.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete8.TabIndex = 40
        Me.btnDelete8.Text = "X"
        Me.btnDelete8.UseVisualStyleBackColor = True
        Me.btnDelete8.Visible = False
        '
        'btnPlus7
        '
        Me.btnPlus7.Location = New System.Drawing.Point(292, 174)
        Me.btnPlus7.Name = "btnPlus7"
        Me.btnPlus7.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus7.TabIndex = 39
        Me.btnPlus7.Text = "+"
        Me.btnPlus7.UseVisualStyleBackColor = True
        Me.btnPlus7.Visible = False
        '
        'btnDelete7
        '
        Me.btnDelete7.Location = New System.Drawing.Point(317, 174)
        Me.btnDelete7.Name = "btnDelete7"
        Me.btnDelete7.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete7.TabIndex = 38
        Me.btnDelete7.Text = "X"
        Me.btnDelete7.UseVisualStyleBackColor = True
        Me.btnDelete7.Visible = False
        '
        'btnPlus6
        '
        Me.btnPlus6.Location = New System.Drawing.Point(292, 147)
        Me.btnPlus6.Name = "btnPlus6"
        Me.btnPlus6.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus6.TabIndex = 37
        Me.btnPlus6.Text = "+"
        Me.btnPlus6.UseVisualStyleBackColor = True
        Me.btnPlus6.Visible = False
        '
        'btnDelete6
        '
        Me.btnDelete6.Location = New System.Drawing.Point(317, 147)
        Me.btnDelete6.Name = "btnDelete6"
        Me.btnDelete6.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete6.TabIndex = 36
        Me.btnDelete6.Text = "X"
        Me.btnDelete6.UseVisualStyleBackColor = True
        Me.btnDelete6.Visible = False
        '
        'btnPlus5
        '
        Me.btnPlus5.Location = New System.Drawing.Point(292, 120)
        Me.btnPlus5.Name = "btnPlus5"
        Me.btnPlus5.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus5.TabIndex = 35
        Me.btnPlus5.Text = "+"
        Me.btnPlus5.UseVisualStyleBackColor = True
        Me.btnPlus5.Visible = False
        '
        'btnDelete5
        '
        Me.btnDelete5.Location = New System.Drawing.Point(317, 120)
        Me.btnDelete5.Name = "btnDelete5"
        Me.btnDelete5.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete5.TabIndex = 34
        Me.btnDelete5.Text = "X"
        Me.btnDelete5.UseVisualStyleBackColor = True
        Me.btnDelete5.Visible = False
        '
        'btnPlus4
        '
        Me.btnPlus4.Location = New System.Drawing.Point(292, 93)
        Me.btnPlus4.Name = "btnPlus4"
        Me.btnPlus4.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus4.TabIndex = 33
        Me.btnPlus4.Text = "+"
        Me.btnPlus4.UseVisualStyleBackColor = True
        Me.btnPlus4.Visible = False
        '
        'btnDelete4
        '
        Me.btnDelete4.Location = New System.Drawing.Point(317, 93)
        Me.btnDelete4.Name = "btnDelete4"
        Me.btnDelete4.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete4.TabIndex = 32
        Me.btnDelete4.Text = "X"
        Me.btnDelete4.UseVisualStyleBackColor = True
        Me.btnDelete4.Visible = False
        '
        'btnPlus3
        '
        Me.btnPlus3.Location = New System.Drawing.Point(292, 66)
        Me.btnPlus3.Name = "btnPlus3"
        Me.btnPlus3.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus3.TabIndex = 31
        Me.btnPlus3.Text = "+"
        Me.btnPlus3.UseVisualStyleBackColor = True
        Me.btnPlus3.Visible = False
        '
        'btnDelete3
        '
        Me.btnDelete3.Location = New System.Drawing.Point(317, 66)
        Me.btnDelete3.Name = "btnDelete3"
        Me.btnDelete3.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete3.TabIndex = 30
        Me.btnDelete3.Text = "X"
        Me.btnDelete3.UseVisualStyleBackColor = True
        Me.btnDelete3.Visible = False
        '
        'btnPlus2
        '
        Me.btnPlus2.Location = New System.Drawing.Point(292, 39)
        Me.btnPlus2.Name = "btnPlus2"
        Me.btnPlus2.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus2.TabIndex = 29
        Me.btnPlus2.Text = "+"
        Me.btnPlus2.UseVisualStyleBackColor = True
        Me.btnPlus2.Visible = False
        '
        'btnDelete2
        '
        Me.btnDelete2.Location = New System.Drawing.Point(317, 39)
        Me.btnDelete2.Name = "btnDelete2"
        Me.btnDelete2.Size = New System.Drawing.Size(23, 23)
        Me.btnDelete2.TabIndex = 28
        Me.btnDelete2.Text = "X"
        Me.btnDelete2.UseVisualStyleBackColor = True
        Me.btnDelete2.Visible = False
        '
        'cmbAddWorkers10
        '
        Me.cmbAddWorkers10.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers10.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers10.FormattingEnabled = True
        Me.cmbAddWorkers10.Location = New System.Drawing.Point(13, 256)
        Me.cmbAddWorkers10.Name = "cmbAddWorkers10"
        Me.cmbAddWorkers10.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers10.TabIndex = 27
        Me.cmbAddWorkers10.Visible = False
        '
        'cmbAddWorkers9
        '
        Me.cmbAddWorkers9.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers9.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers9.FormattingEnabled = True
        Me.cmbAddWorkers9.Location = New System.Drawing.Point(13, 229)
        Me.cmbAddWorkers9.Name = "cmbAddWorkers9"
        Me.cmbAddWorkers9.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers9.TabIndex = 26
        Me.cmbAddWorkers9.Visible = False
        '
        'cmbAddWorkers8
        '
        Me.cmbAddWorkers8.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers8.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers8.FormattingEnabled = True
        Me.cmbAddWorkers8.Location = New System.Drawing.Point(13, 202)
        Me.cmbAddWorkers8.Name = "cmbAddWorkers8"
        Me.cmbAddWorkers8.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers8.TabIndex = 25
        Me.cmbAddWorkers8.Visible = False
        '
        'cmbAddWorkers7
        '
        Me.cmbAddWorkers7.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers7.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers7.FormattingEnabled = True
        Me.cmbAddWorkers7.Location = New System.Drawing.Point(13, 175)
        Me.cmbAddWorkers7.Name = "cmbAddWorkers7"
        Me.cmbAddWorkers7.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers7.TabIndex = 24
        Me.cmbAddWorkers7.Visible = False
        '
        'cmbAddWorkers6
        '
        Me.cmbAddWorkers6.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers6.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers6.FormattingEnabled = True
        Me.cmbAddWorkers6.Location = New System.Drawing.Point(13, 148)
        Me.cmbAddWorkers6.Name = "cmbAddWorkers6"
        Me.cmbAddWorkers6.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers6.TabIndex = 23
        Me.cmbAddWorkers6.Visible = False
        '
        'cmbAddWorkers5
        '
        Me.cmbAddWorkers5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers5.FormattingEnabled = True
        Me.cmbAddWorkers5.Location = New System.Drawing.Point(13, 121)
        Me.cmbAddWorkers5.Name = "cmbAddWorkers5"
        Me.cmbAddWorkers5.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers5.TabIndex = 22
        Me.cmbAddWorkers5.Visible = False
        '
        'cmbAddWorkers4
        '
        Me.cmbAddWorkers4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers4.FormattingEnabled = True
        Me.cmbAddWorkers4.Location = New System.Drawing.Point(13, 94)
        Me.cmbAddWorkers4.Name = "cmbAddWorkers4"
        Me.cmbAddWorkers4.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers4.TabIndex = 21
        Me.cmbAddWorkers4.Visible = False
        '
        'cmbAddWorkers3
        '
        Me.cmbAddWorkers3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers3.FormattingEnabled = True
        Me.cmbAddWorkers3.Location = New System.Drawing.Point(13, 67)
        Me.cmbAddWorkers3.Name = "cmbAddWorkers3"
        Me.cmbAddWorkers3.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers3.TabIndex = 20
        Me.cmbAddWorkers3.Visible = False
        '
        'cmbAddWorkers2
        '
        Me.cmbAddWorkers2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers2.FormattingEnabled = True
        Me.cmbAddWorkers2.Location = New System.Drawing.Point(13, 40)
        Me.cmbAddWorkers2.Name = "cmbAddWorkers2"
        Me.cmbAddWorkers2.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers2.TabIndex = 19
        Me.cmbAddWorkers2.Visible = False
        '
        'btnDone
        '
        Me.btnDone.Location = New System.Drawing.Point(117, 284)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(120, 23)
        Me.btnDone.TabIndex = 18
        Me.btnDone.Text = "Atlikta"
        Me.btnDone.UseVisualStyleBackColor = True
        '
        'btnPlus1
        '
        Me.btnPlus1.Location = New System.Drawing.Point(292, 12)
        Me.btnPlus1.Name = "btnPlus1"
        Me.btnPlus1.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus1.TabIndex = 17
        Me.btnPlus1.Text = "+"
        Me.btnPlus1.UseVisualStyleBackColor = True
        '
        'cmbAddWorkers1
        '
        Me.cmbAddWorkers1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAddWorkers1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAddWorkers1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddWorkers1.FormattingEnabled = True
        Me.cmbAddWorkers1.Location = New System.Drawing.Point(13, 13)
        Me.cmbAddWorkers1.Name = "cmbAddWorkers1"
        Me.cmbAddWorkers1.Size = New System.Drawing.Size(275, 21)
        Me.cmbAddWorkers1.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cmbCategories)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.btnClearWorkersFilter)
        Me.Panel1.Controls.Add(Me.lbYear)
        Me.Panel1.Controls.Add(Me.btnClearCategoriesFilter)
        Me.Panel1.Controls.Add(Me.lbDocCat)
        Me.Panel1.Controls.Add(Me.lbWorkers)
        Me.Panel1.Controls.Add(Me.cmbWorkers)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(2, -2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1015, 85)
        Me.Panel1.TabIndex = 16
        '
        'FormDocuments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 461)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlWorkers)
        Me.Controls.Add(Me.btnRemDoc)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnAddFile)
        Me.Controls.Add(Me.btnNewDocument)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1040, 500)
        Me.Name = "FormDocuments"
        Me.ShowIcon = True
        Me.Text = "Veiklos dokumentai"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWorkers.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents lbYear As Label
    Friend WithEvents lbDocCat As Label
    Friend WithEvents cmbCategories As ComboBox
    Friend WithEvents cmbWorkers As ComboBox
    Friend WithEvents lbWorkers As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents btnNewDocument As Button
    Friend WithEvents btnAddFile As Button
    Friend WithEvents btnPrint As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents btnRemDoc As Button
    Friend WithEvents btnClearCategoriesFilter As Button
    Friend WithEvents btnClearWorkersFilter As Button
    Friend WithEvents uzid As DataGridViewTextBoxColumn
    Friend WithEvents did As DataGridViewTextBoxColumn
    Friend WithEvents id As DataGridViewTextBoxColumn
    Friend WithEvents docNr As DataGridViewTextBoxColumn
    Friend WithEvents docCat As DataGridViewComboBoxColumn
    Friend WithEvents docName As DataGridViewTextBoxColumn
    Friend WithEvents workers As DataGridViewTextBoxColumn
    Friend WithEvents darids As DataGridViewTextBoxColumn
    Friend WithEvents dateFrom As DataGridViewTextBoxColumn
    Friend WithEvents dateTo As DataGridViewTextBoxColumn
    Friend WithEvents file As DataGridViewTextBoxColumn
    Friend WithEvents filePath As DataGridViewTextBoxColumn
    Friend WithEvents fileOther As DataGridViewTextBoxColumn
    Friend WithEvents notes As DataGridViewTextBoxColumn
    Friend WithEvents pnlWorkers As Panel
    Friend WithEvents btnPlus1 As Button
    Friend WithEvents cmbAddWorkers1 As ComboBox
    Friend WithEvents btnDone As Button
    Friend WithEvents cmbAddWorkers10 As ComboBox
    Friend WithEvents cmbAddWorkers9 As ComboBox
    Friend WithEvents cmbAddWorkers8 As ComboBox
    Friend WithEvents cmbAddWorkers7 As ComboBox
    Friend WithEvents cmbAddWorkers6 As ComboBox
    Friend WithEvents cmbAddWorkers5 As ComboBox
    Friend WithEvents cmbAddWorkers4 As ComboBox
    Friend WithEvents cmbAddWorkers3 As ComboBox
    Friend WithEvents cmbAddWorkers2 As ComboBox
    Friend WithEvents btnDelete10 As Button
    Friend WithEvents btnPlus9 As Button
    Friend WithEvents btnDelete9 As Button
    Friend WithEvents btnPlus8 As Button
    Friend WithEvents btnDelete8 As Button
    Friend WithEvents btnPlus7 As Button
    Friend WithEvents btnDelete7 As Button
    Friend WithEvents btnPlus6 As Button
    Friend WithEvents btnDelete6 As Button
    Friend WithEvents btnPlus5 As Button
    Friend WithEvents btnDelete5 As Button
    Friend WithEvents btnPlus4 As Button
    Friend WithEvents btnDelete4 As Button
    Friend WithEvents btnPlus3 As Button
    Friend WithEvents btnDelete3 As Button
    Friend WithEvents btnPlus2 As Button
    Friend WithEvents btnDelete2 As Button
    Friend WithEvents btnDelete1 As Button
    Friend WithEvents Panel1 As Panel
End Class
