Imports System.IO
Imports System.Windows.Forms

Namespace Core
''' <summary>
''' Most methods catch exceptions, report them through Exception.ExceptionMessage and then return
''' whatever result had been assigned so far, which is False, an empty string or the partly built
''' value. The FTP methods handle only WebException.
''' </summary>
Public Class FileRoutines
    ''' <summary>Creates the directory and gives Full Control to everyone on the local machine for it and all its contents</summary>
    Public Shared Function CreateFullControlDirectory(ByVal aPath As String) As Boolean
        Try
            If Not Directory.Exists(aPath) Then

                Dim DirSecurity As New System.Security.AccessControl.DirectorySecurity

                ' ContainerInherit plus ObjectInherit, with no propagation limits, makes the rule
                ' apply to the folder, its subfolders and its files. The ACL is only set when the
                ' folder is created; an existing folder keeps its permissions.
                DirSecurity.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule("Everyone", System.Security.AccessControl.FileSystemRights.FullControl, (System.Security.AccessControl.InheritanceFlags.ContainerInherit Or System.Security.AccessControl.InheritanceFlags.ObjectInherit), System.Security.AccessControl.PropagationFlags.None, System.Security.AccessControl.AccessControlType.Allow))

                Directory.CreateDirectory(aPath, DirSecurity)
            End If

            ' Success is judged by checking existence again, so a folder that already existed also
            ' returns True.
            Return Directory.Exists(aPath)

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "FileFunctions.CreateDirectory")
        End Try

    End Function

    ''' <summary>Creates direcotry with the local machine 's default access rules</summary>
    Public Shared Function CreateDirectory(ByVal aPath As String) As Boolean
        Try
            If Not Directory.Exists(aPath) Then
                Directory.CreateDirectory(aPath)
            End If

            ' Also True when the folder already existed. An exception leaves the default False.
            Return Directory.Exists(aPath)
        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "FileFunctions.CreateDirectory")
        End Try
    End Function

    ''' <summary>Deletes Directory with all containing files</summary>
    Public Shared Function DeleteDirectory(ByVal aPath As String) As Boolean
        Try
            If Directory.Exists(aPath) Then
                ' The True argument deletes recursively, including subfolders and their files.
                Directory.Delete(aPath, True)
            End If
            ' A path that never existed also yields True.
            Return Not Directory.Exists(aPath)
        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "FileFunctions.DeleteDirectory")
        End Try
    End Function

    ''' <summary>Only deletes all the files in a selected directory</summary>
    Public Shared Function DeleteAllFilesInDirectoryOnly(ByVal aPath As String) As Boolean
        Try
            If Directory.Exists(aPath) Then

                Dim sFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
                ' SearchTopLevelOnly limits deletion to files directly in aPath; subfolders and
                ' their contents remain.
                sFiles = My.Computer.FileSystem.GetFiles(aPath, FileIO.SearchOption.SearchTopLevelOnly, "*.*")

                For Each downFile As String In sFiles
                    ' OnlyErrorDialogs shows no progress UI, but an error dialog can appear.
                    ' DeletePermanently bypasses the Recycle Bin.
                    My.Computer.FileSystem.DeleteFile(downFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                Next

                Dim dirForDeletion As New DirectoryInfo(aPath)
                ' True only if no files remain at the top level. A missing directory falls through
                ' to the default False.
                Return Not dirForDeletion.EnumerateFiles.Any
            End If

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "FileFunctions.DeleteAllFilesInDirectoryOnly")
        End Try

    End Function

    ''' <summary>Deletes all the files in a selected directory and its subdirectories</summary>
    Public Shared Sub DeleteAllFilesInDirectoryAndSubdirectories(ByVal aPath As String)
        Try
            If Directory.Exists(aPath) Then

                Dim sFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
                ' Every file at every depth is removed, but the folder tree itself is left in
                ' place.
                sFiles = My.Computer.FileSystem.GetFiles(aPath, FileIO.SearchOption.SearchAllSubDirectories, "*.*")

                For Each downFile As String In sFiles
                    My.Computer.FileSystem.DeleteFile(downFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                Next

            End If

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "FileFunctions.DeleteAllFilesInDirectoryAndSubdirectories")
        End Try
    End Sub

    ''' <summary>Trims the last directory level of the path</summary>
    ''' <param name="Dir">Full Path</param>
    ''' <param name="levup">How many levels to trim (0-all)</param>
    Public Shared Function UpDirLev(ByVal Dir As String, Optional ByVal levup As Integer = 0) As String

        Dim Buf As String, up As Integer

        ' The trimmed input is the starting result, so an exception below returns whatever has
        ' been cut so far.
        UpDirLev = Trim(Dir)
        Try

            ' One trailing backslash is removed first so the first pass cuts a real folder name
            ' rather than an empty segment.
            If Mid(UpDirLev, Len(UpDirLev), 1) = "\" Then UpDirLev = Mid(UpDirLev, 1, Len(UpDirLev) - 1)
            ' With levup at its default 0 the loop never runs and only the trailing backslash is
            ' stripped. Example: 'C:\a\b\' with levup 1 gives 'C:\a'. With levup 5 it gives 'C:'
            ' and stops, because no backslash remains.
            For up = 1 To levup
                If Trim(UpDirLev) = "" Or InStr(1, UpDirLev, "\") <= 0 Then Exit For
                UpDirLev = Left(UpDirLev, InStrRev(UpDirLev, "\") - 1)
            Next

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "FileFunctions.UpDirLev")
        End Try

    End Function

    ''' <summary>Returns filename from path</summary>
    Public Shared Function GetFileName(ByVal FilePath As String) As String
        GetFileName = ""
        Try

            ' Only backslash is a separator. 'C:\a\f.txt' gives 'f.txt', a path ending in '\'
            ' gives an empty string, and a name with no backslash comes back whole.
            Dim ok As String() = Split(Trim(FilePath), "\")
            GetFileName = ok(UBound(ok))

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "FileFunctions.GetFileName")
        End Try
    End Function

    ''' <summary>Returns file name without extension from path</summary>
    Public Shared Function GetFileNameWithoutExt(ByVal FilePath As String) As String
        GetFileNameWithoutExt = ""
        Try

            GetFileNameWithoutExt = Trim(GetFileName(FilePath))
            ' Cuts at the last dot, so 'a.tar.gz' becomes 'a.tar'. A name with no dot is returned
            ' unchanged.
            If InStr(1, GetFileNameWithoutExt, ".") > 0 Then GetFileNameWithoutExt = Left(GetFileNameWithoutExt, InStrRev(GetFileNameWithoutExt, ".") - 1)

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "FileFunctions.GetFileNameWithoutExt")
        End Try
    End Function

    ''' <summary>Returns file directory from path</summary>
    Public Shared Function GetFilePathOnly(ByVal FilePath As String) As String
        GetFilePathOnly = ""
        Try
            FilePath = Trim(FilePath)
            If InStr(1, FilePath, "\") > 0 Then
                ' Keeps everything up to and including the last backslash, then the next line
                ' drops that backslash: 'C:\a\f.txt' gives 'C:\a'. Without any backslash the
                ' result stays empty.
                GetFilePathOnly = Left(FilePath, InStrRev(FilePath, "\"))
                If Mid(GetFilePathOnly, Len(GetFilePathOnly), 1) = "\" Then GetFilePathOnly = Mid(GetFilePathOnly, 1, Len(GetFilePathOnly) - 1)
            End If

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "FileFunctions.GetFilePathOnly")
        End Try
    End Function

    ''' <summary>Checks if file is in use</summary>
    Public Shared Function FileInUse(ByVal sFile As String) As Boolean
        Dim rv As Boolean = False
        If File.Exists(sFile) Then
            Try
                ' Opening for read/write with FileShare.None fails while another handle is open.
                ' Any failure, including access denied, counts as in use. A missing file returns
                ' False.
                Using fs As New FileStream(sFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                End Using
            Catch
                rv = True
            End Try
        End If

        FileInUse = rv
    End Function

    ''' <summary>Downloads file by FTP</summary>
    ''' <param name="downloadpath">What filename will be saved</param>
    ''' <param name="ftpuri">FTP file path</param>
    ''' <param name="ftpusername">FTP username</param>
    ''' <param name="ftppassword">FTP password</param>
    ''' <returns>If downloaded successfully</returns>
    Public Shared Function FTPDownloadFile(ByVal downloadpath As String, ByVal ftpuri As String, ByVal ftpusername As String, ByVal ftppassword As String) As Boolean
        Try
            ' WebClient loads the whole remote file into memory before it is written locally.
            Dim req As Net.WebClient = New Net.WebClient

            req.Credentials = New System.Net.NetworkCredential(ftpusername, ftppassword)
            ' Callers join the parts with Path.AltDirectorySeparatorChar, "\" under Mono's MONO_IOMAP
            ' (here and in FTPGetLastDate); Windows' Uri reads "\" as "/" in an ftp address, Mono's does not.
            ftpuri = ftpuri.Replace("\"c, "/"c)
            If ftpuri Like "ftp://*" = False Then
                ftpuri = "ftp://" + ftpuri
            ElseIf ftpuri Like "ftp://*ftp://*" Then
                ftpuri = "ftp://" + ftpuri.Replace("ftp://", "")
            End If
            Dim fromfile() As Byte = req.DownloadData(ftpuri)
            ' File.Create overwrites any existing file at downloadpath.
            Dim filestream As System.IO.FileStream = System.IO.File.Create(downloadpath)
            filestream.Write(fromfile, 0, fromfile.Length)
            filestream.Close()
            Return True
        Catch we As System.Net.WebException
            ' Only WebException is handled here: the user sees a bilingual message and False is
            ' returned. Other exceptions, such as failures writing the local file, go to the
            ' caller.
            MessageBox.Show("Failas nerastas. /" + ControlChars.NewLine + "File not found.", "Klaida / Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Gets date when file was last modified on the FTP server</summary>
    Public Shared Function FTPGetLastDate(ByVal downloadpath As String, ByVal ftpuri As String, ByVal ftpusername As String, ByVal ftppassword As String) As Date
        Try
            ftpuri = ftpuri.Replace("\"c, "/"c)
            If ftpuri Like "ftp://*" = False Then
                ftpuri = "ftp://" + ftpuri
            ElseIf ftpuri Like "ftp://*ftp://*" Then
                ftpuri = "ftp://" + ftpuri.Replace("ftp://", "")
            End If

            Dim reqFTP As System.Net.FtpWebRequest = System.Net.FtpWebRequest.Create(ftpuri)
            ' GetDateTimestamp asks the server for the file's modification time (the FTP MDTM
            ' command), which is read back from LastModified.
            reqFTP.Method = System.Net.WebRequestMethods.Ftp.GetDateTimestamp
            reqFTP.Credentials = New System.Net.NetworkCredential(ftpusername, ftppassword)
            Dim strftp As Date = New Date
            Using response As System.Net.FtpWebResponse = reqFTP.GetResponse
                strftp = response.LastModified
            End Using
            Return strftp
        Catch we As System.Net.WebException
            MessageBox.Show("Klaida gaunant failo datą./" + ControlChars.NewLine + "Error getting file date.", "Klaida / Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Nothing for a Date is its default value, so callers get Date.MinValue after the
            ' message box. Other exceptions propagate.
            Return Nothing
        End Try
    End Function

    ''' <summary>Downloads a graph file by FTP unless an up-to-date local copy exists</summary>
    Public Shared Function DownloadGraph(ByVal file As String, ByVal conn As Global.MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim sql As String, retval As String = ""
        Dim rv As Boolean = False
        Dim Workplace As String = String.Format("C:{0}VelroroFailaiDarbiniai{1}_WorkingFiles{2}AtsiuntimaiFtp", Path.DirectorySeparatorChar, Path.DirectorySeparatorChar, Path.DirectorySeparatorChar)
        Dim FileName As String = Workplace + Path.DirectorySeparatorChar + file
        Try

            If Not Directory.Exists(Workplace) Then

                ' The cache folder is created with full access before the empty-name check, so it
                ' exists even when nothing is downloaded.
                FileRoutines.CreateFullControlDirectory(Workplace)

            End If

            If file = "" Then Return rv

            sql = "select  "
            sql += "ifnull(catalogue_login.xftpserv, '') as ftp_server, "
            sql += "ifnull(catalogue_login.ximgdir, '') as ftp_remote_dir, "
            ' xftpserv_par holds the user name and password split at the first ';', so 'user;pass'
            ' yields 'user' and 'pass'. Without a ';', LOCATE returns 0, the user name comes out
            ' empty and the whole value becomes the password.
            sql += "trim(substring(ifnull(catalogue_login.xftpserv_par, ''), 1, locate(';', ifnull(catalogue_login.xftpserv_par, '')) - 1)) as ftp_user_name, "
            sql += "trim(substring(ifnull(catalogue_login.xftpserv_par, ''), locate(';', ifnull(catalogue_login.xftpserv_par, '')) + 1, length(ifnull(catalogue_login.xftpserv_par, '')))) as ftp_user_password "

            sql += "from catalogue_login "

            ' Only the first row of catalogue_login is read.
            sql += "limit 1"

            Using cmd As New Global.MySql.Data.MySqlClient.MySqlCommand(sql, conn)
                cmd.CommandTimeout = MySQL.ConnInfo.GetMySQLDataTimeout
                Using rsObj As Global.MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()

                    If rsObj.Read Then

                        ' The remote path is ftp_server/public_html/AiGrafikai/file. When a local
                        ' copy exists, isSameDate compares its last write time with the server
                        ' timestamp. A match returns True without downloading; otherwise the local
                        ' copy is deleted and fetched again.
                        If System.IO.File.Exists(FileName) Then

                            If isSameDate(System.IO.File.GetLastWriteTime(FileName), FTPGetLastDate(FileName, rsObj("ftp_server") & Path.AltDirectorySeparatorChar & "public_html" & Path.AltDirectorySeparatorChar & "AiGrafikai" & Path.AltDirectorySeparatorChar & file, rsObj("ftp_user_name"), rsObj("ftp_user_password"))) Then

                                Return True

                            Else

                                System.IO.File.Delete(FileName)

                            End If


                        End If

                        ' rv takes FTPDownloadFile's result. If the query returned no row, rv
                        ' stays False.
                        rv = FTPDownloadFile(FileName, rsObj("ftp_server") & Path.AltDirectorySeparatorChar & "public_html" & Path.AltDirectorySeparatorChar & "AiGrafikai" & Path.AltDirectorySeparatorChar & file, rsObj("ftp_user_name"), rsObj("ftp_user_password"))

                    End If
                    rsObj.Close()

                End Using
            End Using

            Return rv

        Catch ex As Exception
            ' Any exception, including ones FTPDownloadFile lets through, is reported with the
            ' file name, and the function returns its default False.
            Exception.ExceptionMessage(String.Format("{0}{1}Nepavyko parsisiusti / Failed to download {2}.", ex.Message, ControlChars.NewLine, file), "DownloadFile")
        End Try
    End Function

End Class
End Namespace
