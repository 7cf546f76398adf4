<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportIntrastatXML
    Inherits ValsaTix.frmAny

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnForm = New System.Windows.Forms.Button()
        Me.gbOthers = New System.Windows.Forms.GroupBox()
        Me.paOthers = New System.Windows.Forms.Panel()
        Me.cbTestReport = New System.Windows.Forms.CheckBox()
        Me.tbCurrencyCode = New System.Windows.Forms.TextBox()
        Me.laCurrencyCode = New System.Windows.Forms.Label()
        Me.gbFillingTime = New System.Windows.Forms.GroupBox()
        Me.paFillingTime = New System.Windows.Forms.Panel()
        Me.nudFillingTimeMinutes = New System.Windows.Forms.NumericUpDown()
        Me.nudFillingTimeHours = New System.Windows.Forms.NumericUpDown()
        Me.laFillingTimeMinutes = New System.Windows.Forms.Label()
        Me.laFillingTimeHours = New System.Windows.Forms.Label()
        Me.gbContact = New System.Windows.Forms.GroupBox()
        Me.paContact = New System.Windows.Forms.Panel()
        Me.tbContactEmail = New System.Windows.Forms.TextBox()
        Me.laContactEmail = New System.Windows.Forms.Label()
        Me.tbContactFax = New System.Windows.Forms.TextBox()
        Me.laContactFax = New System.Windows.Forms.Label()
        Me.tbContactPhone = New System.Windows.Forms.TextBox()
        Me.laContactPhone = New System.Windows.Forms.Label()
        Me.tbContactNameSurname = New System.Windows.Forms.TextBox()
        Me.laContactNameSurname = New System.Windows.Forms.Label()
        Me.gbSender = New System.Windows.Forms.GroupBox()
        Me.paSender = New System.Windows.Forms.Panel()
        Me.tbEmail = New System.Windows.Forms.TextBox()
        Me.laIntrastatEmail = New System.Windows.Forms.Label()
        Me.tbFax = New System.Windows.Forms.TextBox()
        Me.laIntrastatFax = New System.Windows.Forms.Label()
        Me.tbPhone = New System.Windows.Forms.TextBox()
        Me.laIntrastatPhone = New System.Windows.Forms.Label()
        Me.tbAddress = New System.Windows.Forms.TextBox()
        Me.laIntrastatAddress = New System.Windows.Forms.Label()
        Me.gbFunction = New System.Windows.Forms.GroupBox()
        Me.paFunction = New System.Windows.Forms.Panel()
        Me.tbPreviousDeclarationId = New System.Windows.Forms.TextBox()
        Me.laPreviousDeclarationId = New System.Windows.Forms.Label()
        Me.rbNull = New System.Windows.Forms.RadioButton()
        Me.rbClarifying = New System.Windows.Forms.RadioButton()
        Me.rbPrimary = New System.Windows.Forms.RadioButton()
        Me.gbCommon = New System.Windows.Forms.GroupBox()
        Me.paCommon = New System.Windows.Forms.Panel()
        Me.tbDeclarationID = New System.Windows.Forms.TextBox()
        Me.laDeclarationID = New System.Windows.Forms.Label()
        Me.tbEnvelopeID = New System.Windows.Forms.TextBox()
        Me.laEnvelopeID = New System.Windows.Forms.Label()
        Me.tbVATPayerCode = New System.Windows.Forms.TextBox()
        Me.laVATPayerCode = New System.Windows.Forms.Label()
        Me.tbReportingPeriod = New System.Windows.Forms.TextBox()
        Me.laReportingPeriod = New System.Windows.Forms.Label()
        Me.laRequiredFields = New System.Windows.Forms.Label()
        Me.gbCustomRequisites = New System.Windows.Forms.GroupBox()
        Me.paCustomRequisites = New System.Windows.Forms.Panel()
        Me.tbCustomName = New System.Windows.Forms.TextBox()
        Me.laCustomName = New System.Windows.Forms.Label()
        Me.tbCustomCode = New System.Windows.Forms.TextBox()
        Me.laCustomCode = New System.Windows.Forms.Label()
        Me.gbXMLintroduction = New System.Windows.Forms.GroupBox()
        Me.paXMLintroduction = New System.Windows.Forms.Panel()
        Me.laThirdIntroRow = New System.Windows.Forms.Label()
        Me.tbThirdIntroRow = New System.Windows.Forms.TextBox()
        Me.tbSecondIntroRow = New System.Windows.Forms.TextBox()
        Me.laSecondIntroRow = New System.Windows.Forms.Label()
        Me.tbFirstIntroRow = New System.Windows.Forms.TextBox()
        Me.laFirstIntroRow = New System.Windows.Forms.Label()
        Me.gbSenderRequisites = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tbSenderName = New System.Windows.Forms.TextBox()
        Me.laSenderName = New System.Windows.Forms.Label()
        Me.gbOthers.SuspendLayout()
        Me.paOthers.SuspendLayout()
        Me.gbFillingTime.SuspendLayout()
        Me.paFillingTime.SuspendLayout()
        CType(Me.nudFillingTimeMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFillingTimeHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbContact.SuspendLayout()
        Me.paContact.SuspendLayout()
        Me.gbSender.SuspendLayout()
        Me.paSender.SuspendLayout()
        Me.gbFunction.SuspendLayout()
        Me.paFunction.SuspendLayout()
        Me.gbCommon.SuspendLayout()
        Me.paCommon.SuspendLayout()
        Me.gbCustomRequisites.SuspendLayout()
        Me.paCustomRequisites.SuspendLayout()
        Me.gbXMLintroduction.SuspendLayout()
        Me.paXMLintroduction.SuspendLayout()
        Me.gbSenderRequisites.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(1098, 463)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(103, 23)
        Me.btnClose.TabIndex = 31
        Me.btnClose.Text = "Uždaryti"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnForm
        '
        Me.btnForm.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnForm.Location = New System.Drawing.Point(966, 463)
        Me.btnForm.Name = "btnForm"
        Me.btnForm.Size = New System.Drawing.Size(103, 23)
        Me.btnForm.TabIndex = 30
        Me.btnForm.Text = "Suformuoti"
        Me.btnForm.UseVisualStyleBackColor = True
        '
        'gbOthers
        '
        Me.gbOthers.Controls.Add(Me.paOthers)
        Me.gbOthers.Location = New System.Drawing.Point(419, 315)
        Me.gbOthers.Name = "gbOthers"
        Me.gbOthers.Size = New System.Drawing.Size(386, 133)
        Me.gbOthers.TabIndex = 29
        Me.gbOthers.TabStop = False
        Me.gbOthers.Text = "Kiti nustatymai"
        '
        'paOthers
        '
        Me.paOthers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paOthers.Controls.Add(Me.cbTestReport)
        Me.paOthers.Controls.Add(Me.tbCurrencyCode)
        Me.paOthers.Controls.Add(Me.laCurrencyCode)
        Me.paOthers.Location = New System.Drawing.Point(6, 19)
        Me.paOthers.Name = "paOthers"
        Me.paOthers.Size = New System.Drawing.Size(374, 109)
        Me.paOthers.TabIndex = 0
        '
        'cbTestReport
        '
        Me.cbTestReport.AutoSize = True
        Me.cbTestReport.Location = New System.Drawing.Point(127, 60)
        Me.cbTestReport.Name = "cbTestReport"
        Me.cbTestReport.Size = New System.Drawing.Size(120, 17)
        Me.cbTestReport.TabIndex = 33
        Me.cbTestReport.Text = "bandomoji ataskaita"
        Me.cbTestReport.UseVisualStyleBackColor = True
        '
        'tbCurrencyCode
        '
        Me.tbCurrencyCode.Location = New System.Drawing.Point(127, 22)
        Me.tbCurrencyCode.Name = "tbCurrencyCode"
        Me.tbCurrencyCode.Size = New System.Drawing.Size(242, 20)
        Me.tbCurrencyCode.TabIndex = 32
        Me.tbCurrencyCode.Tag = ""
        '
        'laCurrencyCode
        '
        Me.laCurrencyCode.AutoSize = True
        Me.laCurrencyCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.laCurrencyCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laCurrencyCode.Location = New System.Drawing.Point(9, 26)
        Me.laCurrencyCode.Name = "laCurrencyCode"
        Me.laCurrencyCode.Size = New System.Drawing.Size(86, 13)
        Me.laCurrencyCode.TabIndex = 31
        Me.laCurrencyCode.Text = "Valiutos kodas * "
        '
        'gbFillingTime
        '
        Me.gbFillingTime.Controls.Add(Me.paFillingTime)
        Me.gbFillingTime.Location = New System.Drawing.Point(18, 315)
        Me.gbFillingTime.Name = "gbFillingTime"
        Me.gbFillingTime.Size = New System.Drawing.Size(386, 133)
        Me.gbFillingTime.TabIndex = 28
        Me.gbFillingTime.TabStop = False
        Me.gbFillingTime.Text = "Sugaištas laikas ataskaitos pildymui"
        '
        'paFillingTime
        '
        Me.paFillingTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paFillingTime.Controls.Add(Me.nudFillingTimeMinutes)
        Me.paFillingTime.Controls.Add(Me.nudFillingTimeHours)
        Me.paFillingTime.Controls.Add(Me.laFillingTimeMinutes)
        Me.paFillingTime.Controls.Add(Me.laFillingTimeHours)
        Me.paFillingTime.Location = New System.Drawing.Point(6, 19)
        Me.paFillingTime.Name = "paFillingTime"
        Me.paFillingTime.Size = New System.Drawing.Size(374, 109)
        Me.paFillingTime.TabIndex = 0
        '
        'nudFillingTimeMinutes
        '
        Me.nudFillingTimeMinutes.Location = New System.Drawing.Point(186, 62)
        Me.nudFillingTimeMinutes.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudFillingTimeMinutes.Name = "nudFillingTimeMinutes"
        Me.nudFillingTimeMinutes.ReadOnly = True
        Me.nudFillingTimeMinutes.Size = New System.Drawing.Size(183, 20)
        Me.nudFillingTimeMinutes.TabIndex = 36
        '
        'nudFillingTimeHours
        '
        Me.nudFillingTimeHours.Location = New System.Drawing.Point(186, 23)
        Me.nudFillingTimeHours.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudFillingTimeHours.Name = "nudFillingTimeHours"
        Me.nudFillingTimeHours.ReadOnly = True
        Me.nudFillingTimeHours.Size = New System.Drawing.Size(183, 20)
        Me.nudFillingTimeHours.TabIndex = 35
        '
        'laFillingTimeMinutes
        '
        Me.laFillingTimeMinutes.AutoSize = True
        Me.laFillingTimeMinutes.Cursor = System.Windows.Forms.Cursors.Default
        Me.laFillingTimeMinutes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laFillingTimeMinutes.Location = New System.Drawing.Point(9, 66)
        Me.laFillingTimeMinutes.Name = "laFillingTimeMinutes"
        Me.laFillingTimeMinutes.Size = New System.Drawing.Size(80, 13)
        Me.laFillingTimeMinutes.TabIndex = 33
        Me.laFillingTimeMinutes.Text = "Minutės (0 - 59)"
        '
        'laFillingTimeHours
        '
        Me.laFillingTimeHours.AutoSize = True
        Me.laFillingTimeHours.Cursor = System.Windows.Forms.Cursors.Default
        Me.laFillingTimeHours.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laFillingTimeHours.Location = New System.Drawing.Point(9, 26)
        Me.laFillingTimeHours.Name = "laFillingTimeHours"
        Me.laFillingTimeHours.Size = New System.Drawing.Size(87, 13)
        Me.laFillingTimeHours.TabIndex = 31
        Me.laFillingTimeHours.Text = "Valandos (0 - 99)"
        '
        'gbContact
        '
        Me.gbContact.Controls.Add(Me.paContact)
        Me.gbContact.Location = New System.Drawing.Point(419, 164)
        Me.gbContact.Name = "gbContact"
        Me.gbContact.Size = New System.Drawing.Size(386, 133)
        Me.gbContact.TabIndex = 27
        Me.gbContact.TabStop = False
        Me.gbContact.Text = "Kontaktinis asmuo"
        '
        'paContact
        '
        Me.paContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paContact.Controls.Add(Me.tbContactEmail)
        Me.paContact.Controls.Add(Me.laContactEmail)
        Me.paContact.Controls.Add(Me.tbContactFax)
        Me.paContact.Controls.Add(Me.laContactFax)
        Me.paContact.Controls.Add(Me.tbContactPhone)
        Me.paContact.Controls.Add(Me.laContactPhone)
        Me.paContact.Controls.Add(Me.tbContactNameSurname)
        Me.paContact.Controls.Add(Me.laContactNameSurname)
        Me.paContact.Location = New System.Drawing.Point(6, 19)
        Me.paContact.Name = "paContact"
        Me.paContact.Size = New System.Drawing.Size(374, 109)
        Me.paContact.TabIndex = 0
        '
        'tbContactEmail
        '
        Me.tbContactEmail.Location = New System.Drawing.Point(127, 80)
        Me.tbContactEmail.Name = "tbContactEmail"
        Me.tbContactEmail.Size = New System.Drawing.Size(242, 20)
        Me.tbContactEmail.TabIndex = 34
        Me.tbContactEmail.Tag = ""
        '
        'laContactEmail
        '
        Me.laContactEmail.AutoSize = True
        Me.laContactEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.laContactEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laContactEmail.Location = New System.Drawing.Point(9, 83)
        Me.laContactEmail.Name = "laContactEmail"
        Me.laContactEmail.Size = New System.Drawing.Size(53, 13)
        Me.laContactEmail.TabIndex = 33
        Me.laContactEmail.Text = "El. paštas"
        '
        'tbContactFax
        '
        Me.tbContactFax.Location = New System.Drawing.Point(127, 56)
        Me.tbContactFax.Name = "tbContactFax"
        Me.tbContactFax.Size = New System.Drawing.Size(242, 20)
        Me.tbContactFax.TabIndex = 32
        Me.tbContactFax.Tag = ""
        '
        'laContactFax
        '
        Me.laContactFax.AutoSize = True
        Me.laContactFax.Cursor = System.Windows.Forms.Cursors.Default
        Me.laContactFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laContactFax.Location = New System.Drawing.Point(9, 59)
        Me.laContactFax.Name = "laContactFax"
        Me.laContactFax.Size = New System.Drawing.Size(41, 13)
        Me.laContactFax.TabIndex = 31
        Me.laContactFax.Text = "Faksas"
        '
        'tbContactPhone
        '
        Me.tbContactPhone.Location = New System.Drawing.Point(127, 32)
        Me.tbContactPhone.Name = "tbContactPhone"
        Me.tbContactPhone.Size = New System.Drawing.Size(242, 20)
        Me.tbContactPhone.TabIndex = 30
        Me.tbContactPhone.Tag = ""
        '
        'laContactPhone
        '
        Me.laContactPhone.AutoSize = True
        Me.laContactPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.laContactPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laContactPhone.Location = New System.Drawing.Point(9, 35)
        Me.laContactPhone.Name = "laContactPhone"
        Me.laContactPhone.Size = New System.Drawing.Size(64, 13)
        Me.laContactPhone.TabIndex = 29
        Me.laContactPhone.Text = "Telefonas * "
        '
        'tbContactNameSurname
        '
        Me.tbContactNameSurname.Location = New System.Drawing.Point(127, 8)
        Me.tbContactNameSurname.Name = "tbContactNameSurname"
        Me.tbContactNameSurname.Size = New System.Drawing.Size(242, 20)
        Me.tbContactNameSurname.TabIndex = 28
        Me.tbContactNameSurname.Tag = ""
        '
        'laContactNameSurname
        '
        Me.laContactNameSurname.AutoSize = True
        Me.laContactNameSurname.Cursor = System.Windows.Forms.Cursors.Default
        Me.laContactNameSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laContactNameSurname.Location = New System.Drawing.Point(9, 11)
        Me.laContactNameSurname.Name = "laContactNameSurname"
        Me.laContactNameSurname.Size = New System.Drawing.Size(100, 13)
        Me.laContactNameSurname.TabIndex = 27
        Me.laContactNameSurname.Text = "Vardas ir pavardė * "
        '
        'gbSender
        '
        Me.gbSender.Controls.Add(Me.paSender)
        Me.gbSender.Location = New System.Drawing.Point(419, 13)
        Me.gbSender.Name = "gbSender"
        Me.gbSender.Size = New System.Drawing.Size(386, 133)
        Me.gbSender.TabIndex = 26
        Me.gbSender.TabStop = False
        Me.gbSender.Text = "Įmonė"
        '
        'paSender
        '
        Me.paSender.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paSender.Controls.Add(Me.tbEmail)
        Me.paSender.Controls.Add(Me.laIntrastatEmail)
        Me.paSender.Controls.Add(Me.tbFax)
        Me.paSender.Controls.Add(Me.laIntrastatFax)
        Me.paSender.Controls.Add(Me.tbPhone)
        Me.paSender.Controls.Add(Me.laIntrastatPhone)
        Me.paSender.Controls.Add(Me.tbAddress)
        Me.paSender.Controls.Add(Me.laIntrastatAddress)
        Me.paSender.Location = New System.Drawing.Point(6, 19)
        Me.paSender.Name = "paSender"
        Me.paSender.Size = New System.Drawing.Size(374, 109)
        Me.paSender.TabIndex = 0
        '
        'tbEmail
        '
        Me.tbEmail.Location = New System.Drawing.Point(127, 80)
        Me.tbEmail.Name = "tbEmail"
        Me.tbEmail.Size = New System.Drawing.Size(242, 20)
        Me.tbEmail.TabIndex = 34
        Me.tbEmail.Tag = ""
        '
        'laIntrastatEmail
        '
        Me.laIntrastatEmail.AutoSize = True
        Me.laIntrastatEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.laIntrastatEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laIntrastatEmail.Location = New System.Drawing.Point(9, 83)
        Me.laIntrastatEmail.Name = "laIntrastatEmail"
        Me.laIntrastatEmail.Size = New System.Drawing.Size(53, 13)
        Me.laIntrastatEmail.TabIndex = 33
        Me.laIntrastatEmail.Text = "El. paštas"
        '
        'tbFax
        '
        Me.tbFax.Location = New System.Drawing.Point(127, 56)
        Me.tbFax.Name = "tbFax"
        Me.tbFax.Size = New System.Drawing.Size(242, 20)
        Me.tbFax.TabIndex = 32
        Me.tbFax.Tag = ""
        '
        'laIntrastatFax
        '
        Me.laIntrastatFax.AutoSize = True
        Me.laIntrastatFax.Cursor = System.Windows.Forms.Cursors.Default
        Me.laIntrastatFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laIntrastatFax.Location = New System.Drawing.Point(9, 59)
        Me.laIntrastatFax.Name = "laIntrastatFax"
        Me.laIntrastatFax.Size = New System.Drawing.Size(41, 13)
        Me.laIntrastatFax.TabIndex = 31
        Me.laIntrastatFax.Text = "Faksas"
        '
        'tbPhone
        '
        Me.tbPhone.Location = New System.Drawing.Point(127, 32)
        Me.tbPhone.Name = "tbPhone"
        Me.tbPhone.Size = New System.Drawing.Size(242, 20)
        Me.tbPhone.TabIndex = 30
        Me.tbPhone.Tag = ""
        '
        'laIntrastatPhone
        '
        Me.laIntrastatPhone.AutoSize = True
        Me.laIntrastatPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.laIntrastatPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laIntrastatPhone.Location = New System.Drawing.Point(9, 35)
        Me.laIntrastatPhone.Name = "laIntrastatPhone"
        Me.laIntrastatPhone.Size = New System.Drawing.Size(64, 13)
        Me.laIntrastatPhone.TabIndex = 29
        Me.laIntrastatPhone.Text = "Telefonas * "
        '
        'tbAddress
        '
        Me.tbAddress.Location = New System.Drawing.Point(127, 8)
        Me.tbAddress.Name = "tbAddress"
        Me.tbAddress.Size = New System.Drawing.Size(242, 20)
        Me.tbAddress.TabIndex = 28
        Me.tbAddress.Tag = ""
        '
        'laIntrastatAddress
        '
        Me.laIntrastatAddress.AutoSize = True
        Me.laIntrastatAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.laIntrastatAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laIntrastatAddress.Location = New System.Drawing.Point(9, 11)
        Me.laIntrastatAddress.Name = "laIntrastatAddress"
        Me.laIntrastatAddress.Size = New System.Drawing.Size(55, 13)
        Me.laIntrastatAddress.TabIndex = 27
        Me.laIntrastatAddress.Text = "Adresas * "
        '
        'gbFunction
        '
        Me.gbFunction.Controls.Add(Me.paFunction)
        Me.gbFunction.Location = New System.Drawing.Point(18, 164)
        Me.gbFunction.Name = "gbFunction"
        Me.gbFunction.Size = New System.Drawing.Size(386, 133)
        Me.gbFunction.TabIndex = 25
        Me.gbFunction.TabStop = False
        Me.gbFunction.Text = "Funkcija"
        '
        'paFunction
        '
        Me.paFunction.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paFunction.Controls.Add(Me.tbPreviousDeclarationId)
        Me.paFunction.Controls.Add(Me.laPreviousDeclarationId)
        Me.paFunction.Controls.Add(Me.rbNull)
        Me.paFunction.Controls.Add(Me.rbClarifying)
        Me.paFunction.Controls.Add(Me.rbPrimary)
        Me.paFunction.Location = New System.Drawing.Point(6, 19)
        Me.paFunction.Name = "paFunction"
        Me.paFunction.Size = New System.Drawing.Size(374, 109)
        Me.paFunction.TabIndex = 0
        '
        'tbPreviousDeclarationId
        '
        Me.tbPreviousDeclarationId.Location = New System.Drawing.Point(186, 52)
        Me.tbPreviousDeclarationId.Name = "tbPreviousDeclarationId"
        Me.tbPreviousDeclarationId.Size = New System.Drawing.Size(183, 20)
        Me.tbPreviousDeclarationId.TabIndex = 33
        Me.tbPreviousDeclarationId.Tag = ""
        '
        'laPreviousDeclarationId
        '
        Me.laPreviousDeclarationId.AutoSize = True
        Me.laPreviousDeclarationId.Cursor = System.Windows.Forms.Cursors.Default
        Me.laPreviousDeclarationId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laPreviousDeclarationId.Location = New System.Drawing.Point(186, 33)
        Me.laPreviousDeclarationId.Name = "laPreviousDeclarationId"
        Me.laPreviousDeclarationId.Size = New System.Drawing.Size(160, 13)
        Me.laPreviousDeclarationId.TabIndex = 32
        Me.laPreviousDeclarationId.Text = "Tikslinamos deklaracijos numeris"
        '
        'rbNull
        '
        Me.rbNull.AutoSize = True
        Me.rbNull.Location = New System.Drawing.Point(9, 80)
        Me.rbNull.Name = "rbNull"
        Me.rbNull.Size = New System.Drawing.Size(55, 17)
        Me.rbNull.TabIndex = 14
        Me.rbNull.TabStop = True
        Me.rbNull.Text = "Nulinė"
        Me.rbNull.UseVisualStyleBackColor = True
        '
        'rbClarifying
        '
        Me.rbClarifying.AutoSize = True
        Me.rbClarifying.Location = New System.Drawing.Point(9, 33)
        Me.rbClarifying.Name = "rbClarifying"
        Me.rbClarifying.Size = New System.Drawing.Size(85, 17)
        Me.rbClarifying.TabIndex = 13
        Me.rbClarifying.TabStop = True
        Me.rbClarifying.Text = "Tikslinančioji"
        Me.rbClarifying.UseVisualStyleBackColor = True
        '
        'rbPrimary
        '
        Me.rbPrimary.AutoSize = True
        Me.rbPrimary.Location = New System.Drawing.Point(9, 9)
        Me.rbPrimary.Name = "rbPrimary"
        Me.rbPrimary.Size = New System.Drawing.Size(59, 17)
        Me.rbPrimary.TabIndex = 12
        Me.rbPrimary.TabStop = True
        Me.rbPrimary.Text = "Pirminė"
        Me.rbPrimary.UseVisualStyleBackColor = True
        '
        'gbCommon
        '
        Me.gbCommon.Controls.Add(Me.paCommon)
        Me.gbCommon.Location = New System.Drawing.Point(18, 13)
        Me.gbCommon.Name = "gbCommon"
        Me.gbCommon.Size = New System.Drawing.Size(386, 133)
        Me.gbCommon.TabIndex = 24
        Me.gbCommon.TabStop = False
        Me.gbCommon.Text = "Pagrindiniai nustatymai"
        '
        'paCommon
        '
        Me.paCommon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paCommon.Controls.Add(Me.tbDeclarationID)
        Me.paCommon.Controls.Add(Me.laDeclarationID)
        Me.paCommon.Controls.Add(Me.tbEnvelopeID)
        Me.paCommon.Controls.Add(Me.laEnvelopeID)
        Me.paCommon.Controls.Add(Me.tbVATPayerCode)
        Me.paCommon.Controls.Add(Me.laVATPayerCode)
        Me.paCommon.Controls.Add(Me.tbReportingPeriod)
        Me.paCommon.Controls.Add(Me.laReportingPeriod)
        Me.paCommon.Location = New System.Drawing.Point(6, 19)
        Me.paCommon.Name = "paCommon"
        Me.paCommon.Size = New System.Drawing.Size(374, 109)
        Me.paCommon.TabIndex = 0
        '
        'tbDeclarationID
        '
        Me.tbDeclarationID.Location = New System.Drawing.Point(186, 80)
        Me.tbDeclarationID.Name = "tbDeclarationID"
        Me.tbDeclarationID.Size = New System.Drawing.Size(183, 20)
        Me.tbDeclarationID.TabIndex = 34
        Me.tbDeclarationID.Tag = ""
        '
        'laDeclarationID
        '
        Me.laDeclarationID.AutoSize = True
        Me.laDeclarationID.Cursor = System.Windows.Forms.Cursors.Default
        Me.laDeclarationID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laDeclarationID.Location = New System.Drawing.Point(9, 83)
        Me.laDeclarationID.Name = "laDeclarationID"
        Me.laDeclarationID.Size = New System.Drawing.Size(89, 13)
        Me.laDeclarationID.TabIndex = 33
        Me.laDeclarationID.Text = "Deklaracijos ID * "
        '
        'tbEnvelopeID
        '
        Me.tbEnvelopeID.Location = New System.Drawing.Point(186, 56)
        Me.tbEnvelopeID.Name = "tbEnvelopeID"
        Me.tbEnvelopeID.Size = New System.Drawing.Size(183, 20)
        Me.tbEnvelopeID.TabIndex = 32
        Me.tbEnvelopeID.Tag = ""
        '
        'laEnvelopeID
        '
        Me.laEnvelopeID.AutoSize = True
        Me.laEnvelopeID.Cursor = System.Windows.Forms.Cursors.Default
        Me.laEnvelopeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laEnvelopeID.Location = New System.Drawing.Point(9, 59)
        Me.laEnvelopeID.Name = "laEnvelopeID"
        Me.laEnvelopeID.Size = New System.Drawing.Size(56, 13)
        Me.laEnvelopeID.TabIndex = 31
        Me.laEnvelopeID.Text = "Voko ID * "
        '
        'tbVATPayerCode
        '
        Me.tbVATPayerCode.Location = New System.Drawing.Point(186, 32)
        Me.tbVATPayerCode.Name = "tbVATPayerCode"
        Me.tbVATPayerCode.Size = New System.Drawing.Size(183, 20)
        Me.tbVATPayerCode.TabIndex = 30
        Me.tbVATPayerCode.Tag = ""
        '
        'laVATPayerCode
        '
        Me.laVATPayerCode.AutoSize = True
        Me.laVATPayerCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.laVATPayerCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laVATPayerCode.Location = New System.Drawing.Point(9, 35)
        Me.laVATPayerCode.Name = "laVATPayerCode"
        Me.laVATPayerCode.Size = New System.Drawing.Size(118, 13)
        Me.laVATPayerCode.TabIndex = 29
        Me.laVATPayerCode.Text = "PVM mokėtojo kodas * "
        '
        'tbReportingPeriod
        '
        Me.tbReportingPeriod.Location = New System.Drawing.Point(186, 8)
        Me.tbReportingPeriod.Name = "tbReportingPeriod"
        Me.tbReportingPeriod.Size = New System.Drawing.Size(183, 20)
        Me.tbReportingPeriod.TabIndex = 28
        Me.tbReportingPeriod.Tag = ""
        '
        'laReportingPeriod
        '
        Me.laReportingPeriod.AutoSize = True
        Me.laReportingPeriod.Cursor = System.Windows.Forms.Cursors.Default
        Me.laReportingPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laReportingPeriod.Location = New System.Drawing.Point(9, 11)
        Me.laReportingPeriod.Name = "laReportingPeriod"
        Me.laReportingPeriod.Size = New System.Drawing.Size(178, 13)
        Me.laReportingPeriod.TabIndex = 27
        Me.laReportingPeriod.Text = "Ataskaitinis laikotarpis (YYYY-MM) * "
        '
        'laRequiredFields
        '
        Me.laRequiredFields.AutoSize = True
        Me.laRequiredFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.laRequiredFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laRequiredFields.Location = New System.Drawing.Point(21, 463)
        Me.laRequiredFields.Name = "laRequiredFields"
        Me.laRequiredFields.Size = New System.Drawing.Size(86, 13)
        Me.laRequiredFields.TabIndex = 32
        Me.laRequiredFields.Text = "* privalomi laukai"
        '
        'gbCustomRequisites
        '
        Me.gbCustomRequisites.Controls.Add(Me.paCustomRequisites)
        Me.gbCustomRequisites.Location = New System.Drawing.Point(821, 164)
        Me.gbCustomRequisites.Name = "gbCustomRequisites"
        Me.gbCustomRequisites.Size = New System.Drawing.Size(386, 133)
        Me.gbCustomRequisites.TabIndex = 33
        Me.gbCustomRequisites.TabStop = False
        Me.gbCustomRequisites.Text = "Muitinės departamentas"
        '
        'paCustomRequisites
        '
        Me.paCustomRequisites.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paCustomRequisites.Controls.Add(Me.tbCustomName)
        Me.paCustomRequisites.Controls.Add(Me.laCustomName)
        Me.paCustomRequisites.Controls.Add(Me.tbCustomCode)
        Me.paCustomRequisites.Controls.Add(Me.laCustomCode)
        Me.paCustomRequisites.Location = New System.Drawing.Point(6, 19)
        Me.paCustomRequisites.Name = "paCustomRequisites"
        Me.paCustomRequisites.Size = New System.Drawing.Size(374, 109)
        Me.paCustomRequisites.TabIndex = 0
        '
        'tbCustomName
        '
        Me.tbCustomName.Location = New System.Drawing.Point(107, 32)
        Me.tbCustomName.Name = "tbCustomName"
        Me.tbCustomName.Size = New System.Drawing.Size(262, 20)
        Me.tbCustomName.TabIndex = 30
        Me.tbCustomName.Tag = ""
        '
        'laCustomName
        '
        Me.laCustomName.AutoSize = True
        Me.laCustomName.Cursor = System.Windows.Forms.Cursors.Default
        Me.laCustomName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laCustomName.Location = New System.Drawing.Point(9, 35)
        Me.laCustomName.Name = "laCustomName"
        Me.laCustomName.Size = New System.Drawing.Size(77, 13)
        Me.laCustomName.TabIndex = 29
        Me.laCustomName.Text = "Pavadinimas * "
        '
        'tbCustomCode
        '
        Me.tbCustomCode.Location = New System.Drawing.Point(107, 8)
        Me.tbCustomCode.Name = "tbCustomCode"
        Me.tbCustomCode.Size = New System.Drawing.Size(262, 20)
        Me.tbCustomCode.TabIndex = 28
        Me.tbCustomCode.Tag = ""
        '
        'laCustomCode
        '
        Me.laCustomCode.AutoSize = True
        Me.laCustomCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.laCustomCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laCustomCode.Location = New System.Drawing.Point(9, 11)
        Me.laCustomCode.Name = "laCustomCode"
        Me.laCustomCode.Size = New System.Drawing.Size(47, 13)
        Me.laCustomCode.TabIndex = 27
        Me.laCustomCode.Text = "Kodas * "
        '
        'gbXMLintroduction
        '
        Me.gbXMLintroduction.Controls.Add(Me.paXMLintroduction)
        Me.gbXMLintroduction.Location = New System.Drawing.Point(821, 315)
        Me.gbXMLintroduction.Name = "gbXMLintroduction"
        Me.gbXMLintroduction.Size = New System.Drawing.Size(386, 133)
        Me.gbXMLintroduction.TabIndex = 34
        Me.gbXMLintroduction.TabStop = False
        Me.gbXMLintroduction.Text = "XML failo įžanga"
        '
        'paXMLintroduction
        '
        Me.paXMLintroduction.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paXMLintroduction.Controls.Add(Me.laThirdIntroRow)
        Me.paXMLintroduction.Controls.Add(Me.tbThirdIntroRow)
        Me.paXMLintroduction.Controls.Add(Me.tbSecondIntroRow)
        Me.paXMLintroduction.Controls.Add(Me.laSecondIntroRow)
        Me.paXMLintroduction.Controls.Add(Me.tbFirstIntroRow)
        Me.paXMLintroduction.Controls.Add(Me.laFirstIntroRow)
        Me.paXMLintroduction.Location = New System.Drawing.Point(6, 19)
        Me.paXMLintroduction.Name = "paXMLintroduction"
        Me.paXMLintroduction.Size = New System.Drawing.Size(374, 109)
        Me.paXMLintroduction.TabIndex = 0
        '
        'laThirdIntroRow
        '
        Me.laThirdIntroRow.AutoSize = True
        Me.laThirdIntroRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.laThirdIntroRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laThirdIntroRow.Location = New System.Drawing.Point(9, 61)
        Me.laThirdIntroRow.Name = "laThirdIntroRow"
        Me.laThirdIntroRow.Size = New System.Drawing.Size(75, 13)
        Me.laThirdIntroRow.TabIndex = 32
        Me.laThirdIntroRow.Text = "Trečia eilutė * "
        '
        'tbThirdIntroRow
        '
        Me.tbThirdIntroRow.Location = New System.Drawing.Point(107, 58)
        Me.tbThirdIntroRow.Name = "tbThirdIntroRow"
        Me.tbThirdIntroRow.Size = New System.Drawing.Size(262, 20)
        Me.tbThirdIntroRow.TabIndex = 31
        Me.tbThirdIntroRow.Tag = ""
        '
        'tbSecondIntroRow
        '
        Me.tbSecondIntroRow.Location = New System.Drawing.Point(107, 33)
        Me.tbSecondIntroRow.Name = "tbSecondIntroRow"
        Me.tbSecondIntroRow.Size = New System.Drawing.Size(262, 20)
        Me.tbSecondIntroRow.TabIndex = 30
        Me.tbSecondIntroRow.Tag = ""
        '
        'laSecondIntroRow
        '
        Me.laSecondIntroRow.AutoSize = True
        Me.laSecondIntroRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.laSecondIntroRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laSecondIntroRow.Location = New System.Drawing.Point(9, 36)
        Me.laSecondIntroRow.Name = "laSecondIntroRow"
        Me.laSecondIntroRow.Size = New System.Drawing.Size(70, 13)
        Me.laSecondIntroRow.TabIndex = 29
        Me.laSecondIntroRow.Text = "Antra eilutė * "
        '
        'tbFirstIntroRow
        '
        Me.tbFirstIntroRow.Location = New System.Drawing.Point(107, 8)
        Me.tbFirstIntroRow.Name = "tbFirstIntroRow"
        Me.tbFirstIntroRow.Size = New System.Drawing.Size(262, 20)
        Me.tbFirstIntroRow.TabIndex = 28
        Me.tbFirstIntroRow.Tag = ""
        '
        'laFirstIntroRow
        '
        Me.laFirstIntroRow.AutoSize = True
        Me.laFirstIntroRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.laFirstIntroRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laFirstIntroRow.Location = New System.Drawing.Point(9, 11)
        Me.laFirstIntroRow.Name = "laFirstIntroRow"
        Me.laFirstIntroRow.Size = New System.Drawing.Size(71, 13)
        Me.laFirstIntroRow.TabIndex = 27
        Me.laFirstIntroRow.Text = "Pirma eilutė * "
        '
        'gbSenderRequisites
        '
        Me.gbSenderRequisites.Controls.Add(Me.Panel1)
        Me.gbSenderRequisites.Location = New System.Drawing.Point(821, 13)
        Me.gbSenderRequisites.Name = "gbSenderRequisites"
        Me.gbSenderRequisites.Size = New System.Drawing.Size(386, 133)
        Me.gbSenderRequisites.TabIndex = 35
        Me.gbSenderRequisites.TabStop = False
        Me.gbSenderRequisites.Text = "Siuntėjas"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.tbSenderName)
        Me.Panel1.Controls.Add(Me.laSenderName)
        Me.Panel1.Location = New System.Drawing.Point(6, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(374, 109)
        Me.Panel1.TabIndex = 0
        '
        'tbSenderName
        '
        Me.tbSenderName.Location = New System.Drawing.Point(107, 8)
        Me.tbSenderName.Name = "tbSenderName"
        Me.tbSenderName.Size = New System.Drawing.Size(262, 20)
        Me.tbSenderName.TabIndex = 28
        Me.tbSenderName.Tag = ""
        '
        'laSenderName
        '
        Me.laSenderName.AutoSize = True
        Me.laSenderName.Cursor = System.Windows.Forms.Cursors.Default
        Me.laSenderName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.laSenderName.Location = New System.Drawing.Point(9, 11)
        Me.laSenderName.Name = "laSenderName"
        Me.laSenderName.Size = New System.Drawing.Size(77, 13)
        Me.laSenderName.TabIndex = 27
        Me.laSenderName.Text = "Pavadinimas * "
        '
        'frmExportIntrastatXML
        '
        Me.AcceptButton = Me.btnForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(1224, 498)
        Me.Controls.Add(Me.gbSenderRequisites)
        Me.Controls.Add(Me.gbXMLintroduction)
        Me.Controls.Add(Me.gbCustomRequisites)
        Me.Controls.Add(Me.laRequiredFields)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnForm)
        Me.Controls.Add(Me.gbOthers)
        Me.Controls.Add(Me.gbFillingTime)
        Me.Controls.Add(Me.gbContact)
        Me.Controls.Add(Me.gbSender)
        Me.Controls.Add(Me.gbFunction)
        Me.Controls.Add(Me.gbCommon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportIntrastatXML"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Intrastat XML nustatymai"
        Me.gbOthers.ResumeLayout(False)
        Me.paOthers.ResumeLayout(False)
        Me.paOthers.PerformLayout()
        Me.gbFillingTime.ResumeLayout(False)
        Me.paFillingTime.ResumeLayout(False)
        Me.paFillingTime.PerformLayout()
        CType(Me.nudFillingTimeMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFillingTimeHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbContact.ResumeLayout(False)
        Me.paContact.ResumeLayout(False)
        Me.paContact.PerformLayout()
        Me.gbSender.ResumeLayout(False)
        Me.paSender.ResumeLayout(False)
        Me.paSender.PerformLayout()
        Me.gbFunction.ResumeLayout(False)
        Me.paFunction.ResumeLayout(False)
        Me.paFunction.PerformLayout()
        Me.gbCommon.ResumeLayout(False)
        Me.paCommon.ResumeLayout(False)
        Me.paCommon.PerformLayout()
        Me.gbCustomRequisites.ResumeLayout(False)
        Me.paCustomRequisites.ResumeLayout(False)
        Me.paCustomRequisites.PerformLayout()
        Me.gbXMLintroduction.ResumeLayout(False)
        Me.paXMLintroduction.ResumeLayout(False)
        Me.paXMLintroduction.PerformLayout()
        Me.gbSenderRequisites.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnForm As System.Windows.Forms.Button
    Friend WithEvents gbOthers As System.Windows.Forms.GroupBox
    Friend WithEvents paOthers As System.Windows.Forms.Panel
    Friend WithEvents cbTestReport As System.Windows.Forms.CheckBox
    Friend WithEvents tbCurrencyCode As System.Windows.Forms.TextBox
    Friend WithEvents laCurrencyCode As System.Windows.Forms.Label
    Friend WithEvents gbFillingTime As System.Windows.Forms.GroupBox
    Friend WithEvents paFillingTime As System.Windows.Forms.Panel
    Friend WithEvents laFillingTimeMinutes As System.Windows.Forms.Label
    Friend WithEvents laFillingTimeHours As System.Windows.Forms.Label
    Friend WithEvents gbContact As System.Windows.Forms.GroupBox
    Friend WithEvents paContact As System.Windows.Forms.Panel
    Friend WithEvents tbContactEmail As System.Windows.Forms.TextBox
    Friend WithEvents laContactEmail As System.Windows.Forms.Label
    Friend WithEvents tbContactFax As System.Windows.Forms.TextBox
    Friend WithEvents laContactFax As System.Windows.Forms.Label
    Friend WithEvents tbContactPhone As System.Windows.Forms.TextBox
    Friend WithEvents laContactPhone As System.Windows.Forms.Label
    Friend WithEvents tbContactNameSurname As System.Windows.Forms.TextBox
    Friend WithEvents laContactNameSurname As System.Windows.Forms.Label
    Friend WithEvents gbSender As System.Windows.Forms.GroupBox
    Friend WithEvents paSender As System.Windows.Forms.Panel
    Friend WithEvents tbEmail As System.Windows.Forms.TextBox
    Friend WithEvents laIntrastatEmail As System.Windows.Forms.Label
    Friend WithEvents tbFax As System.Windows.Forms.TextBox
    Friend WithEvents laIntrastatFax As System.Windows.Forms.Label
    Friend WithEvents tbPhone As System.Windows.Forms.TextBox
    Friend WithEvents laIntrastatPhone As System.Windows.Forms.Label
    Friend WithEvents tbAddress As System.Windows.Forms.TextBox
    Friend WithEvents laIntrastatAddress As System.Windows.Forms.Label
    Friend WithEvents gbFunction As System.Windows.Forms.GroupBox
    Friend WithEvents paFunction As System.Windows.Forms.Panel
    Friend WithEvents rbNull As System.Windows.Forms.RadioButton
    Friend WithEvents rbClarifying As System.Windows.Forms.RadioButton
    Friend WithEvents rbPrimary As System.Windows.Forms.RadioButton
    Friend WithEvents gbCommon As System.Windows.Forms.GroupBox
    Friend WithEvents paCommon As System.Windows.Forms.Panel
    Friend WithEvents tbDeclarationID As System.Windows.Forms.TextBox
    Friend WithEvents laDeclarationID As System.Windows.Forms.Label
    Friend WithEvents tbEnvelopeID As System.Windows.Forms.TextBox
    Friend WithEvents laEnvelopeID As System.Windows.Forms.Label
    Friend WithEvents tbVATPayerCode As System.Windows.Forms.TextBox
    Friend WithEvents laVATPayerCode As System.Windows.Forms.Label
    Friend WithEvents tbReportingPeriod As System.Windows.Forms.TextBox
    Friend WithEvents laReportingPeriod As System.Windows.Forms.Label
    Friend WithEvents laRequiredFields As System.Windows.Forms.Label
    Friend WithEvents nudFillingTimeMinutes As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudFillingTimeHours As System.Windows.Forms.NumericUpDown
    Friend WithEvents gbCustomRequisites As System.Windows.Forms.GroupBox
    Friend WithEvents paCustomRequisites As System.Windows.Forms.Panel
    Friend WithEvents tbCustomName As System.Windows.Forms.TextBox
    Friend WithEvents laCustomName As System.Windows.Forms.Label
    Friend WithEvents tbCustomCode As System.Windows.Forms.TextBox
    Friend WithEvents laCustomCode As System.Windows.Forms.Label
    Friend WithEvents gbXMLintroduction As System.Windows.Forms.GroupBox
    Friend WithEvents paXMLintroduction As System.Windows.Forms.Panel
    Friend WithEvents tbSecondIntroRow As System.Windows.Forms.TextBox
    Friend WithEvents laSecondIntroRow As System.Windows.Forms.Label
    Friend WithEvents tbFirstIntroRow As System.Windows.Forms.TextBox
    Friend WithEvents laFirstIntroRow As System.Windows.Forms.Label
    Friend WithEvents laThirdIntroRow As System.Windows.Forms.Label
    Friend WithEvents tbThirdIntroRow As System.Windows.Forms.TextBox
    Friend WithEvents gbSenderRequisites As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tbSenderName As System.Windows.Forms.TextBox
    Friend WithEvents laSenderName As System.Windows.Forms.Label
    Friend WithEvents laPreviousDeclarationId As System.Windows.Forms.Label
    Friend WithEvents tbPreviousDeclarationId As System.Windows.Forms.TextBox
End Class
