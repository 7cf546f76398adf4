' Builds a production statistics report from MySQL and shows it in DataGridView1, with export to
' Excel or XML. On load the customer, project and employee combo boxes are filled. Preview then
' turns those selections, the date pickers, the check boxes and the hidden tid box into SQL
' fragments and parameters, runs the query on the shared `conn` and binds the result. The export
' and print routines read only from the bound grid, so they reflect the last Preview. The month
' breakdown reads from the `Projects` dictionary, keyed by the number in the grid's first column.
Imports JalbeRa
Imports JalbeRa.MySQL
Imports ValsaTix
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient

Public Class FrmManufactureStatistic
    Inherits ValsaTix.frmAny

    Private arguments As String() = Environment.GetCommandLineArgs()
    Public conn As MySql.Data.MySqlClient.MySqlConnection
    Public VELRORO_COMPANY As String = ConnInfo.GetMainCompNameFromWinReg()

#Region "Data classes"
    ''' <summary>
    ''' One report project: its overall cost plus a per-month breakdown. `monthsList` is created
    ''' empty in the constructor, so callers can add months without a null check.
    ''' </summary>
    Private Class Project
        Public name As String
        Public customerName As String
        Public cost As ProjectCost
        Public monthsList As List(Of ProjectMonth)

        Public Sub New(n As String, cn As String, c As ProjectCost)
            Me.name = n
            Me.customerName = cn
            Me.cost = c
            Me.monthsList = New List(Of ProjectMonth)
        End Sub
    End Class

    ''' <summary>
    ''' `month` is kept as a string, but BtnMoreInfo compares it with the number 10. That comparison
    ''' converts it to a number, so a non-numeric month throws there.
    ''' </summary>
    Private Class ProjectMonth
        Public name As String
        Public year As String
        Public month As String
        Public cost As ProjectCost

        Public Sub New(n As String, y As String, m As String, c As ProjectCost)
            Me.name = n
            Me.year = y
            Me.month = m
            Me.cost = c
        End Sub
    End Class

    ''' <summary>
    ''' Holds three cost sets: the planned amounts, the completed amounts and the act amounts. Each
    ''' difference method subtracts one of the other two sets from the planned total.
    ''' </summary>
    Private Class ProjectCost
        Public wage As Decimal
        Public materials As Decimal
        Public mechanisms As Decimal

        Public completedWage As Decimal
        Public completedMaterials As Decimal
        Public completedMechanisms As Decimal

        Public actWage As Decimal
        Public actMaterials As Decimal
        Public actMechanisms As Decimal

        Public Sub New(w As Decimal, mat As Decimal, mech As Decimal, cw As Decimal, cmat As Decimal, cmech As Decimal, aw As Decimal, amat As Decimal, amech As Decimal)
            Me.wage = w
            Me.materials = mat
            Me.mechanisms = mech
            Me.completedWage = cw
            Me.completedMaterials = cmat
            Me.completedMechanisms = cmech
            Me.actWage = aw
            Me.actMaterials = amat
            Me.actMechanisms = amech
        End Sub

        Public Function getTotal() As Decimal
            Return wage + materials + mechanisms
        End Function

        ''' <summary>
        ''' Example: wage 100, materials 50 and mechanisms 20 give a total of 170. Completed amounts
        ''' of 60, 30 and 10 then give 170 - 100 = 70.
        ''' </summary>
        Public Function getCompletedDifference() As Decimal
            Return Me.getTotal() - completedWage - completedMaterials - completedMechanisms
        End Function

        Public Function getActDifference() As Decimal
            Return Me.getTotal() - actWage - actMaterials - actMechanisms
        End Function
    End Class
