Imports JalbeRa.Core
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms

Namespace MySQL
    ''' <summary>
    ''' MySQL prisijungimo uzklausos
    ''' </summary>
    ''' <remarks>
    ''' Jei ConnFromWinReg = false, reikia ivesti serverio, duomenu bazes, userio ir jo passwordo parametrus
    ''' </remarks>
    Public Class Connection
        ''' <summary>
        ''' Cached connection settings. Each property getter re-reads the registry and overwrites
        ''' its field, and each setter writes both the field and the registry. Connect,
        ''' ReconnectWithConnectTimeout and SetCompanyData build connection strings from these
        ''' fields, not from the properties, so they see whatever value was last read or written.
        ''' </summary>
        Private sServer As String
        Private sDatabase As String
        Private sUser As String
        Private sPassword As String
        Private sPort As String
        ''' <summary>
        ''' Login fills the employee and store fields directly from its queries, without going
        ''' through the property setters. SetUserInfoToWinReg then copies them into the registry
        ''' through ConnInfo. sEmplPaid, sEmplStorePaid and sEmplStoreName are assigned only in
        ''' Login.
        ''' </summary>
        Private sEmplDarid As String
        Private sEmplPaid As String
        Private sEmplUid As String
        Private sEmplName As String
        Private sEmplSurname As String
        Private sEmplColor As String
        Private sEmplStorePaid As String
        Private sEmplStoreName As String
        Private sMission As String
        Private sCustomerCompany As String
        Private sCompanyVisibleMainMenus As String
        Private sCompanyDisabledMainMenus As String
        Private sConnectTimeout As String
        Private sDataTimeout As String
        ''' <summary>
        ''' Created unopened, so ConnState, ActiveConnection and Disconnect can use it before
        ''' Connect runs. Connect and ReconnectWithConnectTimeout replace it with a new instance
        ''' instead of changing the existing one.
        ''' </summary>
        Private conn As New MySqlConnection()
        ''' <summary>
        ''' Only the Debug property reads or writes this flag; nothing else in the class uses it.
        ''' </summary>
        Private bDebug As Boolean = False

        ''' <summary>
        ''' Tiesioginio prisijungimo konstruktorius
        ''' </summary>
        ''' <param name="ConnFromWinReg">Parodo, ar nuskaityt iš windows registro</param>
        Public Sub New(Optional ConnFromWinReg As Boolean = True,
                       Optional aServer As String = "",
                       Optional aDatabase As String = "",
                       Optional aUser As String = "",
                       Optional aPassword As String = "",
                       Optional aPort As String = "")
            ' Server, database, user and port come from ConnInfo helpers. The password comes from
            ' this class's own Password getter, which decrypts the MySQLPassword value stored
            ' under LAST CONNECTED COMPANY. If decryption fails, the getter returns "" and Connect
            ' then refuses to open.
            If (ConnFromWinReg) Then
                sServer = ConnInfo.GetMySQLServerFromWinReg()
                sDatabase = ConnInfo.GetMySQLDatabaseFromWinReg()
                sUser = ConnInfo.GetMySQLUserFromWinReg()
                sPassword = Password
                sPort = ConnInfo.GetMySQLPortFromWinReg()
            Else
                ' Each value goes through its property setter, so it is cached in the field and
                ' also persisted under LAST CONNECTED COMPANY, replacing the last stored values.
                ' The password is stored only after passing through Simple3Des.EncryptData.
                Me.Server = aServer
                Me.Database = aDatabase
                Me.User = aUser
                Me.Password = aPassword
                Me.Port = aPort
            End If

            ' The Boolean result is discarded here. Unlike the other two constructors, this one
            ' does not load company or employee data after a successful connect.
            Me.Connect()
        End Sub

        ''' <summary>
        ''' Konstruktorius, prisijungiant iš komandines eilutes
        ''' </summary>
        Public Sub New(args As ObjectModel.ReadOnlyCollection(Of String))
            ' With zero or one item the constructor returns with conn closed and no settings
            ' written. Otherwise items 0 to 5 are read unconditionally as server, database, user,
            ' password, port and EmplDarid; a seventh item, if present, becomes Mission.
            If args.Count <= 1 Then Exit Sub
            With args
                Me.Server = .Item(0).ToString
                Me.Database = .Item(1).ToString
                Me.User = .Item(2).ToString
                Me.Password = .Item(3).ToString
                Me.Port = .Item(4).ToString
                Me.EmplDarid = .Item(5).ToString
                If .Count > 6 Then Me.Mission = .Item(6).ToString
            End With
            ' SetCustomerCompany must run first because the EmplUid, EmplName and EmplSurname
            ' setters used by SetEmployee open the registry key named by CustomerCompany.
            ' SetCompanyData relies on the fields the setters above have already cached.
            If Connect() Then
                SetCustomerCompany()
                SetEmployee()
                SetCompanyData()
            End If
        End Sub

        ''' <summary>
        ''' Konstruktorius, prisijungiant iš komandines eilutes
        ''' </summary>
        Public Sub New(args As String())
            ' Element 0 is skipped and server starts at args(1), matching an array whose first
            ' element is the program path. Example: an array of 7 elements sets everything except
            ' Mission, while an array of 8 elements also sets Mission from args(7).
            If args.Count <= 1 Then Exit Sub
            Me.Server = args(1).ToString
            Me.Database = args(2).ToString
            Me.User = args(3).ToString
            Me.Password = args(4).ToString
            Me.Port = args(5).ToString
            Me.EmplDarid = args(6).ToString
            If args.Count > 7 Then Me.Mission = args(7).ToString
            If Connect() Then
                SetCustomerCompany()
                SetEmployee()
                SetCompanyData()
            End If
        End Sub

        ''' <summary>
        ''' MySQL parametras - OS vartotojo kompanijos pavadinimas
        ''' </summary>
        Public Property CustomerCompany As String
            Get
                ' The cached field is never returned as is; every read goes back to the registry.
                ' This value is also the registry key name for the per-company employee
                ' properties, so changing it redirects where EmplUid, EmplName, EmplSurname and
                ' EmplColor are read and written.
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sCustomerCompany = reg.GetStringRegistryValue("CustomerCompany", ConnInfo.CustomerCompany)
                Return sCustomerCompany
            End Get

            Set(value As String)
                ' Written by SetCustomerCompany from the catalogue_login company column on every
                ' command-line start.
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sCustomerCompany = value
                reg.SetStringRegistryValue("CustomerCompany", value)
            End Set
        End Property

        ''' <summary>
        ''' MySQL parametras - kompanijos regedit user''s sekcijos "Hidden Visible Menus" sekcijos pavadinimas
        ''' </summary>
        Public Property CompanyVisibleMainMenus As String
            Get
                ' SetCustomerCompany fills this from catalogue_cytano.visible_menus for the
                ' current company and mission, and sets it to "" when that table does not exist.
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sCompanyVisibleMainMenus = reg.GetStringRegistryValue("CompanyVisibleMainMenus", "")
                Return sCompanyVisibleMainMenus
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sCompanyVisibleMainMenus = value
                reg.SetStringRegistryValue("CompanyVisibleMainMenus", value)
            End Set
        End Property

        ''' <summary>
        ''' MySQL parametras - kompanijos regedit user''s sekcijos "Hidden Invisible Menus" sekcijos pavadinimas
        ''' </summary>
        Public Property CompanyDisabledMainMenus As String
            Get
                ' Filled the same way as CompanyVisibleMainMenus, but from the disabled_menus
                ' column.
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sCompanyDisabledMainMenus = reg.GetStringRegistryValue("CompanyDisabledMainMenus", "")
                Return sCompanyDisabledMainMenus
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sCompanyDisabledMainMenus = value
                reg.SetStringRegistryValue("CompanyDisabledMainMenus", value)
            End Set
        End Property

        ''' <summary>
        ''' MySQL parametras - serverio adresas
        ''' </summary>
        Public Property Server As String
            Get
                ' Reading this property also refreshes sServer from the registry, so a later
                ' Connect uses the stored value instead of one set earlier in memory.
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sServer = reg.GetStringRegistryValue("MySQLServer", "")
                Return sServer
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sServer = value
                reg.SetStringRegistryValue("MySQLServer", sServer)
            End Set
        End Property

        ''' <summary>
        ''' MySQL parametras - duomenu bazes pavadinimas
        ''' </summary>
        Public Property Database As String
            Get
                ' Same pattern as Server: reading the property refreshes sDatabase.
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sDatabase = reg.GetStringRegistryValue("MySQLDatabase", "")
                Return sDatabase
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sDatabase = value
                reg.SetStringRegistryValue("MySQLDatabase", sDatabase)
            End Set
        End Property

        ''' <summary>
        ''' MySQL parametras - vartotojo vardas
        ''' </summary>
        Public Property User As String
            Get
                ' Same pattern as Server: reading the property refreshes sUser.
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sUser = reg.GetStringRegistryValue("MySQLUser", "")
                Return sUser
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sUser = value
                reg.SetStringRegistryValue("MySQLUser", sUser)
            End Set
        End Property

        ''' <summary>
        ''' MySQL parametras - vartotojo slaptazodis
        ''' </summary>
        Public Property Password As String
            Get
                ' The decryption key is the entry assembly's product name, so a password stored by
                ' an application with one product name is read back only by an application with
                ' the same product name. On any exception the error is reported and "" is
                ' returned, leaving sPassword as it was.
                Try
                    Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                    Dim pswd As String, enc As String, regpassword As String
                    enc = AssemblyInfo.Product(System.Reflection.Assembly.GetEntryAssembly)
                    Dim TripleDes As New Simple3Des(enc)
                    regpassword = reg.GetStringRegistryValue("MySQLPassword", "")
                    sPassword = TripleDes.DecryptData(regpassword)
                    pswd = sPassword
                    Return pswd
                Catch ex As System.Exception
                    Exception.ExceptionMessage(ex.Message, "JalbeRa.Password.Get")
                    Return ""
                End Try
            End Get
            Set(value As String)
                ' sPassword receives the plain value before encryption is attempted. If encryption
                ' or the registry write throws, the field has still changed but the registry keeps
                ' its old value.
                Try
                    Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                    Dim enc As String = AssemblyInfo.Product(System.Reflection.Assembly.GetEntryAssembly)
                    Dim TripleDes As New Simple3Des(enc)
                    sPassword = value
                    reg.SetStringRegistryValue("MySQLPassword", TripleDes.EncryptData(value))
                Catch ex As System.Exception
                    Exception.ExceptionMessage(ex.Message, "JalbeRa.Password.Set")
                End Try
            End Set
        End Property

        ''' <summary>
        ''' MySQL parametras - portas
        ''' </summary>
        Public Property Port As String
            Get
                ' Connect does not check Port for blank, so an empty value is placed into the
                ' connection string as "port=;".
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sPort = reg.GetStringRegistryValue("MySQLPort", "")
                Return sPort
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sPort = value
                reg.SetStringRegistryValue("MySQLPort", sPort)
            End Set
        End Property

        ''' <summary>
        ''' Stored as text. Connect sets it from a server-side parameter, falling back to "300".
        ''' ReconnectWithConnectTimeout puts it into "Connection Timeout=" and refuses to connect
        ''' when it is blank.
        ''' </summary>
        Public Property ConnectTimeout As String
            Get
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sConnectTimeout = reg.GetStringRegistryValue("ConnectTimeout", "")
                Return sConnectTimeout
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sConnectTimeout = value
                reg.SetStringRegistryValue("ConnectTimeout", sConnectTimeout)
            End Set
        End Property

        ''' <summary>
        ''' Set by Connect with the same "300" fallback and then copied into ConnInfo. The command
        ''' timeouts in this class are read back from ConnInfo.GetMySQLDataTimeout, not from this
        ''' property.
        ''' </summary>
        Public Property DataTimeout As String
            Get
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sDataTimeout = reg.GetStringRegistryValue("DataTimeout", "")
                Return sDataTimeout
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sDataTimeout = value
                reg.SetStringRegistryValue("DataTimeout", sDataTimeout)
            End Set
        End Property


        ''' <summary>
        ''' MySQL prisijungimas
        ''' </summary>
        Public ReadOnly Property ActiveConnection As MySqlConnection
            Get
                ' Opens conn on demand whenever it is not Open, which includes Closed and Broken.
                ' It uses conn's current connection string, which is empty until Connect has built
                ' one. On failure, Application.Exit only asks the message loops to close and then
                ' returns, so the caller still receives a fresh unopened connection instead of an
                ' exception.
                Try
                    If Me.ConnState <> ConnectionState.Open Then conn.Open()
                Catch
                    Application.Exit()
                    Return New MySqlConnection
                End Try

                Return conn
            End Get
        End Property

        ''' <summary>
        ''' The names the callers use for ActiveConnection
        ''' </summary>
        Public ReadOnly Property Connection As MySqlConnection
            Get
                ' Connection and Ctx both delegate to ActiveConnection, so each access may open
                ' the connection.
                Return ActiveConnection
            End Get
        End Property

        Public ReadOnly Property Ctx As MySqlConnection
            Get
                Return ActiveConnection
            End Get
        End Property

        ''' <summary>
        ''' MySQL prisijungimo busenos statusas
        ''' </summary>
        Public ReadOnly Property ConnState As ConnectionState
            Get
                ' Assigning to the property name sets its return value, which is the current state
                ' of conn.
                ConnState = conn.State
            End Get
        End Property

        ''' <summary>
        ''' Stored under LAST CONNECTED COMPANY. The other employee properties below are stored
        ''' under the key named by CustomerCompany, so this id survives a company change while they
        ''' do not.
        ''' </summary>
        Public Property EmplDarid As String
            Get
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sEmplDarid = reg.GetStringRegistryValue("connected_empl_darid", "")
                Return sEmplDarid
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sEmplDarid = value
                reg.SetStringRegistryValue("connected_empl_darid", sEmplDarid)
            End Set
        End Property

        Public Property EmplUid As String
            Get
                ' The key name comes from the CustomerCompany getter, so each get or set here
                ' performs an extra registry read first.
                Dim reg As New RegistryAccess(CustomerCompany, "", "", "")
                sEmplUid = reg.GetStringRegistryValue("connected_empl_uid", "")
                Return sEmplUid
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess(CustomerCompany, "", "", "")
                sEmplUid = value
                reg.SetStringRegistryValue("connected_empl_uid", sEmplUid)
            End Set
        End Property

        ''' <summary>
        ''' Written by SetEmployee from dar.d_var. Login fills only the field and does not call this
        ''' setter.
        ''' </summary>
        Public Property EmplName As String
            Get
                Dim reg As New RegistryAccess(CustomerCompany, "", "", "")
                sEmplName = reg.GetStringRegistryValue("connected_empl_name", "")
                Return sEmplName
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess(CustomerCompany, "", "", "")
                sEmplName = value
                reg.SetStringRegistryValue("connected_empl_name", sEmplName)
            End Set
        End Property

        ''' <summary>
        ''' Written by SetEmployee from dar.d_pav.
        ''' </summary>
        Public Property EmplSurname As String
            Get
                Dim reg As New RegistryAccess(CustomerCompany, "", "", "")
                sEmplSurname = reg.GetStringRegistryValue("connected_empl_surname", "")
                Return sEmplSurname
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess(CustomerCompany, "", "", "")
                sEmplSurname = value
                reg.SetStringRegistryValue("connected_empl_surname", sEmplSurname)
            End Set
        End Property

        ''' <summary>
        ''' No method in this class calls this setter; Login stores tscColor only in sEmplColor, and
        ''' SetUserInfoToWinReg passes it to ConnInfo.
        ''' </summary>
        Public Property EmplColor As String
            Get
                Dim reg As New RegistryAccess(CustomerCompany, "", "", "")
                sEmplColor = reg.GetStringRegistryValue("connected_empl_color", "")
                Return sEmplColor
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess(CustomerCompany, "", "", "")
                sEmplColor = value
                reg.SetStringRegistryValue("connected_empl_color", sEmplColor)
            End Set
        End Property

        ''' <summary>
        ''' Used by SetCustomerCompany as the second key, next to company_cd, when reading
        ''' catalogue_cytano.
        ''' </summary>
        Public Property Mission As String
            Get
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sMission = reg.GetStringRegistryValue("Mission", "")
                Return sMission
            End Get

            Set(value As String)
                Dim reg As New RegistryAccess("LAST CONNECTED COMPANY", "", "", "")
                sMission = value
                reg.SetStringRegistryValue("Mission", sMission)
            End Set
        End Property


        ''' <summary>
        ''' Parodo, ar aktyvuotas programos debug rezimas
        ''' </summary>
        Public Property Debug As Boolean
            Get
                ' Defaults to False and affects nothing inside this class.
                Return bDebug
            End Get
            Set(value As Boolean)
                bDebug = value
            End Set
        End Property

        ''' <summary>
        ''' Gauna OS vartotojo kompanijos pavadinima
        ''' </summary>
        Private Sub SetCustomerCompany()
            ' Each step writes to the registry as it goes. An exception part way through is
            ' reported and leaves earlier values stored, for example a new company name together
            ' with the previous company's menu lists.
            Try
                CustomerCompany = Trim(MySQL.DB.FieldValueFromTableRecord("catalogue_login", "company", Me.ActiveConnection))
                ' When the table is absent, both menu lists are cleared so lists from a previously
                ' connected company do not remain in the registry.
                If DB.ExistTable("catalogue_cytano", ActiveConnection) Then
                    CompanyVisibleMainMenus = Trim(DB.FieldValueFromTableRecordByTwoId("catalogue_cytano", "visible_menus", "company_cd", CustomerCompany, "mission", Mission, ActiveConnection, ""))
                    CompanyDisabledMainMenus = Trim(DB.FieldValueFromTableRecordByTwoId("catalogue_cytano", "disabled_menus", "company_cd", CustomerCompany, "mission", Mission, ActiveConnection, ""))
                Else
                    CompanyVisibleMainMenus = ""
                    CompanyDisabledMainMenus = ""
                End If
            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.Connection.SetCustomerCompany")
            End Try
        End Sub

        ''' <summary>
        ''' Gauna prisijungusio vartotojo duomenis
        ''' </summary>
        Private Sub SetEmployee()
            Try
                ' Three separate single-field lookups of the same non-deleted dar row by darid.
                ' Each result is trimmed and passed through Charc_swli before being stored under
                ' the current company's registry key.
                EmplUid = Charc_swli(Trim(DB.FieldValueFromTableRecordById("dar", "useris", "darid", EmplDarid, Me.ActiveConnection, "AND del_date is null")))
                EmplName = Charc_swli(Trim(DB.FieldValueFromTableRecordById("dar", "d_var", "darid", EmplDarid, Me.ActiveConnection, "AND del_date is null")))
                EmplSurname = Charc_swli(Trim(DB.FieldValueFromTableRecordById("dar", "d_pav", "darid", EmplDarid, Me.ActiveConnection, "AND del_date is null")))
            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.Connection.SetEmployee")
            End Try
        End Sub

        ''' <summary>
        ''' Gauna aktyvios kompanijos duomenis
        ''' </summary>
        Private Sub SetCompanyData()
            Try
                ' Builds its own connection string from the cached fields, where Chr(59) is the
                ' semicolon separator. Unlike ReconnectWithConnectTimeout, it adds no Connection
                ' Timeout. MainCompanyData runs before CompanyData(EmplDarid).
                Dim inf As New Info.Company("server=" & sServer & Chr(59) &
                                            "database=" & sDatabase & Chr(59) &
                                            "uid=" & sUser & Chr(59) &
                                            "password=" & sPassword & Chr(59) &
                                            "port=" & sPort & Chr(59) &
                                            "charset=utf8;convert zero datetime=True",
                                            EmplDarid)
                inf.MainCompanyData()
                inf.CompanyData(EmplDarid)
            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.Connection.SetCompanyData")
            End Try
        End Sub

        ''' <summary>
        ''' Irasome i winreg dar ir pan. vartotojo duomenys
        ''' </summary>
        Private Sub SetUserInfoToWinReg()
            ' Called from Login after the store lookups, so the store fields already hold either
            ' the sandeliai match or "" and "nepriskirtas".
            Dim reg As New RegistryAccess(CustomerCompany, "", "", "")
            Try
                Try
                    With reg
                        ConnInfo.SetConnEmplDaridToWinReg(sEmplDarid)
                        ConnInfo.SetConnEmplPaidToWinReg(sEmplPaid)
                        ConnInfo.SetConnEmplNameToWinReg(sEmplName)
                        ConnInfo.SetConnEmplSurnameToWinReg(sEmplSurname)
                        ConnInfo.SetConnEmplColorToWinReg(sEmplColor)
                        ConnInfo.SetConnEmplStorePaidToWinReg(sEmplStorePaid)
                        ConnInfo.SetConnEmplStoreNameToWinReg(sEmplStoreName)
                    End With
                Catch ex As System.Exception
                    Exception.ExceptionMessage(ex.Message, "MySQL.Connection.SetUserInfoToWinReg")
                End Try
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Irasome i winreg vartotojo permissionai
        ''' </summary>
        Private Sub SetUserPermissionsToWinReg()
            Dim reg As New RegistryAccess(CustomerCompany, "", "", "")

            ' The procedure runs only if it exists. It uses conn directly rather than
            ' ActiveConnection, so it relies on Login having left the connection open.
            If Not DB.ExistStoredProcedure("tsc_prc_fill_executives_permissions", conn) Then Exit Sub
            ' IIf returns an Object holding a string, which is converted to Integer on assignment.
            ' The stored value is the DataTimeout that Connect pushed into ConnInfo, or "300" when
            ' none is stored.
            Dim cmd As New MySqlCommand("call tsc_prc_fill_executives_permissions(@darid)", conn) With {
                .CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout = "", "300", ConnInfo.GetMySQLDataTimeout)
            }
            ' The darid is read back from the registry, where SetUserInfoToWinReg wrote it just
            ' before this call.
            cmd.Parameters.AddWithValue("@darid", ConnInfo.GetConnEmplDaridFromWinReg)

            Try
                Using reader As MySqlDataReader = cmd.ExecuteReader
                    If reader.Read() Then
                        With reg
                            ' The two flags are concatenated into one string. For example,
                            ' is_supervisor 1 and a NULL can_clone give "10". Every NULL column in
                            ' this row, including the store names, becomes "0".
                            Dim IsSupervisor As String = If(IsDBNull(reader.Item("is_supervisor")), "0", reader.Item("is_supervisor"))
                            Dim CanClone As String = If(IsDBNull(reader.Item("can_clone")), "0", reader.Item("can_clone"))

                            ConnInfo.SetConnEmplSupervisorCanCloneToWinReg(IsSupervisor & CanClone)
                            ConnInfo.SetConnEmplWriteOffStorePaidToWinReg(If(IsDBNull(reader.Item("wo_store_paid")), "0", reader.Item("wo_store_paid")))
                            ConnInfo.SetConnEmplWriteOffStoreNameToWinReg(If(IsDBNull(reader.Item("wo_store_name")), "0", reader.Item("wo_store_name")))
                            ConnInfo.SetConnEmplPostStorePaidToWinReg(If(IsDBNull(reader.Item("post_store_paid")), "0", reader.Item("post_store_paid")))
                            ConnInfo.SetConnEmplPostStoreNameToWinReg(If(IsDBNull(reader.Item("post_store_name")), "0", reader.Item("post_store_name")))
                        End With
                    End If
                    reader.Close()
                End Using
            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.Connection.SetUserPermissionsToWinReg")
            End Try
        End Sub

        ''' <summary>
        ''' Sudaro prisijungimo eilute iš komandines eilutes parametru
        ''' </summary>
        ''' <param name="args"></param>
        Private Function ConnectionStringFromCommandLineParameters(args As String()) As Object
            With args
                ConnectionStringFromCommandLineParameters = ""
                ' Index 0 is skipped. Indexes 1 to 5 become server, database, uid, password and
                ' port, and a semicolon follows only indexes 1 to 4. Example:
                ' {"app","h","db","u","p","3306","7"} gives
                ' "server=h;database=db;uid=u;password=p;port=3306", and the seventh element
                ' contributes nothing.
                For loopX As Integer = 0 To .Count - 1
                    ConnectionStringFromCommandLineParameters += _
                        IIf(loopX = 1, "server=", _
                        IIf(loopX = 2, "database=", _
                        IIf(loopX = 3, "uid=", _
                        IIf(loopX = 4, "password=", _
                        IIf(loopX = 5, "port=", "")))))
                    ConnectionStringFromCommandLineParameters += IIf(loopX = 1 Or loopX = 2 Or loopX = 3 Or loopX = 4 Or loopX = 5, args(loopX).ToString, "")
                    ConnectionStringFromCommandLineParameters += IIf(loopX = 1 Or loopX = 2 Or loopX = 3 Or loopX = 4, ";", "")
                Next
            End With
        End Function


        ''' <summary>
        ''' Gauna prisijungimo eilute
        ''' </summary>
        ''' <param name="args"></param>
        ''' <param name="company"></param>
        Function GetConnectionString(args As String(), Optional company As String = "") As Object
            ' Two fixed company keys, matched after trimming and lowercasing, return built-in
            ' connection strings. A blank company builds the string from args. Any other company
            ' returns "".
            GetConnectionString = ""
            If LCase(Trim(company)) = "galvovio" Then
                GetConnectionString = "server=203.0.113.10;database=aivaserveris;uid=aivaserveris;password=<password>;port=3306;charset=utf8;convert zero datetime=True"
            ElseIf LCase(Trim(company)) = "brivarix" Then
                GetConnectionString = "server=catalog.example;database=9001_brivarix;uid=brivarix;password=<password>;port=3306;charset=utf8;convert zero datetime=True"
            ElseIf Trim(company) = "" Then
                GetConnectionString = ConnectionStringFromCommandLineParameters(args)
            End If
        End Function

        ''' <summary>
        ''' MySQL prisijungimas
        ''' </summary>
        Function Connect() As Boolean
            ' If conn is already open, the method returns True immediately without rereading the
            ' timeouts or reconnecting. If server, database, user or password is blank, it returns
            ' False with no error shown.
            Connect = False
            Try
                '--- jeigu prisijungta
                If conn.State = ConnectionState.Open Then
                    Return True
                End If

                '--- visi parametrai suvesti
                If Trim(sServer) = "" _
                    Or Trim(sDatabase) = "" _
                    Or Trim(sUser) = "" _
                    Or Trim(sPassword) = "" _
                    Then Exit Function

                ' The first open uses the driver's default connect timeout. It only needs to read
                ' the timeout parameters, after which the connection is rebuilt.
                conn = New MySqlConnection("server=" & sServer & Chr(59) &
                                           "database=" & sDatabase & Chr(59) &
                                           "uid=" & sUser & Chr(59) &
                                           "password=" & sPassword & Chr(59) &
                                           "port=" & sPort & Chr(59) &
                                           "charset=utf8;Convert Zero Datetime=True")
                conn.Open()

                ' These are session variables, so they apply only to this first session. The
                ' connection opened by ReconnectWithConnectTimeout starts a new session.
                Dim cmd As New MySqlCommand("Set net_write_timeout=300; Set net_read_timeout=300", conn) With {.CommandTimeout = 300}
                cmd.ExecuteNonQuery()

                If conn.State = ConnectionState.Open Then
                    ' Reads a per-employee setting using the darid stored in the registry. "", "0"
                    ' and "NULL" all map to "300". For example, "45" becomes ConnectTimeout "45"
                    ' and then "Connection Timeout=45" on reconnect.
                    Dim tscTime As String = VelroroParameter.GetParameter(conn, "nudTimeToWaitForConnectionToOpen", ConnInfo.GetConnEmplDaridFromWinReg, "")
                    If Trim(tscTime) = "" Or Trim(tscTime) = "0" Or Trim(tscTime) = "NULL" Then
                        ConnectTimeout = "300"
                    Else
                        ConnectTimeout = tscTime
                    End If
                    tscTime = VelroroParameter.GetParameter(conn, "nudTimeToWaitForDataFromDBRetrieving", ConnInfo.GetConnEmplDaridFromWinReg, "")
                    If Trim(tscTime) = "" Or Trim(tscTime) = "0" Or Trim(tscTime) = "NULL" Then
                        DataTimeout = "300"
                    Else
                        DataTimeout = tscTime
                    End If
                    ' Publishes the value so that every command built in this class, and anything
                    ' else reading ConnInfo.GetMySQLDataTimeout, uses it as the CommandTimeout.
                    ConnInfo.SetMySQLDataTimeout(DataTimeout)

                    ' The result of Connect on this path is whether the rebuilt connection opened.
                    Return ReconnectWithConnectTimeout()
                End If
            Catch ex As System.Exception
                ' Any failure shows the message and requests shutdown, and Connect returns its
                ' initial False.
                MessageBox.Show("Neprisijungta. Programa išsijungs.", "Klaida", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
            End Try
        End Function

        ''' <summary>
        ''' MySQL ir programos ryšio atkurimas su žinoma laukimo trukme
        ''' </summary>
        Private Function ReconnectWithConnectTimeout()
            ' The existing connection is closed first. ConnectTimeout is read from the registry
            ' through its getter and must not be blank; otherwise the method returns False and
            ' leaves conn closed. On an open failure the error is reported, False is returned, and
            ' conn is left as the new unopened instance.
            ReconnectWithConnectTimeout = False
            Try
                If conn.State = ConnectionState.Open Then conn.Close()

                '--- visi parametrai suvesti
                If Trim(sServer) = "" _
                    Or Trim(sDatabase) = "" _
                    Or Trim(sUser) = "" _
                    Or Trim(sPassword) = "" _
                    Or Trim(ConnectTimeout) = "" _
                    Then Exit Function

                conn = New MySqlConnection("server=" & sServer & Chr(59) &
                                           "database=" & sDatabase & Chr(59) &
                                           "uid=" & sUser & Chr(59) &
                                           "password=" & sPassword & Chr(59) &
                                           "port=" & sPort & Chr(59) &
                                           "Connection Timeout=" & ConnectTimeout & Chr(59) &
                                           "charset=utf8;Convert Zero Datetime=True")
                conn.Open()

                ReconnectWithConnectTimeout = (conn.State = ConnectionState.Open)
            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.Connection.ReconnectWithConnectTimeout")
            End Try
        End Function

        ''' <summary>
        ''' MySQL prisijungimas
        ''' </summary>
        Function Login(Optional user As String = "", Optional pswd As String = "", Optional darid As Integer = -1) As Boolean
            ' If already connected, Connect returns True at once, so Login does not reread the
            ' timeouts.
            If Not Connect() Then
                Login = False
                Exit Function
            End If

            Dim cmd As MySqlCommand

            ' When darid is given, the user and password are ignored. Otherwise both are trimmed,
            ' lowercased and passed through Charc_lisw. useris is compared lowercased and trimmed,
            ' but pswd is compared as stored, so stored passwords must already be in that
            ' transformed form.
            If darid <> -1 Then
                cmd = New MySqlCommand(String.Format("Select darid, paid, d_var, d_pav, tscColor FROM dar WHERE darid='{0}' AND dar.del_date IS NULL", darid), conn) With {
                                       .CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout = "", "300", ConnInfo.GetMySQLDataTimeout)
                                       }
            Else
                cmd = New MySqlCommand("Select darid, paid, d_var, d_pav, tscColor FROM dar WHERE lcase(trim(useris))=@user AND pswd=@pswd AND dar.del_date IS NULL", conn) With {
                                       .CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout = "", "300", ConnInfo.GetMySQLDataTimeout)
                                       }
                cmd.Parameters.AddWithValue("@user", Charc_lisw(LCase(Trim(user))))
                cmd.Parameters.AddWithValue("@pswd", Charc_lisw(LCase(Trim(pswd))))
            End If

            Try
                Using reader As MySqlDataReader = cmd.ExecuteReader
                    ' Only the first matching row is used. With no row, Login returns False and no
                    ' registry values change.
                    If reader.Read() Then
                        Try
                            ' NULL darid and paid become "0", and a NULL d_var falls back to the
                            ' user argument. These go into the fields only; the registry is
                            ' updated later, through SetUserInfoToWinReg.
                            sEmplDarid = If(IsDBNull(reader.Item("darid")), "0", reader.Item("darid"))
                            sEmplPaid = If(IsDBNull(reader.Item("paid")), "0", reader.Item("paid"))
                            sEmplName = Charc_swli(If(IsDBNull(reader.Item("d_var")), user, reader.Item("d_var")))
                            sEmplSurname = Charc_swli(If(IsDBNull(reader.Item("d_pav")), "", reader.Item("d_pav")))
                            sEmplColor = If(IsDBNull(reader.Item("tscColor")), "", reader.Item("tscColor"))
                            ' The reader must be closed before the next command runs on the same
                            ' connection, because a MySqlConnection allows only one open data
                            ' reader at a time.
                            reader.Close()

                            '--- Gauname work-rašiklyje priskirtą sandeli
                            Dim sqlwork As String = "select paid, pavad" &
                                            " from sandeliai" &
                                            " where sandeliai.del_date is null" &
                                            " and sandeliai.sakt = 1" &
                                            " and trim(ifnull(sandeliai.pavad, '')) <> ''" &
                                            " and sandeliai.stipas = 3" &
                                            " and exists(select 1 from dar" &
                                            " where dar.del_date is null" &
                                            " and dar.darid = @darid" &
                                            " and lcase(trim(ifnull(dar.sandeliai, ''))) <> 'not'" &
                                            " and locate(concat(';', trim(cast(sandeliai.paid as char(100))), ';'), concat(';', trim(dar.sandeliai), ';')) > 0)" &
                                            " limit 1"
                            ' A store qualifies when it is not deleted, has sakt 1, stipas 3 and a
                            ' non-blank pavad, and its paid appears as a whole ';'-delimited entry
                            ' in the employee's dar.sandeliai, unless that value is 'not'.
                            ' Example: "4;12" becomes ";4;12;", which contains ";12;" but not
                            ' ";1;". Limit 1 has no ORDER BY, so the choice among several matches
                            ' is not fixed.
                            Using cmdwork As New MySqlCommand(sqlwork, conn)
                                cmdwork.Parameters.AddWithValue("@darid", sEmplDarid)
                                cmdwork.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout = "", "300", ConnInfo.GetMySQLDataTimeout)
                                Using readerwork As MySqlDataReader = cmdwork.ExecuteReader
                                    If readerwork.Read Then
                                        sEmplStorePaid = If(IsDBNull(readerwork.Item("paid")), "", readerwork.Item("paid"))
                                        sEmplStoreName = Charc_swli(If(IsDBNull(readerwork.Item("pavad")), "", readerwork.Item("pavad")))
                                    Else
                                        ' With no qualifying store, the paid value is empty and
                                        ' the name is set to "nepriskirtas".
                                        sEmplStorePaid = ""
                                        sEmplStoreName = "nepriskirtas"
                                    End If
                                    readerwork.Close()
                                End Using
                            End Using

                            '--- Gauname nurašomą sandelį, jeigu vykdoma nurašymo aplikacija
                            If LCase(Trim(AssemblyInfo.Product(System.Reflection.Assembly.GetEntryAssembly))) = "materialwritedown" Or
                                LCase(Trim(AssemblyInfo.Product(System.Reflection.Assembly.GetEntryAssembly))) = "writedownproduction" Then
                                ' This runs only when the entry assembly's product name is one of
                                ' the two write-down names. A missing row stores 0 and "" in the
                                ' registry, so a previous user's values are overwritten.
                                Dim tscWOPaid As Integer = 0
                                Dim tscWOName As String = ""
                                Dim sql As String = "call prc_get_wof_paid_name(@darid)"
                                Using cmdstorewo As New MySqlCommand(sql, conn)
                                    cmdstorewo.Parameters.AddWithValue("@darid", sEmplDarid.ToString)
                                    cmdstorewo.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout = "", "300", ConnInfo.GetMySQLDataTimeout)
                                    Using readerstorewo As MySqlDataReader = cmdstorewo.ExecuteReader
                                        If readerstorewo.Read Then
                                            ' A non-NULL value is converted to Integer on
                                            ' assignment.
                                            tscWOPaid = If(IsDBNull(readerstorewo.Item("wo_store_paid")), 0, readerstorewo.Item("wo_store_paid"))
                                            tscWOName = Charc_swli(If(IsDBNull(readerstorewo.Item("wo_store_name")), "", readerstorewo.Item("wo_store_name")))
                                        Else
                                            tscWOPaid = 0
                                            tscWOName = ""
                                        End If

                                        ConnInfo.SetConnEmplWofPaidToWinReg(tscWOPaid.ToString)
                                        ConnInfo.SetConnEmplWofNameToWinReg(tscWOName)

                                        readerstorewo.Close()
                                    End Using
                                End Using
                            End If

                            ' The order matters: SetUserPermissionsToWinReg reads the darid from
                            ' the registry, and SetUserInfoToWinReg is what writes it there.
                            SetUserInfoToWinReg()
                            SetUserPermissionsToWinReg()
                        Catch ex As System.Exception
                            ' A failure after the credentials matched still makes Login return
                            ' False. Registry values written before the failure remain.
                            Exception.ExceptionMessage(ex.Message, "MySQL.Connection.Login")
                            Return False
                        End Try
                        Return True
                    Else
                        Login = False
                        Exit Function
                    End If
                End Using
            Finally
            End Try
        End Function

        ''' <summary>
        ''' MySQL atsijungimas
        ''' </summary>
        Public Sub Disconnect()
            ' conn is closed but kept, so a later ActiveConnection call reopens it with the same
            ' connection string.
            Try
                If IsNothing(conn) Then Exit Sub
                If conn.State <> ConnectionState.Closed Then conn.Close()
            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "MySQL.Connection.Disconnect")
            End Try
        End Sub

    End Class
End Namespace
