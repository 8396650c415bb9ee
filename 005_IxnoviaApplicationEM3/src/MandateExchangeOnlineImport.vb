Imports Microsoft.Identity.Client

''' <summary>
''' Holds the per-client Exchange Online import settings in the tabExchangeOnlineImportSettings
''' table of the shared DataSession. Every method here works only on that in-memory table.
''' </summary>
Public Class MandateExchangeOnlineImport

#Region "Member Variables "

    Private _sessionDataSet As DataSession = Nothing

#End Region

#Region "Constructors"

    Friend Sub New(sessionDataSet As DataSession)
        _sessionDataSet = sessionDataSet
    End Sub

#End Region

#Region "Indexer"

    ''' <summary>
    ''' Indexer für einen Exchange Online-Importeinträge-Daten-Reihe.
    ''' </summary>
    ''' <param name="importID">Primärschlüssel des Exchange Online-Importeinträge-Datensatzes.</param>
    ''' <value></value>
    ''' <returns>Referenz auf den gewünschten Exchange Online-Importeinträge-Daten-Reihe.</returns>
    Default Friend ReadOnly Property ExchangeOnlineImportRow(ByVal importID As Integer) As DataSession.tabExchangeOnlineImportSettingsRow
        Get
            ' Only rows whose IsValidRow is true count. If several rows match the ImportID,
            ' the first one is used.
            Dim exchangeOnlineImportRows As List(Of DataSession.tabExchangeOnlineImportSettingsRow) =
            (From CurrentRow As DataSession.tabExchangeOnlineImportSettingsRow In _sessionDataSet.tabExchangeOnlineImportSettings Where CurrentRow.IsValidRow AndAlso CurrentRow.ImportID = importID).ToList

            ' The property's own return variable holds the row (a local of the same name is not allowed).

            ' With no match, a row with defaults is created and added, so the indexer never
            ' returns Nothing.
            If exchangeOnlineImportRows Is Nothing OrElse exchangeOnlineImportRows.Count = 0 Then

                exchangeOnlineImportRow = _sessionDataSet.tabExchangeOnlineImportSettings.NewtabExchangeOnlineImportSettingsRow
                exchangeOnlineImportRow.ImportID = importID
                ' Port 993 is IMAP over implicit TLS on the Microsoft 365 mail host.
                exchangeOnlineImportRow.Server = "outlook.office365.com"
                exchangeOnlineImportRow.Port = 993
                ' ClientID, TenantID and Account start empty, so ValidateRow reports them as
                ' missing until they are filled in.
                exchangeOnlineImportRow.ClientID = ""
                exchangeOnlineImportRow.TenantID = ""
                exchangeOnlineImportRow.Account = ""

                _sessionDataSet.tabExchangeOnlineImportSettings.AddtabExchangeOnlineImportSettingsRow(exchangeOnlineImportRow)
                ' AcceptChanges marks the generated default row Unchanged, so it does not
                ' appear as a pending addition in the change set.
                exchangeOnlineImportRow.AcceptChanges()
            Else
                exchangeOnlineImportRow = exchangeOnlineImportRows(0)
            End If

            Return exchangeOnlineImportRow
        End Get
    End Property

#End Region

