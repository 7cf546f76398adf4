' Builds the monthly accumulation report grid for the project selected in ListBox1. GetDgvText
' calls a MySQL stored procedure for the last day of the chosen month and regroups its flat rows
' into estimates, sections, works and their parts on cP. It then writes them as a row tree into
' DataGridView1 and sums totals upward. QStat_Suma gives each work's estimate sum from the work
' formula and the estimate's surcharge multipliers, and GautiPriskaitymuDaugikli and
' FormulesSkaicius read the semicolon-separated numbers they both use. Each model object keeps in
' index the grid row it was written to, and the summing pass uses it to fill section and estimate
' rows.
Imports System.Math
Imports ValsaTix
Imports RenraRel
Imports MySql.Data.MySqlClient
Partial Public Class frmBuilding
    Inherits ValsaTix.frmAny
    ''' <summary>
    ''' Runs in three passes: read and group the reader rows, write grid rows while pricing each
    ''' part, then sum upward. The order matters because the summing pass reads values that the
    ''' writing pass computes: Darb, Mech, Medz and the prices rebuilt from tarpineKaina.
    ''' </summary>
    Private Sub GetDgvText()

        ' Widths are saved while the old columns still exist. Columns.Clear below removes them,
        ' and LoadLangWidth restores widths after the columns are rebuilt.
        If DataGridView1.Columns.Count > 0 Then
            SaveLangWidth()
        End If

        ' Both this and trigger are set back in Finally, so they return on the normal end, on the
        ' early exit for an empty report and when an exception is thrown.
        Me.Enabled = False

        trigger = False

        ' There is no Catch, so an exception still reaches the caller after Finally re-enables the
        ' form.
        Try
        With cnMain.Connection
            ' The connection is opened only if it is not already open, and it is closed again once
            ' the reader is done.
            If .State <> ConnectionState.Open Then .Open()
        End With

        ' cP becomes the project whose id equals the selected item's key. If none matches, cP
        ' keeps its previous value; if several match, the last one wins.
        For Each pp As Projektas In projektai
            If pp.id = ListBox1.SelectedItem.key Then cP = pp
        Next

        Dim cmb As Integer = -1
        If ComboBox1.SelectedIndex <> -1 Then cmb = ComboBox1.Items(ComboBox1.SelectedIndex).Key

        Dim sql As String
        Dim sd As Integer = -1
        Dim sk As Integer = -1
        Dim da As Integer = -1

        ' The report date is the last day of the selected month. For example, any day in a 30-day
        ' month becomes day 30. The date is passed as year-month-day.
        sql = String.Format("call prc_accumulation_report_new('{0}',{1})", New DateTime(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month _
                        , System.DateTime.DaysInMonth(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month)).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture), cP.id)

        Using cmm As MySql.Data.MySqlClient.MySqlCommand = New MySqlCommand(sql, cnMain.Connection)
            Using rdr As MySql.Data.MySqlClient.MySqlDataReader = cmm.ExecuteReader

                ' Cleared first, so each load replaces the earlier report instead of adding to it.
                cP.Samatos.Clear()

                While rdr.Read

                    ' klientas is overwritten on every row, so the last row's value is the one
                    ' that remains.
                    cP.klientas = Isnull(rdr("klientas"))

                    ' The reader gives one flat row per part, with the estimate, section and work
                    ' columns repeated. A new group starts only when an id differs from the last
                    ' group added, so grouping depends on rows arriving ordered by estimate,
                    ' section and work; an id that comes back after another one starts a second
                    ' group. OrElse keeps Samatos(sd) from being read while sd is still -1.
                    If cP.Samatos.Count = 0 OrElse cP.Samatos(sd).id <> IsnullInt(rdr("samatos_nr")) Then
                        cP.Samatos.Add(New Samata)
                        sd += 1
                        ' A new estimate starts with no current section, so the next check adds
                        ' its first one at index 0.
                        sk = -1
                        cP.Samatos(sd).pavadinimas = Isnull(rdr("samata"))
                        cP.Samatos(sd).id = IsnullInt(rdr("samatos_nr"))
                        ' The three multipliers come from the etap_f of the row that opens the
                        ' estimate; etap_f on later rows does not change them.
                        cP.Samatos(sd).darbDaugiklis = GautiPriskaitymuDaugikli(Isnull(rdr("etap_f")), MedziagosTipas.Darbas)
                        cP.Samatos(sd).MechDaugiklis = GautiPriskaitymuDaugikli(Isnull(rdr("etap_f")), MedziagosTipas.Mechanizmas)
                        cP.Samatos(sd).medzDaugiklis = GautiPriskaitymuDaugikli(Isnull(rdr("etap_f")), MedziagosTipas.Medziaga)
                    End If

                    If cP.Samatos(sd).skyriai.Count = 0 OrElse cP.Samatos(sd).skyriai(sk).id <> IsnullInt(rdr("sk_eil_nr")) Then
                        cP.Samatos(sd).skyriai.Add(New Skyrius)
                        sk += 1
                        ' A new section starts with no current work, so the work check adds its
                        ' first one at index 0.
                        da = -1
                        cP.Samatos(sd).skyriai(sk).pavadinimas = Isnull(rdr("skyrius"))
                        cP.Samatos(sd).skyriai(sk).id = IsnullInt(rdr("sk_eil_nr"))
                    End If

                    If cP.Samatos(sd).skyriai(sk).darbai.Count = 0 OrElse cP.Samatos(sd).skyriai(sk).darbai(da).tid <> IsnullInt(rdr("tid")) Then
                        cP.Samatos(sd).skyriai(sk).darbai.Add(New Darbas)
                        da += 1
                        cP.Samatos(sd).skyriai(sk).darbai(da).pavadinimas = Isnull(rdr("darbas"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).f1 = Isnull(rdr("gformule"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).f2 = Isnull(rdr("etap_f"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).gaminioKodas = Isnull(rdr("darbo_kodas"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).vnt_kaina = IsnullDec(rdr("darbo_vieneto_kaina"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).vnt_kainaBePrisk = cP.Samatos(sd).skyriai(sk).darbai(da).vnt_kaina
                        cP.Samatos(sd).skyriai(sk).darbai(da).kiekis = IsnullDec(rdr("darbo_kiekis"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).visas_kiekis = IsnullDec(rdr("v_kiekis"))
                        ' Example: kiekis 2.5 at vnt_kaina 12.34 gives 30.85.
                        cP.Samatos(sd).skyriai(sk).darbai(da).kaina = Round(cP.Samatos(sd).skyriai(sk).darbai(da).kiekis * cP.Samatos(sd).skyriai(sk).darbai(da).vnt_kaina, 2)
                        cP.Samatos(sd).skyriai(sk).darbai(da).tKaina = Round(IsnullDec(rdr("darbo_kaina")), 2)
                        ' The coefficients "1;1;1;1" leave each surcharged share as QStat_Suma
                        ' computes it.
                        cP.Samatos(sd).skyriai(sk).darbai(da).sKaina = QStat_Suma(Round(cP.Samatos(sd).skyriai(sk).darbai(da).vnt_kaina * cP.Samatos(sd).skyriai(sk).darbai(da).kiekis, 2), Isnull(rdr("gformule")), Isnull(rdr("etap_f")), "1;1;1;1", "")
                        cP.Samatos(sd).skyriai(sk).darbai(da).saviKaina = Round(IsnullDec(rdr("darbo_savikaina")) / 10000, 2)
                        cP.Samatos(sd).skyriai(sk).darbai(da).pradzia = Isnull(rdr("proj_ppra"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).pabaiga = Isnull(rdr("proj_ppab"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).vnt = Isnull(rdr("darbo_vnt"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).tid = IsnullInt(rdr("tid"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).planas = IsnullDec(rdr("p_kiekis"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).faktas = IsnullDec(rdr("f_kiekis"))
                        cP.Samatos(sd).skyriai(sk).darbai(da).atlikta = IsnullDec(rdr("atl_kiekis"))
                        ' Done quantity is atl_kiekis when it is nonzero, otherwise f_kiekis. For
                        ' example, atl_kiekis 0 with f_kiekis 7.5 gives 7.5.
                        cP.Samatos(sd).skyriai(sk).darbai(da).atlikta = If(IsnullDec(rdr("atl_kiekis")) = 0, IsnullDec(rdr("f_kiekis")), IsnullDec(rdr("atl_kiekis")))
                        ' Uses the unit price before any surcharge. Example: atlikta 7.5 at 12
                        ' gives 90.
                        cP.Samatos(sd).skyriai(sk).darbai(da).MenKainaBePrisk = Round(cP.Samatos(sd).skyriai(sk).darbai(da).atlikta * cP.Samatos(sd).skyriai(sk).darbai(da).vnt_kainaBePrisk, 2)

                    End If

                    ' Every reader row adds one part to the current work, so a work has as many
                    ' parts as it has rows.
                    Dim pn As New Medziagos
                    pn.pavadinimas = Isnull(rdr("medziaga"))
                    pn.f2 = Isnull(rdr("etap_f"))
                    pn.gaminioKodas = Isnull(rdr("medziagos_kodas"))
                    pn.kiekis = IsnullDec(rdr("medziagos_kiekis"))
                    pn.kaina = IsnullDec(rdr("medziagos_kaina"))
                    pn.kainaBePrisk = IsnullDec(rdr("medziagos_kaina"))
                    pn.vnt_kaina = IsnullDec(rdr("medziagos_vieneto_kaina"))
                    pn.vnt_kainaBePrisk = pn.vnt_kaina
                    pn.saviKaina = Round(IsnullDec(rdr("medziagos_savikaina")) / 10000, 2)
                    pn.vnt = Isnull(rdr("medziagos_vnt"))


                    ' True when the lowercased unit is "žm.val.", "žm.val" or "žmval". The part's
                    ' price then counts toward its darboKaina, which the summing pass adds to the
                    ' work.
                    If Not (pn.vnt.ToLower <> "žm.val." AndAlso pn.vnt.ToLower <> "žm.val") OrElse pn.vnt.ToLower = "žmval" Then
                        pn.darboKaina += pn.kaina
                    End If

                    pn.tid = IsnullInt(rdr("tid"))

                    ' Type 2 is Darbas and 3 is Mechanizmas; any other value is Medziaga.
                    Select Case IsnullInt(rdr("tipas"))
                        Case 2
                            pn.tipas = MedziagosTipas.Darbas
                        Case 3
                            pn.tipas = MedziagosTipas.Mechanizmas
                        Case Else
                            pn.tipas = MedziagosTipas.Medziaga
                    End Select

                    cP.Samatos(sd).skyriai(sk).darbai(da).medziagos.Add(pn)

                End While
                rdr.Close()
            End Using
        End Using

        With cnMain.Connection
            If .State = ConnectionState.Open Then .Close()
        End With

        ' The grid is emptied before the empty-report check, so an empty report leaves no columns
        ' or rows.
        DataGridView1.Columns.Clear()
        DataGridView1.Rows.Clear()

        If cP.Samatos.Count = 0 Then
            Me.Enabled = True
            trigger = True
            Exit Sub
        End If

        ' Columns are addressed by these names below; tipas and tid are hidden at the end.
        DataGridView1.Columns.Add("tipas", "tipas")
        DataGridView1.Columns.Add("tid", "tid")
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

        ' Rows are placed in tree order, and each object's index is a row number used by the
        ' summing pass. User sorting would break both.
        For Each t As DataGridViewColumn In DataGridView1.Columns
            t.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Rows are added depth first. Example: an estimate at row 0, its first section at 1, that
        ' section's first work at 2, the work's two parts at 3 and 4, and the next work at 5.
        For Each sta As Samata In cP.Samatos
            sta.index = DataGridView1.Rows.Count
            DataGridView1.Rows.Add()
            DataGridView1.Rows(DataGridView1.RowCount - 1).ReadOnly = True

            ' "-" marks estimate and section rows and "+" marks work rows; parts get no marker.
            DataGridView1.Item("+", DataGridView1.Rows.Count - 1).Value = "-"
            DataGridView1.Item("tipas", DataGridView1.Rows.Count - 1).Value = "samata"
            DataGridView1.Item("pav", DataGridView1.Rows.Count - 1).Value = sta.pavadinimas

            For Each sku As Skyrius In sta.skyriai
                sku.index = DataGridView1.Rows.Count
                DataGridView1.Rows.Add()
                DataGridView1.Rows(DataGridView1.RowCount - 1).ReadOnly = True

                DataGridView1.Item("+", DataGridView1.Rows.Count - 1).Value = "-"
                DataGridView1.Item("tipas", DataGridView1.Rows.Count - 1).Value = "skyrius"
                DataGridView1.Item("pav", DataGridView1.Rows.Count - 1).Value = sku.pavadinimas

                For Each darb As Darbas In sku.darbai
                    darb.index = DataGridView1.Rows.Count
                    DataGridView1.Rows.Add()
                    ' Cell by cell: under Mono a cell of a read-only row stays read-only.
                    For Each c As DataGridViewCell In DataGridView1.Rows(DataGridView1.RowCount - 1).Cells : c.ReadOnly = True : Next

                    DataGridView1.Item("+", DataGridView1.Rows.Count - 1).Value = "+"
                    DataGridView1.Item("tipas", DataGridView1.Rows.Count - 1).Value = "darbas"
                    DataGridView1.Item("tid", DataGridView1.Rows.Count - 1).Value = darb.tid
                    DataGridView1.Item("pav", DataGridView1.Rows.Count - 1).Value = darb.pavadinimas
                    DataGridView1.Item("vnt", DataGridView1.Rows.Count - 1).Value = darb.vnt
                    DataGridView1.Item("kiekis", DataGridView1.Rows.Count - 1).Value = Round(darb.kiekis, 4, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("planas", DataGridView1.Rows.Count - 1).Value = Round(darb.planas, 4, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("faktas", DataGridView1.Rows.Count - 1).Value = Round(darb.faktas, 4, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("atlikta", DataGridView1.Rows.Count - 1).Value = darb.atlikta
                    ' On a work row only the atlikta cell is editable. Estimate, section and part
                    ' rows are read-only as whole rows.
                    DataGridView1.Item("atlikta", DataGridView1.Rows.Count - 1).ReadOnly = False
                    DataGridView1.Item("vnt_kaina", DataGridView1.Rows.Count - 1).Value = Round(darb.vnt_kaina, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("kaina", DataGridView1.Rows.Count - 1).Value = Round(darb.kaina, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("men_kaina", DataGridView1.Rows.Count - 1).Value = Round(darb.MenKainaBePrisk, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("savikaina", DataGridView1.Rows.Count - 1).Value = Round(darb.saviKaina * darb.kiekis, 2, MidpointRounding.AwayFromZero)

                    ' With CheckBox3 checked, a work whose faktas rounds to 0 is hidden. Its part
                    ' rows are hidden by the same test further down.
                    If CheckBox3.Checked AndAlso Round(darb.faktas, 4, MidpointRounding.AwayFromZero) = 0 Then
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Visible = False
                    End If

                    For Each med As Medziagos In darb.medziagos

                        med.index = DataGridView1.Rows.Count
                        DataGridView1.Rows.Add()

                        ' Each part's prices are raised by the estimate's multiplier for its type,
                        ' summed into the work's total for that type and shown in that type's
                        ' column, with 0 in the other two. Example: a Mechanizmas part with kaina
                        ' 50 and MechDaugiklis 1.1 shows 55 under mechanizmai. The change is made
                        ' on the part in cP.
                        Select Case med.tipas

                            Case MedziagosTipas.Darbas
                                med.kaina *= sta.darbDaugiklis
                                med.vnt_kaina *= sta.darbDaugiklis
                                darb.Darb += Round(med.kaina, 2)
                                DataGridView1.Item("kaina", DataGridView1.Rows.Count - 1).Value = Round(med.kaina, 2, MidpointRounding.AwayFromZero)
                                DataGridView1.Item("darbas", DataGridView1.Rows.Count - 1).Value = Round(med.kaina, 2, MidpointRounding.AwayFromZero)
                                DataGridView1.Item("mechanizmai", DataGridView1.Rows.Count - 1).Value = 0
                                DataGridView1.Item("medziagos", DataGridView1.Rows.Count - 1).Value = 0
                            Case MedziagosTipas.Mechanizmas
                                med.kaina *= sta.MechDaugiklis
                                med.vnt_kaina *= sta.MechDaugiklis
                                darb.Mech += Round(med.kaina, 2)
                                DataGridView1.Item("kaina", DataGridView1.Rows.Count - 1).Value = Round(med.kaina, 2, MidpointRounding.AwayFromZero)
                                DataGridView1.Item("darbas", DataGridView1.Rows.Count - 1).Value = 0
                                DataGridView1.Item("mechanizmai", DataGridView1.Rows.Count - 1).Value = Round(med.kaina, 2, MidpointRounding.AwayFromZero)
                                DataGridView1.Item("medziagos", DataGridView1.Rows.Count - 1).Value = 0

                            Case MedziagosTipas.Medziaga
                                med.kaina *= sta.medzDaugiklis
                                med.vnt_kaina *= sta.medzDaugiklis
                                darb.Medz += Round(med.kaina, 2)
                                DataGridView1.Item("kaina", DataGridView1.Rows.Count - 1).Value = Round(med.kaina, 2, MidpointRounding.AwayFromZero)
                                DataGridView1.Item("darbas", DataGridView1.Rows.Count - 1).Value = 0
                                DataGridView1.Item("mechanizmai", DataGridView1.Rows.Count - 1).Value = 0
                                DataGridView1.Item("medziagos", DataGridView1.Rows.Count - 1).Value = Round(med.kaina, 2, MidpointRounding.AwayFromZero)

                        End Select

                        ' The part's cost per unit of its work. Example: surcharged vnt_kaina 10,
                        ' kiekis 6 and work kiekis 3 give 20. A work quantity of 0 divides by 1
                        ' instead.
                        med.tarpineKaina = med.vnt_kaina * med.kiekis / IIf(darb.kiekis = 0, 1, darb.kiekis)
                        darb.tarpineKaina += med.tarpineKaina

                        DataGridView1.Rows(DataGridView1.RowCount - 1).ReadOnly = True
                        DataGridView1.Item("tipas", DataGridView1.Rows.Count - 1).Value = "medziaga"
                        DataGridView1.Item("tid", DataGridView1.Rows.Count - 1).Value = med.tid
                        DataGridView1.Item("pav", DataGridView1.Rows.Count - 1).Value = med.pavadinimas
                        DataGridView1.Item("vnt", DataGridView1.Rows.Count - 1).Value = med.vnt
                        DataGridView1.Item("vnt_kaina", DataGridView1.Rows.Count - 1).Value = Round(med.vnt_kaina, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("kiekis", DataGridView1.Rows.Count - 1).Value = med.kiekis
                        DataGridView1.Item("savikaina", DataGridView1.Rows.Count - 1).Value = Round(med.saviKaina * med.kiekis, 2, MidpointRounding.AwayFromZero)

                        ' Uses the work's faktas, so the parts of a hidden work are hidden with
                        ' it.
                        If CheckBox3.Checked AndAlso Round(darb.faktas, 4, MidpointRounding.AwayFromZero) = 0 Then
                            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Visible = False
                        End If

                    Next

                    darb.tarpineKaina = Round(darb.tarpineKaina, 4)
                    ' This uses vnt_kaina before the next line replaces it. A work whose part
                    ' totals are all 0 counts its own price as material. Example: vnt_kaina 12,
                    ' medzDaugiklis 1.05 and kiekis 2 give 25.2.
                    If darb.Darb + darb.Mech + darb.Medz = 0 Then darb.Medz = darb.vnt_kaina * sta.medzDaugiklis * darb.kiekis
                    darb.vnt_kaina = darb.tarpineKaina
                    ' The work row's grid cells were filled above with the earlier values. These
                    ' lines change only the model that the summing pass reads.
                    darb.kaina = Round(darb.tarpineKaina * darb.kiekis, 2)
                    darb.MenKaina = Round(darb.tarpineKaina * darb.atlikta, 2)

                Next
            Next

        Next

        ' Runs after every row exists and sums upward: parts into the work's darboKaina, works
        ' into their section and sections into their estimate, writing each total into the row its
        ' index records.
        For Each s As Samata In cP.Samatos
            For Each sky As Skyrius In s.skyriai
                For Each dar As Darbas In sky.darbai
                    For Each mdz As Medziagos In dar.medziagos
                        dar.darboKaina += mdz.darboKaina
                    Next
                    ' Only works with nonzero atlikta add to the section's month prices.
                    If dar.atlikta <> 0 Then
                        sky.MenKainaBePrisk += dar.MenKainaBePrisk
                        sky.MenKaina += dar.MenKaina
                    End If
                    sky.savikaina += dar.saviKaina * dar.kiekis
                    ' Clears the "+" marker of a work that has no parts.
                    If dar.medziagos.Count = 0 Then DataGridView1.Item("+", dar.index).Value = ""
                    sky.Darb += dar.Darb
                    sky.Mech += dar.Mech
                    sky.Medz += dar.Medz
                    ' VB names are case-insensitive, so Kaina here is the same member as the kaina
                    ' written to the section row.
                    sky.Kaina += dar.Kaina
                    sky.sKaina += dar.sKaina
                    ' vnt_kaina has already been replaced by tarpineKaina, so this is the per-unit
                    ' cost from the parts times the full quantity.
                    sky.tKaina += dar.vnt_kaina * dar.visas_kiekis
                Next
                DataGridView1.Item("kaina", sky.index).Value = Round(sky.kaina, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Item("savikaina", sky.index).Value = Round(sky.savikaina, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Item("men_kaina", sky.index).Value = Round(sky.MenKaina, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Item("darbas", sky.index).Value = Round(sky.Darb, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Item("mechanizmai", sky.index).Value = Round(sky.Mech, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Item("medziagos", sky.index).Value = Round(sky.Medz, 2, MidpointRounding.AwayFromZero)

                s.kaina += sky.kaina
                s.sKaina += sky.sKaina
                s.tKaina += sky.tKaina
                s.savikaina += sky.savikaina
                s.MenKaina += sky.MenKaina
                s.MenKainaBePrisk += sky.MenKainaBePrisk
                s.Darb += sky.Darb
                s.Mech += sky.Mech
                s.Medz += sky.Medz

            Next
            ' The estimate row shows price, cost and month price; its per-type columns are set to
            ' 0.
            DataGridView1.Item("kaina", s.index).Value = Round(s.kaina, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Item("savikaina", s.index).Value = Round(s.savikaina, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Item("men_kaina", s.index).Value = Round(s.MenKaina, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Item("darbas", s.index).Value = 0
            DataGridView1.Item("mechanizmai", s.index).Value = 0
            DataGridView1.Item("medziagos", s.index).Value = 0
        Next

        LoadLangWidth()

        ' Columns named in this list are hidden and all others are shown. This overrides any
        ' visibility left from before the rebuild.
        Dim hh() As String = frmHideColumns.FromReg(Me.Name)

        For Each col As DataGridViewColumn In DataGridView1.Columns
            If hh.Contains(col.Name) Then
                col.Visible = False
            Else
                col.Visible = True
            End If
        Next

        ' tipas and tid stay hidden and "+" stays visible whatever the stored list holds. Freezing
        ' pav also freezes the columns to its left, so the marker and name stay in view during
        ' horizontal scrolling.
        DataGridView1.Columns("tipas").Visible = False
        DataGridView1.Columns("tid").Visible = False
        DataGridView1.Columns("+").Visible = True
        DataGridView1.Columns("pav").Frozen = True
        DataGridView1.Columns("+").Frozen = True

        ' Both calls run only after the grid and every total are complete.
        Button2_Click(Button2, New EventArgs)
        AdjustDatagridValues()
        Finally
        trigger = True
        Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' The surcharge (priskaitymų) multiplier of one part of an estimate. etap_f lists the
    ''' multipliers in MedziagosTipas order, "darbo;mechanizmų;medžiagų", e.g. "1.2;1.1;1.05"
    ''' gives 1.1 for Mechanizmas. A missing, empty, unreadable or non-positive one is 1, so no
    ''' surcharge; AdjustDatagridValues divides by these, so 0 must never come back.
    ''' </summary>
    Private Function GautiPriskaitymuDaugikli(etapF As String, tipas As MedziagosTipas) As Decimal
        Dim d As Decimal = FormulesSkaicius(etapF, tipas, 1)
        Return If(d > 0, d, 1)
    End Function

    ''' <summary>
    ''' The estimate sum of a work: the amount split by the work formula (gformule) into the shares
    ''' of its parts in MedziagosTipas order, "darbo;mechanizmų;medžiagų[;kitos]", e.g.
    ''' "0.5;0.1;0.4". Each share is raised by the estimate's multiplier for its part (etap_f) and
    ''' by the coefficient in the same place of koeficientai ("1;1;1;1" leaves it as it is); a
    ''' fourth share (other costs) has no surcharge. A formula without shares counts the whole
    ''' amount as material, as GetDgvText does for a work with no parts. Example: 100 with
    ''' "0.5;0.1;0.4" and "1.2;1.1;1.05" gives 60 + 11 + 42 = 113. salygos is not used.
    ''' </summary>
    Private Function QStat_Suma(suma As Decimal, formule As String, etapF As String, koeficientai As String, salygos As String) As Decimal
        ' In VB, Nothing compares equal to "", so a missing formula also gives 0 shares.
        Dim dalys As Integer = If(formule = "", 0, formule.Split(";"c).Length)
        Dim viso As Decimal = 0
        Dim dalisViso As Decimal = 0
        ' Runs at least three places, one for each surcharged part. Places past the end of the
        ' formula read a share of 0 and add nothing.
        For i As Integer = 0 To Math.Max(dalys, 3) - 1
            Dim dalis As Decimal = FormulesSkaicius(formule, i, 0)
            dalisViso += dalis
            ' The place number is passed as the MedziagosTipas position, counted from 0. Places 3
            ' and beyond get no surcharge, and a missing coefficient counts as 1.
            viso += suma * dalis * If(i < 3, GautiPriskaitymuDaugikli(etapF, i), 1) * FormulesSkaicius(koeficientai, i, 1)
        Next
        ' Covers formulas whose shares sum to zero, such as "" or "0.5;-0.5". Example: 100 with
        ' etap_f "1.2;1.1;1.05" and coefficients "1;1;1;1" gives 105.
        If dalisViso = 0 Then viso = suma * GautiPriskaitymuDaugikli(etapF, MedziagosTipas.Medziaga) * FormulesSkaicius(koeficientai, MedziagosTipas.Medziaga, 1)
        Return Round(viso, 2)
    End Function

    ''' <summary>
    ''' The number in place vieta (from 0) of a "a;b;c" list, read with "." or "," as the decimal
    ''' sign; numatytasis when the place is missing or not a number.
    ''' </summary>
    Private Function FormulesSkaicius(formule As String, vieta As Integer, numatytasis As Decimal) As Decimal
        ' A Nothing list becomes "", which yields one empty piece that fails to parse and so falls
        ' back to the default.
        Dim dalys() As String = If(formule, "").Split(";"c)
        Dim d As Decimal
        ' A comma is read as the decimal sign, so "1,5" gives 1.5 and surrounding spaces are
        ' trimmed. A value using both signs, such as "1,000.5", becomes "1.000.5", fails to parse
        ' and returns the default.
        If vieta < dalys.Length AndAlso Decimal.TryParse(dalys(vieta).Trim.Replace(",", "."), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, d) Then Return d
        Return numatytasis
    End Function

End Class
