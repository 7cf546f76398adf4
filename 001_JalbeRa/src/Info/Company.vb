' Looks up company details through the stored procedure acc_prc_emp_div_com_data and copies them
' into the Windows registry. Two sets of fields are kept: the main company, fetched with argument
' 0, and the company and division of the employee given to the constructor. Every property getter
' reruns the matching query before returning its field, so each property read opens a connection,
' reads the first row and rewrites the registry values. Errors are reported through
' Exception.ExceptionMessage rather than thrown.
Imports JalbeRa.Core
Imports JalbeRa.MySQL
Imports MySql.Data.MySqlClient
Imports Microsoft.Win32

Namespace Info
    Public Class Company
        ''' <summary>
        ''' Used to build a new MySqlConnection on every lookup; no connection is held open between
        ''' calls.
        ''' </summary>
        Private sConnectionString As String
        ''' <summary>
        ''' Passed by the company properties; the default "0" makes CompanyData send the same
        ''' argument that MainCompanyData uses.
        ''' </summary>
        Private sEmployeeID As String
        Private sCompanyName As String = ""
        Private sCompanyCode As String = ""
        Private sCompanyAddress As String = ""
        Private sEmployeeDivision As String = ""
        Private sMainCompanyName As String = ""
        Private sMainCompanyCode As String = ""
        Private sMainCompanyAddress As String = ""

        Public Sub New(ByVal aConnectionString As String, Optional ByVal aEmployeeID As String = "0")
            sConnectionString = aConnectionString
            sEmployeeID = aEmployeeID
        End Sub

        ''' <summary>
        ''' Writes the three main-company fields under the registry location opened for
        ''' ConnInfo.CustomerCompany, so the registry mirrors the last fetch, including empty
        ''' strings when no row came back.
        ''' </summary>
        Private Sub MainCompanyDataToWinReg()
            Dim obj_reg As New RegistryAccess(ConnInfo.CustomerCompany)

            Try
                With obj_reg
                    .SetStringRegistryValue("main_company_name", sMainCompanyName)
                    .SetStringRegistryValue("main_company_code", sMainCompanyCode)
                    .SetStringRegistryValue("main_company_address", sMainCompanyAddress)
                End With
            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "Company.MainCompanyDataToWinReg")
            Finally
                obj_reg = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Uses connected_empl_ value names so the employee's company data never overwrites the
        ''' main-company values.
        ''' </summary>
        Private Sub CompanyDataToWinReg()
            Dim obj_reg As New RegistryAccess(ConnInfo.CustomerCompany)

            Try
                With obj_reg
                    .SetStringRegistryValue("connected_empl_company_name", sCompanyName)
                    .SetStringRegistryValue("connected_empl_company_code", sCompanyCode)
                    .SetStringRegistryValue("connected_empl_company_address", sCompanyAddress)
                    .SetStringRegistryValue("connected_empl_employee_division", sEmployeeDivision)
                End With
            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "Company.CompanyDataToWinReg")
            Finally
                obj_reg = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Each read costs a database round trip plus a registry write, so callers needing the
        ''' value twice should keep it locally.
        ''' </summary>
        Public ReadOnly Property MainCompanyName() As String
            Get
                MainCompanyData()
                Return sMainCompanyName
            End Get
        End Property

        Public ReadOnly Property MainCompanyCode() As String
            Get
                MainCompanyData()
                Return sMainCompanyCode
            End Get
        End Property

        Public ReadOnly Property MainCompanyAddress() As String
            Get
                MainCompanyData()
                Return sMainCompanyAddress
            End Get
        End Property

        ''' <summary>
        ''' Always queries with the constructor's employee ID, whatever ID was last passed to
        ''' CompanyData directly.
        ''' </summary>
        Public ReadOnly Property CompanyName() As String
            Get
                CompanyData(sEmployeeID)
                Return sCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyCode() As String
            Get
                CompanyData(sEmployeeID)
                Return sCompanyCode
            End Get
        End Property

        Public ReadOnly Property CompanyAddress() As String
            Get
                CompanyData(sEmployeeID)
                Return sCompanyAddress
            End Get
        End Property

        Public ReadOnly Property EmployeeDivision() As String
            Get
                CompanyData(sEmployeeID)
                Return sEmployeeDivision
            End Get
        End Property

        ''' <summary>
        ''' Reads only the first row and returns "name; code; address", e.g. "N; 12; Street 1". If
        ''' the connection, query or read fails, it returns "" and the fields may still hold earlier
        ''' values.
        ''' </summary>
        Public Function MainCompanyData() As String
            Dim strCharacteristics As String = ""
            Dim strSQl As String = "call acc_prc_emp_div_com_data(0)"

            Try
                Using aConnection = New MySqlConnection(sConnectionString)
                    Using oCommand = New MySqlCommand(strSQl, aConnection)
                        ' An empty timeout setting falls back to 30 seconds here, while
                        ' CompanyData and StoredProcedure.Execute fall back to 300.
                        oCommand.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout = "", "30", ConnInfo.GetMySQLDataTimeout)
                        aConnection.Open()

                        Using aReader As MySqlDataReader = oCommand.ExecuteReader()
                            ' A missing row clears all three fields so values from an earlier call
                            ' are not written to the registry.
                            If aReader.Read() Then
                                sMainCompanyName = CharsConversions.Charc_swli(If(IsDBNull(aReader("pnam_c")), "", CharsConversions.Charc_swli(aReader("pnam_c"))))
                                sMainCompanyCode = If(IsDBNull(aReader("pimkod_c")), "", aReader("pimkod_c"))
                                sMainCompanyAddress = CharsConversions.Charc_swli(If(IsDBNull(aReader("padr_c")), "", CharsConversions.Charc_swli(aReader("padr_c"))))
                            Else
                                sMainCompanyName = ""
                                sMainCompanyCode = ""
                                sMainCompanyAddress = ""
                            End If
                            aReader.Close()
                        End Using

                        ' Runs after the reader is closed in both the found and not-found cases.
                        MainCompanyDataToWinReg()
                        strCharacteristics = CharsConversions.Charc_swli(sMainCompanyName) & "; " & sMainCompanyCode & "; " & sMainCompanyAddress
                    End Using
                End Using

            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "Info.Company.MainCompanyData")
            End Try

            Return strCharacteristics
        End Function

        ''' <summary>
        ''' The ID is trimmed and sent as a bound parameter. With no argument it sends "0", the same
        ''' input as MainCompanyData, but stores the result in the connected-employee fields.
        ''' </summary>
        Public Function CompanyData(Optional ByVal aEmployeeID As String = "0") As String
            Dim strCharacteristics As String = ""
            Dim strSQl As String = "call acc_prc_emp_div_com_data(@aEmployeeID)"

            Try
                Using aConnection = New MySqlConnection(sConnectionString)
                    Using oCommand = New MySqlCommand(strSQl, aConnection)
                        oCommand.CommandTimeout = IIf(ConnInfo.GetMySQLDataTimeout = "", "300", ConnInfo.GetMySQLDataTimeout)
                        oCommand.Parameters.AddWithValue("@aEmployeeID", Trim(aEmployeeID))
                        aConnection.Open()

                        Using aReader As MySqlDataReader = oCommand.ExecuteReader()
                            If aReader.Read() Then
                                sCompanyName = CharsConversions.Charc_swli(If(IsDBNull(aReader("pnam_c")), "", CharsConversions.Charc_swli(aReader("pnam_c"))))
                                ' The code column is kept as returned, without the Charc_swli
                                ' conversion applied to the text columns.
                                sCompanyCode = If(IsDBNull(aReader("pimkod_c")), "", aReader("pimkod_c"))
                                sCompanyAddress = CharsConversions.Charc_swli(If(IsDBNull(aReader("padr_c")), "", CharsConversions.Charc_swli(aReader("padr_c"))))
                                sEmployeeDivision = CharsConversions.Charc_swli(If(IsDBNull(aReader("pnam")), "", CharsConversions.Charc_swli(aReader("pnam"))))
                                ' A blank or whitespace-only division falls back to the company
                                ' name. For example, pnam "  " gives sEmployeeDivision =
                                ' sCompanyName.
                                If Trim(sEmployeeDivision) = "" Then sEmployeeDivision = sCompanyName
                            Else
                                sCompanyName = ""
                                sCompanyCode = ""
                                sCompanyAddress = ""
                                sEmployeeDivision = ""
                            End If
                            aReader.Close()
                        End Using

                        CompanyDataToWinReg()
                        ' The division is written to the registry but left out of the returned
                        ' string.
                        strCharacteristics = CharsConversions.Charc_swli(sCompanyName) & "; " & sCompanyCode & "; " & sCompanyAddress
                    End Using
                End Using

            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "Info.Company.CompanyData")
            End Try

            Return strCharacteristics
        End Function

    End Class
End Namespace
