' Reads invoices laid out in the VR Payment format from a parsed PDF and turns them into the
' header, addresses, line items and sums that the PdfParser base expects. IsInvoice recognises the
' layout from the third line of the first page. Init then caches the first and last page, the
' voucher type, the invoice number and the two tables, so every later getter reads those fields
' and Init must have run before them. GetInvoiceItems walks the position table row by row,
' grouping items under each terminal starter row and pricing gross amounts from a fixed tax-code
' table. GetSumAmounts totals those items per group and adds an invoice-level sum taken from the
' last row of the sums table. A missing or malformed part is mostly reported by throwing
' ReadInvoiceFailedException with a resource message.
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable

Public Class VRPayment
    Inherits PdfParser


    ''' <summary>
    ''' Full path passed to Init; GetVoucherFiles hands out only its file name part.
    ''' </summary>
    Private _currentFileName As String = ""
    ''' <summary>
    ''' Stays None unless the fourth line of the first page starts with Rechnung; it is set once in
    ''' Init and passed into the head information.
    ''' </summary>
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    Private _invoiceNo As String = ""
    ''' <summary>
    ''' Position table located once in Init, between the item header and either the sums header or
    ''' the price legend; GetInvoiceItems walks its rows.
    ''' </summary>
    Private _itemsTable As Table = Nothing
    ''' <summary>
    ''' Sums table located once in Init; only its last row is read, by the net, VAT and gross
    ''' getters.
    ''' </summary>
    Private _sumsTable As Table = Nothing
    ''' <summary>
    ''' Direction GetInvoiceTaxRate uses to find the last MWSt. header on a page.
    ''' </summary>
    Private ReadOnly _backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Private _firstPage As Ixnovia.Formats.PDF.Reader.PDFPage = Nothing
    Private _lastPage As Ixnovia.Formats.PDF.Reader.PDFPage = Nothing
    ''' <summary>
    ''' Maps the code in the second cell of an item row to a rate expressed as a fraction, not a
    ''' percentage; the dictionary indexer throws for a code that is not listed here.
    ''' </summary>
    Private ReadOnly _taxRates As New Dictionary(Of String, Decimal) From {
        {"A0", 0D},
        {"A2", 0.07D},
        {"A6", 0.16D},
        {"A7", 0.19D},
        {"AK", 0.19D},
        {"Y9", 0D}}

    ''' <summary>
    ''' Direction GetCurrencyID uses when it reads along the item header line.
    ''' </summary>
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward
    Friend ReadOnly Property FirstPage As Ixnovia.Formats.PDF.Reader.PDFPage
        Get
            Return _firstPage
        End Get
    End Property


    ''' <summary>
    ''' The base Init runs first, and CurrentInvoicePDF is only read after it to cache the first and
    ''' last page, which are the same page for a one-page PDF. The order matters: the voucher type
    ''' and invoice number read FirstPage, so it must be set before them. Both tables are located
    ''' here once, so a missing table fails the whole Init rather than a later getter.
    ''' </summary>
    Protected Overrides Sub Init(ByVal currentFileName As String, ByVal currentPDF As Ixnovia.Formats.PDF.Reader.PDF)

        MyBase.Init(currentFileName, currentPDF)

        _currentFileName = currentFileName

        _firstPage = CurrentInvoicePDF.Pages.First
        _lastPage = CurrentInvoicePDF.Pages.Last

        _voucherType = GetVoucherType()
        _invoiceNo = GetInvoiceNo()

        _itemsTable = GetItemsTable()
        _sumsTable = GetSumsTable()
    End Sub

    Protected Overrides ReadOnly Property InvoiceTypeName As String = "VRPayment"
    Protected Overrides ReadOnly Property InvoiceTypeId As Integer = 12

    ''' <summary>
    ''' List of invoice specific mapping types needed by parsers
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            ' The list is built anew on every read of the property, in the order of the Add calls
            ' below.
            Dim result As New List(Of EM3MappingType)

            result.Add(EM3MappingType.CompanyBankAccountNumber)
            result.Add(EM3MappingType.CompanyBankBLZ)
            result.Add(EM3MappingType.CompanyBankIBAN)
            result.Add(EM3MappingType.CompanyBankBIC)
            result.Add(EM3MappingType.CompanyBankAccountHolder)

            result.Add(EM3MappingType.None)

            result.Add(EM3MappingType.CompanyInvoiceMatchCode)
            result.Add(EM3MappingType.CompanyInvoiceCompanyId)
            result.Add(EM3MappingType.CompanyInvoiceStoreNo)
            result.Add(EM3MappingType.CompanyInvoiceStoreNoAlt)
            result.Add(EM3MappingType.CompanyInvoiceExternalStoreNo)

            result.Add(EM3MappingType.CompanyAccountingMatchCode)
            result.Add(EM3MappingType.CompanyAccountingCompanyId)
            result.Add(EM3MappingType.CompanyAccountingStoreNo)
            result.Add(EM3MappingType.CompanyAccountingStoreNoAlt)
            result.Add(EM3MappingType.CompanyAccountingExternalStoreNo)

            result.Add(EM3MappingType.CompanyDeliveryMatchCode)
            result.Add(EM3MappingType.CompanyDeliveryCompanyId)
            result.Add(EM3MappingType.CompanyDeliveryStoreNo)
            result.Add(EM3MappingType.CompanyDeliveryStoreNoAlt)
            result.Add(EM3MappingType.CompanyDeliveryExternalStoreNo)

            result.Add(EM3MappingType.CustomerInvoiceMatchCode)
            result.Add(EM3MappingType.CustomerInvoiceExternalCompanyId)
            result.Add(EM3MappingType.CustomerInvoiceStoreNo)
            result.Add(EM3MappingType.CustomerInvoiceStoreNoAlt)
            result.Add(EM3MappingType.CustomerInvoiceExternalStoreNo)

            result.Add(EM3MappingType.CompanyVatNo)


            Return result

        End Get
    End Property

    ''' <summary>
    ''' Registers the same PDF, by file name only, twice: once as the invoice PDF and once as the
    ''' accounting PDF.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim result As New List(Of VoucherFile)

        Dim vfile As New VoucherFile(EM3Invoice.VoucherFileTypes.InvoicePdf, System.IO.Path.GetFileName(_currentFileName))
        result.Add(vfile)
        vfile = New VoucherFile(EM3Invoice.VoucherFileTypes.AccountingPdf, System.IO.Path.GetFileName(_currentFileName))
        result.Add(vfile)

        Return result
    End Function


    ''' <summary>
    ''' Recognises the format from the third line of the first page, which needs at least nine
    ''' items, with the first two reading vr and payment in any case once surrounding spaces are
    ''' trimmed. Any exception while reaching that line, such as a PDF with fewer than three lines,
    ''' counts as not this format rather than as an error.
    ''' </summary>
    Protected Overrides Function IsInvoice(ByVal parsedPDF As PDF) As Boolean

        Try
            Dim lineItems = parsedPDF.Pages(0).Lines(2).Items
            If lineItems Is Nothing OrElse lineItems.Count < 9 Then Return False

            If lineItems(0).Text.Trim.ToLower <> "vr" Or lineItems(1).Text.Trim.ToLower <> "payment" Then
                Return False

            End If

        Catch ex As Exception
            Return False

        End Try

        Return True

    End Function


    ''' <summary>
    ''' Builds a single period spanning the whole booking month read to the right of the
    ''' Buchungsperiode label.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)

        'vorhandene:     Buchungsperiode: 10.2018

        Dim result = New List(Of PerformancePeriod)

        ' Takes the first item right of the label on the first page; a missing item or text
        ' without a dot fails with the period-not-found message.
        Dim periodLine As PDFLineItem = FirstPage.GetNextPDFLineItemsRight("Buchungsperiode").FirstOrDefault

        If periodLine Is Nothing OrElse Not periodLine.Text.Contains(".") Then Throw New ReadInvoiceFailedException(My.Resources.VRPayment_PerformancePeriodNotFoundMessage)

        ' The text before the dot becomes the month and the text after it the year. Both must be
        ' numeric, and a month outside 1 to 12 fails in the Date constructor and is reported with
        ' the same invalid-period message.
        Dim periodMonth As String = periodLine.Text.Before(".")
        Dim periodYear As String = periodLine.Text.After(".")

        If Not IsNumeric(periodMonth) Or Not IsNumeric(periodYear) Then Throw New ReadInvoiceFailedException(My.Resources.VRPayment_PeriodInvalidMessage & periodLine.Text)

        Dim _startDate As New Date
        Dim _endDate As Date

        Try
            _startDate = New Date(periodYear, periodMonth, 1)

        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_PeriodInvalidMessage & periodLine.Text)

        End Try

        ' The last day comes from adding one month to the first day and stepping back one day, so
        ' a 30-day month ends on the 30th and a February of a leap year on the 29th.
        _endDate = _startDate.AddMonths(1).AddDays(-1)

        result.Add(New PerformancePeriod(_startDate, _endDate))

        Return result

    End Function

    ''' <summary>
    ''' Assembles the header from the invoice number and voucher type cached in Init, plus the date,
    ''' currency and payment method read from the pages here.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation

        Dim result As HeadInformation

        Dim INVDate As Date = New Date(1, 1, 1)
        Dim INVDateString As String = ""

        Try
            INVDateString = GetInvoiceDateString()
            ' CDate parses with the current culture. An empty string, which GetInvoiceDateString
            ' returns when no Rechnungsdatum label is found, fails here too, and the message
            ' includes the text that was tried.
            INVDate = CDate(INVDateString)

        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.VRPayment_InvalidDateFormat, INVDateString))
        End Try

        Dim CurrencyId As String = GetCurrencyID()

        Dim CurrencyIDParsed As CurrencyEnum = CurrencyEnum.None

        ' Only EUR is recognised; any other currency text, including an empty one, leaves the
        ' currency as None.
        If CurrencyId = "EUR" Then
            CurrencyIDParsed = CurrencyEnum.EUR
        End If

        result = New HeadInformation(_invoiceNo, INVDate, CurrencyIDParsed, _voucherType)

        Dim _paymentMethodID As PaymentMethodEnum = GetPaymentMethodID()

        Dim _paymentCondition As String = ""

        ' The condition text is only set when GetPaymentMethodID found the direct-debit wording on
        ' the last or second-to-last page.
        If _paymentMethodID = PaymentMethodEnum.Abbuchung Then
            _paymentCondition = "Abbuchung"
        End If

        _paymentMethodID = -1

        Dim _storeNo As String = GetHeadStoreNo()

        result.PaymentMethodID = _paymentMethodID
        result.PaymentCondition = _paymentCondition
        result.StoreNo = _storeNo

        Return result

    End Function

    ''' <summary>
    ''' Builds the single issuer address from the items to the right of the Payment word on the
    ''' first page, plus the VAT ID and the IBAN.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(ByVal currentInvoicePDF As PDF) As List(Of ParserAddress)
        Dim result = New List(Of ParserAddress)
        ' The forward search collects items right of Payment within a tolerance of 2 on both
        ' sides; their count decides below where the company ID and the store number sit.
        Dim senderAddressLines = FirstPage.GetNextPDFLineItemsRight("Payment", 2, 2, False, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward)

        ' No items at all and fewer than five items are reported with different messages.
        If senderAddressLines Is Nothing OrElse senderAddressLines.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.VRPayment_SenderAddressNotFoundMessage)

        If senderAddressLines.Count < 5 Then
            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_SenderAddressNotEnoughItemsMessage)
        End If

        Dim senderCompanyID As String = Nothing
        Dim senderStoreNo As String = Nothing

        ' Seven items put the company ID at index 5 and the store number at index 6; eight or nine
        ' items shift both one place, to 6 and 7. For example, with eight items, item 7 has #, :
        ' and the trailing info-line marker stripped to leave the store number. Any other count is
        ' not one of the known layouts and is rejected with the count in the message.
        Select Case senderAddressLines.Count
            Case 7
                senderCompanyID = senderAddressLines(5).Text
                senderStoreNo = senderAddressLines(6).Text.Replace("#", "").Replace(":", "").Replace("end_infozeile", "")
            Case 8
                senderCompanyID = senderAddressLines(6).Text
                senderStoreNo = senderAddressLines(7).Text.Replace("#", "").Replace(":", "").Replace("end_infozeile", "")
            Case 9
                senderCompanyID = senderAddressLines(6).Text
                senderStoreNo = senderAddressLines(7).Text.Replace("#", "").Replace(":", "").Replace("end_infoz", "")
            Case Else
                Throw New ReadInvoiceFailedException(My.Resources.VRPayment_SenderAddressFormatChangedMessage & senderAddressLines.Count)
        End Select

        Try
            ' The conversion only checks that the company ID is an integer. The number is not
            ' kept, and the original text goes into the address.
            Dim senderCompanyIDNumber As Integer = CInt(senderCompanyID)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_SenderAddressFormatChangedMessage & senderCompanyID)
        End Try

        ' The first item, with commas removed, follows the fixed prefix to form the issuer name.
        ' Items 2 and 3 form the street line, and both always exist here because the count is at
        ' least seven.
        Dim senderName As String = "VR Payment " & senderAddressLines(0).Text.Replace(",", "")
        Dim senderAddress As String = ""

        For i = 2 To 3
            senderAddress &= senderAddressLines(i).Text & " "
        Next

        Dim senderVatId As String = ""

        ' Searches backward through the whole document for the items right of USt.-ID and joins
        ' the first four without separators; fewer than four is treated as no VAT ID.
        Dim VatIDParts = currentInvoicePDF.GetNextPDFLineItemsRight(Of String)("USt.-ID ", 0.2D, 0.2D, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward)
        If VatIDParts Is Nothing OrElse VatIDParts.Count < 4 Then

            Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)

        End If
        senderVatId = VatIDParts(0) & VatIDParts(1) & VatIDParts(2) & VatIDParts(3)

        'And IBAN
        Dim senderIBAN As String = ""
        ' The IBAN is optional. The first six items right of IBAN: are trimmed and joined, and any
        ' failure, such as finding fewer than six items or none at all, is swallowed. That leaves
        ' the IBAN empty while the address is still returned.
        Try
            Dim IBANParts = currentInvoicePDF.GetNextPDFLineItemsRight("IBAN:", 0.2D, 0.2D, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward)
            If IBANParts Is Nothing OrElse IBANParts.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_IBANWrongMessage)
            End If
            senderIBAN = String.Format(IBANParts(0).Text.Trim & IBANParts(1).Text.Trim & IBANParts(2).Text.Trim & IBANParts(3).Text.Trim & IBANParts(4).Text.Trim & IBANParts(5).Text.Trim)

        Catch ex As Exception

        End Try

        ' Only the store number and the VAT ID are trimmed; the company ID is used exactly as
        ' read.
        Dim senderAddressObj As New ParserAddress(AddressTypeEnum.Issuer, senderName, senderCompanyID, senderStoreNo.Trim, "", senderVatId.Trim)
        senderAddressObj.Address = senderAddress.Trim
        senderAddressObj.IBAN = senderIBAN
        result.Add(senderAddressObj)

        Return result

    End Function

    ''' <summary>
    ''' Billing and delivery addresses come from the same block of the first page; only the address
    ''' type differs.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Return New List(Of ParserAddress)({GetCustomerAddress(AddressTypeEnum.Invoice)})
    End Function
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Return New List(Of ParserAddress)({GetCustomerAddress(AddressTypeEnum.Delivery)})
    End Function


    ''' <summary>
    ''' The gross total is the last cell of the sums table's last row, and that row must have three
    ''' or five cells. Any other shape, an empty table or a failed conversion is reported as gross
    ''' amount not found.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal

        Dim result As Decimal = 0D
        Try

            Dim SumsTableRow = _sumsTable.Rows.Last

            If SumsTableRow.TableCells.Count = 3 Or SumsTableRow.TableCells.Count = 5 Then

                result = SumsTableRow.TableCells.Last.CellValue

            Else

                Throw New ReadInvoiceFailedException(My.Resources.VRPayment_TotalGrossAmountNotFoundMessage)

            End If

        Catch ex As Exception

            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_TotalGrossAmountNotFoundMessage)

        End Try

        Return result


    End Function

    ''' <summary>
    ''' Produces one terminal-group sum per distinct GroupDescription, totalled from the items. It
    ''' then adds one invoice sum whose amounts come from the PDF's sums table rather than from the
    ''' items.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)

        Dim result = New List(Of ParserSumAmount)

        ' GroupDescription holds the joined starter row of each group, so two groups with
        ' identical starter text are merged into one sum.
        Dim stores As List(Of String) = (From CurrentItem In InvoiceItems Select CurrentItem.GroupDescription).Distinct.ToList

        For Each store In stores

            Dim SumAmount As Decimal = (From CurrenItem In InvoiceItems Where CurrenItem.GroupDescription = store).Sum(Function(currentItem) currentItem.NetAmount)

            Dim SumGroros As Decimal = (From CurrenItem In InvoiceItems Where CurrenItem.GroupDescription = store).Sum(Function(currentItem) currentItem.GrossAmount)

            Dim SumVat As Decimal = (From CurrenItem In InvoiceItems Where CurrenItem.GroupDescription = store).Sum(Function(currentItem) currentItem.VatAmount)

            Dim Subitems As New List(Of ISumItem)

            ' The same item objects serve as sub-items here and again in the invoice sum below, so
            ' each item is listed in its group and in the invoice total.
            For Each item In (From InvoiceItem In InvoiceItems Where InvoiceItem.GroupDescription = store).ToList
                Subitems.Add(item)
            Next

            Dim storeSum = New ParserSumAmount(EM3Invoice.SumAmountLevels.TerminalGroup, SumAmount, SumVat, SumGroros, Subitems) With {.Name = store}
            result.Add(storeSum)

        Next

        Dim subInvoiceItems As New List(Of ISumItem)
        For Each item In InvoiceItems
            subInvoiceItems.Add(item)
        Next

        ' Net and VAT read the same last sums row as GetTotalGrossAmount: cells 0 and 1 of a
        ' three-cell row, or cells 2 and 3 of a five-cell row.
        Dim _PdfAmountNet As Decimal = GetPDFAmountNet()
        Dim _PdfAmountVat As Decimal = GetPDFAmountVat()
        Dim _totalGrossAmount As Decimal = GetTotalGrossAmount()

        Dim invoiceSum = New ParserSumAmount(EM3Invoice.SumAmountLevels.Invoice, _PdfAmountNet, _PdfAmountVat, _totalGrossAmount, subInvoiceItems)
        result.Add(invoiceSum)

        Return result

    End Function

    ''' <summary>
    ''' Enumerates all TableLine types for this Format
    ''' </summary>
    Private Enum TableLineType
        NONE = 0
        TerminalGroupStarter = 1
        TerminalRegularItem = 2
        TerminalGroupSum = 3
        LineNotNeeded = 4
    End Enum

    ''' <summary>
    ''' Turns the position table into items by keeping state across rows. A starter row sets the
    ''' current group text and the store number after #, regular rows fill the item fields, and the
    ''' block after the branches either switches groups or appends the item. The field variables are
    ''' not reset between rows, so a value read on one row stays in effect until a later row
    ''' overwrites it.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)

        Dim LineCounter As Integer = 0

        Dim CurrentStore As String = ""
        Dim NewStore As String = ""

        Dim TerminalId As String = ""
        Dim ArticleNumber As String = ""
        Dim PTStoreNo As String = ""

        Dim ArticleDescription As String = ""
        Dim Quantity As Decimal = 0.0

        Dim Unit As String = ""
        Dim UnitPriceNet As Decimal = 0.0
        Dim UnitPriceCurrency As String = ""

        Dim ItemNetAmount As Decimal = 0.0

        Dim StoreItems As New List(Of ParserInvoiceItem)
        Dim TerminalItems As New List(Of ParserInvoiceItem)

        For Each tableRow In _itemsTable.Rows

            ' A starter row has exactly three cells with TerminalID in the first. Its third cell
            ' holds the store number after #, which becomes InvoiceItemStoreNo for every item of
            ' the group.
            If tableRow.TableCells.Count = 3 And tableRow.TableCells(0).CellValue = "TerminalID" Then

                'This describes the terminal starter line
                NewStore = String.Join(" ", tableRow.TableCells)
                PTStoreNo = tableRow.TableCells(2).CellValue.After("#")

            ElseIf tableRow.TableCells.Count = 6 Or tableRow.TableCells.Count = 8 Then

                'This describes the FRP regular item line 
                LineCounter += 1

                ' A six-cell row has no unit price, and its cell 5 is the net amount. An
                ' eight-cell row adds the unit price and its currency in cells 5 and 6, which
                ' moves the net amount to cell 7. Cell 1 is the tax code used for the rate lookup
                ' below.
                ArticleNumber = tableRow.TableCells(0).CellValue
                TerminalId = tableRow.TableCells(1).CellValue
                ArticleDescription = String.Join(" ", tableRow.TableCells(2).Items)

                Quantity = tableRow.TableCells(3).CellValue
                Unit = tableRow.TableCells(4).CellValue

                If tableRow.TableCells.Count = 6 Then
                    UnitPriceNet = 0
                    ItemNetAmount = tableRow.TableCells(5).CellValue
                Else
                    UnitPriceNet = tableRow.TableCells(5).CellValue
                    UnitPriceCurrency = tableRow.TableCells(6).CellValue
                    ItemNetAmount = tableRow.TableCells(7).CellValue
                End If

            Else

                ' Single-cell rows carry no item data and skip the grouping step entirely.
                If tableRow.TableCells.Count = 1 Then Continue For

                ' A two-cell Versandkosten row becomes an item with quantity 1 and no unit. It
                ' reuses the tax code of the previous item row, so it is rejected when no item row
                ' came before it.
                If tableRow.TableCells.Count = 2 AndAlso tableRow.TableCells(0).CellValue = "Versandkosten" Then

                    'This is an article line with only 2 cells.
                    LineCounter += 1
                    ArticleDescription = String.Join(" ", tableRow.TableCells(0).Items)

                    ItemNetAmount = tableRow.TableCells(1).CellValue
                    Quantity = 1.0D
                    Unit = ""
                    UnitPriceNet = 0
                    If TerminalId = "" Then
                        Throw New ReadInvoiceFailedException(String.Concat(My.Resources.VRPayment_InterpretationOfTableLineFailedMessage, tableRow.ToString))
                    End If
                Else

                    ' Any other row shape is not a known row type and stops the whole read, with
                    ' the row text in the message.
                    Throw New ReadInvoiceFailedException(String.Concat(My.Resources.VRPayment_InterpretationOfTableLineFailedMessage, tableRow.ToString))

                End If

            End If


            ' A starter row always enters this branch, so it only switches groups and that row
            ' never becomes an item. Items of the previous group are kept only when a group
            ' was open; every group starts with a fresh TerminalItems list.
            If CurrentStore <> NewStore OrElse (tableRow.TableCells.Count = 3 AndAlso tableRow.TableCells(0).CellValue = "TerminalID") Then

                If CurrentStore <> "" Then
                    'So this is a new Group with a new Store starting. So, first, I store the items of the last group to the InvoiceItems collection
                    StoreItems.AddRange(TerminalItems)
                End If

                'And I create a new terminal items list ...
                TerminalItems = New List(Of ParserInvoiceItem)

                ''... and update the Store var to the new terminal
                CurrentStore = NewStore
            Else
                ' This is just a line item in a group.

                Dim VATRate = _taxRates(TerminalId)

                ' The gross amount is net times one plus the fractional rate, while the item
                ' stores the rate as a percentage. For example, a net amount of 11.95 with code A7
                ' gives 11.95 × 1.19 = 14.2205 gross and a stored rate of 19.
                Dim Item_GROS_Amount As Decimal = ItemNetAmount * (1 + VATRate)

                VATRate = _taxRates(TerminalId) * 100D

                ' LineCounter is the running count of item rows over the whole table, not per
                ' group, and becomes the item's position.
                Dim item As New ParserInvoiceItem(LineCounter, VATRate, ItemNetAmount, Item_GROS_Amount, True) With {
                    .ArticleDescription = ArticleDescription,
                    .GroupDescription = CurrentStore,
                    .InvoiceItemStoreNo = PTStoreNo,
                    .Quantity = Quantity,
                    .UnitPriceNet = UnitPriceNet,
                    .PriceUnit = Unit
                }


                TerminalItems.Add(item)
            End If
        Next

        ' Adds the items of the last group, which no later starter row would flush.
        StoreItems.AddRange(TerminalItems)

        Return StoreItems

    End Function

    ''' <summary>
    ''' Locates the sums table. It starts after the line holding all four sum headers and ends at
    ''' whichever comes first: the payment-amount sentence, the sofort zahlbar line, or either word
    ''' split of the price legend.
    ''' </summary>
    Private Function GetSumsTable() As Table

        Dim result As Table = Nothing

        Dim TableStartAsFirstLineAfterTableLineList = New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence({"MWSt.", "Nettobetrag", "MwSt.Betrag", "Bruttobetrag"}, TableSequenceLine.TableTerminationSequenceSearchMode.All, False)}

        Dim TableEndAsFirstLineAfterTableLineList = New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence({"Der", "Rechnungsbetrag", "in", "Höhe", "von"}, TableSequenceLine.TableTerminationSequenceSearchMode.OnlyFresh, False),
                CreateTableTerminationSequence({"sofort", "zahlbar", "ohne", "Abzug"}, TableSequenceLine.TableTerminationSequenceSearchMode.All, False),
                CreateTableTerminationSequence({"Min=Mindestpreis,", "Max=", "Maximalpreis,", "Ges=Gesamtpreis"}, TableSequenceLine.TableTerminationSequenceSearchMode.All, False),
                CreateTableTerminationSequence({"Min=Mindestpreis,", "Max=Maximalpreis,", "Ges=Gesamtpreis"}, TableSequenceLine.TableTerminationSequenceSearchMode.All, False)}

        Dim firstTableLines As New List(Of TableColumnDescription) From {
                New TableColumnDescription("MWSt.", 170D, 188D, TableColumnDescription.ColumnValueRequirements.None),
                New TableColumnDescription("St", 190D, 240D, TableColumnDescription.ColumnValueRequirements.None),
                New TableColumnDescription("Nettobetrag", 250D, 345D, TableColumnDescription.ColumnValueRequirements.None),
                New TableColumnDescription("MwSt.Betrag", 350D, 454D, TableColumnDescription.ColumnValueRequirements.None),
                New TableColumnDescription("Bruttobetrag", 450D, 560D, TableColumnDescription.ColumnValueRequirements.None)}

        Dim TableDescription = New TableDescription("Summentabelle", TableStartAsFirstLineAfterTableLineList, TableEndAsFirstLineAfterTableLineList, firstTableLines) With {
                .PageUpperBoundAsTableStartAllowed = False,
                .PageLowerBoundAsTableEndAllowed = False}

        ' Any exception from GetTable is replaced by the sum-table-not-found message alone,
        ' whereas GetItemsTable appends the inner message and stack trace.
        Try
            result = CurrentInvoicePDF.GetTable(TableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_SumTableNotFoundMessage)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns the trimmed text after the first #, or an empty string when there is none; for
    ''' example, abc #12 gives 12.
    ''' </summary>
    Private Function GetStoreNo(ByVal description As String) As String
        Dim result As String = ""
        If description.Trim.ToLower.Contains("#") Then
            Dim start As Integer = description.Trim.ToLower.IndexOf("#")
            result = description.Substring(start + 1).Trim
        End If
        Return result
    End Function

    ''' <summary>
    ''' Classifies a row by its cell count. One cell holding an Artikeltext value is a group starter
    ''' unless a group is already open; two cells with both Artikel-Nr. and Artikeltext are a
    ''' starter; eight cells are a regular item; everything else is marked as not needed.
    ''' </summary>
    Private Function GetTableLineType(ByVal tableRow As TableRow, isInGroup As Boolean) As TableLineType

        Dim found As Boolean = False
        Dim result As TableLineType = TableLineType.NONE

        Select Case tableRow.TableCells.Count

            Case 1

                If tableRow.TableCells.Item("Artikeltext") IsNot Nothing Then

                    'This describes the terminal group starter line.

                    found = True
                    Select Case isInGroup

                        Case True

                            result = TableLineType.LineNotNeeded

                        Case False

                            result = TableLineType.TerminalGroupStarter

                    End Select
                Else

                    found = True
                    result = TableLineType.LineNotNeeded

                End If


            Case 2

                If tableRow.TableCells.Item("Artikel-Nr.") IsNot Nothing AndAlso tableRow.TableCells.Item("Artikeltext") IsNot Nothing Then

                    'This describes the terminal group starter line.
                    found = True
                    result = TableLineType.TerminalGroupStarter

                Else
                    found = True
                    result = TableLineType.LineNotNeeded

                End If


            Case 8

                found = True
                result = TableLineType.TerminalRegularItem


            Case Else

                found = True
                result = TableLineType.LineNotNeeded

        End Select

        If Not found Then
            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_InvoiceItemLineTypeNotFoundMessage & tableRow.ToString)
        End If

        Return result

    End Function

    ''' <summary>
    ''' Locates the position table. It starts after the header line Artikel-Nr., St, Artikeltext and
    ''' ends at the sums header, which is also where the sums table starts, or at the price legend
    ''' in either of its two word splits.
    ''' </summary>
    Private Function GetItemsTable() As Table

        Dim result As Table = Nothing

        Dim TableStartAsFirstLineAfterTableLineListe = New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence({"Artikel-Nr.", "St", "Artikeltext"}, TableSequenceLine.TableTerminationSequenceSearchMode.OnlyFresh, False)}


        Dim TableEndAsFirstLineAfterTableLineList = New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence({"MWSt.", "Nettobetrag", "MwSt.Betrag", "Bruttobetrag"}, TableSequenceLine.TableTerminationSequenceSearchMode.All, False),
                CreateTableTerminationSequence({"Min=Mindestpreis,", "Max=", "Maximalpreis,", "Ges=Gesamtpreis"}, TableSequenceLine.TableTerminationSequenceSearchMode.All, False),
                CreateTableTerminationSequence({"Min=Mindestpreis,", "Max=Maximalpreis,", "Ges=Gesamtpreis"}, TableSequenceLine.TableTerminationSequenceSearchMode.All, False)}

        ' GetInvoiceItems reads an eight-cell row as all eight columns in this order, and a
        ' six-cell row as these columns without Einzelpreis and PE.
        Dim firstTableLines As New List(Of TableColumnDescription) From {
                New TableColumnDescription("Artikel-Nr.", 30D, 90D, TableColumnDescription.ColumnValueRequirements.Mandatory),
                New TableColumnDescription("St", 100D, 110D, TableColumnDescription.ColumnValueRequirements.Mandatory),
                New TableColumnDescription("Artikeltext", 120D, 300D, TableColumnDescription.ColumnValueRequirements.None),
                New TableColumnDescription("Menge", 310D, 364D, TableColumnDescription.ColumnValueRequirements.None),
                New TableColumnDescription("ME", 365D, 390D, TableColumnDescription.ColumnValueRequirements.None),
                New TableColumnDescription("Einzelpreis", 400D, 440D, TableColumnDescription.ColumnValueRequirements.None),
                New TableColumnDescription("PE", 441D, 480D, TableColumnDescription.ColumnValueRequirements.None),
                New TableColumnDescription("Nettowert/EUR", 490D, 560D, TableColumnDescription.ColumnValueRequirements.None)}

        Dim TableDescription = New TableDescription("Positionstabelle", TableStartAsFirstLineAfterTableLineListe, TableEndAsFirstLineAfterTableLineList, firstTableLines) With {
                .PageUpperBoundAsTableStartAllowed = False,
                .PageLowerBoundAsTableEndAllowed = False}

        ' On failure the exception text carries the library's own message and stack trace after
        ' the resource message.
        Try
            result = CurrentInvoicePDF.GetTable(TableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Net total from the last sums row: cell 0 of a three-cell row, or cell 2 of a five-cell row,
    ''' where the tax code and St columns come first.
    ''' </summary>
    Private Function GetPDFAmountNet() As Decimal

        Dim result As Decimal = 0D
        Try

            Dim SumsTableRow = _sumsTable.Rows.Last
            If SumsTableRow.TableCells.Count = 3 Then
                result = SumsTableRow.TableCells(0).CellValue
            ElseIf SumsTableRow.TableCells.Count = 5 Then
                result = SumsTableRow.TableCells(2).CellValue
            Else

                Throw New ReadInvoiceFailedException(My.Resources.VRPayment_NetAmountNotFoundMessage)

            End If

        Catch ex As Exception

            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_NetAmountNotFoundMessage)

        End Try

        Return result

    End Function

    ''' <summary>
    ''' VAT total from the same row, one cell to the right of the net amount in either layout.
    ''' </summary>
    Private Function GetPDFAmountVat() As Decimal

        Dim result As Decimal = 0D
        Try

            Dim SumsTableRow = _sumsTable.Rows.Last
            If SumsTableRow.TableCells.Count = 3 Then
                result = SumsTableRow.TableCells(1).CellValue
            ElseIf SumsTableRow.TableCells.Count = 5 Then
                result = SumsTableRow.TableCells(3).CellValue
            Else

                Throw New ReadInvoiceFailedException(My.Resources.VRPayment_VatNotFoundMessage)

            End If

        Catch ex As Exception

            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_VatNotFoundMessage)

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Reads the recipient block from the first-page lines returned for 160 to 250. It keeps only
    ''' lines that begin left of horizontal position 250 and, within them, only the items left of
    ''' 250, so text in the right-hand part of the page is ignored.
    ''' </summary>
    Function GetCustomerAddress(ByVal adressType As AddressTypeEnum) As ParserAddress
        Dim addressRows = FirstPage.GetLines(160, 250)

        Dim addressAsLists As New List(Of List(Of String))
        For Each pdfLine In addressRows
            Dim addressList As New List(Of String)
            If pdfLine.Items(0).LeftBound < 250 Then
                For Each pdfLineItem In pdfLine.Items
                    If pdfLineItem.LeftBound < 250 Then addressList.Add(pdfLineItem.Text)
                Next
                addressAsLists.Add(addressList)
            End If
        Next

        ' Three to five lines are accepted, counted before a leading "Firma" line is removed;
        ' at least three must remain after it.
        If addressAsLists.Count < 3 Or addressAsLists.Count > 5 Then
            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_InvoiceAddressNotEnoughItemsMessage)
        End If

        ' A leading line consisting only of Firma is dropped, so the name starts with the line
        ' after it.
        If addressAsLists(0)(0) = "Firma" And addressAsLists(0).Count = 1 Then
            addressAsLists.RemoveAt(0)
            If addressAsLists.Count < 3 Then
                Throw New ReadInvoiceFailedException(My.Resources.VRPayment_InvoiceAddressNotEnoughItemsMessage)
            End If
        End If

        ' After that, the first line is the name, the second-last the street, and the last the zip
        ' followed by the city. Name2 is only filled when exactly four lines remain, so a three-
        ' or five-line block gets none. For example, the four lines A, B, street and 12345 Town
        ' yield name A, name2 B, the street, and zip 12345.
        Dim name1 As String = ""
        For Each line In addressAsLists(0)
            name1 &= line.Trim & " "
        Next

        Dim name2 As String = ""
        If addressAsLists.Count = 4 Then
            For Each line In addressAsLists(1)
                name2 &= line & " "
            Next
        End If

        Dim street As String = ""
        For Each line In addressAsLists(addressAsLists.Count - 2)
            street &= line.Trim & " "
        Next

        ' The zip is the first item of the last line, and every remaining item of that line is
        ' joined into the city.
        Dim zip As String = addressAsLists(addressAsLists.Count - 1)(0)
        Dim city As String = ""
        For i = 1 To addressAsLists(addressAsLists.Count - 1).Count - 1
            city &= addressAsLists(addressAsLists.Count - 1)(i) & " "
        Next

        Dim result As New ParserAddress(adressType, name1.Trim, zip.Trim, city.Trim, "", "")
        result.AdditionalAddressName = name2.Trim
        result.Address = street.Trim

        Return result

    End Function

    ''' <summary>
    ''' Returns Abbuchung when the item right of Bankkonto is exactly abgebucht. It looks first on
    ''' the last page and then, for multi-page PDFs, on the page before it. A value of -1 means the
    ''' wording was not found, and lookup errors are ignored.
    ''' </summary>
    Function GetPaymentMethodID() As PaymentMethodEnum

        Dim result As PaymentMethodEnum = -1
        Dim bankkonto As PDFLineItem

        Try
            bankkonto = _lastPage.GetNextPDFLineItemsRight("Bankkonto").FirstOrDefault
            If bankkonto IsNot Nothing Then
                If bankkonto.Text = "abgebucht." Then
                    result = PaymentMethodEnum.Abbuchung
                End If
            End If
        Catch ex As Exception

        End Try

        If result = -1 AndAlso CurrentInvoicePDF.Pages.Count > 1 Then
            Dim _AnlagePage As PDFPage = CurrentInvoicePDF.Pages(CurrentInvoicePDF.Pages.Count - 2)

            Try

                bankkonto = _AnlagePage.GetNextPDFLineItemsRight("Bankkonto").FirstOrDefault
                If bankkonto IsNot Nothing Then
                    If bankkonto.Text = "abgebucht." Then
                        result = PaymentMethodEnum.Abbuchung
                    End If
                End If
            Catch ex As Exception

            End Try

        End If
        Return result

    End Function

    ''' <summary>
    ''' Takes the last item right of Artikel-Nr. on the item header line and returns the text after
    ''' the slash. A header ending in Nettowert/EUR therefore yields EUR, which GetHeadInformation
    ''' maps to its currency enum.
    ''' </summary>
    Private Function GetCurrencyID() As String

        Dim result As String

        Dim CurrencyId As String = ""
        Dim CurrencyIdLine = CurrentInvoicePDF.GetNextPDFLineItemsRight("Artikel-Nr.", 3, 3, False, Me.Forward)
        If CurrencyIdLine Is Nothing OrElse CurrencyIdLine.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.VRPayment_SearchStringSumNotFoundMessage)
        CurrencyId = CurrencyIdLine.Last.Text.After("/")


        result = CurrencyId

        Return result

    End Function

    ''' <summary>
    ''' Returns the item right of the Rechnungsdatum label on the first page, or an empty string
    ''' when the label is missing.
    ''' </summary>
    Private Function GetInvoiceDateString() As String

        '  24460        Rechnungsdatum     Sie erhalten    20180731 ET Seite/Anlagen
        '

        Dim result As String

        Dim invoiceDateLine = FirstPage.GetNextPDFLineItemsRight("Rechnungsdatum").FirstOrDefault

        If invoiceDateLine IsNot Nothing Then
            result = invoiceDateLine.Text
        Else
            result = ""
        End If

        Return result

    End Function

    ''' <summary>
    ''' The invoice number is the second item of the fourth line on the first page, the same line
    ''' whose first item GetVoucherType reads; a shorter page gives an empty number instead of an
    ''' error.
    ''' </summary>
    Private Function GetInvoiceNo() As String

        Dim result As String = ""

        Try
            result = FirstPage.Lines(3).Items(1).Text
        Catch ex As Exception
            result = ""
        End Try

        Return result


    End Function

    ''' <summary>
    ''' Only the exact text Rechnung yields Invoice; a missing item falls back to XX and thus to
    ''' None.
    ''' </summary>
    Private Function GetVoucherType() As VoucherTypeEnum

        Dim result As VoucherTypeEnum = VoucherTypeEnum.None

        Dim voucherString As String = "XX"
        Try
            voucherString = FirstPage.Lines(3).Items(0).Text
        Catch ex As Exception
            voucherString = "XX"
        End Try

        If voucherString = "Rechnung" Then result = VoucherTypeEnum.Invoice

        Return result

    End Function

    ''' <summary>
    ''' Reads the rate from the sums block: the last MWSt. header on the last page, or on the page
    ''' before it when the last page has none, then the line two below that header. An A0 line is
    ''' passed over in favour of the next line. The second item of the chosen line, with % removed,
    ''' is converted and divided by 100, so 7% gives 0.07.
    ''' </summary>
    Private Function GetInvoiceTaxRate() As Decimal

        ' search mwst on this page

        ' MWSt.   Nettobetrag Mehrwertsteuer Bruttobetrag
        ' A0                          0,00
        ' A7               11,95     2,29        14,24
        ' Die Begleichung dieser Rechnung erfolgt per Dauerauftrag.
        ' Summe Netto       11,95

        '0,19 return value

        Dim result As Decimal = 0D

        '... get last table
        Dim _word = _lastPage.SearchFirstWordItem("MWSt.", False, _backward)

        If _word Is Nothing Then
            _word = CurrentInvoicePDF.Pages(CurrentInvoicePDF.Pages.Count - 2).SearchFirstWordItem("MWSt.", False, _backward)
        End If

        If _word Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_VatNotFoundOnLastPageMessage)
        End If

        Dim _index = _word.PDFLine.Index + 2
        Dim _page = _word.PDFLine.PDFPage

        Dim _line = _page.Lines(_index)

        If _line.Items(0).ToString = "A0" Then
            _line = _page.Lines(_index + 1)
        End If

        Dim TaxRate = _line.Items(1).ToString.Replace("%", "").Trim

        Try
            result = CInt(TaxRate) / 100
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.VRPayment_VatAccountingErrorMessage & TaxRate)
        End Try


        Return result

    End Function

    Private Function GetHeadStoreNo() As String

        Dim result As String = ""

        Return result

    End Function
End Class
