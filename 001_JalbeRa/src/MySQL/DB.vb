Option Explicit On
Imports System.Linq
Imports MySql.Data.MySqlClient

Namespace MySQL
''' <summary>
''' Shared helpers built on a MySqlConnection. They render commands as text, check for tables,
''' columns and routines in the current schema, read one value from a table, and read charset or
''' collation names through stored procedures. The lookup methods return a default when the
''' connection is not open, and report exceptions through Core.Exception.ExceptionMessage instead of
''' throwing them.
''' </summary>
Public Class DB

#Region "DB rutines"


#Region "Return command string"
    ''' <summary>
    ''' Test purposes
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CommandAsString(ByVal cmd As MySqlCommand) As String
        ' Starts empty, so if substitution fails the caller gets "" rather than partially
        ' substituted text.
        Dim sRes As String = ""

        Try
            'reemplazar parametros
            Dim sql As String = cmd.CommandText
            ' Longest parameter names are replaced first, so a name that is a prefix of another
            ' cannot break it. With @id=3 and @idValue=7, "a=@idValue AND b=@id" becomes "a=7 AND
            ' b=3"; replacing @id first would give "a=3Value". Replace matches the name text
            ' exactly as written in CommandText.
            For Each oParameter As MySqlParameter In cmd.Parameters.Cast(Of MySqlParameter)().OrderByDescending(Function(p) p.ParameterName.Length)
                ' A Nothing value removes the placeholder, leaving for example "a=" in the text.
                ' DBNull.Value is not Nothing, so it takes the Else branch and ToString gives "".
                If IsNothing(oParameter.Value) Then
                    sql = sql.Replace(oParameter.ParameterName, "")
                Else
                    ' Values go in unquoted and formatted by ToString, so a string value such as
                    ' abc appears as a bare word in the result.
                    sql = sql.Replace(oParameter.ParameterName, oParameter.Value.ToString())
                End If

            Next

            sRes = sql
        Catch ex As Exception
            ' The method name is passed as the source of the message, and the method then returns
            ' "".
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.CommandAsString")
        End Try

        Return sRes
    End Function
#End Region

#Region "Return command string for application"
    ''' <summary>
    ''' Test purposes
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CommandAsStringApho(ByVal cmd As MySqlCommand) As String
        ' Works like CommandAsString, except that every value is wrapped in single quotes.
        Dim sRes As String = ""

        Try
            'reemplazar parametros
            Dim sql As String = cmd.CommandText
            ' Ordered by descending name length for the same prefix reason as in CommandAsString.
            For Each oParameter As MySqlParameter In cmd.Parameters.Cast(Of MySqlParameter)().OrderByDescending(Function(p) p.ParameterName.Length)
                If IsNothing(oParameter.Value) Then
                    ' A Nothing value becomes an empty quoted literal rather than vanishing.
                    sql = sql.Replace(oParameter.ParameterName, "''")
                Else
                    ' Embedded quotes are doubled, so O'Brien is written as 'O''Brien'; numbers
                    ' are quoted too, so 5 becomes '5'.
                    sql = sql.Replace(oParameter.ParameterName, "'" & oParameter.Value.ToString().Replace("'", "''") & "'")
                End If

            Next

            sRes = sql
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.CommandAsStringApho")
        End Try

        Return sRes
    End Function
#End Region

#Region "Builds query with command parameters"

    ''' <summary>
    ''' Same quoting as CommandAsStringApho, but with no Try block, so any exception reaches the
    ''' caller.
    ''' </summary>
    Public Shared Function GetQueryFromCommand(cmd As MySqlCommand) As String
        Dim sRes As String

        sRes = cmd.CommandText

        ' Longest names first, so shorter prefix names cannot corrupt longer ones.
        For Each parameter As MySqlParameter In cmd.Parameters.Cast(Of MySqlParameter)().OrderByDescending(Function(p) p.ParameterName.Length)
            ' Convert.ToString turns both Nothing and DBNull.Value into "", so either becomes ''.
            sRes = sRes.Replace(parameter.ParameterName, $"'{Convert.ToString(parameter.Value).Replace("'", "''")}'")
        Next

        Return sRes
    End Function

#End Region

#Region "Check Existence"

    ''' <summary>
    ''' Check the existence of given table name on MySQL database
    ''' </summary>
    ''' <param name="TableName">The table name</param>
    ''' <param name="aMySQLConnection">The MySQL connection</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExistTable(TableName As String, aMySQLConnection As MySqlConnection) As Boolean
        ' The early Exit Function lines below return the function's default value, False, without
        ' running a query.
        Dim bRes As Boolean = False

        ' VB's Trim returns "" for Nothing, so a Nothing name is treated as blank.
        If Trim(TableName) = "" Then Exit Function
        If aMySQLConnection.State <> ConnectionState.Open Then Exit Function

        Try
            ' SCHEMA() is the connection's current default database. Both sides are trimmed and
            ' lower-cased, so " Orders" matches a table named orders.
            Dim sql As String = "SELECT 1 FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = SCHEMA() AND lcase(trim(TABLE_NAME)) = lcase(trim(@tableName))"

            Using command As New MySqlCommand(sql, aMySQLConnection)
                ' Uses the configured data timeout in seconds, or 300 when that setting is empty.
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                command.Parameters.AddWithValue("@tableName", TableName)
                Using reader As MySqlDataReader = command.ExecuteReader()
                    ' Any returned row means the table exists; the selected constant 1 is never
                    ' read.
                    If reader.Read Then
                        bRes = True
                    End If
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            ' On error the result stays False, which is the same answer as "not found".
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.ExistTable: " & TableName)
        End Try


        Return bRes
    End Function

    ''' <summary>
    ''' Check the existence of given column name on MySQL database table
    ''' </summary>
    ''' <param name="TableName">The table name</param>
    ''' <param name="ColumnName">The column name</param>
    ''' <param name="aMySQLConnection">The MySQL connection</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExistColumn(TableName As String, ColumnName As String, aMySQLConnection As MySqlConnection) As Boolean
        ' Blank names or a closed connection return False without querying.
        Dim bRes As Boolean = False

        ' Or evaluates both Trim calls; either blank name exits with False.
        If Trim(TableName) = "" Or Trim(ColumnName) = "" Then Exit Function
        If aMySQLConnection.State <> ConnectionState.Open Then Exit Function

        Try
            ' Table and column names are both compared trimmed and case-insensitively within the
            ' current schema.
            Dim sql As String = "SELECT 1 FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = SCHEMA() AND lcase(trim(TABLE_NAME)) = lcase(trim(@tableName)) AND lcase(trim(COLUMN_NAME)) = lcase(trim(@columnName))"

            Using command As New MySqlCommand(sql, aMySQLConnection)
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                command.Parameters.AddWithValue("@tableName", TableName)
                command.Parameters.AddWithValue("@columnName", ColumnName)
                Using reader As MySqlDataReader = command.ExecuteReader()
                    ' Any row means the column exists in that table.
                    If reader.Read Then
                        bRes = True
                    End If
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            ' The message names table.column; the result stays False.
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.ExistColumn: " & TableName & "." & ColumnName)
        End Try


        Return bRes
    End Function

    ''' <summary>
    ''' Check the existence of given stored procedure name on MySQL database
    ''' </summary>
    ''' <param name="StoredProcedureName">The stored procedure name</param>
    ''' <param name="aMySQLConnection">The MySQL connection</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExistStoredProcedure(StoredProcedureName As String, aMySQLConnection As MySqlConnection) As Boolean
        Dim bRes As Boolean = False

        ' A blank name or a closed connection returns False.
        If Trim(StoredProcedureName) = "" Then Exit Function
        If aMySQLConnection.State <> ConnectionState.Open Then Exit Function

        Try
            ' ROUTINE_TYPE is not filtered, so a stored function with this name also makes the
            ' method return True.
            Dim sql As String = "SELECT 1 FROM INFORMATION_SCHEMA.ROUTINES WHERE ROUTINE_SCHEMA = SCHEMA() AND lcase(trim(ROUTINE_NAME)) = lcase(trim(@routineName))"

            Using command As New MySqlCommand(sql, aMySQLConnection)
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                command.Parameters.AddWithValue("@routineName", StoredProcedureName)
                Using reader As MySqlDataReader = command.ExecuteReader()
                    If reader.Read Then
                        bRes = True
                    End If
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            ' On error the result stays False.
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.ExistStoredProcedure: " & StoredProcedureName)
        End Try
        Return bRes
    End Function

#End Region

#Region "Return the value of a field from the first record of a table"
    ''' <summary>
    ''' Return the value of a field from the first record of a table
    ''' </summary>
    ''' <param name="TableName">Name of table</param>
    ''' <param name="ColumnName">Name of field</param>
    ''' <param name="aMySQLConnection">MySQL Connection</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FieldValueFromTableRecord(TableName As String, ColumnName As String, aMySQLConnection As MySqlConnection) As String
        ' "" is returned for blank names, a closed connection, no rows, a NULL value and any error
        ' alike.
        Dim sRes As String = ""

        If Trim(TableName) = "" Or Trim(ColumnName) = "" Then Return sRes
        If aMySQLConnection.State <> ConnectionState.Open Then Return sRes

        Try
            ' The identifiers are concatenated into the SQL text, because only values can be bound
            ' as parameters. There is no ORDER BY, so the server decides which row comes first.
            Dim sql As String = "SELECT " & ColumnName & " FROM " & TableName & " LIMIT 1"

            Using command As New MySqlCommand(sql, aMySQLConnection)
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                Using reader As MySqlDataReader = command.ExecuteReader()
                    If reader.Read Then
                        ' DBNull becomes ""; any other type is turned into text by CStr.
                        sRes = If(IsDBNull(reader.GetValue(0)), "", CStr(reader.GetValue(0)))
                    End If
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.FieldValueFromTableRecord")
        End Try


        Return sRes
    End Function

    ''' <summary>
    ''' Return the value of a field from the table using defined condition
    ''' </summary>
    ''' <param name="TableName">Name of table</param>
    ''' <param name="ColumnName">Name of field</param>
    ''' <param name="IdColumnName">Name of condition field</param>
    ''' <param name="IdColumnValue">Value of condition field</param>
    ''' <param name="aMySQLConnection">MySQL Connection</param>
    ''' <param name="AdditionalCondition">Additional condition starting with AND operator</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FieldValueFromTableRecordById(TableName As String, ColumnName As String, IdColumnName As String, IdColumnValue As String, aMySQLConnection As MySqlConnection, Optional AdditionalCondition As String = "") As String
        ' Same result rules as FieldValueFromTableRecord; IdColumnName is not checked for blank.
        Dim sRes As String = ""

        If Trim(TableName) = "" Or Trim(ColumnName) = "" Then Return sRes
        If aMySQLConnection.State <> ConnectionState.Open Then Return sRes

        Try
            ' AdditionalCondition is appended as raw SQL after the id test. With ColumnName name,
            ' TableName t, IdColumnName code and "AND active=1", the query is "SELECT name FROM t
            ' WHERE code=@idValue AND active=1 LIMIT 1".
            Dim sql As String = "SELECT " & ColumnName & " FROM " & TableName & " WHERE " & IdColumnName & "=@idValue " & AdditionalCondition & " LIMIT 1"

            Using command As New MySqlCommand(sql, aMySQLConnection)
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                ' A Nothing id is sent as "", so it compares against an empty string, not against
                ' NULL.
                command.Parameters.AddWithValue("@idValue", If(IdColumnValue, ""))
                Using reader As MySqlDataReader = command.ExecuteReader()
                    If reader.Read Then
                        sRes = If(IsDBNull(reader.GetValue(0)), "", CStr(reader.GetValue(0)))
                    End If
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.FieldValueFromTableRecordById")
        End Try


        Return sRes
    End Function

    ''' <summary>
    ''' Return the value of a field from the table using defined condition
    ''' </summary>
    ''' <param name="TableName">Name of table</param>
    ''' <param name="ColumnName">Name of field</param>
    ''' <param name="IdColumnName1">Name of condition field 1</param>
    ''' <param name="IdColumnValue1">Value of condition field 1</param>
    ''' <param name="IdColumnName2">Name of condition field 2</param>
    ''' <param name="IdColumnValue2">Value of condition field 2</param>
    ''' <param name="aMySQLConnection">MySQL Connection</param>
    ''' <param name="AdditionalCondition">Additional condition starting with AND operator</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FieldValueFromTableRecordByTwoId(TableName As String, ColumnName As String, IdColumnName1 As String, IdColumnValue1 As String, IdColumnName2 As String, IdColumnValue2 As String, aMySQLConnection As MySqlConnection, Optional AdditionalCondition As String = "") As String
        ' Same as FieldValueFromTableRecordById, but both id conditions must hold.
        Dim sRes As String = ""

        If Trim(TableName) = "" Or Trim(ColumnName) = "" Then Return sRes
        If aMySQLConnection.State <> ConnectionState.Open Then Return sRes

        Try
            ' The two id tests are joined with "and", and AdditionalCondition follows them as raw
            ' SQL.
            Dim sql As String = "SELECT " & ColumnName & " FROM " & TableName & " WHERE " & IdColumnName1 & "=@idValue1 and " & IdColumnName2 & "=@idValue2 " & AdditionalCondition & " LIMIT 1"

            Using command As New MySqlCommand(sql, aMySQLConnection)
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                ' Nothing values for either id are sent as "".
                command.Parameters.AddWithValue("@idValue1", If(IdColumnValue1, ""))
                command.Parameters.AddWithValue("@idValue2", If(IdColumnValue2, ""))
                Using reader As MySqlDataReader = command.ExecuteReader()
                    If reader.Read Then
                        sRes = If(IsDBNull(reader.GetValue(0)), "", CStr(reader.GetValue(0)))
                    End If
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.FieldValueFromTableRecordByTwoId")
        End Try


        Return sRes
    End Function

#End Region

#Region "Return database charset, collation and table collations"

#Region "Return database charset"
    ''' <summary>
    ''' Return database charset for required database name
    ''' </summary>
    ''' <param name="aDatabaseName">Name of required database</param>
    ''' <param name="aMySQLConnection">MySQL Connection</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DatabaseCharset(aDatabaseName As String, aMySQLConnection As MySqlConnection) As String
        ' latin1 is returned when the connection is closed, no row comes back or an error occurs.
        ' A NULL result returns "" instead.
        Dim sRes As String = "latin1"

        If aMySQLConnection.State <> ConnectionState.Open Then Return sRes


        Try
            ' Depends on the stored procedure prc_get_db_def_charset_name in the connected
            ' database returning the charset in its first column.
            Dim sql As String = "call prc_get_db_def_charset_name(@databaseName)"

            Using command As New MySqlCommand(sql, aMySQLConnection)
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                command.Parameters.AddWithValue("@databaseName", Trim(aDatabaseName))
                Using reader As MySqlDataReader = command.ExecuteReader()
                    If reader.Read Then
                        ' The object from GetValue is converted to String implicitly on
                        ' assignment.
                        sRes = If(IsDBNull(reader.GetValue(0)), "", reader.GetValue(0))
                    End If
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.DatabaseCharset")
        End Try

        Return sRes
    End Function
