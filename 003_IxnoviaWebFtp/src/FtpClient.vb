' Wraps a FluentFTP client that is bound to one remote folder and offers listing, single and bulk
' download, upload and deletion. Each public operation opens its own session through Connect and
' closes it with Disconnect, so callers never manage the connection. The bulk operations first
' list the folder over a separate short session, then reconnect for their per-file loop. Optional
' callbacks given at construction report start, per-file progress, completion or failure of those
' loops. Errors raised here are turned into FtpRequestFailedException with a readable message, and
' Dispose releases the inner client.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports FluentFTP
Imports System.Linq
Imports FluentFTP.Proxy
Imports System.Text.RegularExpressions

Public Class FtpClient
    Implements IDisposable

#Region "Interne Variablen"
    ''' <summary>
    ''' Remote folder used as "/" &amp; value, so "in" lists "/in" and files become "/in/name";
    ''' blank or whitespace-only means the server's default listing and bare file names.
    ''' </summary>
    Private _Directory As String = ""
    ''' <summary>
    ''' Plain or proxy client chosen by the constructor; Dispose sets it to Nothing, after which
    ''' Connect and Disconnect skip their work because of their null checks.
    ''' </summary>
    Private _FtpClient As FluentFTP.FtpClient = Nothing
    ''' <summary>
    ''' Any of the four callbacks may be Nothing; only the bulk DownLoadFiles and RemoveFiles invoke
    ''' them, each guarded by a null check.
    ''' </summary>
    Private _ProcessInit As ExternalOnProcessInit = Nothing
    Private _ProcessProgress As ExternalOnProcessProgress = Nothing
    Private _ProcessComplete As ExternalOnProcessComplete = Nothing
    Private _ProcessFailed As ExternalOnProcessFailed = Nothing
    ''' <summary>
    ''' Set by Dispose(Boolean) so that repeated Dispose calls release the inner client only once.
    ''' </summary>
    Private _DisposedValue As Boolean = False
#End Region

#Region "Exceptions"

    ''' <summary>
    ''' Single exception type for every error this class raises itself; callers can catch it to tell
    ''' FTP failures apart from other errors.
    ''' </summary>
    Public Class FtpRequestFailedException
        Inherits System.ApplicationException
        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class

#End Region

#Region "Delegates"

    ''' <summary>
    ''' The class always passes Min 0, Max equal to the listing count and ShowCancelButton False.
    ''' </summary>
    Public Delegate Sub ExternalOnProcessInit(ByVal Message As String, ByVal Min As Integer, ByVal Max As Integer, ByVal ShowCancelButton As Boolean)
    ''' <summary>
    ''' Value counts from 1 up to the number of listed entries, one call per entry.
    ''' </summary>
    Public Delegate Sub ExternalOnProcessProgress(ByVal Value As Integer, ByVal Message As String)
    Public Delegate Sub ExternalOnProcessComplete()
    Public Delegate Sub ExternalOnProcessFailed()

#End Region

#Region "Constructor"
    Public Sub New(ByVal HostName As String, ByVal Directory As String, ByVal UserName As String, ByVal Password As String, ByVal FtpPort As Integer, ByVal TimeOut As Integer, ByVal Encoding As System.Text.Encoding, ByVal ProcessInit As ExternalOnProcessInit, ByVal ProcessProgress As ExternalOnProcessProgress, ByVal ProcessComplete As ExternalOnProcessComplete, ByVal ProcessFailed As ExternalOnProcessFailed)
        ' Convenience overload with no proxy and without forcing passive mode, so the library's
        ' default data connection type stays in effect.
        Me.New(HostName:=HostName, Directory:=Directory, UserName:=UserName, Password:=Password,
               FtpPort:=FtpPort,
               usePassive:=False,
               proxyHost:="",
               proxyPort:=0,
               proxyUserName:="",
               proxyPassword:="",
               TimeOut:=TimeOut, Encoding:=Encoding, ProcessInit:=ProcessInit, ProcessProgress:=ProcessProgress, ProcessComplete:=ProcessComplete, ProcessFailed:=ProcessFailed)
    End Sub

    Public Sub New(ByVal HostName As String, ByVal Directory As String, ByVal UserName As String, ByVal Password As String, ByVal FtpPort As Integer, ByVal usePassive As Boolean, proxyHost As String, proxyPort As Integer, ByVal proxyUserName As String, ByVal proxyPassword As String, ByVal TimeOut As Integer, ByVal Encoding As System.Text.Encoding, ByVal ProcessInit As ExternalOnProcessInit, ByVal ProcessProgress As ExternalOnProcessProgress, ByVal ProcessComplete As ExternalOnProcessComplete, ByVal ProcessFailed As ExternalOnProcessFailed)

        ' In VB a Nothing string compares equal to "", so a null host is rejected here too; no
        ' connection is attempted during construction.
        If HostName = "" Then
            Throw New FtpRequestFailedException("Der Hostname des ftp-Servers wurde nicht angegeben.")
        End If

        Me._Directory = Directory

        Me._ProcessInit = ProcessInit
        Me._ProcessProgress = ProcessProgress
        Me._ProcessComplete = ProcessComplete
        Me._ProcessFailed = ProcessFailed

        Dim pi As ProxyInfo
        ' A proxy is used only when both host and a positive port are given; for example,
        ' proxyHost "p" with proxyPort 0 falls back to a direct client.
        If (Not String.IsNullOrEmpty(proxyHost)) AndAlso (proxyPort > 0) Then
            pi = New ProxyInfo()
            pi.Host = proxyHost
            pi.Port = proxyPort
            ' Proxy credentials are attached only for a non-empty proxy user name; the proxy
            ' password alone is ignored.
            If (Not String.IsNullOrEmpty(proxyUserName)) Then pi.Credentials = New Net.NetworkCredential(proxyUserName, proxyPassword)
        Else
            pi = Nothing
        End If

        If pi Is Nothing Then
            Me._FtpClient = New FluentFTP.FtpClient()
        Else
            Me._FtpClient = New FluentFTP.Proxy.FtpClientUserAtHostProxy(pi)
        End If

        With Me._FtpClient
            .Host = HostName
            .Credentials = New Net.NetworkCredential(UserName, Password)
            .Port = FtpPort

            ' When usePassive is False nothing is set, leaving the library's default mode.
            If usePassive Then
                .DataConnectionType = FtpDataConnectionType.PASV
            End If

            ' Nothing keeps the library's default encoding for file names and commands.
            If Encoding IsNot Nothing Then
                .Encoding = Encoding
            End If

        End With
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Optional prefix joined with " - " before the init text; Nothing counts as empty because VB's
    ''' &lt;&gt; "" treats Nothing as "".
    ''' </summary>
    Public Property ProcessInitMessage As String

    ''' <summary>
    ''' Same rule as ProcessInitMessage, applied to every progress text.
    ''' </summary>
    Public Property ProcessProgressMessage As String

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Every exception, including the one raised when IsConnected is False after a call that did
    ''' not throw, is rewrapped, so callers get the original text under "Details".
    ''' </summary>
    Public Sub Connect()
        Try
            If (Me._FtpClient IsNot Nothing) Then
                Me._FtpClient.Connect()
                If Not (Me._FtpClient.IsConnected) Then
                    Throw New FtpRequestFailedException("Die Verbindung zum FTP-Server war fehlerlos. Dennoch besteht keine Verbindung zum FTP-Server.")
                End If
            End If
        Catch ex As System.Exception
            Throw New FtpRequestFailedException("Es konnte keine Verbindung zum FTP-Server aufgebaut werden." & vbNewLine &
                                            "Details:" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Disconnecting is skipped when no session is open, so calling it twice is harmless.
    ''' </summary>
    Public Sub Disconnect()
        Try
            If (Me._FtpClient IsNot Nothing) AndAlso (Me._FtpClient.IsConnected) Then
                Me._FtpClient.Disconnect()
            End If
        Catch ex As Exception
            Throw New FtpRequestFailedException("Die Verbindung zum FTP-Server konnte nicht beendet werden." & vbNewLine &
                                                "Details:" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the bare names of all listed entries, folders included, and returns Nothing rather
    ''' than an empty list when the folder lists no entries.
    ''' </summary>
    Public Function GetDirectoryContent() As List(Of String)
        Dim Result As List(Of String) = Nothing

        Connect()

        Try

            Dim _Files As List(Of FtpListItem) = Nothing

            ' Trim makes a whitespace-only folder behave like no folder.
            If Me._Directory.Trim = "" Then
                _Files = Me._FtpClient.GetListing().ToList
            Else
                _Files = Me._FtpClient.GetListing("/" & Me._Directory).ToList
            End If

            If (_Files IsNot Nothing) AndAlso (_Files.Count > 0) Then
                Result = New List(Of String)
                For Each CurrentFile As FtpListItem In _Files
                    Result.Add(CurrentFile.Name)
                Next
            End If

        Catch ex As Exception
            ' Only a generic text is raised here; the underlying exception message is not
            ' included.
            Throw New FtpRequestFailedException("Es konnten keine Dateien auf dem FTP-Server gefunden werden.")
        End Try

        Disconnect()

        Return Result

    End Function

    ' ''' <summary>
    ' ''' Lädt Dateien vom FTP-Server in ein lokales Verzeichnis herunter
    ' ''' </summary>
    ' ''' <param name="DestDirectory">Das Zielverzeichnis, in dem Die Dateien gespeichert werden sollen.</param>
    ' ''' <returns>Liste der erfolgreich heruntergeladenen Dateien (ohne Pfad)</returns>
    Public Function DownLoadFiles(ByVal DestDirectory As String) As List(Of String)
        ' Passing Nothing for both dates yields the default DateTime, which CheckDownloadFile
        ' treats as "no bound"; no extension or exclude filter applies.
        Return Me.DownLoadFiles(DestDirectory,
                                Nothing, Nothing,
                                Nothing, Nothing)
    End Function

    ' ''' <summary>
    ' ''' Lädt Dateien vom FTP-Server in ein lokales Verzeichnis herunter
    ' ''' </summary>
    ' ''' <param name="DestDirectory">Das Zielverzeichnis, in dem Die Dateien gespeichert werden sollen.</param>
    ' ''' <returns>Liste der erfolgreich heruntergeladenen Dateien (ohne Pfad)</returns>
    Public Function DownLoadFiles(ByVal DestDirectory As String, ByVal WantedExtensions As String()) As List(Of String)
        ' Only the extension filter applies; entries must carry the dot, as in ".csv".
        Return Me.DownLoadFiles(DestDirectory, Nothing, Nothing,
                                WantedExtensions,
                                Nothing)
    End Function

    ' ''' <summary>
    ' ''' Lädt Dateien vom FTP-Server in ein lokales Verzeichnis herunter
    ' ''' </summary>
    ' ''' <param name="DestDirectory">Das Zielverzeichnis, in dem Die Dateien gespeichert werden sollen.</param>
    ' ''' <returns>Liste der erfolgreich heruntergeladenen Dateien (ohne Pfad)</returns>
    Public Function DownLoadFiles(ByVal DestDirectory As String, ByVal ExcludeFiles As Regex()) As List(Of String)
        ' Only the exclude patterns apply; any pattern matching the bare file name skips that
        ' file.
        Return Me.DownLoadFiles(DestDirectory, Nothing, Nothing,
                                Nothing, ExcludeFiles)
    End Function

    ' ''' <summary>
    ' ''' Lädt eine Datei vom FTP-Server herunter
    ' ''' </summary>
    ' ''' <param name="FileName">Der Dateiname (ohne Pfad)</param>
    Public Sub DownLoadFile(ByVal FileName As String, ByVal DestFileName As String)

        ' Opens its own session; FileName is relative to the configured folder, so folder "in" and
        ' "a.txt" fetch "/in/a.txt", and an existing local file is overwritten.
        Me.Connect()

        Try

            If Me._Directory.Trim = "" Then
                ' FluentFTP takes the local path first and the remote path second.
                Me._FtpClient.DownloadFile(DestFileName, FileName, FtpLocalExists.Overwrite)
            Else
                Me._FtpClient.DownloadFile(DestFileName, "/" & Me._Directory & "/" & FileName, FtpLocalExists.Overwrite)
            End If

        Catch ex As Exception
            Throw New FtpRequestFailedException("Die Datei " & vbNewLine &
                                                FileName & vbNewLine &
                                                "konnte nicht heruntergeladen werden. " & vbNewLine &
                                                "Details:" & vbNewLine &
                                                ex.InnerException.Message)
        End Try

        Me.Disconnect()

    End Sub

    ' ''' <summary>
    ' ''' Lädt Dateien vom FTP-Server in ein lokales Verzeichnis herunter
    ' ''' </summary>
    ' ''' <param name="DestDirectory">Das Zielverzeichnis, in dem Die Dateien gespeichert werden sollen.</param>
    ' ''' <returns>Liste der erfolgreich heruntergeladenen Dateien (ohne Pfad)</returns>
    Public Function DownLoadFiles(ByVal DestDirectory As String,
                                  ByVal DateFrom As DateTime,
                                  ByVal DateTo As DateTime,
                                  ByVal WantedExtensions As String(),
                                  ByVal ExcludeFiles As Regex()) As List(Of String)

        ' Stays True only when the listing has entries; otherwise no callbacks fire and an empty
        ' list is returned.
        Dim Successfull As Boolean = True
        Dim DownloadedFiles As New List(Of String)

        ' Listed over its own connect/disconnect, so the entry count used for progress is fixed
        ' before the loop reconnects.
        Dim _Files As List(Of FtpListItem) = Me.GetDirectoryContent_private

        If _Files Is Nothing Then
            Successfull = False
        End If

        If _Files.Count = 0 Then
            Successfull = False
        End If

        If (Successfull) Then

            Try

                ' The trailing separator is appended only when the folder has to be created.
                If Not Directory.Exists(DestDirectory) Then

                    ' Takes the last character; for example "C:\out" becomes "C:\out/", while
                    ' "C:\out\" is left as is.
                    If (DestDirectory.Substring(DestDirectory.Length - 1, 1) <> "/") And
                        (DestDirectory.Substring(DestDirectory.Length - 1, 1) <> "\") Then
                        DestDirectory += "/"
                    End If

                    Directory.CreateDirectory(DestDirectory)

                End If

                ' Advances for every listed entry, including folders and filtered ones, so
                ' progress always ends at the listing count.
                Dim CurrentProgressIndex As Integer = 0

                If Me._ProcessInit IsNot Nothing Then
                    Dim _MessageInit As String = "Dateien herunterladen..."
                    If (Me.ProcessInitMessage <> "") Then
                        _MessageInit = Me.ProcessInitMessage & " - " & _MessageInit
                    End If
                    Me._ProcessInit(_MessageInit, 0, _Files.Count, False)
                End If

                ' One session covers the whole loop; the private DownLoadFile overload relies on
                ' it being open.
                Me.Connect()

                For i As Integer = 0 To _Files.Count - 1

                    Dim _CurrentFile As FtpListItem = _Files.Item(i)

                    CurrentProgressIndex += 1

                    If Me._ProcessProgress IsNot Nothing Then
                        Dim _MessageProgress As String = "Dateien herunterladen... (Datei " &
                            CurrentProgressIndex.ToString &
                            " von " &
                            _Files.Count.ToString & ")"
                        If (Me.ProcessProgressMessage <> "") Then
                            _MessageProgress = Me.ProcessProgressMessage & " - " & _MessageProgress
                        End If
                        Me._ProcessProgress(CurrentProgressIndex, _MessageProgress)
                    End If

                    ' Listing timestamp, used only by the date filter.
                    Dim _CurrentFileDate As DateTime = _CurrentFile.Modified

                    If (CheckDownloadFile(_CurrentFile, _CurrentFileDate, DateFrom, DateTo, WantedExtensions, ExcludeFiles)) Then
                        ' The server supplies the name, so the combined path is checked before
                        ' writing.
                        Dim DestFile As String = Path.Combine(DestDirectory, _CurrentFile.Name)
                        ' A name such as "..\x.txt" resolves outside DestDirectory and is skipped
                        ' without error and without appearing in the result.
                        If IsInsideDirectory(DestDirectory, DestFile) Then
                            Me.DownLoadFile(_CurrentFile, DestFile)
                            ' Only names actually written are returned, without path.
                            DownloadedFiles.Add(_CurrentFile.Name)
                        End If
                    End If

                Next

                ' ProcessComplete runs only after the whole loop and the disconnect succeed.
                Me.Disconnect()

                If Not (Me._ProcessComplete Is Nothing) Then
                    Me._ProcessComplete()
                End If

            Catch ex As System.Exception

                ' On any error the failure callback runs before the exception propagates, and
                ' ProcessComplete is not called.
                If Not (Me._ProcessFailed Is Nothing) Then
                    Me._ProcessFailed()
                End If
                Throw ex

            End Try

        End If

        ' Names are returned in listing order.
        Return DownloadedFiles

    End Function

    ''' <summary>
    ''' Uses the session already opened by the caller and the item's full remote path, so it can run
    ''' repeatedly within one loop.
    ''' </summary>
    Private Sub DownLoadFile(ByVal File As FtpListItem, ByVal DestFileName As String)

        Try

            Me._FtpClient.DownloadFile(DestFileName, File.FullName, FtpLocalExists.Overwrite)

        Catch ex As Exception
            Throw New FtpRequestFailedException("Die Datei " & vbNewLine &
                                                File.FullName & vbNewLine &
                                                "konnte nicht heruntergeladen werden. " & vbNewLine &
                                                "Details:" & vbNewLine &
                                                ex.InnerException.Message)
        End Try

    End Sub

    ' ''' <summary>
    ' ''' Lädt eine Datei auf den FTP Server hoch.
    ' ''' </summary>
    ' ''' <param name="FileToUpLoad">Name der hochzuladenden Datei (ohne Pfad). Die hochzuladende Datei muss im lokalen Verzeichnis liegen.</param>
    ' ''' <param name="ftpFileName">Name der hochgeladenen Datei auf dem Server. Wird kein Name angegeben, erhält die hochgeladene Datei dem Namen //der lokalen Datei.</param>
    Public Sub UploadFile(ByVal FileToUpLoad As String, ByVal ftpFileName As String)


        ' FileToUpLoad is checked with File.Exists, so a relative name resolves against the
        ' process's current directory; Nothing also equals "" here.
        If (FileToUpLoad = "") Then
            Throw New FtpRequestFailedException("Die hochzuladende Datei muss angegeben werden.")
        End If

        If Not System.IO.File.Exists(FileToUpLoad) Then
            Throw New FtpRequestFailedException("Die hochzuladende Datei " & vbNewLine & FileToUpLoad & vbNewLine & " existiert nicht.")
        End If

        Dim Destfile As String = ftpFileName

        ' An empty remote name falls back to the local file name; for example "C:\data\r.csv" with
        ' folder "in" uploads to "/in/r.csv".
        If Destfile = "" Then
            Destfile = System.IO.Path.GetFileName(FileToUpLoad)
        End If

        Me.Connect()

        Try

            If Me._Directory.Trim = "" Then
                ' An existing remote file is replaced; the False argument tells FluentFTP not to
                ' create missing remote directories, so the folder must already exist.
                Me._FtpClient.UploadFile(FileToUpLoad, Destfile, FtpRemoteExists.Overwrite, False)
            Else
                Me._FtpClient.UploadFile(FileToUpLoad, "/" & Me._Directory & "/" & Destfile, FtpRemoteExists.Overwrite, False)
            End If

        Catch ex As System.Exception
            Throw New FtpRequestFailedException("Die Datei " & vbNewLine &
                                                FileToUpLoad & vbNewLine &
                                                "konnte nicht hochgeladen werden. " & vbNewLine &
                                                "Details:" & vbNewLine &
                                                ex.InnerException.Message)
        End Try

        Me.Disconnect()

    End Sub

    ''' <summary>
    ''' Lists the folder, then deletes the matching entries one by one over a single session; the
    ''' first failure aborts the remaining deletions and triggers ProcessFailed.
    ''' </summary>
    Public Sub RemoveFiles(ByVal FilesToRemove As List(Of String))
        Dim Successfull As Boolean = True

        Dim _Files As List(Of FtpListItem) = Me.GetDirectoryContent_private

        If _Files Is Nothing Then
            Successfull = False
        End If

        If _Files.Count = 0 Then
            Successfull = False
        End If

        If (Successfull) Then

            Try

                ' Progress counts every listed entry, whether or not it is deleted.
                Dim CurrentProgressIndex As Integer = 0

                If Me._ProcessInit IsNot Nothing Then
                    Dim _MessageInit As String = "Dateien löschen..."
                    If (Me.ProcessInitMessage <> "") Then
                        _MessageInit = Me.ProcessInitMessage & " - " & _MessageInit
                    End If
                    Me._ProcessInit(_MessageInit, 0, _Files.Count, False)
                End If


                ' Deletion and the existence check below run over this one session.
                Me.Connect()

                For i As Integer = 0 To _Files.Count - 1

                    Dim _CurrentFile As FtpListItem = _Files.Item(i)

                    CurrentProgressIndex += 1

                    If Me._ProcessProgress IsNot Nothing Then
                        Dim _MessageProgress As String = "Dateien löschen... (Datei " &
                            CurrentProgressIndex.ToString &
                            " von " &
                            _Files.Count.ToString & ")"
                        If (Me.ProcessProgressMessage <> "") Then
                            _MessageProgress = Me.ProcessProgressMessage & " - " & _MessageProgress
                        End If
                        Me._ProcessProgress(CurrentProgressIndex, _MessageProgress)
                    End If

                    ' Folder entries are never deleted. Nothing means every other listed entry is
                    ' deleted. Otherwise names must match exactly, using case-sensitive List.Contains.
                    If (_CurrentFile.Type <> FtpFileSystemObjectType.Directory) AndAlso ((FilesToRemove Is Nothing) OrElse (FilesToRemove.Contains(_CurrentFile.Name))) Then

                        Try
                            ' The full remote path from the listing is used, so the configured
                            ' folder need not be prefixed again.
                            Me._FtpClient.DeleteFile(_CurrentFile.FullName)
                        Catch ex As Exception

                            ' The inner exception's detail is included only when there is one.
                            If ex.InnerException IsNot Nothing Then
                                Throw New FtpRequestFailedException("Die Datei " & vbNewLine &
                                                                    _CurrentFile.FullName & vbNewLine &
                                                                    " konnte nicht vom ftp Server gelöscht werden." & vbNewLine &
                                            "Details:" & ex.InnerException.Message)
                            Else
                                Throw New FtpRequestFailedException("Die Datei " & vbNewLine &
                                                                    _CurrentFile.FullName & vbNewLine &
                                                                    " konnte nicht vom ftp Server gelöscht werden.")
                            End If
                        End Try


                        ' A second check after a delete that did not throw; if the server still
                        ' reports the file, it counts as a failure.
                        Dim FileExists As Boolean = Me._FtpClient.FileExists(_CurrentFile.FullName)
                        If FileExists = True Then
                            Throw New FtpRequestFailedException("Die Datei " & vbNewLine &
                                                            _CurrentFile.FullName & vbNewLine &
                                                            " konnte nicht vom ftp Server gelöscht werden.")
                        End If
                    End If

                Next

                Me.Disconnect()

                ' Completion is reported only after every matching entry is gone and the session
                ' is closed.
                If Not (Me._ProcessComplete Is Nothing) Then
                    Me._ProcessComplete()
                End If

            Catch ex As System.Exception

                ' Raised errors reach the caller after the failure callback, so a UI can close its
                ' progress display first.
                If Not (Me._ProcessFailed Is Nothing) Then
                    Me._ProcessFailed()
                End If
                Throw ex

            End Try

        End If

    End Sub

    Public Sub RemoveFiles()
        ' Passing Nothing deletes every entry in the configured folder except its subfolders.
        Me.RemoveFiles(Nothing)
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Resolves both paths and requires the candidate to lie strictly below the base. Example: base
    ''' "C:\out" gives "C:\out\"; "C:\out\..\x.txt" resolves to "C:\x.txt" and fails, and
    ''' "C:\outside\x" fails because of the added separator.
    ''' </summary>
    Private Shared Function IsInsideDirectory(ByVal BaseDirectory As String, ByVal CandidatePath As String) As Boolean
        Dim BaseFull As String = Path.GetFullPath(BaseDirectory)
        If Not BaseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            BaseFull &= Path.DirectorySeparatorChar
        End If
        Dim CandidateFull As String = Path.GetFullPath(CandidatePath)
        ' The length test rejects the base folder itself; the comparison ignores case.
        Return CandidateFull.Length > BaseFull.Length AndAlso
            CandidateFull.StartsWith(BaseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Unlike GetDirectoryContent, it keeps the full FtpListItem objects (type, timestamp, full
    ''' path) and returns an empty list, not Nothing, for an empty folder.
    ''' </summary>
    Private Function GetDirectoryContent_private() As List(Of FtpListItem)

        Dim _Files As List(Of FtpListItem) = Nothing

        Me.Connect()

        Try
            If Me._Directory.Trim = "" Then
                _Files = Me._FtpClient.GetListing().ToList
            Else
                _Files = Me._FtpClient.GetListing("/" & Me._Directory).ToList
            End If

        Catch ex As System.Exception
            Throw New FtpRequestFailedException("Es konnten keine Dateien auf dem FTP-Server gefunden werden.")
        End Try

        Me.Disconnect()

        Return _Files

    End Function

    ''' <summary>
    ''' DateFrom und DateTo sind inklusive dieser Bedingung
    ''' </summary>
    Private Function CheckDownloadFile(ByVal File As FtpListItem, ByVal FileDate As Date,
                                       ByVal DateFrom As Date, ByVal DateTo As Date,
                                       ByVal WantedExtensions As String(),
                                       ByVal ExcludeFiles As Regex()) As Boolean

        ' Folder entries are never downloaded.
        Dim Result As Boolean = (File.Type <> FtpFileSystemObjectType.Directory)
        ' New Date equals DateTime.MinValue, the value produced when callers pass Nothing, and it
        ' means "no bound".
        Dim _EmptyDate As Date = New Date

        ' Only date parts are compared, so both bounds are inclusive by whole days; a file
        ' modified late on the DateTo day still passes.
        If ((DateFrom <> _EmptyDate) AndAlso (FileDate.Date < DateFrom.Date)) Then
            Result = False
        End If

        If ((Result) AndAlso (DateTo <> _EmptyDate) AndAlso (FileDate.Date > DateTo.Date)) Then
            Result = False
        End If

        If (Result) Then
            If (ExcludeFiles IsNot Nothing) Then
                ' A file is excluded as soon as any pattern matches its bare name.
                Dim _Excludes As List(Of Regex) = ExcludeFiles.Where(Function(CurrentRegex) CurrentRegex.IsMatch(File.Name)).ToList
                If (_Excludes IsNot Nothing) AndAlso (_Excludes.Count > 0) Then
                    Result = False
                End If
            End If
        End If

        If (Result) Then
            If (WantedExtensions IsNot Nothing) Then

                ' Entries are trimmed and lower-cased. GetExtension returns the dot, so " .CSV "
                ' matches "x.csv" but "csv" matches nothing, and a file without an extension gives
                ' "", which matches only an empty entry.
                Dim _Extensions As String() = (From CurrentExtension As String In WantedExtensions Select CurrentExtension.Trim.ToLower).ToArray
                Dim SearchExt As String = System.IO.Path.GetExtension(File.FullName)

                If Not (_Extensions.Contains(SearchExt.Trim.ToLower())) Then
                    Result = False
                End If
            End If
        End If

        Return Result

    End Function

#End Region

#Region "IDisposable Support"

    ''' <summary>
    ''' The inner client is released only on an explicit Dispose (disposing True), and is then set
    ''' to Nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me._DisposedValue Then
            If disposing Then
                ' dispose managed state (managed objects).
                If Not (Me._FtpClient Is Nothing) Then
                    Me._FtpClient.Dispose()
                    Me._FtpClient = Nothing
                End If
            End If
        End If
        ' The flag is set on every call, so later calls do nothing.
        Me._DisposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
