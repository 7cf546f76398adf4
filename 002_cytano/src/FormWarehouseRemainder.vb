' Shows stock quantities for a grid of selectable locations, each cell being a DataGridView with a
' ComboBox and a hidden or visible button added to PanelMain as a triple. Loaded fetches the
' location list from prc_get_sandeliai, builds rows × columns triples through BtnPlus_Click and
' restores the last selections saved under the form's title. Choosing a ComboBox entry fills the
' grid above it from a stored procedure, and the timer or a date change repeats this for every
' ComboBox. The run flag keeps layout and text-box handlers idle while controls are being rebuilt,
' and the order of controls in PanelMain must stay dg, cmb, btn.
Imports JalbeRa
Imports MySql.Data.MySqlClient

Public Class FormWarehouseRemainder
    ''' <summary>
    ''' Guard flag: Me_Resize and the text-box handlers only act while it is True, so it is cleared
    ''' while a triple is half built.
    ''' </summary>
    Dim run As Boolean = False
    Dim columns As Integer = 4
    Dim rows As Integer = 4
    ''' <summary>
    ''' Number of triples currently in PanelMain; BtnPlus_Click and btnMinus_Click keep it equal to
    ''' Controls.Count / 3.
    ''' </summary>
    Dim datagrids As Integer = 0

    ''' <summary>
    ''' Location list loaded once in Loaded; each new ComboBox gets its own copy as a data source.
    ''' </summary>
    Dim dt As New DataTable()
    Dim ds As New DataSet()

    Dim conn As MySqlConnection
    ''' <summary>
    ''' "full" switches to the all-dates procedure, hides the date picker, shows the empty buttons
    ''' and changes the form title, which also changes the registry key.
    ''' </summary>
    Dim mode As String = ""
    Dim saved_warehouses As String = ""
    Public Sub New(ByVal m As String)
        ' This call is required by the designer.
        InitializeComponent()
        mode = m
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Loads the list, builds the grid, then restores selections; if the procedure returns no rows,
    ''' the form is left with no triples at all.
    ''' </summary>
    Private Sub Loaded() Handles Me.Load
        conn = cnMain.Connection
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Dim strSQL As String = "call prc_get_sandeliai(0);"


        Using cmd As MySqlCommand = New MySqlCommand(strSQL, conn)
            Using reader As MySqlDataReader = cmd.ExecuteReader()
                If Not reader.HasRows Then
                    reader.Close()
                    conn.Close()
                    Exit Sub
                End If
                Dim table As New DataTable()
                table.Load(reader)
                For Each row As Object In table.Rows
                    ' Column 1 is the display text, converted with Charc_swli before any ComboBox
                    ' binds to it.
                    row(1) = Core.CharsConversions.Charc_swli(CStr(row(1)))
                Next

                dt = table.Copy()
                reader.Close()
            End Using
        End Using


        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If
        ' run must be True here, because BtnPlus_Click only lays out the grid at its end when its
        ' own flag reset has passed.
        run = True
        While datagrids < rows * columns
            BtnPlus_Click(Me, New EventArgs())
        End While
        If mode = "full" Then
            Label1.Visible = False
            DateTimePicker1.Visible = False

            Me.Text = "Bunkerių likučių ataskaita"
        End If
        saved_warehouses = Core.VelroroRegistry.GetVelroroParameter($"{Me.Text}_selected_warehouses", "")
        If saved_warehouses <> "" Then
            ' The saved value is a ";"-joined list of SelectedIndex values in PanelMain order, for
            ' example "2;0;-1" for three ComboBoxes.
            Dim arr = saved_warehouses.Split(";")
            Dim ind As Integer = 0
            For Each obj As Control In PanelMain.Controls
                If obj.GetType() = GetType(ComboBox) Then
                    Dim cb As ComboBox = CType(obj, ComboBox)
                    Try
                        ' Once more ComboBoxes exist than saved entries, restoring stops and the
                        ' rest stay unselected.
                        If ind > arr.Count - 1 Then
                            Exit Sub
                        End If
                        If cb.SelectedIndex <> arr(ind) Then
                            ' Changing the index raises cb_SelectedIndexChanged, which loads that
                            ' grid straight away.
                            cb.SelectedIndex = arr(ind)
                        End If
                        ind = ind + 1
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If
    End Sub

    Private Sub BtnPlus_Click(sender As Object, e As EventArgs) Handles btnPlus.Click
        If datagrids < rows * columns Then
            run = False
            'Add new datagridview
            Dim cttrls As Integer = PanelMain.Controls.Count
            Dim dg As DataGridView = New DataGridView() With {
                .EditMode = DataGridViewEditMode.EditProgrammatically,
                .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = False,
                .AllowUserToOrderColumns = False,
                .AllowUserToResizeRows = False,
                .ColumnHeadersVisible = False,
                .RowHeadersVisible = False,
                .Parent = PanelMain
            }
            Dim cmb As ComboBox = New ComboBox() With {
                .DropDownStyle = ComboBoxStyle.DropDownList,
                .DataSource = dt.Copy(),
                .ValueMember = dt.Columns(0).ColumnName(),
                .DisplayMember = dt.Columns(1).ColumnName(),
                .SelectedIndex = -1,
                .Parent = PanelMain,
                .Tag = cttrls
            }

            Dim btn As Button = New Button() With {
                .Text = "Tuštinti",
                .Parent = PanelMain,
                .Tag = cttrls + 1,
                .Visible = False
            }
            If mode = "full" Then
                btn.Visible = True
            End If


            dg.Columns.Add("1", "1")
            dg.Columns.Add("2", "2")

            ' Handlers are attached after the initializer, so setting DataSource and SelectedIndex
            ' = -1 above triggers no query.
            AddHandler cmb.SelectedIndexChanged, AddressOf cb_SelectedIndexChanged
            AddHandler btn.Click, AddressOf EmptyWarehouse
            datagrids += 1
            run = True
            Me_Resize()
        End If
    End Sub

    Private Sub EmptyWarehouse(sender As Object, e As EventArgs)
        Try
            Dim btn As Button = sender
            ' Reads the button's Tag to find its ComboBox and sends its SelectedValue together
            ' with command-line argument 6 to prc_nurasyti_sandeli; any error is reported through
            ' ExceptionMessage.
            Dim cmb As ComboBox = PanelMain.Controls(btn.Tag)


            Dim strSQL As String = "call prc_nurasyti_sandeli(@sandelis,@vartotojas);"
            Dim user As String = Environment.GetCommandLineArgs(6)
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            Using cmd As MySqlCommand = New MySqlCommand(strSQL, conn)
                cmd.Parameters.AddWithValue("@sandelis", cmb.SelectedValue)
                cmd.Parameters.AddWithValue("@vartotojas", user)
                cmd.ExecuteNonQuery()
            End Using

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "EmptyWarehouse")
        End Try
    End Sub

    Private Sub cb_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim cmb As ComboBox = sender
        Dim ind As Integer = 0
        ' The Tag holds the index of the DataGridView placed just before this ComboBox.
        Int32.TryParse(cmb.Tag, ind)
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Dim dg As DataGridView = PanelMain.Controls(ind)
        dg.Rows.Clear()
        Dim strSQL As String = "call prc_get_sandelio_kiekis(@sandelis,@data);"
        If mode = "full" Then
            strSQL = "call prc_get_sandelio_kiekis_visas(@sandelis);"
        End If

        Using cmd As MySqlCommand = New MySqlCommand(strSQL, conn)
            cmd.Parameters.AddWithValue("@sandelis", cmb.SelectedValue)
            cmd.Parameters.AddWithValue("@data", DateTimePicker1.Value.ToString("yyyy-MM-dd"))
            Using reader As MySqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    dg.Rows.Add()
                    dg.Item(0, dg.RowCount - 1).Value = Core.Variables.Isnull(reader("preke"))
                    ' Rounds to two places and drops trailing zeros, so 3.456 shows as "3.46" and
                    ' 2.0 as "2".
                    dg.Item(1, dg.RowCount - 1).Value = String.Format("{0:0.##}", Math.Round(reader("kiekis"), 2))
                End While
                reader.Close()
            End Using
        End Using

        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        PanelSettings.Visible = True
    End Sub

    Private Sub Me_Resize() Handles Me.SizeChanged
        If Not run Then Exit Sub
        ' Lays out triples column-major: rr counts down a column first, and after rows cells cc
        ' moves to the next column.
        If PanelMain.Controls.Count <= 1 Then Exit Sub
        Dim margin As Integer = 5
        ' The space left after margins is split evenly. With a width of 425 and 4 columns: 425 −
        ' 5×5 = 400, giving new_wdth = 100; "/" yields a Double rounded into the Integer.
        Dim wdth As Integer = PanelMain.Width - (columns + 1) * margin
        Dim hght As Integer = PanelMain.Height - (rows + 1) * margin
        Dim new_wdth As Integer = wdth / columns
        Dim new_hght As Integer = hght / rows
        Dim cc As Integer = 0
        Dim rr As Integer = 0
        For i = 0 To PanelMain.Controls.Count - 1 Step 3
            'Main datagrid
            Dim dg As DataGridView = PanelMain.Controls(i)
            'Select warehouse
            Dim cmb As ComboBox = PanelMain.Controls(i + 1)
            'Empty
            Dim btn As Button = PanelMain.Controls(i + 2)
            ' The grid sits 23 px plus one margin below its ComboBox, which takes the top of the
            ' cell.
            dg.Location = New Point(margin * (cc + 1) + cc * new_wdth, margin * (rr + 1) + rr * new_hght + 23 + margin)
            dg.Width = new_wdth
            dg.Height = new_hght - 23 - margin

            cmb.Location = New Point(margin * (cc + 1) + cc * new_wdth, margin * (rr + 1) + rr * new_hght)
            ' The ComboBox takes 75% of the cell width and the button the remaining 25% to its
            ' right, one pixel higher.
            cmb.Width = 0.75 * new_wdth
            cmb.Height = 23

            btn.Location = New Point(margin * (cc + 1) + cc * new_wdth + 0.75 * new_wdth, margin * (rr + 1) + rr * new_hght - 1)
            btn.Width = 0.25 * new_wdth
            btn.Height = 23
            If rr = rows - 1 Then
                rr = 0
                cc = cc + 1
            Else
                rr = rr + 1
            End If
        Next
    End Sub

    Private Sub BtnHideSettings_Click(sender As Object, e As EventArgs) Handles btnHideSettings.Click
        PanelSettings.Visible = False
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If run Then
            Dim new_cols As Integer = columns
            If Not Int32.TryParse(TextBox1.Text, new_cols) Then Exit Sub
            ' When the parsed value is unchanged, the text is rewritten in normal form (e.g. "04"
            ' becomes "4") with run off, so this handler does not run again.
            If new_cols = columns Then
                run = False
                TextBox1.Text = new_cols
                run = True
            Else
                columns = new_cols
                ' Removes or adds whole triples until datagrids matches the new product, then lays
                ' out again.
                While datagrids > rows * columns
                    btnMinus_Click(sender, e)
                End While
                While datagrids < rows * columns
                    BtnPlus_Click(sender, e)
                End While
                Me_Resize()
            End If
        End If

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        If run Then
            Dim new_rows As Integer = rows
            If Not Int32.TryParse(TextBox2.Text, new_rows) Then Exit Sub
            If new_rows = rows Then
                run = False
                TextBox2.Text = new_rows
                run = True
            Else
                rows = new_rows
                While datagrids > rows * columns
                    btnMinus_Click(sender, e)
                End While
                While datagrids < rows * columns
                    BtnPlus_Click(sender, e)
                End While
                Me_Resize()
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnPlusRows.Click
        ' btnPlusRows changes the columns value; the change takes effect through
        ' TextBox1_TextChanged.
        TextBox1.Text = columns + 1
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnMinusRows.Click
        If columns > 1 Then
            TextBox1.Text = columns - 1
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btnPlusColumns.Click
        TextBox2.Text = rows + 1
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles btnMinusColumns.Click
        If rows > 1 Then
            ' Values stay at least 1, so rows * columns never reaches zero through these buttons.
            TextBox2.Text = rows - 1
        End If
    End Sub

    Private Sub btnMinus_Click(sender As Object, e As EventArgs) Handles btnMinus.Click
        ' Index of the last triple's first control; each Dispose removes a control from the
        ' collection, so the same index reaches the next one in turn.
        Dim cctrls As Integer = PanelMain.Controls.Count - 3
        If cctrls >= 0 Then
            datagrids -= 1
            For i = 0 To 2
                PanelMain.Controls(cctrls).Dispose()
            Next
        End If
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        Refresh_data()
    End Sub

    ''' <summary>
    ''' Reruns the query for every ComboBox, refreshing all grids with the current date or mode.
    ''' </summary>
    Private Sub Refresh_data()
        For Each ctrl As Control In PanelMain.Controls
            If ctrl.GetType() = GetType(ComboBox) Then
                cb_SelectedIndexChanged(ctrl, New EventArgs())

            End If
        Next
        ' ToShortTimeString has no seconds, so they are added after a colon.
        Label5.Text = $"Paskutinį kartą naujinta: {Date.Now.ToShortTimeString()}:{Date.Now.Second()}"

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Refresh_data()
    End Sub

    Private Sub Me_closed(sender As Object, e As EventArgs) Handles Me.Closed
        Dim aivareg = "" 'Form informacija
        For Each obj As Control In PanelMain.Controls
            If obj.GetType() = GetType(ComboBox) Then
                Dim cb As ComboBox = CType(obj, ComboBox)
                aivareg = aivareg & $"{cb.SelectedIndex};"

            End If
        Next
        ' Drops the trailing ";"; with no ComboBoxes nothing is saved and the earlier value stays.
        If aivareg.Length > 0 Then
            aivareg = aivareg.Substring(0, aivareg.Length - 1)
        Else
            Exit Sub
        End If
        Core.VelroroRegistry.SetVelroroParameter($"{Me.Text}_selected_warehouses", aivareg)
    End Sub
End Class
