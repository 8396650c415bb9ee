''' <summary>
''' Manages the import credentials kept in the session's tabPriretroCreditorImportSettings table.
''' The default property finds or creates the row for an import ID, GetPriretroCreditorImportInfo
''' renders the user name and a masked password, and DeletePriretroCreditorImportRow removes the
''' row. Validate decrypts the stored password, passes each column to ValidateValue and marks
''' failing cells on the row. ValidateControl checks a TextBox's plain text the same way. A freshly
''' created row holds the encrypted placeholder password, which ValidateValue rejects until real
''' credentials are entered.
''' </summary>
Friend Class MandatePriretroCreditorImport

    Private _sessionDataSet As Ixnovia.Application.EM3.DataSession = Nothing

    ' Validatoren immer als private auf Klassenebene mit Initialisierung
    Private _descriptionValidator As ixnoviaUniversal.Validators.StringValidator = Nothing
    Private _hostnameValidator As ixnoviaUniversal.Validators.StringValidator = Nothing
    Private ReadOnly _portValidator As New ixnoviaUniversal.Validators.IntegerValidator("Port") With {.BasicType = GetType(Integer), .GeneralMessage = 141, .LowerBound = 0, .UpperBound = 9999, .ZeroAllowed = True}
    Private ReadOnly _timeoutValidator As New ixnoviaUniversal.Validators.IntegerValidator("Timeout") With {.BasicType = GetType(Integer), .GeneralMessage = 142, .LowerBound = 0, .UpperBound = 9999999, .ZeroAllowed = True}

    Friend Sub New(sessionDataSet As DataSession)
        _sessionDataSet = sessionDataSet

        _descriptionValidator = New ixnoviaUniversal.Validators.StringValidator("Bezeichnung")
        _descriptionValidator.GeneralMessage = 139
        _hostnameValidator = New ixnoviaUniversal.Validators.StringValidator("Hostname")
        _hostnameValidator.GeneralMessage = 140
    End Sub

#Region "DataLogic für RechnungsImportZeilen"

    Default Friend ReadOnly Property PriretroCreditorImportRow(importID As Integer) As DataSession.tabPriretroCreditorImportSettingsRow
        Get
            Dim resultRow As DataSession.tabPriretroCreditorImportSettingsRow = Nothing
            ' Only rows flagged IsValidRow with a matching ImportID qualify. When several match,
            ' the first one is returned.
            Dim priretroCreditorImportList As List(Of DataSession.tabPriretroCreditorImportSettingsRow) = (From currentRow In _sessionDataSet.tabPriretroCreditorImportSettings Where currentRow.IsValidRow AndAlso currentRow.ImportID = importID).ToList()
            If priretroCreditorImportList Is Nothing OrElse priretroCreditorImportList.Count = 0 Then

                ' Neue RechnungsImportZeile anlegen
                Dim newpriretroCreditorImportRow = _sessionDataSet.tabPriretroCreditorImportSettings.NewtabPriretroCreditorImportSettingsRow
                newpriretroCreditorImportRow.ImportID = importID
                newpriretroCreditorImportRow.PriretroUserName = ""
                newpriretroCreditorImportRow.PriretroPassword = Universal.Encrypt("leer")

                _sessionDataSet.tabPriretroCreditorImportSettings.AddtabPriretroCreditorImportSettingsRow(newpriretroCreditorImportRow)
                ' AcceptChanges keeps the created row from appearing as a pending insert.
                newpriretroCreditorImportRow.AcceptChanges()
                resultRow = newpriretroCreditorImportRow
            Else
                resultRow = priretroCreditorImportList(0)
            End If
            Return resultRow
        End Get
    End Property
    Friend Function GetPriretroCreditorImportInfo(priretroCreditorImportRow As DataSession.tabPriretroCreditorImportSettingsRow) As String
        ' The decrypted password is replaced in full by "*", so a non-empty password always shows
        ' as a single asterisk.
        Return "	Benutzername:			" & priretroCreditorImportRow.PriretroUserName & vbNewLine & vbNewLine &
            "	Passwort:				" & Universal.Decrypt(priretroCreditorImportRow.PriretroPassword).Replace(Universal.Decrypt(priretroCreditorImportRow.PriretroPassword), "*")
    End Function


    Friend Sub DeletePriretroCreditorImportRow(priretroCreditorImportRow As DataRow)
        Try
            ' The DataRow is converted implicitly to the typed row. If the conversion or removal
            ' fails, the exception is caught and the method returns silently.
            Dim castPriretroCreditorImportRow As DataSession.tabPriretroCreditorImportSettingsRow = priretroCreditorImportRow
            If castPriretroCreditorImportRow IsNot Nothing Then
                ' Remove drops the row outright rather than marking it Deleted, and AcceptChanges
                ' commits the table, so no deletion is left pending.
                _sessionDataSet.tabPriretroCreditorImportSettings.Rows.Remove(castPriretroCreditorImportRow)
                _sessionDataSet.tabPriretroCreditorImportSettings.AcceptChanges()
            End If
            Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Friend Function Validate(priretroCreditorImportsRow As DataSession.tabPriretroCreditorImportSettingsRow) As List(Of ValidateResult)
        Dim result As New List(Of ValidateResult)
        ' Errors from an earlier run are cleared, so the row shows only the current failures.
        priretroCreditorImportsRow.ClearErrors()
        'Durch alle Felder der Zeile gehen und einzeln validieren
        For columnIndex As Integer = 0 To _sessionDataSet.tabPriretroCreditorImportSettings.Columns.Count - 1
            Dim col As DataColumn = _sessionDataSet.tabPriretroCreditorImportSettings.Columns.Item(columnIndex)
            Dim cellValue As String = CStr(priretroCreditorImportsRow.Item(col))
            ' Only the password is stored encrypted, so it is decrypted before checking. This lets
            ' the placeholder in a new row fail as "leer" with message 198.
            If col.ColumnName = "PriretroPassword" Then cellValue = Universal.Decrypt(cellValue)
            Dim oneResult As ValidateResult = ValidateValue(cellValue, col.ColumnName)
            If oneResult.IsValid = False Then ' Nicht gültig -> Konkretes Feld auf Fehler setzen
                ' The cell error text is the Messenger message for the failing result's ID.
                priretroCreditorImportsRow.SetColumnError(col.ColumnName, Messenger.Message(oneResult.MessageID).Text)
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
            ' Text typed into the password box is plain, which matches what Validate passes after
            ' decrypting.
            Case "TextBoxPassword"
                dataColumnName = "PriretroPassword"
            Case Else
                dataColumnName = Universal.GetControlDataProperty(c)
        End Select
        Return ValidateValue(value, dataColumnName)
    End Function
    Friend Function ValidateValue(value As String, dataColumnName As String, Optional dummyId As Integer = -1) As ValidateResult
        Dim result As New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName
            Case "PriretroCreditorImportID", "ImportID"
                ' keine Prüfung nötig
            Case "PriretroUserName"
                ' A user name that is empty or only whitespace fails with message 197.
                If value.Trim() = "" Then
                    result.IsValid = False
                    result.MessageID = 197
                    result.InvalidFieldName = "PriretroUserName"
                End If
            Case "PriretroPassword"
                ' The placeholder is compared after trimming and lower-casing, so " LEER " fails
                ' just like an empty password.
                If value.Trim() = "" OrElse value.Trim().ToLower() = "leer" Then
                    result.IsValid = False
                    result.MessageID = 198
                    result.InvalidFieldName = "PriretroPassword"
                End If
            ' A column added to tabPriretroCreditorImportSettings needs a Case here, because
            ' Validate passes every column name.
            Case Else
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandatePriretroCreditorImport.")
        End Select

        Return result
    End Function

#End Region

End Class
