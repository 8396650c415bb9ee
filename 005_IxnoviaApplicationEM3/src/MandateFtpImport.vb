' Manages the FTP import settings of the shared session dataset. The indexer finds the row for an
' import ID or inserts a default one, and other members format a tooltip text for a row or delete
' one. Validation has two entry points, ValidateRow for a whole row and ValidateControl for one
' text box, and both go through ValidateValue. ValidateValue checks values with the validators
' built once in the constructor.
Imports ixnoviaUniversal.Validators

Friend Class MandateFtpImport

#Region "Member Variables "

    ''' <summary>
    ''' Shared dataset whose tabFtpImportSettings table is read, extended and shrunk by the indexer
    ''' and DeleteFtpRow.
    ''' </summary>
    Private ReadOnly _sessionDataSet As DataSession = Nothing
    Private ReadOnly _descriptionValidator As StringValidator = Nothing
    Private ReadOnly _hostnameValidator As StringValidator = Nothing
    Private ReadOnly _portValidator As IntegerValidator = Nothing
    Private ReadOnly _timeoutValidator As IntegerValidator = Nothing

#End Region

#Region "Constructors"

    Friend Sub New(sessionDataSet As DataSession)
        _sessionDataSet = sessionDataSet

        ' The message IDs set on these validators are copied into ValidateResult.MessageID by
        ' ValidateValue when a check fails.
        Dim validator As StringValidator
        validator = New StringValidator("Bezeichnung")
        validator.GeneralMessage = 139
        _descriptionValidator = validator

        validator = New StringValidator("Hostname")
        validator.GeneralMessage = 140
        _hostnameValidator = validator

        ' The bounds set here are also sent as message parameters, so a failing port reports
        ' MsgParams {"0", "9999"}.
        Dim ivalidator As New IntegerValidator("Port")
        ivalidator.BasicType = GetType(Integer)
        ivalidator.GeneralMessage = 141 ' Der Eintrag [field] muss zwischen [LB] und [UB] liegen
        ivalidator.LowerBound = 0
        ivalidator.UpperBound = 9999
        ivalidator.ZeroAllowed = True
        _portValidator = ivalidator


        ' Same pattern as the port validator with a wider upper bound; the default row in the
        ' indexer uses 3000.
        ivalidator = New IntegerValidator("Timeout")
        ivalidator.BasicType = GetType(Integer)
        ivalidator.GeneralMessage = 142 ' Der Eintrag [field] muss zwischen [LB] und [UB] liegen
        ivalidator.LowerBound = 0
        ivalidator.UpperBound = 9999999
        ivalidator.ZeroAllowed = True
        _timeoutValidator = ivalidator
    End Sub

#End Region

