Imports System.Text.RegularExpressions
Imports NUnit.Framework

''' <summary>
''' Warehouse → Consignation: the sold consigned goods (frmConsignGoods), the mail that reports
''' them to their consignor (frmSendMailSoldConsignGoods, sent to the local SMTP server whose
''' Maildir is CYTANO_MAIL_DIR) and the final posting against the consignor's invoice
''' (frmConsignation1). Data: tests/data/05_consignation.sql.
''' </summary>
<TestFixture>
Public Class ConsignationTests
    Private ReadOnly MailDir As String = Environment.GetEnvironmentVariable("CYTANO_MAIL_DIR")

    <SetUp>
    Public Sub Clear()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
        MenuItem("tsmiCloseAllWindows").PerformClick()
        Execute("DELETE FROM tbl_posts_sold_cons_goods WHERE consignor_adrid IN (5001, 5002)")
        Execute("DELETE FROM acc_tbl_parameters WHERE code IN ('cbConsignCollapseSamePositionsInEmail', 'tbEmailPort') AND darid = '1'")
        ' The server writes into a Maildir only when its new/cur/tmp folders are there.
        For Each folder In {"new", "cur", "tmp"}
            IO.Directory.CreateDirectory(IO.Path.Combine(MailDir, folder))
        Next
    End Sub

    ''' <summary>Opens the list from its menu for March 2024 and the given consignor and warehouse, as shown.</summary>
    Private Function OpenGoods(consignor As String, warehouse As String) As frmConsignGoods
        Dim frm = OpenFromMenu(Of frmConsignGoods)("tsmiConsignGoods")
        Find(Of DateTimePicker)(frm, "dtpDateFrom").Value = #3/1/2024#
        Find(Of DateTimePicker)(frm, "dtpDateTo").Value = #3/31/2024#
        For Each pair In {({"cmbConsignors", consignor}), ({"cmbWarehouse", warehouse})}
            Dim cmb = Find(Of ComboBox)(frm, pair(0))
            cmb.SelectedIndex = cmb.FindStringExact(pair(1))
        Next
        Find(Of Button)(frm, "btnPreview").PerformClick()
        Pump()
        Return frm
    End Function

    Private Function Grid(frm As Form) As DataGridView
        Return Find(Of RenraRel.ucDGV)(frm, "ucdgvList").DataGridView
    End Function

    ''' <summary>
    ''' Selects the list's rows with the given indexes and presses Send: the mail window that opens
    ''' gets its recipients and its built body handed to <paramref name="inWindow"/>, then Send is
    ''' pressed there (after the watcher's tick, so that its message boxes are closed too) and the
    ''' window closed. Returns the messages that arrived.
    ''' </summary>
    Private Function SendFromList(frm As frmConsignGoods, rows As Integer(), Optional inWindow As Action(Of Form, String) = Nothing) As List(Of String)
        Dim before = IO.Directory.GetFiles(IO.Path.Combine(MailDir, "new"))
        Dim dgv = Grid(frm)
        dgv.ClearSelection()
        For Each i In rows
            dgv.Rows(i).Selected = True
        Next
        Dim handled = False
        OnModal = Function(f)
                      If TypeOf f IsNot frmSendMailSoldConsignGoods Then Return False
                      Dim body = Find(Of RenraRel.ucEmailRtfBody)(f, "UcEmailRtfBody1").RichTextBox.Text
                      If handled OrElse body = "" Then Return True
                      handled = True
                      If inWindow IsNot Nothing Then inWindow(f, body)
                      f.BeginInvoke(Sub()
                                        Find(Of Button)(f, "btnSendMail").PerformClick()
                                        f.Close()
                                    End Sub)
                      Return True
                  End Function
        Find(Of Button)(frm, "btnSendMail").PerformClick()
        Pump()
        Return IO.Directory.GetFiles(IO.Path.Combine(MailDir, "new")).Except(before).Select(AddressOf ReadMessage).ToList()
    End Function

    ''' <summary>The message's headers and its decoded HTML body, spaces as plain spaces.</summary>
    Private Function ReadMessage(file As String) As String
        Dim text = IO.File.ReadAllText(file).Replace(vbCrLf, vbLf)
        Dim split = text.IndexOf(vbLf & vbLf)
        Dim body = System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(text.Substring(split).Trim()))
        Return text.Substring(0, split) & vbLf & body.Replace("&nbsp;", " ")
    End Function

    Private Function Posts() As DataTable
        Return Query("SELECT p.id, p.sent_sum, p.warehouse_paid, COUNT(s.id) AS n, GROUP_CONCAT(s.scdid ORDER BY s.scdid) AS scdids " &
                     "FROM tbl_posts_sold_cons_goods p LEFT JOIN tbl_sold_cons_goods s ON s.post_id = p.id WHERE p.consignor_adrid IN (5001, 5002) GROUP BY p.id")
    End Function

    <Test>
    Public Sub SoldConsignedGoodsAreListedByPeriodConsignorAndWarehouse()
        Dim frm = OpenGoods("UAB Konsignantas", "Konsignacinis sandėlis")
        Dim dgv = Grid(frm)
        Assert.AreEqual({"K-5001", "K-5001", "K-5002", "K-5003", "Iš viso: 4"}, dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("product_code").Value).ToArray())
        Assert.AreEqual(10D, dgv.Rows(0).Cells("cost_sum").Value)
        Assert.AreEqual("PARD-5001", dgv.Rows(0).Cells("get_document_number").Value)
        Assert.AreEqual("47,50", dgv.Rows(4).Cells("cost_sum").Value, "cost sum total")
        Find(Of ComboBox)(frm, "cmbConsignors").SelectedIndex = 0
        Find(Of Button)(frm, "btnPreview").PerformClick()
        Assert.AreEqual("Iš viso: 5", dgv.Rows(dgv.Rows.Count - 1).Cells("product_code").Value, "all consignors")
        Find(Of DateTimePicker)(frm, "dtpDateTo").Value = #3/10/2024#
        Find(Of Button)(frm, "btnPreview").PerformClick()
        Assert.AreEqual("Iš viso: 2", dgv.Rows(dgv.Rows.Count - 1).Cells("product_code").Value, "sold up to 10 March")
        CollectionAssert.IsEmpty(Dialogs)
    End Sub
    <Test>
    Public Sub MailReportsTheGoodsGroupedToTheConsignorAndIsRecorded()
        Execute("INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('cbConsignCollapseSamePositionsInEmail', '1', '', '1')")
        Dim frm = OpenGoods("UAB Konsignantas", "Konsignacinis sandėlis")
        Dim shown As String = Nothing
        Dim mails = SendFromList(frm, {0, 1, 2, 3}, Sub(f, body)
                                                         Assert.AreEqual("prekes@konsignantas.lt", Find(Of TextBox)(f, "tbEmailTo").Text)
                                                         Assert.AreEqual("Parduotos konsignacinės prekės - UAB Testas", Find(Of TextBox)(f, "tbEmailSubject").Text)
                                                         shown = body
                                                     End Sub)
        StringAssert.StartsWith("Laba diena," & vbLf, shown)
        StringAssert.Contains("Konsignantas: UAB Konsignantas", shown)
        StringAssert.IsMatch("K-5001 +T-01 +Varžtas M8 +vnt +10,0000 +EUR +2,5000 +25,00 +PARD-5001, PARD-5002", shown, "one line for both sales of K-5001")
        Assert.AreEqual(1, Regex.Matches(shown, "^K-5001", RegexOptions.Multiline).Count, "no line of a single sale")
        StringAssert.IsMatch("Viso: 3 +47,50", shown)
        StringAssert.Contains("Suma žodžiais: Keturiasdešimt septyni EUR 50 ct", shown)
        StringAssert.EndsWith("Jonas Jonaitis" & vbLf & "UAB Testas" & vbLf, shown)
        Assert.AreEqual(1, mails.Count, String.Join(vbLf, Dialogs))
        StringAssert.Contains("To: prekes@konsignantas.lt", mails(0))
        StringAssert.Contains("Keturiasdešimt septyni EUR 50 ct", mails(0))
        StringAssert.Contains("PARD-5001, PARD-5002", mails(0))
        Dim post = Posts().Rows
        Assert.AreEqual(1, post.Count)
        Assert.AreEqual({47.5D, 5001, 4L, "5001,5002,5003,5004"}, {post(0)("sent_sum"), post(0)("warehouse_paid"), post(0)("n"), post(0)("scdids")})
        Find(Of Button)(frm, "btnPreview").PerformClick()
        Assert.AreEqual(1, Grid(frm).Rows.Count, "mailed goods leave the list")
        CollectionAssert.IsEmpty(Dialogs)
    End Sub
    <Test>
    Public Sub UngroupedMailHasALinePerSelectedSaleAndRecordsOnlyThose()
        Execute("INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('cbConsignCollapseSamePositionsInEmail', '1', '', '0')")
        Dim frm = OpenGoods("UAB Konsignantas", "Konsignacinis sandėlis")
        Dim shown As String = Nothing
        Dim mails = SendFromList(frm, {1, 2}, Sub(f, body) shown = body)
        StringAssert.IsMatch("K-5001 .* 6,0000 .* 15,00 +PARD-5002 ", shown)
        StringAssert.IsMatch("K-5002 .* 10,0000 .* 12,50 +PARD-5001 ", shown)
        Assert.AreEqual(2, Regex.Matches(shown, "^K-", RegexOptions.Multiline).Count, shown)
        StringAssert.IsMatch("Viso: 2 +27,50", shown)
        Assert.AreEqual(1, mails.Count, String.Join(vbLf, Dialogs))
        Dim post = Posts().Rows
        Assert.AreEqual({27.5D, "5002,5003"}, {post(0)("sent_sum"), post(0)("scdids")})
        Find(Of Button)(frm, "btnPreview").PerformClick()
        Assert.AreEqual(3, Grid(frm).Rows.Count, "the goods not selected stay listed")
    End Sub

    <Test>
    Public Sub NothingIsSentOrRecordedWithoutAConsignorToABadAddressOrWhenTheServerFails()
        Dim frm = OpenGoods("Visi", "Konsignacinis sandėlis")
        CollectionAssert.IsEmpty(SendFromList(frm, {0}))
        Assert.That(Dialogs, Has.One.Contains("Pasirinkite konsignantą"))

        Dialogs.Clear()
        OpenGoods("UAB Blogas Adresas", "Konsignacinis sandėlis")
        CollectionAssert.IsEmpty(SendFromList(frm, {0}))
        Assert.That(Dialogs, Has.One.Contains("Neteisingas el. pašto adresas"))
        Assert.AreEqual(1, Dialogs.Count, String.Join(vbLf, Dialogs))

        Dialogs.Clear()
        Execute("INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('tbEmailPort', '1', '', '9')")
        OpenGoods("UAB Konsignantas", "Konsignacinis sandėlis")
        CollectionAssert.IsEmpty(SendFromList(frm, {0}))
        Assert.That(Dialogs, Has.One.StartsWith("frmSendMailCytaNo.btnSendMail_Click"))
        Assert.AreEqual(0, Posts().Rows.Count, "a mail that did not go out is not recorded")
    End Sub
End Class