#Region "Methods"


    ''' <summary>
    ''' Liefert Infotext über eine Exchange Online-Importeinstellungs-Daten-Reihe für die Auswahwerte-Tooltips
    ''' </summary>
    ''' <param name="exchangeOnlineImportRow">Die Daten-Reihe eines Exchange Online-Imports.</param>
    ''' <returns></returns>
    Friend Function GetExchangeOnlineImportInfo(ByVal exchangeOnlineImportRow As DataSession.tabExchangeOnlineImportSettingsRow) As String
        Dim strInfo As String = ""

        ' Each entry is followed by a blank line, and tabs align the values for the tooltip
        ' layout.
        strInfo = vbTab + "Server:" + vbTab + vbTab + exchangeOnlineImportRow.Server + vbCrLf + vbCrLf +
                  vbTab + "Port:" + vbTab + vbTab + exchangeOnlineImportRow.Port.ToString + vbCrLf + vbCrLf +
                  vbTab + "Tenant-ID:" + vbTab + vbTab + exchangeOnlineImportRow.TenantID + vbCrLf + vbCrLf +
                  vbTab + "Client-ID:" + vbTab + vbTab + exchangeOnlineImportRow.ClientID + vbCrLf + vbCrLf +
                  vbTab + "Account:" + vbTab + vbTab + exchangeOnlineImportRow.Account


        Return strInfo
    End Function

    ''' <summary>
    ''' Löscht eine Datenreihe aus der Tabelle der Exchange Online-Importeinstellungseinträge im Speicher.
    ''' </summary>
    ''' <param name="exchangeOnlineRow">Die zu löschende Datenreihe.</param>
    Friend Sub DeleteExchangeOnlineRow(exchangeOnlineRow As DataRow)
        Try
            ' A row from another table makes the cast throw, and that exception is swallowed,
            ' so the table stays unchanged. Nothing passes the cast and is skipped by the
            ' check.
            Dim exchangeOnlineImportRow As DataSession.tabExchangeOnlineImportSettingsRow = DirectCast(exchangeOnlineRow, DataSession.tabExchangeOnlineImportSettingsRow)
            If exchangeOnlineImportRow IsNot Nothing Then
                ' Remove detaches the row instead of marking it Deleted, so no deletion is
                ' left in the change set.
                _sessionDataSet.tabExchangeOnlineImportSettings.Rows.Remove(exchangeOnlineImportRow)
                _sessionDataSet.tabExchangeOnlineImportSettings.AcceptChanges()
            End If
        Catch ex As Exception
            ' Hier keine Behandlung nötig
        End Try
    End Sub

    Friend Function ValidateRow(ByVal exchangeOnlineImportsRow As DataSession.tabExchangeOnlineImportSettingsRow) As List(Of ValidateResult)
        Dim resultList As List(Of ValidateResult) = New List(Of ValidateResult)
        Dim result As ValidateResult

        ' Old column errors are cleared first, so a field corrected since the last run no
        ' longer shows an error.
        exchangeOnlineImportsRow.ClearErrors()

        ' Every table column goes through ValidateValue, which throws for names it does not
        ' list. A new column must be added there as well.
        For icol As Integer = 0 To _sessionDataSet.tabExchangeOnlineImportSettings.Columns.Count - 1

            Dim column As DataColumn = _sessionDataSet.tabExchangeOnlineImportSettings.Columns(icol)

            ' ToString turns DBNull into an empty string, so a null required field fails like
            ' an empty one.
            result = ValidateValue(exchangeOnlineImportsRow(column).ToString(), column.ColumnName)
            If Not result.IsValid Then
                exchangeOnlineImportsRow.SetColumnError(column.ColumnName, Messenger.Message(result.MessageID).Text)
                resultList.Add(result)
            End If
        Next icol

        ' An empty list means the row passed.
        Return resultList
    End Function

    ''' <summary>
    ''' Validiert die Benutzereingabe in einem Control
    ''' </summary>
    ''' <param name="c">Referenz auf das Eingabe-Control.</param>
    ''' <returns></returns>
    Friend Function ValidateControl(ByVal c As Control) As ValidateResult
        Dim validateResult As New ValidateResult
        validateResult.LogicObject = Me

        Dim value As String
        Dim dataColumn As String
        dataColumn = ""

        'Referenz auf die Control-Validatoren setzen
        If c Is Nothing Then
            Throw New ApplicationException("Leeres Control übergeben.")
        End If

        ' Only TextBox input is supported. The column name comes from
        ' Universal.GetControlDataProperty.
        If TypeOf (c) Is TextBox Then
            Dim i As TextBox
            i = DirectCast(c, TextBox)

            'Den zu prüfenden Wert aus dem Textfeld holen.
            value = i.Text

            'Die Bezeichnung der Datenspalte holen.
            dataColumn = Universal.GetControlDataProperty(c)

        Else
            Throw New ApplicationException("Nicht unterstütztes Control")
        End If

        'Prüfung durchführen.
        Return ValidateValue(value, dataColumn)
    End Function

    Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional ByVal dummyId As Integer = -1) As ValidateResult

        Dim validateResult As New ValidateResult
        validateResult.LogicObject = Me

        Select Case dataColumnName

            ' These columns are accepted without any check.
            Case "ExchangeOnlineImportID", "ImportID", "Port"

            Case "Server", "ClientID", "TenantID", "Account"
                ' Input made only of whitespace counts as empty.
                If value.Trim().Length = 0 Then
                    validateResult.IsValid = False
                    validateResult.MessageID = 34 ' Der Eintrag [ERRORPARAM] ist absolut notwendig.
                End If

            Case Else
                ' This is also reached from ValidateRow when the table has a column not listed
                ' above.
                Throw New ApplicationException("Unbekanntes Feld " + dataColumnName + " in Validierung Posteingangsfächer.")

        End Select

        Return validateResult
    End Function

    ''' <summary>
    '''  Meldet den Nutzer mit dessen Microsoft 365-Account auf dem lokalen Rechner mit dem Microsoft Identity Client an.
    ''' </summary>
    ''' <param name="tenantID">Die Mandanten-ID</param>
    ''' <param name="clientID">Die Client-ID</param>
    ''' <param name="server">Der Server</param>
    ''' <param name="port">Der Port für die IMAP-Verbindung</param>
    ''' <returns></returns>
    Public Shared Async Function Logon(tenantID As String, clientID As String, server As String, port As Integer) As Task(Of String)

        ' Den Registrierter Benutzer zur Authentifizierung bei registriereter Anwendung 
        Dim publicClientApplicationOptions As New PublicClientApplicationOptions()

        publicClientApplicationOptions.ClientId = clientID
        publicClientApplicationOptions.TenantId = tenantID
        ' This must match a redirect URI registered for the client ID in the tenant.
        publicClientApplicationOptions.RedirectUri = "http://localhost"

        Dim builder As PublicClientApplicationBuilder = PublicClientApplicationBuilder.CreateWithApplicationOptions(publicClientApplicationOptions)
        Dim pca As IPublicClientApplication = builder.Build()

        Dim scopes As String() = New String() {
            "email",
            "offline_access",
            "https://outlook.office.com/IMAP.AccessAsUser.All"
        }

        ' This always shows an interactive sign-in. On cancel or failure ExecuteAsync throws
        ' and no token is returned.
        Dim authResult As AuthenticationResult = Await pca.AcquireTokenInteractive(scopes).ExecuteAsync()

        Return authResult.AccessToken
    End Function

#End Region

End Class
