''' <summary>
''' Manages the IMAP import settings kept in the session's tabImapImportSettings table. The default
''' property finds or creates the settings row for an import, GetImapImportInfo formats that row as
''' display text with the password masked, and DeleteImapRow removes it. ValidateRow runs every
''' column of a row through ValidateValue and marks each failing cell with its message text.
''' ValidateControl maps a TextBox to its column and validates the box's text the same way. The
''' validators built in the constructor hold the rules and message IDs that ValidateValue reports.
''' </summary>
Friend Class MandateImapImport

    Private _sessionDataSet As Ixnovia.Application.EM3.DataSession = Nothing

    ' Validatoren immer als private auf Klassenebene mit Initialisierung
    Private ReadOnly _descriptionValidator As ixnoviaUniversal.Validators.StringValidator = Nothing
    Private _serverValidator As ixnoviaUniversal.Validators.StringValidator = Nothing
    Private _portValidator As ixnoviaUniversal.Validators.IntegerValidator = Nothing

    Friend Sub New(sessionDataSet As DataSession)
        _sessionDataSet = sessionDataSet

        _descriptionValidator = New ixnoviaUniversal.Validators.StringValidator("Bezeichnung")
        _descriptionValidator.GeneralMessage = 139

        _serverValidator = New ixnoviaUniversal.Validators.StringValidator("Server")
        _serverValidator.GeneralMessage = 140

        ' The port must lie between 0 and 9999, with zero allowed. A failure uses message 141, and
        ' ValidateValue passes both bounds as message parameters.
        _portValidator = New ixnoviaUniversal.Validators.IntegerValidator("Port")
        _portValidator.BasicType = GetType(Integer)
        _portValidator.GeneralMessage = 141
        _portValidator.LowerBound = 0
        _portValidator.UpperBound = 9999
        _portValidator.ZeroAllowed = True
    End Sub

