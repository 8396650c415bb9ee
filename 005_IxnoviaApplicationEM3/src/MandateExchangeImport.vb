' Keeps a mandate's Exchange mail-import settings in the session DataSet's
' tabExchangeImportSettings table and supplies the selectable server versions. It also formats a
' settings summary and validates the fields. The default property returns the row for an import ID
' and inserts a row of defaults when none exists. ValidateValue is the single field check:
' ValidateControl feeds it from a TextBox, and ValidateRow runs it over every column and attaches
' the resulting messages to the row. Only Description and EMailAdress are actually checked; the
' other known fields always pass.
Imports System.Text.RegularExpressions
Imports ixnoviaUniversal
Imports Ixnovia.Exchange

Friend Class MandateExchangeImport
	' ============================================================================================================================
	'   Felder und Properties
	' ============================================================================================================================
#Region "Member, Properties"
	''' <summary>
	''' Session DataSet whose tabExchangeImportSettings table this class reads, extends and prunes.
	''' </summary>
	Private _sessionDataSet As DataSession = Nothing
#End Region

	' ============================================================================================================================
	'   Konstruktoren
	' ============================================================================================================================
#Region "Konstruktoren"
	Friend Sub New(ByVal sessionDataSet As DataSession)
		Me._sessionDataSet = sessionDataSet
	End Sub
#End Region

	' ============================================================================================================================
	'   Properties
	' ============================================================================================================================
#Region "Properties"
	''' <summary>
	''' Eine tabExchangeImportSettingsRow aufgrund exchangeImportID
	''' </summary>
	Default Friend ReadOnly Property ExchangeImportRow(ByVal importID As Integer) As DataSession.tabExchangeImportSettingsRow
		Get
			Dim id As Integer = importID
			Dim result As DataSession.tabExchangeImportSettingsRow = Nothing

			' Look up exchange import info in session
			Dim query As List(Of DataSession.tabExchangeImportSettingsRow) = (From c In Me._sessionDataSet.tabExchangeImportSettings
																			  Where c.IsValidRow AndAlso c.ImportID = id).ToList

			' The first valid row matching ImportID wins; with no match, a default row is built
			' below.
			If (query Is Nothing OrElse query.Count = 0) Then
				' ExchangeImportRow not in session, add a default one to the session
				Dim newRow As DataSession.tabExchangeImportSettingsRow = Me._sessionDataSet.tabExchangeImportSettings.NewtabExchangeImportSettingsRow
				newRow.ImportID = id
				newRow.Domain = ""
				newRow.EMailAdress = ""
				newRow.ExchangeServerURL = ""
				' The version is stored as the integer value of the enum member, which
				' GetExchangeImportInfo casts back for display.
				newRow.ExchangeServerVersion = CInt(Exchange.ExchangeVersion.Exchange2013)
				' The password column is filled only with the result of Universal.Encrypt, applied
				' here to a fixed placeholder text.
				newRow.Password = Universal.Encrypt("leer")
				newRow.UserName = ""

				Me._sessionDataSet.tabExchangeImportSettings.AddtabExchangeImportSettingsRow(newRow)
				' AcceptChanges leaves the inserted default Unchanged, so it is not reported as a
				' pending change.
				newRow.AcceptChanges()
				result = newRow
			Else
				result = query(0)
			End If

			Return result
		End Get
	End Property

	''' <summary>
	''' Eine DataView mit allen verfügbaren Exchange-Versionen (zur Anzeige im GUI)
	''' </summary>
	Friend ReadOnly Property ExchangeVersionView() As DataView
		Get
			Dim dt As New DataTable()
			dt.Columns.Add("ExchangeVersion", GetType(String))
			dt.Columns.Add("ExchangeVersionEnum", GetType(Ixnovia.Exchange.ExchangeVersion))

			' Adds one row per ExchangeVersion member in Enum.GetValues order, which follows the
			' underlying values; the name is the display text and the enum value the selectable
			' value.
			For Each tmpEnum As Ixnovia.Exchange.ExchangeVersion In [Enum].GetValues(GetType(Ixnovia.Exchange.ExchangeVersion))
				Dim dr As DataRow = dt.NewRow()
				dr("ExchangeVersion") = tmpEnum.ToString
				dr("ExchangeVersionEnum") = tmpEnum
				dt.Rows.Add(dr)
				' Each row is accepted at once, so the CurrentRows view below shows it as an
				' unchanged row.
				dr.AcceptChanges()
			Next

			' An empty filter and an empty sort keep all rows in insertion order.
			Dim result As New DataView(dt, "", "", System.Data.DataViewRowState.CurrentRows)

			Return result
		End Get
	End Property

#End Region

	' ============================================================================================================================
	'   Methoden
	' ============================================================================================================================
#Region "Methoden"
	Friend Function GetExchangeImportInfo(ByVal exchangeImportRow As DataSession.tabExchangeImportSettingsRow) As String
		' Produces five tab-aligned lines separated by blank lines. The stored version integer is
		' cast to ExchangeVersion so that its member name is shown, and the password is left out.
		Return vbTab & "Exchange Server Version:" & vbTab & vbTab & CType(exchangeImportRow.ExchangeServerVersion, Ixnovia.Exchange.ExchangeVersion).ToString & vbCrLf & vbCrLf _
			& vbTab & "Exchange Server (URL):" & vbTab & vbTab & exchangeImportRow.ExchangeServerURL & vbCrLf & vbCrLf _
			& vbTab & "E-Mail Adresse:" & vbTab & vbTab & vbTab & exchangeImportRow.EMailAdress & vbCrLf & vbCrLf _
			& vbTab & "Benutzername:" & vbTab & vbTab & vbTab & exchangeImportRow.UserName & vbCrLf & vbCrLf _
			& vbTab & "Domain:" & vbTab & vbTab & vbTab & vbTab & exchangeImportRow.Domain
	End Function

#End Region

	' ============================================================================================================================
	'   Methoden zur Datenvalidierung
	' ============================================================================================================================
#Region "Datenvalidierung"
	''' <summary>
	''' Löscht die Zeile aus der Ansicht und dem Dataset
	''' </summary>
	Friend Sub DeleteExchangeRow(ByVal exchangeRow As DataRow)
		Try
			' A row from another table makes the cast throw; that exception, and any failure of
			' Remove, is caught, so the method returns without removing anything.
			Dim row As DataSession.tabExchangeImportSettingsRow = CType(exchangeRow, DataSession.tabExchangeImportSettingsRow)
			If row IsNot Nothing Then
				Me._sessionDataSet.tabExchangeImportSettings.Rows.Remove(row)
				Me._sessionDataSet.tabExchangeImportSettings.AcceptChanges()
			End If
		Catch e As Exception

		End Try
	End Sub

	Friend Function ValidateRow(ByVal exchangeImportsRow As DataSession.tabExchangeImportSettingsRow) As List(Of ValidateResult)
		Dim resultList As New List(Of ValidateResult)
		Dim result As ValidateResult = Nothing
		' Clearing first means the row carries only the errors from this run.
		exchangeImportsRow.ClearErrors()

		' Alle Felder in der Zeile validieren
		For i As Integer = 0 To Me._sessionDataSet.tabExchangeImportSettings.Columns.Count - 1
			Dim column As DataColumn = Me._sessionDataSet.tabExchangeImportSettings.Columns(i)
			' Each column name must be one of those listed in ValidateValue, otherwise this loop
			' ends in an ApplicationException.
			result = ValidateValue(exchangeImportsRow(column).ToString, column.ColumnName)

			If result.IsValid = False Then
				' The failed result's MessageID is resolved to its text through
				' Converter.Messenger and set as that column's error.
				exchangeImportsRow.SetColumnError(column.ColumnName, Converter.Messenger.Message(result.MessageID).Text())
				resultList.Add(result)
			End If
		Next

		Return resultList
	End Function

	''' <summary>
	''' Controls an MandateExchangeImport-Logik übergeben und dort validieren.
	''' </summary>
	Friend Function ValidateControl(ByVal c As Control) As ValidateResult
		Dim result As New ValidateResult

		' Prüfen, ob das Control korrekt übergeben wurde
		result.LogicObject = Me
		If c Is Nothing Then
			Throw New ApplicationException("Leeres Control übergeben.")
		End If

		If TypeOf c IsNot TextBox Then
			Throw New ApplicationException("Nicht unterstütztes Control")
		End If

		' Zu validierenden Wert und zugehörige Datenspalte ermitteln
		Dim value As String = CType(c, TextBox).Text

		Dim dataColumn As String = ""
		' The column name is whatever Universal.GetControlDataProperty returns for the control;
		' the password box is then remapped below.
		dataColumn = Universal.GetControlDataProperty(c)
		' The password box is not bound; it stands for the Password column (as in MandateImapImport).
		If c.Name = "TextBoxPassword" Then dataColumn = "Password"

		Return ValidateValue(value, dataColumn)
	End Function


	''' <summary>
	''' Validiert die in value übergebenen Daten als Wert für das dataColumn entsprechende Datenfeld.
	''' </summary>
	Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional ByVal dummyId As Integer = -1) As ValidateResult
		Dim result As New ValidateResult
		result.LogicObject = Me

		Select Case dataColumnName
			' The outer case lists the known field names, including the empty name; any other name
			' throws.
			Case "ExchangeServerImportID", "ImportID",
				 "Description",
				 "ImportType", "Comment", "ExchangeServerVersion", "EMailAdress", "UserName", "Password", "", "Domain", "ExchangeServerURL"

				' The inner case applies the actual checks; listed fields without a case here are
				' always valid.
				Select Case dataColumnName
					Case "Description"
						' A whitespace-only description counts as empty and fails with message 34.
						If value.Trim.Length = 0 Then
							result.IsValid = False
							result.MessageID = 34
						End If

					Case "EMailAdress"
						' Accepts a local part that is either quoted, or made of letters, digits
						' and the listed symbols without two dots in a row and ending in a letter
						' or digit. The domain is either a bracketed dotted four-number literal,
						' or labels of at least two characters each, ending in a final part of 2
						' to 6 letters.
						Dim regularExpression As String = "^(?(" & Chr(34) & ")(" & Chr(34) & ".+?" & Chr(34) & "@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$"

						Dim checkEmailadress As New Regex(regularExpression)
						' The value is trimmed before matching, so surrounding spaces do not cause
						' a failure; a non-match sets message 35.
						Dim match As Match = checkEmailadress.Match(value.Trim)
						If match.Success = False Then
							result.IsValid = False
							result.MessageID = 35
						End If
				End Select

			Case Else
				Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung Posteingangsfächer.")
		End Select

		Return result
	End Function

#End Region

End Class
