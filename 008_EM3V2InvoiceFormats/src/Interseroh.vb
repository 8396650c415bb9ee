' Reads German-language PDF invoices, credit vouchers and correction vouchers from one issuer and
' turns them into the base parser's head, address, item, period and sum data. Init runs once per
' file and caches what it reads from page one: voucher type and sign, number, date, period, sender
' line, recipient block, the position table and the tax rate. The later overrides read these
' fields or search the whole PDF for labelled totals. The order of calls inside Init matters
' because later lookups depend on fields set by earlier ones, and the sign chosen with the voucher
' type is multiplied into the amounts. Layout mismatches surface as ReadInvoiceFailedException or
' ConvertInvoiceFailedException.
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Math.V1
Imports EM3.V2.InvoiceFormats.My.Resources
Imports EM3.V2.Base.EM3MappingType
Imports EM3.V2.Base.EM3Invoice
Imports EM3.V2.Base.EM3Invoice.VoucherFileTypes
Imports EM3.V2.Base.ArticleNumberTypeEnum
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports Ixnovia.Formats.PDF.Reader.PDFReader
Imports System.String


''' <summary>
''' Parser for one issuer's PDF layout, plugged into PdfParser through its overrides; its state is
''' per file and is filled by Init before the other overrides use it.
''' </summary>
Public Class Interseroh
    Inherits PdfParser

#Region "Members"


    'Common Invoice Attributes
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    Private _invoiceNo As String = ""
    Private _invoiceDate As Date = Date.MinValue
    ''' <summary>
    ''' Start and stop dates read in Init; GetPerformancePeriod hands them on without looking at
    ''' IsValid.
    ''' </summary>
    Private _invoicePeriod As Period = Nothing
    ''' <summary>
    ''' The sender's own VAT ID; GetInterserohVATID throws rather than leaving this empty.
    ''' </summary>
    Private _interserohVAT As String = ""

    'References to the PDF Components received from the Interseroh-Invoice
    Private _senderLine As PDFLine = Nothing
    Private _voucherTypeLine As PDFLine = Nothing
    ''' <summary>
    ''' Read once and shared by GetBillingAddresses and GetDeliveryAddresses, which copy it into new
    ''' ParserAddress objects.
    ''' </summary>
    Private _recipientAdress As ParserAddress = Nothing
    ''' <summary>
    ''' Position table from either layout; Init throws if neither is found, so this is set once Init
    ''' returns.
    ''' </summary>
    Private _itemsTable As Table = Nothing
    ''' <summary>
    ''' Tax rate as a fraction, e.g. 0.19 for 19%; items multiply by one plus this value and report
    ''' it times 100.
    ''' </summary>
    Private _taxRate As Decimal = 0
    ''' <summary>
    ''' Sign applied to amounts: 1 for invoices and -1 for credit and correction vouchers, set as a
    ''' side effect of GetVoucherType, so a credit voucher total of 50,00 comes out as -50.
    ''' </summary>
    Private _amountFactor As Integer = 1

    Private _currentFileName As String = ""

    ''' <summary>
    ''' Cached page 0; the label searches for head data and addresses look only here.
    ''' </summary>
    Private _firstPage As PDFPage = Nothing

#End Region

