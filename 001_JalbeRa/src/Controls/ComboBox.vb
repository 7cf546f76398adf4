' Fills and selects items in WinForms ComboBoxes. Fill_ComboBox runs a MySQL query and loads the
' rows into a DataTable. It converts the display column with CharsConversions.Charc_swli, binds
' the table, then clears the selection, and its Finally block closes the connection on every path.
' SelectItemByValue picks the first item whose Value matches a given string after trimming and
' lowercasing both sides. It expects each item to be a JalbeRa.Core.ValueText.
Imports System.ComponentModel
Imports JalbeRa.Core
Imports JalbeRa.Controls
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Namespace Controls
    Public Class ComboBox

#Region "Methods"
        'Selecting by value
        Public Shared Sub SelectItemByValue(aComboBox As System.Windows.Forms.ComboBox, aValue As String)
            Dim i As Int32

            Try
                ' An empty list or a blank value returns without touching the selection; Or
                ' evaluates both sides, and VB's Trim turns Nothing into an empty string, so a
                ' Nothing value also returns here.
                If aComboBox.Items.Count <= 0 Or Trim(aValue) = "" Then
                    Exit Sub
                End If

                With aComboBox
                    For i = 0 To .Items.Count - 1
                        ' The first match wins: with items valued "A1" and " a1 ", the value "a1"
                        ' selects the first one.
                        If LCase(Trim(CType(.Items(i), JalbeRa.Core.ValueText).Value)) = LCase(Trim(aValue)) Then
                            .SelectedItem = .Items(i)
                            Exit Sub
                        End If
                    Next
                End With
            Catch ex As System.Exception
                ' Errors are reported only at run time, not while the control is being hosted by
                ' the forms designer.
                If LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
                    Core.Exception.ExceptionMessage(ex.Message, "Controls.ComboBox.SelectItemByValue")
                End If
            End Try
        End Sub

        'Adding data to Combobox
        Public Shared Sub Fill_ComboBox(conn As MySqlConnection, cbox As System.Windows.Forms.ComboBox, sql As String, Optional tableValue As Integer = 0, Optional tableDisplayName As Integer = 1)
            Try
                Dim table As DataTable
                Dim Row, Rowdname As Object

                If (conn.State <> ConnectionState.Open) Then
                    conn.Open()
                End If

                Using command As MySqlCommand = New MySqlCommand(sql, conn)
                    Using reader As MySqlDataReader = command.ExecuteReader()

                        ' An empty result returns before binding, so the old data source and
                        ' selection stay, but Finally still closes the connection.
                        If (reader.HasRows = False) Then
                            Exit Sub
                        End If

                        table = New DataTable()
                        table.Load(reader)

                        ' With two or more columns, only the display column (index 1 by default)
                        ' is converted; with a single column, the column at tableValue is
                        ' converted, because it serves as both value and display text.
                        If table.Columns.Count > 1 Then
                            For Each Row In table.Rows
                                Row(tableDisplayName) = CharsConversions.Charc_swli(Row(tableDisplayName))
                            Next
                        Else
                            For Each Rowdname In table.Rows
                                Rowdname(tableValue) = CharsConversions.Charc_swli(Rowdname(tableValue))
                            Next
                        End If

                        cbox.DataSource = table

                        If (table.Columns.Count > 1) Then
                            cbox.ValueMember = table.Columns(tableValue).ColumnName
                            cbox.DisplayMember = table.Columns(tableDisplayName).ColumnName
                        ElseIf (table.Columns.Count = 1) Then
                            cbox.DisplayMember = table.Columns(tableValue).ColumnName
                            cbox.ValueMember = table.Columns(tableValue).ColumnName
                        End If


                        reader.Close()

                    End Using
                End Using

                ' Binding a DataSource selects the first row, so -1 leaves the box with no
                ' selection after a fill.
                cbox.SelectedIndex = -1
            Catch ex As System.Exception
                Core.Exception.ExceptionMessage(ex.Message, "Fill_Combobox")
            Finally
                ' This closes the connection even when it was already open before the call.
                If (conn.State <> ConnectionState.Closed) Then
                    conn.Close()
                End If
            End Try
        End Sub
#End Region

    End Class
End Namespace
