' Stand-in for the outside library Utilities.FTP.FTPclient: a small working FTP client on
' System.Net.FtpWebRequest with only the members the project calls (New, Download, Upload).
' The server may be given with or without "ftp://" (and with a port, "host:2121"); remote
' paths are taken from the login directory, with "/" or "\" as separators.
Imports System.IO
Imports System.Net

Namespace Utilities.FTP
    Public Class FTPclient
        Private ReadOnly server As String
        Private ReadOnly user As String
        Private ReadOnly password As String

        Public Sub New(hostname As String, username As String, password As String)
            Dim host = If(hostname, "").Trim()
            If Not host.StartsWith("ftp://", StringComparison.OrdinalIgnoreCase) Then host = "ftp://" & host
            server = host.TrimEnd("/"c)
            user = If(username, "")
            Me.password = If(password, "")
        End Sub

        ''' <summary>Copies the remote file to localFilename; True when the file has arrived.</summary>
        Public Function Download(sourceFilename As String, localFilename As String, PermitOverwrite As Boolean) As Boolean
            If File.Exists(localFilename) AndAlso Not PermitOverwrite Then
                Throw New ApplicationException("File " & localFilename & " already exists.")
            End If
            Dim target = New FileInfo(localFilename)
            If target.Directory IsNot Nothing AndAlso Not target.Directory.Exists Then target.Directory.Create()
            ' The data goes to a side file first, so a failed download leaves no half file
            ' behind that a later call would take for a cached copy.
            Dim partFile = localFilename & ".part"
            Try
                Dim request = CreateRequest(sourceFilename, WebRequestMethods.Ftp.DownloadFile)
                Using response = request.GetResponse(), stream = response.GetResponseStream(), fs As New FileStream(partFile, FileMode.Create, FileAccess.Write)
                    stream.CopyTo(fs)
                End Using
                If File.Exists(localFilename) Then File.Delete(localFilename)
                File.Move(partFile, localFilename)
            Catch ex As WebException
                Throw New ApplicationException("FTP download of " & sourceFilename & " failed: " & ex.Message.Trim(), ex)
            Finally
                If File.Exists(partFile) Then File.Delete(partFile)
            End Try
            Return True
        End Function

        ''' <summary>Sends the local file to targetFilename; missing remote folders are made.</summary>
        Public Function Upload(fi As FileInfo, targetFilename As String) As Boolean
            Try
                Try
                    SendFile(fi, targetFilename)
                Catch ex As WebException When IsUnavailable(ex)
                    ' 550: most often a folder on the way is missing. Make them and try once more.
                    MakeDirectories(targetFilename)
                    SendFile(fi, targetFilename)
                End Try
            Catch ex As WebException
                Throw New ApplicationException("FTP upload to " & targetFilename & " failed: " & ex.Message.Trim(), ex)
            End Try
            Return True
        End Function

        Private Sub SendFile(fi As FileInfo, targetFilename As String)
            Dim request = CreateRequest(targetFilename, WebRequestMethods.Ftp.UploadFile)
            request.ContentLength = fi.Length
            Using fs = fi.OpenRead(), stream = request.GetRequestStream()
                fs.CopyTo(stream)
            End Using
            Using response = request.GetResponse()
            End Using
        End Sub

        Private Sub MakeDirectories(targetFilename As String)
            Dim parts = SplitPath(targetFilename)
            Dim path = ""
            For i = 0 To parts.Count - 2
                path &= "/" & parts(i)
                Try
                    Using response = CreateRequest(path, WebRequestMethods.Ftp.MakeDirectory).GetResponse()
                    End Using
                Catch ex As WebException When IsUnavailable(ex)
                    ' It exists already.
                End Try
            Next
        End Sub

        Private Shared Function IsUnavailable(ex As WebException) As Boolean
            Dim r = TryCast(ex.Response, FtpWebResponse)
            Return r IsNot Nothing AndAlso r.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable
        End Function

        Private Shared Function SplitPath(remotePath As String) As List(Of String)
            Return If(remotePath, "").Replace("\"c, "/"c).Split({"/"c}, StringSplitOptions.RemoveEmptyEntries).ToList()
        End Function

        Private Function CreateRequest(remotePath As String, method As String) As FtpWebRequest
            Dim url As String
            If If(remotePath, "").StartsWith("ftp://", StringComparison.OrdinalIgnoreCase) Then
                url = remotePath
            Else
                ' Each part is escaped, so names with spaces, '#' or Lithuanian letters arrive as
                ' they are.
                url = server & "/" & String.Join("/", SplitPath(remotePath).Select(Function(p) Uri.EscapeDataString(p)))
            End If
            Dim request = DirectCast(WebRequest.Create(New Uri(url)), FtpWebRequest)
            request.Method = method
            request.UseBinary = True
            request.UsePassive = True
            request.KeepAlive = False
            If user <> "" Then request.Credentials = New NetworkCredential(user, password)
            Return request
        End Function
    End Class
End Namespace
