<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BillReport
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BillReport))
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.BReport = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.LbYear = New System.Windows.Forms.Label
        Me.LbMonth = New System.Windows.Forms.Label
        Me.CbClient = New System.Windows.Forms.CheckBox
        Me.BBill = New System.Windows.Forms.Button
        Me.BExport = New System.Windows.Forms.Button
        Me.CbWithoutRentContract = New System.Windows.Forms.CheckBox
        Me.CbWithRentContract = New System.Windows.Forms.CheckBox
        Me.CbWithoutWrittenBill = New System.Windows.Forms.CheckBox
        Me.CbWithWrittenBill = New System.Windows.Forms.CheckBox
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(85, 9)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.ComboBox2.Location = New System.Drawing.Point(85, 51)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox2.TabIndex = 1
        '
        'ComboBox3
        '
        Me.ComboBox3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBox3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(309, 9)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(409, 21)
        Me.ComboBox3.TabIndex = 2
        Me.ComboBox3.Visible = False
        '
        'BReport
        '
        Me.BReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BReport.Location = New System.Drawing.Point(724, 8)
        Me.BReport.Name = "BReport"
        Me.BReport.Size = New System.Drawing.Size(108, 23)
        Me.BReport.TabIndex = 3
        Me.BReport.Text = "Ataskaita"
        Me.BReport.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Location = New System.Drawing.Point(12, 85)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(820, 335)
        Me.DataGridView1.TabIndex = 4
        '
        'LbYear
        '
        Me.LbYear.AutoSize = True
        Me.LbYear.Location = New System.Drawing.Point(12, 11)
        Me.LbYear.Name = "LbYear"
        Me.LbYear.Size = New System.Drawing.Size(33, 13)
        Me.LbYear.TabIndex = 5
        Me.LbYear.Text = "Metai"
        '
        'LbMonth
        '
        Me.LbMonth.AutoSize = True
        Me.LbMonth.Location = New System.Drawing.Point(12, 54)
        Me.LbMonth.Name = "LbMonth"
        Me.LbMonth.Size = New System.Drawing.Size(40, 13)
        Me.LbMonth.TabIndex = 6
        Me.LbMonth.Text = "Mėnuo"
        '
        'CbClient
        '
        Me.CbClient.AutoSize = True
        Me.CbClient.Location = New System.Drawing.Point(212, 11)
        Me.CbClient.Name = "CbClient"
        Me.CbClient.Size = New System.Drawing.Size(63, 17)
        Me.CbClient.TabIndex = 32
        Me.CbClient.Text = "Klientas"
        Me.CbClient.UseVisualStyleBackColor = True
        '
        'BBill
        '
        Me.BBill.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BBill.Location = New System.Drawing.Point(724, 52)
        Me.BBill.Name = "BBill"
        Me.BBill.Size = New System.Drawing.Size(108, 23)
        Me.BBill.TabIndex = 33
        Me.BBill.Text = "Formuoti sąskaita"
        Me.BBill.UseVisualStyleBackColor = True
        '
        'BExport
        '
        Me.BExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BExport.Location = New System.Drawing.Point(705, 426)
        Me.BExport.Name = "BExport"
        Me.BExport.Size = New System.Drawing.Size(127, 23)
        Me.BExport.TabIndex = 35
        Me.BExport.Text = "Eksportuoti į Excel"
        Me.BExport.UseVisualStyleBackColor = True
        '
        'CbWithoutRentContract
        '
        Me.CbWithoutRentContract.AutoSize = True
        Me.CbWithoutRentContract.Location = New System.Drawing.Point(487, 58)
        Me.CbWithoutRentContract.Name = "CbWithoutRentContract"
        Me.CbWithoutRentContract.Size = New System.Drawing.Size(190, 17)
        Me.CbWithoutRentContract.TabIndex = 36
        Me.CbWithoutRentContract.Text = "Paslėpti įrašus be nuomos sutarties"
        Me.CbWithoutRentContract.UseVisualStyleBackColor = True
        '
        'CbWithRentContract
        '
        Me.CbWithRentContract.AutoSize = True
        Me.CbWithRentContract.Location = New System.Drawing.Point(487, 34)
        Me.CbWithRentContract.Name = "CbWithRentContract"
        Me.CbWithRentContract.Size = New System.Drawing.Size(188, 17)
        Me.CbWithRentContract.TabIndex = 37
        Me.CbWithRentContract.Text = "Paslėpti įrašus su nuomos sutartimi"
        Me.CbWithRentContract.UseVisualStyleBackColor = True
        '
        'CbWithoutWrittenBill
        '
        Me.CbWithoutWrittenBill.AutoSize = True
        Me.CbWithoutWrittenBill.Location = New System.Drawing.Point(212, 58)
        Me.CbWithoutWrittenBill.Name = "CbWithoutWrittenBill"
        Me.CbWithoutWrittenBill.Size = New System.Drawing.Size(198, 17)
        Me.CbWithoutWrittenBill.TabIndex = 38
        Me.CbWithoutWrittenBill.Text = "Paslėpti įrašus be išrašytos sąskaitos"
        Me.CbWithoutWrittenBill.UseVisualStyleBackColor = True
        '
        'CbWithWrittenBill
        '
        Me.CbWithWrittenBill.AutoSize = True
        Me.CbWithWrittenBill.Location = New System.Drawing.Point(212, 34)
        Me.CbWithWrittenBill.Name = "CbWithWrittenBill"
        Me.CbWithWrittenBill.Size = New System.Drawing.Size(187, 17)
        Me.CbWithWrittenBill.TabIndex = 39
        Me.CbWithWrittenBill.Text = "Paslėpti įrašus su išrašyta sąskaita"
        Me.CbWithWrittenBill.UseVisualStyleBackColor = True
        '
        'BillReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 461)
        Me.Controls.Add(Me.CbWithWrittenBill)
        Me.Controls.Add(Me.CbWithoutWrittenBill)
        Me.Controls.Add(Me.CbWithRentContract)
        Me.Controls.Add(Me.CbWithoutRentContract)
        Me.Controls.Add(Me.BExport)
        Me.Controls.Add(Me.BBill)
        Me.Controls.Add(Me.CbClient)
        Me.Controls.Add(Me.LbMonth)
        Me.Controls.Add(Me.LbYear)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.BReport)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(860, 500)
        Me.Name = "BillReport"
        Me.ShowIcon = True
        Me.Text = "BillReport"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents BReport As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents LbYear As System.Windows.Forms.Label
    Friend WithEvents LbMonth As System.Windows.Forms.Label
    Friend WithEvents CbClient As System.Windows.Forms.CheckBox
    Friend WithEvents BBill As System.Windows.Forms.Button
    Friend WithEvents BExport As System.Windows.Forms.Button
    Friend WithEvents CbWithoutRentContract As System.Windows.Forms.CheckBox
    Friend WithEvents CbWithRentContract As System.Windows.Forms.CheckBox
    Friend WithEvents CbWithoutWrittenBill As System.Windows.Forms.CheckBox
    Friend WithEvents CbWithWrittenBill As System.Windows.Forms.CheckBox
End Class
