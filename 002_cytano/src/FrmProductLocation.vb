' Queries stock lines from MySQL and shows them in DataGridView1, filtered by the chosen warehouse
' and by the first character of a location code. A splitting step copies parts of each row's
' location text into three trailing columns. DataGridView3 then lays those rows out as a 26-letter
' by 30-slot grid, so it only has content after datagridShow has filled DataGridView1. chkLikutis
' picks either a summed query or a per-line query, and that choice moves the location column from
' index 6 to 5. CalculateVieta and DataGrid3Data repeat the same test so they read the matching
' index. Timer1 reruns the query at the interval chosen in cbTimer, and every query shares the one
' connection taken on load, opening and closing it each time.
Imports JalbeRa
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports FTPclient
Imports System.Runtime.InteropServices.Marshal

Public Class FrmProductLocation
    Inherits ValsaTix.frmAny

    Private Class Month
        Public name As String
        Public year As String 'Metai
        Public month As String 'Menesis
        Public cost As Cost

        Public Sub New(ByVal n As String, ByVal y As String, ByVal m As String, ByVal c As Cost)
            name = n
            year = y
            month = m
            cost = c
        End Sub
    End Class

    Private Class Project
        Public name As String
        Public customerName As String 'Uzsakovo pavadinimas
        Public cost As Cost
        Public monthsList As List(Of Month)
        Public Sub New(ByVal n As String, ByVal cn As String, ByVal c As Cost)
            name = n
            customerName = cn
            cost = c
            monthsList = New List(Of Month)
        End Sub
    End Class

    ''' <summary>
    ''' Nine amounts for wage, materials and mechanisms, each kept in a plain, a completed and an
    ''' act variant, set together through the constructor.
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

        Public Sub New(ByVal w As Decimal, ByVal mat As Decimal, ByVal mech As Decimal, ByVal cw As Decimal, ByVal cmat As Decimal, ByVal cmech As Decimal, ByVal aw As Decimal, ByVal amat As Decimal, ByVal amech As Decimal)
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
    End Class
    Dim arguments As String() = Environment.GetCommandLineArgs()
    Public conn As MySqlConnection
    Public VELRORO_COMPANY As String = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg() 'GET COMPANY NAME FROM REGISTER
    ''' <summary>
    ''' Keyed by Integer; each Project keeps its own Cost and starts with an empty monthsList.
    ''' </summary>
    Private Projects As Dictionary(Of Integer, Project) = New Dictionary(Of Integer, Project)

    ''' <summary>
    ''' Runs once on load: it takes the shared connection, fills both filter combos from stored
    ''' procedures and offers the refresh intervals in minutes. It then runs CalculateVieta, which
    ''' does nothing while DataGridView1 has no rows.
    ''' </summary>
    Private Sub Me_load() Handles Me.Load
        conn = cnMain.Connection
        Call JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbSandelys, "call prc_get_warehouses(-1)", 0, 1)
        Call JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbVieta, "call prc_get_vieta", 0, 1)
        ' DoubleBuffered is a protected property, so it is set through reflection; this cuts
        ' flicker when the timer rebuilds the grid.
        DataGridView1.GetType.InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.SetProperty Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, DataGridView1, New Object() {True})
        cbTimer.Items.Add("0.1")
        cbTimer.Items.Add("0.3")
        cbTimer.Items.Add("1")
        cbTimer.Items.Add("2")
        cbTimer.Items.Add("3")
        cbTimer.Items.Add("5")
        Call CalculateVieta(0)
        DataGridView2.Visible = False
        DataGridView3.Visible = False
        lblMessage.Visible = False
    End Sub
    Private Sub dateShow()
    End Sub

    ''' <summary>
    ''' Builds one of two SQL texts from the filter controls, loads the result into a DataTable and
    ''' binds it to DataGridView1. It then calls CalculateVieta to fill the placeholder columns and
    ''' shows btnSandelys only when rows came back.
    ''' </summary>
    Private Sub datagridShow()
        Dim groupbyText As String
        Dim wherePaidText As String = ""
        Dim whereVieta As String = ""
        DataGridView1.Visible = True
        DataGridView2.Visible = False
        DataGridView3.Visible = False
        Dim ds As New DataSet
        Dim dt As New DataTable
        ds.Tables.Add(dt)
        Dim da As New MySqlDataAdapter
        Dim wherePR_ZODYNAS As String = ""
        ' The warehouse filter is added only when the combo has text; its value is bound later
        ' from SelectedValue, not from the text.
        If cbSandelys.Text <> "" Then
            wherePaidText = " and b.paid = @paid"
        Else
            cbSandelys.Text = ""
        End If
        ' Only the first character of the chosen location is compared, so choosing "B12" matches
        ' every location starting with "B".
        If cbVieta.Text = "" = False Then
            wherePR_ZODYNAS = " and substr(a.scdvieta,1,1) = " + "substr(@vieta,1,1) "
        End If

        ' The check box is exclusive either way: checked keeps only rows with a non-empty
        ' location, unchecked keeps only rows whose location is empty.
        If chkVieta.Checked = True Then
            whereVieta = "a.scdvieta <>''"
        Else
            whereVieta = "a.scdvieta =''"
        End If


        If chkLikutis.Checked Then
            ' With no warehouse filter, the location filter must open the WHERE clause itself, so
            ' its leading "and" becomes "where". With a warehouse filter, that filter's "and" is
            ' turned into "where" instead and the location filter keeps "and", giving "where
            ' b.paid = @paid and substr(...)".
            If wherePaidText = "" Then
                wherePR_ZODYNAS = wherePR_ZODYNAS.Replace("and", "where") + " "
            End If
            ' The summed query groups per product and location, and applies the empty/non-empty
            ' location test in HAVING. Amounts are divided by 10000, and the three five-space
            ' literal columns give the grid writable cells after Vieta for CalculateVieta. Its
            ' columns are 0 warehouse, 1 code, 2 name, 3 quantity, 4 sum, 5 location, 6 to 8
            ' placeholders.
            groupbyText = "select s.pavad AS 'Sandėlys',c.prid AS 'Prek.kodas',case when a.pr_pvd Is Not NULL then a.pr_pvd ELSE z.pr_pavad END as 'Pavadinimas',sum(a.scdkiek) AS kiekis,sum(a.sckcen/10000) AS suma,a.scdvieta AS Vieta,'     ' as stelazas,'     ' as aukstas,'     ' as eile from scd a " _
                        + "INNER JOIN scn b ON a.scnid=b.scnid " _
                        + "INNER JOIN sck c On c.sckid=a.sckid " _
                        + "INNER Join goods_v g ON g.prid=c.prid " _
                        + "Left OUTER JOIN pr_zodynas z ON z.pr_id=g.pr_id " _
                        + "Left OUTER JOIN sandeliai s ON s.paid=c.paid " _
                        + wherePaidText.ToString.Replace("and", "where ").ToString + " " _
                        + wherePR_ZODYNAS.ToString + " GROUP BY s.pavad, c.prid, " _
                        + "/*z.pr_pavad,*/" _
                        + "a.pr_pvd, a.scdvieta HAVING " + whereVieta
        Else
            ' The per-line query adds a price column before Vieta, which moves the location to
            ' index 6 and the placeholders to 7 to 9. The location test opens the WHERE clause, so
            ' both optional filters can be appended with their leading "and".
            groupbyText = "select s.pavad AS sandelys,c.prid AS PrekKod,z.pr_pavad/*a.scdid,a.scnid,a.sckid,*/,a.scdkiek AS kiekis,a.sckcen/10000 AS suma,/* a.sckcent,*/a.sckprice/10000 AS kaina,a.scdvieta AS Vieta,'     ' as stelazas,'     ' as aukstas,'     ' as eile from scd a " _
    + "INNER JOIN scn b ON a.scnid=b.scnid " _
    + "INNER JOIN sck c ON c.sckid=a.sckid " _
    + "INNER JOIN goods_v g ON g.prid=c.prid " _
    + "LEFT OUTER JOIN pr_zodynas z ON z.pr_id=g.pr_id " _
    + "LEFT OUTER JOIN sandeliai s ON s.paid=b.paid " _
    + "WHERE " + whereVieta + " " + wherePaidText + wherePR_ZODYNAS
        End If
        conn.Open()
        Try
        Dim cmd As New MySqlCommand(groupbyText, conn)
        If wherePaidText <> "" Then
            cmd.Parameters.AddWithValue("@paid", cbSandelys.SelectedValue.ToString)
        End If
        If cbVieta.Text <> "" Then
            cmd.Parameters.AddWithValue("@vieta", cbVieta.Text.Trim())
        End If
        Dim dt1 As New DataTable()
        Dim str As String = ""
        Using reader As MySqlDataReader = cmd.ExecuteReader()
            dt1.Load(reader)
            For row = 0 To dt1.Rows.Count - 1
                For column = 0 To dt1.Columns.Count - 1
                    ' Every string cell is passed through Charc_swli and written back before
                    ' binding, so the grid shows the converted text.
                    If (dt1.Rows(row)(column).GetType().ToString() = "System.String") Then
                        str = Core.CharsConversions.Charc_swli(dt1.Rows(row)(column))
                        dt1.Rows(row)(column) = Core.CharsConversions.Charc_swli(dt1.Rows(row)(column))
                    End If
                Next
            Next
        End Using
        DataGridView1.DataSource = dt1
        ' The second assignment binds the table's DefaultView in place of the table itself.
        DataGridView1.DataSource = dt1.DefaultView

        DataGridView1.Columns(0).Width = 150
        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns(2).Width = 200
        ' Must run after binding and before the connection closes in Finally, since it reads the
        ' freshly bound rows.
        Call CalculateVieta(1)
        DataGridView1.DefaultCellStyle.BackColor = Color.White
        Finally
            conn.Close()
        End Try

        If DataGridView1.RowCount > 0 Then
            btnSandelys.Text = "Išdėstymas"
            btnSandelys.Visible = True
        Else
            btnSandelys.Visible = False
        End If
        DataGridView1.Height = Me.Size.Height - 150
    End Sub
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        lblMessage.Visible = True
        lblMessage.Text = "DEMESIO, FORMUOJAMI DUOMENYS, KANTRYBES"
        ' Refresh forces the label to paint now, because the query that follows runs on the UI
        ' thread and would block any repaint.
        lblMessage.Refresh()
        Call datagridShow()
        lblMessage.Visible = False
        ' Starting the timer here means every later refresh repeats this query with the filter
        ' values current at each tick.
        Timer1.Start()
    End Sub
    Private Sub btnExportExcel_Click(sender As Object, e As EventArgs) Handles btnExportExcel.Click
        Dim objExcel As Microsoft.Office.Interop.Excel.Application
        Dim objWorkbook As Microsoft.Office.Interop.Excel.Workbook
        Dim worksheet1 As Microsoft.Office.Interop.Excel.Worksheet
        Dim misValue As Object = System.Reflection.Missing.Value
        Dim filepath As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        lblMessage.Visible = True
        Try

            lblMessage.Visible = True
            lblMessage.Text = "DEMESIO, VYKSTA DUOMENU FORMAVIMAS (" + filepath + "\PrekiuVietos.xls)"

            '-----------------------------------

            objExcel = New Microsoft.Office.Interop.Excel.Application
            objExcel.Application.DisplayAlerts = False 'Negalima datos swifto ishsaugojimas. Prasheis ar irashyti....
            objWorkbook = objExcel.Workbooks.Add(misValue)
            worksheet1 = objWorkbook.Sheets.Add()
            worksheet1.Name = "SandeliuPrekiuVietos"

            ' Row 1 holds the header texts, and each grid cell (j, i) goes to sheet cell (i + 2, j
            ' + 1). A cell whose value is Nothing raises an exception, and the Catch then reports
            ' it before SaveAs is reached.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                For j As Integer = 0 To DataGridView1.ColumnCount - 1
                    For k As Integer = 1 To DataGridView1.Columns.Count
                        worksheet1.Cells(1, k) = DataGridView1.Columns(k - 1).HeaderText
                        worksheet1.Cells(i + 2, j + 1) = DataGridView1(j, i).Value.ToString
                    Next
                Next
            Next
            worksheet1.SaveAs(filepath + "\PrekiuVietos.xls")
            objWorkbook.Close()
            objExcel.Quit()
            MessageBox.Show("Jusu duomenys bus patalpinti  '" + filepath + "\PrekiuVietos.xls'")

        Catch eX As Exception
            lblMessage.Visible = False
            MsgBox(eX.Message)
        Finally
        End Try
        ' While the layout grid is open, it is exported as well, to a second file whose name ends
        ' with today's date in yyyy-MM-dd form.
        If DataGridView3.Visible Then
            Dim excelDGV As JalbeRaExcel.Export.ExcelDGV = New JalbeRaExcel.Export.ExcelDGV(DataGridView3, "Prekių vietos", "Data: " + DateTime.Now.ToString("yyyy-MM-dd"), "")
            excelDGV.ToExcel("xls", filepath + "\PrekiuVietos" + DateTime.Now.ToString("yyyy-MM-dd") + ".xls", Nothing)
        End If

        lblMessage.Visible = False
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Call DataGridView3Show()
    End Sub
    Private Sub LoadVietaInGrid()
        Dim clmEile As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim clmLentyna As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim clmVIeta As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn

        clmEile.DataPropertyName = "Eile"
        clmEile.HeaderText = "Eile"
        clmEile.Name = "Eile"
        clmLentyna.DataPropertyName = "Lentyna"
        clmLentyna.HeaderText = "Lentyna"
        clmLentyna.Name = "Lentyna"
        clmVIeta.DataPropertyName = "Vieta"
        clmVIeta.HeaderText = "Vieta"
        clmVIeta.Name = "Vieta"

        DataGridView1.Columns.Add(clmEile)
        DataGridView1.Columns.Add(clmLentyna)

    End Sub
    ''' <summary>
    ''' For each row, it puts the location's first character in the next cell after it, the part
    ''' before the first separator in the cell after that, and the part after it in the third.
    ''' Commas and hyphens count as dots, so "A12-3" becomes "A", "A12", "3".
    ''' </summary>
    Private Sub CalculateVieta(FirstLoad As Integer)
        Dim vietaExplode() As String
        Dim GridVieta As String
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim l As Integer = 0
        DataGridView1.Refresh()
        k = DataGridView1.RowCount
        ' The location index must follow the same check box as the query that produced the rows: 5
        ' for the summed query, 6 for the per-line one.
        If chkLikutis.Checked Then
            l = 5
        Else
            l = 6
        End If
        If k > 0 Then
            For i = 0 To k - 1
                ' Each row fails on its own. An empty location throws at Substring before anything
                ' is written, and "A12" with no separator writes "A" and "A12", then throws, so
                ' its third cell keeps the spaces.
                Try
                    GridVieta = DataGridView1.Rows(i).Cells(l).FormattedValue.ToString()
                    vietaExplode = DataGridView1.Rows(i).Cells(l).FormattedValue.ToString().Replace(",", ".").Replace("-", ".").Split(".")
                    DataGridView1.Rows(i).Cells(l + 1).Value = GridVieta.Substring(0, 1)
                    DataGridView1.Rows(i).Cells(l + 2).Value = vietaExplode(0)
                    DataGridView1.Rows(i).Cells(l + 3).Value = vietaExplode(1)
                Catch ex As Exception
                End Try
            Next
        End If

    End Sub
    Private Sub spalva()


    End Sub
    Private Sub DataGridView1_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseEnter


    End Sub
    Private Sub FrmProductLocation_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        ' The layout is built from the list, so, as with btnSandelys, only when it has rows.
        If DataGridView1.RowCount > 0 Then Call DataGridView3Show()
    End Sub


    Private Sub DataGridView2Show()
    End Sub
    ''' <summary>
    ''' Switches to the layout view. btnSandelys becomes the exit button, and the grid is sized and
    ''' then rebuilt from the current rows of DataGridView1.
    ''' </summary>
    Private Sub DataGridView3Show()
        btnSandelys.Text = "Išeiti"
        lblMessage.Visible = True
        lblMessage.Text = "DEMESIO, FORMUOJAMI DUOMENYS, KANTRYBES"
        lblMessage.Refresh()
        DataGridView3.Visible = True
        ' DataGrid3Data addresses rows by index as it adds them, so the grid has to start empty;
        ' without Clear a second opening would stack another 26 rows.
        DataGridView3.Rows.Clear()
        ' Wrapping lets a slot show the several product names that DataGrid3Data joins with line
        ' breaks.
        DataGridView3.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView3.Width = 1105
        DataGridView3.Height = 887

        DataGridView3.ScrollBars = ScrollBars.Both

        Call DataGrid3Data()

        DataGridView3.Height = Me.Size.Height - 150
    End Sub

    ''' <summary>
    ''' Builds one row per letter and 30 numbered slots per row. For every slot it scans all rows of
    ''' DataGridView1 and collects the names whose location starts with that letter and whose second
    ''' segment equals the slot number. The cost grows as 26 × 30 × the number of list rows.
    ''' </summary>
    Private Sub DataGrid3Data()
        Dim clmEile As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim vietaExplode() As String
        Dim GridVieta As String
        Dim i As Integer = 0
        Dim m As Integer = 0
        Dim k As Integer = 0
        Dim l As Integer = 0
        Dim j As Integer = 0
        Dim vietaSarasas As String
        ' Row labels for the layout. The loop bound 25 matches these 26 entries. Locations whose
        ' first character is not listed never appear.
        Dim lentynos() As String = New String() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z"}

        ' Column 0 carries the letter label and columns 1 to 30 are the slot numbers.
        DataGridView3.ColumnCount = 31 ' Or any number you need

        j = 0
        DataGridView3.Columns(0).Name = "+"
        DataGridView3.Columns(1).Name = "1"
        DataGridView3.Columns(2).Name = "2"
        DataGridView3.Columns(3).Name = "3"
        DataGridView3.Columns(4).Name = "4"
        DataGridView3.Columns(5).Name = "5"
        DataGridView3.Columns(6).Name = "6"
        DataGridView3.Columns(7).Name = "7"
        DataGridView3.Columns(8).Name = "8"
        DataGridView3.Columns(9).Name = "9"
        DataGridView3.Columns(10).Name = "10"
        DataGridView3.Columns(11).Name = "11"
        DataGridView3.Columns(12).Name = "12"
        DataGridView3.Columns(13).Name = "13"
        DataGridView3.Columns(14).Name = "14"
        DataGridView3.Columns(15).Name = "15"
        DataGridView3.Columns(16).Name = "16"
        DataGridView3.Columns(17).Name = "17"
        DataGridView3.Columns(18).Name = "18"
        DataGridView3.Columns(19).Name = "19"
        DataGridView3.Columns(20).Name = "20"
        DataGridView3.Columns(21).Name = "21"
        DataGridView3.Columns(22).Name = "22"
        DataGridView3.Columns(23).Name = "23"
        DataGridView3.Columns(24).Name = "24"
        DataGridView3.Columns(25).Name = "25"
        DataGridView3.Columns(26).Name = "26"
        DataGridView3.Columns(27).Name = "27"
        DataGridView3.Columns(28).Name = "28"
        DataGridView3.Columns(29).Name = "29"
        DataGridView3.Columns(30).Name = "30"


        GridVieta = DataGridView1.Rows(i).Cells(j).FormattedValue.ToString()
        vietaExplode = DataGridView1.Rows(i).Cells(j).FormattedValue.ToString().Replace(",", ".").Replace("-", ".").Split(".")
        For i = 0 To 25
            Dim row As String() = New String() {lentynos(i)}

            DataGridView3.Rows.Add(row)
            'Formuojam virsutine eilute
            For m = 0 To 30
                If m > 0 Then
                    ' Empty slots show " - ", and this is overwritten when a matching location is
                    ' found.
                    DataGridView3.Rows(i).Cells(m).Value = " - "
                End If
                If m > 0 Then
                    k = DataGridView1.RowCount
                    If chkLikutis.Checked Then
                        j = 5
                    Else
                        j = 6
                    End If
                    vietaSarasas = ""
                    For l = 0 To k - 1
                        GridVieta = DataGridView1.Rows(l).Cells(j).FormattedValue.ToString()
                        vietaExplode = GridVieta.Replace(",", ".").Replace("-", ".").Split(".")
                        '-------------------
                        'formating DataGridView3
                        '---------------------
                        If GridVieta <> "" AndAlso GridVieta.Substring(0, 1) = lentynos(i) Then
                            Try
                                ' The string segment is compared with the integer slot number, so
                                ' "B-7" lands in row B, slot 7. A missing or non-numeric segment
                                ' throws, and the empty Catch skips that row, so such locations
                                ' and slots above 30 never appear.
                                If vietaExplode(1) = m Then
                                    '------------------------------------
                                    vietaSarasas = vietaSarasas + Strings.Left(DataGridView1.Rows(l).Cells(2).FormattedValue.ToString.Trim, 25) + Environment.NewLine
                                    '------------------------------------
                                    DataGridView3.Rows(i).Cells(m).Value = vietaSarasas
                                    DataGridView3.Columns(m).Width = 50
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                End If
            Next
        Next
        If k > 0 Then
            For i = 0 To k - 1
                Try
                    GridVieta = DataGridView1.Rows(i).Cells(j).FormattedValue.ToString()
                    vietaExplode = DataGridView1.Rows(i).Cells(j).FormattedValue.ToString().Replace(",", ".").Replace("-", ".").Split(".")
                Catch ex As Exception
                End Try
            Next
        End If

        lblMessage.Text = ""
    End Sub

    Private Sub FrmProductLocation_Click(sender As Object, e As EventArgs) Handles Me.Click
        DataGridView2.Visible = False
        DataGridView3.Visible = False
    End Sub

    Private Sub DataGridView3_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView3.DoubleClick
        DataGridView2.Visible = False
        DataGridView3.Visible = False
    End Sub

    Private Sub Me_load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub FrmProductLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Toggles the layout. Leaving it also hides the button, which comes back only when a later
    ''' datagridShow returns rows.
    ''' </summary>
    Private Sub btnSandelys_Click(sender As Object, e As EventArgs) Handles btnSandelys.Click
        If DataGridView3.Visible Then
            DataGridView3.Visible = False
            btnSandelys.Text = "Išdėstymas"
            btnSandelys.Visible = False
        Else
            Call DataGridView3Show()
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Preview refresh on each tick, with the same busy message painted before the
    ''' blocking query.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        lblMessage.Visible = True
        lblMessage.Text = "DĖMESIO, FORMUOJAMI DUOMENYS, KANTRYBĖS"
        lblMessage.Refresh()
        Call datagridShow()
        lblMessage.Visible = False
    End Sub

    ''' <summary>
    ''' Choices are in minutes. "0.1" and "0.3" map to the fixed 10000 and 30000 ms, and whole
    ''' numbers are multiplied by 60000, so "2" gives 120000 ms. Changing the choice starts the
    ''' timer even before Preview. If parsing fails, the exception skips Start, so the timer stays
    ''' stopped.
    ''' </summary>
    Private Sub cbTimer_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbTimer.SelectedValueChanged
        Try
            Timer1.Stop()
            If cbTimer.Text.Trim().StartsWith("0") Then
                If cbTimer.Text.Trim() = "0.1" Then Timer1.Interval = 10000
                If cbTimer.Text.Trim() = "0.3" Then Timer1.Interval = 30000
            Else
                Timer1.Interval = Integer.Parse(cbTimer.Text) * 60000
            End If
            Timer1.Start()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub
End Class