#Region "Public Properties and Functions"

    ''' <summary>
    ''' Order matters here. FirstPage must be set before any lookup. GetVoucherType must run before
    ''' GetInvoicePeriod and GetItemsTable, which branch on _voucherType, and before any amount is
    ''' read, since it sets _amountFactor. GetSenderLine must run before GetRecipientAdress, which
    ''' counts lines from _senderLine.Index. Any lookup that throws aborts Init with that exception.
    ''' </summary>
    Protected Overrides Sub Init(ByVal currentFileName As String, ByVal currentPDF As Ixnovia.Formats.PDF.Reader.PDF)

        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName

        _firstPage = CurrentInvoicePDF.Pages(0)

        _invoiceNo = GetInvoiceNo()
        _voucherType = GetVoucherType()
        _invoiceDate = GetInvoiceDate()
        _invoicePeriod = GetInvoicePeriod()
        _interserohVAT = GetInterserohVATID()
        _senderLine = GetSenderLine()
        _recipientAdress = GetRecipientAdress()

        ' The first layout uses header titles keyed to the voucher type. If it yields no table,
        ' the second layout, with a different header and different column bounds, is tried.
        _itemsTable = GetItemsTable()

        If _itemsTable Is Nothing Then
            _itemsTable = GetItemsTable2()
        End If

        If _itemsTable Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage)
        Else
            ' The tax rate is read only once a table exists, so the items built later from that
            ' table see a set _taxRate.
            _taxRate = GetTaxRate()
        End If

    End Sub

    ''' <summary>
    ''' Shorthands passed to the page search calls.
    ''' </summary>
    Friend ReadOnly Property Backward As SearchDirection = SearchDirection.Backward

    Friend ReadOnly Property Forward As SearchDirection = SearchDirection.Forward

    Friend ReadOnly Property FirstPage() As PDFPage
        Get
            Return _firstPage
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeName() As String
        Get
            Return "Interseroh/Interzero"
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeId() As Integer
        Get
            Return 15
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh list on each get, naming the target fields this parser reports: consignee,
    ''' consignor, buyer and seller party data, the invoice number, per-item fields, the VAT amount,
    ''' the dates and the invoice totals.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings() As System.Collections.Generic.List(Of Base.EM3MappingType)
        Get
            Dim returnMappings As New List(Of EM3MappingType)

            returnMappings.Add(ConsigneeTaxNumber)
            returnMappings.Add(ConsigneeVatNumber)
            returnMappings.Add(ConsigneeVatNumberCountry)
            returnMappings.Add(ConsigneeCompanyName)
            returnMappings.Add(ConsigneeAdditionalName)
            returnMappings.Add(ConsigneeCity)
            returnMappings.Add(ConsigneeAddress)
            returnMappings.Add(ConsigneeZip)

            returnMappings.Add(ConsignorTaxNumber)
            returnMappings.Add(ConsignorVatNumber)
            returnMappings.Add(ConsignorVatNumberCountry)
            returnMappings.Add(ConsignorCompanyName)
            returnMappings.Add(ConsignorCity)
            returnMappings.Add(ConsignorAddress)
            returnMappings.Add(ConsignorZip)

            returnMappings.Add(BuyerTaxNumber)
            returnMappings.Add(BuyerVatNumber)
            returnMappings.Add(BuyerVatNumberCountry)
            returnMappings.Add(BuyerCompanyName)
            returnMappings.Add(BuyerAdditionalName)
            returnMappings.Add(BuyerCity)
            returnMappings.Add(BuyerStateOrRegion)
            returnMappings.Add(BuyerAddress)
            returnMappings.Add(BuyerZip)

            returnMappings.Add(SellerTaxNumber)
            returnMappings.Add(SellerVatNumber)
            returnMappings.Add(SellerVatNumberCountry)
            returnMappings.Add(SellerCompanyName)
            returnMappings.Add(SellerAdditionalName)
            returnMappings.Add(SellerCity)
            returnMappings.Add(SellerAddress)
            returnMappings.Add(SellerPhoneNumber)
            returnMappings.Add(SellerZip)

            returnMappings.Add(InvoiceNumber)

            returnMappings.Add(PositionDescription)
            returnMappings.Add(QuantityValue)
            returnMappings.Add(QuantityTypeUnit)
            returnMappings.Add(UnitPrice)
            returnMappings.Add(LineItemAmount)
            returnMappings.Add(LineItemAmountWithTax)
            returnMappings.Add(VatRatePercent)
            returnMappings.Add(MAMERArticleID)

            returnMappings.Add(VatAmount)

            returnMappings.Add(InvoiceDate)
            returnMappings.Add(ChargeStartDate)
            returnMappings.Add(ChargeExpiryDate)
            returnMappings.Add(InvoiceSubTotalAmount)
            returnMappings.Add(InvoiceTotalAmount)
            returnMappings.Add(InvoiceTotalTax)
            returnMappings.Add(InvoiceSubTotalWithTaxAmount)


            Return returnMappings
        End Get
    End Property

    ''' <summary>
    ''' Accepts a PDF only when the first line of page 0 has at least two items and its first item,
    ''' trimmed and lower-cased, equals one of the two issuer names. Any exception, such as a PDF
    ''' without pages or lines, yields False instead of propagating.
    ''' </summary>
    Protected Overrides Function IsInvoice(ByVal parsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean

        Try
            Dim items As List(Of PDFLineItem) = parsedPDF.Pages.Item(0).Lines.Item(0).Items
            If items Is Nothing OrElse items.Count < 2 Then
                Return False
            End If

            If Not (items(0).Text.Trim.ToLower = "interseroh" Or items(0).Text.Trim.ToLower = "interzero") Then
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds a single invoice-level sum from the net, VAT and gross totals read from the labelled
    ''' lines, with each item from InvoiceItems attached as a component. The totals are already
    ''' signed by _amountFactor, e.g. net -100 and VAT -19 on a credit voucher at 19%.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As System.Collections.Generic.List(Of ParserSumAmount)

        Dim returnSumAmount As New List(Of ISumItem)

        For Each item As ParserInvoiceItem In InvoiceItems
            returnSumAmount.Add(item)
        Next

        Dim netAmount As Decimal = GetInvoiceNetto()
        Dim grossAmount As Decimal = GetTotalGrossAmount()
        Dim vatAmount As Decimal = GetInvoiceMWST()

        Dim sumAmount As New ParserSumAmount(EM3Invoice.SumAmountLevels.Invoice, netAmount, vatAmount, grossAmount, returnSumAmount)

        Return New List(Of ParserSumAmount) From {sumAmount}

    End Function

    ''' <summary>
    ''' Walks the position table row by row and classifies each row with GetTableRowType. A regular
    ''' row closes the item being built and opens the next one, and a description row appends text
    ''' to the open item; other rows are skipped. The item still open after the loop is added at the
    ''' end. Description rows therefore need a regular row before them in the table.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As System.Collections.Generic.List(Of ParserInvoiceItem)

        Dim allItems As New List(Of ParserInvoiceItem)
        Dim currentItem As ParserInvoiceItem = Nothing

        For Each row As TableRow In _itemsTable.Rows

            Dim lineType As TableRowLineType = GetTableRowType(row)

            Select Case lineType

                Case TableRowLineType.PositionRegular
                    'The current (Old) item  has to be written to the list of items 
                    'The new item is created and filled with the information from the current line

                    currentItem = WriteOldAndCreateNewPositionItem(allItems, currentItem, row)

                Case TableRowLineType.PositionAdditionalDescription
                    'The articleDesciption has to be adapted
                    Dim desciptionAddText As String = row.TableCells.Item("Leistung").ToString

                    ' Each continuation is trimmed and followed by one space, so rows 'A' and 'B'
                    ' give 'A B ' with a trailing space.
                    currentItem.AdditionalArticleDescription &= (desciptionAddText.Trim() & " ")

                Case TableRowLineType.NotNeeded
                    'The line is no cellcontaining information and is not necessary to be read
                    'do nothing

                Case Else
                    Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_TableRowTypeUnknownMessage & lineType.ToString)

            End Select

        Next

        'The last item within the table has to be added to the list (Otherwise it won't appear)
        If Not currentItem Is Nothing Then
            allItems.Add(currentItem)
        End If

        Return allItems

    End Function

    ''' <summary>
    ''' Currency comes from the first item to the right of the 'Gesamtbetrag' label.
    ''' GetTotalGrossAmount runs the same search but takes the last item, so 'Gesamtbetrag EUR
    ''' 1.190,00' yields EUR here and the amount there. Any other first item leaves the currency at
    ''' None. Number, date and voucher type come from the fields set in Init.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As InvoiceFormats.HeadInformation

        Dim currencyList As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("Gesamtbetrag")

        If currencyList Is Nothing OrElse currencyList.Count = 0 Then
            Throw New Base.ConvertInvoiceFailedException(My.Resources.Interseroh_NoSumTotalMessage)
        End If

        Dim currency As CurrencyEnum = CurrencyEnum.None
        If currencyList.Item(0).Text.Trim = "EUR" Then
            currency = CurrencyEnum.EUR
        End If

        Dim receivedHead As New HeadInformation(_invoiceNo, _invoiceDate, currency, _voucherType)
        receivedHead.Language = "Deutsch"
        ' GetStoreNo returns an empty string when page one has no store marker.
        receivedHead.StoreNo = GetStoreNo()

        Return receivedHead

    End Function

    ''' <summary>
    ''' Splits the cached sender line into segments at items that are a lone dash or a middle dot,
    ''' then maps them by segment count. Two segments give company and zip-city, three add the
    ''' street, and four put an additional name before the street. Five or more keep only the first
    ''' as company and the last as zip-city. E.g. items 'Name', '-', 'Street', '1', '-', '12345',
    ''' 'City' give three segments. The parameter is not consulted; _senderLine from Init is used.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(ByVal currentInvoicePDF As Ixnovia.Formats.PDF.Reader.PDF) As System.Collections.Generic.List(Of ParserAddress)

        Dim parsedSenderAddress As ParserAddress = Nothing
        Dim companyName As String = ""
        Dim accountAddywhere As String = ""
        Dim streetAddress As String = ""
        Dim zipCode As String = ""
        Dim city As String = ""
        Dim mailBox As String = ""

        Dim formattedLine As PDFLine = _senderLine

        Dim separatorCount As Integer = 0
        Dim tempResult As String = ""
        Dim resultList As New List(Of String)

        For Each lineItem As PDFLineItem In formattedLine.Items
            If lineItem.Text.Trim = "-" Or lineItem.Text.Trim = "·" Then
                separatorCount += 1
                ' Middle segments are trimmed here; the final segment, added after the loop, keeps
                ' its trailing space.
                resultList.Add(tempResult.Trim)
                tempResult = ""
            Else
                tempResult &= lineItem.Text & " "
            End If
        Next

        If tempResult <> "" Then
            resultList.Add(tempResult)
        End If

        Select Case resultList.Count

            ' A line without any separator cannot be split into address pieces, so this fails and
            ' reports the line's text.
            Case 1
                Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_SenderAddressInvalidMessage & formattedLine.ToString)

            Case 2
                companyName = resultList(0)
                Dim splittedCityLine As String() = resultList(1).Split({""}, StringSplitOptions.None)
                zipCode = splittedCityLine(0)
                city = resultList(1).Substring(zipCode.Length)

            Case 3
                companyName = resultList(0)
                streetAddress = resultList(1)
                Dim splittedCityLine As String() = resultList(2).Trim.Split({" "}, StringSplitOptions.None)
                ' The zip code is the first space-separated word of the last segment, and the city
                ' is the rest of the untrimmed segment after as many characters as the zip has:
                ' '12345 City ' gives zip '12345' and city ' City '.
                zipCode = splittedCityLine(0)
                city = resultList(2).Substring(zipCode.Length)

            Case 4
                companyName = resultList(0)
                accountAddywhere = resultList(1)
                streetAddress = resultList(2)
                Dim splittedCityLine As String() = resultList(3).Trim.Split({" "}, StringSplitOptions.None)
                zipCode = splittedCityLine(0)
                city = resultList(3).Substring(zipCode.Length)

            ' Zero segments occur only for a sender line without items; every field then stays
            ' empty and the address is still built.
            Case 0
            Case Else
                companyName = resultList(0)
                Dim splittedCityLine As String() = resultList(resultList.Count - 1).Trim.Split({" "}, StringSplitOptions.None)
                zipCode = splittedCityLine(0)
                city = resultList(resultList.Count - 1).Substring(zipCode.Length)

        End Select

        ' A street segment that mentions a post-office box is moved to Mailbox. The street is then
        ' taken from the line after the terms-and-conditions text via GetStreetAdress, which may
        ' return an empty string.
        If streetAddress.Trim.ToLower.Contains("postfach") Then
            mailBox = streetAddress
            streetAddress = GetStreetAdress()
        End If


        ' The consignor gets the sender VAT ID read in Init and an empty tax number. E-mail, IBAN
        ' and phone come from lenient lookups that return empty strings on any problem.
        parsedSenderAddress = New ParserAddress(AddressTypeEnum.Consignor, companyName, zipCode, city, "", _interserohVAT)
        parsedSenderAddress.Email = GetEMail()
        parsedSenderAddress.IBAN = GetIBAN()
        parsedSenderAddress.TelephoneNo = GetPhoneNo()
        parsedSenderAddress.Address = streetAddress
        parsedSenderAddress.Mailbox = mailBox
        parsedSenderAddress.AdditionalAddressName = accountAddywhere


        Return New List(Of ParserAddress) From {parsedSenderAddress}

    End Function

    ''' <summary>
    ''' Copies the shared recipient block as the buyer, including the street address.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As System.Collections.Generic.List(Of ParserAddress)

        Dim returnAdress As New ParserAddress(AddressTypeEnum.Buyer, _recipientAdress.AddressName, _recipientAdress.PostalCode, _recipientAdress.City, _recipientAdress.TaxNumber, _recipientAdress.VATID)
        returnAdress.AdditionalAddressName = _recipientAdress.AdditionalAddressName
        returnAdress.Address = _recipientAdress.Address

        Return New List(Of ParserAddress) From {returnAdress}

    End Function

    ''' <summary>
    ''' The same recipient block typed as consignee; unlike the buyer copy, the street address is
    ''' not carried over.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As System.Collections.Generic.List(Of ParserAddress)

        Dim returnAdress As New ParserAddress(AddressTypeEnum.Consignee, _recipientAdress.AddressName, _recipientAdress.PostalCode, _recipientAdress.City, _recipientAdress.TaxNumber, _recipientAdress.VATID)
        returnAdress.AdditionalAddressName = _recipientAdress.AdditionalAddressName

        Return New List(Of ParserAddress) From {returnAdress}

    End Function

    ''' <summary>
    ''' Passes on the period read in Init without checking IsValid. For a correction voucher
    ''' GetInvoicePeriod matches no case, so the dates passed here are the structure defaults.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As System.Collections.Generic.List(Of PerformancePeriod)

        Dim performPeriod As New PerformancePeriod(_invoicePeriod.StartDate, _invoicePeriod.StopDate)
        Return New List(Of PerformancePeriod) From {performPeriod}

    End Function

    ''' <summary>
    ''' Takes the last item to the right of 'Gesamtbetrag', removes dots used as thousands
    ''' separators, converts the text with CDec and applies the sign. E.g. '1.190,00' on a credit
    ''' voucher becomes '1190,00' and then -1190.00 under a culture that uses a decimal comma.
    ''' Unlike the net and VAT readers, this needs no fixed item count.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal

        Dim returnGrossAmount As Decimal = 0
        Dim grossAmountList As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("Gesamtbetrag")

        If grossAmountList Is Nothing OrElse grossAmountList.Count = 0 Then
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_NoGrossAmountMessage)
        End If

        Try
            returnGrossAmount = CDec(grossAmountList(grossAmountList.Count - 1).Text.Replace(".", "")) * _amountFactor
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_GrossAmountNotIntegerMessage & grossAmountList(grossAmountList.Count - 1).Text)
        End Try

        Return returnGrossAmount

    End Function

    ''' <summary>
    ''' Registers the same file twice, as the original and as the visual voucher, each by its bare
    ''' file name with the directory stripped.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As System.Collections.Generic.List(Of VoucherFile)

        Dim voucherFiles As New List(Of VoucherFile) From {New VoucherFile(VoucherFileTypes.Original, System.IO.Path.GetFileName(_currentFileName))}
        Dim visualFile As New VoucherFile(VoucherFileTypes.Visual, System.IO.Path.GetFileName(_currentFileName))
        voucherFiles.Add(visualFile)

        Return voucherFiles

    End Function


