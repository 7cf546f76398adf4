' Stores connection settings and details of the signed-in employee and company as string values in
' the Windows registry through RegistryAccess, with one shared getter or setter per value. Values
' are kept in two sections. A fixed "LAST CONNECTED COMPANY" section holds server, database, user,
' port, password, timeouts, menus, darid and paid. A section named by CustomerCompany holds
' everything per company. CustomerCompany is itself read from the fixed section, so it must be set
' before any per-company value is written. Otherwise those values are written under whatever
' section that property yields at the time. Each registry read or write sits in a Try block whose
' Catch reports the message through Exception.ExceptionMessage with a method tag, so the caller
' gets the local default instead of an exception; the CustomerCompany property has no such block.
Imports JalbeRa.Core
Imports MySql.Data.MySqlClient
Imports JalbeRa.MySQL.StoredProcedure
Imports System.Security.Cryptography

Namespace MySQL
Public Class ConnInfo
    ''' <summary>
    ''' Holds the last company name seen or set. The getter passes it as the default, so a missing
    ''' registry value keeps the held name instead of turning empty.
    ''' </summary>
    Private Shared sCustomerCompany As String


    ''' <summary>
    ''' Names the registry section for all per-company values. Both the getter and the setter use
    ''' the fixed section with no Try block, so registry exceptions here reach the caller. That
    ''' includes any accessor below that evaluates this property to build its RegistryAccess.
    ''' </summary>
    Public Shared Property CustomerCompany() As String
        Get
            ' Each read goes back to the registry rather than relying on the field, so a value
            ' written elsewhere is picked up; the field is refreshed as a side effect.
            Dim RegCompany As New Core.RegistryAccess("LAST CONNECTED COMPANY")
            sCustomerCompany = RegCompany.GetStringRegistryValue("CustomerCompany", sCustomerCompany)
            Return sCustomerCompany
        End Get
        Set(ByVal Value As String)
            Dim RegCompany As New Core.RegistryAccess("LAST CONNECTED COMPANY")
            ' The field is updated before the write, so it already holds the new name even if
            ' SetStringRegistryValue throws.
            sCustomerCompany = Value
            RegCompany.SetStringRegistryValue("CustomerCompany", sCustomerCompany)
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored server name, or an empty string when the value is missing or the read
    ''' fails, so callers should treat "" as not configured.
    ''' </summary>
    Public Shared Function GetMySQLServerFromWinReg() As String
        Dim RegMySqlServer As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim MySqlServer As String = ""
        Try
            MySqlServer = RegMySqlServer.GetStringRegistryValue("MySQLServer", "")
        Catch ex As System.Exception
            ' The error is reported, not rethrown; execution continues to the Return with
            ' MySqlServer still "". Every accessor below follows this pattern.
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMySQLServerFromWinReg")
        Finally
            RegMySqlServer = Nothing
        End Try
        Return MySqlServer
    End Function

    ''' <summary>
    ''' Overwrites the stored server name with aServer exactly as given, with no trimming or
    ''' validation. An empty string is stored as empty and later read back as "".
    ''' </summary>
    Public Shared Sub SetMySQLServerToWinReg(aServer As String)
        Dim RegMySQLServer As New Core.RegistryAccess("LAST CONNECTED COMPANY")
        Try
            RegMySQLServer.SetStringRegistryValue("MySQLServer", aServer)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetMySQLServerToWinReg")
        Finally
            RegMySQLServer = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the database name from the fixed section, or "" when it is missing or the read
    ''' fails.
    ''' </summary>
    Public Shared Function GetMySQLDatabaseFromWinReg() As String
        Dim RegMySQLDatabase As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim MySqlDatabase As String = ""
        Try
            MySqlDatabase = RegMySQLDatabase.GetStringRegistryValue("MySQLDatabase", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMySQLDatabaseFromWinReg")
        Finally
            RegMySQLDatabase = Nothing
        End Try
        Return MySqlDatabase
    End Function

    ''' <summary>
    ''' Stores the database name for the next GetMySQLDatabaseFromWinReg call. Failures are reported
    ''' and swallowed, so the caller cannot tell whether the write succeeded.
    ''' </summary>
    Public Shared Sub SetMySQLDatabaseToWinReg(aDatabase As String)
        Dim RegMySQLDatabase As New Core.RegistryAccess("LAST CONNECTED COMPANY")
        Try
            RegMySQLDatabase.SetStringRegistryValue("MySQLDatabase", aDatabase)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetMySQLDatabaseToWinReg")
        Finally
            RegMySQLDatabase = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The MySQL login user is kept in the fixed section with the server and database rather than
    ''' under the company section, so changing CustomerCompany does not change it.
    ''' </summary>
    Public Shared Function GetMySQLUserFromWinReg() As String
        Dim RegMySqlUser As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim MySqlUser As String = ""
        Try
            MySqlUser = RegMySqlUser.GetStringRegistryValue("MySQLUser", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMySQLUserFromWinReg")
        Finally
            RegMySqlUser = Nothing
        End Try
        Return MySqlUser
    End Function

    ''' <summary>
    ''' Writes the MySQL login user, paired with GetMySQLUserFromWinReg through the "MySQLUser"
    ''' value name.
    ''' </summary>
    Public Shared Sub SetMySQLUserToWinReg(aUser As String)
        Dim RegMySQLUser As New Core.RegistryAccess("LAST CONNECTED COMPANY")
        Try
            RegMySQLUser.SetStringRegistryValue("MySQLUser", aUser)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetMySQLUserToWinReg")
        Finally
            RegMySQLUser = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The port is kept as text. Any conversion to a number is left to the caller, and "" comes
    ''' back when nothing was stored or the read failed.
    ''' </summary>
    Public Shared Function GetMySQLPortFromWinReg() As String
        Dim RegMySqlPassword As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim MySqlPort As String = ""
        Try
            MySqlPort = RegMySqlPassword.GetStringRegistryValue("MySQLPort", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMySQLPortFromWinReg")
        Finally
            RegMySqlPassword = Nothing
        End Try
        Return MySqlPort
    End Function


    ''' <summary>
    ''' Reads the encrypted password and decrypts it with Simple3Des. The key is the Product text of
    ''' the entry assembly, so the result depends on which executable is running.
    ''' </summary>
    Public Shared Function GetMySQLPasswordFromWinReg() As String
        Dim RegMySqlPassword As New RegistryAccess("LAST CONNECTED COMPANY")
        ' The key and cryptor are built before the Try, so a failure in reading the product name
        ' or creating the cryptor is not caught here and reaches the caller.
        Dim key As String = AssemblyInfo.Product(System.Reflection.Assembly.GetEntryAssembly)
        Dim Cryptor As New Simple3Des(key)
        Dim EncryptedData As String
        Dim MySqlPassword As String = ""
        Try
            EncryptedData = RegMySqlPassword.GetStringRegistryValue("MySQLPassword", "")
            ' When no password is stored, the empty string is passed to DecryptData. If decryption
            ' throws, the Catch leaves MySqlPassword as "" and the final Return gives "".
            MySqlPassword = Cryptor.DecryptData(EncryptedData)
            ' Returning inside the Try still runs the Finally block before the caller receives the
            ' password.
            Return MySqlPassword
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMySQLPasswordFromWinReg")
        Finally
            RegMySqlPassword = Nothing
        End Try
        Return MySqlPassword
    End Function

    ''' <summary>
    ''' Saves the connect timeout in the fixed section as the caller's string, with no range check.
    ''' </summary>
    Public Shared Sub SetMySQLConnectTimeout(aConnectTimeout As String)
        Dim RegMySqlConnectTimeout As New RegistryAccess("LAST CONNECTED COMPANY")
        Try
            RegMySqlConnectTimeout.SetStringRegistryValue("ConnectTimeout", aConnectTimeout)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetMySQLConnectTimeout")
        Finally
            RegMySqlConnectTimeout = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the connect timeout text, or "" when it is absent or unreadable; a caller converting
    ''' it to a number must handle "".
    ''' </summary>
    Public Shared Function GetMySQLConnectTimeout() As String
        Dim RegMySqlConnectTimeout As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim MySqlConnectTimeout As String = ""
        Try
            MySqlConnectTimeout = RegMySqlConnectTimeout.GetStringRegistryValue("ConnectTimeout", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMySQLConnectTimeout")
        Finally
            RegMySqlConnectTimeout = Nothing
        End Try
        Return MySqlConnectTimeout
    End Function


    ''' <summary>
    ''' Stores the data timeout as text next to ConnectTimeout in the fixed section.
    ''' </summary>
    Public Shared Sub SetMySQLDataTimeout(aDataTimeout As String)
        Dim RegMySqlDataTimeout As New RegistryAccess("LAST CONNECTED COMPANY")
        Try
            RegMySqlDataTimeout.SetStringRegistryValue("DataTimeout", aDataTimeout)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetMySQLDataTimeout")
        Finally
            RegMySqlDataTimeout = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reads "DataTimeout" back, with the same "" default and error handling as the connect timeout
    ''' getter.
    ''' </summary>
    Public Shared Function GetMySQLDataTimeout() As String
        Dim RegMySqlDataTimeout As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim MySqlDataTimeout As String = ""
        Try
            MySqlDataTimeout = RegMySqlDataTimeout.GetStringRegistryValue("DataTimeout", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMySQLDataTimeout")
        Finally
            RegMySqlDataTimeout = Nothing
        End Try
        Return MySqlDataTimeout
    End Function


    ''' <summary>
    ''' Writes the port text that GetMySQLPortFromWinReg reads back.
    ''' </summary>
    Public Shared Sub SetMySQLPortToWinReg(aPort As String)
        Dim RegMySQLPort As New Core.RegistryAccess("LAST CONNECTED COMPANY")
        Try
            RegMySQLPort.SetStringRegistryValue("MySQLPort", aPort)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetMySQLPortToWinReg")
        Finally
            RegMySQLPort = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Connection status lives in the per-company section, so each company keeps its own status.
    ''' When nothing is stored, the registry default "2" is returned. When the read throws, the
    ''' initial "" is returned instead, so callers can see either value.
    ''' </summary>
    Public Shared Function GetConnStatusFromWinReg() As String
        Dim RegEmplStatus As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim Status As String = ""
        Try
            Status = RegEmplStatus.GetStringRegistryValue("connected_status", "2")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnStatusFromWinReg")
        Finally
            RegEmplStatus = Nothing
        End Try
        Return Status
    End Function

    ''' <summary>
    ''' Stores the status under the section CustomerCompany yields at this moment. Calling this
    ''' before CustomerCompany is set writes it under a different section.
    ''' </summary>
    Public Shared Sub SetConnStatusToWinReg(aStatus As String)
        Dim RegEmplStatus As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplStatus.SetStringRegistryValue("connected_status", aStatus)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnStatusToWinReg")
        Finally
            RegEmplStatus = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the raw "CompanyVisibleMainMenus" text from the fixed section, unparsed, or "" when
    ''' absent; splitting it into menu names is left to the caller.
    ''' </summary>
    Public Shared Function GetVisibleMainMenus() As String
        Dim RegEmplDisbMenu As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim VisibleMenu As String = ""
        Try
            VisibleMenu = RegEmplDisbMenu.GetStringRegistryValue("CompanyVisibleMainMenus", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetVisibleMainMenus")
        Finally
            RegEmplDisbMenu = Nothing
        End Try
        Return VisibleMenu
    End Function

    ''' <summary>
    ''' Works like the visible menu reader but for "CompanyDisabledMainMenus". The two strings are
    ''' independent values, and nothing here reconciles a menu that appears in both.
    ''' </summary>
    Public Shared Function GetDisabledMainMenus() As String
        Dim RegEmplDisbMenu As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim DisabledMenu As String = ""
        Try
            DisabledMenu = RegEmplDisbMenu.GetStringRegistryValue("CompanyDisabledMainMenus", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetDisabledMainMenus")
        Finally
            RegEmplDisbMenu = Nothing
        End Try
        Return DisabledMenu
    End Function

    ''' <summary>
    ''' darid comes from the fixed section, not the per-company one, and is "0" both when missing
    ''' and when the read fails. The characteristic accessors build their value names from it, so
    ''' changing it changes which stored characteristic values are found.
    ''' </summary>
    Public Shared Function GetConnEmplDaridFromWinReg() As String
        Dim RegEmplDarid As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim EmplDarid As String = "0"
        Try
            EmplDarid = RegEmplDarid.GetStringRegistryValue("connected_empl_darid", "0")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplDaridFromWinReg")
        Finally
            RegEmplDarid = Nothing
        End Try
        Return EmplDarid
    End Function

    ''' <summary>
    ''' Writes darid to the fixed section, where it stays unchanged when CustomerCompany changes.
    ''' </summary>
    Public Shared Sub SetConnEmplDaridToWinReg(aEmplDarid As String)
        Dim RegEmplDarid As New Core.RegistryAccess("LAST CONNECTED COMPANY")
        Try
            RegEmplDarid.SetStringRegistryValue("connected_empl_darid", aEmplDarid)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplDaridToWinReg")
        Finally
            RegEmplDarid = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' paid, like darid, sits in the fixed section and yields "0" when absent or on error.
    ''' </summary>
    Public Shared Function GetConnEmplPaidFromWinReg() As String
        Dim RegEmplDarid As New RegistryAccess("LAST CONNECTED COMPANY")
        Dim EmplPaid As String = "0"
        Try
            EmplPaid = RegEmplDarid.GetStringRegistryValue("connected_empl_paid", "0")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplPaidFromWinReg")
        Finally
            RegEmplDarid = Nothing
        End Try
        Return EmplPaid
    End Function

    ''' <summary>
    ''' Stores paid as passed; the matching getter reads the same "connected_empl_paid" value.
    ''' </summary>
    Public Shared Sub SetConnEmplPaidToWinReg(aEmplPaid As String)
        Dim RegEmplPaid As New Core.RegistryAccess("LAST CONNECTED COMPANY")
        Try
            RegEmplPaid.SetStringRegistryValue("connected_empl_paid", aEmplPaid)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplPaidToWinReg")
        Finally
            RegEmplPaid = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Unlike darid and paid, uid is kept per company and falls back to "".
    ''' </summary>
    Public Shared Function GetConnEmplUidFromWinReg() As String
        Dim RegEmplUid As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplUid As String = ""
        Try
            EmplUid = RegEmplUid.GetStringRegistryValue("connected_empl_uid", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplUidFromWinReg")
        Finally
            RegEmplUid = Nothing
        End Try
        Return EmplUid
    End Function

    ''' <summary>
    ''' Writes uid to the current company's section. CustomerCompany is read from the registry when
    ''' this RegistryAccess is built, before the Try, so a failure there is not caught.
    ''' </summary>
    Public Shared Sub SetConnEmplUidToWinReg(aEmplUid As String)
        Dim RegEmplUid As New Core.RegistryAccess(CustomerCompany)
        Try
            RegEmplUid.SetStringRegistryValue("connected_empl_uid", aEmplUid)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplUidToWinReg")
        Finally
            RegEmplUid = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the signed-in user name for the current company, or "" when absent.
    ''' </summary>
    Public Shared Function GetConnUserFromWinReg() As String
        Dim RegUser As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim User As String = ""
        Try
            User = RegUser.GetStringRegistryValue("connected_user", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnUserFromWinReg")
        Finally
            RegUser = Nothing
        End Try
        Return User
    End Function

    ''' <summary>
    ''' Stores the user name under the current company's section.
    ''' </summary>
    Public Shared Sub SetConnUserToWinReg(aUser As String)
        Dim RegUser As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegUser.SetStringRegistryValue("connected_user", aUser)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnUserToWinReg")
        Finally
            RegUser = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the employee name for the current company, or "" when it is not stored.
    ''' </summary>
    Public Shared Function GetConnEmplNameFromWinReg() As String
        Dim RegEmplName As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplName As String = ""
        Try
            EmplName = RegEmplName.GetStringRegistryValue("connected_empl_name", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplNameFromWinReg")
        Finally
            RegEmplName = Nothing
        End Try
        Return EmplName
    End Function

    ''' <summary>
    ''' Writes the employee name per company; GetConnEmplNameFromWinReg reads it back.
    ''' </summary>
    Public Shared Sub SetConnEmplNameToWinReg(aEmplName As String)
        Dim RegEmplName As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplName.SetStringRegistryValue("connected_empl_name", aEmplName)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplNameToWinReg")
        Finally
            RegEmplName = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the surname, with the same per-company section and "" default as the name.
    ''' </summary>
    Public Shared Function GetConnEmplSurnameFromWinReg() As String
        Dim RegEmplSurname As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplSurname As String = ""
        Try
            EmplSurname = RegEmplSurname.GetStringRegistryValue("connected_empl_surname", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplSurnameFromWinReg")
        Finally
            RegEmplSurname = Nothing
        End Try
        Return EmplSurname
    End Function

    ''' <summary>
    ''' Stores the surname; name and surname are separate values and are never combined here.
    ''' </summary>
    Public Shared Sub SetConnEmplSurnameToWinReg(aEmplSurname As String)
        Dim RegEmplSurname As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplSurname.SetStringRegistryValue("connected_empl_surname", aEmplSurname)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplSurnameToWinReg")
        Finally
            RegEmplSurname = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' The colour is kept as text and is "" when absent; any conversion to a colour is up to the
    ''' caller.
    ''' </summary>
    Public Shared Function GetConnEmplColorFromWinReg() As String
        Dim RegEmplColor As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplColor As String = ""
        Try
            EmplColor = RegEmplColor.GetStringRegistryValue("connected_empl_color", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplColorFromWinReg")
        Finally
            RegEmplColor = Nothing
        End Try
        Return EmplColor
    End Function

    ''' <summary>
    ''' Stores the colour text unchanged under the current company.
    ''' </summary>
    Public Shared Sub SetConnEmplColorToWinReg(aEmplColor As String)
        Dim RegEmplColor As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplColor.SetStringRegistryValue("connected_empl_color", aEmplColor)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplColorToWinReg")
        Finally
            RegEmplColor = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns store paid, with "0" for a missing, empty or whitespace-only value. The value is
    ''' read twice: the first read is trimmed and only tested, and the second is returned untrimmed.
    ''' For example, a stored "  " gives "0", while a stored " 7" passes the test and comes back as
    ''' " 7".
    ''' </summary>
    Public Shared Function GetConnEmplStorePaidFromWinReg(Optional Conn As MySqlConnection = Nothing, Optional ByVal darid As Integer = 0) As String
        Dim RegEmplStorePaid As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplStorePaid As String = "0"
        Try
            EmplStorePaid = If(Trim(RegEmplStorePaid.GetStringRegistryValue("connected_empl_store_paid", "0")) = "", "0", RegEmplStorePaid.GetStringRegistryValue("connected_empl_store_paid", "0"))
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplStorePaidFromWinReg")
        Finally
            RegEmplStorePaid = Nothing
        End Try
        Return EmplStorePaid
    End Function

    ''' <summary>
    ''' Stores store paid. Writing "" or spaces here still reads back as "0" through the getter
    ''' above.
    ''' </summary>
    Public Shared Sub SetConnEmplStorePaidToWinReg(aEmplStorePaid As String)
        Dim RegEmplStorePaid As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplStorePaid.SetStringRegistryValue("connected_empl_store_paid", aEmplStorePaid)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplStorePaidToWinReg")
        Finally
            RegEmplStorePaid = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the store name from the per-company section, or "" when absent.
    ''' </summary>
    Public Shared Function GetConnEmplStoreNameFromWinReg() As String
        Dim RegEmplStoreName As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplStoreName As String = ""
        Try
            EmplStoreName = RegEmplStoreName.GetStringRegistryValue("connected_empl_store_name", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplStoreNameFromWinReg")
        Finally
            RegEmplStoreName = Nothing
        End Try
        Return EmplStoreName
    End Function

    ''' <summary>
    ''' Writes the store name under the current company.
    ''' </summary>
    Public Shared Sub SetConnEmplStoreNameToWinReg(aEmplStoreName As String)
        Dim RegEmplStoreName As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplStoreName.SetStringRegistryValue("connected_empl_store_name", aEmplStoreName)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplStoreNameToWinReg")
        Finally
            RegEmplStoreName = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Both the local initial value and the registry default are "0", so callers get "0" rather
    ''' than "" whether the value is missing or the read fails.
    ''' </summary>
    Public Shared Function GetConnEmplOrderNumberToCenterFromWinReg() As String
        Dim RegEmplFaOrderNumberToCenter As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplOrderNumberToCenterValue As String = "0"
        Try
            EmplOrderNumberToCenterValue = RegEmplFaOrderNumberToCenter.GetStringRegistryValue("connected_empl_order_number_to_center", "0")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplOrderNumberToCenterFromWinReg")
        Finally
            RegEmplFaOrderNumberToCenter = Nothing
        End Try
        Return EmplOrderNumberToCenterValue
    End Function


    ''' <summary>
    ''' Stores the order number value as text in the per-company section.
    ''' </summary>
    Public Shared Sub SetConnEmplOrderNumberToCenterToWinReg(aEmplOrderNumberToCenterValue As String)
        Dim RegEmplFaOrderNumberToCenter As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplFaOrderNumberToCenter.SetStringRegistryValue("connected_empl_order_number_to_center", aEmplOrderNumberToCenterValue)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplOrderNumberToCenterToWinReg")
        Finally
            RegEmplFaOrderNumberToCenter = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the textual item search flag as text, or "0" when absent or on error. The meaning of
    ''' other values is decided by the callers.
    ''' </summary>
    Public Shared Function GetConnEmplUseItemsTextualSearchFromWinReg() As String
        Dim RegEmplFaUseItemsTextualSearch As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplUseItemsTextualSearchValue As String = "0"
        Try
            EmplUseItemsTextualSearchValue = RegEmplFaUseItemsTextualSearch.GetStringRegistryValue("connected_empl_use_items_textual_search", "0")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplUseItemsTextualSearchFromWinReg")
        Finally
            RegEmplFaUseItemsTextualSearch = Nothing
        End Try
        Return EmplUseItemsTextualSearchValue
    End Function


    ''' <summary>
    ''' Writes the textual search flag text unchanged.
    ''' </summary>
    Public Shared Sub SetConnEmplUseItemsTextualSearchToWinReg(aEmplUseItemsTextualSearchValue As String)
        Dim RegEmplFaUseItemsTextualSearch As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplFaUseItemsTextualSearch.SetStringRegistryValue("connected_empl_use_items_textual_search", aEmplUseItemsTextualSearchValue)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplUseItemsTextualSearchToWinReg")
        Finally
            RegEmplFaUseItemsTextualSearch = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns wof paid, or "0" when absent and on error.
    ''' </summary>
    Public Shared Function GetConnEmplWofPaidFromWinReg() As String
        Dim RegEmplStorePaid As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplStorePaid As String = "0"
        Try
            EmplStorePaid = RegEmplStorePaid.GetStringRegistryValue("connected_empl_wof_paid", "0")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplWofPaidFromWinReg")
        Finally
            RegEmplStorePaid = Nothing
        End Try
        Return EmplStorePaid
    End Function

    ''' <summary>
    ''' Writes the "connected_empl_wof_paid" value, which is separate from
    ''' "connected_empl_store_paid".
    ''' </summary>
    Public Shared Sub SetConnEmplWofPaidToWinReg(aEmplStorePaid As String)
        Dim RegEmplStorePaid As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplStorePaid.SetStringRegistryValue("connected_empl_wof_paid", aEmplStorePaid)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplWofPaidToWinReg")
        Finally
            RegEmplStorePaid = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the wof name from the per-company section, with a "" default.
    ''' </summary>
    Public Shared Function GetConnEmplWofNameFromWinReg() As String
        Dim RegEmplStoreName As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplStoreName As String = ""
        Try
            EmplStoreName = RegEmplStoreName.GetStringRegistryValue("connected_empl_wof_name", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplWofNameFromWinReg")
        Finally
            RegEmplStoreName = Nothing
        End Try
        Return EmplStoreName
    End Function

    ''' <summary>
    ''' Writes "connected_empl_wof_name" under the current company.
    ''' </summary>
    Public Shared Sub SetConnEmplWofNameToWinReg(aEmplStoreName As String)
        Dim RegEmplStoreName As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplStoreName.SetStringRegistryValue("connected_empl_wof_name", aEmplStoreName)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplWofNameToWinReg")
        Finally
            RegEmplStoreName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" both when absent and on error, unlike the paid values, which default to "0". A
    ''' caller testing for "0" will therefore not see an unset value here.
    ''' </summary>
    Public Shared Function GetConnEmplSupervisorCanCloneFromWinReg() As String
        Dim RegEmplSupervisorCanClone As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplSupervisorCanClone As String = ""
        Try
            EmplSupervisorCanClone = RegEmplSupervisorCanClone.GetStringRegistryValue("connected_empl_supervisor_can_clone", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmpSupervisorCanCloneFromWinReg")
        Finally
            RegEmplSupervisorCanClone = Nothing
        End Try
        Return EmplSupervisorCanClone
    End Function


    ''' <summary>
    ''' Writes the supervisor clone value; whatever text is passed is stored verbatim.
    ''' </summary>
    Public Shared Sub SetConnEmplSupervisorCanCloneToWinReg(aEmplWriteOffStorePaid As String)
        Dim RegEmplWriteOffStorePaid As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplWriteOffStorePaid.SetStringRegistryValue("connected_empl_supervisor_can_clone", aEmplWriteOffStorePaid)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplSupervisorCanCloneToWinReg")
        Finally
            RegEmplWriteOffStorePaid = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The registry default is "0" but the local initial value is "". A missing value therefore
    ''' gives "0", while a failed read gives "".
    ''' </summary>
    Public Shared Function GetConnEmplWriteOffStorePaidFromWinReg() As String
        Dim RegEmplWriteOffStorePaid As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplWriteOffStorePaid As String = ""
        Try
            EmplWriteOffStorePaid = RegEmplWriteOffStorePaid.GetStringRegistryValue("connected_empl_write_off_store_paid", "0")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplWriteOffStorePaidFromWinReg")
        Finally
            RegEmplWriteOffStorePaid = Nothing
        End Try
        Return EmplWriteOffStorePaid
    End Function


    ''' <summary>
    ''' Writes the write-off store paid value under the current company.
    ''' </summary>
    Public Shared Sub SetConnEmplWriteOffStorePaidToWinReg(aEmplWriteOffStorePaid As String)
        Dim RegEmplWriteOffStorePaid As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplWriteOffStorePaid.SetStringRegistryValue("connected_empl_write_off_store_paid", aEmplWriteOffStorePaid)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplWriteOffStorePaidToWinReg")
        Finally
            RegEmplWriteOffStorePaid = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the write-off store name, with a "" default.
    ''' </summary>
    Public Shared Function GetConnEmplWriteOffStoreNameFromWinReg() As String
        Dim RegEmplWriteOffStoreName As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplWriteOffStoreName As String = ""
        Try
            EmplWriteOffStoreName = RegEmplWriteOffStoreName.GetStringRegistryValue("connected_empl_write_off_store_name", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplWriteOffStoreNameFromWinReg")
        Finally
            RegEmplWriteOffStoreName = Nothing
        End Try
        Return EmplWriteOffStoreName
    End Function

    ''' <summary>
    ''' Stores the write-off store name per company.
    ''' </summary>
    Public Shared Sub SetConnEmplWriteOffStoreNameToWinReg(aEmplWriteOffStoreName As String)
        Dim RegEmplWriteOffStoreName As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplWriteOffStoreName.SetStringRegistryValue("connected_empl_write_off_store_name", aEmplWriteOffStoreName)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplStoreNameToWinReg")
        Finally
            RegEmplWriteOffStoreName = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same split defaults as the write-off store paid getter: "0" when absent and "" when
    ''' the read throws.
    ''' </summary>
    Public Shared Function GetConnEmplPostStorePaidFromWinReg() As String
        Dim RegEmplWriteOffStorePaid As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplWriteOffStorePaid As String = ""
        Try
            EmplWriteOffStorePaid = RegEmplWriteOffStorePaid.GetStringRegistryValue("connected_empl_post_store_paid", "0")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplPostStorePaidFromWinReg")
        Finally
            RegEmplWriteOffStorePaid = Nothing
        End Try
        Return EmplWriteOffStorePaid
    End Function


    ''' <summary>
    ''' Writes the post store paid value under the current company.
    ''' </summary>
    Public Shared Sub SetConnEmplPostStorePaidToWinReg(aEmplWriteOffStorePaid As String)
        Dim RegEmplWriteOffStorePaid As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplWriteOffStorePaid.SetStringRegistryValue("connected_empl_post_store_paid", aEmplWriteOffStorePaid)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplPostStorePaidToWinReg")
        Finally
            RegEmplWriteOffStorePaid = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the post store name, with a "" default.
    ''' </summary>
    Public Shared Function GetConnEmplPostStoreNameFromWinReg() As String
        Dim RegEmplWriteOffStoreName As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplWriteOffStoreName As String = ""
        Try
            EmplWriteOffStoreName = RegEmplWriteOffStoreName.GetStringRegistryValue("connected_empl_post_store_name", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplPostStoreNameFromWinReg")
        Finally
            RegEmplWriteOffStoreName = Nothing
        End Try
        Return EmplWriteOffStoreName
    End Function

    ''' <summary>
    ''' Stores the post store name per company.
    ''' </summary>
    Public Shared Sub SetConnEmplPostStoreNameToWinReg(aEmplWriteOffStoreName As String)
        Dim RegEmplWriteOffStoreName As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplWriteOffStoreName.SetStringRegistryValue("connected_empl_post_store_name", aEmplWriteOffStoreName)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplStoreNameToWinReg")
        Finally
            RegEmplWriteOffStoreName = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Reads "connected_empl_employee_division", the same value that
    ''' GetConnEmplCompDivisionFromWinReg reads and both division setters write. The two getter and
    ''' setter pairs are therefore interchangeable.
    ''' </summary>
    Public Shared Function GetConnEmplDivisionFromWinReg() As String
        Dim RegEmplDivision As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplDivision As String = ""
        Try
            EmplDivision = RegEmplDivision.GetStringRegistryValue("connected_empl_employee_division", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplDivision")
        End Try
        Return EmplDivision
    End Function

    ''' <summary>
    ''' Writing here also changes what GetConnEmplCompDivisionFromWinReg returns.
    ''' </summary>
    Public Shared Sub SetConnEmplDivisionToWinReg(aEmplDivision As String)
        Dim RegEmplDivision As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplDivision.SetStringRegistryValue("connected_empl_employee_division", aEmplDivision)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplDivisionToWinReg")
        Finally
            RegEmplDivision = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Looks up a characteristic value stored by SetConnEmplCharacToWinReg. The value name is
    ''' darid, ChType and ChAdd joined with no separator; for darid "12", ChType "A" and ChAdd "B"
    ''' the name is "12AB". The result is "" when nothing is stored, and it is typed Object but
    ''' holds a string.
    ''' </summary>
    Public Shared Function GetConnEmplCharacFromWinReg(ChType As String, ChAdd As String) As Object
        Dim RegEmplCharac As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplCharac As Object = ""
        Try
            ' darid is read from the fixed section on every call, so the name follows the current
            ' darid even though the value itself lives in the per-company section.
            EmplCharac = RegEmplCharac.GetStringRegistryValue(ConnInfo.GetConnEmplDaridFromWinReg() + ChType + ChAdd, "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplCharacFromWinReg")
        Finally
            RegEmplCharac = Nothing
        End Try
        Return EmplCharac
    End Function

    ''' <summary>
    ''' Asks the server for a characteristic value and stores it in the registry under the same
    ''' darid+ChType+ChAdd name the getter uses. GetConnEmplCharacFromWinReg can then return it
    ''' without a database call. The StoredProcedure is created before the Try, so errors in
    ''' constructing it reach the caller.
    ''' </summary>
    Public Shared Sub SetConnEmplCharacToWinReg(Conn As Connection, ChType As String, ChAdd As String)
        Dim RegEmplCharac As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Dim StoredProc As New StoredProcedure(Conn, "prc_user_charac_value")
        Dim ProcParam As SQLParameterParts
        ' Execute fills this dictionary, keyed by parameter name, so the output can be read back
        ' as DtblDS("o_value").
        Dim DtblDS As New Dictionary(Of String, MySqlParameter)

        Try
            ' Each parameter block sets every field of ProcParam, so no value from the previous
            ' parameter carries into the next AddParam call.
            ProcParam.name = "p_darid"
            ProcParam.direction = ParameterDirection.Input
            ProcParam.size = 0
            ProcParam.scale = 0
            ProcParam.precision = 0
            ProcParam.type = MySqlDbType.Int32
            ' darid comes back from the registry as a string even though the parameter is declared
            ' Int32; when none was saved, the registry default "0" is passed.
            ProcParam.value = ConnInfo.GetConnEmplDaridFromWinReg
            StoredProc.AddParam(ProcParam)

            ProcParam.name = "p_type"
            ProcParam.direction = ParameterDirection.Input
            ProcParam.size = 255
            ProcParam.scale = 0
            ProcParam.precision = 0
            ProcParam.type = MySqlDbType.VarChar
            ProcParam.value = ChType
            StoredProc.AddParam(ProcParam)

            ProcParam.name = "p_charac_add"
            ProcParam.direction = ParameterDirection.Input
            ProcParam.size = 255
            ProcParam.scale = 0
            ProcParam.precision = 0
            ProcParam.type = MySqlDbType.VarChar
            ProcParam.value = ChAdd
            StoredProc.AddParam(ProcParam)

            ProcParam.name = "p_values_on"
            ProcParam.direction = ParameterDirection.Input
            ProcParam.size = 255
            ProcParam.scale = 0
            ProcParam.precision = 0
            ProcParam.type = MySqlDbType.VarChar
            ' A fixed literal is sent as p_values_on on every call; it is not taken from the
            ' caller.
            ProcParam.value = "Taip,T"
            StoredProc.AddParam(ProcParam)

            ' This output parameter has no input value; the procedure sets it, and Execute exposes
            ' it in DtblDS.
            ProcParam.name = "o_value"
            ProcParam.direction = ParameterDirection.Output
            ProcParam.size = 0
            ProcParam.scale = 0
            ProcParam.precision = 0
            ProcParam.type = MySqlDbType.Int32
            ProcParam.value = Nothing
            StoredProc.AddParam(ProcParam)
            StoredProc.Execute(DtblDS)
            ' If o_value comes back as DBNull, ToString gives "" and that empty string is stored.
            ' If the "o_value" key is absent, the lookup throws and the error is reported without
            ' any registry write.
            Dim CharacValue As String = DtblDS("o_value").Value.ToString
            ' The write comes last, so any earlier failure leaves the previously stored value in
            ' place.
            RegEmplCharac.SetStringRegistryValue(ConnInfo.GetConnEmplDaridFromWinReg() + ChType + ChAdd, CharacValue)

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplCharacToWinReg")
        Finally
            RegEmplCharac = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the main company name from the per-company section, or "" when absent; it is
    ''' distinct from the connected employee's company name further down.
    ''' </summary>
    Public Shared Function GetMainCompNameFromWinReg() As String
        Dim RegMainCompName As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplDivision As String = ""
        Try
            EmplDivision = RegMainCompName.GetStringRegistryValue("main_company_name", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMainCompNameFromWinReg")
        Finally
            RegMainCompName = Nothing
        End Try
        Return EmplDivision
    End Function

    ''' <summary>
    ''' Stores the main company name under the current company.
    ''' </summary>
    Public Shared Sub SetMainCompNameToWinReg(aMainCompName As String)
        Dim RegMainCompName As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegMainCompName.SetStringRegistryValue("main_company_name", aMainCompName)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetMainCompNameToWinReg")
        Finally
            RegMainCompName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the main company code, with a "" default.
    ''' </summary>
    Public Shared Function GetMainCompCodeFromWinReg() As String
        Dim RegMainCompCode As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplCompCode As String = ""
        Try
            EmplCompCode = RegMainCompCode.GetStringRegistryValue("main_company_code", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMainCompCodeFromWinReg")
        Finally
            RegMainCompCode = Nothing
        End Try
        Return EmplCompCode
    End Function

    ''' <summary>
    ''' Writes the main company code per company.
    ''' </summary>
    Public Shared Sub SetMainCompCodeToWinReg(aMainCompCode As String)
        Dim RegMainCompCode As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegMainCompCode.SetStringRegistryValue("main_company_code", aMainCompCode)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetMainCompCodeToWinReg")
        Finally
            RegMainCompCode = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the main company address, with a "" default.
    ''' </summary>
    Public Shared Function GetMainCompAddrFromWinReg() As String
        Dim RegMainCompAddress As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplCompAddress As String = ""
        Try
            EmplCompAddress = RegMainCompAddress.GetStringRegistryValue("main_company_address", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetMainCompAddrFromWinReg")
        Finally
            RegMainCompAddress = Nothing
        End Try
        Return EmplCompAddress
    End Function

    ''' <summary>
    ''' Stores the main company address under the current company.
    ''' </summary>
    Public Shared Sub SetMainCompAddrToWinReg(aMainCompAddress As String)
        Dim RegMainCompAddress As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegMainCompAddress.SetStringRegistryValue("main_company_address", aMainCompAddress)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetMainCompAddrToWinReg")
        Finally
            RegMainCompAddress = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the connected employee's company name, stored under "connected_empl_company_name"
    ''' and separate from "main_company_name".
    ''' </summary>
    Public Shared Function GetConnEmplCompNameFromWinReg() As String
        Dim RegEmplCompName As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplCompName As String = ""
        Try
            EmplCompName = RegEmplCompName.GetStringRegistryValue("connected_empl_company_name", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplCompNameFromWinReg")
        Finally
            RegEmplCompName = Nothing
        End Try
        Return EmplCompName
    End Function

    ''' <summary>
    ''' Stores the employee's company name per company.
    ''' </summary>
    Public Shared Sub SetConnEmplCompNameToWinReg(aEmplCompName As String)
        Dim RegEmplCompName As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplCompName.SetStringRegistryValue("connected_empl_company_name", aEmplCompName)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplCompNameToWinReg")
        Finally
            RegEmplCompName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the employee's company code, with a "" default.
    ''' </summary>
    Public Shared Function GetConnEmplCompCodeFromWinReg() As String
        Dim RegEmplCompCode As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplCompCode As String = ""
        Try
            EmplCompCode = RegEmplCompCode.GetStringRegistryValue("connected_empl_company_code", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplCompCodeFromWinReg")
        Finally
            RegEmplCompCode = Nothing
        End Try
        Return EmplCompCode
    End Function

    ''' <summary>
    ''' Writes the employee's company code under the current company.
    ''' </summary>
    Public Shared Sub SetConnEmplCompCodeToWinReg(aEmplCompCode As String)
        Dim RegEmplCompCode As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplCompCode.SetStringRegistryValue("connected_empl_company_code", aEmplCompCode)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplCompCodeToWinReg")
        Finally
            RegEmplCompCode = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the employee's company address, with a "" default.
    ''' </summary>
    Public Shared Function GetConnEmplCompAddrFromWinReg() As String
        Dim RegEmplCompAddress As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplCompAddress As String = ""
        Try
            EmplCompAddress = RegEmplCompAddress.GetStringRegistryValue("connected_empl_company_address", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplCompAddrFromWinReg")
        Finally
            RegEmplCompAddress = Nothing
        End Try
        Return EmplCompAddress
    End Function

    ''' <summary>
    ''' Writes the employee's company address under the current company.
    ''' </summary>
    Public Shared Sub SetConnEmplCompAddrToWinReg(aEmplCompAddress As String)
        Dim RegEmplCompAddress As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplCompAddress.SetStringRegistryValue("connected_empl_company_address", aEmplCompAddress)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplCompAddrToWinReg")
        Finally
            RegEmplCompAddress = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shares the division value with GetConnEmplDivisionFromWinReg, using the same value name and
    ''' the same "" default.
    ''' </summary>
    Public Shared Function GetConnEmplCompDivisionFromWinReg() As String
        Dim RegEmplCompDivision As New RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplCompDivision As String = ""
        Try
            EmplCompDivision = RegEmplCompDivision.GetStringRegistryValue("connected_empl_employee_division", "")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetConnEmplCompDivisionFromWinReg")
        Finally
            RegEmplCompDivision = Nothing
        End Try
        Return EmplCompDivision
    End Function

    ''' <summary>
    ''' Writes the shared division value, which GetConnEmplDivisionFromWinReg also reads.
    ''' </summary>
    Public Shared Sub SetConnEmplCompDivisionToWinReg(aEmplCompDivision As String)
        Dim RegEmplCompDivision As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplCompDivision.SetStringRegistryValue("connected_empl_employee_division", aEmplCompDivision)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetConnEmplCompDivisionToWinReg")
        Finally
            RegEmplCompDivision = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns a culture name, or the default "lt-LT" when nothing is stored. On a read failure the
    ''' initial "" is returned instead, so callers that turn it into a culture should handle the
    ''' empty string.
    ''' </summary>
    Public Shared Function GetCompanyLanguageFromWinReg() As String
        Dim RegEmplCompDivision As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Dim EmplCompDivision As String = ""
        Try
            EmplCompDivision = RegEmplCompDivision.GetStringRegistryValue("company_language", "lt-LT")
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.GetCompanyLanguageFromWinReg")
        Finally
            RegEmplCompDivision = Nothing
        End Try
        Return EmplCompDivision
    End Function

    ''' <summary>
    ''' Stores the company language per company; the value is not checked to be a valid culture
    ''' name.
    ''' </summary>
    Public Shared Sub SetCompanyLanguageToWinReg(aCompanyLanguage As String)
        Dim RegEmplCompDivision As New Core.RegistryAccess(ConnInfo.CustomerCompany)
        Try
            RegEmplCompDivision.SetStringRegistryValue("company_language", aCompanyLanguage)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "MySQL.ConnInfo.SetCompanyLanguageToWinReg")
        Finally
            RegEmplCompDivision = Nothing
        End Try
    End Sub
End Class
End Namespace
