' Lets the user pick one of four settings tables in cbNustatymai, load it into DataGridView1 with
' Preview and edit some of its values. All database work shares conn, which Load takes from cnMain
' and which each method opens and closes around its own command. Category rates are edited in
' Panel2's text boxes: CellClick fills them and btnEnter writes them back, then reloads the grid.
' Additional rates are edited directly in grid cells, and CellEndEdit saves the changed column
' keyed on the row's first cell. The combo texts are compared as literals in several methods, so
' renaming an item means changing every comparison.
Imports System.Reflection

Public Class frmDUNustatymai
    Private arguments() As String = System.Environment.GetCommandLineArgs()
    Public conn As MySql.Data.MySqlClient.MySqlConnection
    Public VELRORO_COMPANY As String = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg()
    ''' <summary>
    ''' Set to 1 by BtnNew and reset to 0 on every grid cell click.
    ''' </summary>
    Public Naujas As Integer = 0

    Private Sub Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Darbo užmokesčio sistemos mokesčių nustatymai"
        ' The other methods use conn, so Load must run first; datagridShow calls conn.Close and
        ' would fail while conn is still Nothing.
        conn = cnMain.Connection

        ' DoubleBuffered is a protected Control property, so setting it needs reflection with
        ' NonPublic, Instance and SetProperty; it reduces flicker when the grid repaints.
        DataGridView1.GetType.InvokeMember("DoubleBuffered", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.SetProperty, Nothing, DataGridView1, New Object() {True})

        ' These texts must match, character for character, the literals in btnPreview_Click,
        ' datagridShow, CellClick and CellEndEdit, including the spelling "mokkesčių".
        cbNustatymai.Items.Add("DU mokkesčių nustatymai")
        cbNustatymai.Items.Add("Projektų atlyginimai")
        cbNustatymai.Items.Add("Kategorijų įkainiai")
        cbNustatymai.Items.Add("Papildomi įkainiai")
        Panel2.Visible = False

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click

        ' The typed or selected Text is checked, not SelectedIndex; any other text, including an
        ' empty one, only shows the prompt.
        If cbNustatymai.Text = "Kategorijų įkainiai" Or cbNustatymai.Text = "Papildomi įkainiai" Or cbNustatymai.Text = "Projektų atlyginimai" Or cbNustatymai.Text = "DU mokkesčių nustatymai" Then
            DataGridView1.AutoGenerateColumns = True
            ' The four tables have different columns, so the old columns are cleared and new ones
            ' are generated from the next data source.
            DataGridView1.Columns.Clear()
            datagridShow()
            ' This runs after datagridShow's own height setting and overrides it, so a form 700
            ' high gets a 500 grid after Preview but a 530 grid after the reload in btnEnter.
            DataGridView1.Height = Size.Height - 200
        Else
            MessageBox.Show("Prašom pasirinkti 'Nustatymuose' norimus duomenis")
        End If
    End Sub

    Private Sub datagridShow()
        ' Closing first keeps the Open below from throwing if conn was left open; closing an
        ' already closed connection does nothing.
        conn.Close()

        Dim ds As New DataSet()           'creating dataset to hold table
        Dim dt As New DataTable()         'creating datatable to hold database records
        ds.Tables.Add(dt)
        Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter

        Panel2.Visible = False

        ' This default is the category table, and each If below swaps in the query for its own
        ' choice; Panel2 appears only for the category choice.
        Dim SQL As String = "SELECT * from kategoriju_ikainiai"

        If cbNustatymai.Text = "Kategorijų įkainiai" Then
            SQL = "SELECT * from kategoriju_ikainiai"
            Panel2.Visible = True
        End If

        If cbNustatymai.Text = "DU mokkesčių nustatymai" Then
            SQL = "Select * From du_nustat_mokesc"
        End If

        If cbNustatymai.Text = "Papildomi įkainiai" Then
            SQL = "SELECT * from papildomi_ikainiai"
        End If

        If cbNustatymai.Text = "Projektų atlyginimai" Then
            SQL = "SELECT * from proj_atlyg"
        End If

        conn.Open()
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(SQL, conn)

        Dim DtTable As New DataTable

        ' The reader is disposed before conn.Close, and a connection can't run another command
        ' while a reader is open on it.
        Using Rd As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
            DtTable.Load(Rd)

            For r = 0 To DtTable.Rows.Count - 1
                For r1 = 0 To DtTable.Columns.Count - 1
                    ' Only cells whose runtime type is String are passed through Charc_swli and
                    ' replaced; DBNull and numeric cells fail the type-name test and stay as
                    ' loaded.
                    If DtTable.Rows(r)(r1).GetType.ToString = "System.String" Then
                        DtTable.Rows(r)(r1) = JalbeRa.Core.CharsConversions.Charc_swli(DtTable.Rows(r)(r1))
                    End If
                Next r1
            Next r
        End Using

        DataGridView1.DataSource = DtTable                  'showing table in datagridview
        ' Binding the DefaultView lets column-header sorting work through the DataView rather than
        ' the raw table.
        DataGridView1.DataSource = DtTable.DefaultView      'this line can be used to show binded table as per sort of dataview
        '========================================================================================================================
        '======================All above lines are just to fill dataset from selected sql query=================================
        '========================================================================================================================

        conn.Close()
        ' Widths can only be set after binding because the columns exist only once they are
        ' generated; columns 1 and 2 are the two that CellEndEdit saves.
        If cbNustatymai.Text = "Papildomi įkainiai" Then
            DataGridView1.Columns(1).Width = 120
            DataGridView1.Columns(2).Width = 120
        End If

        DataGridView1.Height = Size.Height - 170
    End Sub


    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Naujas = 0

        If cbNustatymai.Text = "Kategorijų įkainiai" Then
            BtnNew.BackColor = Color.LightGray
            ' Any exception is swallowed, for example from a header click with e.RowIndex of -1 or
            ' a Nothing value on the new row. Boxes filled before the failing cell keep their new
            ' text, and the rest keep their old text.
            If DataGridView1.SelectedCells.Count > 0 Then
                Try
                    If Panel2.Visible = True Then
                        ' Column 0 becomes both lblId, the WHERE key in btnEnter, and
                        ' txtKategorija. Columns 1 to 7 must be in the same order as the seven
                        ' rate columns that btnEnter's UPDATE writes.
                        lblId.Text = DataGridView1.Rows(e.RowIndex).Cells(0).Value.ToString()
                        txtKategorija.Text = DataGridView1.Rows(e.RowIndex).Cells(0).Value.ToString()
                        txtBazinis.Text = DataGridView1.Rows(e.RowIndex).Cells(1).Value.ToString()
                        txtNormatyv.Text = DataGridView1.Rows(e.RowIndex).Cells(2).Value.ToString()
                        txtExtra.Text = DataGridView1.Rows(e.RowIndex).Cells(3).Value.ToString()
                        txtVirsval.Text = DataGridView1.Rows(e.RowIndex).Cells(4).Value.ToString()
                        txtVirsvPoKetv.Text = DataGridView1.Rows(e.RowIndex).Cells(5).Value.ToString()
                        txtKompens.Text = DataGridView1.Rows(e.RowIndex).Cells(6).Value.ToString()
                        txtNeisdirbtLaik.Text = DataGridView1.Rows(e.RowIndex).Cells(7).Value.ToString()
                    End If
                Catch ex As Exception
                End Try
            End If
        End If


        If cbNustatymai.Text = "Papildomi įkainiai" AndAlso e.RowIndex >= 0 Then
            ' CellEndEdit sets this ID again from the row being edited, shows it in its
            ' confirmation message and uses it as its WHERE key.
            If Not DataGridView1.Rows(e.RowIndex).IsNewRow Then
                lblAdrid.Text = DataGridView1.Rows(e.RowIndex).Cells(0).Value.ToString()
            End If
        End If

    End Sub



    Private Sub BtnNew_Click(sender As Object, e As EventArgs) Handles BtnNew.Click
        Naujas = 1
        BtnNew.BackColor = Color.Green
        MessageBox.Show("dar nepadaryta, nežinia, ar reikia ?")
    End Sub

    '--------------------------- Event grid cells edit ----------------------------------------------------
    Private Sub btnEnter_Click(sender As Object, e As EventArgs) Handles btnEnter.Click

        Try


            ' The dialog returns the text of the pressed button, and only "Taip" goes on to the
            ' update.
            Dim result As String = CustomMessageBox.Show({"Taip", "Ne"}, "Ar tikrai norite pakeisti duomenis? nes bus pakeisti kategorijų įkainiai" & lblId.Text, "Patvirtinimas pakeitimų")
            If result = "Taip" Then
                conn.Close()
                Dim selectStatement As String
                selectStatement = "UPDATE kategoriju_ikainiai set Bazinis = @Bazinis , Normatyvinis = @Normatyvinis , Ekstra = @Ekstra" &
                    " , Virsvalandziai = @Virsvalandziai , VirsvalandziaiPoKetvircio = @VirsvalandziaiPoKetvircio" &
                    " , Kompensacija = @Kompensacija" &
                    ", NeisdirbtasLaikas = @NeisdirbtasLaikas where Kategorija = @Kategorija"

                conn.Open()
                Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(selectStatement, conn)
                ' Values are sent as strings with commas turned into dots, so "12,5" is sent as
                ' "12.5" for MySQL to convert whatever the local decimal separator is.
                cmd2.Parameters.AddWithValue("@Bazinis", txtBazinis.Text.Trim.Replace(",", "."))
                cmd2.Parameters.AddWithValue("@Normatyvinis", txtNormatyv.Text.Trim.Replace(",", "."))
                cmd2.Parameters.AddWithValue("@Ekstra", txtExtra.Text.Trim.Replace(",", "."))
                cmd2.Parameters.AddWithValue("@Virsvalandziai", txtVirsval.Text.Trim.Replace(",", "."))
                cmd2.Parameters.AddWithValue("@VirsvalandziaiPoKetvircio", txtVirsvPoKetv.Text.Trim.Replace(",", "."))
                cmd2.Parameters.AddWithValue("@Kompensacija", txtKompens.Text.Trim.Replace(",", "."))
                cmd2.Parameters.AddWithValue("@NeisdirbtasLaikas", txtNeisdirbtLaik.Text.Trim.Replace(",", "."))
                ' The key comes from lblId, which only a cell click on the category grid sets, not
                ' from the editable txtKategorija.
                cmd2.Parameters.AddWithValue("@Kategorija", lblId.Text.Trim)
                cmd2.ExecuteNonQuery()
                conn.Close()
                ' Reloading shows the stored values; datagridShow closes conn first, so it also
                ' recovers if the update threw with conn left open.
                datagridShow()
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDuNustatymai" & sender.name & "_KeyDown")
        End Try

    End Sub

    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim Upd As String
        Dim Reiksme As String
        ' Only the additional-rates table is saved from cell edits; edits in the other tables
        ' change the grid alone.
        If cbNustatymai.Text = "Papildomi įkainiai" Then
            ' Column 1 and column 2 each map to one table column, and any other column, including
            ' the ID in column 0, exits without writing. An entry of "0,35" is sent as "0.35".
            Select Case e.ColumnIndex
                Case 1
                    Upd = "update papildomi_ikainiai set KompensacUzKilnDarba = @Reiksme where ID = @ID"
                    Reiksme = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString().Replace(",", ".")
                Case 2
                    Upd = "update papildomi_ikainiai set KompensacijaUzKeliones = @Reiksme where ID = @ID"
                    Reiksme = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString().Replace(",", ".")
                Case Else
                    Exit Sub
            End Select
            Try
                ' The ID is read again from the edited row, so a row reached by keyboard without a
                ' click still gets the right key.
                lblAdrid.Text = DataGridView1.Rows(e.RowIndex).Cells(0).Value.ToString()
                Dim result As String = CustomMessageBox.Show({"Taip", "Ne"}, "Ar tikrai norite pakeisti duomenis? nes bus pakeisti mokėjimų įkainiai" & lblAdrid.Text, "Patvirtinimas pakeitimų")
                ' If the user answers "Ne", the cell keeps the edited value while the database
                ' doesn't change, until the next Preview reloads it.
                If result = "Taip" Then
                    ' conn is opened without closing it first, because the other methods leave it
                    ' closed after their work; the Catch below closes it so a failed update
                    ' doesn't block the next Open.
                    conn.Open()
                    Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(Upd, conn)
                    cmd2.Parameters.AddWithValue("@Reiksme", Reiksme)
                    cmd2.Parameters.AddWithValue("@ID", lblAdrid.Text)
                    cmd2.ExecuteNonQuery()
                    conn.Close()
                End If
            Catch ex As Exception
                conn.Close()
                JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmDuNustatymai" & sender.name & "_KeyDown")
            End Try
        End If
    End Sub

    Private Sub Helpas(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F1 shows the help text and F10 closes the form.
        If e.KeyCode = Keys.F1 Then Pranesimas()

        If e.KeyCode = Keys.F10 Then
            Me.Close()
        End If
    End Sub

    Private Sub Pranesimas()
        MessageBox.Show("Pagrindiniai nustatymų pasirinkimai" & Environment.NewLine & Environment.NewLine & "Projektų atlyginimai - darbų įkainiai pagal: darbuotojus, datas, projektus" & Environment.NewLine &
                        "Kategorijų įkainiai  - įkainiai d.v. pagal darbuotojų kategorijas" & Environment.NewLine &
                        "Papildomi įkainiai   - papildomi sisteminiai įkainiai" & Environment.NewLine & "'Velroro' (c) 2021 ")
    End Sub


End Class
