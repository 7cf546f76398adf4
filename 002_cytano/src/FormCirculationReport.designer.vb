<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCirculationReport
    Inherits ValsaTix.frmAny

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCirculationReport))
        Me.lblBills = New System.Windows.Forms.Label()
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.btnMarkAll = New System.Windows.Forms.Button()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.BillListBox = New System.Windows.Forms.CheckedListBox()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.ToPicker = New System.Windows.Forms.DateTimePicker()
        Me.FromPicker = New System.Windows.Forms.DateTimePicker()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DetailsBox = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToBox = New System.Windows.Forms.ComboBox()
        Me.FromBox = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblBills
        '
        Me.lblBills.AutoSize = True
        Me.lblBills.Location = New System.Drawing.Point(181, 5)
        Me.lblBills.Name = "lblBills"
        Me.lblBills.Size = New System.Drawing.Size(53, 13)
        Me.lblBills.TabIndex = 28
        Me.lblBills.Text = "Sąskaitos"
        '
        'btnClearAll
        '
        Me.btnClearAll.Location = New System.Drawing.Point(416, 78)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(148, 23)
        Me.btnClearAll.TabIndex = 27
        Me.btnClearAll.Text = "Išvalyti visus"
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'btnMarkAll
        '
        Me.btnMarkAll.Location = New System.Drawing.Point(416, 49)
        Me.btnMarkAll.Name = "btnMarkAll"
        Me.btnMarkAll.Size = New System.Drawing.Size(148, 23)
        Me.btnMarkAll.TabIndex = 26
        Me.btnMarkAll.Text = "Pažymėti visus"
        Me.btnMarkAll.UseVisualStyleBackColor = True
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(474, 5)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(34, 13)
        Me.lblFilter.TabIndex = 25
        Me.lblFilter.Text = "Filtras"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(416, 23)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(148, 20)
        Me.TextBox1.TabIndex = 24
        Me.TextBox1.Tag = "n"
        '
        'BillListBox
        '
        Me.BillListBox.FormattingEnabled = True
        Me.BillListBox.Location = New System.Drawing.Point(12, 23)
        Me.BillListBox.Name = "BillListBox"
        Me.BillListBox.Size = New System.Drawing.Size(398, 109)
        Me.BillListBox.TabIndex = 23
        Me.BillListBox.Tag = "n"
        '
        'lblTo
        '
        Me.lblTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(10, 43)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(18, 13)
        Me.lblTo.TabIndex = 32
        Me.lblTo.Text = "Iki"
        '
        'lblFrom
        '
        Me.lblFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(10, 14)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(27, 13)
        Me.lblFrom.TabIndex = 31
        Me.lblFrom.Text = "Nuo"
        '
        'ToPicker
        '
        Me.ToPicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToPicker.CustomFormat = "yyyy-MM"
        Me.ToPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.ToPicker.Location = New System.Drawing.Point(56, 41)
        Me.ToPicker.Name = "ToPicker"
        Me.ToPicker.Size = New System.Drawing.Size(77, 20)
        Me.ToPicker.TabIndex = 30
        Me.ToPicker.Value = New Date(2019, 11, 30, 0, 0, 0, 0)
        Me.ToPicker.Visible = False
        '
        'FromPicker
        '
        Me.FromPicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FromPicker.CustomFormat = "yyyy-MM"
        Me.FromPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.FromPicker.Location = New System.Drawing.Point(56, 11)
        Me.FromPicker.Name = "FromPicker"
        Me.FromPicker.Size = New System.Drawing.Size(77, 20)
        Me.FromPicker.TabIndex = 29
        Me.FromPicker.Value = New Date(2019, 11, 1, 0, 0, 0, 0)
        Me.FromPicker.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(1031, 8)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(37, 36)
        Me.Button2.TabIndex = 46
        Me.Button2.UseVisualStyleBackColor = False
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Location = New System.Drawing.Point(944, 492)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(124, 23)
        Me.btnExport.TabIndex = 45
        Me.btnExport.Text = "Eksportuoti į excelį"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Location = New System.Drawing.Point(877, 109)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(148, 23)
        Me.btnPreview.TabIndex = 44
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(12, 171)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(1056, 319)
        Me.DataGridView1.TabIndex = 43
        '
        'DetailsBox
        '
        Me.DetailsBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DetailsBox.Location = New System.Drawing.Point(8, 65)
        Me.DetailsBox.Name = "DetailsBox"
        Me.DetailsBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailsBox.Size = New System.Drawing.Size(135, 24)
        Me.DetailsBox.TabIndex = 47
        Me.DetailsBox.Text = "Detali"
        Me.DetailsBox.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ToBox)
        Me.Panel1.Controls.Add(Me.ToPicker)
        Me.Panel1.Controls.Add(Me.FromBox)
        Me.Panel1.Controls.Add(Me.DetailsBox)
        Me.Panel1.Controls.Add(Me.FromPicker)
        Me.Panel1.Controls.Add(Me.lblFrom)
        Me.Panel1.Controls.Add(Me.lblTo)
        Me.Panel1.Location = New System.Drawing.Point(877, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(148, 95)
        Me.Panel1.TabIndex = 48
        '
        'ToBox
        '
        Me.ToBox.FormattingEnabled = True
        Me.ToBox.Location = New System.Drawing.Point(43, 38)
        Me.ToBox.Name = "ToBox"
        Me.ToBox.Size = New System.Drawing.Size(100, 21)
        Me.ToBox.TabIndex = 52
        '
        'FromBox
        '
        Me.FromBox.FormattingEnabled = True
        Me.FromBox.Location = New System.Drawing.Point(43, 11)
        Me.FromBox.Name = "FromBox"
        Me.FromBox.Size = New System.Drawing.Size(100, 21)
        Me.FromBox.TabIndex = 51
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1056, 34)
        Me.Panel2.TabIndex = 49
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Location = New System.Drawing.Point(12, 138)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1056, 34)
        Me.Panel3.TabIndex = 50
        '
        'FormCirculationReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1080, 527)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.lblBills)
        Me.Controls.Add(Me.btnClearAll)
        Me.Controls.Add(Me.btnMarkAll)
        Me.Controls.Add(Me.lblFilter)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.BillListBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(850, 400)
        Me.Name = "FormCirculationReport"
        Me.ShowIcon = True
        Me.Text = "FormCirculationReport"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblBills As Label
    Friend WithEvents btnClearAll As Button
    Friend WithEvents btnMarkAll As Button
    Friend WithEvents lblFilter As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents BillListBox As CheckedListBox
    Friend WithEvents lblTo As Label
    Friend WithEvents lblFrom As Label
    Friend WithEvents ToPicker As DateTimePicker
    Friend WithEvents FromPicker As DateTimePicker
    Friend WithEvents Button2 As Button
    Friend WithEvents btnExport As Button
    Friend WithEvents btnPreview As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents DetailsBox As CheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents FromBox As ComboBox
    Friend WithEvents ToBox As ComboBox
End Class
