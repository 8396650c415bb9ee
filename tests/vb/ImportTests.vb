''' <summary>
''' 005 the invoice list's "Import" (MandateZusa.ExecuteAllImports as FrmMandateZUSA starts it): every import kind of a
''' mandate fetches its files into the Work folder, each file is identified and converted with the invoice formats (008),
''' archived (007), its creditor assigned, and the import log written. Each scenario runs in the program's AppDomain
''' (ProgramScenarios) on a new data folder with a mandate; the made-up invoices are PDFs in the Burger King layout.
''' The servers run on 127.0.0.1: pyftpdlib (FTP), dovecot (IMAP), the Priretro portal stand-in; Exchange is the EWS
''' stand-in's local mailbox folder.
''' </summary>
Public Class ImportTests

    Private Shared Function RunScenario(scenario As String) As String
        Using scenarios As New ProgramScenarios()
            Return scenarios.CreateRunner(Of ImportScenarioRunner)().Run(scenario)
        End Using
    End Function

    <Xunit.Fact>
    Public Sub FolderImportMovesPdfsIntoTheInvoiceListArchiveAndLog()
        Xunit.Assert.Equal("ok=2;rows=RE-1:10:Burger King Europe GmbH,RE-2:10:Burger King Europe GmbH;archive=2 vouchers;voucher files=2;folder=empty;work=empty;log=Import aus dem Verzeichnis,Anzahl Dateien: 2,Erkanntes Rechnungsformat: Burger King",
                           RunScenario(NameOf(ImportScenarioRunner.FolderImport)))
    End Sub

    <Xunit.Fact>
    Public Sub FtpImportKeepsTheFilesOnTheServerInServiceModeDeletesThemOtherwiseAndMarksTheDuplicates()
        Xunit.Assert.Equal("ok=2;rows=RE-3:10:Burger King Europe GmbH,RE-4:10:Burger King Europe GmbH;archive=2 vouchers;voucher files=2;server=RE-3.pdf,RE-4.pdf;log=Import aus FTP,Anzahl heruntergeladene Dateien: 2,Löschen am Server aktiv: Nein|" &
                           "ok=2;duplicates=4;server=;log=Löschen am Server aktiv: Ja",
                           RunScenario(NameOf(ImportScenarioRunner.FtpImport)))
    End Sub

    <Xunit.Fact>
    Public Sub FtpImportWithWrongPasswordOrUnreachableServerImportsNothingAndFailsTheWholeImport()
        Xunit.Assert.Equal("failed=0;rows=;server=RE-5.pdf;log=Fehler beim Import aus FTP,HostName: 127.0.0.1,Authentication failed|" &
                           "failed=1;rows=RE-6:10:Burger King Europe GmbH;log=Fehler beim Import aus FTP,Es konnte keine Verbindung",
                           RunScenario(NameOf(ImportScenarioRunner.FtpImportFails)))
    End Sub

    <Xunit.Fact>
    Public Sub ExchangeImportSavesThePdfAttachmentsOfTheMailboxAndImportsThem()
        Xunit.Assert.Equal("ok=2;rows=RE-6:10:Burger King Europe GmbH,RE-7:10:Burger King Europe GmbH;archive=2 vouchers;voucher files=2;inbox=;done=Rechnung 6.eml,Rechnung 7.eml;log=Import aus Exchange,Anzahl heruntergeladene Dateien: 2|" &
                           "failed=0;rows=2;inbox=Rechnung 6.eml;log=Fehler beim Import aus Exchange,(401) Unauthorized",
                           RunScenario(NameOf(ImportScenarioRunner.ExchangeImport)))
    End Sub

    <Xunit.Fact>
    Public Sub ImapImportSavesPdfAndZipAttachmentsMovesTheMailsAndImportsAnUnknownFileAsUnknown()
        Xunit.Assert.Equal("failed=0;rows=;log=Fehler beim Import aus IMAP,Server:  127.0.0.1,Authentication failed|" &
                           "ok=3;rows=:0:,RE-8:10:Burger King Europe GmbH,RE-9:10:Burger King Europe GmbH;archive=3 vouchers;voucher files=3;" &
                           "log=Import aus IMAP,Anzahl heruntergeladene Dateien: 3,Die Datei wird als unbekannt abgebildet.;unknown=3:Das Rechnungsformat konnte nicht erkannt werden.;" &
                           "INBOX=;Erledigt=Lieferschein,Rechnung 8;Ungeklärt=Vertrag",
                           RunScenario(NameOf(ImportScenarioRunner.ImapImport)))
    End Sub

    <Xunit.Fact>
    Public Sub ExchangeOnlineImportWithoutTheSignInServiceShowsItsMessageAndFetchesNothing()
        Xunit.Assert.Equal("ok=0;rows=;messages=(310);log=Import aus Exchange-Online,Anzahl heruntergeladene Dateien: 0",
                           RunScenario(NameOf(ImportScenarioRunner.ExchangeOnlineImport)))
    End Sub

    <Xunit.Fact>
    Public Sub PriretroImportAddsTheNewSuppliersAsCreditorsWithTheirAccountNumbers()
        Xunit.Assert.Equal("creditors=2;Bäckerei Kunz:70000,Burger King Europe GmbH:70001,Getränke Nord GmbH:70002,Keiner:0;log=Import der Priretro-Lieferanten-Daten,Anzahl eingelesene Kreditoren: 2|" &
                           "creditors=0;log=Es konnten keine Lieferanten-Stammdaten aus dem Priretro-Portal abgerufen werden.",
                           RunScenario(NameOf(ImportScenarioRunner.PriretroImport)))
    End Sub

