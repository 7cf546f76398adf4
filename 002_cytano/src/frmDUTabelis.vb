' Shows employee time-sheet data from MySQL in one grid. The Preview button lists per-day hours by
' employee and project with hour and pay totals, or, with chkAll checked, a list of workdays. The
' Objects button lists projects with their worked time. Both use the conn taken from cnMain in
' Load, so Load must run first, and each query opens it and closes it again. Filters come from the
' dtStart/dtEnd pickers and the employee and project combo boxes, and totals are summed in code
' while rows are read.
Imports MySql.Data.MySqlClient

Public Class frmDUTabelis

    Dim arguments() As String = Environment.GetCommandLineArgs()
    ''' <summary>
    ''' Shared connection assigned in Load; every query here opens it and closes it afterwards, so
    ''' it must be closed whenever a handler starts.
    ''' </summary>
    Public conn As MySqlConnection
    Public VELRORO_COMPANY As String = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg() 'VELRORO_COMPANY
    Public file_import_butent As String = "C:\AG\DU\ExportButent\Eksportas is Butentos2.xlsx"
    Private Sub Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Darbuotojų tabelių duomenys"
        conn = cnMain.Connection
        ' Combo boxes are filled from stored procedures; datagridShow later reads their
        ' SelectedValue as the employee and project ids.
        Call JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbDarbuotojas, "call prc_get_employees()", 0, 1)
        Call JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbProjektas, "call prc_get_projects(0,1,'')", 2, 0)

        DataGridView1.AutoGenerateColumns = True
        ' Columns are cleared so that each later DataSource assignment rebuilds them from the
        ' query's columns through AutoGenerateColumns.
        DataGridView1.Columns.Clear()
        ' The period defaults to the first day of the current month, e.g. any day in March gives 1
        ' March.
        dtStart.Value = DateSerial(Year(Now), Month(Now), 1)
    End Sub
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        datagridShow()
    End Sub
    ''' <summary>
    ''' Runs the time-sheet query for the current filters, sums hours and pay while reading rows,
    ''' binds the grid, then, if a project is chosen, shows its category rates and the base rate
    ''' times total hours.
    ''' </summary>
    Private Sub datagridShow()
        DataGridView1.Visible = True
        Dim Sql As String
        Dim dataset As New DataSet
        Dim datatable As New DataTable
        dataset.Tables.Add(datatable)
        Dim adapter As New MySqlDataAdapter
        Dim pirmas As String
        Dim antras As String
        Dim darbuotojasId As String = ""
        ' Equal start and end dates apply only the lower bound @nuo, so picking one day lists that
        ' day and every later one.
        If dtStart.Value.ToShortDateString <> dtEnd.Value.ToShortDateString Then
            pirmas = " where a.dat >=@nuo and  a.dat <=@iki"
            If cbDarbuotojas.Text.ToString <> "" Then
                darbuotojasId = cbDarbuotojas.SelectedValue.ToString
                antras = " and a.darid = @darid"
            Else
                antras = ""
            End If
        Else
            pirmas = " where a.dat >=@nuo"
            If cbDarbuotojas.Text.ToString <> "" Then
                darbuotojasId = cbDarbuotojas.SelectedValue.ToString
                antras = " and a.darid = @darid"
            Else
                antras = ""
            End If
        End If
        Dim treciasdarbuot As String
        Dim projektoId As String = ""
        ' With no project chosen, treciasdarbuot stays Nothing, which & joins as an empty string,
        ' so no project filter is added.
        If cbProjektas.Text <> "" Then
            projektoId = cbProjektas.SelectedValue.ToString
            treciasdarbuot = " and u.proj_id = @projid"
        End If
        ' This mode filters on darbo_laikas.data; its query below replaces the whole Sql, so the
        ' employee and project filters are not applied.
        If chkAll.Checked Then
            If dtStart.Value.ToShortDateString <> dtEnd.Value.ToShortDateString Then
                pirmas = " WHERE l.data >= @nuo and l.data <= @iki"
            Else
                pirmas = " WHERE l.data >= @nuo"
            End If
        End If
        ' Each proj_valandos row a is joined to the rows for the same employee, project and day
        ' that hold a start (b.nuo) and an end (c.iki). Both times are rounded to the nearest hour
        ' by adding 30 minutes and keeping the hour. valandu is end hour minus start hour minus
        ' one, e.g. 07:40 and 16:50 become 08:00 and 17:00, giving 17 - 8 - 1 = 8.
        Sql = " SELECT distinct a.dat,a.proj_id,a.darid,concat(d.d_var,d.d_pav) as darbuot,p.par_pav as pareigos,c.iki,b.nuo, DATE_FORMAT(DATE_ADD(b.nuo, INTERVAL 30 MINUTE),'%H:00:00') AS nuo, DATE_FORMAT(DATE_ADD(c.iki, INTERVAL 30 MINUTE),'%H:00:00') AS iki,DATE_FORMAT(DATE_ADD(c.iki, INTERVAL 30 MINUTE),'%H:00:00') - DATE_FORMAT(DATE_ADD(b.nuo, INTERVAL 30 MINUTE),'%H:00:00') - 1 AS valandu, u.proj_pavad as projektas,u.verte AS ProjVerte,pa.valandinis,u.kategorija as kat FROM proj_valandos a LEFT OUTER JOIN proj_valandos b on b.darid=a.darid AND b.proj_id=a.proj_id AND a.dat=b.dat AND b.nuo IS NOT NULL LEFT OUTER JOIN proj_valandos c on c.darid=a.darid AND c.proj_id=a.proj_id AND a.dat=c.dat AND c.iki IS NOT NULL inner join dar d on d.darid=a.darid left outer join par p on p.par=d.par left outer join uz_proj u on u.proj_id=a.proj_id LEFT OUTER JOIN proj_atlyg pa ON /*pa.proj_id=u.proj_id AND*/ pa.darid=a.darid AND pa.metai=YEAR(a.dat) AND pa.menuo=MONTH(a.dat) " & pirmas & antras & treciasdarbuot
        If chkAll.Checked Then Sql = "SELECT l.data,l.uzid,p.proj_pavad,'8' AS laikas/*,td.tid*/,tdd.d_val,tdd.n_val,d.d_pav FROM darbo_laikas l left outer JOIN turuz_diena td ON td.diena=l.data AND td.uzid=l.uzid LEFT OUTER JOIN turuz_diena_darb tdd ON tdd.td_id=td.id LEFT OUTER JOIN dar d ON d.darid = tdd.darid LEFT OUTER JOIN uz u ON u.uzid=l.uzid LEFT OUTER JOIN uz_proj p ON u.uzid=p.uzid " & pirmas

        conn.Open()
        Dim valandos As Decimal
        Dim despensa As Decimal
        Dim dtComm As New MySqlCommand(Sql, conn)
        Try
        ' All four parameters are always added, even when their clause is absent; dates go in as
        ' short-date strings in the current culture's format.
        dtComm.Parameters.AddWithValue("@nuo", dtStart.Value.ToShortDateString)
        dtComm.Parameters.AddWithValue("@iki", dtEnd.Value.ToShortDateString)
        dtComm.Parameters.AddWithValue("@darid", darbuotojasId)
        dtComm.Parameters.AddWithValue("@projid", projektoId)
        Dim dttable As New DataTable
        Using dtreader As MySqlDataReader = dtComm.ExecuteReader
            dttable.Load(dtreader)
            For i As Integer = 0 To dttable.Rows.Count - 1
                ' The last column is not visited; in the 14-column time-sheet result that is kat.
                For ii As Integer = 0 To dttable.Columns.Count - 2

                    If dttable.Rows(i)(ii).GetType.ToString = "System.String" Then
                        dttable.Rows(i)(ii) = JalbeRa.Core.CharsConversions.Charc_swli(dttable.Rows(i)(ii))
                    End If
                    Try

                        ' Column 9 is valandu, so valandos totals the listed hours. The 7-column
                        ' chkAll result has no columns 9 or 12, so both totals stay zero in that
                        ' mode.
                        If ii = 9 And dttable.Rows(i)(9).GetType.ToString <> "System.DBNull" Then
                            valandos += dttable.Rows(i)(9)  ' Valandqa suma
                        End If

                        ' Pay adds valandinis (column 12) times that row's hours, e.g. a rate of
                        ' 10 and 8 hours adds 80; the empty Catch skips cells that cannot be read
                        ' or converted.
                        If ii = 12 And dttable.Rows(i)(12).GetType.ToString <> "System.DBNull" Then : despensa += dttable.Rows(i)(12) * dttable.Rows(i)(9) : End If
                    Catch ex As Exception
                    End Try
                Next
            Next
        End Using

        lblSumaAtlyg.Text = "Atlyg.suma:" & despensa.ToString
        lblLaikSuma.Text = valandos
        DataGridView1.DataSource = dttable
        DataGridView1.DataSource = dttable.DefaultView
        DataGridView1.Columns(0).Width = 70
        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns(2).Width = 50
        DataGridView1.Columns(3).Width = 100
        DataGridView1.Columns(4).Width = 100
        DataGridView1.Columns(5).Width = 50
        DataGridView1.Columns(6).Width = 50
        ' Only the 14-column time-sheet result has columns 7 to 13; the chkAll result has 7
        ' columns, so only the first seven widths are set.
        If DataGridView1.Columns.Count > 13 Then
            DataGridView1.Columns(7).Width = 50
            DataGridView1.Columns(8).Width = 50
            DataGridView1.Columns(9).Width = 50

            DataGridView1.Columns(11).Width = 70
            DataGridView1.Columns(12).Width = 50
            DataGridView1.Columns(13).Width = 50
        End If

        Finally
            conn.Close()
        End Try
        ' The grid is kept 200 pixels shorter than the form.
        DataGridView1.Height = Size.Height - 200
        Dim bazin As Decimal
        Dim b As String
        Dim bazinisTarifas As String
        Dim normaTarifas As String
        Dim ekstraTarifas As String
        If cbProjektas.Text.ToString <> "" Then
            conn.Open()
            Try
            ' Looks up the chosen project's category together with its base, normative and extra
            ' rates.
            Sql = "select u.kategorija,k.bazinis,k.normatyvinis,k.ekstra from uz_proj u INNER JOIN kategoriju_ikainiai k ON u.kategorija=k.kategorija where u.proj_id=@projid"

            dtComm = New MySqlCommand(Sql, conn)
            dtComm.Parameters.AddWithValue("@projid", cbProjektas.SelectedValue.ToString)
            Dim dtKategorija As New DataTable
            Using dtreader As MySqlDataReader = dtComm.ExecuteReader
                dtKategorija.Load(dtreader)

                ' Every pass reads row 0, so bazin grows by the base rate once per returned row;
                ' with a single row it equals the base rate.
                For i As Integer = 0 To dtKategorija.Rows.Count - 1
                    b = dtKategorija.Rows(0)(0).ToString

                    If dtKategorija.Rows(0)(1).GetType.ToString <> "System.DBNull" Then

                        Try
                            bazin += dtKategorija.Rows(0)(1)

                            bazinisTarifas = dtKategorija.Rows(0)(1)
                            normaTarifas = dtKategorija.Rows(0)(2)
                            ekstraTarifas = dtKategorija.Rows(0)(3)

                        Catch ex As Exception

                        End Try
                    End If
                Next
            End Using
            Finally
                conn.Close()
            End Try
            ' The category sum is the base rate times the total hours from the first query, e.g. a
            ' base of 12.5 and 8 hours shows 100.0.
            lblSumKat.Text = "Suma kat. (" & b & ")  '" & bazin.ToString & "' = " & Decimal.Multiply(bazin, valandos).ToString
            lblTarifai.Text = "Bazine =" & bazinisTarifas & " ,Normatyv." & normaTarifas & " ,Ekstra=" & ekstraTarifas
        End If
    End Sub


    ''' <summary>
    ''' Lists projects with contract value, planned dates and worked time, filtered on contract date
    ''' sut_dt. Unlike datagridShow, equal start and end dates apply no date filter, so every
    ''' project is listed.
    ''' </summary>
    Private Sub btnObjektai_Click(sender As Object, e As EventArgs) Handles btnObjektai.Click
        Dim Sql As String
        Dim dataset As New DataSet
        Dim datatable As New DataTable
        dataset.Tables.Add(datatable)
        Dim adapter As New MySqlDataAdapter
        Dim pirmas As String
        If dtStart.Value.ToShortDateString <> dtEnd.Value.ToShortDateString Then
            pirmas = " WHERE p.sut_dt >= @nuo and p.sut_dt <= @iki"
        Else
            pirmas = ""
        End If
        ' dienu is the whole days between planned start and end times 24, returned as text by
        ' concat, e.g. three days give '72'. darb_val sums, in seconds, the day and night times of
        ' all turuz_diena rows sharing the project's uzid and converts the total back to a time,
        ' e.g. 08:00 plus 02:00 gives 10:00:00.
        Sql = "Select p.sut_dt,p.proj_pavad,p.verte,u.uz_nr_kl,p.proj_ppra,p.proj_ppab,concat(TIMESTAMPDIFF(Day, p.proj_ppra, p.proj_ppab) * 24) dienu,p.proj_pav,(SELECT /*SUM(b.d_val)*/ SEC_TO_TIME( SUM( TIME_TO_SEC(b.d_val))+ SUM( TIME_TO_SEC(b.n_val))) From turuz_diena t INNER Join turuz_diena_darb b ON b.td_id=t.id Where t.uzid = p.uzid) As darb_val From uz_proj p INNER Join uz u ON u.uzid=p.uzid " & pirmas

        conn.Open()
        Dim dtComm As New MySqlCommand(Sql, conn)
        ' Parameters are added only when the WHERE clause uses them.
        If pirmas <> "" Then
            dtComm.Parameters.AddWithValue("@nuo", dtStart.Value.ToShortDateString)
            dtComm.Parameters.AddWithValue("@iki", dtEnd.Value.ToShortDateString)
        End If
        Dim dttable As New DataTable
        Using dtreader As MySqlDataReader = dtComm.ExecuteReader
            dttable.Load(dtreader)
            For i As Integer = 0 To dttable.Rows.Count - 2
                For x As Integer = 0 To dttable.Columns.Count - 1
                    If dttable.Rows(i)(x).GetType.ToString = "System.String" Then
                        dttable.Rows(i)(x) = JalbeRa.Core.CharsConversions.Charc_swli(dttable.Rows(i)(x))
                    End If
                Next
            Next
        End Using
        DataGridView1.DataSource = dttable
        DataGridView1.DataSource = dttable.DefaultView
        DataGridView1.Columns(1).Width = 200
        DataGridView1.Columns(2).Width = 60
        DataGridView1.Columns(7).Width = 100
        conn.Close()
        DataGridView1.Height = Size.Height - 200
    End Sub
    Private Sub cbDarbuotojas_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles cbDarbuotojas.MouseDoubleClick
        cbDarbuotojas.Text = "Petraitis Jonas"
    End Sub


    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmDUTabelis_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 shows help and F10 closes the form.
        If e.KeyCode = Keys.F1 Then Call Helpas()
        If e.KeyCode = Keys.F10 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows a short usage note: choose a date period, then press Preview.
    ''' </summary>
    Private Sub Helpas()
        MessageBox.Show("Darbuotojų darbo laiko fiksavimo sistema - Tabelis" & Environment.NewLine & Environment.NewLine & "Pasirenkame norimą datos periodą ir paspaudžiame <Peržiūra>" _
        & Environment.NewLine & "Objektai" & Environment.NewLine & Environment.NewLine & "'Velroro' (c) 2021 ")
        Exit Sub
    End Sub


End Class
