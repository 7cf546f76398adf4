' Builds a filterable report of order and project status rows from a MySQL database, shows it in a
' grid and exports that grid to an .xls file. On load the form takes the shared connection and
' fills the filter combo boxes. The Preview button assembles one SQL query from those controls,
' using named parameters for most values, and reads the result into a DataTable that becomes the
' grid's source. The connection is opened only for the duration of that query. The Print button
' exports whatever the grid currently shows.
Imports MySql.Data.MySqlClient

Public Class frmKonkursBusenos
    Dim arguments As String() = Environment.GetCommandLineArgs()
    Public conn As MySqlConnection
    Public VELRORO_COMPANY As String = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg()
    Dim Projects As New Dictionary(Of Integer, Project)()

    ''' <summary>
    ''' Holds a name, a customer name, a Cost and a month list; the constructor creates an empty
    ''' list so months can be appended without a null check.
    ''' </summary>
    Private Class Project
        Public name As String
        Public customerName As String
        Public cost As Cost
        Public monthsList As List(Of Month)

        Public Sub New(n As String, cn As String, c As Cost)
            name = n
            customerName = cn
            cost = c
            monthsList = New List(Of Month)
        End Sub

    End Class

    ''' <summary>
    ''' Year and month are kept as strings, alongside a display name and that month's Cost.
    ''' </summary>
    Private Class Month
        Public name As String
        Public year As String
        Public month As String
        Public cost As Cost

        Public Sub New(n As String, y As String, m As String, c As Cost)
            name = n
            year = y
            month = m
            cost = c
        End Sub
    End Class
    ''' <summary>
    ''' Keeps three planned amounts (wage, materials, mechanisms) plus matching completed and act
    ''' amounts, so each set can be compared with the planned total.
    ''' </summary>
    Private Class Cost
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
            wage = w
            materials = mat
            mechanisms = mech
            completedWage = cw
            completedMaterials = cmat
            completedMechanisms = cmech
            actWage = aw
            actMaterials = amat
            actMechanisms = amech
        End Sub

        Public Function getTotal() As Decimal
            Return wage + materials + mechanisms
        End Function

        ''' <summary>
        ''' Planned total minus the three completed amounts; e.g. 100+50+20=170 planned and 60+30+10
        ''' completed gives 70, and the result goes negative when completed exceeds plan.
        ''' </summary>
        Public Function getCompletedDifference() As Decimal
            Return getTotal() - completedWage - completedMaterials - completedMechanisms
        End Function

        ''' <summary>
        ''' Same as the completed difference but against the act amounts.
        ''' </summary>
        Public Function getActDifference() As Decimal
            Return getTotal() - actWage - actMaterials - actMechanisms
        End Function
    End Class


    Private Sub FormLoad(sender As Object, e As EventArgs) Handles Me.Load
        lblMessage.Visible = False
        txtTid.Visible = False
        lblTid.Visible = False
        Me.Text = "Konkursų būsenų ataskaita: "
        ' The connection must be assigned before the combo boxes are filled, because each fill
        ' call queries through it.
        conn = cnMain.Connection
        ' DoubleBuffered is not public on DataGridView, so it is set through reflection to reduce
        ' redraw flicker on large results.
        DataGridView1.GetType().InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.SetProperty, Nothing, DataGridView1, New Object() {True})

        ' Each combo box is filled from the result of a stored procedure call.
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbCustomers, "call prc_get_customers()", 0, 1)
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbProjects, "call prc_get_projects(0,1,'')", 2, 0)
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbDarbuotojas, "call prc_get_employees_pr()", 0, 1)
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbSalis, "call prc_get_countries(0)", 0, 1)

        ' The empty first item means "no status filter"; items 1 to 6 sit at the same positions as
        ' status codes 1 to 6 in the query's CASE, so SelectedIndex can be used directly as the
        ' code.
        cbBusena.Items.Add("")
        cbBusena.Items.Add("Naujas")
        cbBusena.Items.Add("Pasiūlymas")
        cbBusena.Items.Add("Laimėtas")
        cbBusena.Items.Add("Pralaimėtas")
        cbBusena.Items.Add("Baigtas vykdyti")
        cbBusena.Items.Add("Sustabdytas")
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' Clearing the columns and re-enabling auto-generation lets each preview rebuild its
        ' columns from the new result, whose shape changes with the history checkbox.
        DataGridView1.AutoGenerateColumns = True
        DataGridView1.Columns.Clear()
        datagridShow()
        DataGridView1.Height = Me.Size.Height - 150
    End Sub

    Private Sub datagridShow()
        DataGridView1.Visible = True

        Dim ds As New DataSet()
        Dim dt As New DataTable()
        ds.Tables.Add(dt)
        Dim da As New MySqlDataAdapter()

        Dim isMainFilter As String = ""
        Dim datesFilter As String = ""
        Dim projectFilter As String
        Dim filterData As String
        Dim containsCustomerFilter As String = ""
        Dim sql As String
        Dim sqlParams As New List(Of MySqlParameter)()

        ' Each active filter adds an SQL fragment beginning with "and" plus its parameter; an
        ' inactive filter contributes an empty string.
        If cbCustomers.Text <> "" Then
            containsCustomerFilter = "And r.adrid= @adrid"
            sqlParams.Add(New MySqlParameter("@adrid", cbCustomers.SelectedValue.ToString))
        End If

        ' The date range applies only when start and end fall on different days; equal dates mean
        ' no date filter at all, not a one-day filter.
        If dtpEnd.Value.ToShortDateString <> dtpStart.Value.ToShortDateString Then
            datesFilter = "and (uz.patv >= @dateFrom and uz.patv <= @dateTo) "
            sqlParams.Add(New MySqlParameter("@dateFrom", dtpStart.Value.Date))
            sqlParams.Add(New MySqlParameter("@dateTo", dtpEnd.Value.Date))
        Else
            datesFilter = ""
        End If

        If cbProjects.Text <> "" Then
            projectFilter = " and p.proj_id = @projId"
            sqlParams.Add(New MySqlParameter("@projId", cbProjects.SelectedValue.ToString))
        Else
            projectFilter = ""
        End If

        If Not txtTid.Text = "" Then
            filterData = " and  t.tid=" & txtTid.Text & ""
        Else
            filterData = ""
        End If
        Dim strFromKonkurs As String
        Dim strSelectedFields As String
        ' History mode inner-joins the status history table, so orders without history rows drop
        ' out and an order with several history rows appears once per row; two extra columns are
        ' added, the from-status and either the full timestamp or, without chkLaikas, only the
        ' date as yyyy-mm-dd.
        If ChkIstorija.Checked Then
            strFromKonkurs = "INNER JOIN uz_konkurs_bus ko ON ko.uzid=p.uzid "
            If chkLaikas.Checked Then
                strSelectedFields = "case IFNULL(ko.bus,0) when 1 then 'Naujas' when 2 then 'Pasiūlymas' when 3 then 'Laimėtas' when 4 then 'Pralaimėtas' when 5 then 'Baigtas vykdyti' when 6 then 'Sustabdytas' else '' end 'Iš būklės',ko.laikas,"
            Else
                strSelectedFields = "case IFNULL(ko.bus,0) when 1 then 'Naujas' when 2 then 'Pasiūlymas' when 3 then 'Laimėtas' when 4 then 'Pralaimėtas' when 5 then 'Baigtas vykdyti' when 6 then 'Sustabdytas' else '' end 'Iš būklės',DATE_FORMAT(ko.laikas, '%Y-%m-%d') as 'IšDatos',"
            End If
        Else
            strFromKonkurs = ""
            strSelectedFields = ""
        End If
        Dim employeeFiltas As String
        If Not String.IsNullOrEmpty(cbDarbuotojas.SelectedValue) Then
            employeeFiltas = " and d.darid = @darid "
            sqlParams.Add(New MySqlParameter("@darid", cbDarbuotojas.SelectedValue.ToString))
        Else
            employeeFiltas = ""
        End If
        Dim busenaFilter As String
        If Not String.IsNullOrEmpty(cbBusena.Text) Then
            ' Selecting "Laimėtas" gives index 3, producing "uz.uz_eil = 3", which the CASE below
            ' shows as "Laimėtas".
            busenaFilter = " and uz.uz_eil = " + cbBusena.SelectedIndex.ToString()
        Else
            busenaFilter = ""
        End If
        Dim salisFilter As String
        If Not String.IsNullOrEmpty(cbSalis.SelectedValue) Then
            salisFilter = " and r.sal_kodas = @salKodas "
            sqlParams.Add(New MySqlParameter("@salKodas", cbSalis.SelectedValue.ToString()))
        Else
            salisFilter = ""
        End If

        ' DISTINCT drops duplicate rows; only active, undeleted rows with uzpoz 'Z' are kept, and
        ' results are ordered by deadline, then id.
        sql = "SELECT distinct " _
                + "Case IFNULL(uz.uz_eil,0) when 1 then 'Naujas' when 2 then 'Pasiūlymas' when 3 then 'Laimėtas' when 4 then 'Pralaimėtas' when 5 then 'Baigtas vykdyti' when 6 then 'Sustabdytas' else '' end 'Į būklę'," _
                + "p.proj_pavad As 'Konkurso pavadinimas',u.username as 'Užsakovas',uz.patv as 'Pateik terminas', p.verte as 'Pasiūlymo vertė'," _
                + "uz.pastaba2 as 'Užduočių paskirstymas',uz.pastaba as 'Pastabos', " _
                + strSelectedFields _
                + "substr(fnc_get_order_number(uz.uzid,uz.uznum,uz.uzid),1,10) AS 'Nr.'," _
                + "IFNULL(CONCAT(d.d_pav,' ',d.d_var),'') AS 'Pardavėjas'" _
                + "/*,LEFT(IFNULL(uz.dat_edit,uz.uzdat),10) AS e_dt*/" _
                + ",IFNULL(s.raj_pavad,'') AS Regionas,pa.zp_pav as Paslaugos,ri.zr_pav as Rinka,IFNULL(p.tikim,'') as 'Tikimybė',IFNULL(p.nuoroda,'') AS Nuoroda " _
                + "/*, uz.uzid, uz.uzdat, uz.uznum, uz.uznum1,  uz.adrid_g,    p.proj_id,   p.sut_dt, r.adrimk, r.adrpvmk*/ " _
                + "FROM uz " _
                + "JOIN uz_proj p ON p.uzid=uz.uzid " _
                + strFromKonkurs _
                + "JOIN refadr r ON r.adrid=uz.adrid_g " _
                + "JOIN uzsakovai u ON u.adrid=uz.adrid_g " _
                + "LEFT OUTER JOIN dar d ON d.darid =p.p_darid " _
                + "LEFT OUTER JOIN zod_paslauga pa ON pa.zp_id=p.zp_id " _
                + "LEFT OUTER JOIN salis_rajonai s ON s.raj_id=p.raj_id " _
                + "LEFT JOIN zod_rinka ri ON ri.zr_id=p.zr_id " _
                + "WHERE uz.akt=1 AND uz.uzpoz='Z' AND uz.del_date IS NULL " _
                + projectFilter + " " + datesFilter + " " + containsCustomerFilter + " " + employeeFiltas + " " + busenaFilter + " " + salisFilter _
                + " ORDER BY uz.patv,uz.uzid "
        sql += isMainFilter
        ' The connection is opened before the Try, and the Finally closes it even when the query
        ' or the column sizing throws.
        conn.Open()
        Try
        Dim cmd As New MySqlCommand(sql, conn)
        cmd.Parameters.AddRange(sqlParams.ToArray())

        Dim dtDataFromDB As New DataTable()
        ' After loading the reader, every cell whose value is a string is passed through the
        ' character conversion helper; dates, numbers and DBNull cells are left as they are.
        Using dr As MySqlDataReader = cmd.ExecuteReader()
            dtDataFromDB.Load(dr)
            For index = 0 To dtDataFromDB.Rows.Count - 1
                For index2 = 0 To dtDataFromDB.Columns.Count - 1
                    If dtDataFromDB.Rows(index)(index2).GetType().ToString() = "System.String" Then
                        dtDataFromDB.Rows(index)(index2) = JalbeRa.Core.CharsConversions.Charc_swli(dtDataFromDB.Rows(index)(index2))
                    End If
                Next
            Next
        End Using

        Me.DataGridView1.DataSource = dtDataFromDB
        ' The final binding is the table's DefaultView, which replaces the table assigned on the
        ' line before.
        DataGridView1.DataSource = dtDataFromDB.DefaultView

        ' Widths are set by position, so they depend on the column layout: without history, index
        ' 7 is 'Nr.' and 12 is 'Tikimybė'; with history, the two extra columns push these to 9 and
        ' 14.
        DataGridView1.Columns(0).Width = 70
        DataGridView1.Columns(1).Width = 200
        DataGridView1.Columns(2).Width = 200
        DataGridView1.Columns(3).Width = 70
        DataGridView1.Columns(4).Width = 60
        DataGridView1.Columns(7).Width = 60
        DataGridView1.Columns(9).Width = 60
        DataGridView1.Columns(12).Width = 60
        Finally
            conn.Close()
        End Try
        ' The grid is sized relative to the form after every preview.
        DataGridView1.Height = Me.Size.Height - 150
        DataGridView1.Width = Me.Size.Width - 40
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        DATAGRIDVIEW_TO_EXCEL()
    End Sub
    ''' <summary>
    ''' Writes the grid to the user's Documents folder under a file name ending in today's date in
    ''' yyyy-MM-dd form, showing a notice label while the export runs.
    ''' </summary>
    Private Sub DATAGRIDVIEW_TO_EXCEL()
        Dim Address As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        lblMessage.Visible = True

        Try
            lblMessage.Visible = True
            lblMessage.Text = "DEMESIO, VYKSTA DUOMENU FORMAVIMAS (" & Address & "\KonkursuBusenos.xls)"
            Dim ExportToExcel As New JalbeRaExcel.Export.ExcelDGV(DataGridView1, "Konkursų būsenos", "Data: " + DateTime.Now.ToString("yyyy-MM-dd"), "")
            ExportToExcel.ToExcel("xls", Address & "\KonkursuBusenos" & DateTime.Now.ToString("yyyy-MM-dd") & ".xls", Nothing)
        Catch ex As Exception
            lblMessage.Visible = False
            MsgBox(ex.Message)
        End Try

        lblMessage.Visible = False

    End Sub
End Class