End Class

''' <summary>The import scenarios, run in the program's AppDomain. Each returns a short text of what it saw.</summary>
Public Class ImportScenarioRunner
    Inherits MarshalByRefObject

    Private _converter As EM3App.Converter
    Private _session As EM3App.Session
    Private _dataFolder As String

    Public Function Run(scenario As String) As String
        _dataFolder = IO.Path.Combine(IO.Path.GetTempPath(), "em3-import-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(_dataFolder)
        Dim oldDataPath As Object = ProgramScenarioRunner.SetDataPath(_dataFolder)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            OpenMandate()
            Return CStr(Me.GetType().GetMethod(scenario).Invoke(Me, Nothing))
        Catch ex As Exception
            Return ex.ToString()
        Finally
            If _converter IsNot Nothing Then _converter.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = culture
            ProgramScenarioRunner.SetDataPath(oldDataPath)
            Try
                IO.Directory.Delete(_dataFolder, True)
            Catch ex As IO.IOException
            End Try
        End Try
    End Function

#Region "Set-up: a mandate, its imports, made-up invoices, servers"

    Private Sub OpenMandate()
        _converter = ProgramScenarioRunner.OpenNewMandate(_dataFolder)
        _session = _converter.Session
        _session.DataSet.tabCreditors.AddtabCreditorsRow("Burger King Europe GmbH", 70001, "", 0, "")
        _session.DataSet.AcceptChanges()
    End Sub

    Private Function AddImport(type As EM3App.MandateImportTypes) As EM3App.DataSession.tabMandateImportsRow
        Return _session.DataSet.tabMandateImports.AddtabMandateImportsRow(type.ToString(), CInt(type), "", True)
    End Function

    ''' <summary>A made-up Burger King invoice (a layout 008 knows) as a PDF in the given folder.</summary>
    Friend Shared Function WriteInvoice(folder As String, no As String) As String
        Dim pdf = PdfTestHelper.WritePdf(no & ".pdf", {
            PdfTestHelper.Line(30, 40, "Burger King Europe GmbH"),
            PdfTestHelper.Line(30, 54, "Lindenstrasse 1"),
            PdfTestHelper.Line(30, 68, "12345 Hannover"),
            PdfTestHelper.Line(30, 100, "Restaurant Muster GmbH"),
            PdfTestHelper.Line(30, 114, "Hauptstrasse 7"),
            PdfTestHelper.Line(30, 128, "30159 Hannover"),
            PdfTestHelper.Line(30, 160, "Rechnung"),
            PdfTestHelper.Line(30, 180, "Konto"), PdfTestHelper.Line(60, 180, "Nr."), PdfTestHelper.Line(120, 180, "Rechnungsdatum"), PdfTestHelper.Line(220, 180, "Beleg"), PdfTestHelper.Line(250, 180, "Nr."), PdfTestHelper.Line(320, 180, "Seite"),
            PdfTestHelper.Line(30, 194, "100200"), PdfTestHelper.Line(120, 194, "15.03.2024"), PdfTestHelper.Line(220, 194, no), PdfTestHelper.Line(320, 194, "1"),
            PdfTestHelper.Line(30, 230, "Beschreibung"), PdfTestHelper.Line(350, 230, "Betrag"), PdfTestHelper.Line(460, 230, "MwSt."),
            PdfTestHelper.Line(30, 244, "Royalty Restaurant 4711"), PdfTestHelper.Line(350, 244, "100,00"), PdfTestHelper.Line(460, 244, "V1"),
            PdfTestHelper.Line(30, 280, "Nettobetrag"), PdfTestHelper.Line(350, 280, "100,00"), PdfTestHelper.Line(400, 280, "EUR"),
            PdfTestHelper.Line(30, 294, "Steuer"), PdfTestHelper.Line(350, 294, "19,00"), PdfTestHelper.Line(400, 294, "EUR"),
            PdfTestHelper.Line(30, 308, "Bruttobetrag"), PdfTestHelper.Line(350, 308, "119,00"), PdfTestHelper.Line(400, 308, "EUR"),
            PdfTestHelper.Line(100, 340, "MwSt"), PdfTestHelper.Line(170, 340, "%"), PdfTestHelper.Line(270, 340, "Betrag"), PdfTestHelper.Line(440, 340, "Steuer"),
            PdfTestHelper.Line(100, 354, "V1"), PdfTestHelper.Line(170, 354, "19.00%"), PdfTestHelper.Line(270, 354, "100,00"), PdfTestHelper.Line(440, 354, "19,00"),
            PdfTestHelper.Line(100, 368, "TOTAL"), PdfTestHelper.Line(270, 368, "100,00"), PdfTestHelper.Line(440, 368, "19,00"),
            PdfTestHelper.Line(30, 400, "IBAN: DE02100100100006820101")})
        Dim target = IO.Path.Combine(folder, IO.Path.GetFileName(pdf))
        IO.File.Move(pdf, target)
        IO.Directory.Delete(IO.Path.GetDirectoryName(pdf))
        Return target
    End Function

    Private Function NewFolder(name As String) As String
        Return IO.Directory.CreateDirectory(IO.Path.Combine(_dataFolder, name)).FullName
    End Function

    Private Shared Function Names(folder As String) As String
        Return String.Join(",", IO.Directory.GetFiles(folder).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(n) n))
    End Function

    Private Shared Function FreePort() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Return port
    End Function

    Private Shared Sub WaitForPort(port As Integer)
        For i As Integer = 1 To 100
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                    Return
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New InvalidOperationException("no server on port " & port)
    End Sub

    Friend Shared Sub StopServer(server As Process)
        If Not server.HasExited Then server.Kill()
        server.WaitForExit()
    End Sub

    ''' <summary>A pyftpdlib server (Debian python3-pyftpdlib) on a free port of 127.0.0.1 serving root (user em3, geheim).</summary>
    Friend Shared Function StartFtpServer(root As String, ByRef port As Integer) As Process
        port = FreePort()
        Dim info As New ProcessStartInfo("/usr/bin/python3", String.Format("-m pyftpdlib -i 127.0.0.1 -p {0} -w -d ""{1}"" -u em3 -P geheim", port, root)) With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
        Dim server = Process.Start(info)
        server.BeginErrorReadLine()
        server.BeginOutputReadLine()
        WaitForPort(port)
        Return server
    End Function

    ''' <summary>
    ''' A dovecot IMAP server (Debian dovecot-imapd) of its own: config, self-signed certificate, passwd-file account
    ''' em3/geheim and Maildir mailbox in a temporary folder, IMAPS on a free port of 127.0.0.1, in the foreground until
    ''' Dispose. Run by root, its login and internal processes take the package's users dovenull and dovecot (dovecot
    ''' refuses root there); run by another user, they take that user.
    ''' </summary>
    Friend NotInheritable Class LocalImapServer
        Implements IDisposable

        Public ReadOnly Root As String = IO.Path.Combine(IO.Path.GetTempPath(), "em3-imap-" & Guid.NewGuid().ToString("N"))
        Public ReadOnly Port As Integer = FreePort()
        Public ReadOnly Thumbprint As String
        Private ReadOnly _process As Process

        Public Sub New()
            IO.Directory.CreateDirectory(IO.Path.Combine(Root, "home"))
            Tool("/bin/chmod", "777 """ & IO.Path.Combine(Root, "home") & """")
            Tool("/usr/bin/openssl", "req -x509 -newkey rsa:2048 -nodes -days 2 -subj /CN=localhost -keyout """ & IO.Path.Combine(Root, "key.pem") & """ -out """ & IO.Path.Combine(Root, "cert.pem") & """")
            Thumbprint = New Security.Cryptography.X509Certificates.X509Certificate2(IO.Path.Combine(Root, "cert.pem")).Thumbprint
            IO.File.WriteAllText(IO.Path.Combine(Root, "passwd"), "em3:{PLAIN}geheim" & vbLf)
            Dim user As String = Tool("/usr/bin/id", "-un")
            Dim group As String = Tool("/usr/bin/id", "-gn")
            Dim loginUser As String = If(user = "root", "dovenull", user)
            If user = "root" Then user = "dovecot" : group = "dovecot"
            IO.File.WriteAllText(IO.Path.Combine(Root, "dovecot.conf"), String.Join(vbLf, {
                "protocols = imap", "listen = 127.0.0.1", "instance_name = em3-" & Port,
                "base_dir = " & Root & "/run", "state_dir = " & Root & "/state", "log_path = " & Root & "/dovecot.log",
                "ssl = required", "ssl_cert = <" & Root & "/cert.pem", "ssl_key = <" & Root & "/key.pem",
                "default_internal_user = " & user, "default_internal_group = " & group, "default_login_user = " & loginUser,
                "first_valid_uid = 0", "mail_location = maildir:~/Maildir",
                "service imap-login {", "  chroot =", "  inet_listener imap {", "    port = 0", "  }",
                "  inet_listener imaps {", "    address = 127.0.0.1", "    port = " & Port, "    ssl = yes", "  }", "}",
                "service anvil {", "  chroot =", "}",
                "passdb {", "  driver = passwd-file", "  args = scheme=PLAIN " & Root & "/passwd", "}",
                "userdb {", "  driver = static", "  args = uid=" & user & " gid=" & group & " home=" & Root & "/home/%u", "}", ""}))
            _process = Process.Start(New ProcessStartInfo("/usr/sbin/dovecot", "-F -c """ & IO.Path.Combine(Root, "dovecot.conf") & """") With {
                .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
            _process.BeginErrorReadLine()
            _process.BeginOutputReadLine()
            WaitForPort(Port)
        End Sub

        Private Shared Function Tool(fileName As String, arguments As String) As String
            Using p = Process.Start(New ProcessStartInfo(fileName, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                p.BeginErrorReadLine()
                Dim output = p.StandardOutput.ReadToEnd().Trim()
                p.WaitForExit()
                Return output
            End Using
        End Function

        ''' <summary>Accepts this server's certificate (and only it) for the mail clients of this AppDomain.</summary>
        Public Function AcceptCertificate(sender As Object, certificate As Security.Cryptography.X509Certificates.X509Certificate,
                                          chain As Security.Cryptography.X509Certificates.X509Chain, errors As Net.Security.SslPolicyErrors) As Boolean
            Return certificate IsNot Nothing AndAlso certificate.GetCertHashString() = Thumbprint
        End Function

        ''' <summary>A mail client logged on to the mailbox, as a mail program that delivers and reads the mails.</summary>
        Public Function Connect() As MailKit.Net.Imap.ImapClient
            Dim client As New MailKit.Net.Imap.ImapClient With {.ServerCertificateValidationCallback = AddressOf AcceptCertificate}
            client.Connect("127.0.0.1", Port, True)
            client.Authenticate("em3", "geheim")
            Return client
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            StopServer(_process)
            Try
                IO.Directory.Delete(Root, True)
            Catch ex As Exception
            End Try
        End Sub
    End Class

    Private Function AddFtpImport(port As Integer, password As String) As EM3App.DataSession.tabFtpImportSettingsRow
        Return _session.DataSet.tabFtpImportSettings.AddtabFtpImportSettingsRow(AddImport(EM3App.MandateImportTypes.VouchersFromFtp), "127.0.0.1", "in", "em3",
                                                                                 EM3App.Universal.Encrypt(password), port, "", 10000, True, "", 0, "", EM3App.Universal.Encrypt("leer"))
    End Function

#End Region

#Region "What the import left"

    ''' <summary>Runs the import as the invoice list's button does; "ok=N" or "failed=N" (invoices imported).</summary>
    Private Function Import() As String
        Dim result = _session.MandateZusa.ExecuteAllImports()
        Return If(result.Success, "ok=", "failed=") & result.InvoicesImported
    End Function

    ''' <summary>The invoice list rows: number, format id, creditor.</summary>
    Private Function Rows() As String
        Return "rows=" & String.Join(",", _session.InvoiceDataSet.tabZUSA.OrderBy(Function(r) r.InvoiceNo).
                                     Select(Function(r) r.InvoiceNo & ":" & r.InvoiceTypeIxnoviaID & ":" & r.CreditorName))
    End Function

    ''' <summary>The import archive of this month (vouchers counted over its elements) and the voucher files of the rows.</summary>
    Private Function Archive() As String
        Dim importFolder As String = IO.Path.Combine(_session.MandateSettings.ArchivePath, "Imports", Date.Now.ToString("yyyy-MM"))
        If Not IO.Directory.Exists(importFolder) Then Return "archive=none"
        Dim importArchive As Ixnovia.Framework.Archive.IImportArchive(Of EM3App.InvoiceArchiveMetadata) =
            New Ixnovia.Framework.Archive.FileSystemImportArchive(Of EM3App.InvoiceArchiveMetadata)(importFolder, _session.MandateSettings.MandateSettingsRow.MandateNo.ToString)
        Dim vouchers As Integer = importArchive.GetElements().Sum(Function(e) e.VoucherCount)
        Dim files As Integer = _session.InvoiceDataSet.tabZUSA.Where(
            Function(r) IO.Directory.Exists(IO.Path.Combine(_session.MandateSettings.ArchivePath, "Vouchers", r.VoucherPath)) AndAlso
                        IO.Directory.GetFiles(IO.Path.Combine(_session.MandateSettings.ArchivePath, "Vouchers", r.VoucherPath)).Any()).Count()
        Return "archive=" & vouchers & " vouchers;voucher files=" & files
    End Function

    ''' <summary>Which of the expected lines the import log holds (written as the invoice list writes it).</summary>
    Private Function LogHas(ParamArray expected As String()) As String
        Dim file As String = IO.Path.Combine(_session.MandateSettings.ArchivePath, "Log", "Import_test.txt")
        _session.SessionLog.LogToFile("Mandanten-Protokoll", file)
        Dim logText As String = IO.File.ReadAllText(file, System.Text.Encoding.GetEncoding(1252))
        Return "log=" & String.Join(",", expected.Where(Function(e) logText.Contains(e))) &
               If(expected.All(Function(e) logText.Contains(e)), "", " (log: " & logText & ")")
    End Function

    Private Function IsEmpty(name As String, folder As String) As String
        Return name & "=" & If(IO.Directory.GetFileSystemEntries(folder).Any(), "not empty", "empty")
    End Function

#End Region

#Region "Scenarios"

    Public Function FolderImport() As String
        Dim folder = NewFolder("Eingang")
        WriteInvoice(folder, "RE-1")
        WriteInvoice(folder, "RE-2")
        IO.File.WriteAllText(IO.Path.Combine(folder, "liesmich.txt"), "bleibt")
        _session.DataSet.tabDirectoryImportSettings.AddtabDirectoryImportSettingsRow(AddImport(EM3App.MandateImportTypes.VouchersFromDirectory), folder)
        Dim parts As New List(Of String) From {Import(), Rows(), Archive()}
        IO.File.Delete(IO.Path.Combine(folder, "liesmich.txt"))
        parts.Add(IsEmpty("folder", folder))
        parts.Add(IsEmpty("work", _session.MandateSettings.WorkPath))
        parts.Add(LogHas("Import aus dem Verzeichnis", "Anzahl Dateien: 2", "Erkanntes Rechnungsformat: Burger King"))
        Return String.Join(";", parts)
    End Function

    Public Function FtpImport() As String
        Dim root = NewFolder("ftp")
        Dim inFolder = NewFolder(IO.Path.Combine("ftp", "in"))
        WriteInvoice(inFolder, "RE-3")
        WriteInvoice(inFolder, "RE-4")
        Dim port As Integer
        Dim server = StartFtpServer(root, port)
        Try
            AddFtpImport(port, "geheim")
            ' The service mode's "Daten NICHT vom FTP löschen" (frmInternalFunctions).
            _converter.DontDeleteFtpData = True
            Dim first As New List(Of String) From {Import(), Rows(), Archive(), "server=" & Names(inFolder),
                LogHas("Import aus FTP", "Anzahl heruntergeladene Dateien: 2", "Löschen am Server aktiv: Nein")}
            _converter.DontDeleteFtpData = False
            Dim second As New List(Of String) From {Import()}
            ' As the invoice list does after every import.
            EM3App.CheckDuplicate.CheckDuplicates(_session.InvoiceDataSet)
            second.Add("duplicates=" & _session.InvoiceDataSet.tabZUSA.Where(Function(r) r.StatusInfo.StartsWith("DUPLIKAT")).Count())
            second.Add("server=" & Names(inFolder))
            second.Add(LogHas("Löschen am Server aktiv: Ja"))
            Return String.Join(";", first) & "|" & String.Join(";", second)
        Finally
            StopServer(server)
        End Try
    End Function

    Public Function FtpImportFails() As String
        Dim root = NewFolder("ftp")
        Dim inFolder = NewFolder(IO.Path.Combine("ftp", "in"))
        WriteInvoice(inFolder, "RE-5")
        Dim port As Integer
        Dim server = StartFtpServer(root, port)
        Dim wrong As String
        Try
            AddFtpImport(port, "falsch")
            wrong = String.Join(";", {Import(), Rows(), "server=" & Names(inFolder), LogHas("Fehler beim Import aus FTP", "HostName: 127.0.0.1", "Authentication failed")})
        Finally
            StopServer(server)
        End Try
        _session.DataSet.tabFtpImportSettings(0).Password = EM3App.Universal.Encrypt("geheim")
        ' A folder import after the failed one still imports; the import as a whole has failed.
        Dim folder = NewFolder("Eingang")
        WriteInvoice(folder, "RE-6")
        _session.DataSet.tabDirectoryImportSettings.AddtabDirectoryImportSettingsRow(AddImport(EM3App.MandateImportTypes.VouchersFromDirectory), folder)
        Dim unreachable = String.Join(";", {Import(), Rows(), LogHas("Fehler beim Import aus FTP", "Es konnte keine Verbindung")})
        Return wrong & "|" & unreachable
    End Function

    Public Function ExchangeImport() As String
        ' The EWS stand-in's mailbox: a folder with an account file, one .eml file a mail (stubs/ExchangeWebServices).
        Dim mailbox = NewFolder("mailbox")
        Dim inbox = NewFolder(IO.Path.Combine("mailbox", "Inbox"))
        IO.File.WriteAllText(IO.Path.Combine(mailbox, ".account"), "em3:geheim")
        Dim pdfs = NewFolder("pdfs")
        For Each no In {"6", "7"}
            Mail("Rechnung " & no, WriteInvoice(pdfs, "RE-" & no)).WriteTo(IO.Path.Combine(inbox, "Rechnung " & no & ".eml"))
        Next
        Dim settings = _session.DataSet.tabExchangeImportSettings.AddtabExchangeImportSettingsRow(AddImport(EM3App.MandateImportTypes.VouchersFromExchange), 1,
            "rechnungen@example.com", "em3", EM3App.Universal.Encrypt("geheim"), "", mailbox)
        Dim imported = String.Join(";", {Import(), Rows(), Archive(), "inbox=" & Names(inbox), "done=" & Names(IO.Path.Combine(mailbox, "Erledigt")),
                                         LogHas("Import aus Exchange", "Anzahl heruntergeladene Dateien: 2")})
        settings.Password = EM3App.Universal.Encrypt("falsch")
        IO.File.Copy(IO.Path.Combine(mailbox, "Erledigt", "Rechnung 6.eml"), IO.Path.Combine(inbox, "Rechnung 6.eml"))
        Dim refused = String.Join(";", {Import(), "rows=" & _session.InvoiceDataSet.tabZUSA.Count, "inbox=" & Names(inbox), LogHas("Fehler beim Import aus Exchange", "(401) Unauthorized")})
        Return imported & "|" & refused
    End Function

    Public Function ImapImport() As String
        Using server As New LocalImapServer()
            Dim pdfs = NewFolder("pdfs")
            Dim zip = IO.Path.Combine(pdfs, "Lieferschein.zip")
            Using archive = IO.Compression.ZipFile.Open(zip, IO.Compression.ZipArchiveMode.Create)
                Using w As New IO.StreamWriter(archive.CreateEntry("lieferschein.txt").Open())
                    w.Write("Lieferschein 12")
                End Using
            End Using
            Using client = server.Connect()
                client.Inbox.Append(New MailKit.AppendRequest(Mail("Rechnung 8", WriteInvoice(pdfs, "RE-8"))))
                client.Inbox.Append(New MailKit.AppendRequest(Mail("Lieferschein", zip)))
                client.Inbox.Append(New MailKit.AppendRequest(Mail("Vertrag", WriteInvoice(pdfs, "RE-9"), IO.Path.Combine(pdfs, "Vertrag.docx"))))
                client.Disconnect(True)
            End Using
            Dim settings = _session.DataSet.tabImapImportSettings.AddtabImapImportSettingsRow(AddImport(EM3App.MandateImportTypes.VouchersFromImap), "127.0.0.1", "em3",
                                                                                              EM3App.Universal.Encrypt("falsch"), server.Port)
            Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf server.AcceptCertificate
            Try
                Dim refused = String.Join(";", {Import(), Rows(), LogHas("Fehler beim Import aus IMAP", "Server:  127.0.0.1", "Authentication failed")})
                settings.Password = EM3App.Universal.Encrypt("geheim")
                Dim parts As New List(Of String) From {Import(), Rows(), Archive(), LogHas("Import aus IMAP", "Anzahl heruntergeladene Dateien: 3", "Die Datei wird als unbekannt abgebildet.")}
                For Each unknown In _session.InvoiceDataSet.tabZUSA.Where(Function(r) r.InvoiceTypeIxnoviaID = 0)
                    parts.Add("unknown=" & unknown.Status & ":" & unknown.StatusInfo.Split(ControlChars.Lf)(0).Trim())
                Next
                Using client = server.Connect()
                    For Each folder In {client.Inbox, client.Inbox.GetSubfolder("Erledigt"), client.Inbox.GetSubfolder("Ungeklärt")}
                        folder.Open(MailKit.FolderAccess.ReadOnly)
                        parts.Add(folder.Name & "=" & String.Join(",", Enumerable.Range(0, folder.Count).Select(Function(i) folder.GetMessage(i).Subject).OrderBy(Function(n) n)))
                        folder.Close()
                    Next
                End Using
                Return refused & "|" & String.Join(";", parts)
            Finally
                Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
            End Try
        End Using
    End Function

    Private Shared Function Mail(subject As String, ParamArray attachments As String()) As MimeKit.MimeMessage
        Dim message As New MimeKit.MimeMessage()
        message.From.Add(New MimeKit.MailboxAddress("Lieferant", "rechnung@example.com"))
        message.To.Add(New MimeKit.MailboxAddress("EM3", "rechnungen@example.com"))
        message.Subject = subject
        Dim body As New MimeKit.BodyBuilder With {.TextBody = "Anbei die Unterlagen."}
        For Each file In attachments
            If IO.File.Exists(file) Then body.Attachments.Add(file) Else body.Attachments.Add(IO.Path.GetFileName(file), System.Text.Encoding.ASCII.GetBytes("Vertrag"))
        Next
        message.Body = body.ToMessageBody()
        Return message
    End Function

    Public Function ExchangeOnlineImport() As String
        ' MSAL needs Microsoft's sign-in service for the token, which cannot be reached here: the import shows message
        ' 310 with MSAL's reason, as a user answers it with OK, and fetches nothing.
        Dim shown As New List(Of String)
        Dim closer As New Threading.Thread(
            Sub()
                Do
                    Threading.Thread.Sleep(300)
                    Try
                        For Each form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                            Dim f = form
                            If f.GetType().Name.Contains("MessageBox") Then f.BeginInvoke(New Windows.Forms.MethodInvoker(Sub()
                                                                                                                          SyncLock shown
                                                                                                                              shown.Add(f.Text)
                                                                                                                          End SyncLock
                                                                                                                          f.Close()
                                                                                                                      End Sub))
                        Next
                    Catch ex As InvalidOperationException
                    End Try
                Loop
            End Sub) With {.IsBackground = True}
        closer.Start()
        Try
            _session.DataSet.tabExchangeOnlineImportSettings.AddtabExchangeOnlineImportSettingsRow(AddImport(EM3App.MandateImportTypes.VouchersFromExchangeOnline),
                "127.0.0.1", FreePort(), "00000000-0000-0000-0000-000000000001", "00000000-0000-0000-0000-000000000002", "rechnungen@example.com")
            Dim parts As New List(Of String) From {Import(), Rows()}
            SyncLock shown
                parts.Add("messages=" & String.Join(",", shown.Select(Function(t) t.Substring(t.LastIndexOf("("c)))))
            End SyncLock
            parts.Add(LogHas("Import aus Exchange-Online", "Anzahl heruntergeladene Dateien: 0"))
            Return String.Join(";", parts)
        Finally
            closer.Abort()
        End Try
    End Function

    Public Function PriretroImport() As String
        Using portal As New EM3.Stubs.PriretroPortal.PriretroPortalServer("filiale4711", "geheim")
            portal.AddSupplier("Getränke Nord GmbH", "", "")
            portal.AddSupplier("", "Bäckerei Kunz", "Filiale Süd")
            portal.AddSupplier("Burger King Europe GmbH", "", "")
            portal.AddSupplier("Alter Lieferant - nicht verwenden", "", "")
            ' The portal address is a setting (011 reads it once per AppDomain).
            Environment.SetEnvironmentVariable("PRIRETRO_PORTAL_ROOTURL", portal.Start().AbsoluteUri.TrimEnd("/"c))
            With _session.MandateSettings.MandateSettingsRow
                .SetCreditorAccountAutomatically = True
                .CreditorAccountAutomaticallyFrom = 70000
                .CreditorAccountAutomaticallyTo = 79999
            End With
            Dim settings = _session.DataSet.tabPriretroCreditorImportSettings.AddtabPriretroCreditorImportSettingsRow(AddImport(EM3App.MandateImportTypes.CreditorsFromPriretro),
                                                                                                                       "filiale4711", EM3App.Universal.Encrypt("geheim"))
            Dim result = _session.MandateZusa.ExecuteAllImports()
            Dim imported = String.Join(";", {"creditors=" & result.CreditorsImported,
                String.Join(",", _session.DataSet.tabCreditors.OrderBy(Function(c) c.CreditorName).Select(Function(c) c.CreditorName & ":" & c.CreditorNo)),
                LogHas("Import der Priretro-Lieferanten-Daten", "Anzahl eingelesene Kreditoren: 2")})
            settings.PriretroPassword = EM3App.Universal.Encrypt("falsch")
            result = _session.MandateZusa.ExecuteAllImports()
            Dim refused = String.Join(";", {"creditors=" & result.CreditorsImported, LogHas("Es konnten keine Lieferanten-Stammdaten aus dem Priretro-Portal abgerufen werden.")})
            Return imported & "|" & refused
        End Using
    End Function

#End Region

End Class
