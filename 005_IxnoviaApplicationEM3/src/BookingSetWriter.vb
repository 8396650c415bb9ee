' Builds one booking-set row per call from an invoice header and the settings of a booking rule,
' adds it to the session's booking-set table and returns it. CreateBookingSet resolves both
' accounts from templates or literal numbers and takes debit or credit from the sign of the
' amount. It then picks the delivery date and the booking period and fills the cost center and the
' booking text through the private helpers. GetPlaceholders splits a template into its
' angle-bracket tokens and serves both the cost center and the booking text expansion. Every
' lookup goes through the Session given to the constructor: its data sets, mapping tables, mandate
' settings and store number converter.
Imports System.Text.RegularExpressions
Imports EM3.V2.Base

Friend Class BookingSetWriter

    ''' <summary>
    ''' Set only in the constructor; every data set, mapping table and mandate setting used below is
    ''' reached through it.
    ''' </summary>
    Private ReadOnly _session As Session = Nothing

#Region "Constructors"
#Region "New"

    Friend Sub New(parent As Session)
        _session = parent
    End Sub

#End Region
#End Region

#Region "Functions"
#Region "CreateBookingSet"

    ''' <summary>
    ''' Adds the new row to the shared booking-set table, so each call grows that table by one row.
    ''' GetEUInfo can throw before any row is created.
    ''' </summary>
    Public Function CreateBookingSet(par As CreateBookingSetParameter) As DataSession.tabDatevBookingSetsRow

        Dim creditorAccount As Integer = 0
        Dim contraAccount As Integer = 0
        Dim debitCredit As String = ""
        Dim bookingSetAmountEUR As Decimal = 0.0
        Dim foreignCurrencyAmount As Decimal = 0.0
        ' Strips every character except ASCII letters, digits and $ % & * + - /, so "RE 12.34/5"
        ' becomes "RE1234/5".
        Dim voucherNo1 As String = Regex.Replace(par.ZusaRow.No, "[^0-9a-zA-Z$%&*+\-/]", "")
        Dim voucherNoLength As Integer = _session.MandateExports.GetActiveExportsVoucherNoLength()
        ' With a limit of 6, "ABC12345" becomes "ABC123" when TrimMode is 0 (keeps the start) and
        ' "C12345" for any other mode (keeps the end).
        If voucherNo1.Length > voucherNoLength Then
            If par.TrimMode = 0 Then
                voucherNo1 = voucherNo1.Substring(0, voucherNoLength)
            Else
                voucherNo1 = voucherNo1.Substring(voucherNo1.Length - voucherNoLength, voucherNoLength)
            End If
        End If
        Dim bookingPeriod As Date
        Dim bookingText As String = ""
        Dim eUInfo As String = ""

        'VATID berechnen
        If par.EuInfoType = EuInfoTypes.EU_USt_ID Then
            ' Runs only for the EU VAT ID info type; otherwise EUInfo stays empty.
            eUInfo = GetEUInfo(par.ZusaRow.Id, par.ZusaRow.CreditorId)
        End If

        ' Get the expense account
        If par.ExpenseAccount2.Contains("<Kreditornummer>") Then
            creditorAccount = par.CreditorAccount
        ElseIf par.ExpenseAccount2.Contains("<Debitornummer>") AndAlso par.DebitorAccount > 0 Then
            creditorAccount = par.DebitorAccount
        ElseIf par.ExpenseAccount2.Contains("<Filialnummer:") Then
            ' For "<Filialnummer:X>" the text X names the mapping column, and the invoice store
            ' number is looked up in it. A result that is not numeric gives account 0.
            Dim column As String = par.ExpenseAccount2.After("<Filialnummer:").Before(">")
            If Not Integer.TryParse(_session.MappingTables.GetReplacementValue("Filialnummer", column, par.ZusaRow.StoreNo), creditorAccount) Then
                creditorAccount = 0
            End If
        Else
            If Not Integer.TryParse(par.ExpenseAccount2, creditorAccount) Then
                creditorAccount = 0
            End If
        End If
        ' The contra account knows only the store mapping placeholder or a literal number;
        ' anything else becomes 0.
        If par.ExpenseAccountA.Contains("<Filialnummer:") Then
            Dim column As String = par.ExpenseAccountA.After("<Filialnummer:").Before(">")
            If Not Integer.TryParse(_session.MappingTables.GetReplacementValue("Filialnummer", column, par.ZusaRow.StoreNo), contraAccount) Then
                contraAccount = 0
            End If
        Else
            If Not Integer.TryParse(par.ExpenseAccountA, contraAccount) Then
                contraAccount = 0
            End If
        End If

        ' Get the debitCredit
        Select Case par.Amount
            Case Is > 0
                debitCredit = "H"
            Case Is < 0
                debitCredit = "S"
        End Select

        ' For a foreign currency the same unconverted amount goes into both fields, and the
        ' exchange rate is written as 0 below.
        If par.ZusaRow.Currency = "EUR" Then
            bookingSetAmountEUR = par.Amount
        Else
            foreignCurrencyAmount = par.Amount
            bookingSetAmountEUR = par.Amount
        End If
        ' Stays at the default Date when UseDeliveryDate is off. If no performance period exists,
        ' GetPerformancePeriod also returns the default Date.
        Dim deliveryDate As Date
        If par.UseDeliveryDate Then
            If par.DeliveryDate <> Nothing Then
                deliveryDate = par.DeliveryDate
            Else
                deliveryDate = GetPerformancePeriod(par.ZusaRow.Id).Date
            End If
            ' A delivery date later than the voucher date is moved back to the voucher date only
            ' when AdjustDeliveryDate is set.
            If deliveryDate > par.ZusaRow.Date Then
                If par.AdjustDeliveryDate Then
                    deliveryDate = par.ZusaRow.Date
                End If
            End If
        End If
        bookingPeriod = GetBookingPeriod(par.ZusaRow.Date, par.ZusaRow.Id)

        bookingText = GetBookingText(par.BookingText, par.ZusaRow, par.ArticleDescription, par.Quantity, par.PriceUnit, par.GroupName)

        ' add the new row to the bookingset datatable
        Dim bsRow As DataSession.tabDatevBookingSetsRow = _session.DataSet.tabDatevBookingSets.NewtabDatevBookingSetsRow
        With bsRow

            .Account = creditorAccount
            .AdditionalBookingText = ""
            .BookingKey = par.BookingKey
            .BookingPeriod = bookingPeriod
            .BookingRulePrimaryKeyID = par.BookingRulePrimaryKeyID
            .BookingRuleTableName = par.BookingRuleTableName
            .BookingRuleName = par.BookingRuleName
            ' Both amounts are stored unsigned; the sign survives only in DebitCredit.
            .BookingSetAmountEUR = System.Math.Abs(bookingSetAmountEUR)
            .BookingText = bookingText
            .ContraAccount = contraAccount
            .CostCenter = GetCostCenter(par.CostCenter, par.ZusaRow, par.ItemRow)
            .CostUnit = par.CostUnit
            .Currency = par.ZusaRow.Currency
            .CurrencyExchangeRate = 0.0
            .Datev_L_L_Code = par.Datev_L_L_Code
            .DebitCredit = debitCredit
            .DeliveryDate = deliveryDate
            .DocumentLink = ""
            .EUInfo = eUInfo
            .ForeignCurrencyAmount = System.Math.Abs(foreignCurrencyAmount)
            .InvoiceID = par.ZusaRow.Id
            .InvoicePosition = par.InvoicePosition
            .InvoicePrimaryKeyID = par.InvoiceTablePrimaryKeyID
            .InvoiceTableName = par.InvoiceTableName
            .IsPayable = par.IsPayable
            .KeepInView = False
            .TaxRate = par.TaxRate
            .VoucherDate = par.ZusaRow.Date
            .VoucherNo1 = voucherNo1
            .VoucherNo2 = ""

        End With
        _session.DataSet.tabDatevBookingSets.Rows.Add(bsRow)
        ' AcceptChanges right after Add leaves the row Unchanged instead of Added, so change
        ' tracking on the data set will not report it as new.
        bsRow.AcceptChanges()
        Return bsRow

    End Function

