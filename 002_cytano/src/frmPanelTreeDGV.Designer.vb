<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPanelTreeDGV
    Inherits cytano.frmThreePartsAsT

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
        Me.ucTreeViewCatalog = New RenraRel.ucTreeView()
        Me.UcDGV1 = New RenraRel.ucDGV()
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontal.Panel2.SuspendLayout()
        Me.SplitContainerHorizontal.SuspendLayout()
        CType(Me.SplitContainerVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerVertical.Panel1.SuspendLayout()
        Me.SplitContainerVertical.Panel2.SuspendLayout()
        Me.SplitContainerVertical.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerVertical
        '
        Me.SplitContainerVertical.Panel1.Controls.Add(Me.ucTreeViewCatalog)
        Me.SplitContainerVertical.Panel2.Controls.Add(Me.UcDGV1)
        '
        'ucTreeViewCatalog
        '
        Me.ucTreeViewCatalog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucTreeViewCatalog.Location = New System.Drawing.Point(0, 0)
        Me.ucTreeViewCatalog.Name = "ucTreeViewCatalog"
        Me.ucTreeViewCatalog.ResourceManager = Nothing
        Me.ucTreeViewCatalog.RootSQL = Nothing
        Me.ucTreeViewCatalog.Size = New System.Drawing.Size(144, 479)
        Me.ucTreeViewCatalog.TabIndex = 0
        '
        'UcDGV1
        '
        Me.UcDGV1.AutoSize = True
        Me.UcDGV1.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.UcDGV1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcDGV1.DynamicVisibleColumnsRegKey = Nothing
        Me.UcDGV1.Location = New System.Drawing.Point(0, 0)
        Me.UcDGV1.Name = "UcDGV1"
        Me.UcDGV1.ReportSubtitle = Nothing
        Me.UcDGV1.ReportSubtitle1 = Nothing
        Me.UcDGV1.ReportSubtitle2 = Nothing
        Me.UcDGV1.ReportTitle = Nothing
        Me.UcDGV1.ResourceManager = Nothing
        Me.UcDGV1.ShowDataGridViewFilter = False
        Me.UcDGV1.Size = New System.Drawing.Size(734, 479)
        Me.UcDGV1.SplitterPanel = Nothing
        Me.UcDGV1.StoredProcedureDsId = Nothing
        Me.UcDGV1.StoredProcedureName = Nothing
        Me.UcDGV1.TabIndex = 0
        '
        'frmPanelTreeDGV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(882, 510)
        Me.Name = "frmPanelTreeDGV"
        Me.Text = "frmPanelTreeDGV"
        Me.SplitContainerHorizontal.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontal.ResumeLayout(False)
        Me.SplitContainerVertical.Panel1.ResumeLayout(False)
        Me.SplitContainerVertical.Panel2.ResumeLayout(False)
        Me.SplitContainerVertical.Panel2.PerformLayout()
        CType(Me.SplitContainerVertical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerVertical.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ucTreeViewCatalog As RenraRel.ucTreeView
    Friend WithEvents UcDGV1 As RenraRel.ucDGV
End Class
