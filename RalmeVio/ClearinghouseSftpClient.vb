' Wraps an SSH.NET SftpClient to test a connection, list remote folders, upload one local file and
' download a remote folder's files. Each of the five operations first asks SamplePracticeGuard
' whether outbound traffic is allowed. Each one opens its own connection through CreateClient,
' which checks the guard again and pins the server's host key. Results come back as a Boolean and
' a ByRef message rather than as exceptions. Every path adds a pipe-separated line through AddLog
' to an optional log list.
Imports System.IO
Imports Renci.SshNet
Imports Renci.SshNet.Sftp

Public Class ClearinghouseSftpClient
    Public Const DefaultInboundFolder As String = "inbound"
    Public Const DefaultOutboundFolder As String = "outbound"

    Private ReadOnly Host As String
    Private ReadOnly Port As Integer
    Private ReadOnly UserName As String
    Private ReadOnly Password As String
    ''' <summary>
    ''' Set to 15 in the constructor and applied as the connection timeout in CreateClient.
    ''' </summary>
    Private ReadOnly TimeoutSeconds As Integer

    ''' <summary>
    ''' Host and user name are trimmed, so neither may be Nothing; the password is kept as given. A
    ''' port of zero or less falls back to 22, so port 0 gives 22.
    ''' </summary>
    Public Sub New(host As String, port As Integer, userName As String, password As String)
        Me.Host = host.Trim()
        Me.Port = If(port > 0, port, 22)
        Me.UserName = userName.Trim()
        Me.Password = password
        Me.TimeoutSeconds = 15
    End Sub

    ''' <summary>
    ''' Connects and disconnects at once, which exercises the host key check and the login. Exactly
    ''' one log line is added on every path.
    ''' </summary>
    Public Function TestConnection(ByRef message As String, logLines As List(Of String)) As Boolean
        If Not SamplePracticeGuard.AssertOutboundAllowed("Clearinghouse SFTP connection") Then
            message = SamplePracticeGuard.GetBlockedActionMessage("Clearinghouse SFTP connection")
            ClearinghouseSftpClient.AddLog(logLines, "connect", "blocked", "", message)
            Return False
        End If

        Try
            ' Using disposes the client even when Connect throws, and the exception then reaches
            ' the Catch.
            Using sftp = CreateClient()
                sftp.Connect()
                sftp.Disconnect()
            End Using

            message = "SFTP connection successful."
            ClearinghouseSftpClient.AddLog(logLines, "connect", "success", "", message)
            Return True
        Catch ex As Exception
            message = CleanMessage(ex)
            ClearinghouseSftpClient.AddLog(logLines, "connect", "fail", "", message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns full remote paths of regular files, not bare names; when blocked, files is still set
    ''' to an empty list.
    ''' </summary>
    Public Function ListInbound(remoteInboundFolder As String, ByRef files As List(Of String), ByRef message As String, logLines As List(Of String)) As Boolean
        If Not SamplePracticeGuard.AssertOutboundAllowed("Clearinghouse SFTP folder listing") Then
            files = New List(Of String)()
            message = SamplePracticeGuard.GetBlockedActionMessage("Clearinghouse SFTP folder listing")
            ClearinghouseSftpClient.AddLog(logLines, "list inbound", "blocked", "", message)
            Return False
        End If

        ' A blank folder becomes "inbound" and trailing slashes are dropped.
        Return ListRemoteFolder(NormalizeFolder(remoteInboundFolder, DefaultInboundFolder), files, message, logLines, "list inbound")
    End Function

    Public Function ListOutbound(remoteOutboundFolder As String, ByRef files As List(Of String), ByRef message As String, logLines As List(Of String)) As Boolean
        If Not SamplePracticeGuard.AssertOutboundAllowed("Clearinghouse SFTP folder listing") Then
            files = New List(Of String)()
            message = SamplePracticeGuard.GetBlockedActionMessage("Clearinghouse SFTP folder listing")
            ClearinghouseSftpClient.AddLog(logLines, "list outbound", "blocked", "", message)
            Return False
        End If

        Return ListRemoteFolder(NormalizeFolder(remoteOutboundFolder, DefaultOutboundFolder), files, message, logLines, "list outbound")
    End Function

    ''' <summary>
    ''' Copies one local file into the remote folder under the same file name and never overwrites.
    ''' A skip also returns False; only the message and the log result tell it apart from a failure.
    ''' </summary>
    Public Function Upload837(local837FilePath As String, remoteInboundFolder As String, ByRef message As String, logLines As List(Of String)) As Boolean
        ' Computed before the guard, so even a blocked attempt logs the file name.
        Dim fileName As String = Path.GetFileName(local837FilePath)
        If Not SamplePracticeGuard.AssertOutboundAllowed("Clearinghouse upload") Then
            message = SamplePracticeGuard.GetBlockedActionMessage("Clearinghouse upload")
            ClearinghouseSftpClient.AddLog(logLines, "upload", "blocked", fileName, message)
            Return False
        End If

        Try
            If Not File.Exists(local837FilePath) Then
                message = "Upload failed: local file not found"
                ClearinghouseSftpClient.AddLog(logLines, "upload", "fail", fileName, message)
                Return False
            End If

            ' Reports the file as in use when it cannot be opened exclusively, rather than reading
            ' it while another process holds it.
            If IsFileLocked(local837FilePath) Then
                message = "Upload failed: file in use"
                ClearinghouseSftpClient.AddLog(logLines, "upload", "fail", fileName, message)
                Return False
            End If

            ' Example: folder "/in/" and file "a.837" give "/in/a.837", and a blank folder gives
            ' "inbound/a.837".
            Dim remoteInboundPath As String = CombineRemotePath(NormalizeFolder(remoteInboundFolder, DefaultInboundFolder), fileName)
            Using sftp = CreateClient()
                sftp.Connect()
                If sftp.Exists(remoteInboundPath) Then
                    message = "Upload skipped: remote file already exists"
                    ClearinghouseSftpClient.AddLog(logLines, "upload", "skip", fileName, message)
                    sftp.Disconnect()
                    Return False
                End If

                ' FileShare.Read lets other readers keep the file open during the upload.
                Using source = File.Open(local837FilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                    sftp.UploadFile(source, remoteInboundPath)
                End Using

                sftp.Disconnect()
            End Using

            message = "Upload successful."
            ClearinghouseSftpClient.AddLog(logLines, "upload", "success", fileName, message)
            Return True
        Catch ex As Exception
            message = CleanMessage(ex)
            ClearinghouseSftpClient.AddLog(logLines, "upload", "fail", fileName, message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies every regular file in the remote folder into an existing local folder and leaves the
    ''' remote files in place. downloadedFiles is always a new list of local paths copied in this
    ''' call. If a later file fails, the earlier copies stay on disk and in the list, but the method
    ''' returns False.
    ''' </summary>
    Public Function DownloadOutboundReports(remoteOutboundFolder As String, localDownloadFolder As String, ByRef downloadedFiles As List(Of String), ByRef message As String, logLines As List(Of String)) As Boolean
        downloadedFiles = New List(Of String)()
        If Not SamplePracticeGuard.AssertOutboundAllowed("Clearinghouse response download") Then
            message = SamplePracticeGuard.GetBlockedActionMessage("Clearinghouse response download")
            ClearinghouseSftpClient.AddLog(logLines, "download", "blocked", "", message)
            Return False
        End If

        Try
            ' A Nothing folder throws here, and the Catch reports it.
            If localDownloadFolder.Trim().Length = 0 Then
                message = "Download failed: local folder is missing"
                ClearinghouseSftpClient.AddLog(logLines, "download", "fail", "", message)
                Return False
            End If

            If Not Directory.Exists(localDownloadFolder) Then
                message = "Download failed: local folder does not exist"
                ClearinghouseSftpClient.AddLog(logLines, "download", "fail", "", message)
                Return False
            End If

            Dim remoteOutboundPath As String = NormalizeFolder(remoteOutboundFolder, DefaultOutboundFolder)
            Using sftp = CreateClient()
                sftp.Connect()
                ' ListDirectory supplies FullName for each entry, so no path joining is needed for
                ' the download source.
                For Each item As SftpFile In sftp.ListDirectory(remoteOutboundPath)
                    If item Is Nothing OrElse item.IsDirectory Then
                        Continue For
                    End If

                    ' Keeps only the last path segment, so the local file lands directly inside
                    ' localDownloadFolder.
                    Dim fileName As String = Path.GetFileName(item.Name)
                    If fileName = "." OrElse fileName = ".." OrElse fileName.Trim().Length = 0 Then
                        Continue For
                    End If

                    Dim localFilePath As String = Path.Combine(localDownloadFolder, fileName)
                    ' A name that already exists locally is skipped, so a later run fetches only
                    ' files it has not copied before.
                    If File.Exists(localFilePath) Then
                        ClearinghouseSftpClient.AddLog(logLines, "download", "skip", fileName, "Local file already exists")
                        Continue For
                    End If

                    ' CreateNew throws if the file appeared after the Exists check, and that ends
                    ' the whole download through the Catch.
                    Using target = File.Open(localFilePath, FileMode.CreateNew, FileAccess.Write, FileShare.None)
                        Try
                            sftp.DownloadFile(item.FullName, target)
                        Catch
                            ' The stream is closed before the delete because it was opened with
                            ' FileShare.None. Removing the partial file keeps a later run from
                            ' skipping it as already downloaded.
                            target.Close()
                            File.Delete(localFilePath)
                            Throw
                        End Try
                    End Using

                    downloadedFiles.Add(localFilePath)
                    ClearinghouseSftpClient.AddLog(logLines, "download", "success", fileName, "Download successful.")
                Next

                sftp.Disconnect()
            End Using

            ' The count covers only files copied in this call, not skipped ones; each file already
            ' has its own log line.
            message = downloadedFiles.Count.ToString() & " file(s) downloaded."
            Return True
        Catch ex As Exception
            message = CleanMessage(ex)
            ClearinghouseSftpClient.AddLog(logLines, "download", "fail", "", message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shared by ListInbound and ListOutbound; action fills the action column of the log line.
    ''' </summary>
    Private Function ListRemoteFolder(remoteFolder As String, ByRef files As List(Of String), ByRef message As String, logLines As List(Of String), action As String) As Boolean
        files = New List(Of String)()
        Try
            Using sftp = CreateClient()
                sftp.Connect()
                For Each item As SftpFile In sftp.ListDirectory(remoteFolder)
                    If item Is Nothing OrElse item.IsDirectory Then
                        Continue For
                    End If

                    Dim fileName As String = Path.GetFileName(item.Name)
                    ' Dot entries and blank names are dropped. FullName is kept so the value can
                    ' be passed straight back to the server.
                    If fileName <> "." AndAlso fileName <> ".." AndAlso fileName.Trim().Length > 0 Then
                        files.Add(item.FullName)
                    End If
                Next
                sftp.Disconnect()
            End Using

            message = files.Count.ToString() & " file(s) found."
            ClearinghouseSftpClient.AddLog(logLines, action, "success", "", message)
            Return True
        Catch ex As Exception
            message = CleanMessage(ex)
            ClearinghouseSftpClient.AddLog(logLines, action, "fail", "", message)
            Return False
        End Try
    End Function

    Private Function CreateClient() As SftpClient
        ' Second guard check at the point of connecting; the exception is turned into the message
        ' by the calling method's Catch.
        If Not SamplePracticeGuard.CanTransmit Then
            Throw New InvalidOperationException(SamplePracticeGuard.GetBlockedActionMessage("Clearinghouse SFTP connection"))
        End If

        ' Only password authentication is offered.
        Dim authenticationMethod As New PasswordAuthenticationMethod(UserName, Password)
        Dim connectionInfo As New ConnectionInfo(Host, Port, UserName, authenticationMethod)
        connectionInfo.Timeout = TimeSpan.FromSeconds(TimeoutSeconds)
        Return WithHostKeyCheck(New SftpClient(connectionInfo))
    End Function

    ''' <summary>
    ''' Trusts a server's host key on first use: the key is kept in sftp_known_hosts.txt in the
    ''' program's folder, and a later connection to the same host and port that is offered another
    ''' key fails before the login is sent.
    ''' </summary>
    Public Shared Function WithHostKeyCheck(client As SftpClient) As SftpClient
        ' The store key is the trimmed, lower-cased host, a colon, the port and a space. For
        ' example, host " Srv " on port 22 gives "srv:22 ". The trailing space keeps "srv:22" from
        ' matching "srv:220".
        Dim hostPort As String = client.ConnectionInfo.Host.Trim().ToLowerInvariant() & ":" & client.ConnectionInfo.Port.ToString() & " "
        AddHandler client.HostKeyReceived,
            Sub(sender As Object, e As Renci.SshNet.Common.HostKeyEventArgs)
                ' Resolved on every key event and relative to the program's startup folder.
                Dim storePath As String = Path.Combine(Application.StartupPath, "sftp_known_hosts.txt")
                ' The line holds hostPort, the key algorithm name, a space and the Base64 of the
                ' raw key bytes.
                Dim line As String = hostPort & e.HostKeyName & " " & Convert.ToBase64String(e.HostKey)
                ' Only the first stored line for this host and port is compared.
                Dim known As String = If(File.Exists(storePath), File.ReadAllLines(storePath).FirstOrDefault(Function(l) l.StartsWith(hostPort)), Nothing)
                If known Is Nothing Then
                    ' On first sight the line is recorded and the connection goes on; on a later
                    ' exact match, nothing is written.
                    File.AppendAllText(storePath, line & Environment.NewLine)
                ElseIf known <> line Then
                    ' The exception surfaces from Connect, and the callers' Catch blocks turn it
                    ' into the returned message.
                    Throw New Renci.SshNet.Common.SshConnectionException("The host key of the SFTP server " & hostPort.Trim() & " is not the one trusted before: the server may not be the one it claims to be. If its key was changed, remove its line from " & storePath & ".")
                End If
            End Sub
        Return client
    End Function

    ''' <summary>
    ''' Probes by opening the file exclusively. Any IOException, including file-not-found, counts as
    ''' locked, which is why Upload837 checks existence first.
    ''' </summary>
    Private Shared Function IsFileLocked(filePath As String) As Boolean
        Try
            Using lockStream = File.Open(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
            End Using
            Return False
        Catch ex As IOException
            Return True
        Catch ex As UnauthorizedAccessException
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Nothing or whitespace becomes defaultFolder, and trailing slashes are removed. A bare "/"
    ''' therefore becomes an empty string.
    ''' </summary>
    Private Shared Function NormalizeFolder(folder As String, defaultFolder As String) As String
        Dim normalized As String = (If(folder, "")).Trim()
        If normalized.Length = 0 Then normalized = defaultFolder
        Return normalized.TrimEnd("/"c)
    End Function

    ''' <summary>
    ''' The folder is already normalized by the caller; the empty default leaves an empty folder
    ''' empty, so the result is "/" plus the name.
    ''' </summary>
    Private Shared Function CombineRemotePath(folder As String, fileName As String) As String
        Return NormalizeFolder(folder, "") & "/" & fileName
    End Function

    Private Shared Function CleanMessage(ex As Exception) As String
        ' Falls back to fixed text when the exception carries no usable message.
        If ex Is Nothing OrElse ex.Message Is Nothing OrElse ex.Message.Trim().Length = 0 Then
            Return "SFTP operation failed."
        End If
        Return ex.Message
    End Function

    Public Shared Sub AddLog(logLines As List(Of String), action As String, result As String, fileName As String, message As String)
        ' Passing Nothing turns logging off. Lines use local time, and fileName is empty for
        ' folder-wide actions.
        If logLines Is Nothing Then Return
        logLines.Add(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " | " & action & " | " & result & " | " & fileName & " | " & message)
    End Sub
End Class
