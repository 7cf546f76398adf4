<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTransactionLogSheet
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTransactionLogSheet))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.FromPicker = New System.Windows.Forms.DateTimePicker()
        Me.ToPicker = New System.Windows.Forms.DateTimePicker()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.TransactionBox = New System.Windows.Forms.ComboBox()
        Me.lblOperations = New System.Windows.Forms.Label()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.ClientBox = New System.Windows.Forms.ComboBox()
        Me.lblDivision = New System.Windows.Forms.Label()
        Me.DivisionBox = New System.Windows.Forms.ComboBox()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.CurrencyBox = New System.Windows.Forms.ComboBox()
        Me.BillListBox = New System.Windows.Forms.CheckedListBox()
        Me.GroupingListBox = New System.Windows.Forms.CheckedListBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.btnMarkAll = New System.Windows.Forms.Button()
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.lblGrouping = New System.Windows.Forms.Label()
        Me.lblBills = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(12, 146)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(1217, 384)
        Me.DataGridView1.TabIndex = 0
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Location = New System.Drawing.Point(1113, 113)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(116, 23)
        Me.btnPreview.TabIndex = 1
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'FromPicker
        '
        Me.FromPicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.FromPicker.Location = New System.Drawing.Point(66, 27)
        Me.FromPicker.Name = "FromPicker"
        Me.FromPicker.Size = New System.Drawing.Size(87, 20)
        Me.FromPicker.TabIndex = 2
        Me.FromPicker.Value = New Date(2019, 11, 1, 0, 0, 0, 0)
        '
        'ToPicker
        '
        Me.ToPicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.ToPicker.Location = New System.Drawing.Point(66, 57)
        Me.ToPicker.Name = "ToPicker"
        Me.ToPicker.Size = New System.Drawing.Size(87, 20)
        Me.ToPicker.TabIndex = 3
        Me.ToPicker.Value = New Date(2019, 11, 30, 0, 0, 0, 0)
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(7, 33)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(27, 13)
        Me.lblFrom.TabIndex = 4
        Me.lblFrom.Text = "Nuo"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(7, 57)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(18, 13)
        Me.lblTo.TabIndex = 5
        Me.lblTo.Text = "Iki"
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Location = New System.Drawing.Point(1105, 541)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(124, 23)
        Me.btnExport.TabIndex = 6
        Me.btnExport.Text = "Eksportuoti į excelį"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'TransactionBox
        '
        Me.TransactionBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TransactionBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TransactionBox.FormattingEnabled = True
        Me.TransactionBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TransactionBox.Location = New System.Drawing.Point(254, 27)
        Me.TransactionBox.Name = "TransactionBox"
        Me.TransactionBox.Size = New System.Drawing.Size(121, 21)
        Me.TransactionBox.TabIndex = 7
        '
        'lblOperations
        '
        Me.lblOperations.AutoSize = True
        Me.lblOperations.Location = New System.Drawing.Point(174, 30)
        Me.lblOperations.Name = "lblOperations"
        Me.lblOperations.Size = New System.Drawing.Size(57, 13)
        Me.lblOperations.TabIndex = 8
        Me.lblOperations.Text = "Operacijos"
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.Location = New System.Drawing.Point(174, 57)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(44, 13)
        Me.lblClient.TabIndex = 10
        Me.lblClient.Text = "Klientas"
        '
        'ClientBox
        '
        Me.ClientBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ClientBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ClientBox.FormattingEnabled = True
        Me.ClientBox.Location = New System.Drawing.Point(254, 54)
        Me.ClientBox.Name = "ClientBox"
        Me.ClientBox.Size = New System.Drawing.Size(121, 21)
        Me.ClientBox.TabIndex = 9
        '
        'lblDivision
        '
        Me.lblDivision.AutoSize = True
        Me.lblDivision.Location = New System.Drawing.Point(174, 111)
        Me.lblDivision.Name = "lblDivision"
        Me.lblDivision.Size = New System.Drawing.Size(52, 13)
        Me.lblDivision.TabIndex = 12
        Me.lblDivision.Text = "Padalinys"
        Me.lblDivision.Visible = False
        '
        'DivisionBox
        '
        Me.DivisionBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DivisionBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.DivisionBox.FormattingEnabled = True
        Me.DivisionBox.Location = New System.Drawing.Point(254, 108)
        Me.DivisionBox.Name = "DivisionBox"
        Me.DivisionBox.Size = New System.Drawing.Size(121, 21)
        Me.DivisionBox.TabIndex = 11
        Me.DivisionBox.Visible = False
        '
        'lblCurrency
        '
        Me.lblCurrency.AutoSize = True
        Me.lblCurrency.Location = New System.Drawing.Point(174, 84)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(39, 13)
        Me.lblCurrency.TabIndex = 14
        Me.lblCurrency.Text = "Valiuta"
        '
        'CurrencyBox
        '
        Me.CurrencyBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CurrencyBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CurrencyBox.FormattingEnabled = True
        Me.CurrencyBox.Location = New System.Drawing.Point(254, 81)
        Me.CurrencyBox.Name = "CurrencyBox"
        Me.CurrencyBox.Size = New System.Drawing.Size(121, 21)
        Me.CurrencyBox.TabIndex = 13
        '
        'BillListBox
        '
        Me.BillListBox.FormattingEnabled = True
        Me.BillListBox.Location = New System.Drawing.Point(381, 27)
        Me.BillListBox.Name = "BillListBox"
        Me.BillListBox.Size = New System.Drawing.Size(398, 109)
        Me.BillListBox.TabIndex = 15
        Me.BillListBox.Tag = "n"
        '
        'GroupingListBox
        '
        Me.GroupingListBox.FormattingEnabled = True
        Me.GroupingListBox.Items.AddRange(New Object() {"Dokumento data", "Mokėtojas (klientas)", "Operacija", "Sąskaita"})
        Me.GroupingListBox.Location = New System.Drawing.Point(939, 27)
        Me.GroupingListBox.Name = "GroupingListBox"
        Me.GroupingListBox.Size = New System.Drawing.Size(168, 109)
        Me.GroupingListBox.TabIndex = 16
        Me.GroupingListBox.Tag = "n"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(785, 27)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(148, 20)
        Me.TextBox1.TabIndex = 17
        Me.TextBox1.Tag = "n"
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(843, 9)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(34, 13)
        Me.lblFilter.TabIndex = 18
        Me.lblFilter.Text = "Filtras"
        '
        'btnMarkAll
        '
        Me.btnMarkAll.Location = New System.Drawing.Point(785, 53)
        Me.btnMarkAll.Name = "btnMarkAll"
        Me.btnMarkAll.Size = New System.Drawing.Size(148, 23)
        Me.btnMarkAll.TabIndex = 19
        Me.btnMarkAll.Text = "Pažymėti visus"
        Me.btnMarkAll.UseVisualStyleBackColor = True
        '
        'btnClearAll
        '
        Me.btnClearAll.Location = New System.Drawing.Point(785, 82)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(148, 23)
        Me.btnClearAll.TabIndex = 20
        Me.btnClearAll.Text = "Išvalyti visus"
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'lblGrouping
        '
        Me.lblGrouping.AutoSize = True
        Me.lblGrouping.Location = New System.Drawing.Point(985, 9)
        Me.lblGrouping.Name = "lblGrouping"
        Me.lblGrouping.Size = New System.Drawing.Size(63, 13)
        Me.lblGrouping.TabIndex = 21
        Me.lblGrouping.Text = "Grupavimas"
        '
        'lblBills
        '
        Me.lblBills.AutoSize = True
        Me.lblBills.Location = New System.Drawing.Point(550, 9)
        Me.lblBills.Name = "lblBills"
        Me.lblBills.Size = New System.Drawing.Size(53, 13)
        Me.lblBills.TabIndex = 22
        Me.lblBills.Text = "Sąskaitos"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(1192, 11)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(37, 36)
        Me.Button2.TabIndex = 42
        Me.Button2.UseVisualStyleBackColor = False
        '
        'FormTransactionLogSheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1241, 576)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lblBills)
        Me.Controls.Add(Me.lblGrouping)
        Me.Controls.Add(Me.btnClearAll)
        Me.Controls.Add(Me.btnMarkAll)
        Me.Controls.Add(Me.lblFilter)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.GroupingListBox)
        Me.Controls.Add(Me.BillListBox)
        Me.Controls.Add(Me.lblCurrency)
        Me.Controls.Add(Me.CurrencyBox)
        Me.Controls.Add(Me.lblDivision)
        Me.Controls.Add(Me.DivisionBox)
        Me.Controls.Add(Me.lblClient)
        Me.Controls.Add(Me.ClientBox)
        Me.Controls.Add(Me.lblOperations)
        Me.Controls.Add(Me.TransactionBox)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.ToPicker)
        Me.Controls.Add(Me.FromPicker)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1200, 500)
        Me.Name = "FormTransactionLogSheet"
        Me.ShowIcon = True
        Me.Text = "Bendrasis žurnalas"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents FromPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents TransactionBox As System.Windows.Forms.ComboBox
    Friend WithEvents lblOperations As System.Windows.Forms.Label
    Friend WithEvents lblClient As System.Windows.Forms.Label
    Friend WithEvents ClientBox As System.Windows.Forms.ComboBox
    Friend WithEvents lblDivision As System.Windows.Forms.Label
    Friend WithEvents DivisionBox As System.Windows.Forms.ComboBox
    Friend WithEvents lblCurrency As System.Windows.Forms.Label
    Friend WithEvents CurrencyBox As System.Windows.Forms.ComboBox
    Friend WithEvents BillListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupingListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents btnMarkAll As System.Windows.Forms.Button
    Friend WithEvents btnClearAll As System.Windows.Forms.Button
    Friend WithEvents lblGrouping As System.Windows.Forms.Label
    Friend WithEvents lblBills As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