#Region "DataLogic für RechnungsImportZeilen"

    Default Friend ReadOnly Property ImapImportRow(importID As Integer) As DataSession.tabImapImportSettingsRow
        Get
            Dim resultRow As DataSession.tabImapImportSettingsRow = Nothing
            ' Only rows flagged IsValidRow with a matching ImportID count. If several match, the
            ' first one is returned.
            Dim imapImportList As List(Of DataSession.tabImapImportSettingsRow) = (From currentRow In _sessionDataSet.tabImapImportSettings Where currentRow.IsValidRow AndAlso currentRow.ImportID = importID).ToList()
            If imapImportList Is Nothing OrElse imapImportList.Count = 0 Then

                ' Neue RechnungsImportZeile anlegen
                Dim newimapImportRow = _sessionDataSet.tabImapImportSettings.NewtabImapImportSettingsRow
                newimapImportRow.ImportID = importID
                newimapImportRow.Server = ""
                newimapImportRow.UserName = ""
                newimapImportRow.Password = Universal.Encrypt("leer")
                newimapImportRow.Port = 993

                _sessionDataSet.tabImapImportSettings.AddtabImapImportSettingsRow(newimapImportRow)
                ' AcceptChanges leaves the new row Unchanged, so merely reading the settings for a
                ' new import records no pending insert.
                newimapImportRow.AcceptChanges()
                resultRow = newimapImportRow
            Else
                resultRow = imapImportList(0)
            End If
            Return resultRow
        End Get
    End Property
    Friend Function GetImapImportInfo(imapImportRow As DataSession.tabImapImportSettingsRow) As String

        Dim passwordInfo As String = ""

        ' The masked text is built only when the stored value is non-blank and also decrypts to
        ' non-empty text.
        If imapImportRow.Password.Trim() <> "" AndAlso Universal.Decrypt(imapImportRow.Password) <> "" Then
            ' The whole decrypted text is replaced by "*", so any password shows as a single
            ' asterisk and its length stays hidden.
            passwordInfo = Universal.Decrypt(imapImportRow.Password).Replace(Universal.Decrypt(imapImportRow.Password), "*")
        End If

        Return "	Server:			" & imapImportRow.Server & vbNewLine & vbNewLine &
       "	Benutzername:		" & imapImportRow.UserName & vbNewLine & vbNewLine &
       "	Passwort:			" & passwordInfo & vbNewLine & vbNewLine &
       "	Port:			" & imapImportRow.Port.ToString()
    End Function

    Friend Sub DeleteImapRow(imapRow As DataRow)
        Try
            ' The DataRow is converted implicitly to the typed row. A row of another type raises
            ' an exception that the Catch below swallows, so the call then returns without effect.
            Dim castImapRow As DataSession.tabImapImportSettingsRow = imapRow
            If castImapRow IsNot Nothing Then
                ' Rows.Remove takes the row out of the collection instead of marking it Deleted,
                ' and AcceptChanges then commits the table, so no deletion remains pending for an
                ' adapter.
                _sessionDataSet.tabImapImportSettings.Rows.Remove(castImapRow)
                _sessionDataSet.tabImapImportSettings.AcceptChanges()
            End If
            Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Friend Function ValidateRow(imapImportsRow As DataSession.tabImapImportSettingsRow) As List(Of ValidateResult)
        Dim result As New List(Of ValidateResult)
        ' Earlier column errors are cleared first, so only the current failures remain on the row.
        imapImportsRow.ClearErrors()
        'Durch alle Felder der Zeile gehen und einzeln validieren
        For columnIndex As Integer = 0 To _sessionDataSet.tabImapImportSettings.Columns.Count - 1
            Dim col As DataColumn = _sessionDataSet.tabImapImportSettings.Columns.Item(columnIndex)
            ' Every column name is passed to ValidateValue, whose Case Else throws, so each column
            ' in this table needs a Case there.
            Dim oneResult As ValidateResult = ValidateValue(CStr(imapImportsRow.Item(col)), col.ColumnName)
            If oneResult.IsValid = False Then ' Nicht gültig -> Konkretes Feld auf Fehler setzen
                ' The column error text is the Messenger message for the result's message ID.
                imapImportsRow.SetColumnError(col.ColumnName, Messenger.Message(oneResult.MessageID).Text)
                result.Add(oneResult)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Validiert die übergebene Oberflächen-Komponente gegen den DataLogic
    ''' </summary>
    ''' <param name="c">Die Komponente, die validiert werden soll</param>
    ''' <returns>Validierungsergebnis: Gültig, Fehlermeldung des DataLogic</returns>
    Friend Function ValidateControl(c As Control) As ValidateResult
        Dim result As New ValidateResult With {.LogicObject = Me}

        If c Is Nothing Then
            Throw New ApplicationException("Leeres Control übergeben.")
        End If

        If TypeOf c IsNot TextBox Then
            Throw New ApplicationException("Nicht unterstütztes Control")
        End If

        Dim typedControl As TextBox = CType(c, TextBox)
        Dim value As String = typedControl.Text
        Dim dataColumnName As String = ""

        Select Case typedControl.Name
            ' The password box is matched by control name. Every other TextBox takes its column
            ' from Universal.GetControlDataProperty.
            Case "TextBoxPassword"
                dataColumnName = "Password"
            Case Else
                dataColumnName = Universal.GetControlDataProperty(c)
        End Select
        Return ValidateValue(value, dataColumnName)
    End Function
    Friend Function ValidateValue(value As String, dataColumnName As String, Optional dummyId As Integer = -1) As ValidateResult
        Dim result As New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName
            ' ValidateRow passes the password without decrypting it, but no rule applies to it
            ' here, so encrypted and plain text are treated alike.
            Case "ImapImportID", "ImportID", "UserName", "Password"
                ' keine Prüfung nötig
            Case "Server"
                If Not _serverValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _serverValidator.GeneralMessage
                    result.InvalidFieldName = "Server"
                End If
            Case "Port"
                If Not _portValidator.Validate(value) Then
                    With result
                        .IsValid = False
                        .MessageID = _portValidator.GeneralMessage
                        .MsgParams = {_portValidator.LowerBound.ToString(), _portValidator.UpperBound.ToString()}
                        .InvalidFieldName = "Port"
                    End With
                End If
            Case Else
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateImapImport.")
        End Select


        Return result
    End Function

#End Region

End Class
