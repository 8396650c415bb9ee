''' <summary>
''' The Exchange import of 005 (ExchangeImport / ExchangeCommunicator) against the stand-in of the EWS
''' API (stubs/ExchangeWebServices): the server URL points at a local mailbox folder, one .eml file per
''' mail. PDF attachments land in the work folder, mails move to "Erledigt" or, with an attachment of
''' another kind, to "Ungeklärt".
''' </summary>
Public Class ExchangeStubTests

    Private Const Address As String = "rechnungen@example.com"

    Private Shared Sub WriteMail(folder As String, subject As String, ParamArray attachments As String())
        Dim message As New MimeKit.MimeMessage()
        message.From.Add(New MimeKit.MailboxAddress("Lieferant", "lieferant@example.com"))
        message.To.Add(New MimeKit.MailboxAddress("EM3", Address))
        message.Subject = subject
        Dim body As New MimeKit.BodyBuilder With {.TextBody = "Anbei die Rechnung."}
        For Each name In attachments
            body.Attachments.Add(name, Text.Encoding.ASCII.GetBytes("%PDF-1.4 " & name))
        Next
        message.Body = body.ToMessageBody()
        message.WriteTo(IO.Path.Combine(folder, subject & ".eml"))
    End Sub

    Private Shared Function NewMailbox(ByRef work As String) As String
        Dim root = IO.Path.Combine(IO.Path.GetTempPath(), "em3-exchange-" & Guid.NewGuid().ToString("N"))
        Dim inbox = IO.Directory.CreateDirectory(IO.Path.Combine(root, "mailbox", "Inbox")).FullName
        work = IO.Directory.CreateDirectory(IO.Path.Combine(root, "Work")).FullName
        IO.File.WriteAllText(IO.Path.Combine(root, "mailbox", ".account"), "em3:geheim")
        WriteMail(inbox, "Rechnung 1", "R1.pdf")
        WriteMail(inbox, "Rechnung 2", "R2.pdf", "Vertrag.docx")
        WriteMail(inbox, "Nur Text")
        Return IO.Path.Combine(root, "mailbox")
    End Function

    Private Shared Function Names(folder As String, pattern As String) As String()
        Return IO.Directory.GetFiles(folder, pattern).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(n) n).ToArray()
    End Function

    <Xunit.Fact>
    Public Sub Import_SavesPdfAttachmentsAndMovesMailsToTheirFolders()
        Dim work As String = Nothing
        Dim mailbox = NewMailbox(work)
        Try
            Dim found = Ixnovia.Application.EM3.ExchangeImport.Import(mailbox, 1, Address, "em3", "geheim", "Erledigt", "Ungeklärt", work)

            Xunit.Assert.Equal(2, found)
            Xunit.Assert.Equal({"R1.pdf", "R2.pdf"}, Names(work, "*"))
            Xunit.Assert.Equal("%PDF-1.4 R1.pdf", IO.File.ReadAllText(IO.Path.Combine(work, "R1.pdf")))
            Xunit.Assert.Empty(Names(IO.Path.Combine(mailbox, "Inbox"), "*.eml"))
            Xunit.Assert.Equal({"Nur Text.eml", "Rechnung 1.eml"}, Names(IO.Path.Combine(mailbox, "Erledigt"), "*.eml"))
            Xunit.Assert.Equal({"Rechnung 2.eml"}, Names(IO.Path.Combine(mailbox, "Ungeklärt"), "*.eml"))
        Finally
            IO.Directory.Delete(IO.Path.GetDirectoryName(mailbox), True)
        End Try
    End Sub

    <Xunit.Fact>
    Public Sub Import_MoreMailsThanOnePage_AllAttachmentsCounted()
        Dim work As String = Nothing
        Dim mailbox = NewMailbox(work)
        Try
            For i = 1 To 20
                WriteMail(IO.Path.Combine(mailbox, "Inbox"), "Sammelrechnung " & i, "S" & i & ".pdf")
            Next

            Dim found = Ixnovia.Application.EM3.ExchangeImport.Import(mailbox, 1, Address, "em3", "geheim", "Erledigt", "Ungeklärt", work)

            Xunit.Assert.Equal(22, found)
            Xunit.Assert.Equal(22, Names(work, "*.pdf").Length)
        Finally
            IO.Directory.Delete(IO.Path.GetDirectoryName(mailbox), True)
        End Try
    End Sub

    <Xunit.Fact>
    Public Sub Import_PdfThatCannotBeSaved_MailGoesToPendingNotCompleted()
        Dim work As String = Nothing
        Dim mailbox = NewMailbox(work)
        Try
            ' A folder of the PDF's name: writing the file fails.
            IO.Directory.CreateDirectory(IO.Path.Combine(work, "R1.pdf"))

            Dim found = Ixnovia.Application.EM3.ExchangeImport.Import(mailbox, 1, Address, "em3", "geheim", "Erledigt", "Ungeklärt", work)

            Xunit.Assert.Equal(1, found)
            Xunit.Assert.Equal({"Nur Text.eml"}, Names(IO.Path.Combine(mailbox, "Erledigt"), "*.eml"))
            Xunit.Assert.Equal({"Rechnung 1.eml", "Rechnung 2.eml"}, Names(IO.Path.Combine(mailbox, "Ungeklärt"), "*.eml"))
        Finally
            IO.Directory.Delete(IO.Path.GetDirectoryName(mailbox), True)
        End Try
    End Sub

    <Xunit.Fact>
    Public Sub Import_WrongPasswordOrMissingMailbox_FailsAndImportsNothing()
        Dim work As String = Nothing
        Dim mailbox = NewMailbox(work)
        Try
            Dim wrongPassword = Xunit.Assert.Throws(Of ApplicationException)(
                Function() Ixnovia.Application.EM3.ExchangeImport.Import(mailbox, 1, Address, "em3", "falsch", "Erledigt", "Ungeklärt", work))
            Dim noServer = Xunit.Assert.Throws(Of ApplicationException)(
                Function() Ixnovia.Application.EM3.ExchangeImport.Import(mailbox & "-fehlt", 1, Address, "em3", "geheim", "Erledigt", "Ungeklärt", work))

            Xunit.Assert.StartsWith("Fehler beim Abruf von Daten von Exchange", wrongPassword.Message)
            Xunit.Assert.Contains("(401) Unauthorized", wrongPassword.Message)
            Xunit.Assert.Contains("mailbox folder " & mailbox & "-fehlt not found", noServer.Message)
            Xunit.Assert.Empty(Names(work, "*"))
            Xunit.Assert.Equal(3, Names(IO.Path.Combine(mailbox, "Inbox"), "*.eml").Length)
        Finally
            IO.Directory.Delete(IO.Path.GetDirectoryName(mailbox), True)
        End Try
    End Sub

End Class
