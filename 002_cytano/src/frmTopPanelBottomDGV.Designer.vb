<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTopPanelBottomDGV
    Inherits cytano.frmTopBottomParts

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
        Me.ucdgvList = New RenraRel.ucDGV()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontal
        '
        Me.SplitContainerHorizontal.Panel2.Controls.Add(Me.ucdgvList)
        Me.SplitContainerHorizontal.Size = New System.Drawing.Size(854, 460)
        '
        'ucdgvList
        '
        Me.ucdgvList.AllowPopupShowHideColumns = True
        Me.ucdgvList.AutoSize = True
        Me.ucdgvList.DataGridViewIsSortable = True
        Me.ucdgvList.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ucdgvList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucdgvList.DynamicVisibleColumnsRegKey = Nothing
        Me.ucdgvList.Location = New System.Drawing.Point(0, 0)
        Me.ucdgvList.Name = "ucdgvList"
        Me.ucdgvList.ReportSubtitle = Nothing
        Me.ucdgvList.ReportSubtitle1 = Nothing
        Me.ucdgvList.ReportSubtitle2 = Nothing
        Me.ucdgvList.ReportTitle = Nothing
        Me.ucdgvList.ResourceManager = Nothing
        Me.ucdgvList.ShowDataGridViewFilter = False
        Me.ucdgvList.Size = New System.Drawing.Size(854, 429)
        Me.ucdgvList.SplitterPanel = Nothing
        Me.ucdgvList.StoredProcedureDsId = Nothing
        Me.ucdgvList.StoredProcedureName = Nothing
        Me.ucdgvList.TabIndex = 0
        '
        'frmTopPanelBottomDGV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(854, 460)
        Me.Name = "frmTopPanelBottomDGV"
        Me.Text = "frmTopPanelBottomDGV"
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontal.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents ucdgvList As RenraRel.ucDGV
End Class
