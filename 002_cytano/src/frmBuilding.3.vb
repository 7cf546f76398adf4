' Shows the current project's estimate tree in DataGridView1 and lets the user fold and unfold its
' branches. RefreshGrid turns the nested samata → skyrius → darbas → medziagos collections of cP
' into one flat list of rows. It writes each object's row number into its index field and fills in
' the totals. Expand and Contract start from such a row and scan forward, reading the hidden tipas
' column to find where the branch ends, and the "+"/"-" cell holds the fold state. Cell clicks,
' Button2 and Button3 call them, and they depend on the indexes from the last RefreshGrid. Other
' handlers filter the project list, reset filters and convert nullable cell values.
Imports JalbeRaExcel
Imports JalbeRa.frmLoadOp
Imports JalbeRa.frmRestriction
Imports JalbeRa.frmReportLangName
Imports JalbeRa.frmReportsTarp
Imports GarveDex.frmBuildingPassportReport
Imports RenraRel


Partial Public Class frmBuilding
    Inherits ValsaTix.frmAny

#Region "Kintamieji"
    ''' <summary>
    ''' Project whose estimates fill the grid. RefreshGrid reads it without a null check, so it must
    ''' be set before that call. Button2 and Button3 check it for Nothing first.
    ''' </summary>
    Private cP As Projektas ' current projektas
