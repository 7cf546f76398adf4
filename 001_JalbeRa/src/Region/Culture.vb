Imports System.Threading
Imports System.Globalization

Namespace Region
Public Class Culture
    Private sCulture As String
    Private sResourcesPath As String
    Private rm As ResourceManager

    ''' <summary>
    ''' Sets current culture
    ''' </summary>
    ''' <param name="aCulture">Culture</param>
    Public Sub New(ByVal aCulture As String, ByVal aResourcesPath As String, Optional ByVal aBaseName As String = "resource")
        Try
            sCulture = aCulture
            sResourcesPath = aResourcesPath
            ' This constructor already validates, sets the thread culture and builds a manager
            ' with the default base name. The next call rebuilds it with aBaseName.
            rm = New ResourceManager(sCulture, sResourcesPath)
            rm.SetResourceManager(aCulture, aBaseName, sResourcesPath)
            If rm.ResourceManagerOK Then SetCulture(sCulture)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "Region.Culture.New")
        End Try
    End Sub

    ''' <summary>
    ''' Getter of the ResourceManager object property
    ''' </summary>
    ''' <value>ResourceManager class object</value>
    ''' <returns>ResourceManager class object</returns>
    Public ReadOnly Property ResourceManager() As ResourceManager
        Get
            Return rm
        End Get
    End Property

    ''' <summary>
    ''' Sets current culture
    ''' </summary>
    ''' <param name="aCulture">Culture</param>
    ''' <remarks>Culture sString will be checked</remarks>
    Private Sub SetCulture(ByVal aCulture As String)
        ' This is created outside the Try, so an unknown culture name throws to the constructor's
        ' handler and leaves the thread culture unchanged.
        Dim newCulture As CultureInfo = New CultureInfo(aCulture)

        Try
            Thread.CurrentThread.CurrentCulture = newCulture
            Thread.CurrentThread.CurrentUICulture = newCulture
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "Region.Culture.SetCulture")
        End Try
    End Sub

End Class
End Namespace
