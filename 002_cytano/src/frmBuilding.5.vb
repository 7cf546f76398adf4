' Shows the price columns of DataGridView1 from the estimate tree held in cP and keeps this form's
' settings between runs. AdjustDatagridValues walks cP.Samatos, then skyriai, darbai and
' medziagos, and writes each node's figures into the grid row given by its index; CheckBox1 picks
' the source fields and CheckBox2 picks whether the factor 1.21 is applied. On close the three
' check box states are stored through SetVelroroParameter. Column widths flow from SaveLangWidth
' into ToReg, which merges them with the text FromReg reads, and then writes the result back.
' ToReg and FromReg share one registry key and value, both built from Reg_AppName.
Imports JalbeRa.Core.VelroroRegistry
Imports JalbeRa.Core.Exception
Imports JalbeRa.Core.Variables

Partial Public Class frmBuilding
    Inherits ValsaTix.frmAny

    ''' <summary>
    ''' The registry key path used by ToReg and FromReg ends in this value, so each CustomerCompany
    ''' gets its own stored settings. It is computed once, when the form instance is built.
    ''' </summary>
    Public Reg_AppName As String = "VELRORO9001_" & JalbeRa.MySQL.ConnInfo.CustomerCompany

    ''' <summary>
    ''' Recomputes the price cells after the CheckBox1 or CheckBox2 options change, picking one of
    ''' four identical tree walks. Every value is rounded to 2 places with AwayFromZero, so 0.125
    ''' becomes 0.13 rather than 0.12. Rows are found through each node's index, so the node indexes
    ''' must match the current grid row numbers.
    ''' </summary>
    Private Sub AdjustDatagridValues()
        ' With no rows there is nothing to update, and indexing cells would fail.
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        ' Checked means the plain fields are used (kaina, vnt_kaina, Darb, Mech, Medz, MenKaina)
        ' as they are stored. Unchecked means the BePrisk fields, plus Darb, Mech and Medz divided
        ' by the Samata multipliers.
        If CheckBox1.Checked Then
            ' Checked means every shown value is multiplied by 1.21 before rounding. For example,
            ' kaina 10 is shown as 12.1.
            If CheckBox2.Checked Then
                ' Each level is written after all of its children. Every level writes only the
                ' cells named in its own block, so a row's other cells keep their old contents.
                For Each Samata As Samata In cP.Samatos
                    For Each Skyrius As Skyrius In Samata.skyriai
                        For Each Darbas As Darbas In Skyrius.darbai
                            For Each Medz As Medziagos In Darbas.medziagos
                                DataGridView1.Item("kaina", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.kaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                                DataGridView1.Item("vnt_kaina", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.vnt_kaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                                ' Only the one type column that matches tipas is written on a
                                ' material row. The other two type columns are left as they were.
                                ' A tipas outside these three cases writes none of them.
                                Select Case Medz.tipas
                                    Case MedziagosTipas.Darbas
                                        DataGridView1.Item("darbas", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.kaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                                    Case MedziagosTipas.Mechanizmas
                                        DataGridView1.Item("mechanizmai", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.kaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                                    Case MedziagosTipas.Medziaga
                                        DataGridView1.Item("medziagos", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.kaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                                End Select
                            Next
                            ' A Darbas row takes its three parts and its totals straight from the
                            ' node, with no division by the Samata multipliers in this branch.
                            DataGridView1.Item("darbas", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.Darb) * 1.21, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("mechanizmai", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.Mech) * 1.21, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("medziagos", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.Medz) * 1.21, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("kaina", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.kaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("vnt_kaina", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.vnt_kaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("men_kaina", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.MenKaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                        Next
                        ' Skyrius and Samata rows write savikaina but not vnt_kaina, while Darbas
                        ' rows write vnt_kaina but not savikaina.
                        DataGridView1.Item("darbas", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.Darb) * 1.21, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("mechanizmai", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.Mech) * 1.21, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("medziagos", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.Medz) * 1.21, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("kaina", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.kaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("savikaina", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.savikaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("men_kaina", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.MenKaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                    Next
                    DataGridView1.Item("darbas", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.Darb) * 1.21, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("mechanizmai", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.Mech) * 1.21, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("medziagos", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.Medz) * 1.21, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("kaina", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.kaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("savikaina", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.savikaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("men_kaina", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.MenKaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                Next
            Else
                ' This is the same walk as the branch above, with the stored values only rounded.
                ' For example, Darbas.Darb 99.994 is shown as 99.99.
                For Each Samata As Samata In cP.Samatos
                    For Each Skyrius As Skyrius In Samata.skyriai
                        For Each Darbas As Darbas In Skyrius.darbai
                            For Each Medz As Medziagos In Darbas.medziagos
                                DataGridView1.Item("kaina", Medz.index).Value = Math.Round(Medz.kaina, 2, MidpointRounding.AwayFromZero)
                                DataGridView1.Item("vnt_kaina", Medz.index).Value = Math.Round(Medz.vnt_kaina, 2, MidpointRounding.AwayFromZero)
                                Select Case Medz.tipas
                                    Case MedziagosTipas.Darbas
                                        DataGridView1.Item("darbas", Medz.index).Value = Math.Round(Medz.kaina, 2, MidpointRounding.AwayFromZero)
                                    Case MedziagosTipas.Mechanizmas
                                        DataGridView1.Item("mechanizmai", Medz.index).Value = Math.Round(Medz.kaina, 2, MidpointRounding.AwayFromZero)
                                    Case MedziagosTipas.Medziaga
                                        DataGridView1.Item("medziagos", Medz.index).Value = Math.Round(Medz.kaina, 2, MidpointRounding.AwayFromZero)
                                End Select
                            Next
                            DataGridView1.Item("darbas", Darbas.index).Value = Math.Round(Darbas.Darb, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("mechanizmai", Darbas.index).Value = Math.Round(Darbas.Mech, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("medziagos", Darbas.index).Value = Math.Round(Darbas.Medz, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("kaina", Darbas.index).Value = Math.Round(Darbas.kaina, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("vnt_kaina", Darbas.index).Value = Math.Round(Darbas.vnt_kaina, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("men_kaina", Darbas.index).Value = Math.Round(Darbas.MenKaina, 2, MidpointRounding.AwayFromZero)
                        Next
                        DataGridView1.Item("darbas", Skyrius.index).Value = Math.Round(Skyrius.Darb, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("mechanizmai", Skyrius.index).Value = Math.Round(Skyrius.Mech, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("medziagos", Skyrius.index).Value = Math.Round(Skyrius.Medz, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("kaina", Skyrius.index).Value = Math.Round(Skyrius.kaina, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("savikaina", Skyrius.index).Value = Math.Round(Skyrius.savikaina, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("men_kaina", Skyrius.index).Value = Math.Round(Skyrius.MenKaina, 2, MidpointRounding.AwayFromZero)
                    Next
                    DataGridView1.Item("darbas", Samata.index).Value = Math.Round(Samata.Darb, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("mechanizmai", Samata.index).Value = Math.Round(Samata.Mech, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("medziagos", Samata.index).Value = Math.Round(Samata.Medz, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("kaina", Samata.index).Value = Math.Round(Samata.kaina, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("savikaina", Samata.index).Value = Math.Round(Samata.savikaina, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("men_kaina", Samata.index).Value = Math.Round(Samata.MenKaina, 2, MidpointRounding.AwayFromZero)
                Next
            End If
        Else
            ' Here the BePrisk fields are used, and the three parts of Darbas, Skyrius and Samata
            ' rows are divided by their own Samata's darbDaugiklis, MechDaugiklis and
            ' medzDaugiklis. All of these are then scaled by 1.21.
            If CheckBox2.Checked Then
                For Each Samata As Samata In cP.Samatos
                    For Each Skyrius As Skyrius In Samata.skyriai
                        For Each Darbas As Darbas In Skyrius.darbai
                            For Each Medz As Medziagos In Darbas.medziagos
                                ' Material rows take the BePrisk fields directly. The Samata
                                ' multipliers are never applied to them.
                                DataGridView1.Item("vnt_kaina", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.vnt_kainaBePrisk) * 1.21, 2, MidpointRounding.AwayFromZero)
                                DataGridView1.Item("kaina", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.kainaBePrisk) * 1.21, 2, MidpointRounding.AwayFromZero)
                                Select Case Medz.tipas
                                    Case MedziagosTipas.Darbas
                                        DataGridView1.Item("darbas", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.kainaBePrisk) * 1.21, 2, MidpointRounding.AwayFromZero)
                                    Case MedziagosTipas.Mechanizmas
                                        DataGridView1.Item("mechanizmai", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.kainaBePrisk) * 1.21, 2, MidpointRounding.AwayFromZero)
                                    Case MedziagosTipas.Medziaga
                                        DataGridView1.Item("medziagos", Medz.index).Value = Math.Round(Convert.ToDouble(Medz.kainaBePrisk) * 1.21, 2, MidpointRounding.AwayFromZero)
                                End Select
                            Next
                            ' The Samata of the enclosing loop supplies the divisor, so every row
                            ' under one Samata shares its multipliers. For example, Darb 150 with
                            ' darbDaugiklis 1.5 gives 100, and 100 × 1.21 shows as 121.
                            DataGridView1.Item("darbas", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.Darb / Samata.darbDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("mechanizmai", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.Mech / Samata.MechDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("medziagos", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.Medz / Samata.medzDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                            ' A Darbas total uses tKaina as stored rather than the sum of the
                            ' three divided parts written just above.
                            DataGridView1.Item("kaina", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.tKaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("vnt_kaina", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.vnt_kainaBePrisk) * 1.21, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("men_kaina", Darbas.index).Value = Math.Round(Convert.ToDouble(Darbas.MenKainaBePrisk) * 1.21, 2, MidpointRounding.AwayFromZero)
                        Next
                        DataGridView1.Item("darbas", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.Darb / Samata.darbDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("mechanizmai", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.Mech / Samata.MechDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("medziagos", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.Medz / Samata.medzDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                        ' The Skyrius total is rebuilt from its three divided parts instead of
                        ' being read from a field. Each part is scaled by 1.21 and the sum is
                        ' rounded once. For example, parts 100, 50 and 20 give 121 + 60.5 + 24.2,
                        ' which is 205.7.
                        DataGridView1.Item("kaina", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.Darb / Samata.darbDaugiklis) * 1.21 + Convert.ToDouble(Skyrius.Mech / Samata.MechDaugiklis) * 1.21 + Convert.ToDouble(Skyrius.Medz / Samata.medzDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                        ' savikaina is scaled but never divided by any multiplier, in this branch
                        ' or in the one below.
                        DataGridView1.Item("savikaina", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.savikaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("men_kaina", Skyrius.index).Value = Math.Round(Convert.ToDouble(Skyrius.MenKainaBePrisk) * 1.21, 2, MidpointRounding.AwayFromZero)
                    Next
                    DataGridView1.Item("darbas", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.Darb / Samata.darbDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("mechanizmai", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.Mech / Samata.MechDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("medziagos", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.Medz / Samata.medzDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                    ' The Samata total is built the same way as the Skyrius total, from its own
                    ' three divided parts.
                    DataGridView1.Item("kaina", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.Darb / Samata.darbDaugiklis) * 1.21 + Convert.ToDouble(Samata.Mech / Samata.MechDaugiklis) * 1.21 + Convert.ToDouble(Samata.Medz / Samata.medzDaugiklis) * 1.21, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("savikaina", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.savikaina) * 1.21, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("men_kaina", Samata.index).Value = Math.Round(Convert.ToDouble(Samata.MenKainaBePrisk) * 1.21, 2, MidpointRounding.AwayFromZero)
                Next
            Else
                ' This matches the branch above without the 1.21 factor. For example, Darb 150
                ' with darbDaugiklis 1.5 shows as 100.
                For Each Samata As Samata In cP.Samatos
                    For Each Skyrius As Skyrius In Samata.skyriai
                        For Each Darbas As Darbas In Skyrius.darbai
                            For Each Medz As Medziagos In Darbas.medziagos
                                DataGridView1.Item("vnt_kaina", Medz.index).Value = Math.Round(Medz.vnt_kainaBePrisk, 2, MidpointRounding.AwayFromZero)
                                DataGridView1.Item("kaina", Medz.index).Value = Math.Round(Medz.kainaBePrisk, 2, MidpointRounding.AwayFromZero)
                                Select Case Medz.tipas
                                    Case MedziagosTipas.Darbas
                                        DataGridView1.Item("darbas", Medz.index).Value = Math.Round(Medz.kainaBePrisk, 2, MidpointRounding.AwayFromZero)
                                    Case MedziagosTipas.Mechanizmas
                                        DataGridView1.Item("mechanizmai", Medz.index).Value = Math.Round(Medz.kainaBePrisk, 2, MidpointRounding.AwayFromZero)
                                    Case MedziagosTipas.Medziaga
                                        DataGridView1.Item("medziagos", Medz.index).Value = Math.Round(Medz.kainaBePrisk, 2, MidpointRounding.AwayFromZero)
                                End Select
                            Next
                            DataGridView1.Item("darbas", Darbas.index).Value = Math.Round(Darbas.Darb / Samata.darbDaugiklis, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("mechanizmai", Darbas.index).Value = Math.Round(Darbas.Mech / Samata.MechDaugiklis, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("medziagos", Darbas.index).Value = Math.Round(Darbas.Medz / Samata.medzDaugiklis, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("kaina", Darbas.index).Value = Math.Round(Darbas.tKaina, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("vnt_kaina", Darbas.index).Value = Math.Round(Darbas.vnt_kainaBePrisk, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Item("men_kaina", Darbas.index).Value = Math.Round(Darbas.MenKainaBePrisk, 2, MidpointRounding.AwayFromZero)
                        Next
                        DataGridView1.Item("darbas", Skyrius.index).Value = Math.Round(Skyrius.Darb / Samata.darbDaugiklis, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("mechanizmai", Skyrius.index).Value = Math.Round(Skyrius.Mech / Samata.MechDaugiklis, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("medziagos", Skyrius.index).Value = Math.Round(Skyrius.Medz / Samata.medzDaugiklis, 2, MidpointRounding.AwayFromZero)
                        ' This total is the sum of the three divided parts, rounded once. Parts of
                        ' 33.333, 10.001 and 5.004 give 48.34, not 33.33 + 10.00 + 5.00.
                        DataGridView1.Item("kaina", Skyrius.index).Value = Math.Round(Skyrius.Darb / Samata.darbDaugiklis + Skyrius.Mech / Samata.MechDaugiklis + Skyrius.Medz / Samata.medzDaugiklis, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("savikaina", Skyrius.index).Value = Math.Round(Skyrius.savikaina, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Item("men_kaina", Skyrius.index).Value = Math.Round(Skyrius.MenKainaBePrisk, 2, MidpointRounding.AwayFromZero)
                    Next
                    DataGridView1.Item("darbas", Samata.index).Value = Math.Round(Samata.Darb / Samata.darbDaugiklis, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("mechanizmai", Samata.index).Value = Math.Round(Samata.Mech / Samata.MechDaugiklis, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("medziagos", Samata.index).Value = Math.Round(Samata.Medz / Samata.medzDaugiklis, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("kaina", Samata.index).Value = Math.Round(Samata.Darb / Samata.darbDaugiklis + Samata.Mech / Samata.MechDaugiklis + Samata.Medz / Samata.medzDaugiklis, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("savikaina", Samata.index).Value = Math.Round(Samata.savikaina, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item("men_kaina", Samata.index).Value = Math.Round(Samata.MenKainaBePrisk, 2, MidpointRounding.AwayFromZero)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores CheckBox1, CheckBox2 and CheckBox3 under keys built from the seventh command-line
    ''' entry and the form's Name. The parameter names keep whatever Name the form has at close
    ''' time.
    ''' </summary>
    Private Sub frmBuilding_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' GetCommandLineArgs(0) is the program path, so index 6 requires at least six arguments
        ' after it. With fewer, this line throws and none of the three values is stored.
        SetVelroroParameter($"{Environment.GetCommandLineArgs(6)}_{Name}_cbPriskaitymai", CStr(GetProperBooleanValue(CheckBox1.Checked)))
        SetVelroroParameter($"{Environment.GetCommandLineArgs(6)}_{Name}_cbPVM", CStr(GetProperBooleanValue(CheckBox2.Checked)))
        SetVelroroParameter($"{Environment.GetCommandLineArgs(6)}_{Name}_cbDarbai", CStr(GetProperBooleanValue(CheckBox3.Checked)))
    End Sub

    ''' <summary>
    ''' Clicking Panel1, or leaving ComboBox1, DateTimePicker1 or TextBox1, moves focus to ListBox1.
    ''' One handler serves all four events, so sender may be any of these controls.
    ''' </summary>
    Private Sub Panel1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.LostFocus, Panel1.Click, DateTimePicker1.LostFocus, TextBox1.LostFocus
        ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' Toggling CheckBox3 runs the same work as pressing Button2. Button2_Click receives CheckBox3
    ''' as its sender, so any code there that reads sender sees the check box, not the button.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        Button2_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Merges the given column widths into the stored "name=width;name=width" text and writes it
    ''' back. Names already stored are updated in place, new names are appended, and stored names
    ''' missing from langWidth are kept. For example, stored "a=80;b=120" with {b:150, c:60} becomes
    ''' "a=80;b=150;c=60".
    ''' </summary>
    Private Sub ToReg(langWidth As Dictionary(Of String, Integer))
        Try
            Dim list As New List(Of String)
            ' If the read fails, FromReg returns Nothing, and the else branch then writes only the
            ' current columns, dropping every other stored entry.
            Dim sArr As String = FromReg()
            ' For a String, VB treats <> Nothing as a test for non-empty text, so a missing value
            ' and an empty value both go to the else branch.
            If sArr <> Nothing Then
                list.AddRange(Split(sArr, ";"))
                Dim keys As New List(Of String)
                ' Splitting on "=" gives the first name followed by "width;name" pieces and a
                ' final width. For "a=80;b=120" that is ["a","80;b","120"]. The trailing width is
                ' removed, and the loop keeps the text after ";" in the middle pieces, leaving
                ' ["a","b"] aligned with list.
                keys.AddRange(Split(sArr, "="))
                keys.RemoveAt(keys.Count - 1)
                ' The loop starts at 1 because the first piece is already a bare name. The
                ' alignment holds only while names and widths contain neither "=" nor ";".
                For i As Integer = 1 To keys.Count - 1
                    keys(i) = Split(keys(i), ";")(1)
                Next
                For Each Key As String In langWidth.Keys
                    For index As Integer = 0 To list.Count - 1
                        ' A known name scans list until its position matches and then replaces
                        ' that entry. An unknown name is appended on the first pass and the scan
                        ' stops, so it is added exactly once.
                        If keys.Contains(Key) Then
                            If keys(index) = Key Then
                                list(index) = Key & "=" & langWidth.Item(Key)
                                Exit For
                            End If
                        Else
                            ' The loop bound was fixed when the loop started, and Exit For follows
                            ' at once, so adding to list here does not disturb the scan.
                            list.Add(Key & "=" & langWidth.Item(Key))
                            Exit For
                        End If
                    Next
                Next
            Else
                ' With nothing stored, the text is built from langWidth alone. An empty langWidth
                ' leads to writing an empty value.
                If langWidth.Count > 0 Then
                    For Each Key As String In langWidth.Keys
                        list.Add(Key & "=" & langWidth.Item(Key))
                    Next
                End If
            End If
            ' Registry.SetValue creates the key if it does not exist. The path is the one VB's
            ' SaveSetting uses, under the PARAMETRAI section.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\PARAMETRAI", "frmBuildingLangIlgiai", Join(list.ToArray, ";"))
        Catch ex As Exception
            ' Failures are reported through ExceptionMessage and not rethrown, so the caller
            ' continues and the stored widths stay as they were.
            ExceptionMessage(ex.Message, "ToReg")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored width text, or Nothing when it is absent or the read fails. IIf evaluates
    ''' both of its branches, so the registry is read twice on every call.
    ''' </summary>
    Private Function FromReg() As String
        Try
            Return CStr(IIf(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\PARAMETRAI", "frmBuildingLangIlgiai", Nothing) <> Nothing, My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\PARAMETRAI", "frmBuildingLangIlgiai", Nothing), Nothing))
        Catch ex As Exception
            ExceptionMessage(ex.Message, "FromReg")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Collects every grid column's Name and Width and passes them to ToReg. Nothing is written
    ''' when the grid has no columns.
    ''' </summary>
    Private Sub SaveLangWidth()
        Try
            Dim langWidth As New Dictionary(Of String, Integer)
            If DataGridView1.ColumnCount > 0 Then
                For Each C As DataGridViewColumn In DataGridView1.Columns
                    ' Columns with the same Name collapse into one entry, and the width of the
                    ' last such column wins.
                    If langWidth.ContainsKey(C.Name) Then
                        langWidth(C.Name) = C.Width
                    Else
                        langWidth.Add(C.Name, C.Width)
                    End If
                Next
                ToReg(langWidth)
            End If
        Catch ex As Exception
            ExceptionMessage(ex.Message, "SaveLangWidth")
        End Try
    End Sub

End Class
