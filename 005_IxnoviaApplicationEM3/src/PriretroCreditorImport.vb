' Downloads the supplier list with the given credentials and adds a creditor row to the session
' data set for each supplier name not already present. Names are compared ignoring case and
' spaces, suppliers marked as not for use are skipped, and each added creditor is logged. The
' function returns the number of rows added, which is 0 when the download yields nothing.
Imports Ixnovia.Company.Priretro.PortalClient.PriretroClient
Imports Ixnovia.Company.Priretro.PortalClient

Public Class PriretroCreditorImport

    ''' <summary>
    ''' imports creditors from priretro-portal client into the given data set
    ''' </summary>
    ''' <param name="username">username to priretro portal</param>
    ''' <param name="password">password to priretro portal</param>
    ''' <param name="sessionDataSet">current session data whith creditor table</param>
    ''' <param name="log">current session log</param>
    ''' <returns>count of imported creditors</returns>
    ''' <remarks>
    ''' not transaction save, needs to be called in other method with transaction include save the data set 
    ''' </remarks>
    Public Shared Function ImportCreditors(ByVal username As String, ByVal password As String, ByVal sessionDataSet As DataSession,
                                           ByVal log As ILog) As Integer

        Dim validInput As Boolean = True
        Dim counterImportedCreditors As Integer = 0

        Dim SupplierList As List(Of Supplier) = New PriretroClient(username, password).DownloadSuppliers()

        ' A null or empty download is logged as a failure, and the import is skipped, so the
        ' function returns 0.
        If SupplierList Is Nothing OrElse SupplierList.Count = 0 Then
            validInput = False
            log.WriteEntry(ILog.ErrorLogTypes.Failure, "Es konnten keine Lieferanten-Stammdaten aus dem Priretro-Portal abgerufen werden." & vbNewLine &
                           "Wenn der Abruf bisher immer geklappt hat, prüfen Sie bitte Ihre Zugangsdaten." & vbNewLine &
                           "Melden Sie sich testweise bei https://portal.priretro.de an.")
        End If

        If validInput Then
            For Each currentSupplier In SupplierList
                ' Read Creditor name
                Dim strCreditorName As String = currentSupplier.Name1
                ' The name falls back from Name1 to Name2 to Name3. Each field is tried only if
                ' the previous one is blank after trimming.
                If strCreditorName.Trim() = "" Then
                    strCreditorName = currentSupplier.Name2
                End If
                If strCreditorName.Trim() = "" Then
                    strCreditorName = currentSupplier.Name3
                End If
                ' The check ignores case and spaces, so "Nicht Verwenden" or "NICHTVERWENDEN"
                ' anywhere in the name excludes the supplier.
                If strCreditorName.ToLower().Replace(" ", "").Contains("nichtverwenden") Then
                    Continue For
                End If

                ' Only rows passing IsValidRow count as existing. For example, "Alpha Bau" matches
                ' an existing "alpha bau" or "AlphaBau" and is not added again.
                Dim existingCreditors As List(Of DataSession.tabCreditorsRow) = sessionDataSet.tabCreditors.Where(Function(CurrentRow As DataSession.tabCreditorsRow) CurrentRow.IsValidRow() AndAlso CurrentRow.CreditorName.ToLower().Replace(" ", "") = strCreditorName.ToLower().Replace(" ", "")).ToList()
                If existingCreditors Is Nothing OrElse existingCreditors.Count = 0 Then
                    ' New creditors get zero for both numbers and an empty VAT ID and store
                    ' number. AcceptChanges marks the row Unchanged right after it is added.
                    Dim NewCreditor As DataSession.tabCreditorsRow = sessionDataSet.tabCreditors.NewtabCreditorsRow
                    NewCreditor.CreditorName = strCreditorName
                    NewCreditor.CreditorNo = 0
                    NewCreditor.VatID = ""
                    NewCreditor.DebitorNo = 0
                    NewCreditor.StoreNo = ""
                    sessionDataSet.tabCreditors.Rows.Add(NewCreditor)
                    NewCreditor.AcceptChanges()
                    counterImportedCreditors += 1
                    log.WriteEntry(ILog.ErrorLogTypes.Information, String.Concat("Eingelesener Kreditor: ", strCreditorName))

                End If
            Next
        End If
        Return counterImportedCreditors
    End Function

End Class
