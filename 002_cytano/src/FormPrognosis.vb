' Shows monthly order and product counts next to forecast values in a grid, lets the user narrow
' the grid to one month, and runs an external Python forecasting program. On load the form makes
' sure the forecast table exists, fills the grid through LoadData, and shows the run button only
' when a program parameter is set. A run disables the button and animates the label through
' Timer1. When the process exits, the grid is reloaded on the UI thread. dt keeps the last loaded
' table, which FilterData views.
Imports MySql.Data.MySqlClient
Imports JalbeRa.Core
Imports System.Windows
Imports System.IO

Public Class FormPrognosis
    Inherits ValsaTix.frmAny

    ''' <summary>
    ''' Taken from cnMain.Connection on load and shared by every query and parameter lookup in the
    ''' form.
    ''' </summary>
    Public conn As MySqlConnection
    ''' <summary>
    ''' Same DataTable the grid was bound to by the last LoadData, so FilterData filters the current
    ''' data.
    ''' </summary>
    Public dt As DataTable
    Private WithEvents proc As Process

    Private Sub FormCategories_Load() Handles MyBase.Load

        ' Must be set before TableExists and LoadData, which both use this field.
        conn = cnMain.Connection
        DataGridView1.AutoGenerateColumns = True

        If Not TableExists("time_series_results") Then
            ' Holds two product-sum forecasts and one order-count forecast per Year_Month;
            ' LoadData matches rows by year and month only and adds the two sums into one product
            ' forecast.
            Dim sql As String = "CREATE TABLE IF NOT EXISTS `time_series_results` (
                                    `id` BIGINT AUTO_INCREMENT,                     
                                    `Year_Month` DATE NOT NULL,
                                    `tkiek_sum_ne_matuojami_komplektuojami` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                    `tkiek_sum_matuojami_komplektuojami` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                    `uzsakymu_sk_per_men` INT NOT NULL DEFAULT 0,
                                    `inserted_at` DATETIME NOT NULL DEFAULT current_timestamp(),
                                    PRIMARY KEY (`id`)
                                );"

            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End If

        ' Runs after the table check because the query joins time_series_results and would fail
        ' without it.
        LoadData()
        ' The button (hidden in the designer) shows where the parameter PrognosisProgram names the program.
        btnPrognosis.Visible = JalbeRa.MySQL.VelroroParameter.GetParameter(conn, "PrognosisProgram", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg) <> ""
    End Sub
    Private Sub LoadData()
        ' The first part groups live orders (position U or W, neither order nor line deleted) by
        ' month and left-joins forecasts for the same month. The second part adds forecast rows
        ' for months after the current one, with 0 for the actual counts. If the current month is
        ' March, an April forecast therefore shows as April, 0, forecast, 0, forecast. UNION drops
        ' rows that are fully identical.
        Dim query As String = "  SELECT DATE_FORMAT(uzdat, '%Y-%m') AS `data`,COUNT(distinct uz.uzid) AS `užsakymų kiekis`,t.uzsakymu_sk_per_men AS `užsakymų prognozė`,ROUND(SUM(tu.tkiek)) AS `gaminių kiekis`,t.tkiek_sum_matuojami_komplektuojami + t.tkiek_sum_ne_matuojami_komplektuojami AS `gaminių prognozė`
	                                FROM turuz tu
	                                JOIN uz ON (tu.uzid = uz.uzid AND tu.del_date IS NULL)
	                                left JOIN time_series_results t ON (Year(t.`Year_Month`) = YEAR(uzdat) AND MONTH(t.`Year_Month`) = MONTH(uzdat))
	                                WHERE ( uzpoz = 'U' OR uzpoz = 'W')
	                                AND uz.del_date IS null
	                                GROUP BY YEAR(uzdat),MONTH(uzdat)
	
	                                UNION
	
	                                SELECT DATE_FORMAT(`Year_Month`, '%Y-%m'),0,t.uzsakymu_sk_per_men,0,t.tkiek_sum_matuojami_komplektuojami + t.tkiek_sum_ne_matuojami_komplektuojami
	                                FROM time_series_results t
	                                WHERE  (YEAR(t.`Year_Month`) > YEAR(NOW()) OR (YEAR(t.`Year_Month`) = YEAR(NOW()) AND MONTH(t.`Year_Month`) > MONTH(NOW())))
	                                ;"

        Dim adapter As New MySqlDataAdapter(query, conn)
        Dim ds As New DataSet()

        ' The name is only a key; Fill, DataSource and dt must all use the same one.
        adapter.Fill(ds, "your_table")

        DataGridView1.DataSource = ds.Tables("your_table") ' Set the DataGridView datasource

        dt = ds.Tables("your_table")

        ' Enable double buffering using reflection
        DataGridView1.GetType().InvokeMember("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.SetProperty, Nothing, DataGridView1, New Object() {True})

    End Sub
    ''' <summary>
    ''' The filter matches the text of the `data` column, which DATE_FORMAT gives as
    ''' year-dash-two-digit-month. Month 7 is padded to "07" to fit. The grid then shows only that
    ''' month until LoadData binds the full table again.
    ''' </summary>
    Private Sub FilterData(selectedDateTime As DateTime)
        Dim dv As New DataView(dt)
        dv.RowFilter = String.Format("`data` = '{0}-{1}'", selectedDateTime.Year, If(selectedDateTime.Month < 10, "0" & selectedDateTime.Month, selectedDateTime.Month))
        DataGridView1.DataSource = dv
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        ' Only the year and month of the picked value reach the filter.
        FilterData(DateTimePicker1.Value.Date)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnPrognosis.Click
        Dim btn = DirectCast(sender, Button)
        ' The button stays disabled until the script exits (or fails to start), so this form starts
        ' only one run at a time.
        btn.Enabled = False

        ' This exact text is the first case in Timer1_Tick, so the dot animation starts from it.
        lblMessage.Text = "DI mąsto"
        lblMessage.Visible = True
        Me.Timer1.Start()

        Dim psi As New ProcessStartInfo()

        ' The parameters PythonPath and PrognosisProgram (the program's main.py) name the python
        ' executable and the program; without them the paths of the original installation apply.
        Dim python As String = JalbeRa.MySQL.VelroroParameter.GetParameter(conn, "PythonPath", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg)
        Dim program As String = JalbeRa.MySQL.VelroroParameter.GetParameter(conn, "PrognosisProgram", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg)
        ' An empty parameter falls back to the built-in path; the same holds for the program
        ' below.
        psi.FileName = If(python <> "", python, "C:\Users\demouser\AppData\Local\Programs\Python\Python313\python.exe")
        ' Wrapping the path in quotes keeps a path with spaces as one argument.
        psi.Arguments = """" & If(program <> "", program, "C:\Users\demouser\OneDrive\Desktop\Atskiros programos\VELRORO-AI-main\TimeSeriesAnalysis - Copy\main.py") & """"

        ' Working directory where main.py resides
        psi.WorkingDirectory = If(program <> "", Path.GetDirectoryName(program), "C:\Users\demouser\OneDrive\Desktop\Atskiros programos\VELRORO-AI-main\TimeSeriesAnalysis - Copy")

        ' Redirect output (optional)
        psi.UseShellExecute = False
        ' Redirection and the environment setting below only take effect with UseShellExecute set
        ' to False.
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        psi.CreateNoWindow = True
        psi.EnvironmentVariables("PYTHONUTF8") = "1"  ' Ensure UTF-8 encoding

        Dim proc As New Process()
        proc.StartInfo = psi
        ' Without this the Exited event is never raised, and the button would stay disabled.
        proc.EnableRaisingEvents = True

        ' Subscribe to when the process exits
        AddHandler proc.Exited,
                Sub(s As Object, eArgs As EventArgs)
                    ' Reload the data on the UI thread, unless the form was closed meanwhile.
                    If Me.IsDisposed Then Exit Sub
                    ' Exited arrives on a worker thread, so the grid, button, timer and label are
                    ' updated through Invoke.
                    Me.Invoke(DirectCast(Sub()
                                             LoadData()
                                             ' Same control as btn, since this handler serves only
                                             ' btnPrognosis.Click.
                                             btnPrognosis.Enabled = True
                                             Timer1.Stop()
                                             lblMessage.Text = "Prognozė baigta."
                                         End Sub, MethodInvoker))
                End Sub

        Try
            proc.Start()
        Catch ex As System.Exception
            ' The program did not start, so no Exited comes: the button and timer are reset here.
            btn.Enabled = True
            Timer1.Stop()
            lblMessage.Visible = False
            MsgBox(ex.Message)
            Exit Sub
        End Try
        ' The output is read and dropped, so a full pipe cannot stop the script.
        proc.BeginOutputReadLine()
        ' No DataReceived handlers are attached, so each line read is discarded.
        proc.BeginErrorReadLine()

    End Sub

    ''' <summary>
    ''' Each tick adds one dot, up to three. Any other text, including three dots, restarts at none.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Select Case lblMessage.Text
            Case "DI mąsto"
                lblMessage.Text = "DI mąsto."
            Case "DI mąsto."
                lblMessage.Text = "DI mąsto.."
            Case "DI mąsto.."
                lblMessage.Text = "DI mąsto..."
            Case Else
                lblMessage.Text = "DI mąsto"

        End Select
    End Sub

    Private Sub btnGraph_Click(sender As Object, e As EventArgs) Handles btnGraph.Click
        ' The file opens only when DownloadGraph reports success; Process.Start with a path opens
        ' it in its default program.
        If FileRoutines.DownloadGraph("uzsakymu_prognozes.html", conn) Then
            Process.Start($"C:{Path.DirectorySeparatorChar}VelroroFailaiDarbiniai{Path.DirectorySeparatorChar}_WorkingFiles{Path.DirectorySeparatorChar}AtsiuntimaiFtp{Path.DirectorySeparatorChar}uzsakymu_prognozes.html")
        End If
    End Sub
    Private Function TableExists(table As String) As Boolean
        ' DATABASE() limits the check to the schema of the current connection.
        Dim sql = "select 1 from INFORMATION_SCHEMA.TABLES where TABLE_NAME = @table AND TABLE_SCHEMA = DATABASE()"
        Dim cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@table", table)
        Dim res As String = "0"

        ' With no matching row ExecuteScalar returns Nothing, which compares equal to Nothing
        ' below and yields False.
        res = cmd.ExecuteScalar
        If res = Nothing Then Return False
        Return (True)

    End Function
End Class
