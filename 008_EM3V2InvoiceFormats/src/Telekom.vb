' Turns one sender's PDF invoice layout into the base parser's head data, addresses, performance
' period, line items, sums and voucher files. It finds German label words on the pages and reads
' the items to their right or the lines below them. Init must run first: it caches the first and
' last pages, reads the tax percentage and extracts the positions table, and GetInvoiceItems needs
' both. The delivery address is filtered by a horizontal boundary taken from a question line on
' the first page. Many lookups wrap failures in ReadInvoiceFailedException with a resource
' message, while IsInvoice answers False on any error.
Option Explicit On
Option Strict On

Imports System.Text.RegularExpressions

Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base

Public Class Telekom
    Inherits PdfParser

    ''' <summary>
    ''' Set by Init to the document's first and last page; the address, number, date and store
    ''' lookups all search FirstPage.
    ''' </summary>
    Private _firstPage As PDFPage = Nothing
    Private _lastPage As PDFPage = Nothing

    Private ReadOnly _fileName As String = ""
    ''' <summary>
    ''' Holds the percentage exactly as printed, for example 19, not a fraction; the TaxRate
    ''' property turns it into a factor.
    ''' </summary>
    Private _taxRate As Decimal = 0

    ''' <summary>
    ''' Built once in Init by GetItemsTable and only read afterwards, by GetInvoiceItems.
    ''' </summary>
    Private _itemsTable As PDFTable.Table = Nothing

    Private ReadOnly _status As EM3Invoice.InvoiceStatus = Nothing

    Private ReadOnly _additionalInfo As String = ""

    ' parameters
    Private ReadOnly _originalFileName As String = ""
    Private _currentFileName As String = ""
    Private _Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Private _Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward

    Private _InvoiceTypeName As String = "Telekom"
    Private _InvoiceTypeId As Integer = 17

    ''' <summary>
    ''' The base Init runs first so that CurrentInvoicePDF is available. The tax rate is read before
    ''' the table because GetInvoiceItems applies that rate to every table row.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As PDF)
        MyBase.Init(currentFileName, currentPDF)

        _currentFileName = currentFileName

        _firstPage = Me.CurrentInvoicePDF.Pages(0)
        _lastPage = Me.CurrentInvoicePDF.Pages(Me.CurrentInvoicePDF.Pages.Count - 1)

        _taxRate = GetInvoiceTaxRate()
        _itemsTable = GetItemsTable()
    End Sub

    ''' <summary>
    ''' Converts the stored percentage into a multiplier, so 19 becomes 0.19 for the per-item tax
    ''' calculation.
    ''' </summary>
    Private ReadOnly Property TaxRate As Decimal
        Get
            Return _taxRate / 100D
        End Get
    End Property

    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return Me._Backward
        End Get
    End Property

    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return Me._Forward
        End Get
    End Property

    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return Me._firstPage
        End Get
    End Property

    Friend ReadOnly Property LastPage As PDFPage
        Get
            Return Me._lastPage
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return Me._InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' Declares which mapping types the base class should resolve for this invoice type.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {
            EM3MappingType.Ext_InvoiceReferences_invoicereference_cdb_partner_id,
            EM3MappingType.Ext_InvoiceReferences_invoicereference_debitor_nr,
            EM3MappingType.Ext_InvoiceReferences_invoicereference_kreditor_nr,
            EM3MappingType.Ext_InvoiceReferences_invoicereference_mandants_nr,
            EM3MappingType.Ext_InvoiceReferences_invoicereference_cost_center,
            EM3MappingType.Ext_InvoiceReferences_invoicereference_lieferanten_nr,
            EM3MappingType.Ext_InvoiceReferences_invoicereference_supplier_id,
            EM3MappingType.Ext_InvoiceReferences_sender_name,
            EM3MappingType.Ext_InvoiceReferences_sender_customer_no,
            EM3MappingType.Ext_TransportVoucher_invoicereference_supplier_id,
            EM3MappingType.Ext_TransportVoucher_invoicereference_debitor_nr,
            EM3MappingType.Ext_TransportVoucher_invoicereference_kreditor_nr,
            EM3MappingType.Ext_TransportVoucher_invoicereference_mandants_nr,
            EM3MappingType.Ext_TransportVoucher_invoicereference_cost_center,
            EM3MappingType.Ext_TransportVoucher_invoicereference_lieferanten_nr,
            EM3MappingType.Ext_TransportVoucher_cdb_partner_id,
            EM3MappingType.Ext_TransportVoucher_sender_name,
            EM3MappingType.Ext_TransportVoucher_sender_ustid,
            EM3MappingType.Ext_TransportVoucher_sender_customer_no,
            EM3MappingType.Ext_TransportVoucher_sender_account_iban,
            EM3MappingType.Ext_TransportVoucher_sender_account_bic,
            EM3MappingType.Ext_TransportVoucher_sender_website,
            EM3MappingType.Ext_TransportVoucher_status_importprofile_name,
            EM3MappingType.Ext_VoucherInfo_additional_info,
            EM3MappingType.Ext_VoucherInfo_voucher_internal_no,
            EM3MappingType.Ext_VoucherInfo_voucher_external_no,
            EM3MappingType.Ext_VoucherInfo_amount_invoice_net,
            EM3MappingType.Ext_VoucherInfo_amount_invoice_gross,
            EM3MappingType.Ext_VoucherInfo_original_invoice_no,
            EM3MappingType.Ext_VoucherInfo_sender_invoicetype_name,
            EM3MappingType.Ext_VoucherInfo_sender_invoicetype_additional_info
                  }
        End Get
    End Property

    ''' <summary>
    ''' Recognises the layout from the items of the first five lines of page one. The sender name
    ''' must appear as a whole item, compared in lower case, and the item "seite" must also appear
    ''' there.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            Dim lineItems As New List(Of PDFLineItem)

            ' A first page with fewer than five lines makes Lines(i) fail; the Catch then turns
            ' this into False rather than an error.
            For i As Integer = 0 To 4
                lineItems.AddRange(parsedPDF.Pages(0).Lines(i).Items)
            Next

            If Not lineItems.Any(Function(e) e.Text.Trim.ToLower = "telekom") Then
                Return False
            End If

            If lineItems.Any(Function(e) e.Text.Trim.ToLower = "seite") Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The voucher type and the language are fixed values. Currency, date, number, payment method
    ''' and store number each come from their own first-page lookup, and any of those may throw
    ''' ReadInvoiceFailedException.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim voucherTypeId As VoucherTypeEnum = VoucherTypeEnum.Invoice
        Dim currencyID As CurrencyEnum = GetCurrencyID()

        Dim invoiceDate As Date = GetInvoiceDate()
        Dim invoiceNo As String = GetInvoiceNo()
        Dim language As String = "Deutsch"

        Dim paymentMethodId As PaymentMethodEnum = GetPaymentMethod()

        Dim storeNo As String = GetStoreNo()

        Dim retVal As New HeadInformation(invoiceNo, invoiceDate, currencyID, voucherTypeId) With
        {
            .Language = language,
            .PaymentMethodID = paymentMethodId,
            .StoreNo = storeNo
        }

        Return retVal
    End Function

    ''' <summary>
    ''' Builds at most one sender address from three sources: the account line labelled "Konto:",
    ''' the VAT id line and the line below the upper-case sender name. A three-part address line
    ''' whose first part lacks "Hausanschrift:" gives an empty list rather than an error.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDF) As List(Of ParserAddress)
        Dim senderAddresses As New List(Of ParserAddress)
        Dim accountNumber As String = ""

        Try
            Dim kontoItems As PDFLine = Me.FirstPage.SearchFirstWordItem("Konto:", False, Me.Forward).PDFLine
            ' The alternatives are tried in order at each item, so a whole 22-character IBAN, a
            ' country code with two digits or a group of 2 to 4 digits is taken. Items such as
            ' "DE12", "3456", "7890", "1234", "5678" and "90" build up "DE12345678901234567890".
            Dim ibanRegex As New Regex("DE\d{20}|DE\d{2}|\d{2,4}")

            For Each kontoItem In kontoItems.Items
                ' Stops collecting once 22 characters or more have been put together. The check
                ' runs before each item, so the last group added may push the length past 22.
                If accountNumber.Count >= 22 Then Exit For

                Dim m As Match = ibanRegex.Match(kontoItem.Text)
                If m.Success Then
                    accountNumber = accountNumber + m.Value
                End If
            Next
        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.Telekom_InterruptionWhileLocatingAccountMessage & ex.Message)
        End Try

        Dim senderVatId As String = ""
        Try
            Dim ustItems As List(Of PDFLineItem) = Me.FirstPage.GetNextPDFLineItemsRight("USt-IdNr.:", Me.Backward)

            If ustItems Is Nothing OrElse ustItems.Count = 0 Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_VatIdNotFoundMessage)

            Dim pointIndex As Integer

            ' Takes the text after the label up to the first comma, so "DE123456789, more" gives
            ' "DE123456789". Without a comma IndexOf returns -1, Substring throws, and the Catch
            ' below wraps that error.
            Dim valueText As String = ustItems(0).PDFLine.ToString.Replace("USt-IdNr.:", "").Trim
            pointIndex = valueText.IndexOf(",")
            senderVatId = valueText.Substring(0, pointIndex)
        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_InterruptionWhileLocatingVatIdMessage & ex.Message)
        End Try

        ' Searches case-sensitively for the upper-case name. Only the first hit is used, both for
        ' the sender name and to locate the address line directly below it.
        Dim telekomItems As List(Of PDFLineItem) = Me.FirstPage.SearchContainingItems("TELEKOM", False, Me.Backward)

        If telekomItems Is Nothing OrElse telekomItems.Count = 0 Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.Telekom_SearchStringTELEKOMNotFoundMessage)

        Dim senderName As String

        Dim telekomValue As String = telekomItems(0).PDFLine.ToString.Trim
        ' Only this exact upper-case spelling is rewritten in mixed case; any other text on that
        ' line is kept as it is.
        If telekomValue = "TELEKOM DEUTSCHLAND GMBH" Then
            telekomValue = "Telekom Deutschland GmbH"
        End If

        senderName = telekomValue

        ' The line after the name line must hold three parts separated by "|": a postal address, a
        ' middle part that is ignored, and an optional "Internet:" website.
        Dim adressText As String = Me.FirstPage.Lines(telekomItems(0).PDFLine.Index + 1).ToString
        Dim adressparts As String() = adressText.Split(New String() {"|"}, StringSplitOptions.None)

        Select Case adressparts.Count
            Case 3
                Dim senderWebsite As String = ""

                Dim hausAnschrift As String
                Dim plz As String
                Dim ort As String

                If adressparts(2).Trim.StartsWith("Internet:") Then
                    senderWebsite = adressparts(2).Replace("Internet:", "").Trim
                End If

                ' adressparts(0) is not trimmed, so the label must start the line. "Hausanschrift:
                ' Musterstr. 1, 12345 Musterstadt" gives street "Musterstr. 1", zip "12345" and
                ' city "Musterstadt", split at the first space after the comma.
                If adressparts(0).StartsWith("Hausanschrift:") Then
                    Dim addressValues As String() = adressparts(0).Replace("Hausanschrift:", "").Split(New String() {","}, StringSplitOptions.None)
                    hausAnschrift = addressValues(0).Trim

                    Dim stellen As Integer = addressValues(1).Trim.IndexOf(" ")
                    plz = addressValues(1).Trim.Substring(0, stellen)
                    ort = addressValues(1).Trim.Substring(stellen).Trim

                    Dim senderAddress As New ParserAddress(AddressTypeEnum.Sender, senderName, plz, ort, "", senderVatId)
                    senderAddress.Website = senderWebsite
                    senderAddress.Address = hausAnschrift
                    senderAddress.IBAN = accountNumber

                    senderAddresses.Add(senderAddress)
                End If

            Case Else
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.Telekom_SenderAddressStructureUnexpectedMessage)
        End Select

        Return senderAddresses
    End Function

    ''' <summary>
    ''' Tries two label layouts in turn. The "Buchungskonto" layout is used only if anything in the
    ''' "Vertragspartner" attempt throws, including an index or substring error. If both fail, the
    ''' inner error message is added to the address-not-found message.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Dim billingAddress As New List(Of ParserAddress)
        Try
            Dim partner As List(Of PDFLineItem) = Me.FirstPage.GetNextPDFLineItemsRight("Vertragspartner", 3, 1, False, Me.Forward)
            If partner Is Nothing OrElse partner.Count = 0 Then
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.Telekom_SearchStringPartnerNotFoundMessage)
            End If

            ' In this layout the company name shares the label's line, so removing the label
            ' leaves the name.
            Dim billingCompany As String = partner(0).PDFLine.ToString.Replace("Vertragspartner", "").Trim

            ' The next line is expected as "street, zip city"; the zip ends at the first space and
            ' the city is what is left once the zip is removed.
            Dim adressParts As String() = Me.FirstPage.Lines(partner(0).PDFLine.Index + 1).ToString.Split(New String() {","}, StringSplitOptions.None)
            Dim billingStreet As String = adressParts(0)
            Dim billingZip As String = adressParts(1).Trim.Substring(0, adressParts(1).Trim.IndexOf(" "))
            Dim billingCity As String = adressParts(1).Trim.Replace(billingZip, "").Trim

            Dim billingAddressInfo As New ParserAddress(AddressTypeEnum.Invoice, billingCompany, billingZip, billingCity, "", "")
            billingAddressInfo.Address = billingStreet

            billingAddress.Add(billingAddressInfo)
        Catch ex As Exception
            ' The fallback layout reads fixed offsets below the label: the company one line down,
            ' the street three lines down and zip and city four lines down.
            Try
                Dim partner As List(Of PDFLineItem) = Me.FirstPage.GetNextPDFLineItemsRight("Buchungskonto", 3, 1, False, Me.Forward)
                If partner Is Nothing OrElse partner.Count = 0 Then
                    Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.Telekom_SearchStringPartnerNotFoundMessage)
                End If

                Dim index As Integer = partner(0).PDFLine.Index + 1
                Dim billingCompany As String = Me.FirstPage.Lines(index).ToString

                ' Only the first two space-separated words form the street, so "Musterweg 5" is
                ' kept whole, while a longer street name keeps only its first two words.
                Dim adressParts As String() = Me.FirstPage.Lines(partner(0).PDFLine.Index + 3).ToString.Split(New String() {" "}, StringSplitOptions.None)
                Dim billingStreet As String = adressParts(0) & " " & adressParts(1)

                ' The zip is the first word and the city the second word; any further words of a
                ' multi-word city are dropped.
                Dim zipCityParts As String() = Me.FirstPage.Lines(partner(0).PDFLine.Index + 4).ToString.Split(New String() {" "}, StringSplitOptions.None)
                Dim billingZip As String = zipCityParts(0)
                Dim billingCity As String = zipCityParts(1)

                Dim billingAddressInfo As New ParserAddress(AddressTypeEnum.Invoice, billingCompany, billingZip, billingCity, "", "")
                billingAddressInfo.Address = billingStreet

                billingAddress.Add(billingAddressInfo)
            Catch exB As Exception
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceAddressNotFoundMessage & vbCrLf & exB.Message)
            End Try
        End Try

        Return billingAddress
    End Function

    ''' <summary>
    ''' Reads the lines from GetDeliveryAddressLines and keeps only items whose left edge lies
    ''' before the separator. The first one or two lines give company and name, the second-to-last
    ''' the street and the last zip and city. Example: "Firma", "Muster AG", "Max Muster",
    ''' "Hauptstr. 3", "12345 Stadt" gives company "Muster AG", name "Max Muster", street "Hauptstr.
    ''' 3", zip "12345" and city "Stadt".
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Dim deliveryAddresses As New List(Of ParserAddress)

        Dim addressLines As List(Of PDFLine) = GetDeliveryAddressLines()
        Dim horizontalSeparator As Decimal = GetVerticalAddressSeparator()

        Dim addressCompany As String = ""
        Dim addressStreet As String = ""
        Dim addressZip As String = ""
        Dim addressCity As String = ""
        Dim addressName As String = ""
        Dim addressOffset As Integer = 0

        ' A leading line containing "Firma" is skipped, so the company is read from the line after
        ' it.
        If addressLines(0).ToString.Contains("Firma") Then
            addressOffset = 1
        Else
            addressOffset = 0
        End If

        For Each addressLineItem In addressLines(addressOffset).Items
            If addressLineItem.LeftBound < horizontalSeparator Then
                addressCompany = addressCompany & addressLineItem.Text & " "
            End If
        Next

        For Each addressLineItem In addressLines(addressOffset + 1).Items
            If addressLineItem.LeftBound < horizontalSeparator Then
                addressName = addressName & addressLineItem.Text & " "
            End If
        Next

        For Each addressLineItem In addressLines(addressLines.Count - 2).Items
            If addressLineItem.LeftBound < horizontalSeparator Then
                addressStreet = addressStreet & addressLineItem.Text & " "
            End If
        Next

        ' PLZ und Ort
        addressZip = addressLines(addressLines.Count - 1).Items(0).Text

        For Each addressLineItem In addressLines(addressLines.Count - 1).Items
            If addressLineItem.LeftBound < horizontalSeparator Then
                addressCity = addressCity & addressLineItem.Text & " "
            End If
        Next

        ' The zip was taken as the first item of the last line, so it is removed from the joined
        ' text to leave only the city.
        addressCity = addressCity.Replace(addressZip, "").Trim

        Dim deliveryAddressInfo As New ParserAddress(AddressTypeEnum.Delivery, addressCompany.Trim, addressZip.Trim, addressCity, "", "")
        deliveryAddressInfo.Address = addressStreet.Trim
        deliveryAddressInfo.AdditionalAddressName = addressName
        deliveryAddresses.Add(deliveryAddressInfo)

        Return deliveryAddresses
    End Function

    ''' <summary>
    ''' Finds the first line on page one containing "ihre rechnung für" and treats the whole named
    ''' month as the period. If no such line exists, momdhItem stays Nothing and reading its items
    ''' raises a NullReferenceException that is not wrapped.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim momdhItem As PDFLine = Nothing

        For Each line In FirstPage.Lines
            If line.ToString.ToLower.Contains("ihre rechnung für") Then
                momdhItem = line
                Exit For
            End If
        Next

        ' Relies on the line being split into separate words, as in "Ihre Rechnung für Mai
        ' <year>", where item 3 is the month name and item 4 the year.
        Dim monthName As String = momdhItem.Items(3).Text
        Dim yearText = momdhItem.Items(4).Text.Trim

        Dim yearInt As Integer

        Dim startDate As Date = Date.MinValue
        Dim endDate As Date = Date.MinValue

        Try
            yearInt = CInt(yearText)
        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.Telekom_PerformancePeriodTechnicallyIneptMessage & monthName & " " & yearText)
        End Try

        ' German month names are matched in lower case, and March is accepted with or without the
        ' umlaut; any other text throws with the month added to the message.
        Select Case monthName.ToLower.Trim
            Case "januar"
                startDate = New Date(yearInt, 1, 1)
            Case "februar"
                startDate = New Date(yearInt, 2, 1)
            Case "märz", "maerz"
                startDate = New Date(yearInt, 3, 1)
            Case "april"
                startDate = New Date(yearInt, 4, 1)
            Case "mai"
                startDate = New Date(yearInt, 5, 1)
            Case "juni"
                startDate = New Date(yearInt, 6, 1)
            Case "juli"
                startDate = New Date(yearInt, 7, 1)
            Case "august"
                startDate = New Date(yearInt, 8, 1)
            Case "september"
                startDate = New Date(yearInt, 9, 1)
            Case "oktober"
                startDate = New Date(yearInt, 10, 1)
            Case "november"
                startDate = New Date(yearInt, 11, 1)
            Case "dezember"
                startDate = New Date(yearInt, 12, 1)
            Case Else
                Throw New EM3.V2.Base.ReadInvoiceFailedException(String.Format(My.Resources.Resources.Telekom_MonthInvalidMessage & monthName))
        End Select

        ' The last day is one month later minus one day, so "Februar" in a leap year gives the 1st
        ' to the 29th.
        endDate = startDate.AddMonths(1).AddDays(-1)
        Dim rightDate = New PerformancePeriod(startDate, endDate)

        Return New List(Of PerformancePeriod) From {rightDate}
    End Function

    ''' <summary>
    ''' Creates one item per row of the table built in Init, numbered from 1 in row order. Only the
    ''' net amount is read; tax and gross are computed from the rate.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim invoiceItems As New List(Of ParserInvoiceItem)

        Dim zeile As Integer = 0

        Try
            For Each tableRow As PDFTable.TableRow In _itemsTable.Rows
                zeile = zeile + 1

                Dim artikelBezeichnung As String = tableRow.TableCells.Item("Description").ToString.Trim
                ' CDec parses with the current culture, so amounts printed with a decimal comma
                ' need a culture that uses a comma.
                Dim gesamtNetto As Decimal = CDec(tableRow.TableCells.Item("Amount").CellValue.Trim)

                ' With a net amount of 100.00 and a rate of 19, the tax is 100.00 × 0.19 = 19.00
                ' and the gross is 119.00.
                Dim umsatzsteuer As Decimal = gesamtNetto * TaxRate
                Dim bruttoWert As Decimal = gesamtNetto + umsatzsteuer

                ' The raw percentage (19) is passed here, while the fraction (0.19) is used only
                ' for the calculation above.
                Dim invoiceItem As New ParserInvoiceItem(zeile, _taxRate, gesamtNetto, bruttoWert, True) With
                {
                    .ArticleDescription = artikelBezeichnung
                }

                invoiceItems.Add(invoiceItem)
            Next
        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceItemsNotFoundMessage & vbCrLf & ex.Message)
        End Try

        Return invoiceItems
    End Function

    ''' <summary>
    ''' Parses the first item to the right of "Rechnungsbetrag", searching all pages. Its own
    ''' exception passes through unchanged, and any other error, such as a failed CDec, is wrapped
    ''' with the fatal gross-amount message.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Dim retVal As Decimal = 0

        Try
            Dim bruttoItems As List(Of PDFLineItem) = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("Rechnungsbetrag")
            If bruttoItems Is Nothing OrElse bruttoItems.Count = 0 Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_GrossAmountNotFoundMessage)

            retVal = CDec(bruttoItems(0).Text.Trim)
        Catch ex As EM3.V2.Base.ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_FatalErrorGrossAmountMessage & vbCrLf & ex.Message)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Adds every item from the base class's InvoiceItems as an ISumItem. Net, VAT and gross are
    ''' each read from the document's total lines rather than summed from the items.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim sumItems As New List(Of ISumItem)

        For Each articleItem As ParserInvoiceItem In Me.InvoiceItems
            sumItems.Add(articleItem)
        Next

        Dim nettoAmount As Decimal = GetInvoiceNetto()
        Dim total As Decimal = GetTotalGrossAmount()
        Dim vat As Decimal = GetInvoiceMWST()

        Dim sumAmount As New ParserSumAmount(EM3Invoice.SumAmountLevels.Invoice, nettoAmount, vat, total, sumItems)
        Return New List(Of ParserSumAmount) From {sumAmount}
    End Function

    ''' <summary>
    ''' Both entries name the same current file, once as the main file and once with type Other.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim mainFile As New VoucherFile(EM3Invoice.VoucherFileTypes.Main, IO.Path.GetFileName(_currentFileName))
        Dim retVal As New List(Of VoucherFile) From {mainFile}

        Dim attachedOriginalInvoice As New VoucherFile(EM3Invoice.VoucherFileTypes.Other, IO.Path.GetFileName(_currentFileName))
        retVal.Add(attachedOriginalInvoice)

        Return retVal
    End Function

