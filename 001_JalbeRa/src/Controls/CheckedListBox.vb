' Loads the rows of a MySQL query into a WinForms CheckedListBox as unchecked items. The
' connection is opened only if it isn't already open. Each row is read in turn, and every column
' after the first is passed through CharsConversions.Charc_swli and joined with single spaces.
' Rows with only one column add nothing. Any exception goes to Core.Exception.ExceptionMessage
' with the method name instead of being thrown.
Imports JalbeRa.Core
Imports JalbeRa.Controls
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Namespace Controls
    Public Class CheckedListBox
        ''Throwing in data to list from the database
        Shared Sub Fill_CheckedListBox(conn As MySqlConnection, clb As System.Windows.Forms.CheckedListBox, sql As String, Optional tableName As String = "")
            Try
                If (conn.State <> ConnectionState.Open) Then
                    conn.Open()
                End If

                Using command As MySqlCommand = New MySqlCommand(sql, conn)
                    Using reader As MySqlDataReader = command.ExecuteReader()

                        Do While reader.Read()
                            If (reader.FieldCount > 1) Then
                                Dim displayText As String = ""

                                ' The loop starts at 1, so column 0 never appears in the text; a
                                ' row of three columns becomes the converted values of columns 1
                                ' and 2 joined as "x y".
                                For i As Integer = 1 To reader.FieldCount - 1
                                    displayText &= CharsConversions.Charc_swli(reader(i).ToString)

                                    ' The space is added after every column except the last, so
                                    ' the item text has no trailing space.
                                    If reader.FieldCount - 1 = i Then
                                    Else
                                        displayText += " "
                                    End If
                                Next

                                clb.Items.Add(displayText, False)
                            End If

                        Loop

                    End Using
                End Using
            Catch ex As System.Exception
                Core.Exception.ExceptionMessage(ex.Message, "Fill_CheckedListBox")
            End Try
        End Sub
    End Class
End Namespace
