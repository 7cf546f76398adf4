<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmManufactureStatistic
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmManufactureStatistic))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.cbCustomers = New System.Windows.Forms.ComboBox()
        Me.dtpStart = New System.Windows.Forms.DateTimePicker()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.cbProjects = New System.Windows.Forms.ComboBox()
        Me.btnClearCustomers = New System.Windows.Forms.Button()
        Me.btnClearProjects = New System.Windows.Forms.Button()
        Me.btnMoreInfo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ChkPapildymai = New System.Windows.Forms.CheckBox()
        Me.ChkMedziagos = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSQL = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.cbDarbuotojas = New System.Windows.Forms.ComboBox()
        Me.DataSet1 = New System.Data.DataSet()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnXML = New System.Windows.Forms.Button()
        Me.txtTid = New System.Windows.Forms.TextBox()
        Me.lblTid = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        resources.ApplyResources(Me.DataGridView1, "DataGridView1")
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.TabStop = False
        '
        'btnSettings
        '
        resources.ApplyResources(Me.btnSettings, "btnSettings")
        Me.btnSettings.BackColor = System.Drawing.SystemColors.Control
        Me.btnSettings.FlatAppearance.BorderSize = 0
        Me.btnSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSettings.Image = Global.cytano.My.Resources.Resources.settings_32x32
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.UseVisualStyleBackColor = False
        '
        'btnPreview
        '
        resources.ApplyResources(Me.btnPreview, "btnPreview")
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'cbCustomers
        '
        resources.ApplyResources(Me.cbCustomers, "cbCustomers")
        Me.cbCustomers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCustomers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCustomers.FormattingEnabled = True
        Me.cbCustomers.Name = "cbCustomers"
        '
        'dtpStart
        '
        resources.ApplyResources(Me.dtpStart, "dtpStart")
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStart.Name = "dtpStart"
        '
        'dtpEnd
        '
        resources.ApplyResources(Me.dtpEnd, "dtpEnd")
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.Name = "dtpEnd"
        '
        'cbProjects
        '
        resources.ApplyResources(Me.cbProjects, "cbProjects")
        Me.cbProjects.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbProjects.FormattingEnabled = True
        Me.cbProjects.Name = "cbProjects"
        '
        'btnClearCustomers
        '
        resources.ApplyResources(Me.btnClearCustomers, "btnClearCustomers")
        Me.btnClearCustomers.Image = Global.cytano.My.Resources.Resources.Close_16x
        Me.btnClearCustomers.Name = "btnClearCustomers"
        Me.btnClearCustomers.UseVisualStyleBackColor = True
        '
        'btnClearProjects
        '
        resources.ApplyResources(Me.btnClearProjects, "btnClearProjects")
        Me.btnClearProjects.Image = Global.cytano.My.Resources.Resources.Close_16x
        Me.btnClearProjects.Name = "btnClearProjects"
        Me.btnClearProjects.UseVisualStyleBackColor = True
        '
        'btnMoreInfo
        '
        resources.ApplyResources(Me.btnMoreInfo, "btnMoreInfo")
        Me.btnMoreInfo.Name = "btnMoreInfo"
        Me.btnMoreInfo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.ChkPapildymai)
        Me.Panel1.Controls.Add(Me.ChkMedziagos)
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
        Me.Panel1.Name = "Panel1"
        '
        'ChkPapildymai
        '
        resources.ApplyResources(Me.ChkPapildymai, "ChkPapildymai")
        Me.ChkPapildymai.Name = "ChkPapildymai"
        Me.ChkPapildymai.UseVisualStyleBackColor = True
        '
        'ChkMedziagos
        '
        resources.ApplyResources(Me.ChkMedziagos, "ChkMedziagos")
        Me.ChkMedziagos.Name = "ChkMedziagos"
        Me.ChkMedziagos.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'lblSQL
        '
        resources.ApplyResources(Me.lblSQL, "lblSQL")
        Me.lblSQL.Name = "lblSQL"
        '
        'btnPrint
        '
        resources.ApplyResources(Me.btnPrint, "btnPrint")
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        resources.ApplyResources(Me.lblMessage, "lblMessage")
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Info
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblMessage.Name = "lblMessage"
        '
        'cbDarbuotojas
        '
        resources.ApplyResources(Me.cbDarbuotojas, "cbDarbuotojas")
        Me.cbDarbuotojas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbDarbuotojas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbDarbuotojas.FormattingEnabled = True
        Me.cbDarbuotojas.Name = "cbDarbuotojas"
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        '
        'btnXML
        '
        resources.ApplyResources(Me.btnXML, "btnXML")
        Me.btnXML.Name = "btnXML"
        Me.btnXML.UseVisualStyleBackColor = True
        '
        'txtTid
        '
        resources.ApplyResources(Me.txtTid, "txtTid")
        Me.txtTid.Name = "txtTid"
        '
        'lblTid
        '
        resources.ApplyResources(Me.lblTid, "lblTid")
        Me.lblTid.Name = "lblTid"
        '
        'FrmManufactureStatistic
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblTid)
        Me.Controls.Add(Me.txtTid)
        Me.Controls.Add(Me.btnXML)
        Me.Controls.Add(Me.cbDarbuotojas)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.lblSQL)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnMoreInfo)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.DataGridView1)
        Me.KeyPreview = True
        Me.Name = "FrmManufactureStatistic"
        Me.ShowIcon = True
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents btnSettings As Button
    Friend WithEvents btnPreview As Button
    Friend WithEvents cbCustomers As ComboBox
    Friend WithEvents dtpStart As DateTimePicker
    Friend WithEvents dtpEnd As DateTimePicker
    Friend WithEvents cbProjects As ComboBox
    Friend WithEvents btnClearCustomers As Button
    Friend WithEvents btnClearProjects As Button
    Friend WithEvents btnMoreInfo As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblSQL As Label
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents btnPrint As Button
    Friend WithEvents lblMessage As Label
    Friend WithEvents ChkMedziagos As CheckBox
    Friend WithEvents ChkPapildymai As CheckBox
    Friend WithEvents cbDarbuotojas As System.Windows.Forms.ComboBox
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents btnXML As Button
    Friend WithEvents txtTid As TextBox
    Friend WithEvents lblTid As Label
End Class
