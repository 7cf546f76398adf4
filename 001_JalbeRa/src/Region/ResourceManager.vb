Imports System.IO
Imports System.ComponentModel
Imports System.Threading
Imports System.Globalization

Namespace Region
<DefaultEvent("NoResourceExist")>
Public Class ResourceManager

    Private sCulture As String
    Private sResourcesPath As String
    Private rm As System.Resources.ResourceManager
    Private sLanguage As String
    Private sBaseName As String

    ''' <summary>
    ''' Event fired when there is something wrong with resource
    ''' </summary>
    ''' <param name="Sender">Source of the event</param>
    ''' <param name="e">Information about the event</param>
    Public Event NoResourceExist(Sender As Object, e As ResourceEventArgs)

    ''' <summary>
    ''' Contains information about a NoResourceExist event
    ''' </summary>
    Public Class ResourceEventArgs
        Inherits EventArgs

        Private mintError As ResourceExistingErrors
        Private mstrMessage As String

        ''' <summary>
        ''' Resource check error
        ''' </summary>
        ''' <value>Resource check error</value>
        ''' <returns>Resource check error</returns>
        <Description("Resource existing error number")>
        Public Property ErrorNumber() As ResourceExistingErrors
            Get
                Return mintError
            End Get
            Set(value As ResourceExistingErrors)
                mintError = value
            End Set
        End Property

        ''' <summary>
        ''' Message to display for an resource check error
        ''' </summary>
        ''' <value>Message to display for an resource check error</value>
        ''' <returns>Message to display for an resource check error</returns>
        <Description("Message to display for resource existing error")>
        Public Property Message() As String
            Get
                Return mstrMessage
            End Get
            Set(value As String)
                mstrMessage = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Each value names the step that failed. Later steps run only after earlier ones pass, so only
    ''' the first failure is reported.
    ''' </summary>
    Public Enum ResourceExistingErrors
        NoError = 0
        NoResourcePath = 1
        NotExistResourcesSubfolder = 2
        NotExistResourceFilesAtAll = 3
        NotExistResourceFile = 4
    End Enum

    ''' <summary>
    ''' Checks resources existing and gets/sets current interface language
    ''' </summary>
    ''' <param name="aCulture">Culture</param>
    ''' <param name="aResourcesPath">Path of the resources folder</param>
    ''' <param name="aBaseName">Base name of the resource files</param>
    Public Sub New(ByVal aCulture As String, ByVal aResourcesPath As String, Optional ByVal aBaseName As String = "resource")
        Try
            ' The Culture setter runs first. It turns a blank culture into lt-LT, switches the
            ' thread culture and fills sCulture, which validation reads.
            Culture = aCulture
            sResourcesPath = aResourcesPath
            sBaseName = aBaseName
            ' Validation only raises NoResourceExist. The manager below is created whatever the
            ' result.
            ResourcesValidating()
            SetResourceManager(aCulture, aBaseName, aResourcesPath)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "Region.ResourceManager.New")
        End Try
    End Sub

    ''' <summary>
    ''' Getter / setter of the default Language property of My-application
    ''' </summary>
    ''' <value>current language</value>
    ''' <returns>Current language</returns>
    Public Property CompanyLanguage() As String
        Get
            ' The value is read from the registry under ConnInfo.CustomerCompany on every get. A
            ' missing value gives an empty string.
            Dim objReg As New Core.RegistryAccess(JalbeRa.MySQL.ConnInfo.CustomerCompany, "", "", "")
            sLanguage = objReg.GetStringRegistryValue("company_language", "")
            Return sLanguage
        End Get
        Set(value As String)
            Dim objReg As New Core.RegistryAccess(JalbeRa.MySQL.ConnInfo.CustomerCompany, "", "", "")
            sLanguage = value
            objReg.SetStringRegistryValue("company_language", sLanguage)
            ' Storing a language also switches the current thread culture. A blank value is stored
            ' blank, but the culture becomes lt-LT.
            Culture = value
        End Set
    End Property

    ''' <summary>
    ''' Checks resources existing: subfolder resources, resources files in Resources subfolder and resource file exist
    ''' </summary>
    Private Sub ResourcesValidating()
        Try
            Dim sPath As String
            Dim resError As ResourceExistingErrors = ResourceExistingErrors.NoError
            Dim resMessage As String = ""
            ' VB Trim returns an empty string for Nothing, so a Nothing path reports
            ' NoResourcePath instead of throwing.
            sPath = Trim(sResourcesPath)
            If sPath.Length = 0 Then
                resError = ResourceExistingErrors.NoResourcePath
                resMessage = "No resource path has been filled in."
            End If
            If resError = ResourceExistingErrors.NoError Then
                If Not Directory.Exists(sResourcesPath) Then
                    resError = ResourceExistingErrors.NotExistResourcesSubfolder
                    resMessage = "Not exists subfolder Resources containing resources files."
                End If
            End If
            If resError = ResourceExistingErrors.NoError Then
                Dim files() As String
                ' Only the top folder is searched and any base name matches, so files of another
                ' base name pass this step.
                files = Directory.GetFiles(sResourcesPath & Path.DirectorySeparatorChar, "*.resources")
                If (files.Length <= 0) Then
                    resError = ResourceExistingErrors.NotExistResourceFilesAtAll
                    resMessage = "Not exists resources files in subfolder Resources at all."
                End If
            End If
            If resError = ResourceExistingErrors.NoError Then
                ' The file is looked up under the base name given to the constructor.
                If Not ResourceFileExist(sCulture) Then
                    resError = ResourceExistingErrors.NotExistResourceFile
                    resMessage = "In subfolder Resources not exists resource file."
                End If
            End If
            If resError <> ResourceExistingErrors.NoError Then
                Dim evnt As New ResourceEventArgs
                evnt.ErrorNumber = resError
                evnt.Message = resMessage
                RaiseEvent NoResourceExist(Me, evnt)
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "Region.ResourceManager.ResourcesValidating")
        End Try
    End Sub

    ''' <summary>
    ''' Getter / setter of the Culture property of My-application
    ''' </summary>
    ''' <value>Current culture</value>
    ''' <returns>Current culture</returns>
    ''' <remarks>Argument (Culture) checking</remarks>
    Public Property Culture() As String
        Get
            Return sCulture
        End Get

        Set(value As String)
            If Trim(value) = "" Then
                ' Nothing, empty or whitespace-only input falls back to lt-LT.
                value = "lt-LT"                             'default LT culture
            End If
            sCulture = value
            ' sCulture is stored before SetCulture, so it keeps a name that CultureInfo rejects.
            SetCulture(value)
        End Set
    End Property

    ''' <summary>
    ''' Getter / setter of the ResourcesPath property of My-application
    ''' </summary>
    ''' <value>Current ResourcesPath</value>
    ''' <returns>Current ResourcesPath</returns>
    Public Property ResourcesPath() As String
        Get
            Return sResourcesPath
        End Get

        Set(value As String)
            ' A new path is neither revalidated nor passed to the existing manager.
            sResourcesPath = value
        End Set
    End Property

    ''' <summary>
    ''' Sets current culture
    ''' </summary>
    ''' <param name="aCulture">Culture</param>
    ''' <remarks>Culture sString will be checked</remarks>
    Private Sub SetCulture(ByVal aCulture As String)
        Try
            Dim newCulture As CultureInfo = New CultureInfo(aCulture)
            Thread.CurrentThread.CurrentCulture = newCulture
            Thread.CurrentThread.CurrentUICulture = newCulture
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "Region.ResourceManager.SetCulture")
        End Try
    End Sub

    ''' <summary>
    ''' Check if resource file exist
    ''' </summary>
    ''' <param name="culture">Culture</param>
    ''' <returns>Culture</returns>
    Private Function ResourceFileExist(ByVal culture As String) As Boolean
        Try
            ' The only caller passes sCulture, so the comparison is always true and the file check
            ' decides.
            Return sCulture = culture And My.Computer.FileSystem.FileExists(sResourcesPath & Path.DirectorySeparatorChar & sBaseName & "." & culture & ".resources")
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "Region.ResourceManager.ResourceFileExist")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Create Resource Manager instance
    ''' </summary>
    Public Sub SetResourceManager(ByVal culture As String, ByVal baseName As String, ByVal resourceDir As String)
        Try
            ' Files are read at lookup time, so success here does not prove any file exists. On
            ' failure rm keeps its earlier value.
            rm = System.Resources.ResourceManager.CreateFileBasedResourceManager(baseName, resourceDir, Nothing)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "Region.ResourceManager.SetResourceManager")
        End Try
    End Sub

    ''' <summary>
    ''' Check if Resource Manager is OK
    ''' </summary>
    Public Function ResourceManagerOK() As Boolean
        Try
            ' This is True whenever a manager was created, whether or not its files exist.
            Return If(rm Is Nothing, False, True)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "Region.ResourceManager.ResourceManagerOK")
        End Try
        ' Nothing converts to False for a Boolean result.
        Return Nothing
    End Function

    ''' <summary>
    ''' An empty key returns "". A missing or whitespace-only value returns defValue, and any lookup
    ''' exception is swallowed, also leaving defValue. Lookup follows the thread's UI culture.
    ''' </summary>
    Public Function GetResourceString(ByVal strKey As String, Optional ByVal defValue As String = "") As String
        Dim strString As String = defValue
        Try
            If ResourceManagerOK() Then
                If (strKey = "") Then
                    strString = ""
                ElseIf (rm.GetString(strKey) Is Nothing) Then
                    strString = defValue
                ElseIf (Trim(rm.GetString(strKey)) = "") Then
                    strString = defValue
                Else
                    strString = rm.GetString(strKey)
                End If
            End If
        Catch ex1 As Exception
        End Try
        Return strString
    End Function

End Class
End Namespace
