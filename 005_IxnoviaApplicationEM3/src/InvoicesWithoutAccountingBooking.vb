Imports System.ComponentModel
Imports EM3.V2.Base
Imports EM3.V2.DataBase

''' <summary>
''' Books one invoice per BookInvoice call. At each level every element found gets a booking set,
''' even when no single rule matches. Such failures are stored as RowError and written to the
''' session log and the error log. A missing creditor, invoice format, document total or default
''' rule throws instead.
''' </summary>
Friend Class InvoicesWithoutAccountingBooking
  Private ReadOnly _session As Session

  Friend Sub New(ByVal parent As Session)
    _session = parent
  End Sub

  'Ablauf: BookInvoice() -> BookVoucher* () -> BookSumAmount() -> BookItem/BookAccountAssingment()

  Public Function BookInvoice(ByVal zusaRow As InvoiceDataSet.tabZUSARow, ByVal availableBookingRules As Generic.List(Of RuleBase)) As Boolean
    ' Returns False when no rule level is found, when any element gets a booking error, or when
    ' the final logical validation fails.
    Dim bookCorrect As Boolean = True
    'Any existing creditor row will have been added if the MandateFirstPageTabControlForm Control was loaded correctly
    'If there is no creditor, column accountPayable will be empty, so no need to check for this
    Dim creditorRow As DataSession.tabCreditorsRow = _session.DataSet.tabCreditors.FindByCreditorID(zusaRow.CreditorID)
    ' The throw happens before any booking set, invoice mark or log entry is written for this
    ' invoice.
    If creditorRow Is Nothing Then
      'No creditor for this invoice
      Throw New ApplicationException("Die Zeile zum Kreditor mit der ID '" + zusaRow.CreditorID.ToString + "' konnte nicht gefunden werden.")
    End If

    ' Read once per invoice and passed unchanged to every booking set.
    Dim deliveryDateResult = _session.MandateExports.GetUseAndAdjustDeliveryDate()

    'Read invoice from invoice file
    Dim invoice As Invoice = InvoiceDatasetConverter.ReadInvoice(_session.InvoiceDataSet, zusaRow.InvoiceID)

    'get all rules for which the invoice type is valid
    Dim rules As List(Of RuleBase) = availableBookingRules.Where(Function(e) e.InvoiceTypeId = zusaRow.InvoiceTypeIxnoviaID).ToList

    'nested bookvoucher calls
    '1. sort the list by priority (the priority decides the order of the booking rules - first one is processed first) descending
    Dim priorities = rules.Select(Function(r) r.Priority).Distinct().ToList
    ' Sort then Reverse gives descending priorities. Example: rule priorities {2, 5, 2, 1}
    ' become the distinct list {2, 5, 1} and then {5, 2, 1}.
    priorities.Sort()
    priorities.Reverse()
    'If no rule matched, status = error
    Dim highestLevel As BookingLevels = BookingLevels.None
    Dim maxPriority As Integer = -1

    '2. loop list to get valid booking rules
    For Each p As Integer In priorities
      Dim currentRules As List(Of RuleBase) = rules.Where(Function(r) r.Priority = p).ToList

      ' Tests every rule type through RuleEngine against the whole invoice. The per-element
      ' searches later use the type-specific Test methods.
      Dim validRules = TestAllRules(currentRules, invoice)

      If validRules.Count <> 0 Then
        'valid rule found
        'highest level determine the level on which the rule is to be applied
        If highestLevel = BookingLevels.None Then
          ' Max compares the values of the BookingLevels enum, so the valid rule with the
          ' largest level value decides how the whole invoice is booked. The other rules are not
          ' discarded; they take part again in the per-element searches.
          highestLevel = validRules.Select(Function(e) e.BookingLevel).Max
        End If
        ' maxPriority is set by the first priority with any valid rule, even when its level
        ' stays None. A level found later at a lower priority does not lower it, so the filter
        ' below keeps every rule from this priority downwards.
        If maxPriority = -1 Then maxPriority = p
        ' Only reached when every valid rule at this priority has level None, which is the level
        ' GetValidAmountChangingItemsBookingRules searches. Such rules alone lead to voucher-sum
        ' booking only when the invoice has no items and at least one amount changing item.
        ' Otherwise the loop goes on to lower priorities, and maxPriority stays at this
        ' priority.
        If highestLevel = BookingLevels.None Then
          If validRules.All(Function(e) e.GetType = GetType(AmountChangingItemRule)) Then
            If Not (invoice.Items IsNot Nothing AndAlso invoice.Items.Any) Then
              If invoice.AmountChangingItems IsNot Nothing AndAlso invoice.AmountChangingItems.Any Then
                highestLevel = BookingLevels.Belegebene
                maxPriority = p
              End If
            End If
          End If
        End If
        ' Once both are set, lower priorities are not tested. If no priority yields a level,
        ' highestLevel stays None and the error case below is taken.
        If highestLevel <> BookingLevels.None And maxPriority <> -1 Then
          Exit For
        End If
      End If
    Next

    'bring rules to proper order for the following functions, so that the most specific rule comes last
    rules = rules.Where(Function(r) r.Priority <= maxPriority).OrderByDescending(Function(r) r.Priority).ToList

    '3. bind the most valid amount group, vat rate, total or item with any booking rule and test it with lower priority booking rules
    Select Case highestLevel
      ' This path throws nothing and writes no booking set. It returns False, so
      ' ValidateInvoiceBookingsLogical is not run for the invoice.
      Case BookingLevels.None
        'No bookingrule could be applied to this document
        'Mark as failure and skip rest of document, but still try to bring the document into he bookings session
        zusaRow.IsPayable = False
        zusaRow.Status = 3
        MandateZusa.SetStatusInfo(zusaRow, "Die " & Universal.GetVoucherNameByID(zusaRow.VoucherTypeID) & " wurde verbucht, ist aber fehlerhaft.")
        Dim errorDescription As String = "Buchungsfehler: Es wurden keine Regeln zur Verbuchung gefunden, die Rechnung kann daher nicht verbucht werden."
        zusaRow.RowError = errorDescription
        _session.SessionLog.WriteEntry(ILog.ErrorLogTypes.Warning, "Re-Nr.: " & zusaRow.InvoiceNo & vbNewLine & errorDescription)
        _session.ErrorLog.AddLogEntryZUSAErrors(zusaRow.InvoiceID, "", errorDescription)

        bookCorrect = False

      Case BookingLevels.All
        'Global level: whole document will be booked on one account
        bookCorrect = BookVoucherWithDefaultRule(rules, invoice, creditorRow.CreditorNo, creditorRow.DebitorNo, deliveryDateResult.UseDeliveryDate,
                                            deliveryDateResult.AdjustDeliveryDate, _session.SessionLog)
      Case BookingLevels.Belegebene
        'voucher sums level: every voucher sum will be booked on one account
        bookCorrect = BookVoucherSums(rules, invoice, creditorRow.CreditorNo, creditorRow.DebitorNo, deliveryDateResult.UseDeliveryDate,
                                            deliveryDateResult.AdjustDeliveryDate, _session.SessionLog)
      Case BookingLevels.Gruppenebene
        'group level: If sum tags are used, every group on the invoice will be booked on one account
        bookCorrect = BookGroupSums(rules, invoice, creditorRow.CreditorNo, creditorRow.DebitorNo, deliveryDateResult.UseDeliveryDate,
                                            deliveryDateResult.AdjustDeliveryDate, _session.SessionLog)
      Case BookingLevels.Positionsebene
        'item level: every item will be booked on one account
        bookCorrect = BookInvoiceItems(rules, invoice, creditorRow.CreditorNo, creditorRow.DebitorNo, deliveryDateResult.UseDeliveryDate,
                                            deliveryDateResult.AdjustDeliveryDate, _session.SessionLog)

      Case BookingLevels.Kontierposten
        'accountassignment level: every accountassignment will be booked on one account
        bookCorrect = BookAccountAssignments(rules, invoice, creditorRow.CreditorNo, creditorRow.DebitorNo, deliveryDateResult.UseDeliveryDate,
                                            deliveryDateResult.AdjustDeliveryDate, _session.SessionLog)
      Case Else
    End Select

    'final validations
    If bookCorrect Then
      bookCorrect = _session.MandateBookings.ValidateInvoiceBookingsLogical(zusaRow, False)
    End If
    Return bookCorrect
  End Function

  ''' <summary>
  ''' Keeps the input order; an empty input gives an empty list.
  ''' </summary>
  Private Function TestAllRules(ByVal currentRules As Generic.List(Of RuleBase), ByVal invoice As Invoice) As Generic.List(Of RuleBase)
    Dim validRules As New Generic.List(Of RuleBase)
    For Each rule As RuleBase In currentRules
      If RuleEngine.TestRule(rule, invoice) Then
        validRules.Add(rule)
      End If
    Next rule
    Return validRules
  End Function

  'Gets valid booking rules for invoice items
  Private Function GetValidItemBookingRules(ByVal bookingRules As Generic.List(Of RuleBase), ByVal item As InvoiceItem, ByVal invoice As Invoice) As Generic.List(Of RuleBase)
    Dim result As New Generic.List(Of RuleBase)

    ' First throws InvalidOperationException on an empty list. BookInvoice only calls down here
    ' with a non-empty list sorted by descending priority, so this is the highest priority
    ' present.
    Dim highestPriority As Integer = bookingRules.First.Priority 'Highest priority for the first rules that appliy to this item

    Do
      Dim possibleRules = bookingRules.Where(Function(r) r.Priority = highestPriority And (r.BookingLevel = BookingLevels.Positionsebene _
            Or r.BookingLevel = BookingLevels.All)).Select(Function(r) r)

      ' Only rules of level Positionsebene or All are considered in this pass. The search works
      ' down one priority at a time and stops at the first priority that yields any rule.
      For Each rule As RuleBase In possibleRules
        'check rule for item
        If TypeOf rule Is PositionRule AndAlso DirectCast(rule, PositionRule).Test(invoice, item) Then result.Add(rule)
        ' A DefaultRule is added without any test. If a PositionRule also matches at the same
        ' priority, the result holds two rules, and the caller books the item as a multiple-rule
        ' error.
        If TypeOf rule Is DefaultRule Then result.Add(rule)
      Next rule

      If result.Any Then Return result

      'If no rule matches any item, the same rules need to be checked for the whole invoice
      possibleRules = bookingRules.Where(Function(r) r.Priority = highestPriority And r.BookingLevel = BookingLevels.Belegebene _
                                                    ).Select(Function(r) r)

      ' DirectCast requires every rule of level Belegebene to be a VoucherRule; any other type
      ' throws InvalidCastException here. This fallback is tried only at the same priority,
      ' after the item pass found nothing.
      For Each rule As RuleBase In possibleRules
        'check rule for whole invoice, because no rule was found for the item
        If DirectCast(rule, VoucherRule).Test(invoice) Then result.Add(rule)
      Next rule

      If result.Any Then Return result

      'If no rule match the whole invoice, we go down the the lower priorities rules and check all rules until the highest priority is reached and
      'no rule matches the item or the invoice
      Dim newcheckedPrioritye = bookingRules.Where(Function(r) r.Priority < highestPriority).Select(Function(r) r.Priority).ToList()
      ' The next priority is strictly lower than the current one, so the loop ends. An empty
      ' result means no rule at any remaining priority matched, and the caller books that
      ' element as an error.
      If Not newcheckedPrioritye.Any Then Exit Do
      highestPriority = newcheckedPrioritye.Max
    Loop
    Return result
  End Function

  'Gets valid booking rules for invoice account assignments
  Private Function GetValidAccountAssignmentBookingRules(ByVal bookingRules As Generic.List(Of RuleBase), ByVal accountAssignment As AccountAssignment, ByVal invoice As Invoice) As Generic.List(Of RuleBase)
    Dim result As New Generic.List(Of RuleBase)

    Dim highestPriority As Integer = bookingRules.First.Priority 'Highest priority for the first rules that apply to this account assignment
    'Note: the call must ensure that there are booking rules to test. GetValidVoucherBookingRules calls GetValidSumGroupTagBookingRules wich calls GetValidSumBookingRules
    'wich calls GetValidItemBookingRules wich will handle the case if there are no items on the invoice (by calling GetValidItemBookingRules with an empty list or by not
    'calling  GetValidItemBookingRules if there are no items). This logic handles default rules, pre-empting the case that there are no booking rules to test

    Do
      'First search for a item specific or a default rule
      Dim possibleRules = bookingRules.Where(Function(r) r.Priority = highestPriority And
                                                       (r.BookingLevel = BookingLevels.Kontierposten Or r.BookingLevel = BookingLevels.All)).Select(Function(r) r)
      ' Same search as for items, with AccountAssignmentRule and level Kontierposten.
      ' DefaultRule entries are again added untested and count towards a multiple-rule error.
      For Each rule In possibleRules
        'check rule for item
        If TypeOf rule Is AccountAssignmentRule AndAlso DirectCast(rule, AccountAssignmentRule).Test(invoice, accountAssignment) Then result.Add(rule)
        If TypeOf rule Is DefaultRule Then result.Add(rule)
      Next

      If result.Any Then Return result

      'If not, do we have any position spanning rules with the same priority
      possibleRules = bookingRules.Where(Function(r) r.Priority = highestPriority And r.BookingLevel = BookingLevels.Belegebene).Select(Function(r) r)
      ' DirectCast requires every rule of level Belegebene to be a VoucherRule; any other type
      ' throws InvalidCastException.
      For Each rule As RuleBase In possibleRules
        'check rule for whole invoice, because no rule was found for the item
        If DirectCast(rule, VoucherRule).Test(invoice) Then result.Add(rule)
      Next

      If result.Any Then Return result

      'if we get this far, we need to get some smaller priority item/invoice rules (ignore tax group rules)
      Dim newcheckedPrioritye = bookingRules.Where(Function(r) r.Priority < highestPriority).Select(Function(r) r.Priority).ToList()
      If Not newcheckedPrioritye.Any Then Exit Do
      highestPriority = newcheckedPrioritye.Max
    Loop
    Return result
  End Function

  'Gets valid booking rules for sum groups
  Private Function GetValidGroupSumBookingRules(ByVal bookingRules As Generic.List(Of RuleBase), ByVal item As SumAmount, ByVal invoice As Invoice) As Generic.List(Of RuleBase)
    Dim result As New Generic.List(Of RuleBase)

    Dim highestPriority As Integer = bookingRules.First.Priority 'Highest priority for the first rules that apply to this item
    'Note: the call must ensure that there are booking rules to test. GetValidVoucherBookingRules calls GetValidSumGroupTagBookingRules wich calls GetValidSumBookingRules
    'wich calls GetValidItemBookingRules wich will handle the case if there are no items on the invoice (by calling GetValidItemBookingRules with an empty list or by not
    'calling  GetValidItemBookingRules if there are no items). This logic handles default rules, pre-empting the case that there are no booking rules to test

    Do
      'First search for a item specific or a default rule
      Dim possibleRules = bookingRules.Where(Function(r) r.Priority = highestPriority And
                                                       (r.BookingLevel = BookingLevels.Gruppenebene Or r.BookingLevel = BookingLevels.All)).Select(Function(r) r)
      ' Same search pattern as for items, at level Gruppenebene with GroupSumRule.
      For Each rule In possibleRules
        'check rule for item
        If TypeOf rule Is GroupSumRule AndAlso DirectCast(rule, GroupSumRule).Test(invoice, item) Then result.Add(rule)
        If TypeOf rule Is DefaultRule Then result.Add(rule)
      Next

      If result.Any Then Return result

      'If not, do we have any position spanning rules with the same priority
      possibleRules = bookingRules.Where(Function(r) r.Priority = highestPriority And r.BookingLevel = BookingLevels.Belegebene).Select(Function(r) r)
      For Each rule As RuleBase In possibleRules
        'check rule for whole invoice, because no rule was found for the item
        If DirectCast(rule, VoucherRule).Test(invoice) Then result.Add(rule)
      Next

      If result.Any Then Return result

      'if we get this far, we need to get some smaller priority item/invoice rules (ignore tax group rules)
      Dim newcheckedPrioritye = bookingRules.Where(Function(r) r.Priority < highestPriority).Select(Function(r) r.Priority).ToList()
      If Not newcheckedPrioritye.Any Then Exit Do
      highestPriority = newcheckedPrioritye.Max
    Loop
    Return result
  End Function

  'Gets valid booking rules for vowcher sums
  Private Function GetValidVoucherSumBookingRules(ByVal bookingRules As Generic.List(Of RuleBase), ByVal item As SumAmount, ByVal invoice As Invoice) As Generic.List(Of RuleBase)
    Dim result As New Generic.List(Of RuleBase)

    Dim highestPriority As Integer = bookingRules.First.Priority 'Highest priority for the first rules that apply to this item
    'Note: the call must ensure that there are booking rules to test. GetValidVoucherBookingRules calls GetValidSumGroupTagBookingRules wich calls GetValidSumBookingRules
    'wich calls GetValidItemBookingRules wich will handle the case if there are no items on the invoice (by calling GetValidItemBookingRules with an empty list or by not
    'calling  GetValidItemBookingRules if there are no items). This logic handles default rules, pre-empting the case that there are no booking rules to test

    Do
      'First search for a item specific or a default rule
      Dim possibleRules = bookingRules.Where(Function(r) r.Priority = highestPriority And
                                                       (r.BookingLevel = BookingLevels.Belegebene Or r.BookingLevel = BookingLevels.All)).Select(Function(r) r)
      ' There is no separate voucher fallback pass, because level Belegebene is already part of
      ' this first pass. VoucherRule.Test sees only the invoice, so every sum row of one invoice
      ' gets the same rule set.
      For Each rule In possibleRules
        'check rule for item
        If TypeOf rule Is VoucherRule AndAlso DirectCast(rule, VoucherRule).Test(invoice) Then result.Add(rule)
        If TypeOf rule Is DefaultRule Then result.Add(rule)
      Next

      If result.Any Then Return result

      'if we get this far, we need to get some smaller priority item/invoice rules (ignore tax group rules)
      Dim newcheckedPrioritye = bookingRules.Where(Function(r) r.Priority < highestPriority).Select(Function(r) r.Priority).ToList()
      If Not newcheckedPrioritye.Any Then Exit Do
      highestPriority = newcheckedPrioritye.Max
    Loop
    Return result
  End Function

  'Gets valid booking rules for amount changing items
  Private Function GetValidAmountChangingItemsBookingRules(ByVal bookingRules As Generic.List(Of RuleBase), ByVal item As AmountChangingItem, ByVal invoice As Invoice) As Generic.List(Of RuleBase)
    Dim result As New Generic.List(Of RuleBase)

    Dim highestPriority As Integer = bookingRules.First.Priority 'Highest priority for the first rules that apply to this item
    'Note: the call must ensure that there are booking rules to test. GetValidVoucherBookingRules calls GetValidSumGroupTagBookingRules wich calls GetValidSumBookingRules
    'wich calls GetValidItemBookingRules wich will handle the case if there are no items on the invoice (by calling GetValidItemBookingRules with an empty list or by not
    'calling  GetValidItemBookingRules if there are no items). This logic handles default rules, pre-empting the case that there are no booking rules to test

    Do
      'First search for a item specific or a default rule
      Dim possibleRules = bookingRules.Where(Function(r) r.Priority = highestPriority And
                                                       (r.BookingLevel = BookingLevels.None Or r.BookingLevel = BookingLevels.All)).Select(Function(r) r)
      ' Searches levels None and All only, and has no fallback to voucher rules. A DefaultRule
      ' at the current priority is added untested, so it matches every amount changing item.
      For Each rule In possibleRules
        'check rule for item
        If TypeOf rule Is AmountChangingItemRule AndAlso DirectCast(rule, AmountChangingItemRule).Test(invoice, item) Then result.Add(rule)
        If TypeOf rule Is DefaultRule Then result.Add(rule)
      Next

      If result.Any Then Return result

      'If not, do we have any smaller priority rules
      Dim newcheckedPrioritye = bookingRules.Where(Function(r) r.Priority < highestPriority).Select(Function(r) r.Priority).ToList()
      If Not newcheckedPrioritye.Any Then Exit Do
      highestPriority = newcheckedPrioritye.Max
    Loop
    Return result
  End Function

#Region "Shared start point method"

  'Books a voucher on a single account
  Private Function BookVoucherWithDefaultRule(ByVal bookingRules As Generic.List(Of RuleBase),
                                          ByVal invoice As Invoice,
                                          ByVal creditorAccount As Integer,
                                          ByVal debitorAccount As Integer,
                                          ByVal useDeliveryDate As Boolean,
                                          ByVal adjustDeliveryDate As Boolean,
                                          ByVal sessionLog As ILog) As Boolean
    Dim bookCorrect As Boolean = True

    'Hat immer nur einen Eintrag da die Summe immer nur einmal mit demselben Steuersatz vorkommt
    Dim sumAmountForDefaultRule As List(Of SumAmount) = invoice.SumAmounts() _
         .Where(Function(sa) sa.Level = EM3Invoice.SumAmountLevels.Document AndAlso
          sa.ItemType = EM3Invoice.SumAmountChangingItemTypes.DocumentAmountChangingItems AndAlso
          sa.VatType = EM3Invoice.SumAmountVATTypes.AmountInternal).ToList
    ' Exactly one document-level total that includes amount changing items must exist. None or
    ' several throws before anything is booked.
    If sumAmountForDefaultRule Is Nothing OrElse sumAmountForDefaultRule.Count <> 1 Then Throw New ApplicationException(
      "Für die Rechnung mit der ID " & invoice.Id.ToString & " wurde keine Gesamtsumme mit Rg-ändernden Posten gefunden.")
    'Kann mehrere Steuersätze geben. Deshalb Raffer weiter unten.
    'Deshalb in GetEmptyResult() den klassischen Steuersatz setzen, dass er auch bei kein Eintrag hier durchkommt.
    Dim taxRates As List(Of Decimal) = invoice.SumAmounts() _
         .Where(Function(sa) sa.Gross <> 0 AndAlso
          sa.Level = EM3Invoice.SumAmountLevels.Document AndAlso
          sa.VatType <> EM3Invoice.SumAmountVATTypes.AmountInternal) _
         .Select(Function(sa) sa.TaxRate).Distinct.ToList

    ' taxRates is never empty after this block. With items or account assignments present it
    ' throws. Otherwise it takes the rates of the amount changing items, and finally falls back
    ' to a single -1. Example: no taxed document sums, no items, and amount changing items with
    ' rates 7 and 19 give {7, 19}, which leads to the multiple-rate branch below.
    If taxRates Is Nothing OrElse taxRates.Count = 0 Then
      If (invoice.AccountAssignments IsNot Nothing AndAlso invoice.AccountAssignments.Count > 0) _
          OrElse (invoice.Items IsNot Nothing AndAlso invoice.Items.Count > 0) Then
        Throw New ApplicationException("Für die Rechnung mit der ID " & invoice.Id.ToString & " wurde kein Steuersatz gefunden.")
      Else
        'Posten die Rg-ändernd vor der Summe kommen werden gar nicht aufgeführt.
        'Das erste Summe ist jedoch keine Gesamtsumme, sondern eine Vorsumme. Also fehlt die MWSt der Vorsumme.
        'Es gibt nur die Gesamt-MwSt zuunterst. In 0 Prozent verponen.
        taxRates = invoice.AmountChangingItems() _
          .Where(Function(item) item.TaxRate <> -1) _
          .Select(Function(item) item.TaxRate).Distinct.ToList
        If taxRates Is Nothing OrElse taxRates.Count = 0 Then
          ' This -1 is the same value excluded from the amount changing items just above. It
          ' leads to the single-rate branch.
          taxRates = New List(Of Decimal) From {-1}
        End If
      End If
    End If

    Dim bookingResult As BookGlobalResult = GetEmptyResult()
    ' Takes the first rule of level All in priority order and does not test it again here.
    ' Without any such rule the invoice throws instead of being booked as an error.
    Dim checkRules As List(Of RuleBase) = bookingRules.Where(Function(r) r.BookingLevel = BookingLevels.All).ToList
    If checkRules Is Nothing OrElse checkRules.Count = 0 Then Throw New ApplicationException("Es wurde keine Standardregel gefunden.")
    bookingResult = GetResultFromRule(checkRules(0))
    If bookingResult.BookingText.Trim = "" Then bookingResult.BookingText = "Gesamtsumme"
    UpdateLastUsedDate(checkRules(0))

    ' Case 0 cannot occur, because taxRates holds at least one entry at this point.
    Select Case taxRates.Count
      Case 1
        Dim createParam As New CreateBookingSetParameter(bookingResult)
        With createParam
          .CreditorAccount = creditorAccount
          .DebitorAccount = debitorAccount
          .Amount = sumAmountForDefaultRule(0).Gross
          .TaxRate = taxRates(0)
          .InvoiceTableName = "tabSumAmounts"
          .InvoiceTablePrimaryKeyID = sumAmountForDefaultRule(0).Id
          .ZusaRow = invoice
          .UseDeliveryDate = useDeliveryDate
          .AdjustDeliveryDate = adjustDeliveryDate
          .ArticleDescription = {"Gesamtsumme"}
          .BookingRuleName = checkRules(0).Name
          .TrimMode = GetVoucherNoTrimMode(invoice.InvoiceTypeId)
        End With
        Dim bookingSetRow As DataSession.tabDatevBookingSetsRow = _session.BookingSetWriter.CreateBookingSet(createParam)
        UpdateInvoice(invoice.Id, bookingResult.MarkInvoice, bookingResult.Comment, bookingSetRow.BookingPeriod)

        If bookingResult.ErrorMessage.Trim <> "" Then
          bookingSetRow.RowError = bookingResult.ErrorMessage
          sessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Re-Nr.: " & invoice.No & vbNewLine &
                                     bookingResult.ErrorMessage)
          _session.ErrorLog.AddLogEntryBookingSetsErrors(invoice.Id, bookingSetRow.BookingSetID, "", bookingResult.ErrorMessage)
          bookCorrect = False
        Else
          bookCorrect = True
        End If

      ' A booking set is still written for the whole total, with empty expense accounts, no
      ' booking key and TaxRate left unset. The invoice therefore appears in the bookings and
      ' carries the error.
      Case Is > 1
        'there are two or more different tax rates in current voucher element -> message and no document booking
        Dim createParam As New CreateBookingSetParameter(bookingResult)
        With createParam
          .ExpenseAccountA = ""
          .ExpenseAccount2 = ""
          .BookingKey = Nothing
          .CreditorAccount = creditorAccount
          .DebitorAccount = debitorAccount
          .Amount = sumAmountForDefaultRule(0).Gross
          .InvoiceTableName = "tabSumAmounts"
          .InvoiceTablePrimaryKeyID = sumAmountForDefaultRule(0).Id
          .ZusaRow = invoice
          .UseDeliveryDate = useDeliveryDate
          .AdjustDeliveryDate = adjustDeliveryDate
          .ArticleDescription = {"Gesamtsumme"}
          .BookingRuleName = checkRules(0).Name
          .TrimMode = GetVoucherNoTrimMode(invoice.InvoiceTypeId)
        End With
        Dim bookingSetRow As DataSession.tabDatevBookingSetsRow = _session.BookingSetWriter.CreateBookingSet(createParam)
        UpdateInvoice(invoice.Id, bookingResult.MarkInvoice, bookingResult.Comment, bookingSetRow.BookingPeriod)

        bookCorrect = False
        ' The message is appended only after CreateBookingSet ran. It reaches the booking set
        ' row only through RowError and the two log entries below. bookingResult came from
        ' GetResultFromRule with an empty message.
        bookingResult.ErrorMessage &=
          "Buchungsfehler: Der Gesamtbetrag kann nicht auf ein Konto gebucht werden, da die Rechnung" & vbCrLf &
                                          "                                            unterschiedliche Steuersätze ausweist."
        bookingSetRow.RowError = bookingResult.ErrorMessage
        sessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Re-Nr.: " & invoice.No & vbNewLine &
                                   bookingResult.ErrorMessage)
        _session.ErrorLog.AddLogEntryBookingSetsErrors(invoice.Id, bookingSetRow.BookingSetID, "", bookingResult.ErrorMessage)
    End Select

    Return bookCorrect
  End Function


#End Region

#Region "Invoice changing items"

  'Books a voucher on a two or three accounts
  'Im Allgemeinen nur ein Rg-ändernder Posten. Der Fall mehrerer Rg-ändernden Posten in einer Rg ist eher selten und
  'kann nicht sinnvoll verbucht werden.
  Private Function BookInvoiceChangingItems(ByVal bookingRules As Generic.List(Of RuleBase),
                                          ByVal invoice As Invoice,
                                          ByVal creditorAccount As Integer,
                                          ByVal debitorAccount As Integer,
                                          ByVal useDeliveryDate As Boolean,
                                          ByVal adjustDeliveryDate As Boolean,
                                          ByVal sessionLog As ILog) As Boolean
    Dim bookCorrect As Boolean = True

    ' Amount changing items with zero gross, internal VAT type or type
    ' AmountInvisibleForVoucherTotal get no booking set. invoice.AmountChangingItems must not be
    ' Nothing here, because the LINQ call throws on it.
    Dim validAmountRows As List(Of AmountChangingItem) = invoice.AmountChangingItems _
       .Where(Function(currentRow) currentRow.Gross <> 0 AndAlso currentRow.VatType <> EM3Invoice.SumAmountVATTypes.AmountInternal AndAlso
       currentRow.ItemType <> EM3Invoice.InvoiceAmountChangingItemTypes.AmountInvisibleForVoucherTotal).ToList

    If validAmountRows IsNot Nothing AndAlso validAmountRows.Count > 0 Then
      ' A failing element does not stop the loop. Later elements are still booked, and the
      ' result stays False.
      For i As Integer = 0 To validAmountRows.Count - 1
        Dim bookingResult As BookGlobalResult = GetEmptyResult()
        Dim validRules As List(Of RuleBase) = GetValidAmountChangingItemsBookingRules(bookingRules, validAmountRows(i), invoice)
        Dim validRulesCount = validRules.Count
        ' In all three outcomes a booking set is written below. Only the single-rule case
        ' carries expense accounts and a rule key and leaves the element payable.
        If validRulesCount = 1 Then
          bookingResult = GetResultFromRule(validRules(0))
          UpdateLastUsedDate(validRules(0))

        ElseIf validRulesCount > 1 Then
          ' Texts, cost data and the mark flag come from the first matching rule only.
          bookingResult = GetPartialResultFromRule(validRules(0))
          Dim validRuleNames = ""
          For Each rule As RuleBase In validRules
            validRuleNames &= rule.Name & ", "
          Next rule
          ' Trim removes the trailing space and Length - 1 removes the trailing comma. Example:
          ' "R1, R2, " trims to "R1, R2," (7 chars), and Substring(0, 6) gives "R1, R2".
          validRuleNames =
            validRuleNames.Substring(0, validRuleNames.Trim.Length - 1)

          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten treffen mehrere Buchungsregeln zu." & vbCrLf &
            "Zutreffende Regeln: " & validRuleNames
          'update all rules
          For Each rule As RuleBase In validRules
            ' Every matching rule gets its last used date, although none of them is applied.
            UpdateLastUsedDate(rule)
          Next rule
          bookCorrect = False
        ElseIf validRulesCount = 0 Then
          bookingResult.IsPayable = False
          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten trifft keine Buchungsregeln zu."
          bookCorrect = False
        End If

        Dim createParam As New CreateBookingSetParameter(bookingResult)
        With createParam
          .CreditorAccount = creditorAccount
          .DebitorAccount = debitorAccount
          .Amount = validAmountRows(i).Gross
          .TaxRate = validAmountRows(i).TaxRate
          .InvoiceTableName = "tabInvoiceAmountChangingItems"
          .InvoiceTablePrimaryKeyID = validAmountRows(i).Id
          .ZusaRow = invoice
          .UseDeliveryDate = useDeliveryDate
          .AdjustDeliveryDate = adjustDeliveryDate
          .ArticleDescription = {validAmountRows(i).Name}
          .TrimMode = GetVoucherNoTrimMode(invoice.InvoiceTypeId)
        End With
        Dim bookingSetRow As DataSession.tabDatevBookingSetsRow = _session.BookingSetWriter.CreateBookingSet(createParam)
        UpdateInvoice(invoice.Id, bookingResult.MarkInvoice, bookingResult.Comment, bookingSetRow.BookingPeriod)

        If bookingResult.ErrorMessage.Trim <> "" Then
          bookingSetRow.RowError = bookingResult.ErrorMessage
          sessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Re-Nr.: " & invoice.No & vbNewLine &
                                     bookingResult.ErrorMessage)
          _session.ErrorLog.AddLogEntryBookingSetsErrors(invoice.Id, bookingSetRow.BookingSetID, "", bookingResult.ErrorMessage)
          bookCorrect = False
        End If
      Next

    End If

    Return bookCorrect
  End Function
#End Region

#Region "Amountgroup level"
  'Books a voucher on a three or more accounts
  Private Function BookVoucherSums(ByVal bookingRules As Generic.List(Of RuleBase),
                                          ByVal invoice As Invoice,
                                          ByVal creditorAccount As Integer,
                                          ByVal debitorAccount As Integer,
                                          ByVal useDeliveryDate As Boolean,
                                          ByVal adjustDeliveryDate As Boolean,
                                          ByVal sessionLog As ILog) As Boolean
    'Note: In this case of amount group booking, we do test for multiple rules, because most predefined rules at this level apply to the whele voucher, the logic
    'transposes to the case of several voucher elements just in case, but unless we find a interesting case this will not be reviewed. This logic was maintained from
    'the previous version, most probably in order to adress the old case problem of group booking in ticketing systems FVA band B (and which is now
    'apparently handeled as a item level expression)
    Dim bookCorrect As Boolean = True

    ' Only document-level sums of position-relevant items are booked here, one booking set per
    ' sum row, each with its own tax rate.
    Dim validAmountGroupRows As List(Of SumAmount) = invoice.SumAmounts().Where(Function(currentRow) currentRow.Gross <> 0 _
       AndAlso currentRow.Level = EM3Invoice.SumAmountLevels.Document AndAlso
       currentRow.ItemType = EM3Invoice.SumAmountChangingItemTypes.PositionRelevantItems AndAlso
       currentRow.VatType <> EM3Invoice.SumAmountVATTypes.AmountInternal).ToList


    If validAmountGroupRows IsNot Nothing AndAlso validAmountGroupRows.Count > 0 Then
      For i As Integer = 0 To validAmountGroupRows.Count - 1
        Dim bookingResult As BookGlobalResult = GetEmptyResult()
        Dim validRules As List(Of RuleBase) = GetValidVoucherSumBookingRules(bookingRules, validAmountGroupRows(i), invoice)
        Dim validRulesCount = validRules.Count
        If validRulesCount = 1 Then
          bookingResult = GetResultFromRule(validRules(0))
          If bookingResult.BookingText.Trim = "" Then bookingResult.BookingText = "Gesamtsumme"
          UpdateLastUsedDate(validRules(0))

        ElseIf validRulesCount > 1 Then
          bookingResult = GetPartialResultFromRule(validRules(0))
          If bookingResult.BookingText.Trim = "" Then bookingResult.BookingText = "Gesamtsumme"
          Dim validRuleNames = ""
          For Each rule As RuleBase In validRules
            validRuleNames &= rule.Name & ", "
          Next rule
          validRuleNames =
            validRuleNames.Substring(0, validRuleNames.Trim.Length - 1)

          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten treffen mehrere Buchungsregeln zu." & vbCrLf &
            "Zutreffende Regeln: " & validRuleNames
          'update all rules
          For Each rule As RuleBase In validRules
            UpdateLastUsedDate(rule)
          Next rule
          bookCorrect = False
        ElseIf validRulesCount = 0 Then
          bookingResult.IsPayable = False
          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten trifft keine Buchungsregeln zu."
          bookCorrect = False
        End If

        Dim createParam As New CreateBookingSetParameter(bookingResult)
        With createParam
          .CreditorAccount = creditorAccount
          .DebitorAccount = debitorAccount
          .Amount = validAmountGroupRows(i).Gross
          .TaxRate = validAmountGroupRows(i).TaxRate
          .InvoiceTableName = "tabSumAmounts"
          .InvoiceTablePrimaryKeyID = validAmountGroupRows(i).Id
          .ZusaRow = invoice
          .UseDeliveryDate = useDeliveryDate
          .AdjustDeliveryDate = adjustDeliveryDate
          .ArticleDescription = {validAmountGroupRows(i).Name}
          .TrimMode = GetVoucherNoTrimMode(invoice.InvoiceTypeId)
        End With
        Dim bookingSetRow As DataSession.tabDatevBookingSetsRow = _session.BookingSetWriter.CreateBookingSet(createParam)
        UpdateInvoice(invoice.Id, bookingResult.MarkInvoice, bookingResult.Comment, bookingSetRow.BookingPeriod)

        If bookingResult.ErrorMessage.Trim <> "" Then
          bookingSetRow.RowError = bookingResult.ErrorMessage
          sessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Re-Nr.: " & invoice.No & vbNewLine &
                                     bookingResult.ErrorMessage)
          _session.ErrorLog.AddLogEntryBookingSetsErrors(invoice.Id, bookingSetRow.BookingSetID, "", bookingResult.ErrorMessage)
          bookCorrect = False
        End If
      Next

    End If

    'And the same logic apply to the amount changing items
    Dim bookChangingItemsCorrect = BookInvoiceChangingItems(bookingRules, invoice, creditorAccount, debitorAccount, useDeliveryDate, adjustDeliveryDate, sessionLog)

    ' The amount changing items are booked even when a sum failed, so every element gets a
    ' booking set. An earlier False is kept; only when all sums were booked correctly does the
    ' changing-items result decide.
    If bookCorrect = True Then bookCorrect = bookChangingItemsCorrect
    Return bookCorrect
  End Function

#End Region

#Region "Invoice group level"
  'Same as BookAmountGroup, refactorized to a distinct method
  Private Function BookGroupSums(ByVal bookingRules As Generic.List(Of RuleBase),
                                          ByVal invoice As Invoice,
                                          ByVal creditorAccount As Integer,
                                          ByVal debitorAccount As Integer,
                                          ByVal useDeliveryDate As Boolean,
                                          ByVal adjustDeliveryDate As Boolean,
                                          ByVal sessionLog As ILog) As Boolean
    'Note: In this case of amount group booking, we do test for multiple rules, because most predefined rules at this level apply to the whele voucher, the logic
    'transposes to the case of several voucher elements just in case, but unless we find a interesting case this will not be reviewed. This logic was maintained from
    'the previous version, most probably in order to adress the old case problem of group booking in ticketing systems FVA band B (and which is now
    'apparently handeled as a item level expression)
    Dim bookCorrect As Boolean = True

    ' Sums of level AmountGroup are booked here, one per group row. The row name is also passed
    ' as GroupName.
    Dim validAmountGroupRows As List(Of SumAmount) = invoice.SumAmounts().Where(Function(currentRow) currentRow.Gross <> 0 _
       AndAlso currentRow.Level = EM3Invoice.SumAmountLevels.AmountGroup AndAlso currentRow.VatType <> EM3Invoice.SumAmountVATTypes.AmountInternal).ToList

    If validAmountGroupRows IsNot Nothing AndAlso validAmountGroupRows.Count > 0 Then
      For i As Integer = 0 To validAmountGroupRows.Count - 1

        Dim bookingResult As BookGlobalResult = GetEmptyResult()
        Dim validRules As List(Of RuleBase) = GetValidGroupSumBookingRules(bookingRules, validAmountGroupRows(i), invoice)
        Dim validRulesCount = validRules.Count
        If validRulesCount = 1 Then
          bookingResult = GetResultFromRule(validRules(0))
          UpdateLastUsedDate(validRules(0))

        ElseIf validRulesCount > 1 Then
          bookingResult = GetPartialResultFromRule(validRules(0))
          Dim validRuleNames = ""
          For Each rule As RuleBase In validRules
            validRuleNames &= rule.Name & ", "
          Next rule
          validRuleNames =
            validRuleNames.Substring(0, validRuleNames.Trim.Length - 1)

          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten treffen mehrere Buchungsregeln zu." & vbCrLf &
            "Zutreffende Regeln: " & validRuleNames
          'update all rules
          For Each rule As RuleBase In validRules
            UpdateLastUsedDate(rule)
          Next rule

          bookCorrect = False
        ElseIf validRulesCount = 0 Then
          bookingResult.IsPayable = False
          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten trifft keine Buchungsregeln zu."
          bookCorrect = False
        End If

        Dim createParam As New CreateBookingSetParameter(bookingResult)
        With createParam
          .CreditorAccount = creditorAccount
          .DebitorAccount = debitorAccount
          .Amount = validAmountGroupRows(i).Gross
          .TaxRate = validAmountGroupRows(i).TaxRate
          .InvoiceTableName = "tabSumAmounts"
          .InvoiceTablePrimaryKeyID = validAmountGroupRows(i).Id
          .ZusaRow = invoice
          .UseDeliveryDate = useDeliveryDate
          .AdjustDeliveryDate = adjustDeliveryDate
          .ArticleDescription = {validAmountGroupRows(i).Name}
          .GroupName = validAmountGroupRows(i).Name
          .TrimMode = GetVoucherNoTrimMode(invoice.InvoiceTypeId)
        End With
        Dim bookingSetRow As DataSession.tabDatevBookingSetsRow = _session.BookingSetWriter.CreateBookingSet(createParam)
        UpdateInvoice(invoice.Id, bookingResult.MarkInvoice, bookingResult.Comment, bookingSetRow.BookingPeriod)

        If bookingResult.ErrorMessage.Trim <> "" Then
          bookingSetRow.RowError = bookingResult.ErrorMessage
          sessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Re-Nr.: " & invoice.No & vbNewLine &
                                     bookingResult.ErrorMessage)
          _session.ErrorLog.AddLogEntryBookingSetsErrors(invoice.Id, bookingSetRow.BookingSetID, "", bookingResult.ErrorMessage)
          bookCorrect = False
        End If
      Next

    End If

    'And the same logic apply to the amount changing items
    Dim bookChangingItemsCorrect = BookInvoiceChangingItems(bookingRules, invoice, creditorAccount, debitorAccount, useDeliveryDate, adjustDeliveryDate, sessionLog)

    ' Same combination as in BookVoucherSums. An earlier False is kept, and the changing items
    ' are booked in any case.
    If bookCorrect = True Then bookCorrect = bookChangingItemsCorrect
    Return bookCorrect
  End Function

#End Region

#Region "Item level"

  'Books a voucher on a number of accounts. One account per item, where every item gets its own debit account.
  'All items must be to the same creditor account though.
  'All items must reside on the same voucher, but there can be several instances of those vouchers on an ivoice.
  'A single item can be split into several account assignments!

  'The folloing optional fields are read from voucher level:
  'Costcenter
  'Costunit
  'Formatted voucher no
  'Euinfo
  'Laufindex
  'Zahlfrist

  'The Followingt optional tags are processed:
  ' Kostenstelle                FIBU-Item-level
  ' Kostenstelle_ID             FIBU-Item-level
  ' Kostenstellenbezehnung      FIBU-Item-level
  ' Kostenträger                FIBU-Item-level
  ' Kostenträger_ID             FIBU-Item-level
  ' Kostenträgerbezeichnung     FIBU-Item-level
  ' Belegnummer                 Voucher
  ' Belegdatum                  Voucher
  ' Laufindex_ID                Voucher
  ' Laufindex_Text              Voucher
  ' Zahlfrist                   Voucher
  ' EU_Kontoinfo_Typ            Voucher
  ' EU_Kontoinfo_MwstSatz       Voucher
  ' EU_Kontoinfo_Land           Voucher
  ' EU_Kontoinfo_Ust-IdNr.      Voucher
  ' FIBU_Beleg_No_formated      Voucher
  ' FIBU_Beleg_No_formated_NO   Voucher
  ' FIBU_MwSt_Code              Line (Maybe calculated with VAT-type-mapping)

  Private Function BookInvoiceItems(ByVal bookingRules As Generic.List(Of RuleBase),
                                          ByVal invoice As Invoice,
                                          ByVal creditorAccount As Integer,
                                          ByVal debitorAccount As Integer,
                                          ByVal useDeliveryDate As Boolean,
                                          ByVal adjustDeliveryDate As Boolean,
                                          ByVal sessionLog As ILog) As Boolean
    Dim bookCorrect As Boolean = True
    ' Items with zero TotalPriceGross get no booking set. invoice.Items must not be Nothing
    ' here, because the LINQ call throws on it.
    Dim validItemRows As List(Of InvoiceItem) = invoice.Items.Where(Function(i) i.TotalPriceGross <> 0).ToList
    If validItemRows IsNot Nothing AndAlso validItemRows.Count > 0 Then
      'there can be several transations per items. since an item is linked to its tax rate, only one transaction is possible
      For Each currentRow As InvoiceItem In validItemRows
        'in contrast to laga1 line addressing whole document
        'the next three variables may have a different value for every line:
        'get all rules
        Dim bookingResult As BookGlobalResult = GetEmptyResult()
        Dim validRules As List(Of RuleBase) = GetValidItemBookingRules(bookingRules, currentRow, invoice)
        Dim validRulesCount = validRules.Count
        If validRulesCount = 1 Then
          bookingResult = GetResultFromRule(validRules(0))
          UpdateLastUsedDate(validRules(0))

        ElseIf validRulesCount > 1 Then
          bookingResult = GetPartialResultFromRule(validRules(0))
          Dim validRuleNames = ""
          For Each rule As RuleBase In validRules
            validRuleNames &= rule.Name & ", "
          Next rule
          validRuleNames =
            validRuleNames.Substring(0, validRuleNames.Trim.Length - 1)

          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten treffen mehrere Buchungsregeln zu." & vbCrLf &
            "Zutreffende Regeln: " & validRuleNames
          'update all rules
          For Each rule As RuleBase In validRules
            UpdateLastUsedDate(rule)
          Next rule

          bookCorrect = False
        ElseIf validRulesCount = 0 Then
          bookingResult.IsPayable = False
          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten trifft keine Buchungsregeln zu."
          bookCorrect = False
        End If

        Dim createParam As New CreateBookingSetParameter(bookingResult)
        With createParam
          .CreditorAccount = creditorAccount
          .DebitorAccount = debitorAccount
          .Amount = currentRow.TotalPriceGross
          .TaxRate = currentRow.TaxRate
          .InvoiceTableName = "tabInvoiceItems"
          .InvoiceTablePrimaryKeyID = currentRow.Id
          .ZusaRow = invoice
          .ItemRow = currentRow
          .UseDeliveryDate = useDeliveryDate
          .AdjustDeliveryDate = adjustDeliveryDate
          ' Items pass two description lines; the other levels pass one.
          .ArticleDescription = {currentRow.ArticleDescription, currentRow.AdditionalArticleDescription}
          .Quantity = currentRow.Quantity
          .PriceUnit = currentRow.PriceUnit
          ' Takes the first of GroupDescription, GoodsGroup and ArticleGroup that is not blank,
          ' else "". Example: a blank GroupDescription and GoodsGroup "A" give "A", even when
          ' ArticleGroup is set.
          .GroupName = If(Not String.IsNullOrWhiteSpace(currentRow.GroupDescription), currentRow.GroupDescription, If(Not String.IsNullOrWhiteSpace(currentRow.GoodsGroup), currentRow.GoodsGroup, If(Not String.IsNullOrWhiteSpace(currentRow.ArticleGroup), currentRow.ArticleGroup, "")))
          .TrimMode = GetVoucherNoTrimMode(invoice.InvoiceTypeId)
        End With
        Dim bookingSetRow As DataSession.tabDatevBookingSetsRow = _session.BookingSetWriter.CreateBookingSet(createParam)
        UpdateInvoice(invoice.Id, bookingResult.MarkInvoice, bookingResult.Comment, bookingSetRow.BookingPeriod)

        If bookingResult.ErrorMessage.Trim <> "" Then
          bookingSetRow.RowError = bookingResult.ErrorMessage
          sessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Re-Nr.: " & invoice.No & vbNewLine &
                                bookingResult.ErrorMessage)
          _session.ErrorLog.AddLogEntryBookingSetsErrors(invoice.Id, bookingSetRow.BookingSetID, "", bookingResult.ErrorMessage)
          bookCorrect = False
        End If
      Next
    End If

    'also book amount changing items for item level
    Dim bookChangingItemsCorrect = BookInvoiceChangingItems(bookingRules, invoice, creditorAccount, debitorAccount, useDeliveryDate, adjustDeliveryDate, sessionLog)

    ' Same combination as in BookVoucherSums. An earlier False is kept, and the changing items
    ' are booked in any case.
    If bookCorrect = True Then bookCorrect = bookChangingItemsCorrect
    Return bookCorrect
  End Function

#End Region

#Region "Account assignment level"

  'Books a voucher on a number of accounts. One account per account assignment, where every item gets its own debit account.
  'All items must be to the same creditor account though.
  'All items must reside on the same voucher, but there can be several instances of those vouchers on an ivoice.
  'A single item can be splitt into several acount account assignments.
  'There is one account assignment per item on invoices that do not supply items.

  'The folloing optional fields are read from voucher level, as for the full amount case:
  'Costcenter
  'Costunit
  'Formatted voucher no
  'Euinfo
  'Laufindex
  'Zahlfrist

  'See comment in BookInvoiceItems for tag resolution

  Private Function BookAccountAssignments(ByVal bookingRules As Generic.List(Of RuleBase),
                                          ByVal invoice As Invoice,
                                          ByVal creditorAccount As Integer,
                                          ByVal debitorAccount As Integer,
                                          ByVal useDeliveryDate As Boolean,
                                          ByVal adjustDeliveryDate As Boolean,
                                          ByVal sessionLog As ILog) As Boolean
    Dim bookCorrect As Boolean = True

    Dim validAccountAssignmentRows As List(Of AccountAssignment) = invoice.AccountAssignments().Where(Function(aa) aa.AmountGross <> 0).ToList
    If validAccountAssignmentRows IsNot Nothing AndAlso validAccountAssignmentRows.Count > 0 Then
      'there can be several transations per items. since an item is linked to its tax rate, only one transaction is possible
      For Each currentRow As AccountAssignment In validAccountAssignmentRows

        'get all rules
        Dim bookingResult As BookGlobalResult = GetEmptyResult()
        Dim validRules As List(Of RuleBase) = GetValidAccountAssignmentBookingRules(bookingRules, currentRow, invoice)
        Dim validRulesCount = validRules.Count
        If validRulesCount = 1 Then
          bookingResult = GetResultFromRule(validRules(0))
          UpdateLastUsedDate(validRules(0))

        ElseIf validRulesCount > 1 Then
          bookingResult = GetPartialResultFromRule(validRules(0))
          Dim validRuleNames = ""
          For Each rule As RuleBase In validRules
            validRuleNames &= rule.Name & ", "
          Next rule
          validRuleNames =
            validRuleNames.Substring(0, validRuleNames.Trim.Length - 1)

          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten treffen mehrere Buchungsregeln zu." & vbCrLf &
            "Zutreffende Regeln: " & validRuleNames
          'update all rules
          For Each rule As RuleBase In validRules
            UpdateLastUsedDate(rule)
          Next rule

          bookCorrect = False
        ElseIf validRulesCount = 0 Then
          bookingResult.IsPayable = False
          bookingResult.ErrorMessage = "Buchungsfehler: Für den Posten trifft keine Buchungsregeln zu."
          bookCorrect = False
        End If

        Dim createParam As New CreateBookingSetParameter(bookingResult)
        With createParam
          .CreditorAccount = creditorAccount
          .DebitorAccount = debitorAccount
          .Amount = currentRow.AmountGross
          .TaxRate = currentRow.TaxRate
          .InvoiceTableName = "tabAccountAssignments"
          .InvoiceTablePrimaryKeyID = currentRow.Id
          .ZusaRow = invoice
          .UseDeliveryDate = useDeliveryDate
          .AdjustDeliveryDate = adjustDeliveryDate
          .ArticleDescription = {currentRow.GoodsDescription}
          .TrimMode = GetVoucherNoTrimMode(invoice.InvoiceTypeId)
        End With
        Dim bookingSetRow As DataSession.tabDatevBookingSetsRow = _session.BookingSetWriter.CreateBookingSet(createParam)
        UpdateInvoice(invoice.Id, bookingResult.MarkInvoice, bookingResult.Comment, bookingSetRow.BookingPeriod)

        If bookingResult.ErrorMessage.Trim <> "" Then
          bookingSetRow.RowError = bookingResult.ErrorMessage
          sessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Re-Nr.: " & invoice.No & vbNewLine &
                                bookingResult.ErrorMessage)
          _session.ErrorLog.AddLogEntryBookingSetsErrors(invoice.Id, bookingSetRow.BookingSetID, "", bookingResult.ErrorMessage)
          bookCorrect = False
        End If
      Next
    End If

    ' Unlike the voucher sum, group and item levels, this level books no amount changing items.
    Return bookCorrect
  End Function

#End Region

#Region "Help methods"
  'Gets the VoucherNoTrimMode from the invoice format
  Private Function GetVoucherNoTrimMode(ByVal invoiceTypeId As Integer) As VoucherNoTrimMode
    ' Called once per booking set. If several formats share the ID, FirstOrDefault takes the
    ' first one, and a missing format throws.
    Dim invoiceFormatRow = _session.Parent.DataSet.tabInvoiceFormats.Where(Function(e) e.InvoiceFormatIxnoviaID = invoiceTypeId).Select(Function(e) e).FirstOrDefault
    If invoiceFormatRow Is Nothing Then Throw New ApplicationException($"Rechnungsformat Type ID={invoiceTypeId} nicht gefunden")
    Return CType(invoiceFormatRow.VoucherNoTrimMode, VoucherNoTrimMode)
  End Function

  ''' <summary>
  ''' Full result for exactly one matching rule. Accounts, booking key and rule key are taken
  ''' over, and the result is payable.
  ''' </summary>
  Private Function GetResultFromRule(ByVal rule As RuleBase) As BookGlobalResult
    Dim result As New BookGlobalResult
    result.ExpenseAccountA = rule.ExpenseAccountA
    result.ExpenseAccount2 = rule.ExpenseAccount2
    result.BookingKey = rule.BookingKey
    result.CostCenter = rule.CostCenter
    result.BookingText = rule.BookingText
    result.Datev_L_L_Code = rule.DatevLLCode
    result.MarkInvoice = rule.MarkInvoice
    result.Comment = rule.Comment
    result.IsPayable = True 'Rule could be applied, thus the invoice is payable
    result.ErrorMessage = ""
    result.BookingRulePrimaryKeyID = rule.Id
    result.BookingRuleTableName = rule.TableName
    result.BookingRuleName = rule.Name
    result.EuInfoType = CType(rule.EuInfo, EuInfoTypes)
    result.CostUnit = rule.CostUnit
    result.SkipCostCenterInfo = rule.SkipCostCenterInfo
    result.SkipCostUnitInfo = rule.SkipCostUnitInfo
    Return result
  End Function

  ''' <summary>
  ''' Used when several rules match. Only descriptive fields of the first rule are taken over.
  ''' Expense accounts, booking key and rule key keep the empty values, so the booking set is tied
  ''' to no rule and is not payable.
  ''' </summary>
  Private Function GetPartialResultFromRule(ByVal rule As RuleBase) As BookGlobalResult
    Dim result As BookGlobalResult = GetEmptyResult()
    result.CostCenter = rule.CostCenter
    result.BookingText = rule.BookingText
    result.Datev_L_L_Code = rule.DatevLLCode
    result.MarkInvoice = rule.MarkInvoice
    result.Comment = rule.Comment
    result.BookingRuleName = rule.Name
    result.EuInfoType = CType(rule.EuInfo, EuInfoTypes)
    result.CostUnit = rule.CostUnit
    result.SkipCostCenterInfo = rule.SkipCostCenterInfo
    result.SkipCostUnitInfo = rule.SkipCostUnitInfo
    result.IsPayable = False
    Return result
  End Function

  ''' <summary>
  ''' BookGlobalResult is a Structure, so the declaration without New already yields a value;
  ''' every field is still set explicitly. Strings start as "" rather than Nothing, which the
  ''' later ErrorMessage.Trim calls rely on. The defaults are not payable and have no rule key.
  ''' </summary>
  Private Function GetEmptyResult() As BookGlobalResult
    Dim result As BookGlobalResult
    result.ExpenseAccountA = ""
    result.ExpenseAccount2 = ""
    result.BookingKey = 0
    result.CostCenter = ""
    result.BookingText = ""
    result.Datev_L_L_Code = -1
    result.MarkInvoice = False
    result.IsPayable = False
    result.ErrorMessage = ""
    result.Comment = ""
    result.BookedCorrect = True
    result.BookingRulePrimaryKeyID = -1
    result.BookingRuleTableName = ""
    result.BookingRuleName = ""
    result.EuInfoType = EuInfoTypes.Keine_Info
    result.CostUnit = ""
    result.SkipCostCenterInfo = True
    result.SkipCostUnitInfo = True
    Return result
  End Function
  ''' <summary>
  ''' The rule row must exist in the table for its origin: the parent data set for global rules,
  ''' the session data set otherwise. FindByWholeRuleID returns Nothing for a missing row, and the
  ''' assignment then throws NullReferenceException. AcceptChanges marks the row Unchanged, so the
  ''' new date is not reported by HasChanges or GetChanges.
  ''' </summary>
  Private Sub UpdateLastUsedDate(ByVal rule As RuleBase)
    If rule.Origin = EM3Invoice.RuleOriginTypes.Global Then
      Dim dataRow = _session.Parent.DataSet.tabGlobalBookingRules.FindByWholeRuleID(rule.Id)
      dataRow.LastUsedDate = DateTime.Now
      dataRow.AcceptChanges()
    Else
      Dim dataRow = _session.DataSet.tabMandateBookingRules.FindByWholeRuleID(rule.Id)
      dataRow.LastUsedDate = DateTime.Now
      dataRow.AcceptChanges()
    End If
  End Sub

#End Region

#Region "Mark invoice"

  ''' <summary>
  ''' Called once per booking set, so its effects add up over one invoice. MarkInvoice only ever
  ''' turns from False to True. Each distinct nonblank comment is appended once on a new line.
  ''' BookingPeriod ends up with the period of the last booking set written.
  ''' </summary>
  Private Sub UpdateInvoice(ByVal invoiceId As Integer, ByVal markInvoice As Boolean, ByVal comment As String, ByVal bookingPeriod As Date)
    Dim iInvoices As InvoiceDataSet.tabZUSARow = _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceId)
    If iInvoices Is Nothing Then Throw New ApplicationException($"Rechnung ID={invoiceId} nicht gefunden")
    With iInvoices
      If .MarkInvoice = False Then .MarkInvoice = markInvoice
      If .Comment.Trim <> "" Then
        ' Contains keeps a rule comment from being repeated when the same rule books several
        ' elements. A comment that already occurs as part of the existing text is skipped too.
        If Not (comment.Trim = "") AndAlso Not (.Comment.Contains(comment)) Then
          .Comment &= vbNewLine & comment
        End If
      Else
        .Comment = comment
      End If
      .BookingPeriod = bookingPeriod
      ' AcceptChanges marks the row Unchanged, so these edits are not reported as pending
      ' changes.
      .AcceptChanges()
    End With
  End Sub

#End Region

  'Helper-Struktur für alle Buchungs-Einzelzeilen
  Friend Structure BookGlobalResult
    Dim ExpenseAccountA As String 'Geldkonto A
    Dim ExpenseAccount2 As String 'Geldkonto 2
    Dim BookingKey As Integer     'Buchungsschlüssel
    Dim CostCenter As String      'Kostenstelle
    Dim BookingText As String     'Buchungstext
    Dim Datev_L_L_Code As Integer 'Datev Beraternr
    Dim MarkInvoice As Boolean    'Beleg markieren
    Dim IsPayable As Boolean      'Ist zu Bezahlen
    Dim ErrorMessage As String
    Dim Comment As String
    Dim BookedCorrect As Boolean '=True: Es wurde etwas verbucht, =False: Vorgang mißlungen
    Dim BookingRulePrimaryKeyID As Integer
    Dim BookingRuleTableName As String
    Dim BookingRuleName As String
    Dim EuInfoType As EuInfoTypes 'eu info typ des booking rules
    Dim CostUnit As String 'Kostenträger
    Dim SkipCostCenterInfo As Boolean
    Dim SkipCostUnitInfo As Boolean
  End Structure

End Class
