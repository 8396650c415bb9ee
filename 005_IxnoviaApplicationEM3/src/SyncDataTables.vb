Imports System.Data

''' <summary>
''' Adds a shadow row for each key missing from the shadow table and removes shadow rows whose key
''' no longer occurs in the source. Rows failing IsValidRow are ignored on both sides.
''' </summary>
Public Class SyncDataTables

  ''' <summary>
  ''' Synchronisiert die beiden Datentabellen.
  ''' </summary>
  ''' <param name="sourceDataTable">Datentabelle, die das Synchronisationsfeld enthält.</param>
  ''' <param name="shadowsDataTable">Datentabelle, die angepasst werden soll.</param>
  ''' <param name="syncFieldName">Name des Synchronisationsfeldes.</param>
  Public Shared Sub Sync(ByVal sourceDataTable As DataTable, ByVal shadowsDataTable As DataTable, ByVal syncFieldName As String)
    AddMissingEntries(sourceDataTable, shadowsDataTable, syncFieldName)
    DeleteInexistentEntries(sourceDataTable, shadowsDataTable, syncFieldName)
  End Sub

  ''' <summary>
  ''' Fügt fehlende Einträge in die Datentabelle ein (Kopien).
  ''' </summary>
  ''' <param name="sourceDataTable">Datentabelle, die das Synchronisationsfeld enthält.</param>
  ''' <param name="shadowsDataTable">Datentabelle, die angepasst werden soll.</param>
  ''' <param name="syncFieldName">Name des Synchronisationsfeldes.</param>
  Private Shared Sub AddMissingEntries(ByVal sourceDataTable As DataTable, ByVal shadowsDataTable As DataTable, ByVal syncFieldName As String)
    ' The Select calls AddMissingEntry for its side effect, so ToList is what actually inserts the
    ' rows. Keys are compared with Equals on the boxed values, so both key columns must hold the
    ' same type or no rows will match.
    Dim missingEntries As List(Of String) = (From currentRow As DataRow In sourceDataTable Where currentRow.IsValidRow AndAlso (From currentShadowsRow As DataRow In shadowsDataTable Where currentRow(syncFieldName).Equals(currentShadowsRow(syncFieldName))).Count = 0 Select AddMissingEntry(shadowsDataTable, Convert.ToString(currentRow(syncFieldName)), syncFieldName)).ToList
  End Sub

  ''' <summary>
  ''' Fügt fehlende Einträge in die Datentabelle ein (Kopien).
  ''' </summary>
  ''' <param name="shadowsDataTable">Datentabelle, die angepasst werden soll.</param>
  ''' <param name="missingEntry">fehlender Eintrag (Synchronisationsfeldinhalt).</param>
  ''' <param name="syncFieldName">Name des Synchronisationsfeldes.</param>
  Private Shared Function AddMissingEntry(ByVal shadowsDataTable As DataTable, ByVal missingEntry As String, ByVal syncFieldName As String) As String
    ' Only the key is set; other columns get their defaults or DBNull, so shadow columns besides
    ' the key must accept that.
    Dim newShadowsRow As DataRow = shadowsDataTable.NewRow
    newShadowsRow(syncFieldName) = missingEntry
    shadowsDataTable.Rows.Add(newShadowsRow)
    ' Marks the row Unchanged so added shadow rows do not appear as pending changes.
    newShadowsRow.AcceptChanges()
    ' The returned key is what the query in AddMissingEntries collects.
    Return missingEntry
  End Function

  ''' <summary>
  ''' Löscht überflüssige Einträge in der Datentabelle.
  ''' </summary>
  ''' <param name="sourceDataTable">Datentabelle, die das Synchronisationsfeld enthält.</param>
  ''' <param name="shadowsDataTable">Datentabelle, die angepasst werden soll.</param>
  ''' <param name="syncFieldName">Name des Synchronisationsfeldes.</param>
  Private Shared Sub DeleteInexistentEntries(ByVal sourceDataTable As DataTable, ByVal shadowsDataTable As DataTable, ByVal syncFieldName As String)
    ' ToList materialises the stale rows first, since removing from Rows while this query
    ' enumerates them would fail.
    Dim inexistentEntries As List(Of DataRow) = (From currentRow As DataRow In shadowsDataTable Where currentRow.IsValidRow AndAlso (From currentSourceRow As DataRow In sourceDataTable Where currentRow(syncFieldName).Equals(currentSourceRow(syncFieldName))).Count = 0).ToList
    If (inexistentEntries Is Nothing = False AndAlso inexistentEntries.Count > 0) Then
      For Each currentRow As DataRow In inexistentEntries
        shadowsDataTable.Rows.Remove(currentRow)
      Next
      ' Commits every pending change of the shadow table, not only these removals.
      shadowsDataTable.AcceptChanges()
    End If
  End Sub

End Class
