' Downloads the files of an FTP folder into a local folder, skipping files whose names match
' optional comma-separated patterns and optionally deleting the downloaded files from the server.
' Import builds the FtpClient from the connection, proxy and timeout settings and the progress and
' failure delegates, then hands it to DownLoadFiles. The client is disposed in a Finally block, so
' it is released even when the download throws. Errors other than FtpCallFailedException are
' rethrown as an ApplicationException that carries the host name and the original message.
Imports Ixnovia.Web.Ftp.FtpClient

Friend Class FtpImport
    Friend Shared Function Import(hostName As String, userName As String, password As String, ftpFolder As String, localFolder As String, port As Integer, timeOutInMs As Integer, excludeFiles As String, processProgressDelegate As ExternalOnProcessProgress, processFailedDelegate As ExternalOnProcessFailed, removeFilesFromServer As Boolean, usePassive As Boolean, proxyIP As String, proxyPort As Integer, proxyUserName As String, proxyPassword As String) As List(Of String)

        Dim filesDownloaded As New List(Of String)

        Try
            Dim client As New Ixnovia.Web.Ftp.FtpClient(hostName, ftpFolder, userName, password, port, usePassive, proxyIP, proxyPort, proxyUserName, proxyPassword, timeOutInMs, Nothing, Nothing, processProgressDelegate, Nothing, processFailedDelegate) With {.ProcessProgressMessage = "FTP-Abruf von " & hostName}

            Try
                ' The result can be Nothing, because DownLoadFiles passes on the client's list
                ' unchanged.
                filesDownloaded = DownLoadFiles(excludeFiles, client, localFolder, removeFilesFromServer)
            Finally
                client.Dispose()
            End Try
        Catch ex As Exception
            ' An FtpCallFailedException is rethrown as it is, so callers can still catch that
            ' type.
            If TypeOf (ex) Is FtpCallFailedException Then
                Throw
            Else
                Throw New ApplicationException(String.Format(My.Resources.Msg379ErrorInFtpImport, hostName) & vbNewLine & ex.Message)
            End If
        End Try

        Return filesDownloaded

    End Function


    Private Shared Function DownLoadFiles(excludeFiles As String, ftpClient As Ixnovia.Web.Ftp.FtpClient, localFolder As String, removeFilesFromServer As Boolean) As List(Of String)

        ' Nothing means no exclusion filter is passed to the client.
        Dim excludeRegex As System.Text.RegularExpressions.Regex() = Nothing
        If Not String.IsNullOrWhiteSpace(excludeFiles) Then
            ' Splitting with StringSplitOptions.None keeps empty entries, so "*.tmp,,*.bak" yields
            ' three patterns, one of them empty.
            excludeRegex = ixnovia.Strings.Functions.SearchPatternToRegex(excludeFiles.Split(New String() {","}, StringSplitOptions.None), "")
        End If

        Dim filesDownloaded As List(Of String) = ftpClient.DownLoadFiles(localFolder, excludeRegex)

        If filesDownloaded IsNot Nothing Then
            ' Only the files the client reports as downloaded are removed, and only when a list
            ' came back.
            If removeFilesFromServer Then
                ftpClient.RemoveFiles(filesDownloaded)
            End If
        End If

        Return filesDownloaded
    End Function
End Class
