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
    ''' <summary>
    ''' Folder of the Maildir the local SMTP server delivers into. The "new" subfolder is where the
    ''' tests read arrived messages.
    ''' </summary>
    Private ReadOnly MailDir As String = Environment.GetEnvironmentVariable("CYTANO_MAIL_DIR")

    <SetUp>
    Public Sub Clear()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
        MenuItem("tsmiCloseAllWindows").PerformClick()
        ' The mail records of consignors 5001 and 5002 are deleted, so Posts and the goods list
        ' see only what the current test sends. Closing all windows first releases the forms that
        ' show those records.
        Execute("DELETE FROM tbl_posts_sold_cons_goods WHERE consignor_adrid IN (5001, 5002)")
        ClearParameters()
        ' The server writes into a Maildir only when its new/cur/tmp folders are there.
        For Each folder In {"new", "cur", "tmp"}
            IO.Directory.CreateDirectory(IO.Path.Combine(MailDir, folder))
        Next
    End Sub

    ''' <summary>The employee's own values set here, which would outrank the global ones for other tests too.</summary>
    <TearDown>
    Public Sub ClearParameters()
        ' Removes only the two employee-level values the tests insert, the ones with darid '1'.
        ' Global values of the same codes stay untouched.
        Execute("DELETE FROM acc_tbl_parameters WHERE code IN ('cbConsignCollapseSamePositionsInEmail', 'tbEmailPort') AND darid = '1'")
    End Sub

    ''' <summary>Opens the list from its menu for March 2024 and the given consignor and warehouse, as shown.</summary>
    Private Function OpenGoods(consignor As String, warehouse As String) As frmConsignGoods
        Dim frm = OpenFromMenu(Of frmConsignGoods)("tsmiConsignGoods")
        Find(Of DateTimePicker)(frm, "dtpDateFrom").Value = #3/1/2024#
        Find(Of DateTimePicker)(frm, "dtpDateTo").Value = #3/31/2024#
        For Each pair In {({"cmbConsignors", consignor}), ({"cmbWarehouse", warehouse})}
            Dim cmb = Find(Of ComboBox)(frm, pair(0))
            ' FindStringExact picks the entry by its whole text. A name not in the list gives -1,
            ' and the combo is left without a selection.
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
        ' Files already in new/ are remembered, so Except below returns only the messages that
        ' arrived during this send.
        Dim before = IO.Directory.GetFiles(IO.Path.Combine(MailDir, "new"))
        Dim dgv = Grid(frm)
        dgv.ClearSelection()
        For Each i In rows
            ' The Send button mails the selected rows, so the selection is rebuilt from the given
            ' indexes.
            dgv.Rows(i).Selected = True
        Next
        Dim handled = False
        OnModal = Function(f)
                      ' Other modal windows return False and are not handled here.
                      If TypeOf f IsNot frmSendMailSoldConsignGoods Then Return False
                      Dim body = Find(Of RenraRel.ucEmailRtfBody)(f, "UcEmailRtfBody1").RichTextBox.Text
                      ' The hook may be called again for the same window, or before its body has
                      ' been filled. It acts only once, on the first call that sees a body.
                      If handled OrElse body = "" Then Return True
                      handled = True
                      If inWindow IsNot Nothing Then inWindow(f, body)
                      ' BeginInvoke defers the send and the close until the hook has returned and
                      ' the window's message loop is running. The send therefore happens inside
                      ' the shown dialog.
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
        ' Headers end at the first blank line once CRLF has become LF. Everything after it is
        ' taken as one base64 block and decoded as UTF-8.
        Dim split = text.IndexOf(vbLf & vbLf)
        Dim body = System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(text.Substring(split).Trim()))
        ' The headers and the decoded body are joined with a single LF. Non-breaking spaces become
        ' plain spaces, so regex patterns with " +" match the column gaps.
        Return text.Substring(0, split) & vbLf & body.Replace("&nbsp;", " ")
    End Function

    Private Function Posts() As DataTable
        ' One row per mail record of the two test consignors, giving its sum, its paying
        ' warehouse, how many goods lines point to it and their scdids in ascending order. The
        ' LEFT JOIN keeps a mail without lines, with n = 0.
        Return Query("SELECT p.id, p.sent_sum, p.warehouse_paid, COUNT(s.id) AS n, GROUP_CONCAT(s.scdid ORDER BY s.scdid) AS scdids " &
                     "FROM tbl_posts_sold_cons_goods p LEFT JOIN tbl_sold_cons_goods s ON s.post_id = p.id WHERE p.consignor_adrid IN (5001, 5002) GROUP BY p.id")
    End Function

    <Test>
    Public Sub SoldConsignedGoodsAreListedByPeriodConsignorAndWarehouse()
        Dim frm = OpenGoods("UAB Konsignantas", "Konsignacinis sandėlis")
        Dim dgv = Grid(frm)
        ' Four sales and the totals row, whose product_code cell holds the count text.
        Assert.AreEqual({"K-5001", "K-5001", "K-5002", "K-5003", "Iš viso: 4"}, dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("product_code").Value).ToArray())
        Assert.AreEqual(10D, dgv.Rows(0).Cells("cost_sum").Value)
        Assert.AreEqual("PARD-5001", dgv.Rows(0).Cells("get_document_number").Value)
        ' The totals row shows the sum as text with a decimal comma: 47,50.
        Assert.AreEqual("47,50", dgv.Rows(4).Cells("cost_sum").Value, "cost sum total")
        ' Index 0 is the entry that widens the list to all consignors, which adds a fifth sale.
        Find(Of ComboBox)(frm, "cmbConsignors").SelectedIndex = 0
        Find(Of Button)(frm, "btnPreview").PerformClick()
        Assert.AreEqual("Iš viso: 5", dgv.Rows(dgv.Rows.Count - 1).Cells("product_code").Value, "all consignors")
        ' An earlier end date leaves only two of the sales.
        Find(Of DateTimePicker)(frm, "dtpDateTo").Value = #3/10/2024#
        Find(Of Button)(frm, "btnPreview").PerformClick()
        Assert.AreEqual("Iš viso: 2", dgv.Rows(dgv.Rows.Count - 1).Cells("product_code").Value, "sold up to 10 March")
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub MailReportsTheGoodsGroupedToTheConsignorAndIsRecorded()
        ' The employee-level value 1 turns on collapsing equal positions in the mail body.
        Execute("INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('cbConsignCollapseSamePositionsInEmail', '1', '', '1')")
        Dim frm = OpenGoods("UAB Konsignantas", "Konsignacinis sandėlis")
        Dim shown As String = Nothing, recipients As String = Nothing, subject As String = Nothing
        Dim mails = SendFromList(frm, {0, 1, 2, 3}, Sub(f, body)
                                                         recipients = Find(Of TextBox)(f, "tbEmailTo").Text
                                                         subject = Find(Of TextBox)(f, "tbEmailSubject").Text
                                                         shown = body
                                                     End Sub)
        Assert.AreEqual("prekes@konsignantas.lt", recipients)
        Assert.AreEqual("Parduotos konsignacinės prekės - UAB Testas", subject)
        StringAssert.StartsWith("Laba diena," & vbLf, shown)
        StringAssert.Contains("Konsignantas: UAB Konsignantas", shown)
        ' The two sales of K-5001, 4 and 6 pieces at 2,5000, collapse into one line: 10,0000
        ' pieces, 25,00, both document numbers.
        StringAssert.IsMatch("K-5001 +T-01 +Varžtas M8 +vnt +10,0000 +EUR +2,5000 +25,00 +PARD-5001, PARD-5002", shown, "one line for both sales of K-5001")
        ' With Multiline, ^ matches at each line start. Only one line may begin with K-5001.
        Assert.AreEqual(1, Regex.Matches(shown, "^K-5001", RegexOptions.Multiline).Count, "no line of a single sale")
        ' Three lines remain after collapsing four sales: 25,00 + 12,50 + 10,00 = 47,50.
        StringAssert.IsMatch("Viso: 3 +47,50", shown)
        StringAssert.Contains("Suma žodžiais: Keturiasdešimt septyni EUR 50 ct", shown)
        StringAssert.EndsWith("Jonas Jonaitis" & vbLf & "UAB Testas" & vbLf, shown)
        Assert.AreEqual(1, mails.Count, String.Join(vbLf, Dialogs))
        StringAssert.Contains("To: prekes@konsignantas.lt", mails(0))
        StringAssert.Contains("Keturiasdešimt septyni EUR 50 ct", mails(0))
        StringAssert.Contains("PARD-5001, PARD-5002", mails(0))
        Assert.AreEqual("Poveržlė ""Plati""", Query("SELECT product_title FROM tbl_sold_cons_goods WHERE scdid = 5004").Rows(0)(0), "quotes doubled for the fill come back single")
        Dim post = Posts().Rows
        Assert.AreEqual(1, post.Count)
        ' COUNT comes back as a Long, hence 4L. The record holds all four selected sales.
        Assert.AreEqual({47.5D, 5001, 4L, "5001,5002,5003,5004"}, {post(0)("sent_sum"), post(0)("warehouse_paid"), post(0)("n"), post(0)("scdids")})
        Find(Of Button)(frm, "btnPreview").PerformClick()
        ' After a new preview, only one row is left, because the mailed sales no longer appear in
        ' the list.
        Assert.AreEqual(1, Grid(frm).Rows.Count, "mailed goods leave the list")
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub UngroupedMailHasALinePerSelectedSaleAndRecordsOnlyThose()
        Execute("INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('cbConsignCollapseSamePositionsInEmail', '1', '', '0')")
        Dim frm = OpenGoods("UAB Konsignantas", "Konsignacinis sandėlis")
        Dim shown As String = Nothing
        ' Rows 1 and 2 are the second K-5001 sale and the K-5002 sale. Each keeps its own line
        ' when collapsing is off.
        Dim mails = SendFromList(frm, {1, 2}, Sub(f, body) shown = body)
        StringAssert.IsMatch("K-5001 .* 6,0000 .* 15,00 +PARD-5002 ", shown)
        StringAssert.IsMatch("K-5002 .* 10,0000 .* 12,50 +PARD-5001 ", shown)
        Assert.AreEqual(2, Regex.Matches(shown, "^K-", RegexOptions.Multiline).Count, shown)
        ' Two lines: 15,00 + 12,50 = 27,50.
        StringAssert.IsMatch("Viso: 2 +27,50", shown)
        Assert.AreEqual(1, mails.Count, String.Join(vbLf, Dialogs))
        Dim post = Posts().Rows
        Assert.AreEqual({27.5D, "5002,5003"}, {post(0)("sent_sum"), post(0)("scdids")})
        Find(Of Button)(frm, "btnPreview").PerformClick()
        ' Five rows before, minus the two mailed sales, leaves three.
        Assert.AreEqual(3, Grid(frm).Rows.Count, "the goods not selected stay listed")
    End Sub

    <Test>
    Public Sub NothingIsSentOrRecordedWithoutAConsignorToABadAddressOrWhenTheServerFails()
        Dim frm = OpenGoods("Visi", "Konsignacinis sandėlis")
        ' Under the all-consignors entry, nothing is sent and the user is asked to pick a
        ' consignor.
        CollectionAssert.IsEmpty(SendFromList(frm, {0}))
        Assert.That(Dialogs, Has.One.Contains("Pasirinkite konsignantą"))

        Dialogs.Clear()
        OpenGoods("UAB Blogas Adresas", "Konsignacinis sandėlis")
        CollectionAssert.IsEmpty(SendFromList(frm, {0}))
        ' A consignor whose address is rejected gets exactly one message and no mail.
        Assert.That(Dialogs, Has.One.Contains("Neteisingas el. pašto adresas"))
        Assert.AreEqual(1, Dialogs.Count, String.Join(vbLf, Dialogs))

        Dialogs.Clear()
        ' The employee-level port 9 outranks the global port setting, so the connection fails and
        ' the error message box names the send handler.
        Execute("INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('tbEmailPort', '1', '', '9')")
        OpenGoods("UAB Konsignantas", "Konsignacinis sandėlis")
        CollectionAssert.IsEmpty(SendFromList(frm, {0}))
        Assert.That(Dialogs, Has.One.StartsWith("frmSendMailCytaNo.btnSendMail_Click"))
        Assert.AreEqual(0, Posts().Rows.Count, "a mail that did not go out is not recorded")
    End Sub

    ''' <summary>
    ''' Mails 5101 (sent 1 April 2024, two lines, not posted) and 5102 (3 April, one line, posted
    ''' against SF-1), then the posting window from its menu, all mails shown.
    ''' </summary>
    Private Function OpenMails() As frmConsignation1
        Execute("INSERT INTO tbl_posts_sold_cons_goods (id, consignor_adrid, warehouse_paid, sent_date_time, sent_sum, invoice_number, invoice_date, finally_posted) VALUES " &
                "(5101, 5001, 5001, '2024-04-01 10:00:00', 22.50, NULL, NULL, 0), (5102, 5001, 5001, '2024-04-03 09:30:00', 15, 'SF-1', '2024-04-02', 1)")
        Execute("INSERT INTO tbl_sold_cons_goods (id, post_id, scnid, scdid, sckid, product_code, product_title, unit, sold_quantity, currency_code, cost, cost_sum, sold_date, get_document_number) VALUES " &
                "(5101, 5101, 5001, 5001, 5001, 'K-5001', 'Varžtas M8', 'vnt', 4, 'EUR', 2.5, 10, '2024-03-05', 'PARD-5001'), " &
                "(5102, 5101, 5001, 5002, 5002, 'K-5002', 'Veržlė M8', 'vnt', 10, 'EUR', 1.25, 12.5, '2024-03-05', 'PARD-5001'), " &
                "(5103, 5102, 5002, 5003, 5001, 'K-5001', 'Varžtas M8', 'vnt', 6, 'EUR', 2.5, 15, '2024-03-12', 'PARD-5002')")
        Dim frm = OpenFromMenu(Of frmConsignation1)("tsmiPostingSoldConsignGoods")
        ' The e-mail date filter is switched off, so both inserted mails are listed.
        Find(Of CheckBox)(frm, "cbEmailDate").Checked = False
        Find(Of Button)(frm, "btnPreview").PerformClick()
        Return frm
    End Function

    Private Function Ids(dgv As DataGridView) As Object()
        Return dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("id").Value).ToArray()
    End Function

    <Test>
    Public Sub SentMailsAreShownWithTheirGoodsAndPostedAgainstTheConsignorsInvoice()
        Dim frm = OpenMails()
        Dim master = Find(Of DataGridView)(frm, "dgvMaster")
        Dim details = Find(Of DataGridView)(frm, "dgvDetails")
        ' The later mail is listed first. The details grid shows the lines of the current master
        ' row.
        Assert.AreEqual({5102, 5101}, Ids(master))
        Assert.AreEqual({5103}, Ids(details))
        master.CurrentCell = master.Rows(1).Cells("consignor")
        Assert.AreEqual({5101, 5102}, Ids(details))
        ' The details of 5101 hold two lines, 4 + 10 = 14 pieces, and 10 + 12,50 = 22,50.
        Assert.AreEqual({"2", "14,0000", "22,50"}, {"laTotalValue", "laAmountSumValue", "laCostSumValue"}.Select(Function(n) Find(Of Label)(frm, n).Text).ToArray())

        master.Rows(1).Cells("invoice_number").Value = "SF-77"
        master.Rows(1).Cells("invoice_date").Value = #4/5/2024#
        ' The canned "Yes" answers the posting confirmation.
        DialogAnswer = "Yes"
        Find(Of Button)(frm, "btnPosting").PerformClick()
        Dim row = Query("SELECT invoice_number, invoice_date, finally_posted, posted_darid FROM tbl_posts_sold_cons_goods WHERE id = 5101").Rows(0)
        ' finally_posted and posted_darid are compared as Integer. SByte values are converted
        ' first, so they compare equal to the Integer 1.
        Assert.AreEqual(New Object() {"SF-77", #4/5/2024#, 1, 1}, row.ItemArray.Select(Function(v) If(TypeOf v Is SByte, CInt(v), v)).ToArray())

        ' The row is found by its id, because its index depends on the sort order.
        master.CurrentCell = master.Rows(Array.IndexOf(Ids(master), 5102)).Cells("invoice_number")
        master.CurrentCell.Value = "SF-2"
        Find(Of Button)(frm, "btnPosting").PerformClick()
        Assert.AreEqual("SF-2", Query("SELECT invoice_number FROM tbl_posts_sold_cons_goods WHERE id = 5102 AND finally_posted = 1").Rows(0)(0), "posted mail's invoice changed")
        ' Changing the invoice of a mail that is already posted goes through a message box asking
        ' to change the invoice number, and the new number is saved.
        Assert.That(Dialogs, Has.Some.Contains("Pakeisti sąskaitos-faktūros numerį"))

        Dim sent = Find(Of ComboBox)(frm, "cmbEmailSentDatetimes")
        sent.SelectedIndex = sent.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString().StartsWith("2024-04-01 10:00"))
        Find(Of Button)(frm, "btnPreview").PerformClick() ' Mono's drop-down list raises no TextChanged that would reload
        Assert.AreEqual({5101}, Ids(master), "mails sent at the time chosen")
    End Sub

    <Test>
    Public Sub AShorterListAfterALaterMailWasCurrentIsShown()
        Dim frm = OpenMails()
        Dim master = Find(Of DataGridView)(frm, "dgvMaster")
        ' Moving to the second row, then narrowing the sent-date range, drops that current mail.
        ' The grids must then show the one remaining mail and its line.
        master.CurrentCell = master.Rows(1).Cells("consignor")
        Find(Of DateTimePicker)(frm, "dtpSentMailDateFrom").Value = #4/2/2024#
        Find(Of DateTimePicker)(frm, "dtpSentMailDateTo").Value = #4/5/2024#
        Find(Of CheckBox)(frm, "cbEmailDate").Checked = True
        Assert.AreEqual({5102}, Ids(master), "the mail sent in the range")
        Assert.AreEqual({5103}, Ids(Find(Of DataGridView)(frm, "dgvDetails")))
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub PostedMailIsNotDeletedAnUnpostedOneLosesALineOrIsDeletedWithItsGoods()
        ' A third, unposted mail with one bare goods line, so that deleting by key has a second
        ' unposted target later.
        Execute("INSERT INTO tbl_posts_sold_cons_goods (id, consignor_adrid, warehouse_paid, sent_date_time, sent_sum, finally_posted) VALUES (5103, 5001, 5001, '2024-03-30 08:00:00', 0, 0)")
        Execute("INSERT INTO tbl_sold_cons_goods (id, post_id) VALUES (5104, 5103)")
        Dim frm = OpenMails()
        Dim master = Find(Of DataGridView)(frm, "dgvMaster")
        Dim details = Find(Of DataGridView)(frm, "dgvDetails")
        DialogAnswer = "Yes"
        ' The current mail, 5102, is posted, so the button refuses and the list is unchanged.
        Find(Of Button)(frm, "btnDelete").PerformClick()
        Assert.That(Dialogs, Has.One.Contains("laiško šalinti negalima"))
        Assert.AreEqual({5102, 5101, 5103}, Ids(master))

        ' The Delete key on a grid's selected row, handed on as the message loop does (SendKeys needs an active window).
        Dim pressDelete = Sub(dgv As DataGridView, index As Integer)
                              dgv.ClearSelection()
                              dgv.Rows(index).Selected = True
                              dgv.Focus()
                              ' &H100 is the Windows key-down message. PreProcessControlMessage
                              ' runs the grid's key preprocessing. If that does not consume the
                              ' key, WndProc delivers it as the message loop would.
                              Dim key = Message.Create(dgv.Handle, &H100, New IntPtr(Keys.Delete), IntPtr.Zero)
                              If dgv.PreProcessControlMessage(key) <> PreProcessControlState.MessageProcessed Then
                                  GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(dgv, {key})
                              End If
                          End Sub
        pressDelete(master, 0)
        Assert.That(Dialogs, Has.Exactly(2).Contains("laiško šalinti negalima"))
        Assert.AreEqual({5102, 5101, 5103}, Ids(master), "a posted mail stays")
        ' Deleting a line of the posted mail is refused as well.
        pressDelete(details, 0)
        Assert.That(Dialogs, Has.One.Contains("prekių iš laiško šalinti negalima"))
        Assert.AreEqual({5103}, Ids(details), "a posted mail's line stays")
        master.CurrentCell = master.Rows(1).Cells("consignor")
        pressDelete(details, 0)
        Assert.AreEqual("5102", Query("SELECT GROUP_CONCAT(id) FROM tbl_sold_cons_goods WHERE post_id = 5101").Rows(0)(0), "line deleted")
        Assert.AreEqual({5102}, Ids(details))

        ' With the canned "Yes", the unposted 5101 is deleted together with its goods lines.
        Find(Of Button)(frm, "btnDelete").PerformClick()
        Assert.AreEqual({5102, 5103}, Ids(master))
        Assert.AreEqual(0, Query("SELECT * FROM tbl_sold_cons_goods WHERE post_id = 5101").Rows.Count, "its goods can be mailed again")
        ' Row 1 is now mail 5103, unposted, which the Delete key removes. The last message box
        ' recorded is the confirmation question.
        pressDelete(master, 1)
        Assert.AreEqual({5102}, Ids(master))
        Assert.AreEqual("5102", Query("SELECT GROUP_CONCAT(id) FROM tbl_posts_sold_cons_goods WHERE consignor_adrid = 5001").Rows(0)(0), "an unposted mail deleted by its key")
        Assert.That(Dialogs.Last(), Does.Contain("Tikrai pašalinti laišką"), "asked, and no error after")
    End Sub
End Class
