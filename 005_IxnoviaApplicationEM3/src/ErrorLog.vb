Imports Ixnovia.Strings
Imports EM3.V2

''' <remarks>
''' Verwaltet die ErrorLogs pro Sichten
''' </remarks>
Friend Class ErrorLog

#Region "Declaration"
	''' <summary>
	''' Session Objekt einer Sichtbarmachung eines Mandanten
	''' </summary>
	Private _session As Session = Nothing
#End Region

#Region "Constructors"
	''' <summary>
	''' Konstrukor der Klasse ErrorLog.
	''' </summary>
	''' <param name="parent">Session: Übergabe der Session einer Sichtbarmachung eines Mandanten</param>
	''' <remarks>
	''' Muss als erstes aufgerufen werden, um eine ErrorLogsession zurück zu bekommen.
	''' </remarks>
	Friend Sub New(parent As Session)
		'-- Pfad fuer die Session-ErrorLog uebergeben --
		Me._session = parent
	End Sub 'New
#End Region


	''' <summary>
	''' Gibt die logischen ZUSA-Fehler für eine Rechnung zurück
	''' </summary>
	''' <param name="invoiceID">Identifikator für den Rechnungsaktenvorgang</param>
	''' <returns>Liste der Fehlerrows</returns>
	Friend Function GetZUSALogicalErrors(invoiceID As Integer) As List(Of Global.EM3.V2.Base.InvoiceDataSet.tabLogicalZUSAErrorsRow)
		' Only valid rows are returned. The result is an empty list, never Nothing, when the
		' invoice has no errors.
		Return _session.InvoiceDataSet.tabLogicalZUSAErrors.Where(Function(currentRow As Global.EM3.V2.Base.InvoiceDataSet.tabLogicalZUSAErrorsRow) currentRow.IsValidRow AndAlso currentRow.InvoiceID = invoiceID).ToList
	End Function

	''' <summary>
	''' Bereinigung der logischen ZUSA-Fehler
	''' </summary>
	Friend Sub ClearZUSAErrors()
		' Clear followed by AcceptChanges leaves the table empty with no pending changes.
		With _session.InvoiceDataSet.tabLogicalZUSAErrors
			.Clear()
			.AcceptChanges()
		End With
	End Sub

	''' <summary>
	''' Bereinigt die logischen ZUSAFehler der Rechnung
	''' </summary>
	''' <param name="invoiceID">Identifikator für den Rechnungsaktenvorgang</param>
	Friend Sub ClearZUSAErrors(invoiceID As Integer)
		' The rows are collected into a list before removal, because removing rows while
		' enumerating the table itself would break the enumeration.
		Dim invoiceRows As List(Of Global.EM3.V2.Base.InvoiceDataSet.tabLogicalZUSAErrorsRow) = _session.InvoiceDataSet.tabLogicalZUSAErrors.Where(Function(currentRow As Global.EM3.V2.Base.InvoiceDataSet.tabLogicalZUSAErrorsRow) currentRow.IsValidRow AndAlso currentRow.InvoiceID = invoiceID).ToList

		If Not invoiceRows Is Nothing AndAlso invoiceRows.Count > 0 Then
			Dim row As Global.EM3.V2.Base.InvoiceDataSet.tabLogicalZUSAErrorsRow
			For Each row In invoiceRows
				' Rows.Remove drops the row outright instead of marking it deleted, so
				' AcceptChanges leaves nothing pending.
				_session.InvoiceDataSet.tabLogicalZUSAErrors.Rows.Remove(row)
			Next
			_session.InvoiceDataSet.tabLogicalZUSAErrors.AcceptChanges()
		End If
	End Sub

	''' <summary>
	''' Schreibt eine ErrorLog-Meldung für die logischen Überprüfungen (ZUSA) weg, die intern als ErrorLogtabelle abgelegt wird
	''' </summary>
	''' <param name="invoiceID">Identifikator des Rechnungsaktenvorgangs</param>
	''' <param name="zusaColumnName">Datenbank-Spaltenname der fehlerhaften Spalte</param>
	''' <param name="errorMessage">Fehlermeldung, die im ErrorLog vermerkt wird</param>
	Friend Sub AddLogEntryZUSAErrors(invoiceID As Integer, zusaColumnName As String, errorMessage As String)
		' zusa is Nothing when the data set has no ZUSA row for the invoice. The new error row
		' takes its invoice reference from this parent row, so without one no row is written
		' (the foreign key to tabZUSA allows no other invoice reference).
		Dim zusa As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow = _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)
		If zusa Is Nothing Then Exit Sub

		'-- Alle Fehler einer Zeile sammeln --
		Dim logicalErrorsRows As List(Of Global.EM3.V2.Base.InvoiceDataSet.tabLogicalZUSAErrorsRow) = _session.InvoiceDataSet.tabLogicalZUSAErrors.Where(Function(currentRow As Global.EM3.V2.Base.InvoiceDataSet.tabLogicalZUSAErrorsRow) currentRow.IsValidRow AndAlso currentRow.InvoiceID = invoiceID AndAlso
																																											 currentRow.ZusaColumnName = zusaColumnName AndAlso
																																											 currentRow.ErrorMessage = errorMessage).ToList

		If logicalErrorsRows Is Nothing OrElse logicalErrorsRows.Count = 0 Then
			' Entries are always written with level Information.
			Dim logicalErrorsRow As Global.EM3.V2.Base.InvoiceDataSet.tabLogicalZUSAErrorsRow = _session.InvoiceDataSet.tabLogicalZUSAErrors.AddtabLogicalZUSAErrorsRow(zusa, zusaColumnName, errorMessage, Enums.ErrorLogMsgLevel.Information)
			' The row is accepted right away, so it never shows as a pending insert.
			logicalErrorsRow.AcceptChanges()
		End If
	End Sub

	''' <summary>
	''' Gibt die logischen Fehler der Buchungssatzes zurück
	''' </summary>
	''' <param name="bookingID">Identifikator des Buchungssatzes</param>
	''' <returns>Liste der Fehlerrows</returns>
	Friend Function GetBookingSetLogicalErrors(bookingID As Integer) As List(Of DataSession.tabLogicalBookingSetErrorsRow)
		Return _session.DataSet.tabLogicalBookingSetErrors.Where(Function(currentRow As DataSession.tabLogicalBookingSetErrorsRow) currentRow.IsValidRow AndAlso currentRow.BookingSetID = bookingID).ToList
	End Function

	''' <summary>
	''' Bereinigung der logischen BookingSet-Fehler
	''' </summary>
	Friend Sub ClearBookingSetsErrors()
		With _session.DataSet.tabLogicalBookingSetErrors
			.Clear()
			.AcceptChanges()
		End With
	End Sub

	''' <summary>
	''' Bereinigt die logischen BookingSet-Fehler der Rechnung
	''' </summary>
	''' <param name="invoiceID">Identifikator für den Rechnungsaktenvorgang</param>
	Friend Sub ClearBookingSetsErrorsForInvoice(invoiceID As Integer)
		' This matches on InvoiceID, so the errors of all booking sets of the invoice are
		' removed.
		Dim invoiceRows As List(Of DataSession.tabLogicalBookingSetErrorsRow) = _session.DataSet.tabLogicalBookingSetErrors.Where(Function(currentRow As DataSession.tabLogicalBookingSetErrorsRow) currentRow.IsValidRow AndAlso
																																											  currentRow.InvoiceID = invoiceID).ToList

		If Not invoiceRows Is Nothing AndAlso invoiceRows.Any Then
			For Each row In invoiceRows
				_session.DataSet.tabLogicalBookingSetErrors.Rows.Remove(row)
			Next
			_session.DataSet.tabLogicalBookingSetErrors.AcceptChanges()
		End If
	End Sub


	''' <summary>
	''' Bereinigt die logischen BookingSet-Fehler des Buchungssatzes
	''' </summary>
	''' <param name="bookingID">Identifikator des Buchungssatzes</param>
	Friend Sub ClearBookingSetsErrors(bookingID As Integer)
		' This matches on BookingSetID only, regardless of invoice.
		Dim invoiceRows As List(Of DataSession.tabLogicalBookingSetErrorsRow) = _session.DataSet.tabLogicalBookingSetErrors.Where(Function(currentRow As DataSession.tabLogicalBookingSetErrorsRow) currentRow.IsValidRow AndAlso
																																											  currentRow.BookingSetID = bookingID).ToList

		If Not invoiceRows Is Nothing AndAlso invoiceRows.Any Then
			For Each row In invoiceRows
				_session.DataSet.tabLogicalBookingSetErrors.Rows.Remove(row)
			Next
			_session.DataSet.tabLogicalBookingSetErrors.AcceptChanges()
		End If
	End Sub

	''' <summary>
	''' Schreibt eine ErrorLog-Meldung für die logischen Überprüfungen der Buchungssätze weg, die intern als ErrorLogtabelle abgelegt wird
	''' </summary>
	''' <param name="invoiceID">Identifikator des Rechnungsaktenvorgang</param>
	''' <param name="bookingSetID">Identifikator des Buchungssatzes</param>
	''' <param name="bookingSetsColumnName">Datenbank-Spaltenname der fehlerhaften Spalte</param>
	''' <param name="errorMessage">Fehlermeldung, die im ErrorLog vermerkt wird</param>
	Friend Sub AddLogEntryBookingSetsErrors(invoiceID As Integer, bookingSetID As Integer, bookingSetsColumnName As String, errorMessage As String)
		' bookingSet is Nothing when no booking set has this ID. invoiceID is stored as given
		' and is not checked against the booking set.
		Dim bookingSet As DataSession.tabDatevBookingSetsRow = _session.DataSet.tabDatevBookingSets.FindByBookingSetID(bookingSetID)

		'-- Alle Fehler einer Zeile sammeln --
		Dim logicalErrorsRows As List(Of DataSession.tabLogicalBookingSetErrorsRow) = _session.DataSet.tabLogicalBookingSetErrors.Where(Function(currentRow As DataSession.tabLogicalBookingSetErrorsRow) currentRow.IsValidRow AndAlso
																																											 currentRow.InvoiceID = invoiceID AndAlso
																																											 currentRow.BookingSetID = bookingSetID AndAlso
																																											 currentRow.BookingSetColumnName = bookingSetsColumnName AndAlso
																																											 currentRow.ErrorMessage = errorMessage).ToList

		If logicalErrorsRows Is Nothing OrElse logicalErrorsRows.Count = 0 Then
			' Level is always Information, and the row is accepted at once like the ZUSA
			' entries.
			Dim logicalErrorsRow As DataSession.tabLogicalBookingSetErrorsRow = _session.DataSet.tabLogicalBookingSetErrors.AddtabLogicalBookingSetErrorsRow(invoiceID, bookingSet, bookingSetsColumnName, errorMessage, Enums.ErrorLogMsgLevel.Information)
			logicalErrorsRow.AcceptChanges()
		End If
	End Sub
End Class
