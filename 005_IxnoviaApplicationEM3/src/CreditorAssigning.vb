' Assigns a creditor to one invoice by matching the invoice's sender address against the session's
' creditor table. AssignCreditor first resets the invoice header row to an unassigned warning
' state. It then tries the VAT ID, narrowed by store number when several creditors share it, then
' an exact name match, then a looser name match, and finally, if the mandate settings allow,
' creates a new creditor from the sender address. Only a unique hit reaches
' UpdateInvoiceFromCreditor, which copies the creditor into the header row, commits it and fills
' in an empty sender VAT ID. Ambiguous or missing matches write a warning to the session log
' instead.
Imports EM3.V2.Base

Public Class CreditorAssigning

    ''' <summary>
    ''' The method stops at the first decisive outcome: a unique match, an ambiguity or a missing
    ''' sender address each end it, so a later search stage runs only when every earlier stage found
    ''' no candidate. Results are written straight into the passed data sets, and nothing is
    ''' returned.
    ''' </summary>
    Public Shared Sub AssignCreditor(invoiceID As Integer, invoiceData As InvoiceDataSet, sessionData As DataSession, sessionLog As ILog, mandateSettings As DataSession.tabMandateSettingsRow)
        Dim creditorsRowList As Generic.List(Of DataSession.tabCreditorsRow) = Nothing

        Dim sourceZUSA As InvoiceDataSet.tabZUSARow = invoiceData.tabZUSA.FindByInvoiceID(invoiceID)
        If sourceZUSA Is Nothing Then
            ' A missing header row throws, while the search failures further down are reported
            ' through the log instead.
            Throw New ApplicationException(System.String.Format(My.Resources.CreditorNotFoundMessage, invoiceID.ToString()))
        End If

        ' When InvoiceTypeIxnoviaID is 0 the invoice is left completely untouched.
        If Not sourceZUSA.InvoiceTypeIxnoviaID = 0 Then

            ' The reset comes before the address check, so an invoice without a unique sender
            ' address still ends with CreditorID -1, an empty name and the "not yet assigned"
            ' status text. These changes are committed only when UpdateInvoiceFromCreditor runs.
            sourceZUSA.Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Warning
            MandateZusa.SetStatusInfo(sourceZUSA, "Die " & Universal.GetVoucherNameByID(sourceZUSA.VoucherTypeID) & " wurde noch keinem Kreditor zugeordnet." & vbNewLine & "Die " & Universal.GetVoucherNameByID(sourceZUSA.VoucherTypeID) & " wurde noch nicht verbucht.")
            sourceZUSA.CreditorID = -1
            sourceZUSA.CreditorName = ""
            Dim senderAddressRow As InvoiceDataSet.tabAddressesRow = Nothing
            Dim addressRows = (From addressRow In invoiceData.tabAddresses
                               Where addressRow.IsValidRow() AndAlso
                                addressRow.InvoiceID = invoiceID AndAlso
                                addressRow.AddressTypeID = AddressType.SenderAddress.ID
                               ).ToList

            ' Zero or several sender addresses end the method at once with a warning, which skips
            ' the name searches and the final "not found" message.
            If Not addressRows Is Nothing AndAlso addressRows.Count = 1 Then
                senderAddressRow = addressRows(0)
            Else
                sessionLog.WriteEntry(ILog.ErrorLogTypes.Warning, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Die Rechnung enthält keine, oder keine eindeutige Absenderadresse.")
                Exit Sub
            End If

            'at first: search by salesTaxID
            If Not String.IsNullOrWhiteSpace(senderAddressRow?.VATID) Then
                ' Spaces are removed from both VAT IDs, so "DE 12 34" on the invoice matches a
                ' stored "DE1234" or "DE 1234". Entries with CreditorID -1 are never candidates.
                creditorsRowList = (From creditorRow As DataSession.tabCreditorsRow In sessionData.tabCreditors
                                    Where creditorRow.IsValidRow() AndAlso
                                    creditorRow.CreditorID <> -1 AndAlso
                                    Not creditorRow.IsVatIDNull() AndAlso
                                   Not String.IsNullOrWhiteSpace(creditorRow.VatID) AndAlso
                                    creditorRow.VatID.Replace(" ", "") = senderAddressRow.VATID.Replace(" ", "")
                                    ).ToList

                If creditorsRowList IsNot Nothing Then
                    ' A count of 0 matches no case and falls through to the name search, so only
                    ' one or more VAT matches end the method here.
                    Select Case creditorsRowList.Count
                        Case 1
                            sessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Der Kreditor wurde anhand der USt-ID gefunden." & vbNewLine & "Gefundener Kreditor: " & creditorsRowList(0).CreditorName)
                            UpdateInvoiceFromCreditor(invoiceData, sourceZUSA, creditorsRowList(0))
                            Exit Sub
                        ' When several creditors share the VAT ID, the invoice's store number
                        ' picks one only if exactly one of them carries that exact number, with
                        ' case and spaces counting. Example: VAT matches A (StoreNo "12") and B
                        ' (StoreNo "7"), and invoice StoreNo "12" gives A. An invoice without a
                        ' store number, or two creditors with "12", leads to the warning below,
                        ' and no name search follows.
                        Case Is > 1
                            'check if the invoice contains a storeNo
                            If Not String.IsNullOrEmpty(sourceZUSA.StoreNo) Then
                                Dim storeNoCreditors = (From c In creditorsRowList
                                                        Where Not c.IsStoreNoNull() AndAlso
                                                        c.StoreNo = sourceZUSA.StoreNo
                                                        Select c
                                                        ).ToList()

                                If storeNoCreditors.Count = 1 Then
                                    UpdateInvoiceFromCreditor(invoiceData, sourceZUSA, storeNoCreditors(0))
                                    sessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Der Kreditor wurde anhand der USt-ID und Filialnummer gefunden." & vbNewLine & "Gefundener Kreditor: " & storeNoCreditors(0).CreditorName)
                                    Exit Sub
                                End If
                            End If
                            sessionLog.WriteEntry(ILog.ErrorLogTypes.Warning, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Es wurden mehrere Kreditoren zur Umsatzsteuer-ID " & senderAddressRow.VATID & " gefunden. Bitte bereinigen Sie Ihre Kreditoren.")
                            Exit Sub
                    End Select
                End If
            End If

            If senderAddressRow IsNot Nothing Then
                'if no SalesTaxID or no creditor with salesTaxID was found:
                'search creditor by name
                Dim senderAddressName As String = senderAddressRow.AddressName.ToLower().Replace(" ", "")
                Dim senderAdditionalAddressName As String = senderAddressRow.AdditionalAddressName.ToLower().Replace(" ", "")

                ' The extended forms also drop dots and hyphens, and only the second search uses
                ' them; for example, "Foo-Bar e.K." becomes "foobarek".
                Dim senderAddressNameExtended As String = senderAddressRow.AddressName.ToLower().Replace(" ", "").Replace(".", "").Replace("-", "")
                Dim senderAdditionalAddressNameExtended As String = senderAddressRow.AdditionalAddressName.ToLower().Replace(" ", "").Replace(".", "").Replace("-", "")

                creditorsRowList = (From creditorRow As DataSession.tabCreditorsRow In sessionData.tabCreditors
                                    Where creditorRow.IsValidRow() AndAlso
                                    creditorRow.CreditorID <> -1 AndAlso
                                    (senderAddressName = creditorRow.CreditorName.ToLower().Replace(" ", "") OrElse
                                    senderAdditionalAddressName = creditorRow.CreditorName.ToLower().Replace(" ", ""))
                                    ).ToList
                If Not creditorsRowList Is Nothing AndAlso creditorsRowList.Count > 0 Then
                    Select Case creditorsRowList.Count
                        Case 1
                            sessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Der Kreditor wurde anhand des Adressnamens gefunden." & vbNewLine & "Gefundener Kreditor: " & creditorsRowList(0).CreditorName)
                            UpdateInvoiceFromCreditor(invoiceData, sourceZUSA, creditorsRowList(0))
                            Exit Sub
                        ' A name shared by several creditors ends the method with a warning, and
                        ' the looser second search is not tried.
                        Case Is > 1
                            sessionLog.WriteEntry(ILog.ErrorLogTypes.Warning, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Es wurden mehrere Kreditoren zur Adresse " & senderAddressRow.AddressName & " gefunden. Bitte prüfen Sie Ihre Kreditoren oder ordnen Sie diese manuell zu. Oder ordnen Sie gegebenenfallsdie UmsatzsteuerId dem gewünschten Kreditor zu.")
                            Exit Sub
                    End Select
                Else
                    'second search
                    creditorsRowList = (From creditorRow As DataSession.tabCreditorsRow In sessionData.tabCreditors
                                        Where creditorRow.IsValidRow() AndAlso
                                        creditorRow.CreditorID <> -1 AndAlso
                                        (senderAddressNameExtended = creditorRow.CreditorName.ToLower().Replace(" ", "").Replace(".", "").Replace("-", "") OrElse
                                        senderAdditionalAddressNameExtended = creditorRow.CreditorName.ToLower().Replace(" ", "").Replace(".", "").Replace("-", ""))
                                        ).ToList
                    ' This runs only when the exact name search found nothing. Example: sender
                    ' "Foo-Bar GmbH" becomes "foo-bargmbh" in the first search and misses creditor
                    ' "FooBar GmbH" ("foobargmbh"), but here both become "foobargmbh" and match.
                    If Not creditorsRowList Is Nothing AndAlso creditorsRowList.Count > 0 Then
                        Select Case creditorsRowList.Count
                            Case 1
                                sessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Der Kreditor wurde anhand des Adressnamens gefunden." & vbNewLine & "Gefundener Kreditor: " & creditorsRowList(0).CreditorName)
                                UpdateInvoiceFromCreditor(invoiceData, sourceZUSA, creditorsRowList(0))
                                Exit Sub
                            Case Is > 1
                                sessionLog.WriteEntry(ILog.ErrorLogTypes.Warning, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Es wurden mehrere Kreditoren zur Adresse " & senderAddressRow.AddressName & " gefunden. Bitte prüfen Sie Ihre Kreditoren oder ordnen Sie diese manuell zu. Oder ordnen Sie gegebenenfallsdie UmsatzsteuerId dem gewünschten Kreditor zu.")
                                Exit Sub
                        End Select
                    Else
                        'add creditor
                        If Not senderAddressRow Is Nothing And mandateSettings.SetCreditorAccountAutomatically Then

                            ' Reached only when no stage found any candidate and
                            ' SetCreditorAccountAutomatically is on; when it is off, control falls
                            ' through to the final warning.
                            Dim creditorRowNew As DataSession.tabCreditorsRow = sessionData.tabCreditors.NewtabCreditorsRow()

                            ' Requests one free number between the configured From and To bounds;
                            ' if none is returned, First throws InvalidOperationException and no
                            ' creditor is created.
                            Dim creditorNo As Integer = (From c In GlobalSessionMethods.GetFreeCreditorNumbers(mandateSettings.CreditorAccountAutomaticallyFrom, mandateSettings.CreditorAccountAutomaticallyTo, 1, sessionData)
                                                         ).First

                            ' The new creditor takes the unnormalized address name and the
                            ' sender's VAT ID, so a later invoice carrying the same VAT ID can
                            ' match it in the VAT stage. Its store number is empty and its
                            ' DebitorNo is 0.
                            creditorRowNew.CreditorName = senderAddressRow.AddressName
                            creditorRowNew.CreditorNo = creditorNo
                            creditorRowNew.VatID = senderAddressRow.VATID
                            creditorRowNew.DebitorNo = 0
                            creditorRowNew.StoreNo = ""
                            sessionData.tabCreditors.AddtabCreditorsRow(creditorRowNew)
                            ' AcceptChanges moves the added row to the Unchanged state, so the
                            ' table's change tracking no longer counts it as a pending insert.
                            creditorRowNew.AcceptChanges()
                            sessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Der Kreditor wurde automatisch erstellt." & vbNewLine & "Gefundener Kreditor: " & creditorRowNew.CreditorName)
                            UpdateInvoiceFromCreditor(invoiceData, sourceZUSA, creditorRowNew)
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Reached when no stage reached a decision and no creditor was created; the invoice
            ' keeps the unassigned values set at the start.
            sessionLog.WriteEntry(ILog.ErrorLogTypes.Warning, "Re-Nr.: " & sourceZUSA.InvoiceNo & vbNewLine & "Der Kreditor konnte nicht automatisch gefunden werden." & vbNewLine & If(senderAddressRow Is Nothing, "", "Adressname: " & senderAddressRow.AddressName))
        End If
    End Sub

    ''' <summary>
    ''' Copies the creditor's ID and name into the header row and keeps the Warning status, changing
    ''' its text to "assigned but not yet booked". AcceptChanges commits every pending change on the
    ''' row, including the reset made in AssignCreditor.
    ''' </summary>
    Private Shared Sub UpdateInvoiceFromCreditor(invoiceData As InvoiceDataSet, zusaRow As InvoiceDataSet.tabZUSARow, creditorsRow As DataSession.tabCreditorsRow)
        zusaRow.CreditorID = creditorsRow.CreditorID
        zusaRow.CreditorName = creditorsRow.CreditorName
        zusaRow.Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Warning
        MandateZusa.SetStatusInfo(zusaRow, "Die " & Universal.GetVoucherNameByID(zusaRow.VoucherTypeID) & " wurde einem Kreditor zugeordnet." & vbNewLine & "Die " & Universal.GetVoucherNameByID(zusaRow.VoucherTypeID) & " wurde noch nicht verbucht.")
        zusaRow.AcceptChanges()

        ' When the creditor has a VAT ID, it is written to the invoice's first address row of type
        ' 0, but only if that row's VAT ID is empty; an existing value is never overwritten.
        If Not String.IsNullOrEmpty(creditorsRow.VatID) Then
            'Add the sales-tax-ID to the senderAddresse
            Dim senderAddressRowList = (From row As InvoiceDataSet.tabAddressesRow In invoiceData.tabAddresses
                                        Where row.IsValidRow() AndAlso
                                        row.InvoiceID = zusaRow.InvoiceID AndAlso
                                        row.AddressTypeID = 0
                                        Select row).FirstOrDefault()

            ' FirstOrDefault yields Nothing when no such address row exists, and then nothing is
            ' changed.
            If Not senderAddressRowList Is Nothing Then
                If String.IsNullOrEmpty(senderAddressRowList.VATID) Then
                    senderAddressRowList.VATID = creditorsRow.VatID
                    senderAddressRowList.AcceptChanges()
                End If
            End If
        End If
    End Sub
End Class
