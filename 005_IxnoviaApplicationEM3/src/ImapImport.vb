' Imports mail attachments into a local directory over IMAP, either with a user name and password
' or, for Exchange Online, with an OAuth2 token obtained through MSAL and cached in a file. Both
' entry points connect a client and hand it to the private Import. That method opens the inbox for
' writing, makes sure the two subfolders exist, saves PDF and ZIP attachments, and afterwards
' moves each message to the completed or the pending folder. The returned count is the number of
' saved files, not the number of messages.
Imports MailKit.Security
Imports MailKit.Net.Imap
Imports MailKit
Imports MimeKit
Imports System.IO
Imports Microsoft.Identity.Client
Imports Microsoft.Identity.Client.Extensions.Msal
Imports EM3.V2.Base
Imports Converter

Public Class ImapImport

    Friend Shared Function Import(ByVal server As String, ByVal port As Integer, ByVal userName As String, ByVal password As String, ByVal completedFolder As String, ByVal pendingFolder As String, ByVal localDirectory As String) As Integer

        Dim found As Integer = 0

        Try

            'do the work
            Using client As New ImapClient

                ' True asks for SSL from the moment of connecting.
                client.Connect(server, port, True)
                client.Authenticate(userName, password)

                found = Import(client, completedFolder, pendingFolder, localDirectory)

                client.Disconnect(True)

            End Using

        Catch ex As Exception
            ' On error Disconnect is skipped, but the Using block still disposes the client before
            ' the exception moves on.
            Throw

        End Try

        Return found

    End Function

    ''' <summary>
    ''' A message without attachments, or with any MimePart attachment that is not .pdf or .zip,
    ''' goes to pending. Files already saved from it still count: a mail with invoice.pdf and
    ''' logo.png adds 1 to found and is still moved to pending.
    ''' </summary>
    Private Shared Function Import(ByVal client As ImapClient, ByVal completedFolder As String, ByVal pendingFolder As String, ByVal localDirectory As String) As Integer

        Dim found As Integer = 0

        'list of messages to be moved
        Dim commited As New List(Of UniqueId)
        Dim pending As New List(Of UniqueId)

        'open folder
        Dim inbox As IMailFolder = client.Inbox
        inbox.Open(FolderAccess.ReadWrite)

        'create folder if not exists
        CheckCreateFolder(inbox, completedFolder)
        CheckCreateFolder(inbox, pendingFolder)

        'get summary for each message
        For Each summary As IMessageSummary In inbox.Fetch(0, -1, MessageSummaryItems.UniqueId)
            Dim message = inbox.GetMessage(summary.UniqueId)

            'loop through attachments
            Dim messagePending As Boolean = False
            If Not message.Attachments Is Nothing AndAlso message.Attachments.Any Then

                For Each attachment As MimeEntity In message.Attachments
                    ' Attachments that are not a MimePart, such as attached messages, are neither
                    ' saved nor make the message pending.
                    If TypeOf attachment Is MimePart Then

                        'import
                        Dim part As MimePart = attachment
                        If Not String.IsNullOrEmpty(part.FileName) AndAlso (part.FileName.ToLower.EndsWith(".pdf") Or part.FileName.ToLower.EndsWith(".zip")) Then
                            ' The GUID keeps files apart: "Rechnung.PDF" becomes
                            ' "Rechnung.<guid>.PDF", so equal names from different mails do not
                            ' overwrite each other.
                            Dim filename = Path.GetFileNameWithoutExtension(part.FileName) & "." & Guid.NewGuid.ToString & Path.GetExtension(part.FileName)
                            Using stream As FileStream = File.Create(Path.Combine(localDirectory, filename))
                                part.Content.DecodeTo(stream)
                            End Using
                            found += 1
                        Else
                            messagePending = True
                        End If
                    End If
                Next

                If messagePending Then
                    pending.Add(summary.UniqueId)
                Else
                    commited.Add(summary.UniqueId)
                End If

            Else
                pending.Add(summary.UniqueId)
            End If

        Next

        'move mail
        MoveMessages(inbox, completedFolder, commited)
        ' Moving only after the loop leaves the inbox unchanged while it is being read.
        MoveMessages(inbox, pendingFolder, pending)

        Return found

    End Function

    Private Shared Sub MoveMessages(ByVal inbox As IMailFolder, ByVal subFolderName As String, ByVal messages As List(Of UniqueId))
        If Not messages Is Nothing AndAlso messages.Any Then
            Dim custom = inbox.GetSubfolder(subFolderName)
            ' Expunge by UID then removes the moved messages from the inbox, where a move that
            ' works by copy and delete leaves them marked as deleted.
            inbox.MoveTo(messages, custom)
            inbox.Expunge(messages)
        End If
    End Sub

    Private Shared Sub CheckCreateFolder(ByVal inbox As IMailFolder, ByVal subFolderName As String)

        Try
            ' The subfolder is created only when this lookup throws FolderNotFoundException. True
            ' asks for a folder that can hold messages.
            inbox.GetSubfolder(subFolderName)
        Catch ex As MailKit.FolderNotFoundException
            inbox.Create(subFolderName, True)
        End Try

    End Sub

    Friend Shared Async Function ImportExchangeOnline(ByVal server As String, ByVal port As Integer, ByVal tenantID As String, ByVal clientID As String, ByVal account As String, ByVal cacheDirectory As String, ByVal completedFolder As String, ByVal pendingFolder As String, ByVal localDirectory As String) As Task(Of Integer)

        'the found number of documents
        Dim found As Integer = 0

        'create app
        Dim cacheHelper As MsalCacheHelper = Await Microsoft.Identity.Client.Extensions.Msal.MsalCacheHelper.CreateAsync(New StorageCreationPropertiesBuilder(account + ".token", cacheDirectory).WithUnprotectedFile.Build()).ConfigureAwait(False)
        Dim options As New PublicClientApplicationOptions With {
            .ClientId = clientID,
            .TenantId = tenantID,
            .RedirectUri = "http://localhost"
        }

        'obtain access token
        Dim scopes As String() = {"email", "offline_access", "https://outlook.office.com/IMAP.AccessAsUser.All"}
        Dim app As IPublicClientApplication = PublicClientApplicationBuilder.CreateWithApplicationOptions(options).Build()
        cacheHelper.RegisterCache(app.UserTokenCache)

        Dim result As AuthenticationResult = Nothing
        Dim requiredInteraction As Boolean = False

        'get access token
        Try

            ' A silent sign-in from the cache is tried first. Only MsalUiRequiredException leads
            ' on to the interactive login, which returns through the localhost redirect.
            Try
                result = Await app.AcquireTokenSilent(scopes, account).ExecuteAsync
            Catch ex As MsalUiRequiredException
                requiredInteraction = True
            End Try

            'if required user interaction required
            If requiredInteraction Then
                result = Await app.AcquireTokenInteractive(scopes).ExecuteAsync
            End If

        Catch ex As Exception
            ' Any sign-in failure is shown to the user and returns 0, the same value as an inbox
            ' with nothing to import.
            Messenger.Message(310).Show(ex.Message)
            Return 0
        End Try

        'create client
        Dim oauth2 = New SaslMechanismOAuth2(userName:=account,
                                     auth_token:=result.AccessToken)
        Using client As New ImapClient

            client.Connect(server, port, SecureSocketOptions.SslOnConnect)
            client.Authenticate(oauth2)

            found = Import(client, completedFolder, pendingFolder, localDirectory)

            client.Disconnect(True)

        End Using

        Return found

    End Function

End Class
