' Downloads PDF attachments from an Exchange mailbox into a local directory through
' ExchangeCommunicator and returns the count that call reports. With no user name it uses the
' login of the running process, otherwise the given name and password. Both mailbox folders are
' created before the download starts. Any failure is thrown again as an ApplicationException with
' a German text followed by the original message.
Imports System.Net
Imports Ixnovia.Exchange.V1
Imports MailKit.Security
Imports MailKit.Net.Imap
Imports MailKit
Imports MimeKit
Imports Microsoft.Identity.Client
Imports Microsoft.Identity.Client.Extensions.Msal
Imports EM3.V2.Base

Public Class ExchangeImport

    Friend Shared Function Import(ByVal exchangeServerUrl As String, ByVal exchangeServerVersion As Integer, ByVal emailAddress As String, ByVal userName As String, ByVal password As String, ByVal completedFolder As String, ByVal pendingFolder As String, ByVal localDirectory As String) As Integer

        Dim found As Integer = 0
        Dim credentials As System.Net.NetworkCredential

        'get credentials
        If String.IsNullOrEmpty(userName) = True Then
            ' Nothing and "" both take this branch.
            credentials = CredentialCache.DefaultNetworkCredentials
        Else
            credentials = New NetworkCredential(userName, password)
        End If

        Try

            Dim service = ExchangeCommunicator.GetService(Microsoft.Exchange.WebServices.Data.ExchangeVersion.Exchange2013_SP1, credentials, emailAddress, exchangeServerUrl)

            'pre-check if the folders are existing in order to prevent multiple download which can result in receiving the same PDF twice
            ExchangeCommunicator.CreateFolder(service, emailAddress, completedFolder)
            ExchangeCommunicator.CreateFolder(service, emailAddress, pendingFolder)

            'download all pdf
            found = ExchangeCommunicator.DownloadPdfAttachments(service, emailAddress, completedFolder, pendingFolder, localDirectory)

        Catch ex As Exception
            ' Only the message text of the original exception is carried into the new one.
            Throw New ApplicationException("Fehler beim Abruf von Daten von Exchange" + vbNewLine + ex.Message)

        End Try

        Return found

    End Function

End Class