#Region "Indexer"

    ''' <summary>
    ''' Indexer für einen Ftp-Importeinträge-Daten-Reihe.
    ''' </summary>
    ''' <param name="importID">Primärschlüssel des Ftp-Importeinträge-Datensatzes.</param>
    ''' <value></value>
    ''' <returns>Referenz auf den gewünschten Ftp-Importeinträge-Daten-Reihe.</returns>
    Default Friend ReadOnly Property Item(ByVal importID As Integer) As DataSession.tabFtpImportSettingsRow
        Get
            ' Only rows with IsValidRow set and a matching ImportID count; if several match, the
            ' first one in table order is returned.
            Dim ftpImportRows As List(Of DataSession.tabFtpImportSettingsRow) =
            (From CurrentRow As DataSession.tabFtpImportSettingsRow In _sessionDataSet.tabFtpImportSettings Where CurrentRow.IsValidRow AndAlso CurrentRow.ImportID = importID).ToList

            Dim ftpImportRow As DataSession.tabFtpImportSettingsRow = Nothing

            ' If no row exists yet, one is created with defaults so callers always get a usable
            ' row.
            If ftpImportRows Is Nothing OrElse ftpImportRows.Count = 0 Then

                ftpImportRow = _sessionDataSet.tabFtpImportSettings.NewtabFtpImportSettingsRow
                ftpImportRow.ImportID = importID
                ftpImportRow.HostName = ""
                ftpImportRow.Directory = ""
                ftpImportRow.UserName = ""
                ' Both password columns start with the result of Universal.Encrypt rather than a
                ' plain literal.
                ftpImportRow.Password = Universal.Encrypt("leer")
                ftpImportRow.Port = 21
                ftpImportRow.ExcludeFiles = ""
                ftpImportRow.TimeOut_ms = 3000
                ftpImportRow.UsePassive = False
                ftpImportRow.ProxyIP = ""
                ftpImportRow.ProxyPort = 0
                ftpImportRow.ProxyUserName = ""
                ftpImportRow.ProxyPassword = Universal.Encrypt("leer")

                _sessionDataSet.tabFtpImportSettings.AddtabFtpImportSettingsRow(ftpImportRow)
                ' AcceptChanges sets the new row to Unchanged, so the inserted defaults are not
                ' seen as pending edits.
                ftpImportRow.AcceptChanges()
            Else
                ftpImportRow = ftpImportRows(0)
            End If

            Return ftpImportRow
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Liefert Infotext über eine FtpImportseinstellungs-Daten-Reihe für die Auswahwerte-Tooltips
    ''' </summary>
    ''' <param name="ftpImportRow">Die Daten-Reihe eines Ftp-Imports.</param>
    ''' <returns></returns>
    Friend Function GetFtpImportInfo(ByVal ftpImportRow As DataSession.tabFtpImportSettingsRow) As String
        Dim strInfo As String = ""
        Dim usePassive As String = "Ja"

        ' Turns the Boolean into the Ja/Nein text used in the tooltip.
        If Not ftpImportRow.UsePassive Then
            usePassive = "Nein"
        End If

        ' The tab counts differ by label so the values line up in columns; neither password
        ' appears in the text.
        strInfo = vbTab + "Hostname:" + vbTab + vbTab + vbTab + ftpImportRow.HostName + vbCrLf + vbCrLf +
                  vbTab + "Verzeichnis:" + vbTab + vbTab + vbTab + ftpImportRow.Directory + vbCrLf + vbCrLf +
                  vbTab + "Benutzername:" + vbTab + vbTab + vbTab + ftpImportRow.UserName + vbCrLf + vbCrLf +
                  vbTab + "Port:" + vbTab + vbTab + vbTab + vbTab + ftpImportRow.Port.ToString + vbCrLf + vbCrLf +
                  vbTab + "Timeout:" + vbTab + vbTab + vbTab + vbTab + ftpImportRow.TimeOut_ms.ToString + " ms" + vbCrLf + vbCrLf +
                  vbTab + "Auszuschließende Dateien:" + vbTab + vbTab + ftpImportRow.ExcludeFiles + vbCrLf + vbCrLf +
                  vbTab + "Passive Verbindung:" + vbTab + vbTab + vbTab + usePassive + vbCrLf + vbCrLf +
                  vbTab + "Proxy-Server:" + vbTab + vbTab + vbTab + vbTab + ftpImportRow.ProxyIP + vbCrLf + vbCrLf +
                  vbTab + "Proxy-Port:" + vbTab + vbTab + vbTab + ftpImportRow.ProxyPort.ToString + vbCrLf + vbCrLf +
                  vbTab + "Proxy-Benutzername:" + vbTab + vbTab + ftpImportRow.ProxyUserName

        Return strInfo
    End Function

    ''' <summary>
    ''' Löscht eine Datenreihe aus der Tabelle der FtpImportseinstellungseinträge im Speicher.
    ''' </summary>
    ''' <param name="ftpRow">Die zu löschende Datenreihe.</param>
    Friend Sub DeleteFtpRow(ftpRow As DataRow)
        Try
            ' DirectCast throws for any other row type, and the Catch below ignores that; a
            ' Nothing argument passes the cast and is skipped by the check.
            Dim ftpImportRow As DataSession.tabFtpImportSettingsRow = DirectCast(ftpRow, DataSession.tabFtpImportSettingsRow)
            If ftpImportRow IsNot Nothing Then
                _sessionDataSet.tabFtpImportSettings.Rows.Remove(ftpImportRow)
                ' Rows.Remove takes the row out of the table at once, and AcceptChanges then
                ' commits every other pending change in this table as well.
                _sessionDataSet.tabFtpImportSettings.AcceptChanges()
            End If
        Catch ex As Exception
            ' Hier keine Behandlung nötig
        End Try
    End Sub

    Friend Function ValidateRow(ByVal ftpImportsRow As DataSession.tabFtpImportSettingsRow) As List(Of ValidateResult)
        Dim resultList As List(Of ValidateResult) = New List(Of ValidateResult)
        Dim result As ValidateResult

        ' Errors from an earlier validation run are cleared first, so only this run's column
        ' errors remain on the row.
        ftpImportsRow.ClearErrors()

        ' Every table column goes through ValidateValue, so a new column without a Case there
        ' makes this loop throw an ApplicationException.
        For icol As Integer = 0 To _sessionDataSet.tabFtpImportSettings.Columns.Count - 1
            Dim column As DataColumn = _sessionDataSet.tabFtpImportSettings.Columns(icol)
            result = ValidateValue(ftpImportsRow(column).ToString(), column.ColumnName)
            If Not result.IsValid Then
                ' The message text is attached to the failing column, and the result is collected;
                ' an empty list means the row passed.
                ftpImportsRow.SetColumnError(column.ColumnName, Messenger.Message(result.MessageID).Text)
                resultList.Add(result)
            End If
        Next icol

        Return resultList
    End Function

    ''' <summary>
    ''' Validiert die Benutzereingabe in einem Control
    ''' </summary>
    ''' <param name="c">Referenz auf das Eingabe-Control.</param>
    ''' <returns></returns>
    Friend Function ValidateControl(ByVal c As Control) As ValidateResult
        Dim value As String
        Dim dataColumn As String

        'Referenz auf die Control-Validatoren setzen
        If c Is Nothing Then
            Throw New ApplicationException("Leeres Control übergeben.")
        End If

        If TypeOf (c) Is TextBox Then
            Dim inputTextBox As TextBox
            inputTextBox = DirectCast(c, TextBox)

            'Den zu prüfenden Wert aus dem Textfeld holen.
            value = inputTextBox.Text

            'Die Bezeichnung der Datenspalte holen.
            Select Case inputTextBox.Name
                ' The password boxes are mapped to their columns by control name; all other text
                ' boxes use their data property.
                Case "TextBoxPassword"
                    dataColumn = "Password"
                Case "TextBoxProxyPassword"
                    dataColumn = "ProxyPassword"
                Case Else
                    dataColumn = Universal.GetControlDataProperty(c)
            End Select

        Else
            ' Any control that is not a TextBox is rejected here.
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
            Case "FtpImportID", "ImportID", "Directory", "UserName", "Password", "ExcludeFiles",
                "UsePassive", "ProxyIP", "ProxyPort", "ProxyUserName", "ProxyPassword"

            Case "HostName"
                ' A hostname failure carries only the message ID and the field name, with no
                ' bounds parameters.
                If Not _hostnameValidator.Validate(value) Then
                    validateResult.IsValid = False
                    validateResult.MessageID = CType(_hostnameValidator.GeneralMessage, Integer)
                    validateResult.InvalidFieldName = "HostName"
                End If

            Case "Port"
                ' For example, if "70000" fails the port validator, the result holds MessageID
                ' 141, MsgParams {"0", "9999"} and InvalidFieldName "Port".
                If Not _portValidator.Validate(value) Then
                    With validateResult
                        .IsValid = False
                        .MessageID = CType(_portValidator.GeneralMessage, Integer)
                        .MsgParams = {_portValidator.LowerBound.ToString(), _portValidator.UpperBound.ToString()}
                        .InvalidFieldName = "Port"
                    End With
                End If

            Case "TimeOut_ms"
                ' Timeout failures give the parameters {"0", "9999999"} taken from the timeout
                ' validator.
                If Not _timeoutValidator.Validate(value) Then
                    With validateResult
                        .IsValid = False
                        .MessageID = CType(_timeoutValidator.GeneralMessage, Integer)
                        .MsgParams = {_timeoutValidator.LowerBound.ToString(), _timeoutValidator.UpperBound.ToString()}
                        .InvalidFieldName = "TimeOut_ms"
                    End With
                End If

            Case Else
                ' Unknown column names are a programming error rather than a validation result, so
                ' an exception is thrown instead of returning a result.
                Throw New ApplicationException("Unbekanntes Feld " + dataColumnName + " in Validierung MandateFtpImport.")

        End Select

        Return validateResult
    End Function

#End Region

End Class
