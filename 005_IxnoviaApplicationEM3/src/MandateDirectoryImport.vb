' Holds a mandate's directory-import settings in the session DataSet's tabDirectoryImportSettings
' table and validates them. The default property returns the row for an import ID and first
' creates an empty one if none exists, so callers always get a row to bind to. Validation runs per
' field through ValidateValue. It is reached from a bound TextBox via ValidateControl, or for
' every column of a row via ValidateRow, which also records the errors on the row.
Imports System.IO
Imports ixnoviaUniversal

Friend Class MandateDirectoryImport
	' ============================================================================================================================
	'   Felder und Properties
	' ============================================================================================================================
#Region "Private Member"
	''' <summary>
	''' Shared session DataSet; this class looks up, adds and removes rows in its
	''' tabDirectoryImportSettings table.
	''' </summary>
	Private _sessionDataSet As DataSession = Nothing
	Private _pathValidator As Validators.PathValidator = Nothing
#End Region

	' ============================================================================================================================
	'   Konstruktoren
	' ============================================================================================================================
#Region "Konstruktoren"
	Friend Sub New(ByVal sessionDataSet As DataSession)
		Me._sessionDataSet = sessionDataSet
		' Empty paths are rejected; GeneralMessage is the message ID reported whenever the path
		' check fails.
		_pathValidator = New Validators.PathValidator("Pfad") With {.GeneralMessage = 286, .EmptyAllowed = False}

	End Sub
#End Region

	' ============================================================================================================================
	'   Properties
	' ============================================================================================================================
#Region "Properties"
	''' <summary>
	''' Eine tabDirectoryImportSettingsRow aufgrund DirectoryImportID
	''' </summary>
	Default Friend ReadOnly Property DirectoryImportRow(ByVal importID As Integer) As DataSession.tabDirectoryImportSettingsRow
		Get
			Dim id As Integer = importID
			Dim result As DataSession.tabDirectoryImportSettingsRow = Nothing

			' Look up directory import info in session
			Dim query As List(Of DataSession.tabDirectoryImportSettingsRow) = (From c In Me._sessionDataSet.tabDirectoryImportSettings
																			   Where c.IsValidRow AndAlso c.ImportID = id).ToList

			' Only rows passing IsValidRow count; if several match ImportID, the first one is
			' returned.
			If (query Is Nothing OrElse query.Count = 0) Then
				' DirectoryImportRow not in session, add a default one to the session
				Dim newRow As DataSession.tabDirectoryImportSettingsRow = Me._sessionDataSet.tabDirectoryImportSettings.NewtabDirectoryImportSettingsRow
				newRow.ImportID = id
				newRow.ImportDirectory = ""

				Me._sessionDataSet.tabDirectoryImportSettings.AddtabDirectoryImportSettingsRow(newRow)
				' Accepting the new row leaves it Unchanged, so creating the default does not by
				' itself count as an edit of the DataSet.
				newRow.AcceptChanges()
				result = newRow
			Else
				result = query(0)
			End If

			Return result
		End Get

	End Property

#End Region

	' ============================================================================================================================
	'   Methoden
	' ============================================================================================================================

#Region "Methoden"
	Friend Function GetDirectoryImportInfo(ByVal directoryImportRow As DataSession.tabDirectoryImportSettingsRow) As String
		' Builds one tab-indented summary line with the configured directory.
		Return vbTab & "Import-Verzeichnis:" & vbTab & vbTab & vbTab & directoryImportRow.ImportDirectory
	End Function

#End Region

	' ============================================================================================================================
	'   Methoden zur Datenvalidierung
	' ============================================================================================================================
#Region "Datenvalidierung"
	''' <summary>
	''' Löscht die Zeile aus der Ansicht und dem Dataset
	''' </summary>
	Friend Sub DeleteDirectoryRow(ByVal directoryRow As DataRow)
		Try
			' A row from another table makes the cast throw; that exception, like one from Remove,
			' is caught and the method returns without removing anything.
			Dim row As DataSession.tabDirectoryImportSettingsRow = CType(directoryRow, DataSession.tabDirectoryImportSettingsRow)
			If row IsNot Nothing Then
				Me._sessionDataSet.tabDirectoryImportSettings.Rows.Remove(row)
				Me._sessionDataSet.tabDirectoryImportSettings.AcceptChanges()
			End If
		Catch e As Exception

		End Try
	End Sub

	Friend Function ValidateRow(ByVal directoryImportsRow As DataSession.tabDirectoryImportSettingsRow) As List(Of ValidateResult)
		Dim resultList As New List(Of ValidateResult)
		Dim result As ValidateResult = Nothing
		' Errors from a previous run are cleared first, so only the current failures remain on the
		' row.
		directoryImportsRow.ClearErrors()

		' Alle Felder in der Zeile validieren
		For i As Integer = 0 To Me._sessionDataSet.tabDirectoryImportSettings.Columns.Count - 1
			Dim column As DataColumn = Me._sessionDataSet.tabDirectoryImportSettings.Columns(i)
			' Every column of the table is validated, so each column name needs a case in
			' ValidateValue, otherwise ValidateValue throws ApplicationException.
			result = ValidateValue(directoryImportsRow(column).ToString, column.ColumnName)

			If result.IsValid = False Then
				' The failed field's message text is stored as the column error on the row.
				directoryImportsRow.SetColumnError(column.ColumnName, result.MessageID.Message.Text())
				resultList.Add(result)
			End If
		Next

		Return resultList
	End Function

	''' <summary>
	''' Controls an MandateDirectoryImport-Logik übergeben und dort validieren.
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
		' The column name is whatever Universal.GetControlDataProperty returns for the control; it
		' must be one of the names ValidateValue handles.
		dataColumn = Universal.GetControlDataProperty(c)

		Return ValidateValue(value, dataColumn)
	End Function


	''' <summary>
	''' Validiert die in value übergebenen Daten als Wert für das dataColumn entsprechende Datenfeld.
	''' </summary>
	Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional ByVal dummyId As Integer = -1) As ValidateResult
		Dim result As New ValidateResult
		result.LogicObject = Me

		Select Case dataColumnName
			' ID fields are accepted without any check, so the result keeps its default state.
			Case "DirectoryImportID", "ImportID"

			Case "ImportDirectory"
				' A path the validator rejects, including an empty one, fails; the result names
				' ImportDirectory as the invalid field.
				If Not _pathValidator.Validate(value) Then
					result.IsValid = False
					result.MessageID = CInt(_pathValidator.GeneralMessage)
					result.InvalidFieldName = "ImportDirectory"
				End If

			Case Else
				Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateDirectoryImport.")
		End Select

		Return result
	End Function

#End Region

End Class