#End Region
#Region "GetBookingPeriod"

    ''' <summary>
    ''' Returns the first day of a month. An invoice dated the 17th gives the 1st of that month,
    ''' unless the mandate's chosen period selects another mode.
    ''' </summary>
    Private Function GetBookingPeriod(ByVal invoiceDate As Date, ByVal invoiceID As Integer) As Date

        Dim period As Date = Nothing
        period = New Date(invoiceDate.Year, invoiceDate.Month, 1)

        ' With no chosen period, the invoice month is used.
        If _session.MandateZusa.ChosenBookingPeriod = Nothing Then Return period

        If _session.MandateZusa.ChosenBookingPeriod <> _session.MandateZusa.InvoiceDateBookingPeriod Then

            ' Delivery-date mode uses the month of the latest performance end date. With no
            ' performance rows that is the default Date, so the period becomes year 1, month 1.
            If _session.MandateZusa.ChosenBookingPeriod = _session.MandateZusa.DeliveryDateBookingPeriod Then

                Dim performancePeriod As Date = GetPerformancePeriod(invoiceID)
                period = New Date(performancePeriod.Year, performancePeriod.Month, 1)

            Else
                ' manual period selection
                period = _session.MandateZusa.ChosenBookingPeriod
            End If

        End If

        Return period

    End Function