#End Region

    ''' <summary>
    ''' The key is the integer held in column 0 of a grid row. BtnMoreInfo indexes this dictionary
    ''' directly, so a key that is not present throws KeyNotFoundException.
    ''' </summary>
    Private Projects As New Dictionary(Of Integer, Project)

    ''' <summary>
    ''' The tid filter controls stay hidden until the form itself is double-clicked. DoubleBuffered
    ''' is a protected property on DataGridView, so it is set through reflection to reduce redraw
    ''' flicker on large results.
    ''' </summary>
    Private Sub Me_load() Handles Me.Load
        lblMessage.Visible = False
        txtTid.Visible = False
        lblTid.Visible = False

        Me.Text = "GAMYBOS STATISTIKOS ataskaita: "
        conn = cnMain.Connection

        Me.DataGridView1.GetType().InvokeMember("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.SetProperty, Nothing, DataGridView1, New Object() {True})

        ' Whatever each combo stores as SelectedValue is what datagridShow sends as @adrid,
        ' @proj_id or @darid.
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbCustomers, "call prc_get_customers()", 0, 1)
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbProjects, "call prc_get_projects(0,1,'')", 2, 0)
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbDarbuotojas, "call prc_get_employees()", 0, 1)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click

    End Sub

    ''' <summary>
    ''' Old columns are cleared so AutoGenerateColumns rebuilds them from the new result. The column
    ''' set changes when ChkPapildymai adds five extra columns.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        DataGridView1.AutoGenerateColumns = True
        DataGridView1.Columns.Clear()
        datagridShow()
        DataGridView1.Height = Me.Size.Height - 150
    End Sub

    Private Sub BtnClearCustomers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearCustomers.Click
        cbCustomers.Text = ""
    End Sub

    Private Sub BtnClearProjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearProjects.Click
        cbProjects.Text = ""
    End Sub

    ''' <summary>
    ''' The project key is read from column 0 of the row holding the first selected cell, or from
    ''' the first row when nothing is selected. CInt throws if that cell is not numeric.
    ''' </summary>
    Private Sub BtnMoreInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoreInfo.Click
        If DataGridView1.RowCount > 0 Then
            Dim infoTable As New DataTable

            Dim index As Integer = 0
            If DataGridView1.SelectedCells.Count > 0 Then
                index = CInt(DataGridView1.Item(0, DataGridView1.SelectedCells(0).RowIndex).Value)
            Else
                index = CInt(DataGridView1.Item(0, 0).Value)
            End If

            ' Column order 0 to 11 must match the drm(0) to drm(11) assignments below. The
            ' captions are what frmDgv shows as headers.
            infoTable.Columns.Add("month", "".GetType())
            infoTable.Columns(0).Caption = "Mėnesis"
            infoTable.Columns.Add("month_wage", New Decimal().GetType())
            infoTable.Columns(1).Caption = "Pl_DU"
            infoTable.Columns.Add("month_materials", New Decimal().GetType())
            infoTable.Columns(2).Caption = "Pl_medž"
            infoTable.Columns.Add("month_mechanisms", New Decimal().GetType())
            infoTable.Columns(3).Caption = "Pl_mech"

            infoTable.Columns.Add("month_compl_wage", New Decimal().GetType())
            infoTable.Columns(4).Caption = "Atl_DU"
            infoTable.Columns.Add("month_compl_materials", New Decimal().GetType())
            infoTable.Columns(5).Caption = "Atl_medž"
            infoTable.Columns.Add("month_compl_mechanisms", New Decimal().GetType())
            infoTable.Columns(6).Caption = "Atl_mech"
            infoTable.Columns.Add("month_compl_diff", New Decimal().GetType())
            infoTable.Columns(7).Caption = "Atl_skirt"

            infoTable.Columns.Add("month_act_wage", New Decimal().GetType())
            infoTable.Columns(8).Caption = "Akt_DU"
            infoTable.Columns.Add("month_act_materials", New Decimal().GetType())
            infoTable.Columns(9).Caption = "Akt_medž"
            infoTable.Columns.Add("month_act_mechanisms", New Decimal().GetType())
            infoTable.Columns(10).Caption = "Akt_mech"
            infoTable.Columns.Add("month_act_diff", New Decimal().GetType())
            infoTable.Columns(11).Caption = "Akt_skirt"

            Dim i As Integer = 0
            For Each monthItem As ProjectMonth In Projects(index).monthsList
                Dim drm As DataRow = infoTable.NewRow()

                ' Single-digit months get a leading zero. For example, name "P1" with month "3"
                ' gives "P1(<year>-03)", while month "11" stays as "11".
                drm(0) = String.Format("{0}({1}-{2})", monthItem.name, monthItem.year, If(monthItem.month < 10, String.Format("0{0}", monthItem.month), monthItem.month))

                drm(1) = monthItem.cost.wage
                drm(2) = monthItem.cost.materials
                drm(3) = monthItem.cost.mechanisms

                drm(4) = monthItem.cost.completedWage
                drm(5) = monthItem.cost.completedMaterials
                drm(6) = monthItem.cost.completedMechanisms
                drm(7) = monthItem.cost.getCompletedDifference()

                drm(8) = monthItem.cost.actWage
                drm(9) = monthItem.cost.actMaterials
                drm(10) = monthItem.cost.actMechanisms
                drm(11) = monthItem.cost.getActDifference()

                infoTable.Rows.Add(drm)

                i += 1
            Next

            ' The detail window is shown modeless and owned by this form. ResizeColumns runs after
            ' Show, once the grid in it has been laid out.
            Dim frmDgv As New frmDgv(infoTable)
            frmDgv.Text = "Projekto mėnesių informacija"
            frmDgv.SetHeaderStyle(DataGridViewContentAlignment.MiddleCenter)
            frmDgv.Show(Me)
            frmDgv.ResizeColumns()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the filter and preview controls together. btnPrint, btnXML and cbDarbuotojas are not
    ''' affected.
    ''' </summary>
    Private Sub EnableOrDisableForm(enable As Boolean)
        btnPreview.Enabled = enable
        btnMoreInfo.Enabled = enable
        cbCustomers.Enabled = enable
        cbProjects.Enabled = enable
        dtpEnd.Enabled = enable
        dtpStart.Enabled = enable
        btnClearCustomers.Enabled = enable
        btnClearProjects.Enabled = enable
    End Sub

    ''' <summary>
    ''' Sets the start picker to the latest PIRMAD matching the filter and the end picker to seven
    ''' days after it. It opens `conn` itself, so it must not be called while `conn` is open. If no
    ''' row matches, MAX returns NULL and CDate fails on DBNull.
    ''' </summary>
    Private Sub dateShow()

        Dim sql As String
        Dim da As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim ds As DataSet
        sql = "Select MAX(Date(PIRMAD)) As pirmad,Date(DATE_ADD(MAX(Date(PIRMAD)), INTERVAL 7 DAY)) As sekmad" _
                      & " FROM turuz_savaite WHERE pirmad > CURDATE()-300"
        conn.Open()
        da = New MySql.Data.MySqlClient.MySqlDataAdapter(sql, conn)
        ds = New DataSet()
        da.Fill(ds)
        dtpStart.Value = CDate(ds.Tables(0).Rows(0)(0))
        dtpEnd.Value = CDate(ds.Tables(0).Rows(0)(1))
        conn.Close()
    End Sub

    ''' <summary>
    ''' Builds the report SQL. The first branch joins components whose goods have tipas '2'. When
    ''' ChkMedziagos is checked, a mirrored branch with aliases suffixed 2 joins components whose
    ''' tipas is not '2', and the two are combined with UNION ALL. Filter values travel as
    ''' parameters, and only fixed fragments are concatenated into the text.
    ''' </summary>
    Private Sub datagridShow()
        DataGridView1.Visible = True
        Dim resultSet As DataSet = New DataSet()
        Dim resultTable As DataTable = New DataTable()
        resultSet.Tables.Add(resultTable)
        Dim adapter As MySqlDataAdapter = New MySqlDataAdapter()
        Dim sqlParams As New List(Of MySqlParameter)
        Dim p1, Rtuz, Medziag, K_Tid, K_Tid2 As String
        ' This fragment is appended directly after the refadr JOIN's ON condition, so it narrows
        ' that join. Both branches reuse `p1`, and the single @adrid parameter serves both.
        If cbCustomers.Text <> "" Then
            p1 = "And adrid= @adrid"
            sqlParams.Add(New MySqlParameter("@adrid", cbCustomers.SelectedValue.ToString))
        End If
        Dim P2, w1 As String
        ' Dates are compared as short date strings, so equal start and end days apply no date
        ' filter at all. The parameter values are also short date strings, in the current
        ' culture's format.
        If dtpEnd.Value.ToShortDateString <> dtpStart.Value.ToShortDateString Then
            If ChkMedziagos.Checked = True Then
                w1 = "and (p2.sut_dt >= @date_from and p2.sut_dt <= @date_to) "
            Else
                w1 = ""
            End If
            ' Placed right after the uz_proj JOIN, this extends that join's ON condition rather
            ' than the WHERE clause.
            P2 = "and (p.sut_dt >= @date_from and p.sut_dt <= @date_to) "
            sqlParams.Add(New MySqlParameter("@date_from", dtpStart.Value.ToShortDateString))
            sqlParams.Add(New MySqlParameter("@date_to", dtpEnd.Value.ToShortDateString))
        End If
        If cbProjects.Text <> "" Then
            Rtuz = " and p.proj_id = @proj_id"
            If ChkMedziagos.Checked = True Then
                ' The second branch gets the same project filter only when it exists. Both
                ' fragments bind to the same @proj_id.
                Medziag = " and p2.proj_id = @proj_id"
            Else
                Medziag = ""
            End If
            sqlParams.Add(New MySqlParameter("@proj_id", cbProjects.SelectedValue.ToString))
        End If
        Dim Pap, Pap2 As String
        ' Both branches get the same five extra columns in the same order, because UNION ALL needs
        ' matching column counts. 'D' and 'M' mark which branch a row came from.
        If ChkPapildymai.Checked = True Then
            Pap = ",p.sut_dt,g1.gvnt,'D',concat(t.tid),p.proj_pavad "
            Pap2 = ",p2.sut_dt,g21.gvnt,'M',concat(t2.tid),p2.proj_pavad "
        Else
            Pap = ""
            Pap2 = ""
        End If

        ' The tid box is visible only after the form is double-clicked. Its text is passed
        ' unchanged as @tid to both branches.
        If txtTid.Text <> "" Then
            K_Tid = " and  t.tid=@tid"
            K_Tid2 = " and  t2.tid=@tid"
            sqlParams.Add(New MySqlParameter("@tid", txtTid.Text))
        Else
            K_Tid = ""
            K_Tid2 = ""
        End If

        ' C6 is (gkkiek*tkiek - fakt)/8: gkkiek 2, tkiek 10 and fakt 4 give (20-4)/8 = 2. C9 is
        ' the forecast duration in days times 24. C8 comes from the `lik` subquery, which sums day
        ' and night time per tid. The LEFT OUTER JOIN keeps tasks with no recorded time, leaving
        ' C8 NULL for them.
        Dim sql1 As String = "SELECT CONCAT(u.uzid,' ',f.adrorg) as 'C1 Objektas' " & _
                "/*p.proj_pavad,e.etap_pavad, z1.pr_pavad -medziag.,g1.gvnt-mat.Vnt*/ " & _
                ",CONCAT(g.prid,' ',z.pr_pavad) as 'C2 Darbas', " & _
            "round(t.tkiek,2) as 'C3 Planuotas kiekis vnt' ,round(s.fakt,2) as 'C4 Viso atlikta kiekis Vnt',round(k.gkkiek * t.tkiek,2) as 'C5 Atliktas kiekis Vnt',round(((k.gkkiek*t.tkiek)-s.fakt)/8,2) as 'C6 Planuotas laikas Val' " & _
                "/* z1.pr_pavad,g1.gvnt,*/ ,(SELECT sum(laikas) FROM" & _
                " turuz_diena WHERE tid= t.tid ) as 'C7 Viso Dirbtas laikas val' ,lik.dn_laik as 'C8 DirbtasLaikasVal',concat(TIMESTAMPDIFF(DAY,p.proj_ppra,p.proj_ppab)*24) as 'C9 PrognTrukVal',k.gcent AS 'C11 DarbIkainisEur/Val' " & _
               Pap & _
                " From uz u JOIN refadr f ON adrid=u.adrid_g " & p1 & " " _
                & "JOIN uz_proj p ON p.uzid=u.uzid " & Rtuz & " " _
                & P2 & _
                 "Join uz_proj_etap e ON e.proj_id=p.proj_id JOIN turuz t ON t.uzid=e.uzid " & K_Tid & " " _
                & "Join goods_v g ON g.prid=t.prid And g.tipas= '2' JOIN pr_zodynas z ON z.pr_id=g.pr_id " _
                & "Join turuz_savaite s  ON s.tid=t.tid JOIN uz_komp k ON k.tid = t.tid " _
                & "Join goods_v g1 ON g1.prid=k.prid_k And g1.tipas= '2' Join pr_zodynas z1 ON z1.pr_id=g1.pr_id " _
                & "LEFT OUTER JOIN (select tdd1.tid,SEC_TO_TIME( SUM( TIME_TO_SEC(d_val))+ SUM( TIME_TO_SEC(n_val))) AS dn_laik " _
                & "from turuz_diena_darb inner JOIN turuz_diena tdd1 ON tdd1.id=td_id GROUP BY tdd1.tid) AS lik ON lik.tid=t.tid " _
                & "WHERE u.uzpoz= 'R' AND u.uznum1=0 "

        Dim sql2 As String
        If ChkMedziagos.Checked = True Then
            ' This SELECT mirrors sql1 column for column so the UNION lines up. Only the aliases
            ' and the tipas condition on g21 differ.
            sql2 = "UNION ALL SELECT CONCAT(u2.uzid,' ',f2.adrorg) as 'C1 Objektas' " & _
                    "/*p2.proj_pavad,e2.etap_pavad, z21.pr_pavad -medziag.,g21.gvnt-mat.Vnt*/ " & _
                    ",CONCAT(g2.prid,' ',z21.pr_pavad) as 'C2 Darbas', " & _
                "round(t2.tkiek,2) as 'C3 Planuotas kiekis vnt' ,round(s2.fakt,2) as 'C4 Viso atlikta kiekis Vnt.',round(k2.gkkiek * t2.tkiek,2) as 'C5 Atliktas kiekis Vnt',round(((k2.gkkiek*t2.tkiek)-s2.fakt)/8,2) as 'C6 Planuotas laikas Val' " & _
                "/* z21.pr_pavad,g21.gvnt,*/ ,(SELECT sum(laikas)" & _
                " FROM turuz_diena WHERE tid= t2.tid ) as 'C7 Viso Dirbtas laikas val' ,lik2.dn_laik as 'C8 DirbtasLaikasVal',concat(TIMESTAMPDIFF(DAY,p2.proj_ppra,p2.proj_ppab)*24) as 'C9 PrognTrukVal',k2.gcent AS 'C11 DarbIkainisEur/Val' " & _
                   Pap2 & _
                    " From uz u2 JOIN refadr f2 ON adrid=u2.adrid_g " & p1 & " " _
                    & "JOIN uz_proj p2 ON p2.uzid=u2.uzid " & Medziag & " " _
                    & w1 & _
                     "Join uz_proj_etap e2 ON e2.proj_id=p2.proj_id JOIN turuz t2 ON t2.uzid=e2.uzid " _
                    & K_Tid2 & " " _
                    & "Join goods_v g2 ON g2.prid=t2.prid And g2.tipas= '2' " _
                    & "JOIN pr_zodynas z2 ON z2.pr_id=g2.pr_id " _
                    & "Join turuz_savaite s2  ON s2.tid=t2.tid JOIN uz_komp k2 ON k2.tid = t2.tid " _
                    & "Join goods_v g21 ON g21.prid=k2.prid_k And g21.tipas<> '2' Join pr_zodynas z21 ON z21.pr_id=g21.pr_id " _
                    & "LEFT OUTER JOIN (select tdd21.tid,SEC_TO_TIME( SUM( TIME_TO_SEC(d_val))+ SUM( TIME_TO_SEC(n_val))) AS dn_laik " _
                   & "from turuz_diena_darb inner JOIN turuz_diena tdd21 ON tdd21.id=td_id GROUP BY tdd21.tid) AS lik2 ON lik2.tid=t2.tid " _
                    & "WHERE u2.uzpoz= 'R' AND u2.uznum1=0 "
        Else
            sql2 = ""
        End If

        Dim strDarb As String
        ' When no employee is selected, `strDarb` stays Nothing, which adds nothing when
        ' concatenated.
        If Not String.IsNullOrEmpty(CStr(cbDarbuotojas.SelectedValue)) Then
            strDarb = " and t.tid in (select ta1.tid from turuz_diena ta1 join turuz_diena_darb ta2 on ta1.id=ta2.td_id and ta2.darid = @darid )"
            sqlParams.Add(New MySqlParameter("@darid", cbDarbuotojas.SelectedValue.ToString))
        End If
        ' The employee filter follows sql1's WHERE. A copy with " t.tid" replaced by " t2.tid"
        ' follows sql2's WHERE, so both halves of the UNION are filtered by the same @darid.
        sql1 = sql1 & strDarb & sql2 & If(sql2 = "", "", Replace(strDarb, " t.tid", " t2.tid"))
        ' The connection opens here and closes after the grid is bound, or after a failure.
        conn.Open()
        Try
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sql1, conn)
        cmd.Parameters.AddRange(sqlParams.ToArray())
        Dim dt As New DataTable
        ' Each cell whose runtime type is String is passed through Charc_swli. DBNull and numeric
        ' cells are skipped by the type check.
        Using dr As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
            dt.Load(dr)
            For i As Integer = 0 To dt.Rows.Count - 2
                For j As Integer = 0 To dt.Columns.Count - 1
                    If dt.Rows(i)(j).GetType.ToString = "System.String" Then
                        dt.Rows(i)(j) = JalbeRa.Core.CharsConversions.Charc_swli(CStr(dt.Rows(i)(j)))
                    End If
                Next
            Next
        End Using

        DataGridView1.DataSource = dt
        DataGridView1.DataSource = dt.DefaultView
        DataGridView1.Columns(0).Width = 100
        DataGridView1.Columns(1).Width = 200
        DataGridView1.Columns(2).Width = 60
        Finally
            conn.Close()
        End Try
        DataGridView1.Height = Me.Size.Height - 150
        DataGridView1.Width = Me.Size.Width - 40
    End Sub

    ''' <summary>
    ''' Draws the title, the first five column headers 120 pixels apart, and the value of cell (1,
    ''' 1). The grid therefore needs at least five columns and two rows.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim i As Integer = 0
        Dim fh As Font = New Font("Time New Roman", 14)
        Dim fn As Font = New Font("Time New Roman", 12)
        e.Graphics.DrawString("Gamybos Statistika", fh, System.Drawing.Brushes.Chocolate, 50, 50)
        Do While i < 5
            e.Graphics.DrawString(DataGridView1.Columns(i).HeaderText, fn, System.Drawing.Brushes.Black, 50 + i * 120, 70)
            i += 1
        Loop
        e.Graphics.DrawString(CStr(DataGridView1.Item(1, 1).Value), fn, System.Drawing.Brushes.Black, 50, 90)
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        btnPrint_ExportToExcel()
    End Sub

    ''' <summary>
    ''' Starts a new Excel instance and writes the grid into a new sheet, then saves it to the
    ''' user's Documents folder. Excel cells are 1-based, so headers go to row 1 and grid cell (j,
    ''' i) goes to row i+2, column j+1. With DisplayAlerts off, SaveAs overwrites an existing file
    ''' without asking.
    ''' </summary>
    Private Sub btnPrint_ExportToExcel()
        Dim misValue As Object = System.Reflection.Missing.Value
        Dim strPath As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Dim i, j As Integer
        Dim myEncoder As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Try
            ' The label is shown before the slow COM work so the user sees the target path while
            ' it runs.
            lblMessage.Visible = True
            lblMessage.Text = "DEMESIO, VYKSTA DUOMENU FORMAVIMAS (" & strPath & "\GamybStatistika.xls)"
            xlApp = New Microsoft.Office.Interop.Excel.Application()
            xlApp.Application.DisplayAlerts = False
            Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook = xlApp.Workbooks.Add(misValue)
            Dim xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet = CType(xlWorkBook.Sheets.Add(), Microsoft.Office.Interop.Excel.Worksheet)
            xlWorkSheet.Name = "GamybStatistik"

            For i = 0 To DataGridView1.RowCount - 1
                For j = 0 To DataGridView1.ColumnCount - 1
                    Dim ColumnCount As Integer = DataGridView1.Columns.Count
                    For k As Integer = 1 To ColumnCount
                        xlWorkSheet.Cells(1, k) = DataGridView1.Columns(k - 1).HeaderText
                        xlWorkSheet.Cells(i + 2, j + 1) = DataGridView1(j, i).Value.ToString()
                    Next
                Next
            Next

            xlWorkSheet.SaveAs(strPath & "\GamybStatistika.xls")
            xlWorkBook.Close()

            System.Windows.Forms.MessageBox.Show("Jusu duomenys bus patalpinti  '" & strPath & "\GamybStatistika.xls'")
        Catch ex As Exception
            lblMessage.Visible = False
            MsgBox(ex.Message)
        Finally
            ' Quit closes the Excel instance this method started, after a failed export too.
            ' Without it, an Excel process stays running.
            If xlApp IsNot Nothing Then xlApp.Quit()
        End Try
        lblMessage.Visible = False
    End Sub

    ''' <summary>
    ''' Copies the grid into an all-string DataTable named by grid column Name. A cell whose
    ''' ToString throws is caught and left empty. The table is written as XML to the Documents
    ''' folder and opened in Excel through Shell.
    ''' </summary>
    Private Sub DATAGRIDVIEW_TO_EXCEL(DGV As DataGridView)
        Dim strPath As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Try

            Dim DT As New DataTable()
            For column As Integer = 0 To DGV.ColumnCount - 1
                DT.Columns.Add(DGV.Columns(column).Name.ToString)
            Next
            For row As Integer = 0 To DGV.Rows.Count - 1
                Dim dr As DataRow = DT.NewRow()
                For column As Integer = 0 To DGV.ColumnCount - 1
                    Try
                        dr(DT.Columns(column).ColumnName.ToString) = DGV.Rows(row).Cells(column).Value.ToString
                    Catch ex As Exception

                    End Try
                Next
                DT.Rows.Add(dr)
            Next

            DT.AcceptChanges()

            ' Adding the table to a DataSet gives an unnamed table a default name, and
            ' DataTable.WriteXml needs a table name.
            Dim ds As New DataSet
            ds.Tables.Add(DT)

            Dim saveFileName As String = strPath & "\GamybStatistika2.xml"
            DT.WriteXml(saveFileName)

            Dim excelAppName As String = "C:\Program Files\Microsoft Office\root\Office16\Excel.exe"
            ' The executable path and the file path are each wrapped in quotes, because both
            ' contain spaces.
            Shell("""" & excelAppName & """ """ & saveFileName & """", AppWinStyle.NormalFocus)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnXML_Click(sender As Object, e As EventArgs) Handles btnXML.Click
        DATAGRIDVIEW_TO_EXCEL(DataGridView1)
    End Sub

    Private Sub txtTid_DoubleClick(sender As Object, e As EventArgs) Handles txtTid.DoubleClick
        ' Puts a fixed tid into the box. The next Preview then applies it as the @tid filter.
        txtTid.Text = "18425"
    End Sub


    Private Sub Me_load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Reveals the tid filter box and its label, which Me_load hides.
    ''' </summary>
    Private Sub FrmManufactureStatistic_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        txtTid.Visible = True
        lblTid.Visible = True
    End Sub
End Class