#End Region

#Region "Private Functions : Sum Amount"

    ''' <summary>
    ''' Finds the first page-one item containing the terms-and-conditions word. It then reads the
    ''' following line and returns that line's second comma-separated piece, trimmed, so 'A, B, C'
    ''' gives 'B'. The result is empty when the word is missing or the next line has no comma.
    ''' </summary>
    Private Function GetStreetAdress() As String
        Dim streetAddress As String = ""

        Dim searchResult As List(Of PDFLineItem) = FirstPage.SearchContainingItems("Geschäftsbedingungen", False, Forward)

        If searchResult Is Nothing OrElse searchResult.Count = 0 Then
            Return streetAddress
        End If

        ' search result contains lineItem

        Dim nextLineIndex As Integer = searchResult(0).PDFLine.Index + 1
        Dim postfachResultArray As String() = FirstPage.Lines(nextLineIndex).ToString.Split(",")

        If postfachResultArray.Count < 2 Then
            Return streetAddress
        Else
            streetAddress = postfachResultArray(1).Trim.Replace(",", "")
        End If

        Return streetAddress
    End Function

    ''' <summary>
    ''' Requires exactly two items to the right of the 'MwSt.' label. The first is the rate, which
    ''' GetTaxRate reads, and the second is the VAT amount, which is converted and signed: '19,00'
    ''' on a credit voucher gives -19. Any other count aborts reading as an unexpected layout.
    ''' </summary>
    Private Function GetInvoiceMWST() As Decimal

        Dim returnMwst As Decimal = 0
        Dim mwstList As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("MwSt.")

        If mwstList Is Nothing OrElse mwstList.Count <> 2 Then
            Throw New ReadInvoiceFailedException(My.Resources.Interseroh_VatAmountStructureUnexpectedMessage)
        End If

        Try
            returnMwst = CDec(mwstList(1).Text) * _amountFactor
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_VatAmountNoIntegerMessage & mwstList(1).Text)
        End Try

        Return returnMwst

    End Function

    ''' <summary>
    ''' Same two-item rule for the 'Nettobetrag' line; the second item, converted with CDec and
    ''' signed by _amountFactor, is the net total.
    ''' </summary>
    Private Function GetInvoiceNetto() As Decimal

        Dim returnNetAmount As Decimal = 0
        Dim nettoList As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("Nettobetrag")

        If nettoList Is Nothing OrElse nettoList.Count <> 2 Then
            Throw New ReadInvoiceFailedException(My.Resources.Interseroh_NetAmountLineStructureUnexpectedMessage)
        End If

        Try
            returnNetAmount = CDec(nettoList(1).Text) * _amountFactor
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_NetAmountNoIntegerMessage & nettoList(1).Text)
        End Try

        Return returnNetAmount

    End Function

    ''' <summary>
    ''' Reads the first item to the right of 'MwSt.', drops the percent sign and divides by 100, so
    ''' '19%' becomes 0.19. Only the presence of the label is checked here; GetInvoiceMWST later
    ''' demands exactly two items on that line.
    ''' </summary>
    Private Function GetTaxRate() As Decimal

        Dim taxRateList As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("MwSt.")

        If taxRateList Is Nothing OrElse taxRateList.Count = 0 Then
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_SearchStringVatNotFoundMessage)
        End If

        Dim returnTaxrate As Decimal = 0
        Try
            returnTaxrate = CDec(taxRateList(0).Text.Trim.Replace("%", "")) / 100
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_TaxRateInvalidMessage & taxRateList(0).Text)
        End Try

        Return returnTaxrate

    End Function

#End Region

#Region "Private Functions : Items"

    ''' <summary>
    ''' Appends the finished previous item, if there is one, and builds the next item from a regular
    ''' row. Positions count up from 1 by adding one to the previous item's number. Unit price and
    ''' line total lose a trailing 'EUR'. The line total becomes the signed net amount, and the
    ''' gross amount is net times one plus the rate. E.g. a 'Gesamt' of 100,00 at 0.19 on a credit
    ''' voucher gives net -100, gross -119 and a VAT rate of 19.
    ''' </summary>
    Private Function WriteOldAndCreateNewPositionItem(ByVal allItems As List(Of ParserInvoiceItem), ByVal oldItem As ParserInvoiceItem, ByVal tableRow As TableRow) As ParserInvoiceItem

        If Not oldItem Is Nothing Then
            allItems.Add(oldItem)
        End If

        Dim articleDescription As String = tableRow.TableCells.Item("Leistung").ToString
        Dim positionNumber As Integer = 0
        If oldItem Is Nothing Then
            'firstItem 
            positionNumber = 1
        Else
            positionNumber = oldItem.PositionNo + 1
        End If

        Dim newVatRate As Decimal = _taxRate
        Dim unitPrice As String = tableRow.TableCells.Item("Einzelpreis").ToString
        ' '12,50 EUR' becomes '12,50'; a value without the suffix passes unchanged.
        If unitPrice.EndsWith("EUR") Then
            unitPrice = unitPrice.Remove(unitPrice.Length - 3, 3).Trim
        End If


        Dim quantityValue As String = tableRow.TableCells.Item("Menge").ToString
        Dim grossAmount As String = tableRow.TableCells.Item("Gesamt").ToString

        If grossAmount.EndsWith("EUR") Then
            grossAmount = grossAmount.Remove(grossAmount.Length - 3, 3).Trim
        End If


        Dim articleNo As String = tableRow.TableCells.Item("Art.-Nr.").ToString

        Dim newArticleNo As New ArticleNumber(ArticleNumberTypeEnum.BuyerArticleNo)
        ' The cell text is stored as a buyer-type article number.
        newArticleNo.ArticleNo = articleNo

        Dim quantityTypeUnit As String = tableRow.TableCells.Item("Einheit").ToString.Trim.ToLower
        Dim netAmount As Decimal = 0
        Dim unitPriceNet As Decimal = 0
        Dim grossPriceWithTax As Decimal = 0

        Dim qantityValueDec As Decimal = 0
        Dim remoteBonusAmount As String = ""
        Dim GrossPriceWithTaxAvailable As Boolean = True

        Try

            ' Quantity is not signed; only unit price and line total are multiplied by
            ' _amountFactor. Any value that fails to convert fails the whole conversion and
            ' reports the row text.
            qantityValueDec = CType(quantityValue, Decimal)
            'Values taken from Sum-Line because they can be negative (which wouldn't be recognized in single-item lines)
            unitPriceNet = CType(unitPrice, Decimal) * _amountFactor
            netAmount = CType(grossAmount, Decimal) * _amountFactor
            grossPriceWithTax = netAmount * (Decimal.One + _taxRate)
            GrossPriceWithTaxAvailable = True

        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_PriceUnitNoIntegerMessage & tableRow.ToString)
        End Try

        ' Turns the fraction back into a percentage for the item, e.g. 0.19 into 19.
        newVatRate = _taxRate * 100
        Dim newItem As New ParserInvoiceItem(positionNumber, newVatRate, netAmount, grossPriceWithTax, GrossPriceWithTaxAvailable)

        newItem.GoodsGroup = remoteBonusAmount
        newItem.ArticleDescription = articleDescription
        newItem.Quantity = qantityValueDec
        newItem.UnitPriceNet = unitPriceNet
        newItem.ArticleNumbers.Add(newArticleNo)
        ' The lower-cased unit text from 'Einheit' becomes the price unit.
        newItem.PriceUnit = quantityTypeUnit

        Return newItem

    End Function

    ''' <summary>
    ''' Classifies a row by how many named cells it has. A single 'Leistung' cell is a description
    ''' continuation and a single 'Art.-Nr.' cell is skipped. Two cells holding 'Einzelpreis' and
    ''' 'Gesamt' are skipped, and six cells are a full position. Any other shape throws and reports
    ''' the row text, including a one-cell row in another column, so a layout change stops the
    ''' import instead of dropping rows.
    ''' </summary>
    Private Function GetTableRowType(ByVal tableRow As PDFTable.TableRow) As TableRowLineType

        Dim parsedType As TableRowLineType = TableRowLineType.PositionRegular
        Dim structureFound As Boolean = False

        Select Case tableRow.TableCells.Count
            Case 1
                'depending on cell artID the content is on intended position or additional text for last line
                If Not tableRow.TableCells.Item("Leistung") Is Nothing Then
                    'Additional Descriptions for the last position
                    parsedType = TableRowLineType.PositionAdditionalDescription
                    structureFound = True
                ElseIf Not tableRow.TableCells.Item("Art.-Nr.") Is Nothing Then
                    'do nothing
                    parsedType = TableRowLineType.NotNeeded
                    structureFound = True
                End If

            Case 2
                If Not tableRow.TableCells.Item("Einzelpreis") Is Nothing AndAlso _
                   Not tableRow.TableCells.Item("Gesamt") Is Nothing Then
                    'Sometimes there is no Artikel NUmber so the cell 'is not available
                    'do nothing
                    parsedType = TableRowLineType.NotNeeded
                    structureFound = True
                End If
            Case 6
                parsedType = TableRowLineType.PositionRegular
                structureFound = True
        End Select

        'default
        If structureFound = False Then
            Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & vbNewLine & tableRow.ToString)
        End If

        Return parsedType

    End Function

    ''' <summary>
    ''' Builds the first table layout from _voucherType. Credit vouchers need a header line
    ''' containing their five titles and choose one of two column sets, depending on whether page
    ''' one mentions 'Vertragsherkunft'. Invoices use a four-title header and their own column set.
    ''' The table ends at a line containing both 'Nettobetrag' and 'EUR', or at a line containing
    ''' 'Seite'. Correction vouchers and other types throw, which leaves Init before the second
    ''' layout is tried.
    ''' </summary>
    Private Function GetItemsTable() As PDFTable.Table

        Dim foundTable As Table = Nothing

        Dim invoiceItemsDescriptionList As New List(Of TableColumnDescription)
        Dim invoiceItemsHeadList As New List(Of String)

        'For invoiceHead
        Select Case _voucherType
            Case VoucherTypeEnum.CreditVoucher

                'Check if Desrcription-Abstracts are given: Works only if the KompName is on position 3 of the amounts
                Dim hasArtID As Boolean = False
                ' Scans page one only; finding the word switches to the wider article-number
                ' column.
                For Each line As PDFLine In FirstPage.Lines
                    If line.ToString.Contains("Vertragsherkunft") Then
                        hasArtID = True
                        Exit For
                    End If
                Next

                invoiceItemsHeadList.Add("Bezeichnung")
                invoiceItemsHeadList.Add("Menge")
                invoiceItemsHeadList.Add("Einheit")
                invoiceItemsHeadList.Add("Einzelpreis")
                invoiceItemsHeadList.Add("Summe")

                If hasArtID Then
                    ' With the marker present, the article-number column ends at 139, next to
                    ' 'Leistung' starting at 140; without it, the column ends at 100.
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Art.-Nr.", CType(60, Decimal), CType(139, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Leistung", CType(140, Decimal), CType(255, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Menge", CType(300, Decimal), CType(330, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Einheit", CType(331, Decimal), CType(400, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Einzelpreis", CType(400, Decimal), CType(460, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Gesamt", CType(470, Decimal), CType(530, Decimal)))

                    hasArtID = False

                Else
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Art.-Nr.", CType(60, Decimal), CType(100, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Leistung", CType(140, Decimal), CType(255, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Menge", CType(255, Decimal), CType(325, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Einheit", CType(340, Decimal), CType(400, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Einzelpreis", CType(400, Decimal), CType(460, Decimal)))
                    invoiceItemsDescriptionList.Add(New TableColumnDescription("Gesamt", CType(470, Decimal), CType(530, Decimal)))
                End If

            Case VoucherTypeEnum.Invoice
                invoiceItemsHeadList.Add("Art.-Nr.")
                invoiceItemsHeadList.Add("Leistung")
                invoiceItemsHeadList.Add("Menge")
                invoiceItemsHeadList.Add("Einheit")

                ' Invoice column bounds overlap, e.g. 'Leistung' spans 130 to 350 and 'Menge' 320
                ' to 380; GetTable decides how such spans are assigned.
                invoiceItemsDescriptionList.Add(New TableColumnDescription("Art.-Nr.", CType(60, Decimal), CType(150, Decimal)))
                invoiceItemsDescriptionList.Add(New TableColumnDescription("Leistung", CType(130, Decimal), CType(350, Decimal)))
                invoiceItemsDescriptionList.Add(New TableColumnDescription("Menge", CType(320, Decimal), CType(380, Decimal)))
                invoiceItemsDescriptionList.Add(New TableColumnDescription("Einheit", CType(380, Decimal), CType(410, Decimal)))
                invoiceItemsDescriptionList.Add(New TableColumnDescription("Einzelpreis", CType(410, Decimal), CType(460, Decimal)))
                invoiceItemsDescriptionList.Add(New TableColumnDescription("Gesamt", CType(462, Decimal), CType(530, Decimal)))

            Case Else
                Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_VoucherTypeItemsTableNotImplementedMessage)

        End Select

        ' The start sequence is a single line matched in Contains mode against the listed titles.
        Dim invoiceItemsHeadLine As New TableSequenceLine(invoiceItemsHeadList, TableSequenceLine.TableTerminationSequenceSearchMode.Contains)
        Dim invoiceItemsHeadSequence As New List(Of TableSequenceLine) From {invoiceItemsHeadLine}

        Dim invoiceItemsHeadStart As New TableTerminationSequence(invoiceItemsHeadSequence, False)
        Dim invoiceItemsHeadSequenceStartList As New List(Of TableTerminationSequence) From {invoiceItemsHeadStart}

        Dim invoiceItemsDescriptionAbstractList As New List(Of String)
        invoiceItemsDescriptionAbstractList.Add("Nettobetrag")
        invoiceItemsDescriptionAbstractList.Add("EUR")

        Dim invoiceItemsDescriptionAbstractLine As New TableSequenceLine(invoiceItemsDescriptionAbstractList, TableSequenceLine.TableTerminationSequenceSearchMode.Contains)
        Dim invoiceItemsDescriptionAbstractSequence As New List(Of TableSequenceLine) From {invoiceItemsDescriptionAbstractLine}
        Dim invoiceItemsDescriptionAbstractEnd As New TableTerminationSequence(invoiceItemsDescriptionAbstractSequence, False)

        Dim siteAbstractList As New List(Of String)
        siteAbstractList.Add("Seite")

        Dim siteAbstractLine As New TableSequenceLine(siteAbstractList, TableSequenceLine.TableTerminationSequenceSearchMode.Contains)
        Dim siteAbstractSequence As New List(Of TableSequenceLine) From {siteAbstractLine}
        Dim siteAbstractEnd = New TableTerminationSequence(siteAbstractSequence, False)

        ' Either end sequence closes the table: the net-total line or a page-footer line.
        Dim invoiceItemsDescriptionEndList As New List(Of TableTerminationSequence) From {invoiceItemsDescriptionAbstractEnd, siteAbstractEnd}

        'The Price Items Table
        Dim invoiceItemsTableDescription As New PDFTable.TableDescription("Positionstabelle", invoiceItemsHeadSequenceStartList, invoiceItemsDescriptionEndList, invoiceItemsDescriptionList)

        ' An exception from GetTable is rethrown as a read failure carrying the stack trace, while
        ' a Nothing result is returned as is so Init can try the second layout.
        Try
            foundTable = CurrentInvoicePDF.GetTable(invoiceItemsTableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage & vbNewLine & ex.StackTrace)
        End Try

        Return foundTable

    End Function


    ''' <summary>
    ''' Second layout, tried when the first finds nothing. The header line must start with the six
    ''' listed titles in StartsWith mode, and the end sequences match the first layout. Neither the
    ''' top nor the bottom of a page may stand in for the header or end line, and the column bounds
    ''' differ from the first layout. Any exception yields Nothing, which leaves Init to report the
    ''' fatal table error.
    ''' </summary>
    Private Function GetItemsTable2() As PDFTable.Table

        Dim foundTable As Table = Nothing

        Dim invoiceItemsHeadSequenceStartList As List(Of TableTerminationSequence) = New List(Of TableTerminationSequence)
        invoiceItemsHeadSequenceStartList.Add(CreateTableTerminationSequence(New String() {"Artikel.", "Beschreibung", "Menge", "Einheit", "Einzelpreis", "Rechnungspreis"}, TableSequenceLine.TableTerminationSequenceSearchMode.StartsWith, False))

        Dim invoiceItemsDescriptionEndList As List(Of TableTerminationSequence) = New List(Of TableTerminationSequence)
        invoiceItemsDescriptionEndList.Add(CreateTableTerminationSequence(New String() {"Nettobetrag", "EUR"}, TableSequenceLine.TableTerminationSequenceSearchMode.Contains, False))
        invoiceItemsDescriptionEndList.Add(CreateTableTerminationSequence(New String() {"Seite"}, TableSequenceLine.TableTerminationSequenceSearchMode.Contains, False))

        'The Price Items Table
        Dim invoiceItemsDescriptionList As List(Of TableColumnDescription) = New List(Of TableColumnDescription)
        invoiceItemsDescriptionList.Add(New TableColumnDescription("Art.-Nr.", 95, 133))
        invoiceItemsDescriptionList.Add(New TableColumnDescription("Leistung", 134, 210))
        invoiceItemsDescriptionList.Add(New TableColumnDescription("Menge", 211, 265))
        invoiceItemsDescriptionList.Add(New TableColumnDescription("Einheit", 266, 310))
        invoiceItemsDescriptionList.Add(New TableColumnDescription("Einzelpreis", 320, 440))
        invoiceItemsDescriptionList.Add(New TableColumnDescription("Gesamt", 450, 550))

        Dim invoiceItemsTableDescription As New PDFTable.TableDescription("Positionstabelle", invoiceItemsHeadSequenceStartList, invoiceItemsDescriptionEndList, invoiceItemsDescriptionList)
        invoiceItemsTableDescription.PageUpperBoundAsTableStartAllowed = False
        invoiceItemsTableDescription.PageLowerBoundAsTableEndAllowed = False

        Try
            foundTable = CurrentInvoicePDF.GetTable(invoiceItemsTableDescription)
        Catch ex As Exception
            foundTable = Nothing
        End Try

        Return foundTable

    End Function


