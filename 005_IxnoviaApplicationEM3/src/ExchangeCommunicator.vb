' Connects to an Exchange mailbox through the EWS Managed API, saves the PDF attachments found in
' its inbox and files each handled mail into a named folder under the mailbox root. GetService
' builds the ExchangeService. DownloadPdfAttachments then repeatedly reads up to 20 inbox items
' and passes them to FindAndSavePDFAttachments, which writes PDFs to disk under unique names and
' moves the mails to a completed or pending folder. The target folders are looked up by display
' name on every move, so CreateFolder has to have made them first. Each pass re-reads the inbox,
' so progress relies on handled mails leaving it.
Imports Microsoft.Exchange.WebServices.Autodiscover
Imports Microsoft.Exchange.WebServices.Data
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Public Class ExchangeCommunicator

    ''' <summary>
    ''' Uses Autodiscover only when serverUrl is null, empty or whitespace; otherwise it uses the
    ''' given URL as is. Any failure, such as a malformed URL or a failed discovery, is rethrown as
    ''' CommunicationFailedException carrying the original message.
    ''' </summary>
    Friend Shared Function GetService(ByVal exchangeVersion As ExchangeVersion, ByVal credentials As NetworkCredential, ByVal emailAddress As String, ByVal serverUrl As String) As ExchangeService
        Dim service As ExchangeService = Nothing
        Try
            service = New ExchangeService(exchangeVersion)
            service.Credentials = credentials
            If String.IsNullOrWhiteSpace(serverUrl) Then
                service.AutodiscoverUrl(emailAddress, AddressOf RedirectionUrlValidationCallback)
            Else
                service.Url = New Uri(serverUrl)
            End If
        Catch ex As Exception
            Throw New CommunicationFailedException($"Die Verbindung zum Exchange Server konnte nicht aufgebaut werden. {vbCrLf}                                                                 Details: {ex.Message}")
        End Try

        Return service
    End Function

    ''' <summary>
    ''' Returns the total number of PDFs saved over all passes. Example: with 45 inbox mails the
    ''' first search reports TotalCount 45 and returns 20 items. Once those are moved, later passes
    ''' see 25 and then 5, and a search with TotalCount 0 ends the loop.
    ''' </summary>
    Friend Shared Function DownloadPdfAttachments(service As ExchangeService,
                                                  emailAddress As String,
                                                  completedFolder As String,
                                                  pendingFolder As String,
                                                  saveDirectory As String) As Integer
        Dim searchForOtherEmails = True
        Dim pathCount = 0
        While searchForOtherEmails
            Dim emailsToSearch As FindItemsResults(Of Item) = GetEmails(service, emailAddress)
            If emailsToSearch Is Nothing OrElse emailsToSearch.TotalCount = 0 Then
                searchForOtherEmails = False
            Else
                pathCount += FindAndSavePDFAttachments(service, emailAddress, emailsToSearch,
                                                      completedFolder, pendingFolder, saveDirectory)
            End If
        End While

        Return pathCount
    End Function

    ''' <summary>
    ''' Sorts each mail. A mail without attachments goes to the completed folder. Any file
    ''' attachment that is neither a PDF nor ignorable, or any attachment that throws, sends the
    ''' mail to pending; otherwise it goes to completed. Attachments that are not FileAttachment are
    ''' skipped without flagging the mail. Returns the number of PDFs saved from this batch.
    ''' </summary>
    Private Shared Function FindAndSavePDFAttachments(service As ExchangeService,
                                                      emailAddress As String,
                                                      emailsToSearch As FindItemsResults(Of Item),
                                                      completedFolder As String,
                                                      pendingFolder As String,
                                                      saveDirectory As String) As Integer
        Dim count = 0
        For Each mailItem In emailsToSearch
            Try
                Dim hasUnknownAttachement As Boolean = False
                Dim mailMessage As EmailMessage = mailItem
                If Not mailItem.HasAttachments Then
                    MoveEmailToFolder(service, emailAddress, mailMessage, completedFolder)
                    Continue For
                End If
                ' FindItems results carry no attachment collection, so the attachments are loaded
                ' before the loop.
                mailMessage.Load(New PropertySet(ItemSchema.Attachments))
                For Each mailAttachment In mailMessage.Attachments
                    Try
                        If TypeOf mailAttachment Is FileAttachment Then
                            Dim fileAttachement As FileAttachment = mailAttachment
                            If fileAttachement.Name.ToLower().EndsWith(".pdf") Then
                                SaveAttachment(fileAttachement, saveDirectory)
                                ' Counted only after SaveAttachment returns, so a failed save is
                                ' not counted. The .pdf match ignores case.
                                count += 1
                            ElseIf Not IsIgnorableAttachement(fileAttachement) Then
                                hasUnknownAttachement = True
                            End If
                        End If
                    Catch ex As Exception
                        ' An attachment that fails, e.g. a PDF that cannot be saved, sends the mail to pending.
                        hasUnknownAttachement = True
                    End Try
                Next
                ' One unknown attachment sends the whole mail to pending, even if PDFs from it
                ' were already saved.
                If hasUnknownAttachement Then
                    MoveEmailToFolder(service, emailAddress, mailMessage, pendingFolder)
                Else
                    MoveEmailToFolder(service, emailAddress, mailMessage, completedFolder)
                End If
            Catch ex As Exception
                Dim emailsubject = ""
                If mailItem IsNot Nothing Then
                    emailsubject = mailItem.Subject
                End If
            End Try
        Next
        Return count
    End Function

    ''' <summary>
    ''' Reads at most 20 items lying directly in the inbox of the mailbox named by emailAddress;
    ''' Shallow traversal leaves out subfolders.
    ''' </summary>
    Private Shared Function GetEmails(service As ExchangeService, emailAddress As String) _
        As FindItemsResults(Of Item)
        Dim FItems As FindItemsResults(Of Item) = Nothing

        Dim view As ItemView = Nothing
        view = New ItemView(20)
        view.Traversal = ItemTraversal.Shallow

        Dim inboxFolderId As FolderId = New FolderId(WellKnownFolderName.Inbox, emailAddress)

        FItems = service.FindItems(inboxFolderId, view)
        Return FItems
    End Function

    ''' <summary>
    ''' Removes the characters \ / : ? * ^ " &lt; &gt; | from the attachment name, turns spaces into
    ''' underscores, and adds _1, _2 and so on before the extension until the name is free. Example:
    ''' "Invoice 5.pdf" becomes Invoice_5.pdf, or Invoice_5_1.pdf if that file exists.
    ''' FileAttachment.Load(path) then writes the content there.
    ''' </summary>
    Private Shared Sub SaveAttachment(fileAttachement As FileAttachment, targetPath As String)
        Dim destinationPath = ""
        Dim filename = fileAttachement.Name
        filename = Regex.Replace(filename, "[\\/:?*^""<>|]", "")
        filename = filename.Replace(" ", "_")
        destinationPath = Path.Combine(targetPath, filename)
        Dim i = 1
        Dim fileNameOhneEndung As String = Path.GetFileNameWithoutExtension(filename)
        Dim extension As String = Path.GetExtension(filename)
        Dim newFilename = ""
        While File.Exists(destinationPath)
            newFilename = fileNameOhneEndung & "_" & i.ToString() & extension
            destinationPath = Path.Combine(targetPath, newFilename)
            i += 1
        End While
        fileAttachement.Load(destinationPath)
    End Sub

    ''' <summary>
    ''' Creates the folder directly under the mailbox's top folder only when no child with that
    ''' exact display name exists, so repeated calls add no duplicate.
    ''' </summary>
    Friend Shared Sub CreateFolder(service As ExchangeService, emailAddress As String, foldername As String)
        Dim parentFolderId As FolderId
        parentFolderId = New FolderId(WellKnownFolderName.MsgFolderRoot, emailAddress)
        Dim existingFolderID As FolderId
        existingFolderID = SearchFolderID(service, foldername, parentFolderId)

        Dim newFolder As Folder
        If existingFolderID Is Nothing Then
            newFolder = New Folder(service)
            newFolder.DisplayName = foldername
            newFolder.Save(parentFolderId)
        End If
    End Sub

    ''' <summary>
    ''' Binds the root and checks only its first 100 direct subfolders, comparing DisplayName
    ''' case-sensitively. Returns Nothing when none matches.
    ''' </summary>
    Private Shared Function SearchFolderID(service As ExchangeService, folderName As String,
                                           rootFolderId As FolderId) As FolderId
        Dim foundFolderId As FolderId = Nothing
        Dim rootFolder As Folder = Folder.Bind(service, rootFolderId)
        For Each subFolder As Folder In rootFolder.FindFolders(New FolderView(100))
            If subFolder.DisplayName = folderName Then
                foundFolderId = subFolder.Id
                Exit For
            End If
        Next

        Return foundFolderId
    End Function

    ''' <summary>
    ''' Looks the target folder up by name on each call, which costs a bind and a folder search per
    ''' mail.
    ''' </summary>
    Private Shared Sub MoveEmailToFolder(service As ExchangeService,
                                         emailAddress As String,
                                         email As EmailMessage,
                                         folderName As String)
        Dim parentFolderId As FolderId
        parentFolderId = New FolderId(WellKnownFolderName.MsgFolderRoot, emailAddress)
        Dim existingFolderID As FolderId
        existingFolderID = SearchFolderID(service, folderName, parentFolderId)
        Dim sucessfulMove = email.Move(existingFolderID)

    End Sub

    ''' <summary>
    ''' And binds tighter than Or, so the test is (name contains image and ends in .jpg) or (name
    ''' contains facebook and ends in .png), all case-insensitive. Example: image001.jpg and
    ''' facebook.png are ignorable, image001.png is not.
    ''' </summary>
    Private Shared Function IsIgnorableAttachement(attachement As FileAttachment) As Boolean
        Dim isIgnorable As Boolean = False

        If (attachement.Name.ToLower().Contains("image") _
            And attachement.Name.ToLower().EndsWith(".jpg") _
            Or attachement.Name.ToLower().Contains("facebook") _
            And attachement.Name.ToLower().EndsWith(".png")) Then
            isIgnorable = True
        End If

        Return isIgnorable
    End Function

    ' Routine that is called if the initial service query
    '   resulted in an Autodiscover redirection.
    Private Shared Function RedirectionUrlValidationCallback(redirectionUrl As String) As Boolean
        ' Initialize the default value.
        Dim result As Boolean = False

        ' A malformed URL makes the Uri constructor throw here instead of returning False.
        Dim redirectionUri As New Uri(redirectionUrl)

        ' Accepts the redirection only on a secure channel.
        If redirectionUri.Scheme = "https" Then
            result = True
        End If

        Return result
    End Function
End Class

''' <summary>
''' Carries only a message; GetService throws it for every connection failure.
''' </summary>
Friend Class CommunicationFailedException
    Inherits System.ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
