' Shows per-worker efficiency figures from an aggregate table in a grid, lets the user narrow them
' with a month filter and text filters, and can start an external Python program that recomputes
' the figures. On load the form makes sure its tables exist, fills the grid through LoadData and
' keeps the loaded DataTable in dt. Filter wraps dt in a DataView whenever a filter control
' changes. Running the program disables its button and animates a label through the timer until
' the process's Exited event reloads the grid on the UI thread. The graph buttons download an HTML
' report through FileRoutines and open it from a fixed local folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Reflection
Imports JalbeRa.Core

Imports System.Diagnostics
Public Class FormEfficiency
    Public conn As MySqlConnection
    ''' <summary>
    ''' Table filled by LoadData; Filter builds every view from it, so Filter depends on LoadData
    ''' having run first.
    ''' </summary>
    Public dt As DataTable
    Private WithEvents proc As Process

    Private Sub FormCategories_Load() Handles Me.Load
        conn = cnMain.Connection

        ' Only work_efficiency_agg is checked. When it is missing, both CREATE statements run as
        ' one batch, and IF NOT EXISTS leaves an existing work_efficiency untouched.
        If Not TableExists("work_efficiency_agg") Then

            ' The aggregate's `data` column holds seven characters, which Filter matches by a
            ' year-month prefix. The raw table keeps a full date with start and end times per
            ' record.
            Dim sql As String = "CREATE TABLE IF NOT EXISTS `work_efficiency_agg` (
                                `id` BIGINT AUTO_INCREMENT,                 
                                `darbuotojo_id` INT NOT NULL,
                                `data` VARCHAR(7) NOT NULL,                  
                                `gaminio_id` INT NOT NULL,
                                `operacijos_id` INT NOT NULL,
                                `pag_kiekis_sum` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `sug_kiekis_sum` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `total_time` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `Total` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `Quality` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `Error` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `Productivity` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `Effectiveness` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `Effectiveness_Score` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `inserted_at` DATETIME NOT NULL DEFAULT current_timestamp(),
                                PRIMARY KEY (`id`)
                            );

                            CREATE TABLE IF NOT EXISTS `work_efficiency` (
                                `id` BIGINT AUTO_INCREMENT,          
                                `gaminio_id` INT NOT NULL,
                                `operacijos_id` INT NOT NULL,
                                `data` DATE NOT NULL,
                                `darbuotojo_id` INT NOT NULL,
                                `pradzios_laikas` TIME NOT NULL,     
                                `pabaigos_laikas` TIME NOT NULL,
                                `trukme` INT NOT NULL,
                                `pagamintas_kiekis` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `sugadintas_kiekis` DECIMAL(13,2) NOT NULL DEFAULT 0,
                                `inserted_at` DATETIME NOT NULL DEFAULT current_timestamp(),
                                PRIMARY KEY (`id`)
                            );"

            Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End If


        ' LoadData runs only after the table check, so the aggregate table it queries exists by
        ' then.
        LoadData()
        ' The button (hidden in the designer) shows where the parameter EfficiencyProgram names the program.
        btnRunPython.Visible = JalbeRa.MySQL.VelroroParameter.GetParameter(conn, "EfficiencyProgram", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg) <> ""

        ' DoubleBuffered is protected on DataGridView, so it is set through reflection with
        ' NonPublic binding; this cuts flicker when the grid repaints.
        DataGridView1.[GetType]().InvokeMember("DoubleBuffered",
            BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.SetProperty, Nothing,
            DataGridView1, New Object() {(True)})
    End Sub

    Private Sub LoadData()
        ' Product and operation ids are each resolved through their own goods_v and pr_zodynas
        ' join pair (g1/gam and g2/op). Because these are inner joins, an aggregate row whose
        ' worker, product or operation has no match is left out of the grid. The worker shows as
        ' d_var plus the first letter of d_pav.
        Dim sql As String = "SELECT CONCAT(ifnc_swli(dar.d_var),' ',SUBSTRING(ifnc_swli(dar.d_pav), 1, 1)) AS Darbuotojas, w.`data` as `Data`, ifnc_swli(op.pr_pavad) AS Operacija, ifnc_swli(gam.pr_pavad) AS Gaminys, ROUND(w.pag_kiekis_sum) AS `Pagamintas kiekis`, ROUND(w.sug_kiekis_sum) AS `Sugadintas kiekis`, w.total_time as `Išdirbta laiko(valandomis)`, ROUND(w.Effectiveness,2) AS Efektyvumas FROM work_efficiency_agg w
                                JOIN dar ON dar.darid = w.darbuotojo_id
                                JOIN goods_v g1 ON g1.prid = w.gaminio_id
                                JOIN pr_zodynas gam ON g1.pr_id = gam.pr_id
                                JOIN goods_v g2 ON g2.prid = w.operacijos_id
                                JOIN pr_zodynas op ON g2.pr_id = op.pr_id"

        Dim adapter As New MySqlDataAdapter(sql, conn)

        Dim ds As New DataSet()

        ' The table name only links Fill to the two lookups below; the grid and dt get the same
        ' DataTable instance.
        adapter.Fill(ds, "your_table")


        DataGridView1.DataSource = ds.Tables("your_table")
        dt = ds.Tables("your_table")
        DataGridView1.AutoResizeColumns()

    End Sub

    ''' <summary>
    ''' Each non-empty condition is appended and joined with AND. If no condition applies, the
    ''' filter stays empty and all rows of dt are shown.
    ''' </summary>
    Private Sub Filter() Handles DateTimePicker1.ValueChanged, tboxProduct.Leave, tboxOperation.Leave, tboxWorker.Leave, cboxDate.CheckedChanged
        Dim dv As DataView
        dv = New DataView(dt)
        dv.RowFilter = ""

        Dim filterText As String = ""
        If cboxDate.Checked Then
            ' With the box ticked, month 3 of year Y gives "`Data` Like 'Y-03%'". Months below 10
            ' get a leading zero so the prefix matches a two-digit month.
            filterText &= String.Format("`Data` Like '{0}-{1}%'", DateTimePicker1.Value.Year,
                                If(DateTimePicker1.Value.Month < 10, "0" & DateTimePicker1.Value.Month, DateTimePicker1.Value.Month))
        End If
        If tboxWorker.Text.Trim() <> "" Then
            If filterText <> "" Then
                filterText &= " AND "
            End If
            ' Single quotes are doubled so the text stays one literal in the DataView expression.
            ' The % on both sides makes it a contains match, so "an" matches any name containing
            ' "an".
            filterText &= String.Format(" `Darbuotojas` like '%{0}%' ", tboxWorker.Text.Replace("'", "''"))
        End If
        If tboxOperation.Text.Trim() <> "" Then
            If filterText <> "" Then
                filterText &= " AND "
            End If
            filterText &= String.Format(" `Operacija` like '%{0}%' ", tboxOperation.Text.Replace("'", "''"))
        End If

        If tboxProduct.Text.Trim() <> "" Then
            If filterText <> "" Then
                filterText &= " AND "
            End If
            filterText &= String.Format(" `Gaminys` like '%{0}%' ", tboxProduct.Text.Replace("'", "''"))
        End If

        dv.RowFilter = filterText
        ' A new DataView replaces the previous one on each call; dt itself is never changed.
        DataGridView1.DataSource = dv
        DataGridView1.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Enter filters at once only in the worker and operation boxes; the product box filters when
    ''' it loses focus.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tboxOperation.KeyDown, tboxWorker.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Prevent the beep sound
            e.SuppressKeyPress = True
            Filter()
        End If
    End Sub


    Private Sub btnRunPython_Click(sender As Object, e As EventArgs) Handles btnRunPython.Click
        Dim btn = DirectCast(sender, Button)
        ' The button is re-enabled by the Exited handler, or when the program fails to start, so a
        ' run cannot be started again from it while one is going.
        btn.Enabled = False

        lblMessage.Text = "DI mąsto"
        lblMessage.Visible = True
        Timer1.Start()

        Dim psi As New ProcessStartInfo()
        ' The parameters PythonPath and EfficiencyProgram (the program's main.py) name the python
        ' executable and the program; without them the paths of the original installation apply.
        Dim python As String = JalbeRa.MySQL.VelroroParameter.GetParameter(conn, "PythonPath", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg)
        Dim program As String = JalbeRa.MySQL.VelroroParameter.GetParameter(conn, "EfficiencyProgram", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg)
        psi.FileName = If(python <> "", python, "C:\Users\analyst\AppData\Local\Programs\Python\Python313\python.exe")
        ' The program path is quoted so a path with spaces stays one argument. The working
        ' directory is the program's folder, so its relative paths resolve there.
        psi.Arguments = """" & If(program <> "", program, "C:\Users\analyst\OneDrive\Desktop\Atskiros programos\VELRORO-AI-main\WorkEfficiencyAssessment - Copy\main.py") & """"
        psi.WorkingDirectory = If(program <> "", Path.GetDirectoryName(program), "C:\Users\analyst\OneDrive\Desktop\Atskiros programos\VELRORO-AI-main\WorkEfficiencyAssessment - Copy")
        ' UseShellExecute must be False for the stream redirects and the environment variable
        ' below to take effect.
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        psi.CreateNoWindow = True

        ' Force UTF-8 output
        psi.EnvironmentVariables("PYTHONUTF8") = "1"

        Dim proc As New Process()
        proc.StartInfo = psi
        ' Without EnableRaisingEvents the Exited handler would never run, and the button would
        ' stay disabled.
        proc.EnableRaisingEvents = True

        AddHandler proc.Exited,
                    Sub(s, f)
                        ' Exited is raised off the UI thread, so the reload and control updates
                        ' are marshalled back with Invoke, unless the form was closed meanwhile.
                        ' LoadData rebinds the grid to the full table, so any active filter stops
                        ' showing until Filter runs again.
                        If Me.IsDisposed Then Exit Sub
                        Me.Invoke(Sub() 'switches to UI thread 
                                      LoadData()
                                      btnRunPython.Enabled = True

                                      Timer1.Stop()
                                      lblMessage.Text = "Efektyvumas perskaičiuotas."

                                  End Sub)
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
        ' The output is read and dropped, so a full pipe cannot stop the program.
        proc.BeginOutputReadLine()
        proc.BeginErrorReadLine()

    End Sub

    ''' <summary>
    ''' Each tick adds one dot, up to three, then starts over. Any other label text is reset to the
    ''' base text.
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

    Private Sub btnWorkerGraph_Click(sender As Object, e As EventArgs) Handles btnWorkerGraph.Click
        ' Process.Start on an .html path opens the file with its associated program.
        If FileRoutines.DownloadGraph("efektyvumas_pagal_darbuotoja.html", conn) Then
            ' The file opened here is
            ' C:\VelroroFailaiDarbiniai\_WorkingFiles\AtsiuntimaiFtp\efektyvumas_pagal_darbuotoja.html,
            ' and it is opened only after DownloadGraph returns True.
            Process.Start(String.Format("C:{0}VelroroFailaiDarbiniai{1}_WorkingFiles{2}AtsiuntimaiFtp{3}efektyvumas_pagal_darbuotoja.html", Path.DirectorySeparatorChar, Path.DirectorySeparatorChar, Path.DirectorySeparatorChar, Path.DirectorySeparatorChar))
        End If
    End Sub

    Private Sub btnOperationGraph_Click(sender As Object, e As EventArgs) Handles btnOperationGraph.Click
        ' Same pattern as the worker graph, for the per-operation report. The name passed to
        ' DownloadGraph must match the file opened below.
        If FileRoutines.DownloadGraph("efektyvumas_pagal_operacija.html", conn) Then
            Process.Start(String.Format("C:{0}VelroroFailaiDarbiniai{1}_WorkingFiles{2}AtsiuntimaiFtp{3}efektyvumas_pagal_operacija.html", Path.DirectorySeparatorChar, Path.DirectorySeparatorChar, Path.DirectorySeparatorChar, Path.DirectorySeparatorChar))
        End If
    End Sub

    ''' <summary>
    ''' Looks the name up in the current schema only, through DATABASE(). ExecuteScalar yields 1
    ''' when a row matches and Nothing when none does, so the Nothing check decides the result.
    ''' </summary>
    Private Function TableExists(table As String) As Boolean
        Dim r = "select 1 from INFORMATION_SCHEMA.TABLES where TABLE_NAME = @table AND TABLE_SCHEMA = DATABASE()"
        Dim cmd As New MySqlCommand(r, conn)
        cmd.Parameters.AddWithValue("@table", table)
        Dim result As String = "0"
        result = cmd.ExecuteScalar()

        If result = Nothing Then Return False

        Return True
    End Function

    Private Sub Filter(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged, tboxProduct.Leave, tboxOperation.Leave, tboxWorker.Leave, cboxDate.CheckedChanged

    End Sub
End Class
