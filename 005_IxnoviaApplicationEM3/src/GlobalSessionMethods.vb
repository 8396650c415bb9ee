''' <summary>
''' Enthält Funktionen für das globale Arbeiten mit ganzen Sessiondatensätzen
''' </summary>
Public Class GlobalSessionMethods

#Region "Creditors : SetCreditorAccounts"
	''' <summary>
	''' Vergibt Kreditorennummern für alle Kreditoren, denen noch keine Kreditoren zugeordnet sind
	''' </summary>
	''' <param name="creditorAccountFrom">Kreditorenkonten von</param>
	''' <param name="creditorAccountTo">Kreditorenkonten bis</param>
	''' <param name="sessionDataSet">Die Sessiondatensätze, deren Kreditoren bearbeitet werden sollen</param>
	''' <returns>Ergibt die höchste vergebene Kreditorennummer. '-1' gibt es bei einem Fehler zurück</returns>
	Public Shared Function SetCreditorAccounts(creditorAccountFrom As Integer,
											   creditorAccountTo As Integer,
											   sessionDataSet As DataSession) As Integer

		'-- Defaultwert --
		Dim result As Integer = -1

		'-- Kreditoren, denen noch keine Kreditorennummer zugeordnet worden ist, sortiert nach Kreditorennamen --
		Dim creditorRows As List(Of DataSession.tabCreditorsRow) = (From CurrentRow As DataSession.tabCreditorsRow In sessionDataSet.tabCreditors
																   Where CurrentRow.IsValidRow AndAlso Not CurrentRow.CreditorID = -1 AndAlso CurrentRow.CreditorNo = 0
																	  Order By CurrentRow.CreditorName).ToList

		'-- 1. sind Kreditoren ohne Kreditorennummer vorhanden?
		'-- 2. Freie Kreditorennnummern suchen --
		'-- 3. Den freien Kreditorennnummern zuordnen --

		'-- 1. sind Kreditoren ohne Kreditorennummer vorhanden?
		If Not creditorRows Is Nothing AndAlso creditorRows.Count > 0 Then

			'-- 2. Freie Kreditorennnummern suchen --
			Dim freeCreditorsNumbers As List(Of Integer) = GlobalSessionMethods.GetFreeCreditorNumbers(creditorAccountFrom,
																									   creditorAccountTo,
																									   creditorRows.Count,
																									   sessionDataSet)

			'-- 3. Den freien Kreditorennnummern zuordnen --
			Dim index As Integer = 0
			' Creditors are numbered in order of CreditorName. GetFreeCreditorNumbers returns
			' exactly creditorRows.Count ascending numbers or throws, so index stays in range.
			' Example: range 100 to 105 with 101 and 103 taken and three creditors gives 100,
			' 102 and 104.
			For Each creditorRow As DataSession.tabCreditorsRow In creditorRows
				creditorRow.CreditorNo = freeCreditorsNumbers(index)
				' Each row is accepted right away, so the new number is not a pending change.
				creditorRow.AcceptChanges()
				index += 1
			Next

			' Last is the highest number assigned, 104 in the example above. -1 remains only
			' when no creditor lacked a number, because shortages throw instead.
			result = freeCreditorsNumbers.Last
		End If

		Return result
	End Function

	''' <summary>
	''' Gibt die freien Kreditorennummern zurück
	''' </summary>
	''' <param name="min">unterer wert</param>
	''' <param name="max">oberer Wert</param>
	''' <param name="count">Anzahl freie Kreditorennummern / Kreditoren</param>
	''' <param name="sessionDataSet">Die Sessiondatensätze, deren Kreditoren auf freie Nummern überprüft werden sollen</param>
	''' <returns>Liste mit freien Kreditorennnummern</returns>
	Public Shared Function GetFreeCreditorNumbers(min As Integer,
												  max As Integer,
												  count As Integer,
												  sessionDataSet As DataSession) As List(Of Integer)

		'-- Liste mit freien Kreditorennnummern --
		Dim freeCreditorsNumbers As New List(Of Integer)

		'-- Alle vergebenen Kreditorennummern im Bereich --
		Dim orderedCretidorsList As List(Of Integer) = (From row As DataSession.tabCreditorsRow In sessionDataSet.tabCreditors
													   Where row.IsValidRow AndAlso row.CreditorID <> -1 AndAlso row.CreditorNo >= min AndAlso Not row.CreditorNo > max
														   Order By row.CreditorNo
															Select row.CreditorNo).ToList

		' Both ends of the range are inclusive, matching the query's CreditorNo <= max.
		For i As Integer = min To max

			'-- Nummer ist frei, wenn sie nicht in der Liste der vergebenen Kreditorennummern enthalten ist --
			If CBool(Not orderedCretidorsList.Contains(i)) Then
				freeCreditorsNumbers.Add(i)
			End If

			' The loop stops as soon as enough numbers are found, so higher free numbers are
			' not examined.
			If CBool(freeCreditorsNumbers.Count = count) Then
				Exit For
			End If
		Next

		' When called from SetCreditorAccounts, this is thrown before any creditor is changed.
		If CBool(freeCreditorsNumbers.Count < count) Then
			Throw New ApplicationException("Nicht genügend freie Kreditorennummern vorhanden")
		End If

		Return freeCreditorsNumbers

	End Function
#End Region


End Class