#End Region

#Region "GetEUInfo"

    ''' <summary>
    ''' Prefers a non-German VAT ID from the invoice sender addresses and falls back to the
    ''' creditor's VAT ID. Throws ApplicationException when the invoice has no valid sender address
    ''' row at all.
    ''' </summary>
    Private Function GetEUInfo(invoiceID As Integer, creditorID As Integer) As String

        Dim euID As String = ""

        ' The IDs are trimmed and distinct, so at most one empty string exists and the single
        ' Remove below clears it.
        Dim vatIDlist As List(Of String) = (From row In _session.InvoiceDataSet.tabAddresses
                                            Where row.IsValidRow _
                                            AndAlso row.InvoiceID = invoiceID _
                                            AndAlso row.AddressTypeID = AddressType.SenderAddress.ID
                                            Select row.VATID.Trim
                                            Distinct).ToList

        If vatIDlist Is Nothing OrElse vatIDlist.Count = 0 Then
            ' wenn aus irgendeinem Grund auf der Rechnung keine Adresse gefunden wurde vom Kreditor
            Throw New ApplicationException($"Zum Kreditor wurde keine Adresse in der Rechnung mit der ID {invoiceID.ToString} gefunden.")
        Else
            ' remove all empty VatIDs
            vatIDlist.Remove("")
            ' wenn es nur ein nicht deutsche Adresse gibt, die Vat-ID nehmen welche nicht leer ist
            If vatIDlist IsNot Nothing AndAlso vatIDlist.Count > 0 AndAlso Not vatIDlist(0).ToUpper.StartsWith("DE") Then
                ' Only the first remaining ID is checked. If it starts with "DE" in any case, euID
                ' stays empty and the creditor fallback runs, even when later IDs are foreign.
                euID = vatIDlist(0)
            End If
        End If

        ' nothing found on the invoice -> get the data from the creditor
        If String.IsNullOrWhiteSpace(euID) Then
            ' The creditor's ID is also rejected when it starts with "DE", so the result can still
            ' be an empty string.
            Dim creditor As DataSession.tabCreditorsRow = _session.DataSet.tabCreditors.FindByCreditorID(creditorID)
            If Not creditor Is Nothing AndAlso Not String.IsNullOrWhiteSpace(creditor.VatID) AndAlso Not creditor.VatID.ToUpper.StartsWith("DE") Then
                euID = creditor.VatID
            End If
        End If

        Return euID

    End Function

#End Region

#Region "GetPerformancePeriod"

    ''' <summary>
    ''' Return the actual performance date
    ''' </summary>
    ''' <param name="invoiceID"></param>
    ''' <returns></returns>
    Friend Function GetPerformancePeriod(ByVal invoiceID As Integer) As Date

        ' Sorted ascending, so Last is the latest DeliveryDateTo of the invoice's valid
        ' performance rows.
        Dim periods As List(Of Date) = (From item In _session.InvoiceDataSet.tabPerformancePeriod
                                        Where item.IsValidRow AndAlso item.InvoiceID = invoiceID
                                        Order By item.DeliveryDateTo.Date
                                        Select item.DeliveryDateTo.Date).ToList
        If periods IsNot Nothing AndAlso periods.Count > 0 Then
            Return periods.Last
        End If
        ' Nothing here is the default Date, which callers receive when the invoice has no
        ' performance rows.
        Return Nothing
    End Function

