<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutCytaNo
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
        Dim lblWarning As System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblLine = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.pbxInfo = New System.Windows.Forms.PictureBox()
        Me.lblProductName = New System.Windows.Forms.Label()
        Me.lblCopyrightDates = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        lblWarning = New System.Windows.Forms.Label()
        CType(Me.pbxInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblWarning
        '
        lblWarning.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        lblWarning.Location = New System.Drawing.Point(46, 299)
        lblWarning.Name = "lblWarning"
        lblWarning.Size = New System.Drawing.Size(336, 35)
        lblWarning.TabIndex = 11
        lblWarning.Text = "This program is protected by copyright law. Unauthorized use of this program is no" & _
    "t allowed."
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(352, 349)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(56, 23)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Silver
        Me.lblLine.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.lblLine.Location = New System.Drawing.Point(49, 291)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(359, 1)
        Me.lblLine.TabIndex = 12
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblInfo.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.Maroon
        Me.lblInfo.Location = New System.Drawing.Point(49, 121)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(359, 120)
        Me.lblInfo.TabIndex = 10
        Me.lblInfo.Text = "EXAMPLE SYSTEMS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sample Street 1, Example City LT - 00000" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lithuania" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "http://w" & _
    "ww.vendor.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "info@vendor.example"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbxInfo
        '
        Me.pbxInfo.Image = My.Resources.Resources.aivaabout
        Me.pbxInfo.Location = New System.Drawing.Point(49, 20)
        Me.pbxInfo.Name = "pbxInfo"
        Me.pbxInfo.Size = New System.Drawing.Size(359, 62)
        Me.pbxInfo.TabIndex = 9
        Me.pbxInfo.TabStop = False
        '
        'lblProductName
        '
        Me.lblProductName.AutoSize = True
        Me.lblProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.lblProductName.Location = New System.Drawing.Point(45, 99)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(0, 16)
        Me.lblProductName.TabIndex = 14
        '
        'lblCopyrightDates
        '
        Me.lblCopyrightDates.AutoSize = True
        Me.lblCopyrightDates.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.lblCopyrightDates.Location = New System.Drawing.Point(227, 99)
        Me.lblCopyrightDates.Name = "lblCopyrightDates"
        Me.lblCopyrightDates.Size = New System.Drawing.Size(0, 16)
        Me.lblCopyrightDates.TabIndex = 15
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(186, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(45, 264)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(0, 13)
        Me.lblVersion.TabIndex = 16
        '
        'frmAboutCytaNo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(455, 393)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblCopyrightDates)
        Me.Controls.Add(Me.lblProductName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(lblWarning)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.pbxInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutCytaNo"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        CType(Me.pbxInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents pbxInfo As System.Windows.Forms.PictureBox
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents lblCopyrightDates As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
End Class
