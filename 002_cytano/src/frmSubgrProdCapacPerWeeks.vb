' Shows the production capacity of each subgroup of a chosen group over a chosen range of
' year-weeks in a grid, and writes edited grid values back through a stored procedure after a
' password check. On Shown, the three combos are filled while their Tag is temporarily "n", so the
' shared TextChanged handler does not reload the grid for each selection; the grid is then loaded
' once. Every reload goes through FillDataGridView, which first registers the group's column
' headers and then binds the capacity query. Saving depends on subgroups_string, which is rebuilt
' whenever the group combo's text changes, and on PasswordValid, which stays true once accepted.
Imports System.ComponentModel
Imports JalbeRa.MySQL
Imports MySql.Data.MySqlClient

Public Class frmSubgrProdCapacPerWeeks

    ''' <summary>
    ''' Backing flag for PasswordValid. It is reset to False on Load and set only by
    ''' btnConfirm_Click, so after one accepted password later saves on the same form skip the
    ''' dialog.
    ''' </summary>
    Private bPasswordValid As Boolean

    Private Property PasswordValid As Boolean
        Get
            Return bPasswordValid
        End Get
        Set(value As Boolean)
            bPasswordValid = value
        End Set
    End Property
    ''' <summary>
    ''' Value of the selected group item. It is read by SetSubgroupsString and the save loop; with
    ''' no selection SelectedIndex is -1 and Items(-1) throws.
    ''' </summary>
    Private ReadOnly Property curr_pg_id As Integer
        Get
            Return DirectCast(cmbGroup.Items(cmbGroup.SelectedIndex), JalbeRa.Core.ValueText).Value
        End Get
    End Property
    Dim subgroups_string As String


    Private Sub frmSubgrProdCapacPerWeeks_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Each new load of the form requires the password again before the first save.
            PasswordValid = False
            Call SetUI()
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.Load")
        End Try
    End Sub

    Private Sub frmSubgrProdCapacPerWeeks_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Lets the form paint before the database queries below block the UI thread.
            Application.DoEvents()

            ' The designer Tags are kept so that the "n" below is only temporary and the original
            ' Tags again decide whether later user changes reload the grid.
            Dim strTagForCmbFromSubgroups As String = cmbGroup.Tag
            Dim strTagForCmbFromWeek As String = cmbFromWeek.Tag
            Dim strTagForCmbToWeek As String = cmbToWeek.Tag

            ' With Tag "n" the TextChanged handler skips the grid reload while items are selected
            ' during filling. Its group-name branch does not check Tag, so SetSubgroupsString
            ' still runs when the group selection is set.
            cmbGroup.Tag = "n"
            cmbFromWeek.Tag = "n"
            cmbToWeek.Tag = "n"

            Call FillcmbGroup()
            Call FillcmbFromWeek()
            Call FillcmbToWeek()

            cmbGroup.Tag = strTagForCmbFromSubgroups
            cmbFromWeek.Tag = strTagForCmbFromWeek
            cmbToWeek.Tag = strTagForCmbToWeek

            ' One grid load after all three combos have their default selections.
            Call FillDataGridView()
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.Shown")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            ' Each caption comes from the resource manager, with the Lithuanian text as the
            ' fallback.
            Me.Text = ResMan.GetResourceString("tsmiSubgroupsProductionCapacityDuringWeeks", "Gamybiniai pajėgumai")
            laGroup.Text = ResMan.GetResourceString("laGroup", "Grupė")
            laFromWeek.Text = ResMan.GetResourceString("laFromWeek", "Savaitės nuo")
            laToWeek.Text = ResMan.GetResourceString("laToWeek", "iki")
            btnConfirm.Text = ResMan.GetResourceString("btnConfirm", "Patvirtinti")

            With ucdgvList

                .DataGridViewHint = ""
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.SetUI")
        End Try
    End Sub

    Private Sub FillcmbGroup()

        ' Each query method opens its own connection and closes it in Finally, even on an early
        ' Exit Sub.
        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            ' If the procedure does not exist, the combo is left as it was, because Clear comes
            ' after this check, and no message is shown.
            If DB.ExistStoredProcedure("prc_job_groups", conn.Connection) = False Then
                Exit Sub
            End If

            Dim strSelect As String = "call prc_job_groups()"

            cmbGroup.Items.Clear()
            Using cmd As New MySqlCommand(strSelect, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                'Reading from mysql
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    'Im getting values from the table
                    While dr.Read = True
                        ' Each item pairs pg_id as its value with pavad passed through Charc_swli
                        ' as its text. NULL columns become "".
                        cmbGroup.Items.Add(New JalbeRa.Core.ValueText(If(IsDBNull(dr("pg_id")), "", dr("pg_id")), JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(dr("pavad")), "", dr("pavad")))))
                    End While

                    If cmbGroup.Items.Count > 0 Then
                        ' Selecting the first group raises TextChanged, which is what first builds
                        ' subgroups_string.
                        cmbGroup.SelectedIndex = 0
                    End If

                    'Closing the reader
                    dr.Close()
                End Using
            End Using

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.FillcmbGroup")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    Private Sub FillcmbFromWeek()
        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            If DB.ExistStoredProcedure("prc_get_year_weeks_combo", conn.Connection) = False Then
                Exit Sub
            End If
            Dim str_min_week_id As String = ""
            ' The from-week combo calls the procedure with 1 and the to-week combo calls it with
            ' 0. The procedure decides what the rows and w_i are for each.
            Dim strSelect As String = "call prc_get_year_weeks_combo(1)"

            cmbFromWeek.Items.Clear()
            Using cmd As New MySqlCommand(strSelect, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                'Reading from mysql
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    'Im getting values from the table
                    While dr.Read = True
                        cmbFromWeek.Items.Add(New JalbeRa.Core.ValueText(If(IsDBNull(dr("week_id")), "", dr("week_id")), JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(dr("yweek")), "", dr("yweek")))))
                        ' Keeps the first non-null, non-blank w_i seen. Later rows never replace
                        ' it, so it becomes the default selection.
                        If Trim(str_min_week_id) = "" Then
                            str_min_week_id = If(IsDBNull(dr("w_i")), "", dr("w_i"))
                        End If
                    End While

                    If cmbFromWeek.Items.Count > 0 Then

                        ' The default is the item whose week_id value matches that w_i. If none
                        ' matches, the selection is left as SelectItemByValue leaves it.
                        JalbeRa.Controls.ComboBox.SelectItemByValue(cmbFromWeek, str_min_week_id)
                    End If

                    'Closing the reader
                    dr.Close()
                End Using
            End Using

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.FillcmbFromWeek")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    Private Sub FillcmbToWeek()
        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            If DB.ExistStoredProcedure("prc_get_year_weeks_combo", conn.Connection) = False Then
                Exit Sub
            End If
            Dim str_min_week_id As String = ""
            Dim strSelect As String = "call prc_get_year_weeks_combo(0)"

            cmbToWeek.Items.Clear()
            Using cmd As New MySqlCommand(strSelect, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                'Reading from mysql
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    'Im getting values from the table
                    While dr.Read = True
                        cmbToWeek.Items.Add(New JalbeRa.Core.ValueText(If(IsDBNull(dr("week_id")), "", dr("week_id")), JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(dr("yweek")), "", dr("yweek")))))
                        If Trim(str_min_week_id) = "" Then
                            str_min_week_id = If(IsDBNull(dr("w_i")), "", dr("w_i"))
                        End If
                    End While

                    If cmbToWeek.Items.Count > 0 Then
                        JalbeRa.Controls.ComboBox.SelectItemByValue(cmbToWeek, str_min_week_id)
                    End If

                    'Closing the reader
                    dr.Close()
                End Using
            End Using

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.FillcmbToWeek")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds two lists from the group's subgroups. It returns the dot-separated pr_id list and
    ''' stores the pipe-delimited header list in the registry for the grid. For example, rows
    ''' (5,"A") and (7,"B") return "5.7" and store "|A|B|". With no rows it returns "" and stores
    ''' "".
    ''' </summary>
    Private Function GetDynamicColumnsList() As String

        Dim strColumnsList As String = ""
        Dim strColumnsHeadersList As String

        strColumnsHeadersList = ""

        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            If DB.ExistStoredProcedure("prc_get_catalog_group_subgroups", conn.Connection) = False Then
                Return strColumnsList
            End If
            If cmbGroup.Items.Count <= 0 Then
                Return strColumnsList
            End If

            ' The trimmed group id is concatenated straight into the CALL text, not passed as a
            ' parameter.
            Dim strSelect As String = "call prc_get_catalog_group_subgroups(" & Trim(DirectCast(cmbGroup.Items(cmbGroup.SelectedIndex), JalbeRa.Core.ValueText).Value.ToString) & ")"

            Using cmd As New MySqlCommand(strSelect, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                'Reading from mysql
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    'Im getting values from the table
                    While dr.Read = True
                        strColumnsList &= If(Trim(strColumnsList) <> "", ".", "") & If(IsDBNull(dr("pr_id")), "", dr("pr_id")).ToString
                        strColumnsHeadersList = strColumnsHeadersList + "|" + If(IsDBNull(dr("pavad")), "", dr("pavad"))
                    End While
                    'Closing the reader
                    dr.Close()
                End Using
            End Using

            ' The headers are stored under "<form name>.DynamicVisibleColumns" and the grid is
            ' pointed at that key. This must happen before ucdgvList.Initialize so the grid sees
            ' the current group's columns.
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & ".DynamicVisibleColumns", strColumnsHeadersList & If(Trim(strColumnsHeadersList) <> "", "|", ""))
            ucdgvList.DynamicVisibleColumnsRegKey = Me.Name & ".DynamicVisibleColumns"

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.GetDynamicColumnsList")
        Finally
            'Closing the connection
            conn.Connection.Close()
        End Try

        Return strColumnsList
    End Function

    Private Sub FillSubgroupsCapabilityList()

        Dim conn As New Connection(True, "", "", "", "", "")
        Try

            If DB.ExistStoredProcedure("prc_production_capacity", conn.Connection) = False Then
                Exit Sub
            End If

            If cmbGroup.Items.Count <= 0 Then
                Exit Sub
            End If

            ' The group and both week bounds are passed as parameters, all as strings.
            Dim strSelect As String = "call prc_production_capacity(@p_pg_id, @from_year_week, @to_year_week)"

            ' The Using disposes the shared connection at the end of the block, and Finally closes
            ' it again.
            Using conn.Connection
                'Creating command object
                Using cmd As New MySqlCommand
                    With cmd
                        .Connection = conn.Connection
                        .CommandText = strSelect
                        .CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                        .Parameters.AddWithValue("@p_pg_id", Trim(DirectCast(cmbGroup.Items(cmbGroup.SelectedIndex), JalbeRa.Core.ValueText).Value.ToString))
                        ' The year-week value is taken from the display text: characters 1–4, two
                        ' spaces, then characters 7–8. A text starting "2024" with "05" at
                        ' positions 7–8 gives "2024  05". A shorter text yields a shorter or empty
                        ' piece.
                        .Parameters.AddWithValue("@from_year_week", Mid(cmbFromWeek.Text, 1, 4) & "  " & Mid(cmbFromWeek.Text, 7, 2))
                        .Parameters.AddWithValue("@to_year_week", Mid(cmbToWeek.Text, 1, 4) & "  " & Mid(cmbToWeek.Text, 7, 2))
                    End With
                    Dim s1 As String = DB.CommandAsStringApho(cmd)

                    'Refreshing the datagridview with the new data
                    With ucdgvList
                        ' The grid control receives the open connection and the prepared command,
                        ' together with the form title and the panel for the grid.
                        .Initialize(conn, cmd, "prc_production_capacity", "0", 9, ResMan.Culture, strResourcesPath, Me.Text, SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)

                        ' The printed subtitle is the company name, code and address read from the
                        ' registry, a blank line, then the group name.
                        .ReportSubtitle = ConnInfo.GetMainCompNameFromWinReg() & "; " & ConnInfo.GetMainCompCodeFromWinReg() & "; " & ConnInfo.GetMainCompAddrFromWinReg() & vbCrLf & vbCrLf & cmbGroup.Text
                        .ReportSubtitle1 = cmbGroup.Text

                    End With
                End Using
            End Using

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.FillSubgroupsCapabilityList")
        Finally
            'Closing the connection
            conn.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Order matters: GetDynamicColumnsList sets the grid's column key before
    ''' FillSubgroupsCapabilityList initializes the grid. The wait cursor is reset in Finally on
    ''' every path.
    ''' </summary>
    Private Sub FillDataGridView()

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Call GetDynamicColumnsList()

            Call FillSubgroupsCapabilityList()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.FillDataGridView")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds subgroups_string for the selected group as a comma-separated pr_id list, for
    ''' example "5,7". If the procedure is missing, the previous value is kept because the reset
    ''' comes after the check.
    ''' </summary>
    Private Sub SetSubgroupsString()

        Dim conn As New Connection(True, "", "", "", "", "")
        Try
            If DB.ExistStoredProcedure("prc_job_subgroups", conn.Connection) = False Then
                Exit Sub
            End If

            subgroups_string = ""
            ' The group id is placed in quotes inside the CALL text.
            Dim strSelect As String = "call prc_job_subgroups('" & curr_pg_id.ToString & "')"

            'Creating a command in the MySQL database
            Using cmd As New MySqlCommand(strSelect, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                'Reading from mysql
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    'Im getting values from the table
                    While dr.Read = True
                        subgroups_string &= If(Trim(subgroups_string) <> "", ",", "") & If(IsDBNull(dr("pr_id")), "", dr("pr_id")).ToString
                    End While
                    'Closing the reader
                    dr.Close()
                End Using
            End Using


        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks.SetSubgroupsString")
        Finally
            'Closing the connection
            conn.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Shared by all three combos. Only a combo whose Tag is not "n" (compared case-insensitively)
    ''' reloads the grid, and only the group combo refreshes subgroups_string. The reload runs
    ''' before the subgroup refresh.
    ''' </summary>
    Private Sub cmbGroup_TextChanged(sender As Object, e As EventArgs) Handles cmbGroup.TextChanged, cmbFromWeek.TextChanged, cmbToWeek.TextChanged
        Try
            If TypeOf sender Is ComboBox AndAlso LCase(Trim(CType(sender, ComboBox).Tag)) <> "n" Then
                Call FillDataGridView()
            End If

            If TypeOf sender Is ComboBox AndAlso LCase(Trim(CType(sender, ComboBox).Name)) = "cmbgroup" Then
                Call SetSubgroupsString()
            End If

        Catch ex As Exception
            ' sender.name is resolved late-bound, so the handler name in the message follows the
            ' control that raised the event.
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks." + sender.name + "_TextChanged")
        End Try
    End Sub
    Private Sub cmbGroup_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbGroup.KeyUp, cmbFromWeek.KeyUp, cmbToWeek.KeyUp
        Try
            ' Arrow keys reload the grid regardless of Tag. This is in addition to any TextChanged
            ' the same key press raises.
            If TypeOf sender Is ComboBox AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right) Then
                Call FillDataGridView()

                If TypeOf sender Is ComboBox AndAlso LCase(Trim(CType(sender, ComboBox).Name)) = "cmbgroup" Then
                    Call SetSubgroupsString()
                End If
            End If

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks." + sender.name + "_KeyUp")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for password number 8 once per form instance. It then sends each grid row to
    ''' prc_change_notional_units and reloads the grid.
    ''' </summary>
    Private Sub btnConfirm_Click(sender As Object, e As EventArgs) Handles btnConfirm.Click
        Dim Conn As New Connection(True, "", "", "", "", "")
        Dim frmTextBox As frmCheckPassword
        Try
            If PasswordValid = False Then
                frmTextBox = cytano.frmCheckPassword
                frmTextBox.PasswordNumber = 8
                ' If the dialog is cancelled, PasswordValid stays False and the check below skips
                ' saving without a message.
                If frmTextBox.ShowDialog() = DialogResult.OK Then
                    PasswordValid = frmTextBox.PasswordValid
                    If PasswordValid = False Then
                        MessageBox.Show(ResMan.GetResourceString("WrongPassword", "Neteisingas slaptažodis."), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If
                frmTextBox = Nothing
            End If

            If PasswordValid = True Then

                With ucdgvList.DataGridView
                    ' The grid is hidden while rows are sent and shown again after the reload, or
                    ' in Catch on failure.
                    .Visible = False

                    Dim strSelect As String

                    For Each row As DataGridViewRow In .Rows
                        ' The last row of the grid is never sent.
                        If row.Index = .Rows.Count - 1 Then Exit For
                        Dim cell_array As String = ""
                        For Each col As DataGridViewColumn In .Columns
                            ' Only editable, visible columns are sent, in column-collection order
                            ' and comma-joined. Cells 10, 0 and 5 give "10,0,5". An empty cell
                            ' whose Value is Nothing makes ToString throw, which ends the whole
                            ' loop.
                            If col.ReadOnly = False AndAlso col.Visible = True Then
                                cell_array &= If(Trim(cell_array) <> "", ",", "") & .Rows(row.Index).Cells(col.Index).Value.ToString
                            End If
                        Next
                        ' Each row is its own call with no enclosing transaction, so rows sent
                        ' before an exception stay written.
                        strSelect = "call prc_change_notional_units(@week_id, @pg_id, @subgroups, @cell_array)"
                        Using consumer_franchise_commit As New MySqlCommand(strSelect, Conn.Connection)
                            consumer_franchise_commit.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                            ' The week comes from the row's week_id cell. The group and subgroups
                            ' come from the form state, not from the row.
                            consumer_franchise_commit.Parameters.AddWithValue("@week_id", .Rows(row.Index).Cells("week_id").Value.ToString)
                            consumer_franchise_commit.Parameters.AddWithValue("@pg_id", curr_pg_id)
                            consumer_franchise_commit.Parameters.AddWithValue("@subgroups", subgroups_string)
                            consumer_franchise_commit.Parameters.AddWithValue("@cell_array", cell_array)
                            consumer_franchise_commit.ExecuteNonQuery()
                        End Using
                    Next row

                    ' Reloading after the loop replaces the edited values with what the database
                    ' now returns.
                    Call FillDataGridView()
                    .Visible = True
                End With


            End If
        Catch ex As Exception
            ucdgvList.DataGridView.Visible = True
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmSubgrProdCapacPerWeeks." + sender.name + "_Click")
        Finally
            Conn.Connection.Close()
        End Try
    End Sub
End Class