#End Region

#Region "GetCostCenter"

    ''' <summary>
    ''' An empty or whitespace template gives "". "&lt;Filialnummer&gt;" gets the item's store
    ''' number when the item has one, otherwise the invoice's. "&lt;FilialnummerUmgesetzt&gt;" gets
    ''' the same number passed through the store number converter. Any other placeholder stays
    ''' literal, and the result is cut to the cost center maximum length.
    ''' </summary>
    Private Function GetCostCenter(costCenter As String, invoice As Invoice, item As InvoiceItem) As String

        If String.IsNullOrWhiteSpace(costCenter) Then Return ""

        Dim tmp As String = costCenter
        Dim placeHolderList As List(Of String) = GetPlaceholders(costCenter)
        If placeHolderList IsNot Nothing AndAlso placeHolderList.Count > 0 Then
            If placeHolderList.Contains("<Filialnummer>") Then
                If item IsNot Nothing AndAlso Not String.IsNullOrEmpty(item.InvoiceItemStoreNo) Then
                    tmp = tmp.Replace("<Filialnummer>", item.InvoiceItemStoreNo)
                Else
                    tmp = tmp.Replace("<Filialnummer>", invoice.StoreNo)
                End If
            End If
            If placeHolderList.Contains("<FilialnummerUmgesetzt>") Then
                If item IsNot Nothing AndAlso Not String.IsNullOrEmpty(item.InvoiceItemStoreNo) Then
                    tmp = tmp.Replace("<FilialnummerUmgesetzt>", _session.StoreNoConverter.GetMappedStoreNo(item.InvoiceItemStoreNo))
                Else
                    tmp = tmp.Replace("<FilialnummerUmgesetzt>", _session.StoreNoConverter.GetMappedStoreNo(invoice.StoreNo))
                End If
            End If
        End If
        If tmp.Length > Converter.COSTCENTERMAXLENGTH Then
            tmp = tmp.Substring(0, Converter.COSTCENTERMAXLENGTH)
        End If
        Return tmp

    End Function

#End Region

