Imports MySql.Data.MySqlClient

Namespace MySQL
''' <summary>
''' Reads and writes settings through the stored procedure acc_prc_parameters, keyed by parameter
''' code, employee code and computer name. Text is passed through Core.CharsConversions when
''' acc_tbl_parameters has the latin1_swedish_ci collation.
''' </summary>
Public Class VelroroParameter

#Region "Get / Set params"

    Public Shared Function GetParameter(aMySQLConnection As MySqlConnection, aParamCode As String, Optional aEmployeeCode As String = "", Optional aComputerName As String = "") As String
        Dim sRes As String = ""
        Dim sql As String = ""

        Dim qColl As String = ""
        If aMySQLConnection.State = ConnectionState.Open Then
            Try
                ' The read call passes the four-character text NULL, not SQL NULL, as the last
                ' argument.
                sql = "call acc_prc_parameters(@paramCode, @employeeCode, @computerName, 'NULL')"

                ' The collation of acc_tbl_parameters is looked up in the database named by
                ' ConnInfo.GetMySQLDatabaseFromWinReg.
                qColl = DB.TableCollation(ConnInfo.GetMySQLDatabaseFromWinReg(), "acc_tbl_parameters", aMySQLConnection)

                Using command As New MySqlCommand(sql, aMySQLConnection)
                    ' When the setting is empty the default timeout here is 30 seconds, not the
                    ' 300 used elsewhere.
                    command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "30", ConnInfo.GetMySQLDataTimeout())
                    command.Parameters.AddWithValue("@paramCode", If(aParamCode, ""))
                    command.Parameters.AddWithValue("@employeeCode", If(aEmployeeCode, ""))
                    command.Parameters.AddWithValue("@computerName", If(aComputerName, ""))
                    Using reader As MySqlDataReader = command.ExecuteReader()
                        If reader.Read Then
                            ' DBNull, or text that trims and lower-cases to "null" (" NULL " for
                            ' example), gives "". Otherwise the value is converted with Charc_swli
                            ' only when the collation is latin1_swedish_ci.
                            sRes = If(IsDBNull(reader.GetValue(0)) OrElse LCase(Trim(CStr(reader.GetValue(0)))) = "null", "", If(LCase(Trim(qColl)) = "latin1_swedish_ci", Core.CharsConversions.Charc_swli(CStr(reader.GetValue(0))), CStr(reader.GetValue(0))))
                        End If
                        reader.Close()
                    End Using
                End Using
            Catch ex As Exception
                Core.Exception.ExceptionMessage(ex.Message, "MySQL.VelroroParameter.GetParameter")
            End Try
        End If
        ' "" is also returned when the connection is not open or an error was reported.
        Return sRes
    End Function

    Public Shared Sub SetParameter(aMySQLConnection As MySqlConnection, aParamCode As String, aValue As String, Optional aEmployeeCode As String = "", Optional aComputerName As String = "")
        If aMySQLConnection.State <> ConnectionState.Open Then Exit Sub
        Try
            Dim sql As String
            Dim qColl As String = ""
            ' The collation is fetched first so that the value can be converted before it is sent.
            qColl = DB.TableCollation(ConnInfo.GetMySQLDatabaseFromWinReg(), "acc_tbl_parameters", aMySQLConnection)

            sql = "call acc_prc_parameters(@paramCode, @employeeCode, @computerName, @value)"
            Using command As New MySqlCommand(sql, aMySQLConnection)
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                command.Parameters.AddWithValue("@paramCode", If(aParamCode, ""))
                command.Parameters.AddWithValue("@employeeCode", If(aEmployeeCode, ""))
                command.Parameters.AddWithValue("@computerName", If(aComputerName, ""))
                ' The value is converted with Charc_lisw for a latin1_swedish_ci table, and a
                ' Nothing result is sent as "".
                command.Parameters.AddWithValue("@value", If(If(LCase(Trim(qColl)) = "latin1_swedish_ci", Core.CharsConversions.Charc_lisw(aValue), aValue), ""))
                Using reader As MySqlDataReader = command.ExecuteReader()
                    ' Any row the procedure returns is read and then discarded.
                    reader.Read()
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            ' Errors are only reported, so the caller cannot tell whether the write succeeded.
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.VelroroParameter.SetParameter")
        End Try
    End Sub


#End Region
End Class
End Namespace
