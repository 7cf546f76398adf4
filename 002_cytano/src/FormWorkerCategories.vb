' Edits per-category rates in a grid backed by the MySQL tables atl_norm (categories with tip 'K')
' and atl_norm_gal (dated rate rows). On load, each category's current rate goes into the grid,
' into the Categories map and into dict, which maps a category id to its grid row; the next
' AUTO_INCREMENT of atl_norm is read into maxId. Amount edits flag the entry as modified, and rows
' the user adds get maxId as a provisional id and are tracked in newRows. Saving appends a new
' dated rate row for each flagged category and inserts a category plus its first rate for each new
' row.
Imports MySql.Data.MySqlClient

Public Class FormWorkerCategories
    Public conn As MySqlConnection
    Public dt As DataTable
    Public cats As Categories
    ''' <summary>
    ''' Provisional ids of grid rows added but not yet inserted; SaveData removes each id once it is
    ''' inserted.
    ''' </summary>
    Public newRows As List(Of Integer)
    ''' <summary>
    ''' Kept False during loading and while DefaultValuesNeeded fills a row, so CellValueChanged
    ''' ignores those cell writes.
    ''' </summary>
    Public loaded As Boolean = False
    Public dict As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Provisional id for the next added row, advanced by one per row added.
    ''' </summary>
    Public maxId As Integer = 1

    Private Sub FormWorkerCategories_Load(sender As Object, e As EventArgs) Handles Me.Load
        conn = cnMain.Connection
        cats = New Categories()
        newRows = New List(Of Integer)
        LoadData()

        ' DoubleBuffered is not public on DataGridView, so it is set through reflection to cut
        ' repaint flicker.
        dgv.GetType().InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.SetProperty, Nothing, dgv, New Object() {True})
        ' If the query gives no value, CStr yields an empty name and maxId keeps 1.
        Dim s As String = "SELECT AUTO_INCREMENT FROM INFORMATION_SCHEMA.TABLES where TABLE_NAME = 'atl_norm' AND TABLE_SCHEMA = DATABASE();"
        Dim name As String = ""
        Using cmd As MySqlCommand = New MySqlCommand(s, Me.conn)
            name = CStr(cmd.ExecuteScalar())
        End Using
        If name <> "" Then
            maxId = Convert.ToInt32(name)
        End If

        loaded = True
    End Sub

    Private Sub LoadData()

        ' Unsaved new rows are dropped along with the grid rows cleared below.
        newRows = New List(Of Integer)
        dict = New Dictionary(Of Integer, Integer)
        ' For each nid this takes the rate row with the latest data_nuo where darid is null, for
        ' 'K' categories only; of two rows sharing that date (two saves in one second) the later.
        Dim sql As String = "SELECT o.*, a.p_pav
                                FROM atl_norm_gal o
                                INNER JOIN ( 
                                SELECT nid, MAX(data_nuo) AS d
                                FROM atl_norm_gal ag
                                WHERE darid IS null
                                GROUP BY nid
                                ) t ON o.nid = t.nid AND t.d = o.data_nuo
                                JOIN atl_norm  a ON a.id = o.nid AND a.tip = 'K'
                                WHERE darid IS null AND o.id = (SELECT MAX(g.id) FROM atl_norm_gal g WHERE g.nid = o.nid AND g.data_nuo = o.data_nuo AND g.darid IS NULL);"
        Dim da As New MySqlDataAdapter(
                sql, conn)

        Dim ds As New DataSet()
        da.Fill(ds, "your_table")
        dt = ds.Tables("your_table")

        cats = New Categories()

        dgv.Rows.Clear()

        For Each row As DataRow In dt.Rows

            Dim data As New CategoryData
            data.modified = False
            data.name = CStr(row("p_pav"))
            data.amount = CType(row("ga_no"), Decimal)
            ' Example: a row with nid 7 and ga_no 12.50 gives cats(7) with amount 12.50 and not
            ' modified, and dict(7) set to its grid index; dict.Add throws if an nid appears
            ' twice.
            cats(CInt(row("nid"))) = data

            Dim index As Integer = dgv.Rows.Add()
            dgv.Item("id", index).Value = row("nid")
            dgv.Item("pav", index).Value = row("p_pav")
            dgv.Item("amount", index).Value = row("ga_no")
            dict.Add(CInt(row("nid")), index)

        Next

    End Sub

    Private Sub SaveData()

        ' For a flagged existing category, a new rate row dated now() is appended rather than the
        ' old one updated. The amount comes from the grid text with commas turned into dots, so
        ' "12,5" is sent as "12.5".
        For Each accumData As KeyValuePair(Of Integer, CategoryData) In cats
            If accumData.Value.modified Then
                If Not newRows.Contains(accumData.Key) Then
                    Dim s As String = "insert into atl_norm_gal (nid,data_nuo,ga_no) VALUES (@nid,now(),@amount)"

                    Dim cmd As MySqlCommand = New MySqlCommand(s, Me.conn)
                    cmd.Parameters.AddWithValue("@nid", accumData.Key)
                    cmd.Parameters.AddWithValue("@amount", dgv.Item("amount", dict.Item(accumData.Key)).Value.ToString.Replace(",", "."))
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    accumData.Value.modified = False
                End If
            End If
            ' A new row's name and amount are read from the grid, because its cats entry still
            ' holds the defaults.
            If newRows.Contains(accumData.Key) Then

                Dim index As Integer = dict.Item(accumData.Key)


                accumData.Value.name = CStr(dgv.Item("pav", index).Value)
                Dim euroAmount As Decimal = 0
                ' CDec parses in the current culture, so the separator is changed to match first.
                ' With a comma culture, "12.5" becomes "12,5" and parses as 12.5.
                If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
                    euroAmount = CDec(dgv.Item("amount", index).Value.ToString.Replace(".", ","))
                Else
                    euroAmount = CDec(dgv.Item("amount", index).Value.ToString.Replace(",", "."))
                End If
                accumData.Value.amount = euroAmount
                accumData.Value.modified = False
                ' With the id out of newRows, a later save of the same session sends further edits
                ' of this row through the append branch above.
                newRows.Remove(accumData.Key)
                ' The category goes in first, so its rate takes the id the database gave it.
                Dim s As String = "insert into atl_norm (p_pav,tip) VALUES (@name,'K')"

                Dim cmd As MySqlCommand = New MySqlCommand(s, Me.conn)
                cmd.Parameters.AddWithValue("@name", accumData.Value.name)
                cmd.ExecuteNonQuery()
                ' Clearing keeps @name off the second statement; LAST_INSERT_ID() reads the id
                ' from this same connection.
                cmd.Parameters.Clear()
                cmd.CommandText = "insert into atl_norm_gal (nid,data_nuo,ga_no) VALUES (LAST_INSERT_ID(),now(),@amount)"
                cmd.Parameters.AddWithValue("@amount", euroAmount.ToString.Replace(",", "."))
                cmd.ExecuteNonQuery()
                cmd.Dispose()
            End If
        Next

    End Sub

    Private Sub btnSave_click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveData()
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellValueChanged

        If Not loaded Then
            Exit Sub
        End If

        If dgv.RowCount <= 0 Then
            Exit Sub
        End If

        ' A RowIndex of -1 is the header row.
        If e.RowIndex < 0 Then Exit Sub

        Dim value As Object = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

        ' Only the amount column (index 2) flags a change, so renaming an existing category is not
        ' saved. The id in cell 0 must already be a key of cats, or the indexer throws.
        If e.ColumnIndex = 2 Then
            cats.Item(CInt(dgv.Rows(e.RowIndex).Cells(0).Value)).modified = True
        End If

    End Sub

    Private Sub DataGridView1_DefaultValuesNeeded(sender As Object, e As DataGridViewRowEventArgs) Handles dgv.DefaultValuesNeeded

        loaded = False
        e.Row.Cells("id").Value = maxId
        e.Row.Cells("pav").Value = "Kategorija"
        e.Row.Cells("amount").Value = 0D
        ' maxId is added to newRows on every call. If maxId is already a loaded category id, the
        ' row takes that id, but no new entry is made and maxId is not advanced.
        newRows.Add(maxId)
        If Not dict.ContainsKey(maxId) Then
            Dim data As New CategoryData
            data.modified = False
            data.name = "Kategorija"
            data.amount = 0

            cats.Item(maxId) = data
            dict.Add(maxId, e.Row.Index)
            maxId += 1
        End If
        loaded = True

    End Sub

    ''' <summary>
    ''' Mono raises no DefaultValuesNeeded for the row for new records, so it is raised here when
    ''' editing starts in that row (Mono also reads Nothing from that row's cells, so the handler
    ''' keeps maxId, not the cell).
    ''' </summary>
    Private Sub dgv_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgv.CellBeginEdit
        ' A type named Mono.Runtime exists only when running on Mono, so the call is skipped on
        ' .NET.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso dgv.Rows(e.RowIndex).IsNewRow Then DataGridView1_DefaultValuesNeeded(dgv, New DataGridViewRowEventArgs(dgv.Rows(e.RowIndex)))
    End Sub

    ''' <summary>
    ''' Wraps a dictionary keyed by category id. Reading an unknown id throws
    ''' IndexOutOfRangeException, while setting one adds or replaces the entry.
    ''' </summary>
    Public Class Categories
        Implements IEnumerable(Of KeyValuePair(Of Integer, CategoryData))

        Private items As New Dictionary(Of Integer, CategoryData)

        ' Implement the enumerator  
        Public Function GetEnumerator() As IEnumerator(Of KeyValuePair(Of Integer, CategoryData)) _
            Implements IEnumerable(Of KeyValuePair(Of Integer, CategoryData)).GetEnumerator

            Return items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return items.Count
            End Get
        End Property

        ' Indexer with a customized error message.  
        Default Public Property Item(ByVal index As Integer) As CategoryData
            Get
                If items.ContainsKey(index) Then
                    Return items(index)
                Else
                    Throw New IndexOutOfRangeException("Index not defined.")
                End If
            End Get
            Set(value As CategoryData)
                items(index) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The modified flag is set by CellValueChanged and cleared by SaveData once the row is
    ''' written.
    ''' </summary>
    Public Class CategoryData
        Public name As String
        Public modified As Boolean
        Public amount As Decimal
    End Class
End Class