#End Region

#Region "Private Functions : Invoice Header and Addresses"


    Private Function GetRecipientAdress() As ParserAddress

        Dim streetAddress As String = ""
        Dim additionalAddressName As String = ""
        Dim addressName As String = ""
        Dim postalCode As String = ""
        Dim city As String = ""
        Dim customerVatID As String = ""
        Dim taxNo As String = ""

        Dim addressStartIndex As Integer = -1

        For x As Integer = 0 To FirstPage.Lines.Count - 1
            Dim line As String = FirstPage.Lines(x).ToString
            If line.Trim = "Bei Zahlung bitte angeben:" OrElse line.Trim = "Zahlung bitte angeben:" Then
                addressStartIndex = x
                Exit For
            End If
        Next

        If addressStartIndex = -1 Then
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_PDFStructureChangedMessage)
        End If

        ' Counts the lines strictly between the two anchors; a count of one or less is too few for
        ' a name plus zip-city and throws.
        Dim addressLength As Integer = addressStartIndex - _senderLine.Index - 1

        If addressLength <= 1 Then
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_InvoiceAddressTooLittleInformationMessage)
        End If

        If addressLength = 2 Then

            Dim tempLineStr As String = FirstPage.Lines.Item(_senderLine.Index + 1).ToString.Trim
            Dim seperatorStoreIndex As Integer = tempLineStr.IndexOf("Store")
            ' The name line is cut just before the word 'Store', so that word has to be present on
            ' it.
            addressName = tempLineStr.Substring(0, seperatorStoreIndex).Trim

            ' The zip code is the first item of the block's last line; the remaining items, each
            ' trimmed, are joined with single spaces to form the city.
            postalCode = FirstPage.Lines.Item(_senderLine.Index + 2).Items(0).Text.Trim

            For x = 1 To FirstPage.Lines.Item(_senderLine.Index + 2).Items.Count - 1
                city &= FirstPage.Lines.Item(_senderLine.Index + 2).Items(x).Text.Trim & " "
            Next
            city = city.Trim

        ElseIf addressLength = 3 Then

            Dim tempLineStr As String = FirstPage.Lines.Item(_senderLine.Index + 1).ToString.Trim
            Dim seperatorStoreIndex As Integer = tempLineStr.IndexOf("Store")
            addressName = tempLineStr.Substring(0, seperatorStoreIndex).Trim

            streetAddress = FirstPage.Lines.Item(_senderLine.Index + 2).ToString.Trim

            postalCode = FirstPage.Lines.Item(_senderLine.Index + 3).Items(0).Text.Trim

            For x = 1 To FirstPage.Lines.Item(_senderLine.Index + 3).Items.Count - 1
                city &= FirstPage.Lines.Item(_senderLine.Index + 3).Items(x).Text.Trim & " "
            Next
            city = city.Trim

        ElseIf addressLength = 4 Then

            Dim tempLineStr As String = FirstPage.Lines.Item(_senderLine.Index + 1).ToString.Trim
            Dim seperatorStoreIndex As Integer = tempLineStr.IndexOf("Store")
            addressName = tempLineStr.Substring(0, seperatorStoreIndex).Trim

            additionalAddressName = FirstPage.Lines.Item(_senderLine.Index + 2).ToString.Trim

            streetAddress = FirstPage.Lines.Item(_senderLine.Index + 3).ToString.Trim

            postalCode = FirstPage.Lines.Item(_senderLine.Index + 4).Items(0).Text.Trim

            For x = 1 To FirstPage.Lines.Item(_senderLine.Index + 4).Items.Count - 1
                city &= FirstPage.Lines.Item(_senderLine.Index + 4).Items(x).Text.Trim & " "

            Next
            city = city.Trim
        End If

        customerVatID = GetCustomerVATID()
        taxNo = GetCustomerTaxNo()

        Dim receivedAdress As New ParserAddress(AddressTypeEnum.Consignee, addressName, postalCode, city, taxNo, customerVatID)
        receivedAdress.AdditionalAddressName = additionalAddressName
        receivedAdress.Address = streetAddress

        Return receivedAdress

    End Function

    ''' <summary>
    ''' Joins the items to the right of 'IBAN:' until one containing 'BIC', then strips commas, so
    ''' an IBAN printed as several items comes back without separators. On any exception, including
    ''' a missing label, whatever was collected so far is returned, possibly an empty string.
    ''' </summary>
    Private Function GetIBAN() As String

        Dim iban_offset As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("IBAN:")
        Dim iban As String = ""

        Try
            For Each item As PDFLineItem In iban_offset
                If item.Text.Contains("BIC") Then Exit For
                iban += item.Text
            Next
            iban = iban.Replace(",", "")
        Catch ex As Exception
        End Try

        Return iban

    End Function


    ''' <summary>
    ''' Returns the first page-one line containing either of the two full sender company names.
    ''' Sender splitting and recipient parsing both depend on this line, so not finding it throws.
    ''' </summary>
    Private Function GetSenderLine() As PDFLine

        Dim senderLine As PDFLine = Nothing

        For x = 0 To FirstPage.Lines.Count - 1
            Dim line As String = FirstPage.Lines(x).ToString
            If line.Contains("INTERSEROH Dienstleistungs GmbH") Then
                senderLine = FirstPage.Lines(x)
                Exit For
            ElseIf line.Contains("Interzero Circular Solutions Germany GmbH") Then
                senderLine = FirstPage.Lines(x)
                Exit For
            End If
        Next

        If senderLine Is Nothing Then
            Throw New ConvertInvoiceFailedException(My.Resources.Interseroh_SenderAddressNotFoundMessage)
        End If

        Return senderLine

    End Function

    ''' <summary>
    ''' The first page-one line with a store marker decides. With a space after '#', the number is
    ''' the item to the right of '#' on the same line. Otherwise the number is the first item of the
    ''' next line, which must convert to an integer or reading fails. Without any marker the store
    ''' number stays empty.
    ''' </summary>
    Private Function GetStoreNo() As String

        Dim storeNo As String = ""

        For x As Integer = 0 To FirstPage.Lines.Count - 1
            Dim line As String = FirstPage.Lines(x).ToString
            If line.Trim.Contains("Store # ") Then
                storeNo = FirstPage.Lines(x).GetNextPDFLineItemsRight("#").Item(0).Text
                Exit For
            ElseIf line.Trim.Contains("Store #") Then
                Try
                    Dim str As PDFLine = FirstPage.Lines.Item(x + 1)
                    ' The conversion only validates; the trimmed text is what gets stored, so
                    ' leading zeros survive.
                    Dim num As Integer = CType(str.Items.Item(0).Text, Integer)
                    storeNo = str.Items.Item(0).Text.Trim
                Catch ex As Exception
                    Throw New ReadInvoiceFailedException(My.Resources.Interseroh_StoreNoUnexpectedMessage)
                End Try
                Exit For
            End If
        Next

        Return storeNo

    End Function

    ''' <summary>
    ''' Scans page one for a spaced-letter heading; the first line matching any of the three
    ''' decides. The correction heading is tested before the invoice and credit headings on the same
    ''' line. Besides returning the type, this records the heading line and sets _amountFactor to 1
    ''' for invoices and -1 for credit and correction vouchers. No heading throws.
    ''' </summary>
    Private Function GetVoucherType() As Base.VoucherTypeEnum

        Dim voucherTypeStr As String = ""
        Dim parsedVoucherType As VoucherTypeEnum = VoucherTypeEnum.None
        For x As Integer = 0 To FirstPage.Lines.Count - 1
            Dim line As String = FirstPage.Lines(x).ToString
            If line.Trim.Contains("K O R R E K T U R") Then
                voucherTypeStr = "Korrektur"
                _voucherTypeLine = FirstPage.Lines(x)
                Exit For
            ElseIf line.Trim.Contains("R E C H N U N G") Then
                voucherTypeStr = "Rechnung"
                _voucherTypeLine = FirstPage.Lines(x)
                Exit For
            ElseIf line.Trim.Contains("G U T S C H R I F T") Then
                voucherTypeStr = "Gutschrift"
                _voucherTypeLine = FirstPage.Lines(x)
                Exit For
            End If
        Next

        Select Case voucherTypeStr
            Case "Rechnung"
                parsedVoucherType = VoucherTypeEnum.Invoice
                _amountFactor = 1
            Case "Gutschrift"
                parsedVoucherType = VoucherTypeEnum.CreditVoucher
                _amountFactor = -1
            Case "Korrektur"
                parsedVoucherType = VoucherTypeEnum.CorrectionVoucher
                _amountFactor = -1
            Case Else
                Throw New ConvertInvoiceFailedException(My.Resources.General_VoucherTypeNotFoundMessage)
        End Select

        Return parsedVoucherType

    End Function

    ''' <summary>
    ''' Takes the item directly to the right of the first 'Rechnungsdatum' item on the same line and
    ''' converts it with CDate, so the accepted formats follow the current culture. The first
    ''' conversion only validates, so that the failure message can include the offending text.
    ''' </summary>
    Private Function GetInvoiceDate() As Date

        Dim invoiceDateList As List(Of PDFLineItem) = FirstPage.SearchContainingItems("Rechnungsdatum", False, Forward)
        If invoiceDateList Is Nothing OrElse invoiceDateList.Count = 0 Then
            Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End If

        Dim invoiceDateItem As PDFLineItem = invoiceDateList(0)
        Dim invoiceDateLine As PDFLine = invoiceDateItem.PDFLine
        Dim invoiceDateLineItemIndex As Integer = invoiceDateItem.Index + 1
        If invoiceDateLineItemIndex >= invoiceDateLine.Items.Count Then
            Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceNoStringNotFoundMessage)
        End If

        Try
            Dim checkedDate As Date = CDate(invoiceDateLine.Items.Item(invoiceDateLineItemIndex).Text)
        Catch
            Throw New ConvertInvoiceFailedException(String.Format(My.Resources.Interseroh_TextNoDateMessage, invoiceDateLine.Items.Item(invoiceDateLineItemIndex).Text))
        End Try

        Return CDate(invoiceDateLine.Items.Item(invoiceDateLineItemIndex).Text)

    End Function

    ''' <summary>
    ''' Returns the item directly after the first 'Beleg-Nr.' item on the same line, untrimmed; a
    ''' label at the end of its line throws.
    ''' </summary>
    Private Function GetInvoiceNo() As String

        Dim invoiceNoList As List(Of PDFLineItem) = FirstPage.SearchContainingItems("Beleg-Nr.", False, Forward)
        If invoiceNoList Is Nothing OrElse invoiceNoList.Count = 0 Then
            Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End If

        Dim invoiceNoItem As PDFLineItem = invoiceNoList(0)
        Dim invoiceNoLine As PDFLine = invoiceNoItem.PDFLine
        Dim invoiceNoLineItemIndex As Integer = invoiceNoItem.Index + 1
        If invoiceNoLineItemIndex >= invoiceNoLine.Items.Count Then
            Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End If

        Return invoiceNoLine.Items.Item(invoiceNoLineItemIndex).Text

    End Function

    ''' <summary>
    ''' Looks for a page-one line containing 'Unsere USt-IdNr.' whose second-to-last item contains
    ''' the label, and takes the last item as the sender's VAT ID. Lines where the label is not
    ''' directly before the last item are passed over, and finding none throws.
    ''' </summary>
    Private Function GetInterserohVATID() As String

        Dim vatID As String = ""
        Dim vatIDFound As Boolean = False

        For x As Integer = 0 To FirstPage.Lines.Count - 1
            Dim currentLine As PDFLine = FirstPage.Lines(x)
            If currentLine.ToString.Trim.Contains("Unsere USt-IdNr.") Then
                Dim vatidItem As PDFLineItem = currentLine.Items(currentLine.Items.Count - 1)
                If currentLine.Items(currentLine.Items.Count - 2).Text.Trim.Contains("USt-IdNr") Then
                    vatID = vatidItem.Text
                    vatIDFound = True
                    Exit For
                End If
            End If
        Next

        If vatIDFound = False Then
            Throw New ConvertInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
        End If

        Return vatID

    End Function

    ''' <summary>
    ''' Same last-item rule for the recipient's VAT ID under 'Ihre USt-IdNr.', but a missing ID
    ''' yields an empty string instead of an error.
    ''' </summary>
    Private Function GetCustomerVATID() As String

        Dim vatID As String = ""

        For x As Integer = 0 To FirstPage.Lines.Count - 1
            Dim currentLine As PDFLine = FirstPage.Lines(x)
            If currentLine.ToString.Trim.Contains("Ihre USt-IdNr.") Then
                Dim vatidItem As PDFLineItem = currentLine.Items(currentLine.Items.Count - 1)
                If currentLine.Items(currentLine.Items.Count - 2).Text.Trim.Contains("USt-IdNr") Then
                    vatID = vatidItem.Text
                    Exit For
                End If
            End If
        Next

        Return vatID

    End Function

    ''' <summary>
    ''' Recipient tax number by the same last-item rule under 'Ihre Steuernummer'; empty when
    ''' absent.
    ''' </summary>
    Private Function GetCustomerTaxNo() As String
        Dim taxNo As String = ""

        For x As Integer = 0 To FirstPage.Lines.Count - 1
            Dim currentLine As PDFLine = FirstPage.Lines(x)
            If currentLine.ToString.Trim.Contains("Ihre Steuernummer") Then
                Dim taxNoItem As PDFLineItem = currentLine.Items(currentLine.Items.Count - 1)
                If currentLine.Items(currentLine.Items.Count - 2).Text.Trim.Contains("Steuernummer") Then
                    taxNo = taxNoItem.Text
                    Exit For
                End If
            End If
        Next

        Return taxNo

    End Function

    ''' <summary>
    ''' Joins the trimmed items to the right of 'Telefon:' with no separator and stops at the first
    ''' item containing 'Telefax'. A missing label or any exception gives an empty string.
    ''' </summary>
    Private Function GetPhoneNo() As String

        Dim phoneNo As String = ""
        Dim successfullyFoundNo As Boolean = True
        Try
            Dim resultList As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Telefon:")

            If resultList Is Nothing OrElse resultList.Count = 0 Then
                successfullyFoundNo = False
            End If

            If successfullyFoundNo Then
                For x = 0 To resultList.Count - 1
                    If resultList.Item(x).Text.Trim.Contains("Telefax") Then
                        Exit For
                    End If
                    phoneNo &= resultList.Item(x).Text.Trim
                Next
            End If

        Catch ex As Exception
        End Try

        Return phoneNo

    End Function

    ''' <summary>
    ''' Joins all trimmed items to the right of 'E-Mail:' with no separator and no stop item. A
    ''' missing label or any exception gives an empty string.
    ''' </summary>
    Private Function GetEMail() As String

        Dim email As String = ""
        Dim successfullyFoundEmail As Boolean = True
        Try

            Dim resultList As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("E-Mail:")

            If resultList Is Nothing OrElse resultList.Count = 0 Then
                successfullyFoundEmail = False
            End If

            If successfullyFoundEmail Then
                For x = 0 To resultList.Count - 1
                    email &= resultList.Item(x).Text.Trim
                Next
            End If

        Catch ex As Exception
            'Do nothing
        End Try

        Return email

    End Function

    ''' <summary>
    ''' For invoices, reads the items to the right of 'Abrechnungszeitraum:' on page 0. Three items
    ''' are a start date, a separator and a stop date in dd.MM.yyyy; one item is a month in MM.yyyy,
    ''' covering its first to last day. Credit vouchers accept only the month form, after
    ''' 'Leistungsmonat:'. Other item counts throw. A correction voucher matches neither case and
    ''' returns the default structure, with IsValid False.
    ''' </summary>
    Private Function GetInvoicePeriod() As Period

        Dim parsedPeriod As New Period
        Select Case _voucherType

            Case VoucherTypeEnum.Invoice

                Dim monthSignFoundList As List(Of PDFLineItem) = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsRight("Abrechnungszeitraum:", 0.5D, 0.5D, False, Forward)
                If monthSignFoundList.Count = 3 Then
                    parsedPeriod.StartDate = Date.ParseExact(monthSignFoundList(0).Text, "dd.MM.yyyy", Nothing)
                    parsedPeriod.StopDate = Date.ParseExact(monthSignFoundList(2).Text, "dd.MM.yyyy", Nothing)
                    ' IsValid is False when the dates are reversed; both dates are kept either
                    ' way.
                    parsedPeriod.IsValid = parsedPeriod.StartDate <= parsedPeriod.StopDate
                ElseIf monthSignFoundList.Count = 1 Then
                    ' Month 02 parses to the 1st of February; adding one month and subtracting one
                    ' day then gives the last day of February, whether the 28th or the 29th.
                    parsedPeriod.StartDate = Date.ParseExact(monthSignFoundList(0).Text, "MM.yyyy", Nothing)
                    parsedPeriod.StopDate = parsedPeriod.StartDate.AddMonths(1).AddDays(-1)
                    parsedPeriod.IsValid = True
                Else
                    Throw New ReadInvoiceFailedException(My.Resources.General_PerformancePeriodInvalidMessage)
                End If

            Case VoucherTypeEnum.CreditVoucher
                Dim monthSignFoundList As List(Of PDFLineItem) = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsRight("Leistungsmonat:", 0.5D, 0.5D, False, Forward)
                If monthSignFoundList.Count = 1 Then
                    parsedPeriod.StartDate = Date.ParseExact(monthSignFoundList(0).Text, "MM.yyyy", Nothing)
                    parsedPeriod.StopDate = parsedPeriod.StartDate.AddMonths(1).AddDays(-1)
                    parsedPeriod.IsValid = True
                Else
                    Throw New ReadInvoiceFailedException(My.Resources.General_PerformancePeriodInvalidMessage)
                End If

        End Select

        Return parsedPeriod

    End Function


#End Region

#Region "internal Enumerations and Structures"

    ''' <summary>
    ''' Row categories produced by GetTableRowType and consumed by GetInvoiceItems.
    ''' </summary>
    Friend Enum TableRowLineType
        PositionRegular
        PositionAdditionalDescription
        NotNeeded
        'Additional types can be added
    End Enum

    ''' <summary>
    ''' Holds the service period; when no period is read, the defaults remain: Date.MinValue dates
    ''' and IsValid False.
    ''' </summary>
    Private Structure Period

        Public StartDate As Date
        Public StopDate As Date
        Public IsValid As Boolean
    End Structure

#End Region

End Class
