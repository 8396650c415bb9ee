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
    Public Sub WrongPasswordFailsTheConnectionTest()
        Using server As New LocalFtpServer()
            IO.File.WriteAllText(IO.Path.Combine(server.ImportFolder, "R1.pdf"), "eins")

            Dim ex = Xunit.Assert.Throws(Of Ixnovia.Web.Ftp.FtpClient.FtpRequestFailedException)(
                Sub() NewClient(server, "falsch").GetDirectoryContent())

            Xunit.Assert.StartsWith("Es konnte keine Verbindung zum FTP-Server aufgebaut werden.", ex.Message)
        End Using
    End Sub

End Class
