' Calls a named MySQL stored procedure with a list of parameters built up before execution.
' Callers construct it with the procedure name, add parameters through AddParam, then call Execute
' with a dictionary that receives the output parameters. The parameter list survives Execute, so
' the object can be run again with the same parameters or reset with ClearParams first. Failures
' in each step are reported through Exception.ExceptionMessage and not rethrown.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports JalbeRa.Core

Namespace MySQL
    Public Class StoredProcedure
        Private sStoredProcedureName As String
        Private mMySqlConnection As Connection
        ''' <summary>
        ''' Holds the parameters in the order they were added, and Execute copies them into the
        ''' command in that order. This list is the state shared between AddParam, ClearParams and
        ''' Execute.
        ''' </summary>
        Private mParams As New List(Of MySqlParameter)

        Public Sub New(ByVal MySQLConnection As Connection, ByVal StoredProcedureName As String)
            Try
                sStoredProcedureName = StoredProcedureName
                mMySqlConnection = MySQLConnection

                mParams.Clear()

            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.StoredProcedure.New")
            End Try
        End Sub

        ''' <summary>
        ''' Maps a trimmed, case-insensitive type name to MySqlDbType. For example, " VarChar "
        ''' becomes "varchar" and then MySqlDbType.VarChar. An unmatched name leaves oParameterType
        ''' at Nothing, which for an enum is its zero value.
        ''' </summary>
        Private Function GetMySQLParameterTypeByName(ByVal strType As String) As MySqlDbType
            Dim oParameterType As MySqlDbType = Nothing

            Try
                Select Case LCase(Trim(strType))
                    Case "binary"
                        oParameterType = MySqlDbType.Binary
                    Case "bit"
                        oParameterType = MySqlDbType.Bit
                    Case "byte"
                        oParameterType = MySqlDbType.Byte
                    Case "blob"
                        oParameterType = MySqlDbType.Blob
                    Case "date"
                        oParameterType = MySqlDbType.Date
                    Case "datetime"
                        oParameterType = MySqlDbType.DateTime
                    Case "decimal"
                        oParameterType = MySqlDbType.Decimal
                    Case "double"
                        oParameterType = MySqlDbType.Double
                    Case "enum"
                        oParameterType = MySqlDbType.Enum
                    Case "float"
                        oParameterType = MySqlDbType.Float
                    Case "geometry"
                        oParameterType = MySqlDbType.Geometry
                    Case "guid"
                        oParameterType = MySqlDbType.Guid
                    Case "year"
                        oParameterType = MySqlDbType.Year
                    Case "int16"
                        oParameterType = MySqlDbType.Int16
                    Case "int24"
                        oParameterType = MySqlDbType.Int24
                    Case "int32"
                        oParameterType = MySqlDbType.Int32
                    Case "int64"
                        oParameterType = MySqlDbType.Int64
                    Case "longblob"
                        oParameterType = MySqlDbType.LongBlob
                    Case "longtext"
                        oParameterType = MySqlDbType.LongText
                    Case "mediumblob"
                        oParameterType = MySqlDbType.MediumBlob
                    Case "mediumtext"
                        oParameterType = MySqlDbType.MediumText
                    Case "newdate"
                        oParameterType = MySqlDbType.Newdate
                    Case "newdecimal"
                        oParameterType = MySqlDbType.NewDecimal
                    Case "set"
                        oParameterType = MySqlDbType.Set
                    Case "string"
                        oParameterType = MySqlDbType.String
                    Case "text"
                        oParameterType = MySqlDbType.Text
                    Case "time"
                        oParameterType = MySqlDbType.Time
                    Case "timestamp"
                        oParameterType = MySqlDbType.Timestamp
                    Case "tinyblob"
                        oParameterType = MySqlDbType.TinyBlob
                    Case "tinytext"
                        oParameterType = MySqlDbType.TinyText
                    Case "ubyte"
                        oParameterType = MySqlDbType.UByte
                    Case "uint16"
                        oParameterType = MySqlDbType.UInt16
                    Case "uint24"
                        oParameterType = MySqlDbType.UInt24
                    Case "uint32"
                        oParameterType = MySqlDbType.UInt32
                    Case "uint64"
                        oParameterType = MySqlDbType.UInt64
                    Case "varbinary"
                        oParameterType = MySqlDbType.VarBinary
                    Case "varchar"
                        oParameterType = MySqlDbType.VarChar
                    Case "varstring"
                        oParameterType = MySqlDbType.VarString
                End Select

            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.StoredProcedure.GetMySQLParameterTypeByName")
            End Try

            Return oParameterType
        End Function

        Public Sub AddParam(ByVal Parameter As JalbeRa.MySQL.SQLParameterParts)
            ' Created before the Try, so a failure in the MySqlParameter constructor is not caught
            ' by the handler below.
            Dim param As New MySqlParameter(Parameter.name, Parameter.type)
            ' Holds the four accepted directions as integers so Parameter.direction can be checked
            ' by value.
            Dim okDirections As New List(Of Integer)(New Integer() {ParameterDirection.Input, ParameterDirection.InputOutput, ParameterDirection.Output, ParameterDirection.ReturnValue})

            Try
                With param
                    .Direction = ParameterDirection.Input ' Set the param's direction via the function's parameters.

                    ' Any other direction, such as 0 or 99, keeps the Input default set above.
                    If okDirections.Contains(Parameter.direction) = True Then
                        .Direction = Parameter.direction
                    End If

                    ' Set size only if > 0, as MSSQL uses -1 to indicate Max-Length possibility
                    If Parameter.size > 0 Then
                        .Size = Parameter.size
                    End If

                    ' set scale, if < 0 argument is not used
                    If Parameter.scale > 0 Then
                        .Scale = Parameter.scale
                    End If

                    ' set precision, if < 0 argument is not used
                    If Parameter.precision > 0 Then
                        .Precision = Parameter.precision
                    End If

                    ' set the value via function's parameter
                    If Not Parameter.value Is Nothing Then
                        .Value = Parameter.value
                    End If

                    ' Reached only when every assignment above succeeded. On a failure the error
                    ' is reported and this parameter is left out, which shifts the position of any
                    ' parameters added later.
                    mParams.Add(param)
                End With

            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.StoredProcedure.AddParam")
            End Try
        End Sub

        ''' <summary>
        ''' Needed between runs that use different parameters, because Execute leaves mParams as it
        ''' found it.
        ''' </summary>
        Public Sub ClearParams()
            Try
                mParams.Clear()
            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.StoredProcedure.ClearParams")
            End Try
        End Sub

        ''' <summary>
        ''' Runs the procedure on a new Connection(True) and fills OutParameters with every
        ''' parameter whose direction is Output, keyed by ParameterName. InputOutput and ReturnValue
        ''' parameters are not copied. The caller must supply the dictionary, and it is emptied
        ''' first so no entries from an earlier run remain.
        ''' </summary>
        Public Sub Execute(ByVal OutParameters As Dictionary(Of String, MySqlParameter))
            Dim SqlCon As New JalbeRa.MySQL.Connection(True)

            Try
                OutParameters.Clear()

                Using oMySqlCom As New MySqlCommand(sStoredProcedureName, SqlCon.Connection)

                    ' With CommandType.StoredProcedure, the command text is taken as the procedure
                    ' name and the parameters are bound to it rather than written into SQL.
                    oMySqlCom.CommandType = CommandType.StoredProcedure
                    ' An empty setting falls back to 300 seconds; the Object that IIf returns is
                    ' converted to Integer on assignment.
                    oMySqlCom.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout = "", "300", ConnInfo.GetMySQLDataTimeout)
                    ' The same MySqlParameter objects from mParams are added, not copies, so
                    ' values returned by the server can be seen through both mParams and
                    ' OutParameters.
                    For Each param As MySqlParameter In mParams
                        oMySqlCom.Parameters.Add(param)
                    Next

                    oMySqlCom.ExecuteNonQuery()

                    For Each param As MySqlParameter In oMySqlCom.Parameters
                        If param.Direction = ParameterDirection.Output Then
                            OutParameters.Add(param.ParameterName, param)
                        End If
                    Next
                End Using

            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.StoredProcedure.Execute")

            Finally
                ' Closes the connection whether execution succeeded or failed; the Using block
                ' only disposes the command.
                SqlCon.Connection.Close()
            End Try
        End Sub
    End Class
End Namespace
