<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormParameters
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFormParameters))
        Me.BHideShowTableColumns = New System.Windows.Forms.Button()
        Me.CbFillFormAfterChangingSettings = New System.Windows.Forms.CheckBox()
        Me.CbFillFormAfterOpeningIt = New System.Windows.Forms.CheckBox()
        Me.CbOpenFormOnApplicationStart = New System.Windows.Forms.CheckBox()
        Me.CbCloseApplicationWhenFinished = New System.Windows.Forms.CheckBox()
        Me.CbOpenTemplateWindows = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'BHideShowTableColumns
        '
        Me.BHideShowTableColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BHideShowTableColumns.Location = New System.Drawing.Point(12, 12)
        Me.BHideShowTableColumns.Name = "BHideShowTableColumns"
        Me.BHideShowTableColumns.Size = New System.Drawing.Size(260, 38)
        Me.BHideShowTableColumns.TabIndex = 0
        Me.BHideShowTableColumns.Text = "Hide/Show table columns"
        Me.BHideShowTableColumns.UseVisualStyleBackColor = True
        '
        'CbFillFormAfterChangingSettings
        '
        Me.CbFillFormAfterChangingSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbFillFormAfterChangingSettings.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CbFillFormAfterChangingSettings.Location = New System.Drawing.Point(12, 56)
        Me.CbFillFormAfterChangingSettings.Name = "CbFillFormAfterChangingSettings"
        Me.CbFillFormAfterChangingSettings.Size = New System.Drawing.Size(260, 17)
        Me.CbFillFormAfterChangingSettings.TabIndex = 1
        Me.CbFillFormAfterChangingSettings.Text = "Fill form after changing settings"
        Me.CbFillFormAfterChangingSettings.UseVisualStyleBackColor = True
        '
        'CbFillFormAfterOpeningIt
        '
        Me.CbFillFormAfterOpeningIt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbFillFormAfterOpeningIt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CbFillFormAfterOpeningIt.Location = New System.Drawing.Point(12, 79)
        Me.CbFillFormAfterOpeningIt.Name = "CbFillFormAfterOpeningIt"
        Me.CbFillFormAfterOpeningIt.Size = New System.Drawing.Size(260, 17)
        Me.CbFillFormAfterOpeningIt.TabIndex = 2
        Me.CbFillFormAfterOpeningIt.Text = "Fill form after opening it"
        Me.CbFillFormAfterOpeningIt.UseVisualStyleBackColor = True
        '
        'CbOpenFormOnApplicationStart
        '
        Me.CbOpenFormOnApplicationStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbOpenFormOnApplicationStart.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CbOpenFormOnApplicationStart.Location = New System.Drawing.Point(12, 102)
        Me.CbOpenFormOnApplicationStart.Name = "CbOpenFormOnApplicationStart"
        Me.CbOpenFormOnApplicationStart.Size = New System.Drawing.Size(260, 17)
        Me.CbOpenFormOnApplicationStart.TabIndex = 3
        Me.CbOpenFormOnApplicationStart.Text = "Open form on application start"
        Me.CbOpenFormOnApplicationStart.UseVisualStyleBackColor = True
        '
        'CbCloseApplicationWhenFinished
        '
        Me.CbCloseApplicationWhenFinished.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbCloseApplicationWhenFinished.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CbCloseApplicationWhenFinished.Location = New System.Drawing.Point(12, 125)
        Me.CbCloseApplicationWhenFinished.Name = "CbCloseApplicationWhenFinished"
        Me.CbCloseApplicationWhenFinished.Size = New System.Drawing.Size(260, 17)
        Me.CbCloseApplicationWhenFinished.TabIndex = 4
        Me.CbCloseApplicationWhenFinished.Text = "Close application when finished"
        Me.CbCloseApplicationWhenFinished.UseVisualStyleBackColor = True
        '
        'CbOpenTemplateWindows
        '
        Me.CbOpenTemplateWindows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbOpenTemplateWindows.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CbOpenTemplateWindows.Location = New System.Drawing.Point(12, 148)
        Me.CbOpenTemplateWindows.Name = "CbOpenTemplateWindows"
        Me.CbOpenTemplateWindows.Size = New System.Drawing.Size(260, 17)
        Me.CbOpenTemplateWindows.TabIndex = 5
        Me.CbOpenTemplateWindows.Text = "Atidaryti šablonų langus"
        Me.CbOpenTemplateWindows.UseVisualStyleBackColor = True
        '
        'frmFormParameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 211)
        Me.Controls.Add(Me.CbOpenTemplateWindows)
        Me.Controls.Add(Me.CbCloseApplicationWhenFinished)
        Me.Controls.Add(Me.CbOpenFormOnApplicationStart)
        Me.Controls.Add(Me.CbFillFormAfterOpeningIt)
        Me.Controls.Add(Me.CbFillFormAfterChangingSettings)
        Me.Controls.Add(Me.BHideShowTableColumns)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(300, 250)
        Me.Name = "frmFormParameters"
        Me.ShowIcon = True
        Me.Text = "frmFormParameters"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BHideShowTableColumns As System.Windows.Forms.Button
    Friend WithEvents CbFillFormAfterChangingSettings As System.Windows.Forms.CheckBox
    Friend WithEvents CbFillFormAfterOpeningIt As System.Windows.Forms.CheckBox
    Friend WithEvents CbOpenFormOnApplicationStart As System.Windows.Forms.CheckBox
    Friend WithEvents CbCloseApplicationWhenFinished As System.Windows.Forms.CheckBox
    Friend WithEvents CbOpenTemplateWindows As System.Windows.Forms.CheckBox
End Class