#Region "GetBookingText"

    ''' <summary>
    ''' bookingText must not be Nothing, since its Length is read first. An empty template yields
    ''' the creditor name. Otherwise the placeholders are expanded and the result is shrunk to the
    ''' booking text maximum length.
    ''' </summary>
    Private Function GetBookingText(ByVal bookingText As String,
                                    ByVal invoice As Invoice,
                                    ByVal articleDescription As String(),
                                    ByVal quantity As Decimal,
                                    ByVal priceUnit As String,
                                    ByVal groupName As String) As String

        Dim bkText As String = ""
        Dim textLength As Integer = bookingText.Length

        If textLength = 0 Then
            ' if the text is empty default takes the creditor address
            bkText = If(_session.DataSet.tabCreditors.FindByCreditorID(invoice.CreditorId)?.CreditorName, "")
            If bkText.Length > Converter.BOOKINGTEXTMAXLENGTH Then
                bkText = bkText.Substring(0, Converter.BOOKINGTEXTMAXLENGTH)
            End If
        ElseIf textLength > 0 Then

            Dim tmp As String = bookingText

            Dim placeHolder As String = ""
            Dim creditorName As String = ""
            Dim quantityString As String = ""
            Dim priceUnitString As String = ""
            Dim performancedate As String = ""
            Dim performancePeriod As String = ""
            Dim shortPerformancePeriod As String = ""
            Dim groupNameString As String = ""
            Dim deliveryAddressCityString As String = ""

            ' replace all placeholders

            Dim placeHolderList As List(Of String) = GetPlaceholders(bookingText)
            If placeHolderList IsNot Nothing AndAlso placeHolderList.Count > 0 Then

                ' Each description line is followed by a space, so the joined text always ends
                ' with one.
                If placeHolderList.Contains("<Positionsbezeichnung>") AndAlso articleDescription IsNot Nothing AndAlso articleDescription.Count > 0 Then
                    For Each item As String In articleDescription
                        placeHolder &= item & " "
                    Next
                End If
                If placeHolderList.Contains("<Kreditorname>") Then
                    creditorName = If(_session.DataSet.tabCreditors.FindByCreditorID(invoice.CreditorId)?.CreditorName, "")
                End If
                If placeHolderList.Contains("<Menge>") Then quantityString = quantity.ToString
                If placeHolderList.Contains("<Preiseinheit>") Then priceUnitString = priceUnit

                ' With no performance rows this formats the default Date as "01.01.0001".
                If placeHolderList.Contains("<Leistungsdatum>") Then performancedate = Format(GetPerformancePeriod(invoice.Id).Date, "dd.MM.yyyy")

                If placeHolderList.Contains("<Leistungszeitraum>") Then performancePeriod = invoice.PerformancePeriod
                If placeHolderList.Contains("<LeistungszeitraumKurz>") Then shortPerformancePeriod = GetShortPerformancePeriod(invoice.PerformancePeriod)

                If placeHolderList.Contains("<Gruppenname>") Then groupNameString = groupName

                ' This can stay Nothing; String.Replace with Nothing simply removes the
                ' placeholder.
                If placeHolderList.Contains("<LieferadresseOrt>") Then deliveryAddressCityString = invoice?.DeliveryAddress?.City

            End If

            ' Placeholders absent from the template make these calls no-ops, so running all of
            ' them without conditions is harmless.
            tmp = tmp.Replace("<Positionsbezeichnung>", placeHolder)
            tmp = tmp.Replace("<Kreditorname>", creditorName)
            tmp = tmp.Replace("<Menge>", quantityString)
            tmp = tmp.Replace("<Preiseinheit>", priceUnitString)
            tmp = tmp.Replace("<Leistungsdatum>", performancedate)

            tmp = tmp.Replace("<Leistungszeitraum>", performancePeriod)
            tmp = tmp.Replace("<LeistungszeitraumKurz>", shortPerformancePeriod)

            tmp = tmp.Replace("<Gruppenname>", groupNameString)

            tmp = tmp.Replace("<LieferadresseOrt>", deliveryAddressCityString)

            ' Each pass measures the overflow and shortens one value in a fixed order:
            ' description, creditor name, group name, price unit, quantity, performance date. A
            ' value no longer than the overflow is skipped. The text is then rebuilt. Example:
            ' with a maximum of 60, a 70-character text holding a 30-character description loses
            ' 10 characters of it and exits on the next pass. After six passes the text is cut
            ' hard. Both performance period texts and the delivery city are only ever cut that
            ' way.
            If tmp.Length > Converter.BOOKINGTEXTMAXLENGTH Then
                ' cut the text
                Dim i As Integer = 0
                Do While True
                    i += 1
                    Dim length As Integer = tmp.Length - Converter.BOOKINGTEXTMAXLENGTH
                    If length > 0 Then

                        Select Case i
                            Case 1
                                If placeHolder.Length > length Then
                                    placeHolder = placeHolder.Substring(0, placeHolder.Length - length)
                                End If
                            Case 2
                                If creditorName.Length > length Then
                                    creditorName = creditorName.Substring(0, creditorName.Length - length)
                                End If
                            Case 3
                                If groupNameString.Length > length Then
                                    groupNameString = groupNameString.Substring(0, groupNameString.Length - length)
                                End If
                            Case 4
                                If priceUnitString.Length > length Then
                                    priceUnitString = priceUnitString.Substring(0, priceUnitString.Length - length)
                                End If
                            Case 5
                                If quantityString.Length > length Then
                                    quantityString = quantityString.Substring(0, quantityString.Length - length)
                                End If
                            Case 6
                                If performancedate.Length > length Then
                                    performancedate = performancedate.Substring(0, performancedate.Length - length)
                                End If

                            Case Else
                                tmp = tmp.Substring(0, Converter.BOOKINGTEXTMAXLENGTH)
                                Exit Do
                        End Select
                        ' The text is rebuilt from the original template each pass, so the
                        ' shortened values replace the earlier ones rather than piling up.
                        tmp = bookingText
                        tmp = tmp.Replace("<Positionsbezeichnung>", placeHolder)
                        tmp = tmp.Replace("<Kreditorname>", creditorName)
                        tmp = tmp.Replace("<Menge>", quantityString)
                        tmp = tmp.Replace("<Preiseinheit>", priceUnitString)
                        tmp = tmp.Replace("<Leistungsdatum>", performancedate)
                        tmp = tmp.Replace("<Leistungszeitraum>", performancePeriod)
                        tmp = tmp.Replace("<LeistungszeitraumKurz>", shortPerformancePeriod)
                        tmp = tmp.Replace("<Gruppenname>", groupNameString)
                        tmp = tmp.Replace("<LieferadresseOrt>", deliveryAddressCityString)
                    Else
                        Exit Do
                    End If
                Loop
            End If
            bkText = tmp
        End If

        Return bkText

    End Function

#End Region

#Region "GetShortPerformancePeriod"

    ''' <summary>
    ''' Splits "begin-end" at the dash and converts both parts to Date using the current culture. A
    ''' range from the 1st to the last day of one month becomes "MM/yyyy". Other ranges, and any
    ''' text that fails to parse, come back unchanged.
    ''' </summary>
    Private Function GetShortPerformancePeriod(longPeriod As String) As String

        Dim retVal As String = longPeriod
        Try

            Dim begin As Date = longPeriod.Before("-")
            Dim ende As Date = longPeriod.After("-")

            ' A range ending on the 30th of a 31-day month fails the day test and keeps the long
            ' form.
            If begin.Year = ende.Year And begin.Month = ende.Month Then
                If begin.Day = 1 And ende.Day = Date.DaysInMonth(ende.Year, ende.Month) Then
                    retVal = begin.ToString("MM/yyyy")
                End If
            End If

        Catch ex As Exception
            Return longPeriod
        End Try

        Return retVal

    End Function

