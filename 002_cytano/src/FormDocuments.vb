' A Windows Forms screen that loads document records from a MySQL database for a chosen start
' date, lets the user add and delete rows, edit fields in place, attach files through FTP, assign
' up to ten workers per row, filter rows by category or worker, and export the grid to Excel.
' Every database method shares one connection, opening it if needed and closing it when done, so
' no method can rely on it staying open between calls. Load fills the combo boxes and lookup
' dictionaries first and only then sets the date picker, whose change handler reloads the grid.
' Grid edits are written back at once through DataGridView1_CellEndEdit, which the worker panel's
' Done button and the combo DataError handler also call directly. Each row keeps its worker ids in
' the "darids" cell as text such as "12;7;", and the names shown in "workers" are looked up in
' workerdict.
Imports System.IO
Imports JalbeRa
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient

Public Class FormDocuments

    ''' <summary>
    ''' Index 0 is the program path; indices 1 to 5 must be present or building the form throws
    ''' IndexOutOfRangeException before any code runs.
    ''' </summary>
    Private ReadOnly arguments As String() = System.Environment.GetCommandLineArgs()
    ''' <summary>
    ''' Arguments are used in the order server, database, user id, password, port.
    ''' </summary>
    Private ReadOnly sqlStr As String = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & arguments(3) & ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & ";Convert Zero Datetime=True;Character Set=utf8"
    ''' <summary>
    ''' Shared by every query in the form; each method opens it if it is not already open and closes
    ''' it when its own work ends.
    ''' </summary>
    Public conn As New MySqlConnection(sqlStr)
    ''' <summary>
    ''' Maps a category id (dtip) to its name, with key 0 mapped to "" so a row whose category is 0
    ''' still resolves in CellFormatting and Refresh_grid.
    ''' </summary>
    Dim dokdict As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Maps every dar id to its Concat(d_var,' ',d_pav) text. It holds all dar rows, unlike
    ''' cmbWorkers, which lists only rows with non-empty useris and pswd.
    ''' </summary>
    Dim workerdict As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Maps a worker id to its position in cmbWorkers.Items. That is also its position in each
    ''' cmbAddWorkersN, because all of them are filled in the same order, so it is used to preselect
    ''' a slot.
    ''' </summary>
    Dim workeriddict As New Dictionary(Of Integer, Integer)

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Adds a grid row, creates its database records, then fills the row's category cell from
    ''' cmbCategories.
    ''' </summary>
    Private Sub btnNewDocument_Click(sender As Object, e As EventArgs) Handles btnNewDocument.Click
        DataGridView1.Rows.Add()
        Dim nr As DataGridViewRow = DataGridView1.Rows(DataGridView1.Rows.Count - 1)
        ' This must run before the user can edit the row, because CellEndEdit reads the uzid this
        ' call writes into it.
        CreateNewDocument(nr)
        Dim catCell As DataGridViewComboBoxCell = nr.Cells("docCat")
        catCell.ValueMember = cmbCategories.ValueMember
        catCell.DisplayMember = cmbCategories.DisplayMember
        ' The row has no did yet, so CellEndEdit stores no category change for it until attaching
        ' a file gives it one.
        For Each dtyp As DataRowView In cmbCategories.Items
            catCell.Items.Add(dtyp)
        Next
    End Sub

    Private Sub FormDocuments_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Order matters: Refresh_workers copies cmbWorkers.Items, and the category list must exist
        ' before Refresh_grid builds each row's category choices.
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cmbWorkers, "select darid,Concat(d_var,' ',d_pav) from dar where ifnull(useris,'') <> '' and ifnull(pswd,'') <> '' order by Concat(d_var,' ',d_pav)", 0, 1)
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cmbCategories, "call prc_get_dok_types", 0, 1)
        Me.Refresh_doctypes()
        Me.Refresh_workers()
        ' The handler is attached only after the lists and dictionaries are filled, and setting
        ' Value on the next line then fires it for the first grid load.
        AddHandler DateTimePicker1.ValueChanged, AddressOf dateAndTimeChanged
        DateTimePicker1.Value = Date.Now.AddMonths(-1)

        ' DoubleBuffered is a protected property, so it is set through reflection; it lessens
        ' flicker while many rows are redrawn.
        DataGridView1.GetType().InvokeMember("DoubleBuffered",
            System.Reflection.BindingFlags.Instance Or _
                  System.Reflection.BindingFlags.NonPublic Or _
                  System.Reflection.BindingFlags.SetProperty, _
            Nothing, DataGridView1, New Object() {True})

    End Sub

    ''' <summary>
    ''' Rebuilds dokdict from every row of dok_tipai, taking column 0 as the key and column 1 as the
    ''' name.
    ''' </summary>
    Private Sub Refresh_doctypes()
        Dim prcSQLstring As String = "select * from dok_tipai"
        If Not conn.State = ConnectionState.Open Then conn.Open()
        Dim mySqlCommand As New MySqlCommand(prcSQLstring, conn)
        Dim mySqlDataReader As MySqlDataReader = mySqlCommand.ExecuteReader
        ' Clearing first lets the method run again without Add throwing on key 0 or on ids already
        ' present.
        dokdict.Clear()
        dokdict.Add(0, "")
        Do While mySqlDataReader.Read
            ' A dok_tipai id of 0, or a repeated id, makes Add throw because that key is already
            ' present.
            dokdict.Add(mySqlDataReader(0), FormMechGraph.Isnull(mySqlDataReader(1)))
        Loop
        mySqlDataReader.Close()
        mySqlCommand.Dispose()
        If conn.State = ConnectionState.Open Then conn.Close()

    End Sub

    ''' <summary>
    ''' Rebuilds workerdict from all of dar, then refills the ten worker-slot combo boxes with the
    ''' items already loaded into cmbWorkers.
    ''' </summary>
    Private Sub Refresh_workers()
        Dim prcSQLstring As String = "select darid,Concat(d_var,' ',d_pav) from dar"
        If Not conn.State = ConnectionState.Open Then conn.Open()
        Dim mySqlCommand As New MySqlCommand(prcSQLstring, conn)
        Dim mySqlDataReader As MySqlDataReader = mySqlCommand.ExecuteReader
        workerdict.Clear()
        workerdict.Add(0, "")
        workeriddict.Clear()
        ' As in Refresh_doctypes, a dar id of 0 or a repeated id makes Add throw.
        Do While mySqlDataReader.Read
            workerdict.Add(mySqlDataReader(0), FormMechGraph.Isnull(mySqlDataReader(1)))
        Loop
        mySqlDataReader.Close()
        mySqlCommand.Dispose()
        If conn.State = ConnectionState.Open Then conn.Close()

        cmbAddWorkers1.Items.Clear()
        cmbAddWorkers2.Items.Clear()
        cmbAddWorkers3.Items.Clear()
        cmbAddWorkers4.Items.Clear()
        cmbAddWorkers5.Items.Clear()
        cmbAddWorkers6.Items.Clear()
        cmbAddWorkers7.Items.Clear()
        cmbAddWorkers8.Items.Clear()
        cmbAddWorkers9.Items.Clear()
        cmbAddWorkers10.Items.Clear()

        ' iter counts items in cmbWorkers order, so for ids 5, 9 and 3 listed in that order,
        ' workeriddict becomes 5→0, 9→1 and 3→2.
        Dim iter As Integer = 0
        For Each darb As DataRowView In cmbWorkers.Items
            workeriddict.Add(darb.Row(0), iter)
            ' The same DataRowView objects are added to every slot, so all ten combos offer
            ' identical lists in identical order.
            cmbAddWorkers1.Items.Add(darb)
            cmbAddWorkers2.Items.Add(darb)
            cmbAddWorkers3.Items.Add(darb)
            cmbAddWorkers4.Items.Add(darb)
            cmbAddWorkers5.Items.Add(darb)
            cmbAddWorkers6.Items.Add(darb)
            cmbAddWorkers7.Items.Add(darb)
            cmbAddWorkers8.Items.Add(darb)
            cmbAddWorkers9.Items.Add(darb)
            cmbAddWorkers10.Items.Add(darb)
            iter += 1
        Next

        ' Display and value members are copied from cmbWorkers so the slots show the same column
        ' and SelectedItem.Row(0) gives the worker id.
        cmbAddWorkers1.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers1.ValueMember = cmbWorkers.ValueMember

        cmbAddWorkers2.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers2.ValueMember = cmbWorkers.ValueMember

        cmbAddWorkers3.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers3.ValueMember = cmbWorkers.ValueMember

        cmbAddWorkers4.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers4.ValueMember = cmbWorkers.ValueMember

        cmbAddWorkers5.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers5.ValueMember = cmbWorkers.ValueMember

        cmbAddWorkers6.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers6.ValueMember = cmbWorkers.ValueMember

        cmbAddWorkers7.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers7.ValueMember = cmbWorkers.ValueMember

        cmbAddWorkers8.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers8.ValueMember = cmbWorkers.ValueMember

        cmbAddWorkers9.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers9.ValueMember = cmbWorkers.ValueMember

        cmbAddWorkers10.DisplayMember = cmbWorkers.DisplayMember
        cmbAddWorkers10.ValueMember = cmbWorkers.ValueMember

    End Sub
    ''' <summary>
    ''' Reloads every grid row from prc_get_documents. The date is passed as year-month-day without
    ''' zero padding, so a single-digit month or day is written as one digit.
    ''' </summary>
    Private Sub Refresh_grid()
        Dim prcSQLstring As String = $"call prc_get_documents('{DateTimePicker1.Value.Year}-{DateTimePicker1.Value.Month}-{DateTimePicker1.Value.Day}')"
        If Not conn.State = ConnectionState.Open Then conn.Open()
        Dim mySqlCommand As New MySqlCommand(prcSQLstring, conn)
        Dim mySqlDataReader As MySqlDataReader = mySqlCommand.ExecuteReader
        Try
        ' Rows are cleared inside the Try so the Finally still closes the reader and connection if
        ' filling a row fails.
        DataGridView1.Rows.Clear()

        Do While mySqlDataReader.Read
            DataGridView1.Rows.Add()
            Dim nr As DataGridViewRow = DataGridView1.Rows(DataGridView1.Rows.Count - 1)
            Dim catCell As DataGridViewComboBoxCell = nr.Cells("docCat")
            catCell.ValueMember = cmbCategories.ValueMember
            catCell.DisplayMember = cmbCategories.DisplayMember
            ' Each row gets its own category table, so a row can still show a category that
            ' cmbCategories no longer lists.
            Dim dTable As New DataTable
            Dim value As Integer = 0
            dTable.Columns.Add("dtip", Type.GetType("System.Int32"))
            ' The primary key on dtip is what lets Rows.Contains below look a category up by its
            ' id.
            dTable.PrimaryKey = New DataColumn() {dTable.Columns("dtip")}
            dTable.Columns.Add("tpavad", Type.GetType("System.String"))
            For Each dtyp As DataRowView In cmbCategories.Items
                dTable.Rows.Add(dtyp.Row(0), dtyp.Row(1))
                ' value ends up as the index of the row's category. For categories with ids 2, 4
                ' and 7 and doc_cat 4, value is 1.
                If dtyp.Row(0) = FormMechGraph.IsnullInt(mySqlDataReader("doc_cat")) Then value = dTable.Rows.Count - 1
            Next

            ' With ids 2, 4 and 7 and doc_cat 9, category 9 is appended as row 3 under its name
            ' from dokdict and value becomes 3. An id also missing from dokdict throws
            ' KeyNotFoundException.
            If Not dTable.Rows.Contains(FormMechGraph.IsnullInt(mySqlDataReader("doc_cat"))) Then
                dTable.Rows.Add(FormMechGraph.IsnullInt(mySqlDataReader("doc_cat")), dokdict(FormMechGraph.IsnullInt(mySqlDataReader("doc_cat"))))
                value = dTable.Rows.Count - 1
            End If
            catCell.DataSource = dTable
            ' uzid and did are the keys that CellEndEdit, DeleteInfo and btnAddFile_Click use to
            ' write the row back.
            nr.Cells("uzid").Value = FormMechGraph.IsnullInt(mySqlDataReader("uzid"))
            nr.Cells("did").Value = FormMechGraph.IsnullInt(mySqlDataReader("did"))
            nr.Cells("id").Value = FormMechGraph.IsnullInt(mySqlDataReader("eiles_nr"))
            nr.Cells("docNr").Value = FormMechGraph.Isnull(mySqlDataReader("doc_nr"))
            catCell.Value = dTable.Rows(value).Item(0)

            nr.Cells("docName").Value = FormMechGraph.Isnull(mySqlDataReader("doc_name"))
            ' darids keeps the raw id list, and workers gets the readable names built below.
            nr.Cells("darids").Value = FormMechGraph.Isnull(mySqlDataReader("workers"))
            If nr.Cells("darids").Value <> "" Then
                Dim vardai As String = ""
                ' For "12;7;" the pieces are "12", "7" and "". This gives the name for 12, then ",
                ' " and the name for 7, and the empty last piece is skipped. An id missing from
                ' workerdict throws.
                Dim workersarr = nr.Cells("darids").Value.ToString.Split(";")
                For darb = 0 To workersarr.Count - 1
                    Dim darbuot = workersarr(darb)
                    If darbuot <> "" Then
                        If darb = 0 Then
                            vardai += $"{workerdict(Convert.ToInt32(darbuot))}"
                        Else
                            vardai += $", {workerdict(Convert.ToInt32(darbuot))}"
                        End If
                    End If
                Next
                nr.Cells("workers").Value = vardai
            End If

            nr.Cells("dateFrom").Value = FormMechGraph.IsNullDate(mySqlDataReader("ikelta"))
            nr.Cells("file").Value = FormMechGraph.Isnull(mySqlDataReader("filename"))
            ' filePath holds the converted stored file name that ShowFile later uses for download
            ' and cache.
            nr.Cells("filePath").Value = Core.CharsConversions.Charc_lisw(FormMechGraph.Isnull(mySqlDataReader("filepath")))
            nr.Cells("notes").Value = FormMechGraph.Isnull(mySqlDataReader("pastaba"))
        Loop
        Finally
            ' The reader is closed before the connection, which cannot be closed cleanly while a
            ' reader is still open on it.
            mySqlDataReader.Close()
            mySqlCommand.Dispose()
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

        ' Columns are sized only after all rows are in, so the widths fit the loaded content.
        DataGridView1.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' Only integer values in the docCat column are rewritten; an integer not in dokdict would
    ''' throw.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' Mono's combo cells show their value, the dtip, so it is shown by its name here; .NET's
        ' have already given the name.
        If e.ColumnIndex = DataGridView1.Columns("docCat").Index AndAlso TypeOf e.Value Is Integer Then e.Value = dokdict(e.Value)
    End Sub
    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        ' Mono's combo cell parses the shown name, not the chosen value: the chosen category's
        ' dtip is committed here, the edit ended and stored as CellEndEdit does.
        If e.ColumnIndex <> DataGridView1.Columns("docCat").Index OrElse TypeOf DataGridView1.EditingControl IsNot ComboBox Then Exit Sub
        ' SelectedValue is the chosen category's dtip, taken from the combo box that is editing
        ' the cell.
        DataGridView1.CurrentCell.Value = CType(DataGridView1.EditingControl, ComboBox).SelectedValue
        DataGridView1.CancelEdit()
        DataGridView1_CellEndEdit(sender, New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
    End Sub
    ''' <summary>
    ''' Marks the uz record with a deletion date instead of removing it, and deletes the row's
    ''' dok_list and uz_add records, all as one three-statement command.
    ''' </summary>
    Private Sub DeleteInfo(uzid As Integer, did As Integer)
        Dim prcSQLstring As String = $"update uz set del_date = now() where uzid = {uzid};Delete from dok_list where did = {did};Delete from uz_add where uzid = {uzid};"
        If Not conn.State = ConnectionState.Open Then conn.Open()
        Dim mySqlCommand As New MySqlCommand(prcSQLstring, conn)
        mySqlCommand.ExecuteNonQuery()
        If conn.State = ConnectionState.Open Then conn.Close()
    End Sub
    ''' <summary>
    ''' Creates the database records for a new grid row. The procedure's scalar result becomes the
    ''' row's id, and the generated uzid comes from last_insert_id.
    ''' </summary>
    Private Sub CreateNewDocument(nr As DataGridViewRow)
        Dim prcSQLstring As String = "call prc_create_new_document;"
        If Not conn.State = ConnectionState.Open Then conn.Open()
        Dim mySqlCommand As New MySqlCommand(prcSQLstring, conn)
        Dim eilNr As Integer = 1
        eilNr = FormMechGraph.IsnullInt(mySqlCommand.ExecuteScalar)
        prcSQLstring = "select last_insert_id()"
        mySqlCommand.CommandText = prcSQLstring
        Dim uzid As Integer = 0
        ' This takes the uzid that the procedure's insert into uz was given on this connection.
        uzid = FormMechGraph.IsnullInt(mySqlCommand.ExecuteScalar)
        mySqlCommand.Dispose()
        ' The connection is closed only after both queries, because last_insert_id belongs to the
        ' session that ran the insert and a reopened connection may be a different session.
        If conn.State = ConnectionState.Open Then conn.Close()
        nr.Cells("uzid").Value = uzid
        nr.Cells("id").Value = eilNr
    End Sub

    ''' <summary>
    ''' Deletes the row of the first selected cell, or the last row if nothing is selected. The
    ''' database records are removed before the grid row.
    ''' </summary>
    Private Sub btnRemDoc_Click(sender As Object, e As EventArgs) Handles btnRemDoc.Click
        If DataGridView1.Rows.Count > 0 Then
            Dim nr As DataGridViewRow = DataGridView1.Rows(DataGridView1.Rows.Count - 1)
            If DataGridView1.SelectedCells.Count > 0 Then nr = DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex)
            DeleteInfo(nr.Cells("uzid").Value, nr.Cells("did").Value)
            DataGridView1.Rows.Remove(nr)
        End If
    End Sub

    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim prcSQLstring As String = ""
        Dim mySqlCommand As New MySqlCommand(prcSQLstring, conn)
        Dim nr As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
        Dim c As DataGridViewCell = nr.Cells(e.ColumnIndex)
        Dim uzid As String = nr.Cells("uzid").Value.ToString
        If Not conn.State = ConnectionState.Open Then conn.Open()

        Select Case e.ColumnIndex
            Case DataGridView1.Columns("docNr").Index
                prcSQLstring = $"update uz set uz_nr = @val where uzid = '{uzid}'"
            Case DataGridView1.Columns("docCat").Index
                ' A category lives in dok_list, so it is stored only once the row has a did; a new
                ' row without an attached file has none.
                If nr.Cells("did").Value <> 0 Then prcSQLstring = $"update dok_list set dtip = @val where did = '{nr.Cells("did").Value}'"
            Case DataGridView1.Columns("docName").Index
                prcSQLstring = $"update uz set uz_objektas = @val where uzid = '{uzid}'"
            Case DataGridView1.Columns("notes").Index
                prcSQLstring = $"update uz set pastaba = @val where uzid = '{uzid}'"
            ' The worker list is kept in uz_add, which may not have a record yet, so its existence
            ' is checked first to choose between insert and update.
            Case DataGridView1.Columns("darids").Index
                prcSQLstring = $"select 1 from uz_add where uzid = {uzid}"
                mySqlCommand.CommandText = prcSQLstring
                ' ExecuteScalar returns Nothing when no uz_add row matches, which leads to the
                ' insert branch.
                If mySqlCommand.ExecuteScalar = Nothing Then
                    prcSQLstring = $"insert into uz_add (uzid,papild_darid) values ('{uzid}',@val)"
                Else
                    prcSQLstring = $"update uz_add set papild_darid = @val where uzid = '{uzid}'"
                End If
        End Select
        If prcSQLstring <> "" Then
            mySqlCommand.CommandText = prcSQLstring
            ' For docCat the value is the dtip, so a category of 4 is stored as the text "4"; an
            ' empty cell gives "".
            mySqlCommand.Parameters.AddWithValue("@val", Convert.ToString(c.Value))
            mySqlCommand.ExecuteNonQuery()
            mySqlCommand.Dispose()
        End If
        If conn.State = ConnectionState.Open Then conn.Close()
    End Sub

    ''' <summary>
    ''' Header clicks (row -1) are ignored. A click in the file column opens the attached file, and
    ''' a click in the workers column opens the worker panel loaded with that row's workers.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex = -1 Then Exit Sub
        Dim nr As DataGridViewRow
        Select Case e.ColumnIndex
            Case DataGridView1.Columns("file").Index
                If DataGridView1("filePath", e.RowIndex).Value <> "" Then Me.ShowFile(DataGridView1("filePath", e.RowIndex).Value)

            Case DataGridView1.Columns("workers").Index
                ' The panel is shown before ClearWorkers and the PerformClick calls below, because
                ' PerformClick raises Click only on a button that is visible and enabled.
                Me.pnlWorkers.Visible = True
                Me.ClearWorkers()
                ' The row comes from the first selected cell, or the last row if none is selected,
                ' rather than from e.RowIndex; btnDone_Click picks its row the same way.
                nr = DataGridView1.Rows(DataGridView1.Rows.Count - 1)
                If DataGridView1.SelectedCells.Count > 0 Then nr = DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex)
                Dim workers As String = FormMechGraph.Isnull(nr.Cells("darids").Value)
                Dim workersarr = workers.Split(";")
                Dim brtn As Button
                Dim cmbbox As ComboBox
                Dim k = 0
                ' For "12;7;": piece 0 fills slot 1 with worker 12. Piece 1 clicks btnPlus1 to
                ' reveal slot 2 and fills it with worker 7. The trailing empty piece is skipped.
                ' The panel has ten slots, so the list is expected to hold at most ten ids.
                For darb = 0 To workersarr.Count - 1
                    Dim darbuot = workersarr(darb)
                    If darbuot = "" Then Continue For
                    If darb > 0 Then
                        brtn = Controls.Find($"btnPlus{k}", True).FirstOrDefault
                        brtn.PerformClick()
                    End If
                    k += 1
                    Dim darbid As Integer = 0
                    Integer.TryParse(darbuot, darbid)
                    cmbbox = Controls.Find($"cmbAddWorkers{k}", True).FirstOrDefault
                    ' workeriddict holds only workers listed in cmbWorkers, so each id here must
                    ' be one of them or the lookup throws.
                    cmbbox.SelectedIndex = workeriddict(darbid)
                Next

        End Select
    End Sub

    ''' <summary>
    ''' Hides every row whose category differs from the selected one. It never shows rows again, so
    ''' picking a second category keeps rows hidden by the first; the clear buttons restore them.
    ''' </summary>
    Private Sub cmbCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCategories.SelectedIndexChanged
        If Me.cmbCategories.SelectedIndex > -1 Then
            If DataGridView1.Rows.Count > 0 Then
                For Each row As DataGridViewRow In DataGridView1.Rows
                    Dim cell As DataGridViewComboBoxCell = row.Cells("docCat")
                    If cell.Value <> cmbCategories.SelectedItem.Row(0) Then row.Visible = False
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to -1 raises SelectedIndexChanged, but the &gt; -1 check makes that
    ''' call do nothing. All rows are then shown again and any active worker filter is reapplied.
    ''' </summary>
    Private Sub btnClearCategoriesFilter_Click(sender As Object, e As EventArgs) Handles btnClearCategoriesFilter.Click
        Me.cmbCategories.SelectedIndex = -1
        If DataGridView1.Rows.Count > 0 Then For Each row As DataGridViewRow In DataGridView1.Rows : row.Visible = True : Next
        If cmbWorkers.SelectedIndex > -1 Then cmbWorkers_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' This mirrors btnClearCategoriesFilter_Click: it clears the worker filter, shows all rows,
    ''' then reapplies any active category filter.
    ''' </summary>
    Private Sub btnClearWorkersFilter_Click(sender As Object, e As EventArgs) Handles btnClearWorkersFilter.Click
        Me.cmbWorkers.SelectedIndex = -1
        If DataGridView1.Rows.Count > 0 Then For Each row As DataGridViewRow In DataGridView1.Rows : row.Visible = True : Next
        If cmbCategories.SelectedIndex > -1 Then cmbCategories_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Hides rows whose darids list lacks the selected worker id. Matching is on whole pieces, so
    ''' worker 12 matches "12;7;" but not "112;".
    ''' </summary>
    Private Sub cmbWorkers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbWorkers.SelectedIndexChanged
        If Me.cmbWorkers.SelectedIndex > -1 Then
            If DataGridView1.Rows.Count > 0 Then
                For Each row As DataGridViewRow In DataGridView1.Rows
                    Dim cell As DataGridViewCell = row.Cells("darids")
                    Dim workers = FormMechGraph.Isnull(cell.Value).Split(";")
                    If workers.Count = 0 OrElse Not workers.Contains(cmbWorkers.SelectedItem.Row(0)) Then row.Visible = False
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Attached in FormDocuments_Load; every change of the picker's date reloads the whole grid
    ''' from the database.
    ''' </summary>
    Private Sub dateAndTimeChanged(sender As Object, e As EventArgs)
        Refresh_grid()
    End Sub

    ''' <summary>
    ''' Lets the user pick a file for the selected row (or the last row). It gives the file a unique
    ''' timestamped name and uploads it, then creates or updates the row's dok_list record and shows
    ''' the result in the row.
    ''' </summary>
    Private Sub btnAddFile_Click(sender As Object, e As EventArgs) Handles btnAddFile.Click
        If DataGridView1.Rows.Count > 0 Then
            Dim nr As DataGridViewRow = DataGridView1.Rows(DataGridView1.Rows.Count - 1)
            If DataGridView1.SelectedCells.Count > 0 Then nr = DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex)

            Dim ofd As OpenFileDialog = New OpenFileDialog


            If ofd.ShowDialog = DialogResult.OK Then
                Dim fn As String = ofd.SafeFileName
                ' The extension is the text after the last dot. A name with no dot has an empty
                ' extension.
                Dim arr = fn.Split(".")
                ' "archive.tar.gz" gives ".gz" and "README" gives "". ".bashrc" gives extension
                ' ".bashrc" and an empty base name.
                Dim extn As String = If(arr.Count > 1, "." & arr(arr.Count - 1), "")
                Dim curTime As Date = Date.Now
                Dim ovewrite As Boolean = False
                ' A row that already has a file asks whether to replace it; answering No leaves
                ' without any change.
                If FormMechGraph.Isnull(nr.Cells("filePath").Value) <> "" Then
                    Dim res As DialogResult = MessageBox.Show("Šiam dokumentui jau priskirtas failas, ar jį perrašyti?", "Klausymas", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If res = DialogResult.Yes Then
                        ovewrite = True
                    Else
                        Exit Sub
                    End If
                End If
                ' The timestamp goes between the base name and the extension. For "plan.pdf" on
                ' month 3, day 5 at 14:05:09 and 37 ms, the result is "plan", then the year, then
                ' "35145937", then ".pdf", because no part is zero-padded.
                fn = fn.Substring(0, fn.Length - extn.Length)

                fn = $"{fn}{curTime.Year}{curTime.Month}{curTime.Day}{curTime.Hour}{curTime.Minute}{curTime.Second}{curTime.Millisecond}{extn}"

                ' UploadFile opens and closes the shared connection itself, so it has to run
                ' before conn is opened below. It reports its own errors and then rethrows, so
                ' the database is not updated when the transfer failed.
                Try
                    Me.UploadFile(Core.CharsConversions.Charc_lisw(fn), ofd.FileName)
                Catch
                    Exit Sub
                End Try
                Dim uzid As String = nr.Cells("uzid").Value.ToString
                Dim prcSQLstring As String = $"call prc_create_new_document_path('{uzid}',@pavad,@failas)"

                ' When replacing, the existing dok_list record is updated by did and the uz record
                ' gets a new atkrovleid_dat timestamp.
                If ovewrite Then prcSQLstring = $"update dok_list set pavad = @pavad, failas = @failas, pdata = now() where did = '{nr.Cells("did").Value}';
                            update uz set uz.atkrovleid_dat = now() where uzid = {uzid};"
                Dim mySqlCommand As New MySqlCommand(prcSQLstring, conn)
                ' @pavad carries the name the user picked and @failas the stored timestamped name;
                ' both are passed through Charc_lisw.
                mySqlCommand.Parameters.AddWithValue("@pavad", Core.CharsConversions.Charc_lisw(ofd.SafeFileName))
                mySqlCommand.Parameters.AddWithValue("@failas", Core.CharsConversions.Charc_lisw(fn))
                If Not conn.State = ConnectionState.Open Then conn.Open()
                If ovewrite Then
                    mySqlCommand.ExecuteNonQuery()
                Else
                    nr.Cells("did").Value = FormMechGraph.IsnullInt(mySqlCommand.ExecuteScalar)
                End If
                nr.Cells("file").Value = ofd.SafeFileName
                nr.Cells("filePath").Value = Core.CharsConversions.Charc_lisw(fn)
                ' dateFrom shows today's date as local text, whereas Refresh_grid fills it from
                ' the database column ikelta.
                nr.Cells("dateFrom").Value = Date.Now.ToShortDateString
                mySqlCommand.Dispose()
                If conn.State = ConnectionState.Open Then conn.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens a stored document. If it is already in the local cache folder it is opened from there;
    ''' otherwise it is downloaded over FTP into that folder and then opened. Errors are reported
    ''' through ExceptionMessage and are not rethrown.
    ''' </summary>
    Private Sub ShowFile(ByVal aDrawingFileName As String)

        Dim strSQLst As String
        Dim file_local_cached As String = String.Format("C:{0}VelroroFailaiDarbiniai{1}_WorkingFiles{2}AtsiuntimaiFtp", Path.DirectorySeparatorChar, Path.DirectorySeparatorChar, Path.DirectorySeparatorChar)
        Try
            If Not Directory.Exists(file_local_cached) Then Core.FileRoutines.CreateFullControlDirectory(file_local_cached)
            If System.IO.File.Exists(file_local_cached & Path.DirectorySeparatorChar & Core.CharsConversions.Charc_swli(aDrawingFileName)) Then
                System.Diagnostics.Process.Start(file_local_cached & Path.DirectorySeparatorChar & Core.CharsConversions.Charc_swli(aDrawingFileName))
            Else
                ' The first catalogue_login row supplies the FTP server, the remote folder, and a
                ' user and password split at the first ';' of xftpserv_par. "a;b" gives user "a"
                ' and password "b"; a value with no ';' gives an empty user and the whole value as
                ' password.
                strSQLst = "select concat('ftp://', ifnull(catalogue_login.xftpserv, '')) as ftp_server, ifnull(catalogue_login.ximgdir, '') as ftp_remote_dir, trim(substring(ifnull(catalogue_login.xftpserv_par, ''), 1, locate(';', ifnull(catalogue_login.xftpserv_par, '')) - 1)) as ftp_user_name, trim(substring(ifnull(catalogue_login.xftpserv_par, ''), locate(';', ifnull(catalogue_login.xftpserv_par, '')) + 1, length(ifnull(catalogue_login.xftpserv_par, '')))) as ftp_user_password from catalogue_login limit 1"
                Using command As MySqlCommand = New MySqlCommand(strSQLst, conn)
                    command.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                    If Not conn.State = ConnectionState.Open Then conn.Open()
                    Using dataReader As MySqlDataReader = command.ExecuteReader
                        ' With no catalogue_login row, nothing is downloaded or opened and no
                        ' error is shown.
                        If dataReader.Read Then
                            Dim ftpClient As Utilities.FTP.FTPclient = New Utilities.FTP.FTPclient(If(IsDBNull(dataReader.Item("ftp_server")), "", dataReader.Item("ftp_server")), If(IsDBNull(dataReader.Item("ftp_user_name")), "", dataReader.Item("ftp_user_name")), If(IsDBNull(dataReader.Item("ftp_user_password")), "", dataReader.Item("ftp_user_password")))
                            ' The file is opened only if Download reports success.
                            If ftpClient.Download((If(IsDBNull(dataReader.Item("ftp_remote_dir")), "", dataReader.Item("ftp_remote_dir")) + "/docs/") + aDrawingFileName, file_local_cached & Path.DirectorySeparatorChar & Core.CharsConversions.Charc_swli(aDrawingFileName), True) Then
                                System.Diagnostics.Process.Start(file_local_cached & Path.DirectorySeparatorChar & Core.CharsConversions.Charc_swli(aDrawingFileName))
                            End If
                        End If
                        dataReader.Close()
                    End Using
                End Using
                If conn.State = ConnectionState.Open Then conn.Close()
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "pgWorkPlace.ShowDrawing")
        End Try
    End Sub


    ''' <summary>
    ''' Uploads the local file fp as fn into the docs folder under the remote directory, using the
    ''' same catalogue_login settings as ShowFile. The connection is closed on both paths, and
    ''' errors are reported and rethrown so btnAddFile_Click stops. With no catalogue_login row,
    ''' nothing is uploaded and no error is raised.
    ''' </summary>
    Private Sub UploadFile(ByVal fn As String, ByVal fp As String)
        Dim strSQLst As String
        Try
            strSQLst = "select concat('ftp://', ifnull(catalogue_login.xftpserv, '')) as ftp_server, ifnull(catalogue_login.ximgdir, '') as ftp_remote_dir, trim(substring(ifnull(catalogue_login.xftpserv_par, ''), 1, locate(';', ifnull(catalogue_login.xftpserv_par, '')) - 1)) as ftp_user_name, trim(substring(ifnull(catalogue_login.xftpserv_par, ''), locate(';', ifnull(catalogue_login.xftpserv_par, '')) + 1, length(ifnull(catalogue_login.xftpserv_par, '')))) as ftp_user_password from catalogue_login limit 1"
            Using command As MySqlCommand = New MySqlCommand(strSQLst, conn)
                command.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                If Not conn.State = ConnectionState.Open Then conn.Open()
                Using dataReader As MySqlDataReader = command.ExecuteReader
                    If dataReader.Read Then
                        Dim ftpClient As Utilities.FTP.FTPclient = New Utilities.FTP.FTPclient(If(IsDBNull(dataReader.Item("ftp_server")), "", dataReader.Item("ftp_server")), If(IsDBNull(dataReader.Item("ftp_user_name")), "", dataReader.Item("ftp_user_name")), If(IsDBNull(dataReader.Item("ftp_user_password")), "", dataReader.Item("ftp_user_password")))
                        Dim fnfo As FileInfo = New FileInfo(fp)
                        ftpClient.Upload(fnfo, (If(IsDBNull(dataReader.Item("ftp_remote_dir")), "", dataReader.Item("ftp_remote_dir")) + "/docs/" + fn))
                    End If
                    dataReader.Close()
                End Using
            End Using
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "pgWorkPlace.ShowDrawing")
            If conn.State = ConnectionState.Open Then conn.Close()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the id list from visible slots whose selected worker id is above 0, each id followed
    ''' by ';'. For example, slots holding 12 and 7 give "12;7;". It stores the list and the names
    ''' in the target row, hides the panel and saves the list.
    ''' </summary>
    Private Sub btnDone_Click(sender As Object, e As EventArgs) Handles btnDone.Click
        Dim workers As String = ""
        If cmbAddWorkers1.Visible AndAlso cmbAddWorkers1.SelectedIndex > -1 Then If cmbAddWorkers1.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers1.SelectedItem.Row(0)};"
        If cmbAddWorkers2.Visible AndAlso cmbAddWorkers2.SelectedIndex > -1 Then If cmbAddWorkers2.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers2.SelectedItem.Row(0)};"
        If cmbAddWorkers3.Visible AndAlso cmbAddWorkers3.SelectedIndex > -1 Then If cmbAddWorkers3.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers3.SelectedItem.Row(0)};"
        If cmbAddWorkers4.Visible AndAlso cmbAddWorkers4.SelectedIndex > -1 Then If cmbAddWorkers4.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers4.SelectedItem.Row(0)};"
        If cmbAddWorkers5.Visible AndAlso cmbAddWorkers5.SelectedIndex > -1 Then If cmbAddWorkers5.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers5.SelectedItem.Row(0)};"
        If cmbAddWorkers6.Visible AndAlso cmbAddWorkers6.SelectedIndex > -1 Then If cmbAddWorkers6.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers6.SelectedItem.Row(0)};"
        If cmbAddWorkers7.Visible AndAlso cmbAddWorkers7.SelectedIndex > -1 Then If cmbAddWorkers7.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers7.SelectedItem.Row(0)};"
        If cmbAddWorkers8.Visible AndAlso cmbAddWorkers8.SelectedIndex > -1 Then If cmbAddWorkers8.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers8.SelectedItem.Row(0)};"
        If cmbAddWorkers9.Visible AndAlso cmbAddWorkers9.SelectedIndex > -1 Then If cmbAddWorkers9.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers9.SelectedItem.Row(0)};"
        If cmbAddWorkers10.Visible AndAlso cmbAddWorkers10.SelectedIndex > -1 Then If cmbAddWorkers10.SelectedItem.Row(0) > 0 Then workers += $"{cmbAddWorkers10.SelectedItem.Row(0)};"

        ' With no grid rows this index is -1 and Rows throws.
        Dim nr As DataGridViewRow = DataGridView1.Rows(DataGridView1.Rows.Count - 1)
        If DataGridView1.SelectedCells.Count > 0 Then nr = DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex)


        nr.Cells("darids").Value = workers

        Dim vardai As String = ""
        Dim workersarr = workers.Split(";")
        ' Same name building as in Refresh_grid: the first id has no separator and later ids are
        ' prefixed by ", ".
        For darb = 0 To workersarr.Count - 1
            Dim darbuot = workersarr(darb)
            If darbuot <> "" Then
                If darb = 0 Then
                    vardai += $"{workerdict(Convert.ToInt32(darbuot))}"
                Else
                    vardai += $", {workerdict(Convert.ToInt32(darbuot))}"
                End If
            End If
        Next

        nr.Cells("workers").Value = vardai
        pnlWorkers.Visible = False

        ' darids is never edited through the grid itself, so CellEndEdit is called directly to
        ' store it in uz_add.
        Me.DataGridView1_CellEndEdit(sender, New DataGridViewCellEventArgs(DataGridView1.Columns("darids").Index, nr.Index))
    End Sub


    ''' <summary>
    ''' Each plus button reveals the next slot together with its own plus and delete buttons, so
    ''' slots open one after another.
    ''' </summary>
    Private Sub btnPlus1_Click(sender As Object, e As EventArgs) Handles btnPlus1.Click
        cmbAddWorkers2.Visible = True
        btnPlus2.Visible = True
        btnDelete2.Visible = True
    End Sub


    ''' <summary>
    ''' Each delete button hides its slot and buttons and clears the selection, so btnDone_Click
    ''' skips that slot; later slots are left as they are.
    ''' </summary>
    Private Sub btnDelete2_Click(sender As Object, e As EventArgs) Handles btnDelete2.Click
        cmbAddWorkers2.Visible = False
        btnPlus2.Visible = False
        btnDelete2.Visible = False
        cmbAddWorkers2.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Slot 1 is never hidden, only cleared.
    ''' </summary>
    Private Sub btnDelete1_Click(sender As Object, e As EventArgs) Handles btnDelete1.Click
        cmbAddWorkers1.SelectedIndex = -1
    End Sub


    Private Sub btnPlus2_Click(sender As Object, e As EventArgs) Handles btnPlus2.Click
        cmbAddWorkers3.Visible = True
        btnPlus3.Visible = True
        btnDelete3.Visible = True
    End Sub


    Private Sub btnDelete3_Click(sender As Object, e As EventArgs) Handles btnDelete3.Click
        cmbAddWorkers3.Visible = False
        btnPlus3.Visible = False
        btnDelete3.Visible = False
        cmbAddWorkers3.SelectedIndex = -1
    End Sub

    Private Sub btnPlus3_Click(sender As Object, e As EventArgs) Handles btnPlus3.Click
        cmbAddWorkers4.Visible = True
        btnPlus4.Visible = True
        btnDelete4.Visible = True
    End Sub


    Private Sub btnDelete4_Click(sender As Object, e As EventArgs) Handles btnDelete4.Click
        cmbAddWorkers4.Visible = False
        btnPlus4.Visible = False
        btnDelete4.Visible = False
        cmbAddWorkers4.SelectedIndex = -1
    End Sub

    Private Sub btnPlus4_Click(sender As Object, e As EventArgs) Handles btnPlus4.Click
        cmbAddWorkers5.Visible = True
        btnPlus5.Visible = True
        btnDelete5.Visible = True
    End Sub


    Private Sub btnDelete5_Click(sender As Object, e As EventArgs) Handles btnDelete5.Click
        cmbAddWorkers5.Visible = False
        btnPlus5.Visible = False
        btnDelete5.Visible = False
        cmbAddWorkers5.SelectedIndex = -1
    End Sub

    Private Sub btnPlus5_Click(sender As Object, e As EventArgs) Handles btnPlus5.Click
        cmbAddWorkers6.Visible = True
        btnPlus6.Visible = True
        btnDelete6.Visible = True
    End Sub


    Private Sub btnDelete6_Click(sender As Object, e As EventArgs) Handles btnDelete6.Click
        cmbAddWorkers6.Visible = False
        btnPlus6.Visible = False
        btnDelete6.Visible = False
        cmbAddWorkers6.SelectedIndex = -1
    End Sub

    Private Sub btnPlus6_Click(sender As Object, e As EventArgs) Handles btnPlus6.Click
        cmbAddWorkers7.Visible = True
        btnPlus7.Visible = True
        btnDelete7.Visible = True
    End Sub


    Private Sub btnDelete7_Click(sender As Object, e As EventArgs) Handles btnDelete7.Click
        cmbAddWorkers7.Visible = False
        btnPlus7.Visible = False
        btnDelete7.Visible = False
        cmbAddWorkers7.SelectedIndex = -1
    End Sub

    Private Sub btnPlus7_Click(sender As Object, e As EventArgs) Handles btnPlus7.Click
        cmbAddWorkers8.Visible = True
        btnPlus8.Visible = True
        btnDelete8.Visible = True
    End Sub


    Private Sub btnDelete8_Click(sender As Object, e As EventArgs) Handles btnDelete8.Click
        cmbAddWorkers8.Visible = False
        btnPlus8.Visible = False
        btnDelete8.Visible = False
        cmbAddWorkers8.SelectedIndex = -1
    End Sub

    Private Sub btnPlus8_Click(sender As Object, e As EventArgs) Handles btnPlus8.Click
        cmbAddWorkers9.Visible = True
        btnPlus9.Visible = True
        btnDelete9.Visible = True
    End Sub


    Private Sub btnDelete9_Click(sender As Object, e As EventArgs) Handles btnDelete9.Click
        cmbAddWorkers9.Visible = False
        btnPlus9.Visible = False
        btnDelete9.Visible = False
        cmbAddWorkers9.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Slot 10 has no plus button, so revealing it shows only its combo box and delete button.
    ''' </summary>
    Private Sub btnPlus9_Click(sender As Object, e As EventArgs) Handles btnPlus9.Click
        cmbAddWorkers10.Visible = True
        btnDelete10.Visible = True
    End Sub


    Private Sub btnDelete10_Click(sender As Object, e As EventArgs) Handles btnDelete10.Click
        cmbAddWorkers10.Visible = False
        btnDelete10.Visible = False
        cmbAddWorkers10.SelectedIndex = -1
    End Sub


    ''' <summary>
    ''' Reuses the delete buttons' handlers, leaving slot 1 visible and empty. It relies on the
    ''' panel being visible, as ensured in DataGridView1_CellClick.
    ''' </summary>
    Private Sub ClearWorkers()
        btnDelete1.PerformClick()
        btnDelete2.PerformClick()
        btnDelete3.PerformClick()
        btnDelete4.PerformClick()
        btnDelete5.PerformClick()
        btnDelete6.PerformClick()
        btnDelete7.PerformClick()
        btnDelete8.PerformClick()
        btnDelete9.PerformClick()
        btnDelete10.PerformClick()
    End Sub

    ''' <summary>
    ''' The export folder is fixed on drive C and is created by ExportToExcel if missing.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ExportToExcel($"C:{Path.DirectorySeparatorChar}" & "VelroroFailaiDarbiniai" & Path.DirectorySeparatorChar & "_WorkingFiles" & Path.DirectorySeparatorChar & "Exported")
    End Sub

    ''' <summary>
    ''' Disables the form's controls while a new Excel instance is filled. Row 1 gets a title, row 3
    ''' the start date, row 5 the headers of the visible columns, and each grid row follows below.
    ''' The workbook is saved under a free file name, and the controls are re-enabled and Excel
    ''' shown even if an error occurs.
    ''' </summary>
    Private Sub ExportToExcel(ByVal to_file As String)
        If Not Directory.Exists(to_file) Then Core.FileRoutines.CreateFullControlDirectory(to_file)
        For Each cntrl As Control In Me.Controls
            cntrl.Enabled = False
        Next
        Dim excelApp As Excel.Application = New Excel.Application
        Dim wBook As Excel.Workbook = Nothing
        Dim wSheet As Excel.Worksheet = Nothing
        Try
            wBook = excelApp.Workbooks.Add
            wSheet = wBook.Sheets(1)
            Dim column_count As Integer = 1
            Dim row_count As Integer = 0
            With excelApp
                ' Cells on the Application object refer to the active sheet, which is the sheet of
                ' the workbook just added.
                .Cells(1, 1) = "VEIKLOS DOKUMENTAI"
                .Cells(1, 1).Font.Bold = True
                .Cells(3, 1) = $"data nuo: {DateTimePicker1.Value.ToShortDateString}"
                .ErrorCheckingOptions.NumberAsText = False
                row_count = row_count + 5
                For Each dr As DataGridViewRow In DataGridView1.Rows
                    ' Headers are written while handling the first row, so an empty grid exports
                    ' only the title and date, with no header or borders.
                    If dr.Index = 0 Then 'tik virsaunes pirmos eilutes sudarymui
                        For i As Integer = 0 To dr.Cells.Count - 1
                            If DataGridView1.Columns(i).Visible Then
                                .Cells(row_count, column_count) = DataGridView1.Columns(i).HeaderText
                                .Cells(row_count, column_count).Font.Bold = True
                                column_count = column_count + 1
                            End If
                        Next
                        row_count = row_count + 1
                        column_count = 1
                    End If
                    For i As Integer = 0 To dr.Cells.Count - 1
                        Dim cell As DataGridViewCell = dr.Cells(i)
                        ' A cell counts as visible only when both its row and its column are
                        ' visible.
                        If cell.Visible Then
                            If cell.ColumnIndex = DataGridView1.Columns("docCat").Index Then
                                Dim dgvCombobox = DirectCast(cell, DataGridViewComboBoxCell)
                                ' The category cell's FormattedValue is written so the export
                                ' shows the category name, not its dtip.
                                .Cells(row_count, column_count) = dgvCombobox.FormattedValue
                            Else
                                .Cells(row_count, column_count) = cell.Value
                            End If
                            column_count = column_count + 1
                        End If
                    Next
                    If dr.Index = DataGridView1.Rows.Count - 1 Then 'Last row perforemed, crete borders
                        ' With 3 visible columns, column_count is 4 after the last row, so it
                        ' drops to 3. With 4 data rows, the borders then span A5:C9, header row
                        ' included.
                        column_count = column_count - 1
                        .Range(.Cells(5, 1), .Cells(row_count, column_count)).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                        .Range(.Cells(5, 1), .Cells(row_count, column_count)).Borders.Weight = Excel.XlBorderWeight.xlThin
                    End If
                    row_count = row_count + 1
                    column_count = 1

                Next
            End With
            wSheet.Columns.AutoFit()
            to_file = $"{to_file}{Path.DirectorySeparatorChar}DokumentuEksportas.xlsx"
            Dim new_file As String = to_file
            ' If the target exists, names are tried with a counter in parentheses, (0), (1) and so
            ' on, built from RemoveExt and GetExtn of to_file, until no file by that name exists.
            If Core.FileRoutines.FileInUse(new_file) Or (System.IO.File.Exists(new_file)) Then
                Dim i As Integer = 0
                While (System.IO.File.Exists(new_file))
                    new_file = $"{FormPrintFromTemplate.RemoveExt(to_file)}({i}){FormPrintFromTemplate.GetExtn(to_file)}"
                    i += 1
                End While
            End If
            wBook.SaveAs(new_file)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "JalbeRaExcel.Export.ExcelDGV.ExportToExcel2")
        Finally
            ' Controls are re-enabled and Excel is shown whether or not saving worked, so the user
            ' still sees the filled workbook.
            For Each cntrl As Control In Me.Controls
                cntrl.Enabled = True
            Next
            With excelApp
                .Visible = True
                AppActivate(excelApp.Caption)
            End With
        End Try
    End Sub

End Class
