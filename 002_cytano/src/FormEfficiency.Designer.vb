<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormEfficiency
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnRunPython = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tboxWorker = New System.Windows.Forms.TextBox()
        Me.tboxOperation = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnWorkerGraph = New System.Windows.Forms.Button()
        Me.btnOperationGraph = New System.Windows.Forms.Button()
        Me.tboxProduct = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboxDate = New System.Windows.Forms.CheckBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(14, 399)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(49, 13)
        Me.lblMessage.TabIndex = 9
        Me.lblMessage.Text = "DI mąsto"
        Me.lblMessage.Visible = False
        '
        'btnRunPython
        '
        Me.btnRunPython.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunPython.Location = New System.Drawing.Point(842, 394)
        Me.btnRunPython.Name = "btnRunPython"
        Me.btnRunPython.Size = New System.Drawing.Size(174, 23)
        Me.btnRunPython.TabIndex = 8
        Me.btnRunPython.Text = "Perskaičiuoti efektyvumą"
        Me.btnRunPython.UseVisualStyleBackColor = True
        Me.btnRunPython.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(15, 36)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(1001, 352)
        Me.DataGridView1.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Data:"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(54, 9)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker1.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(156, 428)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Filtrai:"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(283, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Darbuotojas:"
        '
        'tboxWorker
        '
        Me.tboxWorker.Location = New System.Drawing.Point(356, 9)
        Me.tboxWorker.Name = "tboxWorker"
        Me.tboxWorker.Size = New System.Drawing.Size(156, 20)
        Me.tboxWorker.TabIndex = 12
        '
        'tboxOperation
        '
        Me.tboxOperation.Location = New System.Drawing.Point(579, 9)
        Me.tboxOperation.Name = "tboxOperation"
        Me.tboxOperation.Size = New System.Drawing.Size(156, 20)
        Me.tboxOperation.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(518, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Operacija:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'btnWorkerGraph
        '
        Me.btnWorkerGraph.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWorkerGraph.Location = New System.Drawing.Point(842, 423)
        Me.btnWorkerGraph.Name = "btnWorkerGraph"
        Me.btnWorkerGraph.Size = New System.Drawing.Size(174, 23)
        Me.btnWorkerGraph.TabIndex = 15
        Me.btnWorkerGraph.Text = "Grafikas pagal darbuotoją"
        Me.btnWorkerGraph.UseVisualStyleBackColor = True
        '
        'btnOperationGraph
        '
        Me.btnOperationGraph.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOperationGraph.Location = New System.Drawing.Point(662, 423)
        Me.btnOperationGraph.Name = "btnOperationGraph"
        Me.btnOperationGraph.Size = New System.Drawing.Size(174, 23)
        Me.btnOperationGraph.TabIndex = 16
        Me.btnOperationGraph.Text = "Grafikas pagal operaciją"
        Me.btnOperationGraph.UseVisualStyleBackColor = True
        '
        'tboxProduct
        '
        Me.tboxProduct.Location = New System.Drawing.Point(801, 8)
        Me.tboxProduct.Name = "tboxProduct"
        Me.tboxProduct.Size = New System.Drawing.Size(156, 20)
        Me.tboxProduct.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(745, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Gaminys:"
        '
        'cboxDate
        '
        Me.cboxDate.AutoSize = True
        Me.cboxDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboxDate.Location = New System.Drawing.Point(260, 11)
        Me.cboxDate.Name = "cboxDate"
        Me.cboxDate.Size = New System.Drawing.Size(15, 14)
        Me.cboxDate.TabIndex = 19
        Me.cboxDate.UseVisualStyleBackColor = True
        '
        'FormEfficiency
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1025, 457)
        Me.Controls.Add(Me.cboxDate)
        Me.Controls.Add(Me.tboxProduct)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnOperationGraph)
        Me.Controls.Add(Me.btnWorkerGraph)
        Me.Controls.Add(Me.tboxOperation)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tboxWorker)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnRunPython)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.MinimumSize = New System.Drawing.Size(964, 496)
        Me.Name = "FormEfficiency"
        Me.Text = "Darbuotojų efektyvumas"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMessage As Label
    Friend WithEvents btnRunPython As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents tboxWorker As TextBox
    Friend WithEvents tboxOperation As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents btnWorkerGraph As Button
    Friend WithEvents btnOperationGraph As Button
    Friend WithEvents tboxProduct As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cboxDate As CheckBox
End Class