#End Region
#End Region

#Region "Shared"

#Region "GetPlaceholders"

    ''' <summary>
    ''' Returns every "&lt;...&gt;" token with its brackets, in order and with duplicates.
    ''' "A&lt;x&lt;y&gt;B&gt;" yields only "&lt;y&gt;": a new "&lt;" drops an unfinished token, a
    ''' "&gt;" outside a token is ignored, and an unclosed token at the end is lost.
    ''' "&lt;Filialnummer:col&gt;" comes back whole, so exact-name checks such as
    ''' "&lt;Filialnummer&gt;" do not match it.
    ''' </summary>
    Friend Shared Function GetPlaceholders(ByVal text As String) As List(Of String)

        ' these characters are not allowed in voucherNo and file names (EM3.docx)
        ' ?, *, ", <, >, \, /, |, :

        Dim retVal As List(Of String) = New List(Of String)

        ' True between an opening "<" and its closing ">"; only then are characters collected into
        ' tmp.
        Dim placeHolder As Boolean = False
        Dim tmp As String = ""

        ' The text must not be Nothing; an empty string returns an empty list.
        For i As Integer = 0 To text.Length - 1

            Select Case text.Chars(i).ToString
                Case "<"
                    placeHolder = True
                    tmp = CStr(text.Chars(i))
                Case ">"
                    If placeHolder Then
                        tmp = tmp & text.Chars(i)
                        retVal.Add(tmp)
                        tmp = ""
                        placeHolder = False
                    End If
                Case Else
                    If placeHolder Then
                        tmp = tmp & text.Chars(i)
                    End If
            End Select

        Next

        Return retVal

    End Function

#End Region
#End Region

End Class