#End Region

    ''' <summary>
    ''' WithEvents is needed so that Handles clauses can bind to these controls, as
    ''' TextBox1.TextChanged does below.
    ''' </summary>
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents TextBox1 As TextBox


    ''' <summary>
    ''' Rebuilds all columns and rows from cP, then expands the tree and calls AdjustDatagridValues.
    ''' Any index field recorded by an earlier build stops being valid once this runs.
    ''' </summary>
    Private Sub RefreshGrid()

        ' Columns are cleared as well as rows because the whole column set is added again below.
        DataGridView1.Columns.Clear()
        DataGridView1.Rows.Clear()

        ' With no estimates the grid stays empty and has no columns. The form is re-enabled and
        ' trigger is raised, and nothing after this branch runs.
        If cP.Samatos.Count = 0 Then
            Enabled = True
            trigger = True
        Else

            'kol kas juodraščiui tik pagrindines semos užpildom
            DataGridView1.Columns.Add("tipas", "tipas")
            DataGridView1.Columns.Add("tid", "tid")
            ' The "+" column holds the fold symbol: "-" means expanded and "+" means folded.
            ' Expand, Contract and RowPostPaint all decide the row kind by reading the hidden
            ' tipas column.
            DataGridView1.Columns.Add("+", "")
            DataGridView1.Columns.Add("pav", "pavadinimas")
            DataGridView1.Columns.Add("vnt", "Mato vnt.")
            DataGridView1.Columns.Add("vnt_kaina", "Vieneto kaina")
            DataGridView1.Columns.Add("kaina", "Visa kaina")
            DataGridView1.Columns.Add("savikaina", "Savikaina")
            DataGridView1.Columns.Add("darbas", "Darbas")
            DataGridView1.Columns.Add("mechanizmai", "Mechanizmai")
            DataGridView1.Columns.Add("medziagos", "Medžiagos")
            DataGridView1.Columns.Add("kiekis", "Visas kiekis")
            DataGridView1.Columns.Add("planas", "Planuota")
            DataGridView1.Columns.Add("faktas", "Faktuota")
            DataGridView1.Columns.Add("atlikta", "Atlikta")
            DataGridView1.Columns.Add("men_kaina", "Mėnesio kaina")

            ' Sorting is turned off because the index fields and the forward scans in Expand and
            ' Contract depend on rows staying in tree order.
            For Each col As DataGridViewColumn In DataGridView1.Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' At each level the index field gets Rows.Count just before the row is added, which
            ' equals the new row's index. For example, with 4 rows already present the new row is
            ' row 4.
            For Each samata As Samata In cP.Samatos

                ' samatos eilutė-----------------------------------------------------

                samata.index = DataGridView1.Rows.Count

                DataGridView1.Rows.Add()
                ' Estimate and section rows are read-only as whole rows, since they only show
                ' names and totals.
                DataGridView1.Rows.Item(DataGridView1.RowCount - 1).ReadOnly = True

                ' New branches start out marked as expanded.
                DataGridView1("+", DataGridView1.Rows.Count - 1).Value = "-"
                DataGridView1("tipas", DataGridView1.Rows.Count - 1).Value = "samata"
                DataGridView1("pav", DataGridView1.Rows.Count - 1).Value = samata.pavadinimas

                For Each skyrius As Skyrius In samata.skyriai

                    skyrius.index = DataGridView1.Rows.Count

                    DataGridView1.Rows.Add()
                    DataGridView1.Rows.Item(DataGridView1.RowCount - 1).ReadOnly = True

                    DataGridView1("+", DataGridView1.Rows.Count - 1).Value = "-"
                    DataGridView1("tipas", DataGridView1.Rows.Count - 1).Value = "skyrius"
                    DataGridView1("pav", DataGridView1.Rows.Count - 1).Value = skyrius.pavadinimas

                    For Each darbas As Darbas In skyrius.darbai

                        darbas.index = DataGridView1.Rows.Count

                        DataGridView1.Rows.Add()
                        ' Cell by cell: under Mono a cell of a read-only row stays read-only.
                        For Each c As DataGridViewCell In DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells : c.ReadOnly = True : Next

                        ' Work rows start with "+" because their material rows can be unfolded
                        ' under them.
                        DataGridView1("+", DataGridView1.Rows.Count - 1).Value = "+"
                        DataGridView1("tipas", DataGridView1.Rows.Count - 1).Value = "darbas"
                        DataGridView1("tid", DataGridView1.Rows.Count - 1).Value = darbas.tid
                        DataGridView1("pav", DataGridView1.Rows.Count - 1).Value = darbas.pavadinimas
                        DataGridView1("vnt", DataGridView1.Rows.Count - 1).Value = darbas.vnt
                        ' Quantities are rounded to 4 decimals and money to 2, with ties going
                        ' away from zero. For example, 0.125 becomes 0.13, not the 0.12 that
                        ' banker's rounding gives.
                        DataGridView1("kiekis", DataGridView1.Rows.Count - 1).Value = Math.Round(darbas.kiekis, 4, MidpointRounding.AwayFromZero)
                        DataGridView1("planas", DataGridView1.Rows.Count - 1).Value = Math.Round(darbas.planas, 4, MidpointRounding.AwayFromZero)
                        DataGridView1("faktas", DataGridView1.Rows.Count - 1).Value = Math.Round(darbas.faktas, 4, MidpointRounding.AwayFromZero)
                        DataGridView1("atlikta", DataGridView1.Rows.Count - 1).Value = darbas.atlikta
                        ' Every other cell in the grid is read-only, so atlikta on a work row is
                        ' the only editable value.
                        DataGridView1("atlikta", DataGridView1.Rows.Count - 1).ReadOnly = False
                        DataGridView1("vnt_kaina", DataGridView1.Rows.Count - 1).Value = Math.Round(darbas.vnt_kaina, 2, MidpointRounding.AwayFromZero)
                        DataGridView1("kaina", DataGridView1.Rows.Count - 1).Value = Math.Round(darbas.kaina, 2, MidpointRounding.AwayFromZero)
                        DataGridView1("men_kaina", DataGridView1.Rows.Count - 1).Value = Math.Round(darbas.MenKainaBePrisk, 2, MidpointRounding.AwayFromZero)
                        ' Cost column is the unit cost times the quantity. For example, 12.5 × 3 =
                        ' 37.5, shown as 37.50.
                        DataGridView1("savikaina", DataGridView1.Rows.Count - 1).Value = Math.Round(darbas.saviKaina * darbas.kiekis, 2, MidpointRounding.AwayFromZero)

                        ' When CheckBox3 is ticked, work rows whose invoiced quantity rounds to
                        ' zero are hidden. For example, 0.00004 rounds to 0 and its row is hidden.
                        If CheckBox3.Checked = True AndAlso Math.Round(darbas.faktas, 4, MidpointRounding.AwayFromZero) = 0 Then DataGridView1.Rows(DataGridView1.Rows.Count - 1).Visible = False

                        For Each satmexp As Medziagos In darbas.medziagos

                            satmexp.index = DataGridView1.Rows.Count

                            ' Material rows get no "+" value, so clicks on their toggle cell are
                            ' ignored in dgv1_CellClick.
                            DataGridView1.Rows.Add()

                            ' The material's price goes both into kaina and into the one split
                            ' column that matches its kind, and the other two split columns get 0.
                            ' A kind outside these three cases leaves all four price cells empty.
                            Select Case satmexp.tipas

                                Case MedziagosTipas.Darbas
                                    DataGridView1("kaina", DataGridView1.Rows.Count - 1).Value = Math.Round(satmexp.kaina, 2, MidpointRounding.AwayFromZero)
                                    DataGridView1("darbas", DataGridView1.Rows.Count - 1).Value = Math.Round(satmexp.kaina, 2, MidpointRounding.AwayFromZero)
                                    DataGridView1("mechanizmai", DataGridView1.Rows.Count - 1).Value = 0
                                    DataGridView1("medziagos", DataGridView1.Rows.Count - 1).Value = 0

                                Case MedziagosTipas.Mechanizmas
                                    DataGridView1("kaina", DataGridView1.Rows.Count - 1).Value = Math.Round(satmexp.kaina, 2, MidpointRounding.AwayFromZero)
                                    DataGridView1("darbas", DataGridView1.Rows.Count - 1).Value = 0
                                    DataGridView1("mechanizmai", DataGridView1.Rows.Count - 1).Value = Math.Round(satmexp.kaina, 2, MidpointRounding.AwayFromZero)
                                    DataGridView1("medziagos", DataGridView1.Rows.Count - 1).Value = 0

                                Case MedziagosTipas.Medziaga
                                    DataGridView1("kaina", DataGridView1.Rows.Count - 1).Value = Math.Round(satmexp.kaina, 2, MidpointRounding.AwayFromZero)
                                    DataGridView1("darbas", DataGridView1.Rows.Count - 1).Value = 0
                                    DataGridView1("mechanizmai", DataGridView1.Rows.Count - 1).Value = 0
                                    DataGridView1("medziagos", DataGridView1.Rows.Count - 1).Value = Math.Round(satmexp.kaina, 2, MidpointRounding.AwayFromZero)

                            End Select

                            ' The row is locked only after its price cells are written.
                            DataGridView1.Rows.Item(DataGridView1.RowCount - 1).ReadOnly = True

                            DataGridView1("tipas", DataGridView1.Rows.Count - 1).Value = "medziaga"
                            DataGridView1("tid", DataGridView1.Rows.Count - 1).Value = satmexp.tid
                            DataGridView1("pav", DataGridView1.Rows.Count - 1).Value = satmexp.pavadinimas
                            DataGridView1("vnt", DataGridView1.Rows.Count - 1).Value = satmexp.vnt
                            ' A material's quantity is shown unrounded, unlike the quantities on
                            ' work rows.
                            DataGridView1("kiekis", DataGridView1.Rows.Count - 1).Value = satmexp.kiekis
                            DataGridView1("savikaina", DataGridView1.Rows.Count - 1).Value = Math.Round(satmexp.saviKaina * satmexp.kiekis, 2, MidpointRounding.AwayFromZero)

                            ' The test uses the parent work item's faktas, so material rows are
                            ' hidden together with their work row.
                            If CheckBox3.Checked = True AndAlso Math.Round(darbas.faktas, 4, MidpointRounding.AwayFromZero) = 0 Then DataGridView1.Rows(DataGridView1.Rows.Count - 1).Visible = False

                        Next

                    Next

                Next

            Next


            ' Totals are filled in a second pass once every row exists, writing through the index
            ' fields recorded above.
            For Each samata As Samata In cP.Samatos

                For Each skyrius As Skyrius In samata.skyriai

                    For Each darb As Darbas In skyrius.darbai

                    Next

                    DataGridView1("kaina", skyrius.index).Value = Math.Round(skyrius.kaina, 2, MidpointRounding.AwayFromZero)
                    DataGridView1("savikaina", skyrius.index).Value = Math.Round(skyrius.savikaina, 2, MidpointRounding.AwayFromZero)
                    DataGridView1("men_kaina", skyrius.index).Value = Math.Round(skyrius.MenKaina, 2, MidpointRounding.AwayFromZero)
                    DataGridView1("darbas", skyrius.index).Value = Math.Round(skyrius.Darb, 2, MidpointRounding.AwayFromZero)
                    DataGridView1("mechanizmai", skyrius.index).Value = Math.Round(skyrius.Mech, 2, MidpointRounding.AwayFromZero)
                    DataGridView1("medziagos", skyrius.index).Value = Math.Round(skyrius.Medz, 2, MidpointRounding.AwayFromZero)

                Next

                ' Estimate rows show the overall price, cost and monthly price, and their split
                ' columns are zeroed.
                DataGridView1("kaina", samata.index).Value = Math.Round(samata.kaina, 2, MidpointRounding.AwayFromZero)
                DataGridView1("savikaina", samata.index).Value = Math.Round(samata.savikaina, 2, MidpointRounding.AwayFromZero)
                DataGridView1("men_kaina", samata.index).Value = Math.Round(samata.MenKaina, 2, MidpointRounding.AwayFromZero)
                DataGridView1("darbas", samata.index).Value = 0
                DataGridView1("mechanizmai", samata.index).Value = 0
                DataGridView1("medziagos", samata.index).Value = 0


            Next

            LoadLangWidth()

            ' Column names the user chose to hide are stored per form Name. Each column is shown
            ' or hidden to match that list.
            Dim un() As String = frmHideColumns.FromReg(Name)

            For Each col As DataGridViewColumn In DataGridView1.Columns
                If un.Contains(col.Name) Then
                    col.Visible = False
                Else
                    col.Visible = True
                End If

            Next

            ' These three settings override the saved list, so tipas and tid stay hidden and the
            ' toggle column stays visible.
            DataGridView1.Columns("tipas").Visible = False
            DataGridView1.Columns("tid").Visible = False
            DataGridView1.Columns("+").Visible = True

            ' Freezing the toggle and name columns keeps them in view while the wide number
            ' columns scroll sideways.
            DataGridView1.Columns("pav").Frozen = True
            DataGridView1.Columns("+").Frozen = True

            ' Expanding everything resets row visibility, so the hiding done during the build is
            ' recalculated from the current grid state.
            Button2_Click(Button2, New EventArgs)

            AdjustDatagridValues()

        End If

    End Sub

    ''' <summary>
    ''' Runs for every painted row. It resets the grid-wide fonts and alignment, left-aligns the
    ''' name cell and colours the row by its tipas value.
    ''' </summary>
    Private Sub datagridview1_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint

        DataGridView1.DefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Bold)
        DataGridView1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Bold)
        DataGridView1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridView1("pav", e.RowIndex).Style = New DataGridViewCellStyle With {.Alignment = DataGridViewContentAlignment.MiddleLeft}

        ' Every row built by RefreshGrid has a tipas value, so these ToString calls rely on that
        ' rule.
        If DataGridView1("tipas", e.RowIndex).Value.ToString = "samata" Then
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Blue
            ' A light background marks a toggle cell that holds a symbol.
            If DataGridView1("+", e.RowIndex).Value <> "" Then DataGridView1("+", e.RowIndex).Style = New DataGridViewCellStyle With {.BackColor = Color.FromName("ControlLight")}
        ElseIf DataGridView1("tipas", e.RowIndex).Value.ToString = "skyrius" Then
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Green
            If DataGridView1("+", e.RowIndex).Value <> "" Then DataGridView1("+", e.RowIndex).Style = New DataGridViewCellStyle With {.BackColor = Color.FromName("ControlLight")}
        ElseIf DataGridView1("tipas", e.RowIndex).Value.ToString = "darbas" Then
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Black
            If DataGridView1("+", e.RowIndex).Value <> "" Then
                DataGridView1("+", e.RowIndex).Style = New DataGridViewCellStyle With {.BackColor = Color.FromName("ControlLight")}
            Else
                DataGridView1("+", e.RowIndex).Style = New DataGridViewCellStyle()
            End If
        Else
            ' Material rows end up here and are drawn in gray.
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Gray
        End If

    End Sub

    ''' <summary>
    ''' Returns "" for DBNull, Nothing or empty text. Any other text is passed through swli.
    ''' </summary>
    Private Function Isnull(obj As Object) As String
        If IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "" Then
            Return ""
        End If
        Return swli(obj.ToString)
    End Function


    ''' <summary>
    ''' Returns 0 for DBNull, Nothing or empty text. CInt rounds halves to even, so 2.5 gives 2 and
    ''' 3.5 gives 4, and text that is not a number raises InvalidCastException.
    ''' </summary>
    Private Function IsnullInt(obj As Object) As Integer
        If IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "" Then
            Return 0
        End If
        Return CInt(obj)
    End Function

    ''' <summary>
    ''' Returns 0 for the same empty cases. Text that is not a number makes CDbl throw.
    ''' </summary>
    Private Function IsnullDbl(obj As Object) As Double
        If IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "" Then
            Return 0
        End If
        Return CDbl(obj)
    End Function

    ''' <summary>
    ''' Returns 0 for the same empty cases. Text that is not a number makes CDec throw.
    ''' </summary>
    Private Function IsnullDec(obj As Object) As Decimal
        If IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "" Then
            Return 0
        End If
        Return CDec(obj)
    End Function


    ''' <summary>
    ''' Swaps each listed Western European letter for a Lithuanian one, keeping upper and lower case
    ''' in pairs. For example, "Ðaltas" becomes "Šaltas". Every occurrence is replaced, so a real
    ''' "à" also turns into "ą".
    ''' </summary>
    Public Function swli(ByVal s As String) As String

        s = s.Replace("À", "Ą").Replace("à", "ą")
        s = s.Replace("Æ", "Ę").Replace("æ", "ę")
        s = s.Replace("Ë", "Ė").Replace("ë", "ė")
        s = s.Replace("È", "Č").Replace("è", "č")
        s = s.Replace("Á", "Į").Replace("á", "į")
        s = s.Replace("Ø", "Ų").Replace("ø", "ų")
        s = s.Replace("Û", "Ū").Replace("û", "ū")
        s = s.Replace("Ð", "Š").Replace("ð", "š")
        s = s.Replace("Þ", "Ž").Replace("þ", "ž")

        Return s
    End Function

    ''' <summary>
    ''' Fills ListBox1 with projects whose names contain the typed text, ignoring case.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.TextChanged

        ListBox1.Items.Clear()

        For Each projektas As Projektas In projektai
            ' Every name contains the empty string, so empty filter text lists all projects.
            If projektas.pavadinimas.ToUpper.Contains(TextBox1.Text.ToUpper) Then
                ' Each item keeps the project id as its key and the name as its value.
                ListBox1.Items.Add(New DictionaryEntry(projektas.id, projektas.pavadinimas))
            End If
        Next

        ' The first match is selected so that a project is always chosen when there is any match.
        If Not ListBox1.Items.Count = 0 Then ListBox1.SelectedIndex = 0

    End Sub

    Private Sub BtnClearFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearFilter.Click
        ' trigger is lowered while the text is cleared so handlers that check it can skip the
        ' change. TextBox1_TextChanged does not check it, so the list is still rebuilt and shows
        ' every project.
        trigger = False
        TextBox1.Text = ""
        trigger = True
    End Sub

    Private Sub BtnClearDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearDate.Click
        ' Resets the date to the current date and time, not to midnight.
        DateTimePicker1.Value = Date.Now
    End Sub

    Private Sub BtnClearSubr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearSub.Click

        ' The first item is selected with trigger lowered, as in BtnClearFilter_Click.
        trigger = False
        If Not ComboBox1.Items.Count = 0 Then ComboBox1.SelectedIndex = 0
        trigger = True

    End Sub

    Private Sub dgv1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Clicks on headers give index -1, and only the toggle column reacts.
        If e.ColumnIndex > -1 AndAlso e.RowIndex > -1 AndAlso e.ColumnIndex = DataGridView1.Columns("+").Index Then

            ' Material rows have no symbol, so clicking them does nothing.
            If DataGridView1(e.ColumnIndex, e.RowIndex).Value Is Nothing Then Exit Sub

            If DataGridView1(e.ColumnIndex, e.RowIndex).Value.ToString = "+" Then
                Expand(e.RowIndex)
            ElseIf DataGridView1(e.ColumnIndex, e.RowIndex).Value.ToString = "-" Then
                Contract(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the branch under the row at index. The scan ends at the first row whose tipas marks
    ''' the same level or a higher one.
    ''' </summary>
    Private Sub Expand(index As Integer)

        Select Case DataGridView1("tipas", index).Value.ToString
            Case "samata"
                ' Opening an estimate shows its sections but keeps work and material rows hidden.
                ' The section rows keep whatever symbol they already had.
                For z As Integer = index + 1 To DataGridView1.Rows.Count - 1
                    If Not DataGridView1("tipas", z).Value.ToString = "samata" Then
                        DataGridView1.Rows(z).Visible = True
                        If DataGridView1("tipas", z).Value.ToString = "medziaga" OrElse DataGridView1("tipas", z).Value.ToString = "darbas" Then
                            DataGridView1.Rows(z).Visible = False
                        End If
                    Else
                        Exit For
                    End If

                Next
                DataGridView1("+", index).Value = "-"

            Case "skyrius"

                For z As Integer = index + 1 To DataGridView1.Rows.Count - 1
                    Dim f As Decimal = 0
                    ' A blank faktas leaves f at 0, so when CheckBox3 is ticked a blank counts as
                    ' zero and hides the row.
                    If Not IsNothing(DataGridView1("faktas", z).Value) Then
                        Decimal.TryParse(DataGridView1("faktas", z).Value.ToString(), f)
                    End If
                    If Not DataGridView1("tipas", z).Value.ToString = "skyrius" AndAlso Not DataGridView1("tipas", z).Value.ToString = "samata" Then
                        DataGridView1.Rows(z).Visible = True
                        ' Material rows stay hidden under a section, and only work rows are shown,
                        ' subject to the CheckBox3 filter.
                        If DataGridView1("tipas", z).Value.ToString = "medziaga" Or (CheckBox3.Checked = True AndAlso f = 0) Then
                            DataGridView1.Rows(z).Visible = False
                        End If
                    Else
                        Exit For
                    End If

                Next
                DataGridView1("+", index).Value = "-"

            Case "darbas"
                ' A gray background on the toggle cell blocks unfolding that work row.
                ' RowPostPaint never sets this colour.
                If DataGridView1("+", index).Style.BackColor = Color.Gray Then
                    Exit Sub
                End If

                ' Only the material rows directly under this work row are shown, up to the next
                ' work, section or estimate row.
                For z As Integer = index + 1 To DataGridView1.Rows.Count - 1
                    If Not DataGridView1("tipas", z).Value.ToString = "skyrius" AndAlso Not DataGridView1("tipas", z).Value.ToString = "samata" AndAlso Not DataGridView1("tipas", z).Value.ToString = "darbas" Then
                        DataGridView1.Rows(z).Visible = True
                    Else
                        Exit For
                    End If
                Next

                DataGridView1("+", index).Value = "-"

        End Select

    End Sub

    ''' <summary>
    ''' Hides the branch under the row at index, using the same end-of-branch tests as Expand, and
    ''' marks the row with "+".
    ''' </summary>
    Private Sub Contract(index As Integer)

        Select Case DataGridView1("tipas", index).Value.ToString
            Case "samata"
                ' Folding an estimate hides every row under it, including sections, until the next
                ' estimate row.
                For z As Integer = index + 1 To DataGridView1.Rows.Count - 1
                    If Not DataGridView1("tipas", z).Value.ToString = "samata" Then
                        DataGridView1.Rows(z).Visible = False
                    Else
                        Exit For
                    End If

                Next
                DataGridView1("+", index).Value = "+"

            Case "skyrius"

                For z As Integer = index + 1 To DataGridView1.Rows.Count - 1
                    If Not DataGridView1("tipas", z).Value.ToString = "skyrius" AndAlso Not DataGridView1("tipas", z).Value.ToString = "samata" Then
                        DataGridView1.Rows(z).Visible = False
                    Else
                        Exit For
                    End If

                Next
                DataGridView1("+", index).Value = "+"

            Case "darbas"

                For z As Integer = index + 1 To DataGridView1.Rows.Count - 1

                    If Not DataGridView1("tipas", z).Value.ToString = "skyrius" AndAlso Not DataGridView1("tipas", z).Value.ToString = "samata" AndAlso Not DataGridView1("tipas", z).Value.ToString = "darbas" Then
                        DataGridView1.Rows(z).Visible = False
                    Else
                        Exit For
                    End If

                Next

                ' Material rows have no symbol, so only a row that already has one is set back to
                ' "+".
                If DataGridView1("+", index).Value <> "" Then DataGridView1("+", index).Value = "+"

        End Select
    End Sub

    ''' <summary>
    ''' The order matters. Opening an estimate first hides its work rows, then opening each section
    ''' shows them again. The result is all estimates, sections and unfiltered work rows visible,
    ''' with material rows hidden.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If Not IsNothing(cP) Then
            For Each samata As Samata In cP.Samatos
                Expand(samata.index)
                For Each skyrius As Skyrius In samata.skyriai

                    Expand(skyrius.index)

                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Folding each estimate already hides everything below it. The section and work calls that
    ''' follow mostly reset those rows' symbols to "+".
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If Not IsNothing(cP) Then
            For Each samata As Samata In cP.Samatos
                Contract(samata.index)
                For Each skyrius As Skyrius In samata.skyriai
                    Contract(skyrius.index)
                    For Each darbas As Darbas In skyrius.darbai
                        Contract(darbas.index)
                    Next
                Next
            Next
        End If


    End Sub

End Class
