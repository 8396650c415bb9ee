' Recognises one supplier's PDF invoices and reads them on top of PdfParser, turning text
' positions on the first page and the item table into head data, addresses, line items and totals.
' Init fills the shared state in a fixed order: first the first page and voucher type, then the
' address line ranges and split x, then the tax rate and sums, and last the invoice date, which is
' also copied to the delivery date and the performance period. Several Get overrides read that
' state instead of searching again, so they depend on Init having completed. A missing marker text
' stops parsing with ReadInvoiceFailedException. Line items come from a table with fixed column x
' ranges, and FindInvoicePositionTable, GetLineType and GetInvoiceItems share its column names as
' keys.
Option Explicit On
Option Strict On

Imports ixnovia.Math
Imports Ixnovia
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base
Imports EM3.V2.PDF.Reader
Imports System.Text.RegularExpressions

Public Class SoBo
    Inherits PdfParser

    ''' <summary>
    ''' Set in Init. GetVoucherFiles uses only its file-name part, so a value with a directory still
    ''' yields just the name.
    ''' </summary>
    Private _currentFileName As String = ""
    Private ReadOnly _currentPDF As Formats.PDF.Reader.PDF = Nothing
    ''' <summary>
    ''' First page of CurrentInvoicePDF, set at the start of Init. Every address, sender,
    ''' store-number and voucher-type lookup searches only this page, so those lookups do not find
    ''' markers printed on later pages.
    ''' </summary>
    Private _firstPage As Ixnovia.Formats.PDF.Reader.PDFPage = Nothing
    Private _storeNo As String = ""
    ''' <summary>
    ''' Set once in Init and passed unchanged into the head information.
    ''' </summary>
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    ''' <summary>
    ''' X coordinate that splits the address block: FindAdresses keeps only items whose right bound
    ''' is at or left of it. FindBoundingValues sets it to 50 units left of the first-page E-Mail
    ''' label.
    ''' </summary>
    Private _splitAdressValue As Decimal = 0

    Private ReadOnly _splitAddresses As Decimal = 0 'Hilfsstop für die Trennung der Lieferadresse von der Rechnungsadresse
    ''' <summary>
    ''' Line indexes on the first page, all set by FindBoundingValues. The delivery range runs from
    ''' the LIEF. line up to the line before Menge. The invoice range runs from the E-Mail line to
    ''' three lines before the first DATUM: line. FindAdresses and GetStoreNo use them to index
    ''' FirstPage.Lines.
    ''' </summary>
    Private _deliveryAdressLineStartIndex As Integer = 0
    Private _invoiceAdressLineStartIndex As Integer = 0
    Private _deliveryAdressLineStopIndex As Integer = 0
    Private _invoiceAdressLineStopIndex As Integer = 0

    Private ReadOnly _splitNumbers As Decimal = 0
    Private _grossAmount As Decimal = 0
    Private _vATAmount As Decimal = 0
    Private _netAmount As Decimal = 0
    ''' <summary>
    ''' Tax rate found by FindSumAmounts, 19 or 16. GetInvoiceItems applies it to every item, so all
    ''' lines of an invoice get one rate.
    ''' </summary>
    Private _taxRatePercent As Decimal = 0

    ''' <summary>
    ''' After Init all four dates hold the invoice date. Date.MinValue remains when FindInvoiceDate
    ''' finds no value to the right of its label.
    ''' </summary>
    Private _deliveryDate As Date = Date.MinValue
    Private _performacePeriodStart As Date = Date.MinValue
    Private _performacePeriodStop As Date = Date.MinValue
    Private _invoiceDate As Date = Date.MinValue

    Private _Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forwards
    Private _Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backwards

    Private _InvoiceTypeName As String = "SoBo"
    Private _InvoiceTypeId As Integer = 19

    ''' <summary>
    ''' Order matters. GetVoucherType and FindBoundingValues search _firstPage, so it is set first.
    ''' FindBoundingValues must run before any address or store-number lookup, and FindSumAmounts
    ''' sets _taxRatePercent, which GetInvoiceItems reads. Each step throws when its marker text is
    ''' missing, and that ends Init before the later fields are filled.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As Formats.PDF.Reader.PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        ' _firstPage comes from CurrentInvoicePDF, not from the currentPDF argument. First()
        ' throws if the document has no pages.
        _firstPage = CurrentInvoicePDF.Pages.First()
        _voucherType = GetVoucherType()
        FindBoundingValues()
        FindSumAmounts()
        _invoiceDate = FindInvoiceDate()
        ' Delivery date and both ends of the performance period are not read from the PDF. They
        ' copy the invoice date, so GetPerformancePeriod yields a one-day period on that date.
        _deliveryDate = _invoiceDate
        _performacePeriodStart = _invoiceDate
        _performacePeriodStop = _invoiceDate
    End Sub

    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return _Forward
        End Get
    End Property

    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return _Backward
        End Get
    End Property

    Friend ReadOnly Property FirstPage As Ixnovia.Formats.PDF.Reader.PDFPage
        Get
            Return _firstPage
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' A new list is built on every read, so a caller's changes to it do not carry over to the next
    ''' read.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {EM3MappingType.InvoiceAdditionalDocumentType, '100
                                                     EM3MappingType.ReferenceInvoiceVoucherNo, '109
                                                     EM3MappingType.ReferenceOrderNo, '103
                                                     EM3MappingType.GrossWeightKg, '102
                                                     EM3MappingType.CreditDays, '104
                                                     EM3MappingType.DocumentNo, '0
                                                     EM3MappingType.ReferenceArrivalNumber, '105
                                                     EM3MappingType.STB3_UsageType, '405
                                                     EM3MappingType.STB3SubType, '400
                                                     EM3MappingType.STB3_Type, '401
                                                     EM3MappingType.StockEntryMonth, '406
                                                     EM3MappingType.STB3_BookingYear, '402
                                                     EM3MappingType.STB2_UsageType, '305
                                                     EM3MappingType.STB2Type, '300
                                                     EM3MappingType.STB2Subtype, '301
                                                     EM3MappingType.STB2_AdditionaInformation, '303
                                                     EM3MappingType.STB2_BookingMonth, '306
                                                     EM3MappingType.RechnungsdatumTag, '302
                                                     EM3MappingType.RechnungsdatumMonat, '307
                                                     EM3MappingType.STB2_BookingYear, '308
                                                     EM3MappingType.ServiceProviderCustomerNo, '803
                                                     EM3MappingType.PurchaserAccountNo, '800
                                                     EM3MappingType.StoreNo, '702
                                                     EM3MappingType.DeliveryAdressKundenName1, '701
                                                     EM3MappingType.DeliveryAdressName2Strasse, '700
                                                     EM3MappingType.DeliveryAdressPLZ, '710
                                                     EM3MappingType.InvoiceAdressLand, '713
                                                     EM3MappingType.DeliveryAdressTelefonnummer, '716
                                                     EM3MappingType.DeliveryAdressEMail, '715
                                                     EM3MappingType.InvoiceAdressFaxNr, '714
                                                     EM3MappingType.DeliveryAdressName2, '703
                                                     EM3MappingType.DeliveryNoteNo}  '502
        End Get
    End Property

    ''' <summary>
    ''' Returns two entries for the same file, one typed Invoice and one Additional. Only the file
    ''' name is stored, without its directory, so in\a.pdf gives a.pdf for both entries.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim retval As New List(Of VoucherFile)

        retval.Add(New VoucherFile(EM3Invoice.VoucherFileTypes.Invoice, IO.Path.GetFileName(_currentFileName)))

        Dim voucherfile As VoucherFile

        voucherfile = New VoucherFile(EM3Invoice.VoucherFileTypes.Additional, IO.Path.GetFileName(_currentFileName))
        retval.Add(voucherfile)

        Return retval
    End Function

    ''' <summary>
    ''' Recognition test: the line at index 2 of the first page must have at least four items, and
    ''' its first two items must match two fixed words, compared trimmed and lower-cased. Any
    ''' exception, such as a page with fewer than three lines, counts as not recognised and does not
    ''' fail the run.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As ixnovia.Formats.PDF.Reader.PDF) As Boolean
        Try
            Dim headerFields As List(Of ixnovia.Formats.PDF.Reader.PDFLineItem) = parsedPDF.Pages(0).Lines(2).Items

            If headerFields Is Nothing OrElse headerFields.Count < 4 Then Return False

            If headerFields(0).Text.Trim.ToLower <> "sobo" Then Return False
            If headerFields(1).Text.Trim.ToLower <> "deutschland" Then Return False

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Only the invoice type is recognised. The word RECHNUNG anywhere on the first page yields
    ''' Invoice. Without it the document is rejected with an exception, and None is never returned.
    ''' </summary>
    Private Function GetVoucherType() As VoucherTypeEnum
        Dim retval As VoucherTypeEnum = VoucherTypeEnum.None
        Dim voucherTypeFound As Boolean = False

        If _firstPage.SearchFirstWordItem("RECHNUNG", False, Forward) IsNot Nothing Then
            voucherTypeFound = True
            retval = VoucherTypeEnum.Invoice
        End If

        If voucherTypeFound = False Then Throw New ReadInvoiceFailedException(My.Resources.General_VoucherTypeNotFoundMessage)

        Return retval
    End Function

    ''' <summary>
    ''' Builds head data from three anchors: billing text from the line below RECHNUNG, currency
    ''' from the last EUR line and payment condition from the Zahlungsbedingungen line. Invoice date
    ''' and voucher type come from the state set in Init.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim retval As HeadInformation = Nothing

        Dim billingAdresses As String = ""
        Dim invoiceDate As Date = Nothing
        Dim currency As CurrencyEnum = CurrencyEnum.None

        Dim firstLineItem As Ixnovia.Formats.PDF.Reader.PDFLineItem = FirstPage.SearchFirstWordItem("BEST.-DATUM", True, Forward)
        If firstLineItem Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        Dim billingMaxLeft As Decimal = firstLineItem.Left
        Dim secondLineItem As Ixnovia.Formats.PDF.Reader.PDFLineItem = FirstPage.SearchFirstWordItem("RECHNUNG", True, Forward)
        If secondLineItem Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        Dim billingMinLeft As Decimal = secondLineItem.Left
        ' Billing text comes from the line right after the RECHNUNG line and is limited
        ' horizontally. An item counts if it starts at or right of RECHNUNG's left edge and ends
        ' left of BEST.-DATUM's left edge. Matching items are joined without separators, so items
        ' Foo and Bar give FooBar.
        Dim billingLineNo As Integer = secondLineItem.PDFLine.Index + 1
        Dim lineItems As List(Of ixnovia.Formats.PDF.Reader.PDFLineItem) = CurrentInvoicePDF.Pages(0).Lines(billingLineNo).Items

        For Each lineItem As ixnovia.Formats.PDF.Reader.PDFLineItem In lineItems
            If lineItem.LeftBound >= billingMinLeft AndAlso lineItem.RightBound < billingMaxLeft Then
                billingAdresses &= lineItem.Text
            End If
        Next

        invoiceDate = _invoiceDate

        ' Currency comes from the line of the last EUR in the whole document. Any item on that
        ' line containing eur, in any case, sets EUR. No other currency is supported, so anything
        ' else throws.
        Dim currencyItem As ixnovia.Formats.PDF.Reader.PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("EUR", False, Backward)
        If currencyItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
        Dim currencyLine As ixnovia.Formats.PDF.Reader.PDFLine = currencyItem.PDFLine.PDFPage.Lines(currencyItem.PDFLine.Index)

        For Each lineItem As ixnovia.Formats.PDF.Reader.PDFLineItem In currencyLine.Items
            If lineItem.Text.ToLower().Contains("eur") Then
                currency = CurrencyEnum.EUR
                Exit For
            End If
        Next

        If currency = CurrencyEnum.None Then Throw New ReadInvoiceFailedException(My.Resources.General_CurrencyUnexpectedMessage)

        retval = New HeadInformation(billingAdresses, invoiceDate, currency, _voucherType)
        Dim paymentCondition = ""
        ' Every item starting at or right of the label's right edge is appended with a trailing
        ' space, so the stored condition ends in a space. It is empty if nothing lies right of the
        ' label, and a missing label throws.
        Dim paymentConditionItem = CurrentInvoicePDF.SearchFirstWordItem("Zahlungsbedingungen", False, Forward)
        If paymentConditionItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        Dim paymentConditionLine = paymentConditionItem.PDFLine.PDFPage.Lines(paymentConditionItem.PDFLine.Index)
        For Each lineItem As ixnovia.Formats.PDF.Reader.PDFLineItem In paymentConditionLine.Items
            If lineItem.Left >= paymentConditionItem.RightBound Then
                paymentCondition &= lineItem.Text + " "
            End If
        Next lineItem
        retval.PaymentCondition = paymentCondition
        ' GetStoreNo reads the delivery line range, so it relies on FindBoundingValues having run
        ' in Init.
        retval.StoreNo = GetStoreNo()

        Return retval
    End Function

    ''' <summary>
    ''' Builds a single period from the dates set in Init. emptyDate equals Date.MinValue, which is
    ''' also the default of startDate and endDate, so an unset date stays MinValue either way.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim retval As PerformancePeriod = Nothing
        Dim periodList As New List(Of PerformancePeriod)

        Dim tempDateString As Date = Date.MinValue
        Dim startDate As Date = Date.MinValue
        Dim endDate As Date = Date.MinValue
        Dim emptyDate As Date = New Date(1, 1, 1)

        If _performacePeriodStart <> emptyDate Then startDate = _performacePeriodStart
        If _performacePeriodStop <> emptyDate Then endDate = _performacePeriodStop

        retval = New PerformancePeriod(startDate, endDate)
        periodList.Add(retval)

        Return periodList
    End Function

    ''' <summary>
    ''' All sender data comes from the first page, placed relative to the first line holding the
    ''' company marker word. That line's full text is the company, the line two below gives street
    ''' and city, and the line one below is stored as Address. VAT id, IBAN, telephone and e-mail
    ''' come from label searches, and the tax number is left empty.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As ixnovia.Formats.PDF.Reader.PDF) As List(Of ParserAddress)
        Dim currentCompany As String = ""

        Dim companyLine As ixnovia.Formats.PDF.Reader.PDFLine = FirstPage.SearchFirstWordItem("SoBo", False, Forward).PDFLine
        If companyLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.SoBo_NoSenderAddressLine)
        currentCompany = companyLine.ToString()
        ' Example: a company line at index 3 gives street and city from index 5 and the Address
        ' text from index 4.
        Dim senderStreetLineNo As Integer = companyLine.Index + 2

        Dim senderStreetLine As ixnovia.Formats.PDF.Reader.PDFLine = FirstPage.Lines(senderStreetLineNo)
        If senderStreetLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
        ' Street and city must be the first two items of that line. A line with fewer than two
        ' items raises an index error.
        Dim currentStreet As String = senderStreetLine.Items(0).ToString()
        Dim currentCity As String = senderStreetLine.Items(1).ToString()

        ' Only the first item right of the VAT id label is used, so an id split into several items
        ' keeps only its first part.
        Dim vatIdItems As List(Of ixnovia.Formats.PDF.Reader.PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Umsatzsteuer-Id.-Nr.:")

        If vatIdItems Is Nothing OrElse vatIdItems.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)

        Dim currentVatId As String = vatIdItems(0).ToString()
        Dim currentTaxNumber As String = ""

        Dim senderAddress As New ParserAddress(AddressTypeEnum.Liefereinkaufsstelle, currentCompany, currentStreet, currentCity, currentTaxNumber, currentVatId)

        Dim ibanLine As ixnovia.Formats.PDF.Reader.PDFLine = FirstPage.Lines(senderStreetLineNo - 1)

        Dim currentIban As String = FindIBAN()

        ' Telephone and e-mail are searched with the Backwards direction, and all items right of
        ' each label are joined without separators. For example, items 0123 and 4567 give
        ' 01234567.
        Dim telefonItems As List(Of ixnovia.Formats.PDF.Reader.PDFLineItem) = _firstPage.GetNextPDFLineItemsRight("Telefon", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backwards)
        Dim currentNumber As String = ""
        For Each telefonItem As ixnovia.Formats.PDF.Reader.PDFLineItem In telefonItems
            currentNumber &= telefonItem.ToString()
        Next telefonItem

        Dim eMailItems As List(Of ixnovia.Formats.PDF.Reader.PDFLineItem) = _firstPage.GetNextPDFLineItemsRight("E-Mail", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backwards)
        Dim currentEmail As String = ""
        For Each eMailItem As ixnovia.Formats.PDF.Reader.PDFLineItem In eMailItems
            currentEmail &= eMailItem.ToString()
        Next

        ' Address is set here to the whole text of the line between the company line and the
        ' street line.
        senderAddress.Address = ibanLine.ToString()
        senderAddress.IBAN = currentIban
        senderAddress.TelephoneNo = currentNumber
        senderAddress.Email = currentEmail

        Return New List(Of ParserAddress) From {senderAddress}

    End Function

    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Return FindAdresses(AddressTypeEnum.Rechnungsadresse)
    End Function

    ''' <summary>
    ''' Reads one address of the given type from a range of first-page lines. Each line becomes one
    ''' field, built from its items left of the split x with label items skipped. Invoice addresses
    ''' are then split by field position, while delivery addresses are found through a five-digit
    ''' postal code. Exactly one ParserAddress is returned.
    ''' </summary>
    Private Function FindAdresses(type As AddressTypeEnum) As List(Of ParserAddress)
        Dim retval As List(Of ParserAddress) = New List(Of ParserAddress)
        Dim adressLines As List(Of ixnovia.Formats.PDF.Reader.PDFLine) = New List(Of ixnovia.Formats.PDF.Reader.PDFLine)
        Dim addressFields As List(Of String) = New List(Of String)()
        Dim adressZusatz1 As String = ""
        Dim adressZusatz2 As String = ""
        Dim adressStrasse As String = ""
        Dim adressOrt As String = ""
        Dim adressPlz As String = ""
        Dim parserAddress As ParserAddress

        'Rechnungsadresse (Bei 4 Items in der Rechnungsadresse ist es meist type = deliveryAdress

        If type = AddressTypeEnum.Rechnungsadresse Then
            ' Example: E-Mail at index 10 and DATUM: at index 16 read indexes 10 to 13. If the
            ' stop is below the start, no lines are read and the field-count check below throws.
            For index As Integer = _invoiceAdressLineStartIndex To _invoiceAdressLineStopIndex - 3
                adressLines.Add(FirstPage.Lines(index))
            Next
        Else
            ' Delivery lines run from the LIEF. line up to, but not including, the Menge line.
            For index As Integer = _deliveryAdressLineStartIndex To _deliveryAdressLineStopIndex - 1
                adressLines.Add(FirstPage.Lines(index))
            Next
        End If

        For Each line As ixnovia.Formats.PDF.Reader.PDFLine In adressLines
            Dim currentAdressField As String = ""
            For Each item As ixnovia.Formats.PDF.Reader.PDFLineItem In line.Items
                ' Only items ending at or left of the split x are kept. An item that is
                ' exactly the word "AN" is dropped.
                If item.RightBound <= _splitAdressValue AndAlso Not item.Text.Contains("LIEF.") AndAlso item.Text.Trim() <> "AN" AndAlso Not item.Text.Contains(":") Then
                    currentAdressField &= item.Text & " "
                End If
            Next

            ' Lines with no kept items are skipped, so field positions count only non-empty lines.
            If currentAdressField <> "" Then
                addressFields.Add(currentAdressField)
            End If
        Next

        If type = AddressTypeEnum.Rechnungsadresse Then
            If addressFields.Count < 3 Then Throw New ReadInvoiceFailedException(My.Resources.General_AdressIncompleteMessage)

            ' With a hyphen in the first word, characters 0 to 6 are the postal code, character
            ' 7 is skipped and the rest is the city. Without one, the first 5 characters are the
            ' postal code. Substring throws if the field is shorter than 8 or 5 characters.
            If addressFields(addressFields.Count - 1).Split(" "c)(0).Contains("-") Then
                ' Example: a last field D-12345 City gives postal code D-12345 and city City.
                adressPlz = addressFields(addressFields.Count - 1).Substring(0, 7).Trim()
                adressOrt = addressFields(addressFields.Count - 1).Substring(8).Trim()
            Else
                adressPlz = addressFields(addressFields.Count - 1).Substring(0, 5).Trim()
                adressOrt = addressFields(addressFields.Count - 1).Substring(5).Trim()
            End If

            ' Example with four fields Name, Extra, Street 1 and 12345 City: postal code 12345,
            ' city City, street Street 1, first name Name, second name Extra. With three fields
            ' the middle field is the street and the second name stays empty.
            adressStrasse = addressFields(addressFields.Count - 2).Trim()
            adressZusatz1 = addressFields(0).Trim()
            If addressFields.Count >= 4 Then
                adressZusatz2 = addressFields(1).Trim()
            End If
        Else
            ' Each field is tested for a run of five digits. A later matching field overwrites
            ' what an earlier one set, and fields without a match are ignored.
            Dim plzRegex As Regex = New System.Text.RegularExpressions.Regex("[0-9]{5}")

            For Each field As String In addressFields
                Dim currentMatch As Match = plzRegex.Match(field.ToString)

                If currentMatch.Success Then
                    adressPlz = currentMatch.Value

                    ' The city is read from the page, not from the field. Items right of the
                    ' postal-code text found by GetNextPDFLineItemsRight that end left of the
                    ' first Lief. item are joined without spaces. The street is then the field
                    ' with postal code and city text removed, and it stays empty if no city item
                    ' was found.
                    Dim nextPositionLineItems As List(Of ixnovia.Formats.PDF.Reader.PDFLineItem) = FirstPage.GetNextPDFLineItemsRight(adressPlz)
                    If nextPositionLineItems Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_AdressIncompleteMessage)
                    Dim nextPositionItem As ixnovia.Formats.PDF.Reader.PDFLineItem = FirstPage.SearchFirstWordItem("Lief.", False, Forward)
                    If nextPositionItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_AdressIncompleteMessage)

                    adressOrt = ""
                    For Each lineItem As ixnovia.Formats.PDF.Reader.PDFLineItem In nextPositionLineItems
                        If lineItem.RightBound < nextPositionItem.LeftBound Then
                            adressOrt += lineItem.Text
                        End If
                    Next

                    If adressOrt <> "" Then
                        adressStrasse = field.Replace(adressPlz, "").Replace(adressOrt, "")
                    End If
                End If
            Next
        End If

        ' The delivery branch never sets adressZusatz1 or adressZusatz2, so those parts are empty
        ' for delivery addresses.
        parserAddress = New ParserAddress(type, adressZusatz1, adressPlz, adressOrt, "", "")
        parserAddress.AdditionalAddressName = adressZusatz2.Trim()
        parserAddress.Address = adressStrasse.Trim()
        retval.Add(parserAddress)

        Return retval
    End Function

    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Return FindAdresses(AddressTypeEnum.Lieferadresse)
    End Function

    ''' <summary>
    ''' Uses the DATUM: label found with the Backward direction in the whole document. It parses the
    ''' first item on that label's line that starts at or right of the label's right edge, using
    ''' CDate, which follows the current culture and throws on text it cannot read. If no item lies
    ''' to the right, 1 January of year 1 is returned.
    ''' </summary>
    Private Function FindInvoiceDate() As Date
        Dim retval As Date = New Date(1, 1, 1)

        Dim performanceDateTitle As ixnovia.Formats.PDF.Reader.PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("DATUM:", False, Backward)
        Dim performanceDataTitleItem As ixnovia.Formats.PDF.Reader.PDFLine = performanceDateTitle.PDFLine
        If performanceDataTitleItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        Dim invoiceStartPDFLineItemNumber As ixnovia.Formats.PDF.Reader.PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("DATUM:", False, Backward)

        For Each lineItem As ixnovia.Formats.PDF.Reader.PDFLineItem In performanceDataTitleItem.Items
            If lineItem.Left >= invoiceStartPDFLineItemNumber.RightBound Then
                retval = CDate(lineItem.Text.Trim)
                Exit For
            End If
        Next

        Return retval
    End Function

    ''' <summary>
    ''' Finds the IBAN to the right of a bank-name label, trying three fixed labels in turn, each
    ''' searched with the Backward direction. A fallback is tried only when a search returns
    ''' Nothing. An empty list does not fall back and is rejected by the check below.
    ''' </summary>
    Private Function FindIBAN() As String
        Dim recentPdfLineItems As List(Of ixnovia.Formats.PDF.Reader.PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Sparkasse", Backward)

        If recentPdfLineItems Is Nothing Then
            Dim newPdfLineItems As List(Of ixnovia.Formats.PDF.Reader.PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Commerzbank", Backward)
            If newPdfLineItems Is Nothing Then
                recentPdfLineItems = FirstPage.GetNextPDFLineItemsRight("Deutsche", Backward)
            Else
                recentPdfLineItems = newPdfLineItems
            End If
        End If

        If recentPdfLineItems Is Nothing OrElse recentPdfLineItems.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
        Dim retval As String = ""

        ' Items other than the two excluded words are appended whole until the text has at least
        ' 22 characters, and the length is checked before each append, so the result can exceed
        ' 22. Example: at 20 characters a 4-character item is still added, giving 24, and then the
        ' loop stops.
        For Each recentPdfLineItem As ixnovia.Formats.PDF.Reader.PDFLineItem In recentPdfLineItems
            If recentPdfLineItem.Text <> "Leverkusen" AndAlso recentPdfLineItem.Text <> "Bank" Then
                If retval.Count >= 22 Then
                    Exit For
                End If
                retval &= recentPdfLineItem.Text
            End If
        Next

        Return retval

    End Function

    ''' <summary>
    ''' Sets the address split x and the four line indexes from first-page markers: E-Mail, LIEF.,
    ''' Menge and DATUM:. Each marker is required, and a missing one throws before any later index
    ''' is set.
    ''' </summary>
    Private Sub FindBoundingValues()
        Dim startField As ixnovia.Formats.PDF.Reader.PDFLineItem
        Dim deliveryAdressFieldItem As ixnovia.Formats.PDF.Reader.PDFLineItem
        Dim invoiceAdressFieldItem As ixnovia.Formats.PDF.Reader.PDFLineItem
        Dim maxDeliveryAdressItem As ixnovia.Formats.PDF.Reader.PDFLineItem
        Dim maxInvoiceAdressItem As ixnovia.Formats.PDF.Reader.PDFLineItem

        startField = FirstPage.SearchFirstWordItem("E-Mail", True, Forward)
        If startField Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))

        ' Example: an E-Mail label at x 350 gives a split of 300, so address items must end at or
        ' left of x 300.
        _splitAdressValue = startField.Left - 50

        deliveryAdressFieldItem = FirstPage.SearchFirstWordItem("LIEF.", True, Forward)
        If deliveryAdressFieldItem Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        _deliveryAdressLineStartIndex = deliveryAdressFieldItem.PDFLine.Index

        ' This repeats the E-Mail search above, so the split x and the start of the invoice range
        ' come from the same item.
        invoiceAdressFieldItem = FirstPage.SearchFirstWordItem("E-Mail", True, Forward)
        If invoiceAdressFieldItem Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        _invoiceAdressLineStartIndex = invoiceAdressFieldItem.PDFLine.Index

        maxDeliveryAdressItem = FirstPage.SearchFirstWordItem("Menge", False, Forward)
        If maxDeliveryAdressItem Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        _deliveryAdressLineStopIndex = maxDeliveryAdressItem.PDFLine.Index

        maxInvoiceAdressItem = FirstPage.SearchFirstWordItem("DATUM:", False, Forward)
        If maxInvoiceAdressItem Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        _invoiceAdressLineStopIndex = maxInvoiceAdressItem.PDFLine.Index

    End Sub

    Private Enum RowLineType
        PositionStart
        PositionFollower
        NotNeeded
        DeliveryDateLine
        LieferscheinLine
        AuftragLine
    End Enum

    ''' <summary>
    ''' Classifies a table row by its cell count. One cell continues the open item's description,
    ''' and four or five cells start a new item. Three cells start one only when they sit in the
    ''' Menge, Art.-Nr. and Artikelbezeichnung columns. Any other row throws with the row text,
    ''' including a three-cell row with other columns.
    ''' </summary>
    Private Function GetLineType(tableRow As ixnovia.Formats.PDF.Reader.PDFTable.TableRow) As RowLineType
        Dim cellsCount As Integer = tableRow.TableCells.Count

        Select Case cellsCount
            Case 1
                Return RowLineType.PositionFollower
            Case 4, 5
                Return RowLineType.PositionStart
            Case 3
                Dim headers As List(Of String) = tableRow.TableCells.Select(Function(c) c.Column.Name).ToList()

                If headers.Contains("Menge") And headers.Contains("Art.-Nr.") And
                 headers.Contains("Artikelbezeichnung") Then
                    Return RowLineType.PositionStart
                End If
        End Select

        Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & tableRow.ToString)
    End Function

    ''' <summary>
    ''' Builds items by accumulating rows. Each PositionStart row closes the open item and opens a
    ''' new one, follower rows add text to the open item, and the last open item is added after the
    ''' loop. A follower row needs a start row before it, because it writes to the open item.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim invoiceItemsTable As ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing
        Dim retval As List(Of ParserInvoiceItem) = New List(Of ParserInvoiceItem)

        invoiceItemsTable = FindInvoicePositionTable()
        If invoiceItemsTable Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
        Dim recentParserInvoiceItem As ParserInvoiceItem = Nothing
        Dim ndx As Integer = 0
        Dim invoiceDate As Date = _deliveryDate
        Dim articleNo As String = ""
        Dim positionData As Date = Nothing


        ' GetLineType throws on an unrecognised row, so one such row stops reading the whole item
        ' table.
        For Each tableRow As ixnovia.Formats.PDF.Reader.PDFTable.TableRow In invoiceItemsTable.Rows
            Dim lineType As RowLineType = GetLineType(tableRow)
            Select Case lineType
                Case RowLineType.PositionStart

                    If recentParserInvoiceItem IsNot Nothing Then
                        retval.Add(recentParserInvoiceItem)
                    End If

                    ' Example: a Gesamtpreis of 100 at 19 percent gives a multiplier of 119. The
                    ' constructor then gets 100 as its third argument and 100 * 119 / 100 = 119 as
                    ' its fourth. Without a Gesamtpreis cell both are 0.
                    Dim vatMultiplicator As Decimal = _taxRatePercent + 100
                    Dim amount As Decimal = 0

                    If tableRow.TableCells.Item("Gesamtpreis") IsNot Nothing Then amount = CDec(tableRow.TableCells.Item("Gesamtpreis").CellValue)
                    Dim netValueTotal As Decimal = amount * vatMultiplicator / 100
                    Dim vatLiableTotal As Boolean = True

                    ' Item numbers start at 1 and rise by one per start row.
                    ndx += 1

                    recentParserInvoiceItem = New ParserInvoiceItem(ndx, _taxRatePercent, amount, netValueTotal, vatLiableTotal)
                    Dim articleNumber As New ArticleNumber(ArticleNumberTypeEnum.Lieferanten_Nr)

                    ' The article number is set only for rows with an Art.-Nr. cell.
                    ' Otherwise the ArticleNumber is still added, without a number.
                    If tableRow.TableCells.Item("Art.-Nr.") IsNot Nothing Then articleNumber.ArticleNo = tableRow.TableCells.Item("Art.-Nr.").CellValue

                    ' A start row must have a Menge cell, and CDec throws on text it cannot
                    ' convert under the current culture. Preis is optional and defaults to zero.
                    recentParserInvoiceItem.Quantity = CDec(tableRow.TableCells.Item("Menge").CellValue)
                    recentParserInvoiceItem.UnitPriceNet = Decimal.Zero

                    If tableRow.TableCells.Item("Preis") IsNot Nothing Then
                        recentParserInvoiceItem.UnitPriceNet = CDec(tableRow.TableCells.Item("Preis").CellValue)
                    End If
                    recentParserInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Artikelbezeichnung").ToString
                    recentParserInvoiceItem.ArticleNumbers.Add(articleNumber)

                Case RowLineType.PositionFollower
                    ' The first follower fills an empty description. Later followers are appended
                    ' to the additional description without a separator.
                    If recentParserInvoiceItem.ArticleDescription = "" Then
                        recentParserInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Artikelbezeichnung").ToString
                    Else
                        recentParserInvoiceItem.AdditionalArticleDescription &= tableRow.TableCells.Item("Artikelbezeichnung").ToString
                    End If

                Case RowLineType.NotNeeded
                    'Do Nothing
                Case Else
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoLineTypeMessage, lineType))
            End Select
        Next
        If recentParserInvoiceItem IsNot Nothing Then
            retval.Add(recentParserInvoiceItem)
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Describes the item table for GetTable. It has five columns with fixed x ranges and two
    ''' sequences, one listing all column titles and one holding Zahlungsbedingungen, passed as the
    ''' second and third TableDescription arguments.
    ''' </summary>
    Private Function FindInvoicePositionTable() As ixnovia.Formats.PDF.Reader.PDFTable.Table
        Dim retval As ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing

        Dim tableEndWords As List(Of String)

        tableEndWords = New List(Of String)
        tableEndWords.Add("Menge")
        tableEndWords.Add("Art.-Nr.")
        tableEndWords.Add("Artikelbezeichnung")
        tableEndWords.Add("Preis")
        tableEndWords.Add("Gesamtpreis")
        Dim tableTerminationSequenceLine1 As New Formats.PDF.Reader.PDFTable.TableSequenceLine(tableEndWords, Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInAnyOrderOrLine)
        Dim tableTerminationSequence1 As New Formats.PDF.Reader.PDFTable.TableTerminationSequence(New List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine) From {tableTerminationSequenceLine1}, False)

        Dim tableTerminationSequences As New List(Of ixnovia.Formats.PDF.Reader.PDFTable.TableTerminationSequence) From {
        tableTerminationSequence1
    }
        ' Reassigning tableEndWords and the two sequence variables leaves the first sequence
        ' unchanged, because the list above already holds a reference to it.
        tableEndWords = New List(Of String)
        tableEndWords.Add("Zahlungsbedingungen")
        tableTerminationSequenceLine1 = New Formats.PDF.Reader.PDFTable.TableSequenceLine(tableEndWords, Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInAnyOrderOrLine)
        tableTerminationSequence1 = New Formats.PDF.Reader.PDFTable.TableTerminationSequence(New List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine) From {tableTerminationSequenceLine1}, False)

        Dim tableHeaderSequences As New List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableTerminationSequence) From {
        tableTerminationSequence1
    }
        Dim tableColumnDescriptions As New List(Of ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription)
        Dim tableDescription As Formats.PDF.Reader.PDFTable.TableDescription

        ' Column x ranges are contiguous: 25–98, 99–198, 199–452, 453–506 and 507–560. These names
        ' are the keys GetLineType and GetInvoiceItems use to look up cells, so a rename must be
        ' made in all three places. Only Menge is marked Numeric_Zahl.
        tableColumnDescriptions.Add(New Formats.PDF.Reader.PDFTable.TableColumnDescription("Menge", 25, 98,
                                                                                             Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Numeric_Zahl))

        tableColumnDescriptions.Add(New Formats.PDF.Reader.PDFTable.TableColumnDescription("Art.-Nr.", 99, 198,
                                                                                             Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Undefined_EgalWas))

        tableColumnDescriptions.Add(New Formats.PDF.Reader.PDFTable.TableColumnDescription("Artikelbezeichnung", 199, 452,
                                                                                             Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Undefined_EgalWas))

        tableColumnDescriptions.Add(New Formats.PDF.Reader.PDFTable.TableColumnDescription("Preis", 453, 506,
                                                                                             Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Undefined_EgalWas))

        tableColumnDescriptions.Add(New Formats.PDF.Reader.PDFTable.TableColumnDescription("Gesamtpreis", 507, 560,
                                                                                             Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Undefined_EgalWas))
        tableDescription = New Formats.PDF.Reader.PDFTable.TableDescription("Positionstabelle", tableTerminationSequences, tableHeaderSequences, tableColumnDescriptions) With
        {
        .PageLowerBoundAsTableEndAllowed = True
    }
        ' Any GetTable failure is rethrown as ReadInvoiceFailedException, with the original
        ' message and stack trace in its text.
        Try
            retval = CurrentInvoicePDF.GetTable(tableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Returns one net-level sum entry holding the totals found in FindSumAmounts and every parsed
    ''' item, passed as ISumItem.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim retval As New List(Of ParserSumAmount)
        Dim sumItemsSimplified As New List(Of ISumItem)
        For Each item As ParserInvoiceItem In InvoiceItems
            sumItemsSimplified.Add(item)
        Next item
        Dim netDiscountSums As New ParserSumAmount(EM3Invoice.SumAmountLevels.NetLevel, _netAmount, _vATAmount, _grossAmount, sumItemsSimplified)
        retval.Add(netDiscountSums)

        Return retval
    End Function

    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Return _grossAmount
    End Function

    ''' <summary>
    ''' Reads the tax rate and three amounts from the document. Each amount is the first item on a
    ''' line that starts at or right of a label's right edge, parsed with CDec under the current
    ''' culture. An amount with no such item stays 0.
    ''' </summary>
    Private Sub FindSumAmounts()
        Dim currencyLine As ixnovia.Formats.PDF.Reader.PDFLine = CurrentInvoicePDF.SearchFirstWordItem("EUR", False, Backward).PDFLine
        If currencyLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        ' The MwSt. label found with the Backward direction is the left boundary both for the
        ' value on the EUR line and for the VAT value.
        Dim netAmountItem As ixnovia.Formats.PDF.Reader.PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("MwSt.", False, Backward)
        Dim vatAmountLine As ixnovia.Formats.PDF.Reader.PDFLine = Nothing
        ' The rate is detected by trying the words 19% and then 16%, both with the Backward
        ' direction. A failed lookup, such as reading PDFLine of a missing result, raises inside
        ' the Try and moves on to the next rate. Each rate is assigned only after its line is
        ' found.
        Try

            vatAmountLine = CurrentInvoicePDF.SearchFirstWordItem("19%", False, Backward).PDFLine
            _taxRatePercent = 19
        Catch ex As Exception
            Try
                vatAmountLine = CurrentInvoicePDF.SearchFirstWordItem("16%", False, Backward).PDFLine
                _taxRatePercent = 16
            Catch ex1 As Exception
                Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
            End Try

        End Try

        Dim vatAmountItem As ixnovia.Formats.PDF.Reader.PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("MwSt.", False, Backward)
        ' This line is the EUR found with the Forward direction, while its left boundary is the
        ' right edge of the EUR item found with the Backward direction.
        Dim grossAmountLine As ixnovia.Formats.PDF.Reader.PDFLine = CurrentInvoicePDF.SearchFirstWordItem("EUR", False, Forward).PDFLine
        If grossAmountLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        Dim grossAmountItem As ixnovia.Formats.PDF.Reader.PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("EUR", False, Backward)
        Dim netSum As Decimal = Nothing

        For Each lineItem As ixnovia.Formats.PDF.Reader.PDFLineItem In currencyLine.Items
            If lineItem.Left >= netAmountItem.RightBound Then
                netSum = CDec(lineItem.Text)
                Exit For
            End If
        Next

        Dim vatSum As Decimal = Nothing
        If vatAmountLine IsNot Nothing Then
            For Each lineItem As ixnovia.Formats.PDF.Reader.PDFLineItem In vatAmountLine.Items
                If lineItem.Left >= vatAmountItem.RightBound Then
                    vatSum = CDec(lineItem.Text)
                    Exit For
                End If
            Next
        End If


        Dim grossSum As Decimal = Nothing
        For Each lineItem As ixnovia.Formats.PDF.Reader.PDFLineItem In grossAmountLine.Items
            If lineItem.Left >= grossAmountItem.RightBound Then
                grossSum = CDec(lineItem.Text)
                Exit For
            End If
        Next

        _grossAmount = netSum
        _vATAmount = vatSum
        _netAmount = grossSum

    End Sub

    ''' <summary>
    ''' Reads the store number as the first run of four or five digits on the first delivery line,
    ''' the LIEF. line. The match is greedy, so 123456 gives 12345 and 4711 gives 4711, and no match
    ''' returns an empty string. The delivery range must hold at least one line, because
    ''' adressLines(0) is read.
    ''' </summary>
    Private Function GetStoreNo() As String
        Dim retval As String = ""
        Dim adressLines As List(Of ixnovia.Formats.PDF.Reader.PDFLine) = New List(Of ixnovia.Formats.PDF.Reader.PDFLine)

        Dim postlCodeRegex As Regex = New Regex("[0-9]{4,5}")

        For index As Integer = _deliveryAdressLineStartIndex To _deliveryAdressLineStopIndex - 1
            adressLines.Add(FirstPage.Lines(index))
        Next index

        Dim postCodeMatch As Match = postlCodeRegex.Match(adressLines(0).ToString)

        If postCodeMatch.Success Then
            retval = postCodeMatch.Value
            _storeNo = retval
        End If

        Return retval
    End Function

End Class
