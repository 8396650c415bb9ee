''' <summary>
''' Keeps one import helper per import kind, all built on the same DataSession, and routes work to
''' the right one by each row's ImportType. Lookups go to the settings table of that kind, matched
''' by ImportID, and only the first valid match is used. Validation runs in two stages: each valid,
''' non-placeholder mandate-import row is checked column by column, then the checks of its
''' kind-specific settings row are added, and failures are collected by Description. ValidateResult
''' carries one check's outcome through that path, and BookingResult groups the counts of a booking
''' run.
''' </summary>
Friend Class MandateImports
	''' <summary>
	''' Checks only the Description column in ValidateValue; its GeneralMessage, set to 139 in the
	''' constructor, becomes the MessageID of a failed Description check.
	''' </summary>
	Private _descriptionValidator As ixnoviaUniversal.Validators.StringValidator = Nothing
	Private _SessionDataSet As DataSession = Nothing
	Private _FtpImport As MandateFtpImport
	Private _PriretroCreditorImport As MandatePriretroCreditorImport
	Private _DirectoryImport As MandateDirectoryImport
	Private _ExchangeImport As MandateExchangeImport
	Private _ImapImport As MandateImapImport
	Private _ExchangeOnlineImport As MandateExchangeOnlineImport

	''' <summary>
	''' _SessionDataSet must be assigned before the helpers are built, because they receive the
	''' SessionDataSet property, which returns that field; done in the other order, every helper
	''' would get Nothing.
	''' </summary>
	Friend Sub New(ByVal sessionDataSet As DataSession)
		_SessionDataSet = sessionDataSet
		_FtpImport = New MandateFtpImport(SessionDataSet)
		_PriretroCreditorImport = New MandatePriretroCreditorImport(SessionDataSet)
		_DirectoryImport = New MandateDirectoryImport(SessionDataSet)
		_ExchangeImport = New MandateExchangeImport(SessionDataSet)
		_ImapImport = New MandateImapImport(SessionDataSet)
		_ExchangeOnlineImport = New MandateExchangeOnlineImport(SessionDataSet)
		_descriptionValidator = New ixnoviaUniversal.Validators.StringValidator("Bezeichnung") With {.GeneralMessage = 139}
	End Sub

	Friend ReadOnly Property SessionDataSet As DataSession
		Get
			Return _SessionDataSet
		End Get
	End Property

	Friend ReadOnly Property FtpImport As MandateFtpImport
		Get
			Return _FtpImport
		End Get
	End Property

	Friend ReadOnly Property PriretroCreditorImport As MandatePriretroCreditorImport
		Get
			Return _PriretroCreditorImport
		End Get
	End Property

	Friend ReadOnly Property DirectoryImport As MandateDirectoryImport
		Get
			Return _DirectoryImport
		End Get
	End Property

	Friend ReadOnly Property ExchangeImport As MandateExchangeImport
		Get
			Return _ExchangeImport
		End Get
	End Property

	Friend ReadOnly Property ImapImport As MandateImapImport
		Get
			Return _ImapImport
		End Get
	End Property

	Friend ReadOnly Property ExchangeOnlineImport As MandateExchangeOnlineImport
		Get
			Return _ExchangeOnlineImport
		End Get
	End Property

	''' <summary>
	''' Builds a new view on each call. The filter hides placeholder rows with ImportID -1, the rows
	''' are sorted by ImportID, and CurrentRows leaves deleted rows out.
	''' </summary>
	Friend ReadOnly Property MandateImportsView As DataView
		Get
			Return New DataView(SessionDataSet.tabMandateImports, "ImportID <> -1", "ImportID", DataViewRowState.CurrentRows)
		End Get
	End Property

	''' <summary>
	''' Builds a new six-row lookup table on each call that pairs a display text with its
	''' MandateImportTypes value. The empty filter and sort keep the rows in the order they are
	''' added here, so that order is the order shown.
	''' </summary>
	Friend ReadOnly Property ImportTypeView As DataView
		Get
			Dim [imports] As New DataTable
			[imports].Columns.Add("ImportType", GetType(String))
			[imports].Columns.Add("ImportTypeEnum", GetType(MandateImportTypes))
			Dim dataRow As DataRow
			dataRow = [imports].NewRow
			dataRow.Item("ImportType") = "Verzeichnis-Import"
			dataRow.Item("ImportTypeEnum") = MandateImportTypes.VouchersFromDirectory
			[imports].Rows.Add(dataRow)
			dataRow = [imports].NewRow
			dataRow.Item("ImportType") = "FTP-Import"
			dataRow.Item("ImportTypeEnum") = MandateImportTypes.VouchersFromFtp
			[imports].Rows.Add(dataRow)
			dataRow = [imports].NewRow
			dataRow.Item("ImportType") = "Exchange-Import"
			dataRow.Item("ImportTypeEnum") = MandateImportTypes.VouchersFromExchange
			[imports].Rows.Add(dataRow)
			dataRow = [imports].NewRow
			dataRow.Item("ImportType") = "Exchange-Online-Import"
			dataRow.Item("ImportTypeEnum") = MandateImportTypes.VouchersFromExchangeOnline
			[imports].Rows.Add(dataRow)
			dataRow = [imports].NewRow
			dataRow.Item("ImportType") = "IMAP-Import"
			dataRow.Item("ImportTypeEnum") = MandateImportTypes.VouchersFromImap
			[imports].Rows.Add(dataRow)
			dataRow = [imports].NewRow
			dataRow.Item("ImportType") = "Priretro-Lieferanten"
			dataRow.Item("ImportTypeEnum") = MandateImportTypes.CreditorsFromPriretro
			[imports].Rows.Add(dataRow)
			[imports].AcceptChanges()
			Return New DataView([imports], "", "", DataViewRowState.CurrentRows)
		End Get
	End Property

	''' <summary>
	''' For -1, adds a blank row to tabMandateImports on every call, with empty Description and
	''' Comment and ImportType 0. Any other ID is looked up by primary key, and an exception is
	''' thrown if it is absent.
	''' </summary>
	Friend ReadOnly Property ImportRow(ByVal importID As Int32) As DataSession.tabMandateImportsRow
		Get
			Dim foundDataRow As DataSession.tabMandateImportsRow = Nothing
			Select Case importID
				Case -1
					Dim newDataRow As DataSession.tabMandateImportsRow = SessionDataSet.tabMandateImports.NewtabMandateImportsRow
					newDataRow.Description = ""
					newDataRow.ImportType = 0
					newDataRow.Comment = ""
					SessionDataSet.tabMandateImports.AddtabMandateImportsRow(newDataRow)
					' AcceptChanges marks the new row as Unchanged, so until it is edited it does
					' not count as a pending insert; after an edit its state becomes Modified
					' rather than Added.
					newDataRow.AcceptChanges()
					foundDataRow = newDataRow
				Case Else
					foundDataRow = SessionDataSet.tabMandateImports.FindByImportID(importID)
					If foundDataRow Is Nothing Then
						Throw New ApplicationException("Die Zeile des Imports zur ID " & importID.ToString & " konnte nicht gefunden werden.")
					End If
			End Select
			Return foundDataRow
		End Get
	End Property

	''' <summary>
	''' Returns the info text of the helper that matches importType, built from the first valid
	''' settings row with the same ImportID, or an empty string if there is none. For example,
	''' VouchersFromImap with an ID that has no IMAP settings row returns "". The caller supplies
	''' the kind, and this method does not read it from the mandate-import row. A kind outside the
	''' six handled cases throws.
	''' </summary>
	Friend Function GetImportInfo(ByVal importID As Integer, ByVal importType As MandateImportTypes) As String
		Dim activeImportInfo As String = ""
		Select Case importType
			Case MandateImportTypes.VouchersFromFtp
				Dim ftpImportSettings As List(Of DataSession.tabFtpImportSettingsRow) = SessionDataSet.tabFtpImportSettings.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.ImportID = importID).ToList
				' Count > 0 is the guard that decides; any further valid settings rows for the
				' same ImportID are ignored.
				If ftpImportSettings IsNot Nothing AndAlso ftpImportSettings.Count > 0 Then
					activeImportInfo = FtpImport.GetFtpImportInfo(ftpImportSettings(0))
				End If
			Case MandateImportTypes.CreditorsFromPriretro
				Dim importSettings As List(Of DataSession.tabPriretroCreditorImportSettingsRow) = SessionDataSet.tabPriretroCreditorImportSettings.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.ImportID = importID).ToList
				If importSettings IsNot Nothing AndAlso importSettings.Count > 0 Then
					activeImportInfo = PriretroCreditorImport.GetPriretroCreditorImportInfo(importSettings(0))
				End If
			Case MandateImportTypes.VouchersFromDirectory
				Dim directoryImportSettings As List(Of DataSession.tabDirectoryImportSettingsRow) = SessionDataSet.tabDirectoryImportSettings.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.ImportID = importID).ToList
				If directoryImportSettings IsNot Nothing AndAlso directoryImportSettings.Count > 0 Then
					activeImportInfo = DirectoryImport.GetDirectoryImportInfo(directoryImportSettings(0))
				End If
			Case MandateImportTypes.VouchersFromExchange
				Dim importSettings As List(Of DataSession.tabExchangeImportSettingsRow) = SessionDataSet.tabExchangeImportSettings.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.ImportID = importID).ToList
				If importSettings IsNot Nothing AndAlso importSettings.Count > 0 Then
					activeImportInfo = ExchangeImport.GetExchangeImportInfo(importSettings(0))
				End If
			Case MandateImportTypes.VouchersFromImap
				Dim importSettings As List(Of DataSession.tabImapImportSettingsRow) = SessionDataSet.tabImapImportSettings.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.ImportID = importID).ToList
				If importSettings IsNot Nothing AndAlso importSettings.Count > 0 Then
					activeImportInfo = ImapImport.GetImapImportInfo(importSettings(0))
				End If
			Case MandateImportTypes.VouchersFromExchangeOnline
				Dim importSettings As List(Of DataSession.tabExchangeOnlineImportSettingsRow) = SessionDataSet.tabExchangeOnlineImportSettings.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.ImportID = importID).ToList
				If importSettings IsNot Nothing AndAlso importSettings.Count > 0 Then
					activeImportInfo = ExchangeOnlineImport.GetExchangeOnlineImportInfo(importSettings(0))
				End If
			Case Else
				Throw New ApplicationException("Unbekannte Import-Art: " & importType.ToString)
		End Select

		Return activeImportInfo
	End Function

	''' <summary>
	''' Only Basic and All do any work; any other level returns an empty dictionary. Rows that fail
	''' IsValidRow and placeholder rows with ImportID -1 are skipped.
	''' </summary>
	Friend Function Validate(ByVal validationLevel As ValidationLevel) As Dictionary(Of String, List(Of ValidateResult))
		Dim validateResult As New Dictionary(Of String, List(Of ValidateResult))
		Select Case validationLevel
			Case ValidationLevel.Basic, ValidationLevel.All
				For Each currentRow As DataSession.tabMandateImportsRow In SessionDataSet.tabMandateImports.Rows
					If currentRow.IsValidRow AndAlso currentRow.ImportID <> -1 Then
						' Column checks come first and also reset the row's errors; the
						' kind-specific results are then added to the same list.
						Dim resultList As List(Of ValidateResult) = ValidateRow(currentRow)
						Select Case currentRow.ImportType
							Case MandateImportTypes.VouchersFromFtp
								' The lambda parameter is named currentRow2 so it does not hide
								' the loop's currentRow, whose ImportID it is compared with.
								Dim ftpImportSettings As List(Of DataSession.tabFtpImportSettingsRow) = SessionDataSet.tabFtpImportSettings.Where(Function(currentRow2) currentRow2.IsValidRow AndAlso currentRow2.ImportID = currentRow.ImportID).ToList
								If ftpImportSettings IsNot Nothing AndAlso ftpImportSettings.Count > 0 Then
									Dim localResultList As List(Of ValidateResult) = FtpImport.ValidateRow(ftpImportSettings(0))
									If localResultList IsNot Nothing AndAlso localResultList.Count > 0 Then
										resultList.AddRange(localResultList)
									End If
								End If
							Case MandateImportTypes.CreditorsFromPriretro
								Dim importSettings As List(Of DataSession.tabPriretroCreditorImportSettingsRow) = SessionDataSet.tabPriretroCreditorImportSettings.Where(Function(currentRow2) currentRow2.IsValidRow AndAlso currentRow2.ImportID = currentRow.ImportID).ToList
								If importSettings IsNot Nothing AndAlso importSettings.Count > 0 Then
									' Priretro settings are checked through Validate, while the
									' other helpers use ValidateRow; their results are merged the
									' same way.
									Dim localResultList As List(Of ValidateResult) = PriretroCreditorImport.Validate(importSettings(0))
									If localResultList IsNot Nothing AndAlso localResultList.Count > 0 Then
										resultList.AddRange(localResultList)
									End If
								End If
							Case MandateImportTypes.VouchersFromDirectory
								Dim directoryImportSettings As List(Of DataSession.tabDirectoryImportSettingsRow) = SessionDataSet.tabDirectoryImportSettings.Where(Function(currentRow2) currentRow2.IsValidRow AndAlso currentRow2.ImportID = currentRow.ImportID).ToList
								If directoryImportSettings IsNot Nothing AndAlso directoryImportSettings.Count > 0 Then
									Dim localResultList As List(Of ValidateResult) = DirectoryImport.ValidateRow(directoryImportSettings(0))
									If localResultList IsNot Nothing AndAlso localResultList.Count > 0 Then
										resultList.AddRange(localResultList)
									End If
								End If
							Case MandateImportTypes.VouchersFromExchange
								Dim importSettings As List(Of DataSession.tabExchangeImportSettingsRow) = SessionDataSet.tabExchangeImportSettings.Where(Function(currentRow2) currentRow2.IsValidRow AndAlso currentRow2.ImportID = currentRow.ImportID).ToList
								If importSettings IsNot Nothing AndAlso importSettings.Count > 0 Then
									Dim localResultList As List(Of ValidateResult) = ExchangeImport.ValidateRow(importSettings(0))
									If localResultList IsNot Nothing AndAlso localResultList.Count > 0 Then
										resultList.AddRange(localResultList)
									End If
								End If
							Case MandateImportTypes.VouchersFromImap
								Dim importSettings As List(Of DataSession.tabImapImportSettingsRow) = SessionDataSet.tabImapImportSettings.Where(Function(currentRow2) currentRow2.IsValidRow AndAlso currentRow2.ImportID = currentRow.ImportID).ToList
								If importSettings IsNot Nothing AndAlso importSettings.Count > 0 Then
									Dim localResultList As List(Of ValidateResult) = ImapImport.ValidateRow(importSettings(0))
									If localResultList IsNot Nothing AndAlso localResultList.Count > 0 Then
										resultList.AddRange(localResultList)
									End If
								End If
							Case MandateImportTypes.VouchersFromExchangeOnline
								Dim importSettings As List(Of DataSession.tabExchangeOnlineImportSettingsRow) = SessionDataSet.tabExchangeOnlineImportSettings.Where(Function(currentRow2) currentRow2.IsValidRow AndAlso currentRow2.ImportID = currentRow.ImportID).ToList
								If importSettings IsNot Nothing AndAlso importSettings.Count > 0 Then
									Dim localResultList As List(Of ValidateResult) = ExchangeOnlineImport.ValidateRow(importSettings(0))
									If localResultList IsNot Nothing AndAlso localResultList.Count > 0 Then
										resultList.AddRange(localResultList)
									End If
								End If
							Case Else
								' Throwing here ends the whole run, so errors already set on
								' earlier rows stay in place and no dictionary is returned.
								Throw New ApplicationException("Unbekannte Import-Art: " & currentRow.ImportType.ToString)
						End Select
						If resultList IsNot Nothing AndAlso resultList.Count > 0 Then
							' The key is the Description. Failing entries with the same
							' Description share one list of results.
							validateResult.AddValidateResults(currentRow.Description, resultList)
							' The row keeps both this overall message and the column errors set in
							' ValidateRow. A row that passes is left with no errors, because
							' ValidateRow cleared them first.
							currentRow.RowError = "Der Import hat fehlerhafte Werte."
						End If
					End If
				Next
		End Select
		Return validateResult
	End Function

	''' <summary>
	''' Clears the row's old errors, then passes every column of tabMandateImports, in table order,
	''' to ValidateValue as text. A column added to the table must also get a case in ValidateValue,
	''' or this loop throws.
	''' </summary>
	Private Function ValidateRow(ByVal mandateImportsRow As DataSession.tabMandateImportsRow) As List(Of ValidateResult)
		Dim validateResult As New List(Of ValidateResult)
		mandateImportsRow.ClearErrors()
		For index As Integer = 0 To SessionDataSet.tabMandateImports.Columns.Count - 1
			Dim currentColumn As DataColumn = SessionDataSet.tabMandateImports.Columns(index)
			Dim columnResult As ValidateResult = ValidateValue(mandateImportsRow(currentColumn).ToString, currentColumn.ColumnName)
			If Not columnResult.IsValid Then
				' The column error text is looked up through Messenger by the failed result's
				' MessageID, so the grid shows the same message the result carries.
				mandateImportsRow.SetColumnError(currentColumn.ColumnName, Messenger.Message(columnResult.MessageID).Text)
				validateResult.Add(columnResult)
			End If
		Next
		Return validateResult
	End Function

	''' <summary>
	''' Starts from a valid result linked to this object. ImportID, Comment, ImportType and IsActive
	''' are accepted without checks, Description goes through the string validator, and any other
	''' column name throws.
	''' </summary>
	Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional ByVal dummyId As Int32 = -1) As ValidateResult
		Dim validateResult As New ValidateResult With {.LogicObject = Me}
		Select Case dataColumnName
			Case "ImportID", "Comment", "ImportType", "IsActive"
			Case "Description"
				If Not _descriptionValidator.Validate(value) Then
					validateResult.IsValid = False
					' The validator's GeneralMessage is copied as the MessageID, and ValidateRow
					' later uses it to look up the column error text.
					validateResult.MessageID = CInt(_descriptionValidator.GeneralMessage)
					validateResult.InvalidFieldName = "Description"
				End If
			Case Else
				Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateImports.")
		End Select
		Return validateResult
	End Function

End Class

''' <summary>
''' Holds one check's outcome. Its defaults mean valid, with MessageID -1, no parameters, no owner
''' and no field name, so a check only has to set fields when it fails.
''' </summary>
Public Class ValidateResult
	Public IsValid As Boolean = True
	Public MessageID As Integer = -1
	Public MsgParams As String() = Nothing
	Public LogicObject As Object = Nothing
	Public InvalidFieldName As String = ""
End Class

''' <summary>
''' Holds counts of booked, unbooked and error-booked invoices, plus the list of booked invoice IDs.
''' BookedInvoices has no initializer, so it is Nothing until a caller assigns a list.
''' </summary>
Public Class BookingResult
	Property Success As Boolean
	Property InvoicesBooked As Integer
	Property InvoicesNotBooked As Integer
	Property InvoicesBookedWithError As Integer
	Property BookedInvoices As List(Of Integer)
End Class
