' Holds, as one value-type record, the name, type, value and sizing details needed to describe a
' MySQL command parameter.
Imports MySql.Data.MySqlClient
Imports JalbeRa.Core
Imports System.Data

Namespace MySQL
    Public Structure SQLParameterParts
        Dim name As String
        Dim direction As ParameterDirection
        Dim size As Integer
        Dim scale As Integer
        Dim precision As Integer
        Dim type As MySqlDbType
        Dim value As Object
    End Structure
End Namespace
