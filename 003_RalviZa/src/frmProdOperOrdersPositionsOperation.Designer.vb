<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProdOperOrdersPositionsOperation
    Inherits ValsaTix.frmPanelDGVBase

    'Form esminio klasė perrašo nurodytos klasės metodą dispose ir išvalo komponentų sąrašą.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Būtina Windows formų dizainerui
    Private components As System.ComponentModel.IContainer

    'DĖMESIO: šio metodo turinį būtina keisti naudojant Windows formų dizainerį.
    'Nekeiskite jo naudodami kodo rengyklę.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.gbProducts = New System.Windows.Forms.GroupBox()
        Me.paProductsFilter = New System.Windows.Forms.Panel()
        Me.cbFullExact = New System.Windows.Forms.CheckBox()
        Me.rbFilterByFragment = New System.Windows.Forms.RadioButton()
        Me.rbFilterFromBegin = New System.Windows.Forms.RadioButton()
        Me.tbProductCode = New System.Windows.Forms.TextBox()
        Me.laProductCode = New System.Windows.Forms.Label()
        Me.tbProductName = New System.Windows.Forms.TextBox()
        Me.laProductName = New System.Windows.Forms.Label()
        Me.ucdgvOrderPositionsOperation = New RenraRel.ucDGV()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHorizontalOuter.Panel1.SuspendLayout()
        Me.SplitContainerHorizontalOuter.Panel2.SuspendLayout()
        Me.SplitContainerHorizontalOuter.SuspendLayout()
        Me.gbProducts.SuspendLayout()
        Me.paProductsFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerHorizontalOuter
        '
        '
        'SplitContainerHorizontalOuter.Panel1
        '
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainerHorizontalOuter.Panel1.Controls.Add(Me.gbProducts)
        '
        'SplitContainerHorizontalOuter.Panel2
        '
        Me.SplitContainerHorizontalOuter.Panel2.Controls.Add(Me.ucdgvOrderPositionsOperation)
        Me.SplitContainerHorizontalOuter.Size = New System.Drawing.Size(930, 592)
        Me.SplitContainerHorizontalOuter.SplitterDistance = 158
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(791, 31)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(127, 23)
        Me.btnPreview.TabIndex = 69
        Me.btnPreview.Text = "Peržiūra"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'gbProducts
        '
        Me.gbProducts.Controls.Add(Me.paProductsFilter)
        Me.gbProducts.Location = New System.Drawing.Point(12, 12)
        Me.gbProducts.Name = "gbProducts"
        Me.gbProducts.Size = New System.Drawing.Size(377, 138)
        Me.gbProducts.TabIndex = 68
        Me.gbProducts.TabStop = False
        Me.gbProducts.Text = "Gaminiai"
        Me.gbProducts.Visible = False
        '
        'paProductsFilter
        '
        Me.paProductsFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.paProductsFilter.Controls.Add(Me.cbFullExact)
        Me.paProductsFilter.Controls.Add(Me.rbFilterByFragment)
        Me.paProductsFilter.Controls.Add(Me.rbFilterFromBegin)
        Me.paProductsFilter.Controls.Add(Me.tbProductCode)
        Me.paProductsFilter.Controls.Add(Me.laProductCode)
        Me.paProductsFilter.Controls.Add(Me.tbProductName)
        Me.paProductsFilter.Controls.Add(Me.laProductName)
        Me.paProductsFilter.Location = New System.Drawing.Point(6, 19)
        Me.paProductsFilter.Name = "paProductsFilter"
        Me.paProductsFilter.Size = New System.Drawing.Size(364, 115)
        Me.paProductsFilter.TabIndex = 0
        '
        'cbFullExact
        '
        Me.cbFullExact.AutoSize = True
        Me.cbFullExact.Location = New System.Drawing.Point(224, 84)
        Me.cbFullExact.Name = "cbFullExact"
        Me.cbFullExact.Size = New System.Drawing.Size(121, 17)
        Me.cbFullExact.TabIndex = 6
        Me.cbFullExact.Text = "Tik pilnas sutapimas"
        Me.cbFullExact.UseVisualStyleBackColor = True
        '
        'rbFilterByFragment
        '
        Me.rbFilterByFragment.AutoSize = True
        Me.rbFilterByFragment.Location = New System.Drawing.Point(224, 41)
        Me.rbFilterByFragment.Name = "rbFilterByFragment"
        Me.rbFilterByFragment.Size = New System.Drawing.Size(135, 17)
        Me.rbFilterByFragment.TabIndex = 5
        Me.rbFilterByFragment.TabStop = True
        Me.rbFilterByFragment.Text = "Pagal žodžio fragmentą"
        Me.rbFilterByFragment.UseVisualStyleBackColor = True
        '
        'rbFilterFromBegin
        '
        Me.rbFilterFromBegin.AutoSize = True
        Me.rbFilterFromBegin.Location = New System.Drawing.Point(224, 16)
        Me.rbFilterFromBegin.Name = "rbFilterFromBegin"
        Me.rbFilterFromBegin.Size = New System.Drawing.Size(122, 17)
        Me.rbFilterFromBegin.TabIndex = 4
        Me.rbFilterFromBegin.TabStop = True
        Me.rbFilterFromBegin.Text = "Pagal žodžio pradžią"
        Me.rbFilterFromBegin.UseVisualStyleBackColor = True
        '
        'tbProductCode
        '
        Me.tbProductCode.Location = New System.Drawing.Point(6, 77)
        Me.tbProductCode.Name = "tbProductCode"
        Me.tbProductCode.Size = New System.Drawing.Size(204, 20)
        Me.tbProductCode.TabIndex = 3
        Me.tbProductCode.Tag = "laProductCode"
        '
        'laProductCode
        '
        Me.laProductCode.AutoSize = True
        Me.laProductCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductCode.Location = New System.Drawing.Point(3, 61)
        Me.laProductCode.Name = "laProductCode"
        Me.laProductCode.Size = New System.Drawing.Size(77, 13)
        Me.laProductCode.TabIndex = 2
        Me.laProductCode.Text = "Gaminio kodas"
        '
        'tbProductName
        '
        Me.tbProductName.Location = New System.Drawing.Point(6, 32)
        Me.tbProductName.Name = "tbProductName"
        Me.tbProductName.Size = New System.Drawing.Size(204, 20)
        Me.tbProductName.TabIndex = 1
        Me.tbProductName.Tag = "laProductName"
        '
        'laProductName
        '
        Me.laProductName.AutoSize = True
        Me.laProductName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laProductName.Location = New System.Drawing.Point(3, 16)
        Me.laProductName.Name = "laProductName"
        Me.laProductName.Size = New System.Drawing.Size(107, 13)
        Me.laProductName.TabIndex = 0
        Me.laProductName.Text = "Gaminio pavadinimas"
        '
        'ucdgvOrderPositionsOperation
        '
        Me.ucdgvOrderPositionsOperation.AllowPopupShowHideColumns = True
        Me.ucdgvOrderPositionsOperation.AutoSize = True
        Me.ucdgvOrderPositionsOperation.DataGridViewIsSortable = True
        Me.ucdgvOrderPositionsOperation.DGVSelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ucdgvOrderPositionsOperation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucdgvOrderPositionsOperation.DynamicVisibleColumnsRegKey = Nothing
        Me.ucdgvOrderPositionsOperation.Location = New System.Drawing.Point(0, 0)
        Me.ucdgvOrderPositionsOperation.Name = "ucdgvOrderPositionsOperation"
        Me.ucdgvOrderPositionsOperation.ReportSubtitle = Nothing
        Me.ucdgvOrderPositionsOperation.ReportSubtitle1 = Nothing
        Me.ucdgvOrderPositionsOperation.ReportSubtitle2 = Nothing
        Me.ucdgvOrderPositionsOperation.ReportTitle = Nothing
        Me.ucdgvOrderPositionsOperation.ResourceManager = Nothing
        Me.ucdgvOrderPositionsOperation.ShowDataGridViewFilter = False
        Me.ucdgvOrderPositionsOperation.Size = New System.Drawing.Size(930, 428)
        Me.ucdgvOrderPositionsOperation.SplitterPanel = Nothing
        Me.ucdgvOrderPositionsOperation.StoredProcedureDsId = Nothing
        Me.ucdgvOrderPositionsOperation.StoredProcedureName = Nothing
        Me.ucdgvOrderPositionsOperation.TabIndex = 3
        '
        'frmProdOperOrdersPositionsOperation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(930, 592)
        Me.Name = "frmProdOperOrdersPositionsOperation"
        Me.Text = "Užsakymo pozicijos su gamybos operacija"
        Me.SplitContainerHorizontalOuter.Panel1.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel2.ResumeLayout(False)
        Me.SplitContainerHorizontalOuter.Panel2.PerformLayout()
        CType(Me.SplitContainerHorizontalOuter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHorizontalOuter.ResumeLayout(False)
        Me.gbProducts.ResumeLayout(False)
        Me.paProductsFilter.ResumeLayout(False)
        Me.paProductsFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents gbProducts As System.Windows.Forms.GroupBox
    Friend WithEvents paProductsFilter As System.Windows.Forms.Panel
    Friend WithEvents cbFullExact As System.Windows.Forms.CheckBox
    Friend WithEvents rbFilterByFragment As System.Windows.Forms.RadioButton
    Friend WithEvents rbFilterFromBegin As System.Windows.Forms.RadioButton
    Friend WithEvents tbProductCode As System.Windows.Forms.TextBox
    Friend WithEvents laProductCode As System.Windows.Forms.Label
    Friend WithEvents tbProductName As System.Windows.Forms.TextBox
    Friend WithEvents laProductName As System.Windows.Forms.Label
    Friend WithEvents ucdgvOrderPositionsOperation As RenraRel.ucDGV
End Class