#End Region

#Region "Return database collation"
    ''' <summary>
    ''' Return database collation for required database name
    ''' </summary>
    ''' <param name="aDatabaseName">Name of required database</param>
    ''' <param name="aMySQLConnection">MySQL Connection</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DatabaseCollation(aDatabaseName As String, aMySQLConnection As MySqlConnection) As String
        ' latin1_swedish_ci is returned when the connection is closed, no row comes back or an
        ' error occurs; a NULL result gives "".
        Dim sRes As String = "latin1_swedish_ci"

        If aMySQLConnection.State <> ConnectionState.Open Then Return sRes

        Try
            ' Depends on the stored procedure prc_get_db_def_coll_name returning the collation in
            ' its first column.
            Dim sql As String = "call prc_get_db_def_coll_name(@databaseName)"

            Using command As New MySqlCommand(sql, aMySQLConnection)
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                command.Parameters.AddWithValue("@databaseName", Trim(aDatabaseName))
                Using reader As MySqlDataReader = command.ExecuteReader()
                    If reader.Read Then
                        sRes = If(IsDBNull(reader.GetValue(0)), "", reader.GetValue(0))
                    End If
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.DatabaseCollation")
        End Try

        Return sRes
    End Function

#End Region

#Region "Return table collation"
    ''' <summary>
    ''' Return collation for required table name from database name
    ''' </summary>
    ''' <param name="aDatabaseName">Name of required table's database</param>
    ''' <param name="aTableName">Name of required table</param>
    ''' <param name="aMySQLConnection">MySQL Connection</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function TableCollation(aDatabaseName As String, aTableName As String, aMySQLConnection As MySqlConnection) As String
        ' This default matters to VelroroParameter, which converts text whenever the result equals
        ' latin1_swedish_ci. A failed lookup therefore still triggers that conversion.
        Dim sRes As String = "latin1_swedish_ci"

        If aMySQLConnection.State <> ConnectionState.Open Then Return sRes

        Try
            ' Depends on the stored procedure prc_get_table_coll_name taking the database and
            ' table names, both trimmed.
            Dim sql As String = "call prc_get_table_coll_name(@databaseName,@tableName)"

            Using command As New MySqlCommand(sql, aMySQLConnection)
                command.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout() = "", "300", ConnInfo.GetMySQLDataTimeout())
                command.Parameters.AddWithValue("@databaseName", Trim(aDatabaseName))
                command.Parameters.AddWithValue("@tableName", Trim(aTableName))
                Using reader As MySqlDataReader = command.ExecuteReader()
                    If reader.Read Then
                        sRes = If(IsDBNull(reader.GetValue(0)), "", reader.GetValue(0))
                    End If
                    reader.Close()
                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MySQL.DB.TableCollation")
        End Try

        Return sRes
    End Function

#End Region

#End Region

#Region "Datatable filling"
    ''' <summary>
    ''' Retorna un datatable apartir de un datareader
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
#End Region
    ''' <summary>
    ''' When cmd is supplied, sql is ignored and the command runs on its own Connection; conn is
    ''' only opened and closed here.
    ''' </summary>
    Public Shared Function GetDataTable(conn As MySqlConnection, Optional sql As String = "", Optional cmd As MySqlCommand = Nothing, Optional tableName As String = "") As DataTable
        ' A connection the caller opened stays open for the caller.
        Dim ownConn As Boolean = conn.State <> ConnectionState.Open
        ' A closed connection is opened here, and ownConn records that this method must close it.
        If ownConn Then
            conn.Open()
        End If

        Dim dt As DataTable = New DataTable
        ' A command built here is disposed in Finally; a command from the caller is left for the
        ' caller to dispose.
        Dim ownCmd As Boolean = IsNothing(cmd)
        If ownCmd Then
            cmd = New MySqlCommand(sql, conn)
        End If

        ' There is no Catch, so unlike the lookup methods, query errors reach the caller after the
        ' cleanup in Finally.
        Try
            Using reader As MySqlDataReader = cmd.ExecuteReader()
                ' DataTable.Load creates the columns from the reader's schema and copies every
                ' row.
                dt.Load(reader)
                reader.Close()
            End Using
        Finally
            If ownCmd Then
                cmd.Dispose()
            End If

            ' conn.State is treated as a Boolean: Closed is 0 and so False, and any other state is
            ' True. The connection is therefore closed only if this method opened it and it is not
            ' already closed.
            If ownConn AndAlso conn.State Then
                conn.Close()
            End If
        End Try

        Return dt
    End Function


#End Region

End Class
End Namespace
