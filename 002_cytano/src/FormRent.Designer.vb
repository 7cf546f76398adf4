<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRent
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRent))
        Me.LbYear = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.LbMonth = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.LbOrderNo = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.LbActNo = New System.Windows.Forms.Label()
        Me.CbSumReport = New System.Windows.Forms.CheckBox()
        Me.LbName = New System.Windows.Forms.Label()
        Me.LbCode = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.BReport = New System.Windows.Forms.Button()
        Me.BClose = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.lbProduct = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.LbObject = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.CbDeliveryDate = New System.Windows.Forms.CheckBox()
        Me.CbReturnDate = New System.Windows.Forms.CheckBox()
        Me.CbClient = New System.Windows.Forms.CheckBox()
        Me.BExport = New System.Windows.Forms.Button()
        Me.CbDelivery = New System.Windows.Forms.CheckBox()
        Me.CbReturn = New System.Windows.Forms.CheckBox()
        Me.CbRemainderStart = New System.Windows.Forms.CheckBox()
        Me.CbRemainderEnd = New System.Windows.Forms.CheckBox()
        Me.CbWithRentContract = New System.Windows.Forms.CheckBox()
        Me.CbWithoutRentContract = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LbYear
        '
        Me.LbYear.AutoSize = True
        Me.LbYear.Location = New System.Drawing.Point(10, 19)
        Me.LbYear.Name = "LbYear"
        Me.LbYear.Size = New System.Drawing.Size(33, 13)
        Me.LbYear.TabIndex = 0
        Me.LbYear.Text = "Metai"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(68, 14)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.ComboBox2.Location = New System.Drawing.Point(274, 13)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox2.TabIndex = 2
        '
        'LbMonth
        '
        Me.LbMonth.AutoSize = True
        Me.LbMonth.Location = New System.Drawing.Point(195, 19)
        Me.LbMonth.Name = "LbMonth"
        Me.LbMonth.Size = New System.Drawing.Size(40, 13)
        Me.LbMonth.TabIndex = 3
        Me.LbMonth.Text = "Mėnuo"
        '
        'ComboBox3
        '
        Me.ComboBox3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBox3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(485, 16)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(274, 21)
        Me.ComboBox3.TabIndex = 4
        Me.ComboBox3.Visible = False
        '
        'LbOrderNo
        '
        Me.LbOrderNo.AutoSize = True
        Me.LbOrderNo.Location = New System.Drawing.Point(10, 50)
        Me.LbOrderNo.Name = "LbOrderNo"
        Me.LbOrderNo.Size = New System.Drawing.Size(95, 13)
        Me.LbOrderNo.TabIndex = 6
        Me.LbOrderNo.Text = "Užsakymo numeris"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(111, 43)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(284, 20)
        Me.TextBox1.TabIndex = 7
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(111, 96)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(284, 20)
        Me.TextBox2.TabIndex = 9
        '
        'LbActNo
        '
        Me.LbActNo.AutoSize = True
        Me.LbActNo.Location = New System.Drawing.Point(10, 100)
        Me.LbActNo.Name = "LbActNo"
        Me.LbActNo.Size = New System.Drawing.Size(68, 13)
        Me.LbActNo.TabIndex = 8
        Me.LbActNo.Text = "Akto numeris"
        '
        'CbSumReport
        '
        Me.CbSumReport.AutoSize = True
        Me.CbSumReport.Location = New System.Drawing.Point(765, 49)
        Me.CbSumReport.Name = "CbSumReport"
        Me.CbSumReport.Size = New System.Drawing.Size(107, 17)
        Me.CbSumReport.TabIndex = 10
        Me.CbSumReport.Text = "Suminė ataskaita"
        Me.CbSumReport.UseVisualStyleBackColor = True
        '
        'LbName
        '
        Me.LbName.AutoSize = True
        Me.LbName.Location = New System.Drawing.Point(14, 14)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(67, 13)
        Me.LbName.TabIndex = 12
        Me.LbName.Text = "Pavadinimas"
        '
        'LbCode
        '
        Me.LbCode.AutoSize = True
        Me.LbCode.Location = New System.Drawing.Point(14, 46)
        Me.LbCode.Name = "LbCode"
        Me.LbCode.Size = New System.Drawing.Size(37, 13)
        Me.LbCode.TabIndex = 14
        Me.LbCode.Text = "Kodas"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(13, 148)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 5
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.Size = New System.Drawing.Size(1558, 372)
        Me.DataGridView1.TabIndex = 15
        '
        'BReport
        '
        Me.BReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BReport.Location = New System.Drawing.Point(1415, 96)
        Me.BReport.Name = "BReport"
        Me.BReport.Size = New System.Drawing.Size(75, 23)
        Me.BReport.TabIndex = 16
        Me.BReport.Text = "Ataskaita"
        Me.BReport.UseVisualStyleBackColor = True
        '
        'BClose
        '
        Me.BClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BClose.Location = New System.Drawing.Point(1496, 96)
        Me.BClose.Name = "BClose"
        Me.BClose.Size = New System.Drawing.Size(75, 23)
        Me.BClose.TabIndex = 18
        Me.BClose.Text = "Uždaryti"
        Me.BClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.LbName)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.LbCode)
        Me.Panel1.Location = New System.Drawing.Point(401, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(358, 73)
        Me.Panel1.TabIndex = 19
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(106, 43)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(243, 20)
        Me.TextBox3.TabIndex = 21
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(106, 8)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(243, 20)
        Me.TextBox4.TabIndex = 20
        '
        'lbProduct
        '
        Me.lbProduct.AutoSize = True
        Me.lbProduct.Location = New System.Drawing.Point(407, 35)
        Me.lbProduct.Name = "lbProduct"
        Me.lbProduct.Size = New System.Drawing.Size(35, 13)
        Me.lbProduct.TabIndex = 15
        Me.lbProduct.Text = "Prekė"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel2.Location = New System.Drawing.Point(13, 124)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1558, 25)
        Me.Panel2.TabIndex = 20
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Location = New System.Drawing.Point(0, 124)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(13, 25)
        Me.Panel3.TabIndex = 21
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Location = New System.Drawing.Point(1571, 124)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(13, 25)
        Me.Panel4.TabIndex = 22
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(864, 16)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker1.TabIndex = 23
        Me.DateTimePicker1.Visible = False
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(1112, 16)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(131, 20)
        Me.DateTimePicker2.TabIndex = 24
        Me.DateTimePicker2.Visible = False
        '
        'LbObject
        '
        Me.LbObject.AutoSize = True
        Me.LbObject.Location = New System.Drawing.Point(10, 75)
        Me.LbObject.Name = "LbObject"
        Me.LbObject.Size = New System.Drawing.Size(72, 13)
        Me.LbObject.TabIndex = 27
        Me.LbObject.Text = "Pagal objektą"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(111, 69)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(284, 20)
        Me.TextBox5.TabIndex = 28
        '
        'CbDeliveryDate
        '
        Me.CbDeliveryDate.AutoSize = True
        Me.CbDeliveryDate.Location = New System.Drawing.Point(766, 19)
        Me.CbDeliveryDate.Name = "CbDeliveryDate"
        Me.CbDeliveryDate.Size = New System.Drawing.Size(92, 17)
        Me.CbDeliveryDate.TabIndex = 29
        Me.CbDeliveryDate.Text = "Išdavimo data"
        Me.CbDeliveryDate.UseVisualStyleBackColor = True
        Me.CbDeliveryDate.Visible = False
        '
        'CbReturnDate
        '
        Me.CbReturnDate.AutoSize = True
        Me.CbReturnDate.Location = New System.Drawing.Point(1010, 18)
        Me.CbReturnDate.Name = "CbReturnDate"
        Me.CbReturnDate.Size = New System.Drawing.Size(96, 17)
        Me.CbReturnDate.TabIndex = 30
        Me.CbReturnDate.Text = "Grąžinimo data"
        Me.CbReturnDate.UseVisualStyleBackColor = True
        Me.CbReturnDate.Visible = False
        '
        'CbClient
        '
        Me.CbClient.AutoSize = True
        Me.CbClient.Location = New System.Drawing.Point(410, 16)
        Me.CbClient.Name = "CbClient"
        Me.CbClient.Size = New System.Drawing.Size(63, 17)
        Me.CbClient.TabIndex = 31
        Me.CbClient.Text = "Klientas"
        Me.CbClient.UseVisualStyleBackColor = True
        '
        'BExport
        '
        Me.BExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BExport.Location = New System.Drawing.Point(1444, 526)
        Me.BExport.Name = "BExport"
        Me.BExport.Size = New System.Drawing.Size(127, 23)
        Me.BExport.TabIndex = 33
        Me.BExport.Text = "Eksportuoti į Excel"
        Me.BExport.UseVisualStyleBackColor = True
        '
        'CbDelivery
        '
        Me.CbDelivery.AutoSize = True
        Me.CbDelivery.Location = New System.Drawing.Point(765, 75)
        Me.CbDelivery.Name = "CbDelivery"
        Me.CbDelivery.Size = New System.Drawing.Size(70, 17)
        Me.CbDelivery.TabIndex = 34
        Me.CbDelivery.Text = "Išdavimai"
        Me.CbDelivery.UseVisualStyleBackColor = True
        '
        'CbReturn
        '
        Me.CbReturn.AutoSize = True
        Me.CbReturn.Location = New System.Drawing.Point(765, 99)
        Me.CbReturn.Name = "CbReturn"
        Me.CbReturn.Size = New System.Drawing.Size(74, 17)
        Me.CbReturn.TabIndex = 35
        Me.CbReturn.Text = "Grąžinimai"
        Me.CbReturn.UseVisualStyleBackColor = True
        '
        'CbRemainderStart
        '
        Me.CbRemainderStart.AutoSize = True
        Me.CbRemainderStart.Location = New System.Drawing.Point(1058, 49)
        Me.CbRemainderStart.Name = "CbRemainderStart"
        Me.CbRemainderStart.Size = New System.Drawing.Size(95, 17)
        Me.CbRemainderStart.TabIndex = 36
        Me.CbRemainderStart.Text = "Pradžios likutis"
        Me.CbRemainderStart.UseVisualStyleBackColor = True
        '
        'CbRemainderEnd
        '
        Me.CbRemainderEnd.AutoSize = True
        Me.CbRemainderEnd.Location = New System.Drawing.Point(1058, 75)
        Me.CbRemainderEnd.Name = "CbRemainderEnd"
        Me.CbRemainderEnd.Size = New System.Drawing.Size(99, 17)
        Me.CbRemainderEnd.TabIndex = 37
        Me.CbRemainderEnd.Text = "Pabaigos likutis"
        Me.CbRemainderEnd.UseVisualStyleBackColor = True
        '
        'CbWithRentContract
        '
        Me.CbWithRentContract.AutoSize = True
        Me.CbWithRentContract.Location = New System.Drawing.Point(1360, 50)
        Me.CbWithRentContract.Name = "CbWithRentContract"
        Me.CbWithRentContract.Size = New System.Drawing.Size(188, 17)
        Me.CbWithRentContract.TabIndex = 39
        Me.CbWithRentContract.Text = "Paslėpti įrašus su nuomos sutartimi"
        Me.CbWithRentContract.UseVisualStyleBackColor = True
        '
        'CbWithoutRentContract
        '
        Me.CbWithoutRentContract.AutoSize = True
        Me.CbWithoutRentContract.Location = New System.Drawing.Point(1360, 75)
        Me.CbWithoutRentContract.Name = "CbWithoutRentContract"
        Me.CbWithoutRentContract.Size = New System.Drawing.Size(190, 17)
        Me.CbWithoutRentContract.TabIndex = 38
        Me.CbWithoutRentContract.Text = "Paslėpti įrašus be nuomos sutarties"
        Me.CbWithoutRentContract.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel5.Location = New System.Drawing.Point(13, 124)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(93, 25)
        Me.Panel5.TabIndex = 40
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(1534, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(37, 36)
        Me.Button2.TabIndex = 41
        Me.Button2.UseVisualStyleBackColor = False
        '
        'FormRent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1583, 561)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CbWithRentContract)
        Me.Controls.Add(Me.CbWithoutRentContract)
        Me.Controls.Add(Me.CbRemainderEnd)
        Me.Controls.Add(Me.CbRemainderStart)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.CbReturn)
        Me.Controls.Add(Me.CbDelivery)
        Me.Controls.Add(Me.BExport)
        Me.Controls.Add(Me.CbClient)
        Me.Controls.Add(Me.CbReturnDate)
        Me.Controls.Add(Me.CbDeliveryDate)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.LbObject)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lbProduct)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BClose)
        Me.Controls.Add(Me.BReport)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.CbSumReport)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.LbActNo)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.LbOrderNo)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.LbMonth)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.LbYear)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1200, 600)
        Me.Name = "FormRent"
        Me.ShowIcon = True
        Me.Text = "FormRent"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LbYear As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents LbMonth As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents LbOrderNo As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LbActNo As System.Windows.Forms.Label
    Friend WithEvents CbSumReport As System.Windows.Forms.CheckBox
    Friend WithEvents LbName As System.Windows.Forms.Label
    Friend WithEvents LbCode As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BReport As System.Windows.Forms.Button
    Friend WithEvents BClose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbProduct As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents LbObject As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CbDeliveryDate As System.Windows.Forms.CheckBox
    Friend WithEvents CbReturnDate As System.Windows.Forms.CheckBox
    Friend WithEvents CbClient As System.Windows.Forms.CheckBox
    Friend WithEvents BExport As System.Windows.Forms.Button
    Friend WithEvents CbDelivery As System.Windows.Forms.CheckBox
    Friend WithEvents CbReturn As System.Windows.Forms.CheckBox
    Friend WithEvents CbRemainderStart As System.Windows.Forms.CheckBox
    Friend WithEvents CbRemainderEnd As System.Windows.Forms.CheckBox
    Friend WithEvents CbWithRentContract As System.Windows.Forms.CheckBox
    Friend WithEvents CbWithoutRentContract As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