#Region " _private methods_ "

    ''' <summary>
    ''' Scans page by page for the first line containing both "umsatzsteuer" and "%", and parses
    ''' that line's last item as the VAT amount. Returns 0 when no such line exists.
    ''' </summary>
    Private Function GetInvoiceMWST() As Decimal
        Dim retVal As Decimal = 0

        Dim mwstLine As PDFLine = Nothing
        Dim mwstFound As Boolean = False

        For Each page As PDFPage In CurrentInvoicePDF.Pages
            For Each line As PDFLine In page.Lines
                If line.ToString.Trim.ToLower.Contains("umsatzsteuer") AndAlso
                    line.ToString.Trim.ToLower.Contains("%") Then
                    mwstLine = line
                    mwstFound = True
                    retVal = CDec(mwstLine.Items(mwstLine.Items.Count - 1).Text.Trim)
                    Exit For
                End If
            Next
            ' Exit For in the inner loop only leaves the line loop, so this flag is what stops the
            ' page loop after the first match.
            If mwstFound Then Exit For
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' Reads the last item of the table's end line, "Summe der oben angeführten Beträge", as the
    ''' net total. It uses the same two-loop early exit as GetInvoiceMWST and returns 0 when the
    ''' line is absent.
    ''' </summary>
    Private Function GetInvoiceNetto() As Decimal
        Dim retVal As Decimal = 0

        Dim sumItemsLine As PDFLine = Nothing
        Dim sumItemsFound As Boolean = False
        For Each page As PDFPage In CurrentInvoicePDF.Pages
            For Each line As PDFLine In page.Lines
                If line.ToString.Trim.ToLower.Contains("summe der oben angeführten beträge") Then
                    sumItemsLine = line
                    sumItemsFound = True

                    retVal = CDec(sumItemsLine.Items(sumItemsLine.Items.Count - 1).Text.Trim)

                    Exit For
                End If
            Next
            If sumItemsFound Then Exit For
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' Describes the positions table to the PDF reader: two named columns, a start line and an end
    ''' line, each matched in Contains mode. GetInvoiceItems reads the cells by the names
    ''' "Description" and "Amount", so renaming a column here breaks that method.
    ''' </summary>
    Private Function GetItemsTable() As PDFTable.Table
        Dim retVal As PDFTable.Table = Nothing
        Dim columns As New List(Of PDFTable.TableColumnDescription)

        columns.Add(New PDFTable.TableColumnDescription("Description", 90, 290, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New PDFTable.TableColumnDescription("Amount", 400, 560, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        Dim startItms0 As New List(Of String)
        startItms0.Add("Die")
        startItms0.Add("Leistungen")
        startItms0.Add("im")
        startItms0.Add("Überblick")
        startItms0.Add("(Summen)")
        startItms0.Add("Beträge")

        ' Each sequence line lists the words a line must contain for the table to start. The
        ' closing sequence is the same phrase that GetInvoiceNetto looks for.
        Dim startItmsSequence0 As New PDFTable.TableSequenceLine(startItms0, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Contains)
        Dim start0 As New PDFTable.TableTerminationSequence(New List(Of PDFTable.TableSequenceLine) From {startItmsSequence0}, False)

        Dim endItems0 As New List(Of String)
        endItems0.Add("Summe")
        endItems0.Add("der")
        endItems0.Add("oben")
        endItems0.Add("angeführten")
        endItems0.Add("Beträge")

        Dim endItemsSequence0 As New PDFTable.TableSequenceLine(endItems0, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Contains)
        Dim end0 As New PDFTable.TableTerminationSequence(New List(Of PDFTable.TableSequenceLine) From {endItemsSequence0}, False)

        Dim tableDesc As New PDFTable.TableDescription("Positionstabelle", New List(Of PDFTable.TableTerminationSequence) From {start0}, New List(Of PDFTable.TableTerminationSequence) From {end0}, columns)

        Try
            retVal = Me.CurrentInvoicePDF.GetTable(tableDesc)
        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_TableFatalErrorMessage & vbCrLf & ex.StackTrace)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Parses the first item to the right of the first "Umsatzsteuer" in the document as the
    ''' percentage, for example "19". Every failure, including a CDec error, is reported with the
    ''' VAT-id-not-found message.
    ''' </summary>
    Private Function GetInvoiceTaxRate() As Decimal
        Dim retVal As Decimal = 0

        Try
            Dim umsatzsteuerItems As List(Of PDFLineItem) = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("Umsatzsteuer")
            If umsatzsteuerItems Is Nothing OrElse umsatzsteuerItems.Count = 0 Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.Telekom_SearchStringVatNotFoundMessage)

            retVal = CDec(umsatzsteuerItems(0).Text.Trim)
        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_VatIdNotFoundMessage & vbCrLf & ex.Message)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Collects the first-page lines that come after the first line containing the sender name,
    ''' stopping at the first line containing "www". A line is kept only if its first item starts
    ''' before the separator.
    ''' </summary>
    Private Function GetDeliveryAddressLines() As List(Of PDFLine)
        Dim retVal As New List(Of PDFLine)
        Dim horizontalSeparator As Decimal = GetVerticalAddressSeparator()

        Dim flag As Boolean = False

        For Each line In Me.FirstPage.Lines
            If line.ToString.ToLower.Contains("www") Then
                Exit For
            End If

            ' The flag is set only after this check, so the line containing the name itself is
            ' never collected.
            If flag AndAlso line.Items(0).LeftBound < horizontalSeparator Then
                retVal.Add(line)
            End If

            If line.ToString.ToLower.Contains("telekom") Then
                flag = True
            End If
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' Takes the left edge of the word "haben" in the first line containing "haben sie noch
    ''' fragen". Address items must start before this value to be kept.
    ''' </summary>
    Private Function GetVerticalAddressSeparator() As Decimal
        Dim retVal As Decimal = 0

        For Each line In Me.FirstPage.Lines
            If line.ToString.ToLower.Contains("haben sie noch fragen") Then
                For Each item In line.Items
                    If item.Text.ToLower = "haben" Then
                        retVal = item.LeftBound
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next

        ' A result of 0 means the line or the word was not found; it is then reported as a changed
        ' page head rather than used as a boundary.
        If retVal = 0 Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_HeadChangedMessage)
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Goes seven lines below the first line holding the word "Telekom"; if that line lacks
    ''' "Telefon", it uses the line above. It returns the first 1 to 6 digit match from items before
    ''' "Telefon", or an empty string.
    ''' </summary>
    Private Function GetStoreNo() As String
        Dim retVal As String = ""
        Dim lineIndex As Integer = Me.FirstPage.SearchFirstWordItem("Telekom", False, Me.Forward).PDFLine.Index + 7
        Dim line As PDFLine = Me.FirstPage.Lines(lineIndex)
        Dim numberRegex As New Regex("\d{1,6}")

        line = Me.FirstPage.Lines(lineIndex)
        If Not line.ToString.Contains("Telefon") Then
            line = Me.FirstPage.Lines(lineIndex - 1)
        End If

        For Each item As PDFLineItem In line.Items
            If item.Text = "Telefon" Then Exit For
            ' The pattern matches at most six digits, so an item "123456789" yields "123456".
            Dim match As Match = numberRegex.Match(item.Text)
            If match.Success Then
                retVal = retVal & match.Value
                Exit For
            End If
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' Joins all first-page lines with spaces and does a case-sensitive substring test, so a phrase
    ''' split across two lines can still match.
    ''' </summary>
    Private Function GetContainingString(searchText As String) As Boolean
        Dim retVal As Boolean = False

        Dim pageText As String = ""
        For Each line In Me.FirstPage.Lines
            pageText = pageText & line.ToString & " "
        Next

        If pageText.Contains(searchText) Then retVal = True

        Return retVal
    End Function

    ''' <summary>
    ''' Credit card is chosen only when all four words are present. A following transfer phrase
    ''' overrides it, and if neither rule applies the method stays Unknown.
    ''' </summary>
    Private Function GetPaymentMethod() As PaymentMethodEnum
        Dim paymentMethod As PaymentMethodEnum = PaymentMethodEnum.Unknown

        Dim bookString As Boolean = GetContainingString("buchen")
        Dim secureString As Boolean = GetContainingString("Schutz")
        Dim specifiedString As Boolean = GetContainingString("genannten")
        Dim shorten As Boolean = GetContainingString("verkürzt")

        If bookString And specifiedString And secureString And shorten Then paymentMethod = PaymentMethodEnum.Kreditkarte
        If GetContainingString("Bitte überweisen Sie den") Then paymentMethod = PaymentMethodEnum.Ueberweisung

        Return paymentMethod
    End Function

    Private Function GetInvoiceNo() As String
        Dim retVal As String = ""

        Try
            Dim invoiceNoItems As List(Of PDFLineItem) = Me.FirstPage.GetNextPDFLineItemsRight("Rechnungsnummer", 3, 1, False, Me.Forward)
            If invoiceNoItems Is Nothing Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_TechnicalErrorMessage)
            If invoiceNoItems.Count = 0 Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceNoNotFoundMessage)

            ' Every item returned to the right of the label is joined without separators into one
            ' invoice number.
            For Each item In invoiceNoItems
                retVal = retVal & item.Text
            Next
        Catch ex As Exception
            ' Every error, including the two specific ones thrown above, ends up with the
            ' invoice-number-not-found message.
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Reads the first item to the right of "Datum" on page one and converts it with CDate, which
    ''' follows the current culture.
    ''' </summary>
    Private Function GetInvoiceDate() As Date
        Dim retVal As Date = Date.MinValue
        Dim invoiceDateText As String = ""

        Try
            Dim invoiceDateItems As List(Of PDFLineItem) = Me.FirstPage.GetNextPDFLineItemsRight("Datum", 3, 1, False, Me.Forward)
            If invoiceDateItems Is Nothing Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_TechnicalErrorMessage)
            If invoiceDateItems.Count = 0 Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceDateNotFoundMessage)

            invoiceDateText = invoiceDateItems(0).Text
            retVal = CDate(invoiceDateText)
        Catch ex As OverflowException
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceDateInvalidMessage & vbCrLf & invoiceDateText)
        Catch ex As EM3.V2.Base.ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceDateInvalidMessage)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Reads the first item to the right of "Beträge" with its parentheses removed, so "(Euro)"
    ''' becomes "euro".
    ''' </summary>
    Private Function GetCurrencyID() As CurrencyEnum
        Dim retVal As CurrencyEnum = CurrencyEnum.Unknown

        Dim betraege As List(Of PDFLineItem)
        Try
            betraege = Me.FirstPage.GetNextPDFLineItemsRight("Beträge")

            If betraege Is Nothing OrElse betraege.Count = 0 Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_TechnicalErrorMessage)

            Dim currencyText As String = betraege(0).Text.Replace("(", "").Replace(")", "").Trim.ToLower

            ' Only "euro" is recognised; any other currency text leaves Unknown and raises no
            ' error.
            Select Case currencyText
                Case "euro"
                    retVal = CurrencyEnum.Euro
            End Select
        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_SearchStringAmountsNotFoundMessage)
        End Try

        Return retVal
    End Function

    Private Function GetVoucherTypeID() As VoucherTypeEnum
        Dim retVal As VoucherTypeEnum = VoucherTypeEnum.Unknown

        Dim rechnungtypItems As List(Of PDFLineItem) = Me.FirstPage.SearchContainingItems("Rechnung", False, Me.Forward)
        If rechnungtypItems Is Nothing Then Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.Resources.General_SearchStringInvoiceNotFoundMessage)

        Select Case rechnungtypItems.Count
            Case 5, 7
                retVal = VoucherTypeEnum.Invoice
        End Select

        Return retVal
    End Function

#End Region

End Class
