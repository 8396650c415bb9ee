' Flags invoice rows in tabZUSA that share the same trimmed, lowercased invoice number, calendar
' date, creditor and total amount by adding a German duplicate notice to their row error and
' status text. Each run first strips the notice left by an earlier run, so repeated calls do not
' stack it, and then regroups the rows that are not deleted or detached. Groups with creditor -1
' are never flagged. Every row that is touched ends with AcceptChanges, which commits the edit so
' the row no longer counts as modified.
Imports EM3.V2.Base

Public Class CheckDuplicate

    ''' <summary>
    ''' marks all invoices which exist more than once (same invoice number, date, creditor and amount) as duplicates
    ''' </summary>
    Public Shared Sub CheckDuplicates(ByVal invoiceData As InvoiceDataSet)

        'remove previous duplicate information from all valid invoices
        Dim invoices As List(Of InvoiceDataSet.tabZUSARow) = invoiceData.tabZUSA.Where(Function(currentRow) currentRow.IsValidRow).Select(Function(currentRow) DeleteErrorAndStatusInfo(currentRow)).ToList

        If invoices IsNot Nothing AndAlso invoices.Count > 0 Then

            'group by the identifying values of an invoice
            Dim duplicates = invoices.GroupBy(Function(currentZusaRow) New With {Key currentZusaRow.InvoiceNo.ToLower.Trim,
                                                                                  Key currentZusaRow.InvoiceDate.Date,
                                                                                  Key currentZusaRow.CreditorID,
                                                                                  Key currentZusaRow.TotalInvoiceAmount}).Where(Function(currentGroup) currentGroup.Count > 1 AndAlso Not currentGroup.Key.CreditorID = -1).ToList

            If duplicates IsNot Nothing AndAlso duplicates.Count > 0 Then
                For Each duplicateGroup In duplicates
                    Dim duplicateRows As List(Of InvoiceDataSet.tabZUSARow) = duplicateGroup.ToList
                    For Each duplicateRow As InvoiceDataSet.tabZUSARow In duplicateRows
                        ' The old status is kept so the notice goes in front of the earlier text,
                        ' as the exact prefix plus vbCrLf that DeleteErrorAndStatusInfo later
                        ' removes.
                        Dim oldStatusInfo As String = duplicateRow.StatusInfo
                        duplicateRow.RowError = duplicateRow.RowError & "Der Beleg befindet sich mehrfach in der EM3." & vbCrLf & "Löschen Sie bitte die doppelten Belege."
                        duplicateRow.StatusInfo = "DUPLIKAT: Der Beleg befindet sich mehrfach in der EM3." & vbCrLf & oldStatusInfo
                        ' Committing here means the flag itself does not leave the row in a
                        ' modified state.
                        duplicateRow.AcceptChanges()
                    Next
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' this function will remove error and status informations for a invoiceDataRow (tabZUSARow)
    ''' </summary>
    Public Shared Function DeleteErrorAndStatusInfo(ByVal currentInvoice As InvoiceDataSet.tabZUSARow) As InvoiceDataSet.tabZUSARow
        ' Both texts must match what CheckDuplicates adds, character for character, or old notices
        ' stay behind and a second run appends another copy.
        currentInvoice.RowError = currentInvoice.RowError.Replace("Der Beleg befindet sich mehrfach in der EM3." & vbCrLf & "Löschen Sie bitte die doppelten Belege.", "")
        currentInvoice.StatusInfo = currentInvoice.StatusInfo.Replace("DUPLIKAT: Der Beleg befindet sich mehrfach in der EM3." & vbCrLf, "")
        currentInvoice.AcceptChanges()
        Return currentInvoice
    End Function

End Class
