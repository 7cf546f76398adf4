Imports NUnit.Framework

''' <summary>Production: capacities, the production plan and its chart, the operations workflow and the production reports.</summary>
<TestFixture>
Public Class ProductionTests
    <SetUp>
    Public Sub ClearDialogs()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
        MenuItem("tsmiCloseAllWindows").PerformClick()
        Pump()
    End Sub

    Private Shared Function Grid(form As Form, name As String) As DataGridView
        Return Find(Of RenraRel.ucDGV)(form, name).DataGridView
    End Function

    Private Shared Function AnswerPassword(password As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If TypeOf f IsNot frmCheckPassword Then Return False
                   Find(Of TextBox)(f, "tbPassword").Text = password
                   Find(Of Button)(f, "btnOK").PerformClick()
                   Return True
               End Function
    End Function

    <Test>
    Public Sub CapacitiesAreEditedAndSavedBehindPassword8()
        Execute("DELETE FROM gam_pajegumai WHERE pr_id IN (7001, 7002)")
        Dim form = OpenFromMenu(Of frmSubgrProdCapacPerWeeks)("tsmiSubgroupsProductionCapacityDuringWeeks")
        Find(Of ComboBox)(form, "cmbGroup").Text = "Baldų cechas"
        Pump()
        Dim dgv = Grid(form, "ucdgvList")
        Assert.AreEqual(100, CInt(dgv.Rows(0).Cells("1.1 Pjovimas").Value))
        Assert.AreEqual(80, CInt(dgv.Rows(0).Cells("1.2 Dažymas").Value))
        Dim week = CInt(dgv.Rows(0).Cells("week_id").Value)
        dgv.Rows(0).Cells("1.1 Pjovimas").Value = 120

        OnModal = AnswerPassword("Gamyba8")
        Find(Of Button)(form, "btnConfirm").PerformClick()
        Pump()
        CollectionAssert.IsEmpty(Dialogs)
        Dim saved = Query("SELECT pr_id, pajegumas FROM gam_pajegumai WHERE week_id = @p0 ORDER BY pr_id", week)
        Assert.AreEqual(2, saved.Rows.Count)
        Assert.AreEqual(120, CInt(saved.Rows(0)("pajegumas")))
        Assert.AreEqual(80, CInt(saved.Rows(1)("pajegumas")))
        Assert.AreEqual(120, CInt(Grid(form, "ucdgvList").Rows(0).Cells("1.1 Pjovimas").Value))
    End Sub

    <Test>
    Public Sub WrongPasswordIsRefusedAndNothingSaved()
        Execute("DELETE FROM gam_pajegumai WHERE pr_id IN (7001, 7002)")
        Dim form = OpenFromMenu(Of frmSubgrProdCapacPerWeeks)("tsmiSubgroupsProductionCapacityDuringWeeks")
        Find(Of ComboBox)(form, "cmbGroup").Text = "Baldų cechas"
        Pump()
        Grid(form, "ucdgvList").Rows(0).Cells("1.1 Pjovimas").Value = 55
        OnModal = AnswerPassword("netinka")
        Find(Of Button)(form, "btnConfirm").PerformClick()
        Pump()
        Assert.That(Dialogs, Has.Some.Contains("Neteisingas slaptažodis"))
        Assert.AreEqual(0, Query("SELECT * FROM gam_pajegumai WHERE pr_id IN (7001, 7002)").Rows.Count)
    End Sub

    <Test>
    Public Sub PlanShowsCapacitiesAndLoadsRecalculatedFromOrders()
        Execute("DELETE FROM gam_apkrovos")
        Execute("DELETE FROM gam_pajegumai WHERE pr_id IN (7001, 7002)")
        Dim form = OpenFromMenu(Of frmProductionPlanReport)("tsmiProductionPlanReport")
        Find(Of ComboBox)(form, "cmbGroup").Text = "Baldų cechas"
        Pump()
        Dim termWeek = CInt(Query("SELECT YEARWEEK(gam_terminas, 3) FROM uz WHERE uzid = 7001").Rows(0)(0))
        Dim row = Grid(form, "ucdgvList").Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("week_id").Value) = termWeek)
        Assert.AreEqual(180, CInt(row.Cells("Visas pajegumas grupes").Value))
        Assert.AreEqual(0, CInt(row.Cells("Apkrova grupes").Value))

        Find(Of Button)(form, "btnRecalcCapacitiesLoads").PerformClick()
        Pump()
        CollectionAssert.IsEmpty(Dialogs)
        row = Grid(form, "ucdgvList").Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("week_id").Value) = termWeek)
        ' 10 tables × 2 + 4 chairs × 1 units of cutting, 10 tables × 1.5 of painting.
        Assert.AreEqual(24, CInt(row.Cells("1.1 Pjovimas apkrova").Value))
        Assert.AreEqual(15, CInt(row.Cells("1.2 Dažymas apkrova").Value))
        Assert.AreEqual(39, CInt(row.Cells("Apkrova grupes").Value))
        Assert.AreEqual(141, CInt(row.Cells("Laisvas pajegumas grupes").Value))
    End Sub

    <Test>
    Public Sub ChartTakesTheChosenColoursAndIsSavedAsPicture()
        Dim form = OpenFromMenu(Of frmProductionPlanReport)("tsmiProductionPlanReport")
        Find(Of ComboBox)(form, "cmbGroup").Text = "Baldų cechas"
        Pump()
        Dim tabs = Find(Of TabControl)(form, "tcReportChart")
        tabs.SelectedTab = Find(Of TabPage)(form, "tpChart")
        Pump()
        Find(Of ComboBox)(form, "cmbLoadGroupColor").Text = "Red"
        Find(Of ComboBox)(form, "cmbLoadFirstSubgroupColor").Text = "Blue"
        Pump()
        Dim chart = Find(Of DataVisualization.Charting.Chart)(form, "chProductionPlan")
        Assert.AreEqual(Color.Red.ToArgb(), chart.Series("Apkrova grupės").Color.ToArgb())
        Assert.AreEqual(Color.Blue.ToArgb(), chart.Series("1.1 Pjovimas apkrova").Color.ToArgb())
        Assert.AreEqual(13, chart.Series("Apkrova grupės").Points.Count)
        Assert.AreEqual("Red", JalbeRa.Core.VelroroRegistry.GetVelroroParameter("frmProductionPlanReport.cmbLoadGroupColor", ""))

        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "cytano_t7_chart.png")
        IO.File.Delete(file)
        OnModal = Function(f)
                      Dim save = Descendants(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Save")
                      If save Is Nothing Then Return False
                      Descendants(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                      save.PerformClick()
                      Return True
                  End Function
        Find(Of Button)(form, "btnSave").PerformClick()
        Pump()
        CollectionAssert.IsEmpty(Dialogs)
        Using picture = Image.FromFile(file)
            Assert.AreEqual(chart.Width, picture.Width)
        End Using
    End Sub
End Class
