''' <summary>003 FtpClient against a real FTP server (python3-pyftpdlib) on 127.0.0.1, called as 005 calls it
''' (frmFtpImport's connection test, FtpImport's download of an import folder).</summary>
Public Class FtpClientTests

    Private Const User As String = "em3"
    Private Const Password As String = "geheim"

    ''' <summary>A pyftpdlib server on a free port of 127.0.0.1, serving a new temporary folder with a subfolder "in".</summary>
    Private Class LocalFtpServer
        Implements IDisposable

        Public ReadOnly Root As String
        Public ReadOnly ImportFolder As String
        Public ReadOnly Port As Integer
        Private ReadOnly _process As Process

        Public Sub New()
            Root = IO.Path.Combine(IO.Path.GetTempPath(), "em3-ftp-" & Guid.NewGuid().ToString("N"))
            ImportFolder = IO.Directory.CreateDirectory(IO.Path.Combine(Root, "in")).FullName
            Dim freePort As Integer
            _process = ImportScenarioRunner.StartFtpServer(Root, freePort)
            Port = freePort
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ImportScenarioRunner.StopServer(_process)
            Try
                IO.Directory.Delete(Root, True)
            Catch ex As IO.IOException
            End Try
        End Sub
    End Class

    Private Shared Function NewClient(server As LocalFtpServer, pw As String) As Ixnovia.Web.Ftp.FtpClient
        ' As FtpImport.Import and frmFtpImport's test create it: passive, no proxy, no callbacks.
        Return New Ixnovia.Web.Ftp.FtpClient("127.0.0.1", "in", User, pw, server.Port, True, "", 0, "", "", 10000,
                                             Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    <Xunit.Fact>
    Public Sub ConnectionTestListsTheImportFolder()
        Using server As New LocalFtpServer()
            IO.File.WriteAllText(IO.Path.Combine(server.ImportFolder, "R1.pdf"), "eins")
            IO.File.WriteAllText(IO.Path.Combine(server.ImportFolder, "R2.xml"), "zwei")
            IO.File.WriteAllText(IO.Path.Combine(server.Root, "outside.pdf"), "x")

            Dim names = NewClient(server, Password).GetDirectoryContent()

            Xunit.Assert.Equal(New String() {"R1.pdf", "R2.xml"}, names.OrderBy(Function(n) n).ToArray())
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub ImportDownloadsAllButExcludedFilesAndRemovesThemFromTheServer()
        Using server As New LocalFtpServer()
            IO.File.WriteAllText(IO.Path.Combine(server.ImportFolder, "R1.pdf"), "neu eins")
            IO.File.WriteAllText(IO.Path.Combine(server.ImportFolder, "R2.pdf"), "neu zwei")
            IO.File.WriteAllText(IO.Path.Combine(server.ImportFolder, "upload.tmp"), "halb")
            Dim work = IO.Path.Combine(server.Root, "work")
            IO.Directory.CreateDirectory(work)
            IO.File.WriteAllText(IO.Path.Combine(work, "R1.pdf"), "alt")

            Using client = NewClient(server, Password)
                Dim downloaded = client.DownLoadFiles(work, New Text.RegularExpressions.Regex() {New Text.RegularExpressions.Regex("^.*\.tmp$")})
                client.RemoveFiles(downloaded)

                Xunit.Assert.Equal(New String() {"R1.pdf", "R2.pdf"}, downloaded.OrderBy(Function(n) n).ToArray())
            End Using

            Xunit.Assert.Equal("neu eins", IO.File.ReadAllText(IO.Path.Combine(work, "R1.pdf")))
            Xunit.Assert.Equal("neu zwei", IO.File.ReadAllText(IO.Path.Combine(work, "R2.pdf")))
            Xunit.Assert.False(IO.File.Exists(IO.Path.Combine(work, "upload.tmp")))
            Xunit.Assert.Equal(New String() {"upload.tmp"}, IO.Directory.GetFiles(server.ImportFolder).Select(Function(f) IO.Path.GetFileName(f)).ToArray())
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub ImportAndRemovalOfAllFilesSkipASubfolderOfTheImportFolder()
        Using server As New LocalFtpServer()
            IO.File.WriteAllText(IO.Path.Combine(server.ImportFolder, "R1.pdf"), "eins")
            IO.Directory.CreateDirectory(IO.Path.Combine(server.ImportFolder, "archiv"))
            Dim work = IO.Directory.CreateDirectory(IO.Path.Combine(server.Root, "work")).FullName

            Dim downloaded = EM3App.FtpImport.Import("127.0.0.1", User, Password, "in", work, server.Port, 10000, "", Nothing, Nothing, False, True, "", 0, "", "")
            Using client = NewClient(server, Password)
                client.RemoveFiles()
            End Using

            Xunit.Assert.Equal(New String() {"R1.pdf"}, downloaded.ToArray())
            Xunit.Assert.Equal("eins", IO.File.ReadAllText(IO.Path.Combine(work, "R1.pdf")))
            Xunit.Assert.Empty(IO.Directory.GetFiles(server.ImportFolder))
            Xunit.Assert.True(IO.Directory.Exists(IO.Path.Combine(server.ImportFolder, "archiv")))
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub WrongPasswordFailsTheConnectionTest()
        Using server As New LocalFtpServer()
            IO.File.WriteAllText(IO.Path.Combine(server.ImportFolder, "R1.pdf"), "eins")

            Dim ex = Xunit.Assert.Throws(Of Ixnovia.Web.Ftp.FtpClient.FtpRequestFailedException)(
                Sub() NewClient(server, "falsch").GetDirectoryContent())

            Xunit.Assert.StartsWith("Es konnte keine Verbindung zum FTP-Server aufgebaut werden.", ex.Message)
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub ImportOfAMissingFolderFailsAndLeavesNoConnectionOpen()
        Using server As New LocalFtpServer()
            Dim work = IO.Directory.CreateDirectory(IO.Path.Combine(server.Root, "work")).FullName

            ' The login works; listing the folder fails.
            Dim ex = Xunit.Assert.Throws(Of ApplicationException)(
                Sub() EM3App.FtpImport.Import("127.0.0.1", User, Password, "fehlt", work, server.Port, 10000, "", Nothing, Nothing, False, True, "", 0, "", ""))

            Xunit.Assert.Contains("Es konnten keine Dateien auf dem FTP-Server gefunden werden.", ex.Message)
            Xunit.Assert.Equal(0, OpenConnections(server.Port))
        End Using
    End Sub

    ''' <summary>The established TCP connections from or to port on this machine (the kernel's table), after at most half a second for closing ones.</summary>
    Private Shared Function OpenConnections(port As Integer) As Integer
        Dim hexPort As String = ":" & port.ToString("X4")
        Dim count As Integer
        For i As Integer = 1 To 5
            count = IO.File.ReadAllLines("/proc/net/tcp").Skip(1).Select(Function(l) l.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)).
                Count(Function(f) f(3) = "01" AndAlso (f(1).EndsWith(hexPort) OrElse f(2).EndsWith(hexPort)))
            If count = 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return count
    End Function

End Class
