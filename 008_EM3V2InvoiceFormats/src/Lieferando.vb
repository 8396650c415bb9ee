' Reads one PDF invoice layout and turns it into the base parser's head data, addresses, items and
' totals. Init gathers every page's lines and classifies the voucher type. It then reads the
' invoice number, date, recipient and tax rate, and locates two tables: the item table, and an
' optional amount-changing table below it. GetAllItemsAndAmounts builds the item list from the
' item table. GetAmountChangingValues then appends settlement items to the same list, continuing
' the position numbers through _lastUsedPositionNo. The overridden getters mostly return what Init
' cached, so Init has to finish before any of them is used.
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice
Imports System.IO
Imports Ixnovia.Formats.PDF
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports EM3.V2.Base.Exceptions
Imports EM3.V2.Base.VoucherBase
Imports EM3.V2.Base.Exceptions.UtilsException

Public Class Lieferando
    Inherits PdfParser
    ''' <summary>
    ''' Kept only for GetVoucherFiles, which reduces it to the bare file name with Path.GetFileName.
    ''' </summary>
    Dim _currentFileName As String = ""
    Dim _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    Dim _invoiceNo As String = ""
    ''' <summary>
    ''' Parsed once in Init; GetBillingAddresses and GetDeliveryAddresses both copy their fields
    ''' from this one object.
    ''' </summary>
    Dim _recipientAdress As ParserAddress = Nothing
    ''' <summary>
    ''' Set by GetItemsTable and stays Nothing if neither of its two table searches finds a table.
    ''' </summary>
    Dim _itemsTable As Ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing
    Dim _taxRate As Decimal = 0
    Dim _invoiceDate As Date = Nothing
    ''' <summary>
    ''' Set from the subtotal sum line in GetAllItemsAndAmounts and compared against in
    ''' CheckVATAmount.
    ''' </summary>
    Dim _subTotalAmount As Decimal = 0
    Dim _vATAmount As Decimal = 0
    Dim _totalAmount As Decimal = 0
    Dim _settlementAmount As Decimal = 0
    ''' <summary>
    ''' Set from the sum line starting with "offener"; GetTotalGrossAmount uses it as the gross
    ''' total only when there is no settlement part.
    ''' </summary>
    Dim _invoiceAmount As Decimal = 0
    ''' <summary>
    ''' True exactly when GetAmountChangingTable found a table. It decides whether settlement sum
    ''' lines in the item table become items, and which amount GetTotalGrossAmount returns.
    ''' </summary>
    Dim _hasSettlementPart As Boolean = False
    Dim _amountChangingTable As Ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing
    ''' <summary>
    ''' Stores the outstanding-payment amount as printed, without the sign change applied to the
    ''' item built from the same row.
    ''' </summary>
    Dim _outstandingOnlineAmount As Decimal = 0
    ''' <summary>
    ''' Stored as printed; GetTotalGrossAmount negates it to get the invoice's gross total.
    ''' </summary>
    Dim _outpaymentAmount As Decimal = 0
    ''' <summary>
    ''' Shared numbering state: GetAllItemsAndAmounts leaves its last position here, and
    ''' GetAmountChangingValues starts one above it and keeps it updated.
    ''' </summary>
    Dim _lastUsedPositionNo As Integer = 0
    ''' <summary>
    ''' Lines of all pages in page order. It is used to find the sender signature, the currency
    ''' line, and the source line of each table row in GetPositionLineType.
    ''' </summary>
    Dim _allPDFLines As List(Of PDFLine) = Nothing
    Dim _firstPage As PDFPage = Nothing
    ''' <summary>
    ''' Built in Init and extended in place by GetAmountChangingValues; GetInvoiceItems hands out
    ''' this same list object.
    ''' </summary>
    Dim _invoiceItems As List(Of ParserInvoiceItem) = Nothing

    ''' <summary>
    ''' Shorthands for the reader's search directions.
    ''' </summary>
    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward

    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return _firstPage
        End Get
    End Property

    ''' <summary>
    ''' Every later step reads CurrentInvoicePDF, which is set by MyBase.Init, so the base call must
    ''' come first.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As Ixnovia.Formats.PDF.Reader.PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        ' Lines are collected across all pages before any table is read. Signature lines cannot be
        ' pulled out as table rows, so the sender search needs the raw lines.
        Dim myLines As New List(Of PDFLine)

        'take all lines to search for signature line, because lines cannot be extracted as a table if signaturelines are available
        For Each page In CurrentInvoicePDF.Pages
            myLines.AddRange(page.Lines)
        Next
        _allPDFLines = myLines

        'set firstpage
        _firstPage = CurrentInvoicePDF.Pages.First()

        ' The voucher type comes from the first item of the first line on page one, lowercased and
        ' compared as a whole word. For example, "Gutschrift" gives CreditNote. Any other text
        ' aborts with that text appended to the message.
        Dim voucherString As String = FirstPage.Lines(0).Items(0).Text.Trim.ToLower
        If voucherString.Trim.ToLower = "rechnungskorrektur" Then
            _voucherType = VoucherTypeEnum.CorrectionInvoice
        ElseIf (voucherString.Trim.ToLower = "rechnung") Then
            _voucherType = VoucherTypeEnum.Invoice
        ElseIf voucherString.Trim.ToLower = "gutschrift" Then
            _voucherType = VoucherTypeEnum.CreditNote
        Else
            Throw New ConvertInvoiceFailedException(My.Resources.Resources.General_InvoiceTypeNotFoundMessage & voucherString)
        End If

        ' Order matters. The invoice number is needed by the settlement filter in
        ' GetAmountChangingValues. The tax rate, item table and amount-changing table must all
        ' exist before GetAllItemsAndAmounts, whose settlement handling reads _hasSettlementPart.
        _invoiceNo = GetInvoiceNo()
        _invoiceDate = GetInvoiceDate()
        _recipientAdress = GetRecipientAdress()
        GetItemsTable()
        _taxRate = GetTaxRate()
        GetAmountChangingTable()

        If _amountChangingTable Is Nothing Then
            _hasSettlementPart = False
        Else
            _hasSettlementPart = True
        End If

        ' Items from the item table come first. GetAmountChangingValues relies on
        ' _lastUsedPositionNo left by this call and appends to _invoiceItems, so these two calls
        ' cannot be swapped.
        _invoiceItems = GetAllItemsAndAmounts()
        GetAmountChangingValues()

    End Sub

    Protected Overrides ReadOnly Property InvoiceTypeName() As String
        Get
            Return "Lieferando"
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeId() As Integer
        Get
            Return 20
        End Get
    End Property

    ''' <summary>
    ''' Implements order
    ''' Array values cannot be changed, only added to
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property Mappings As System.Collections.Generic.List(Of Base.EM3MappingType)
        Get
            ' A new list is built on every access, in the order shown.
            Return New List(Of EM3MappingType) From {
                EM3MappingType.importversion,
                EM3MappingType.Program,
                EM3MappingType.FileName,
                EM3MappingType.Base64,
                EM3MappingType.Provider,
                EM3MappingType.OriginalFileType,
                EM3MappingType.OriginalInvoice,
                EM3MappingType.filetype,
                EM3MappingType.invoiceno,
                EM3MappingType.dateof,
                EM3MappingType.VoucherType,
                EM3MappingType.BillingAddressName,
                EM3MappingType.BillingAddressAddon,
                EM3MappingType.BillingAddressStreet,
                EM3MappingType.BillingAddressPlace,
                EM3MappingType.BillingCustomerNoEM3,
                EM3MappingType.vatrate,
                EM3MappingType.MANDANTENID,
                EM3MappingType.MANDANT,
                EM3MappingType.CompanyCode,
                EM3MappingType.Delivery_Address_Name,
                EM3MappingType.Delivery_Address_AddOn,
                EM3MappingType.Delivery_Address_Street,
                EM3MappingType.Delivery_AddressCountryName,
                EM3MappingType.CurrencyCode,
                EM3MappingType.GrossAmount_Invoice,
                EM3MappingType.NetAmount_x_Rate_1,
                EM3MappingType.NetAmount_1,
                EM3MappingType.Tax_1,
                EM3MappingType.GrossAmount_1,
                EM3MappingType.INVOICE_PERIOD_Start,
                EM3MappingType.INVOICE_PERIOD_End,
                EM3MappingType.KreditorEM3,
                EM3MappingType.ItemNumber,
                EM3MappingType.taxcode,
                EM3MappingType.quantity,
                EM3MappingType.unit,
                EM3MappingType.TotalNetAmountExcludingTax,
                EM3MappingType.PiecePrice,
                EM3MappingType.ArticleDescription,
                EM3MappingType.BaseValue,
                EM3MappingType.TaxBaseValue,
                EM3MappingType.GrossAmount}
        End Get
    End Property

    ''' <summary>
    ''' A page counts as this layout when searching it for the sender marker gives exactly two items
    ''' and the first is the shorter marker text. Any exception during the check is treated as "not
    ''' this layout" instead of being passed on.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            For Each page As PDFPage In parsedPDF.Pages
                Dim myItems = page.GetItems("yd.yourdeliverygmbh")
                If Not myItems Is Nothing Then
                    If myItems.Count = 2 Then
                        If myItems(0).Text.Trim.ToLower = "yd.yourdelivery" Then
                            Return True
                        End If
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the cached list itself, so a caller that changes it also changes the parser's state.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Return _invoiceItems
    End Function


    ''' <summary>
    ''' Copies name, postal code, city, additional name and street from the recipient parsed in
    ''' Init. Init must have run, or _recipientAdress is Nothing.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As System.Collections.Generic.List(Of ParserAddress)
        Dim myBillingAddress As New ParserAddress(AddressTypeEnum.BillingAddress,
                                                  _recipientAdress.AddressName,
                                                  _recipientAdress.PostalCode,
                                                  _recipientAdress.City,
                                                  "",
                                                  "")
        myBillingAddress.AdditionalAddressName = _recipientAdress.AdditionalAddressName
        myBillingAddress.Address = _recipientAdress.Address

        Return New List(Of ParserAddress) From {myBillingAddress}
    End Function

    ''' <summary>
    ''' Same fields as the billing address, differing only in the address type.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As System.Collections.Generic.List(Of ParserAddress)
        Dim myDeliveryAddress As New ParserAddress(AddressTypeEnum.DeliveryAddress,
                                               _recipientAdress.AddressName,
                                               _recipientAdress.PostalCode,
                                               _recipientAdress.City,
                                               "",
                                               "")
        myDeliveryAddress.AdditionalAddressName = _recipientAdress.AdditionalAddressName
        myDeliveryAddress.Address = _recipientAdress.Address
        Return New List(Of ParserAddress) From {myDeliveryAddress}
    End Function

    ''' <summary>
    ''' Invoice number, date and voucher type are cached from Init. Currency and store number are
    ''' recomputed on each call from the page lines.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation

        Dim myInvoicedate As Date = _invoiceDate
        Dim myVoucherType As VoucherTypeEnum = _voucherType
        Dim myCurrencyId As CurrencyEnum = GetCurrencyID()


        Dim myHeadInformation As New HeadInformation(_invoiceNo,
                                                             myInvoicedate,
                                                             myCurrencyId,
                                                             myVoucherType)
        myHeadInformation.StoreNo = GetStoreNo()

        Return myHeadInformation
    End Function

    ''' <summary>
    ''' Builds the single sender address from the signature line. Two layouts are handled:
    ''' everything comma-separated on that one line, or only the company there with postcode and
    ''' city on the lines below it.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As Ixnovia.Formats.PDF.Reader.PDF) As List(Of ParserAddress)
        Dim mySenderAddresses As New List(Of ParserAddress)
        Dim mySender As ParserAddress = Nothing

        Dim myCountryNameMaster As String = "Lieferando"

        'start sender address extraction
        Dim mySignatureStartLine As PDFLine = Nothing
        For Each currentLine In _allPDFLines
            ' Spaces are removed and the text lowercased before comparing, so a marker printed
            ' with spaces or different case still matches. The first matching line wins.
            If currentLine.ToString.Trim.ToLower.Replace(" ", "").StartsWith("yd.yourdeliverygmbh") Then
                mySignatureStartLine = currentLine
                Exit For
            End If
        Next
        If mySignatureStartLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_SenderAddressFormatNotExpectedMessage)

        'search for signature line parts
        Dim mySignatureParts As String() = mySignatureStartLine.ToString.Split(New String() {","}, StringSplitOptions.None)

        If mySignatureParts Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_SenderAddressFormatNotExpectedMessage)

        'split sender address into several parts and set address parts 
        If mySignatureParts.Count > 2 Then  'all signature parts in one line
            Dim mySenderCompanyMaster As String = mySignatureParts(1).Trim
            ' Postcode is the text before the first space of the trimmed part and city is the
            ' rest. For " 99999 Sample Town", that gives "99999" and "Sample Town". A part without
            ' a space makes IndexOf return -1, and Substring then throws.
            Dim mySenderPostalCodeMaster As String = mySignatureParts(2).Trim.Substring(0, mySignatureParts(2).Trim.IndexOf(" "))
            Dim mySenderCityMaster As String = mySignatureParts(2).Trim.Substring(mySignatureParts(2).Trim.IndexOf(" ")).Trim

            'take VATID behind keyword
            Dim mySenderVatIDMaster As String = ""
            ' The VAT ID is mandatory. The inner Throw is caught by this block's own Catch and
            ' rethrown with the same message, so any failure here ends parsing.
            Try
                Dim myVATIDList As List(Of PDFLineItem) = currentInvoicePDF.GetNextPDFLineItemsRight("USt.-IdNr.")
                If myVATIDList Is Nothing OrElse myVATIDList.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.General_VatIdNotFoundMessage)
                mySenderVatIDMaster = myVATIDList(0).Text.Trim.Replace(",", "")
            Catch ex As Exception
                Throw New ReadInvoiceFailedException(My.Resources.Resources.General_VatIdNotFoundMessage)
            End Try

            'take email behind keyword
            Dim mySenderEmailMaster As String = ""
            ' Email, IBAN and fax are optional: each Catch is empty, so a missing keyword leaves
            ' that field as "".
            Try
                Dim myEmailList As List(Of PDFLineItem) = currentInvoicePDF.GetNextPDFLineItemsRight("Email:")
                If myEmailList Is Nothing OrElse myEmailList.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_EmailAddressNotFoundMessage)
                mySenderEmailMaster = myEmailList(0).Text.Trim.Replace(",", "")
            Catch ex As Exception
            End Try

            'take IBAN behind keyword
            Dim mySenderIBANMaster As String = ""

            Try
                Dim myGiroCodeList As List(Of PDFLineItem) = currentInvoicePDF.GetNextPDFLineItemsRight("IBAN:")
                If myGiroCodeList Is Nothing OrElse myGiroCodeList.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.General_IBANWrongMessage)
                mySenderIBANMaster = myGiroCodeList(0).Text.Trim.Replace(",", "")
            Catch ex As Exception
            End Try

            Dim mySenderTelephoneMaster As String = ""

            ' The fax value is what ends up in TelephoneNo.
            Try
                Dim myFaxList As List(Of PDFLineItem) = currentInvoicePDF.GetNextPDFLineItemsRight("Fax:")
                If myFaxList Is Nothing OrElse myFaxList.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_FaxNoNotFoundMessage)
                mySenderTelephoneMaster = myFaxList(0).Text.Trim.Replace(",", "")
            Catch ex As Exception
            End Try


            ' The fixed name from myCountryNameMaster goes into the second constructor slot and
            ' the VAT ID into the sixth. The company text is stored separately in Address.
            mySender = New ParserAddress(AddressTypeEnum.SenderAddress, myCountryNameMaster, mySenderPostalCodeMaster, mySenderCityMaster, "", mySenderVatIDMaster)
            mySender.Address = mySenderCompanyMaster

            mySender.Email = mySenderEmailMaster
            mySender.IBAN = mySenderIBANMaster
            mySender.TelephoneNo = mySenderTelephoneMaster

            mySenderAddresses.Add(mySender)

        Else  'only the company is in the signature line, postalcode and city is below in extra lines
            'take in the last line below
            Dim mySignatureSearchString As String = mySignatureParts.First.Split(New String() {" "}, StringSplitOptions.None).First
            Dim mySenderList As List(Of PDFLineItem) = currentInvoicePDF.GetNextPDFLineItemsBelow(mySignatureSearchString)
            Dim mySenderCompanyMaster As String = ""
            Dim mySenderPostalCodeMaster As String = ""
            Dim mySenderCityMaster As String = ""
            Dim mySenderVatIDMaster As String


            'set sender address
            If Not mySenderList Is Nothing AndAlso mySenderList.Count > 0 Then

                'group the items by their lines
                Dim myLineGroups As List(Of IGrouping(Of Integer, PDFLineItem)) = mySenderList.GroupBy(Function(currentItem) currentItem.PDFLine.Index).Where(Function(currentGroup) currentGroup.Count > 0).ToList

                'extract address line
                Dim myAddressLineGroups As List(Of IGrouping(Of Integer, PDFLineItem)) = myLineGroups.Where(Function(currentGroup) currentGroup.Key.Equals(myLineGroups.Min(Function(currentGroupedItem) currentGroup.Key))).ToList
                If myAddressLineGroups Is Nothing OrElse myAddressLineGroups.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_SenderAddressNotFoundMessage)

                'take text of the line
                Dim myAddressLine As List(Of PDFLineItem) = myAddressLineGroups(0).ToList
                For Each currentAddressText In myAddressLine
                    mySenderCompanyMaster = mySenderCompanyMaster & currentAddressText.Text & " "
                Next

                'extract the line below the address line
                Dim myCityLineGroups As List(Of IGrouping(Of Integer, PDFLineItem)) = myLineGroups.Where(Function(currentGroup) currentGroup.Key.Equals(myAddressLineGroups(0).Key + 1)).ToList
                If myCityLineGroups Is Nothing OrElse myCityLineGroups.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_PostcodeAndCityNotFoundMessage)

                'take text of the line
                Dim myCityLine As List(Of PDFLineItem) = myCityLineGroups(0).ToList
                If myCityLine Is Nothing OrElse myCityLine.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_PostcodeAndCityNotFoundMessage)
                ' The first item of the city line is taken as the postcode and all further items
                ' are joined as the city.
                mySenderPostalCodeMaster = myCityLine(0).Text
                For pdfItemIndex = 1 To myCityLine.Count - 1
                    mySenderCityMaster = mySenderCityMaster & myCityLine(pdfItemIndex).Text & " "
                Next
            End If

            'take VATID behind keyword
            mySenderVatIDMaster = ""
            ' This layout searches backward for the VAT ID and requires exactly one hit; zero or
            ' several hits abort.
            Dim myVATIDList As List(Of String) = currentInvoicePDF.GetNextPDFLineItemsRight(Of String)("USt.-IdNr.", 0.2D, 0.2D, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward)
            If myVATIDList Is Nothing OrElse myVATIDList.Count <> 1 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.General_VatIdNotFoundMessage)
            mySenderVatIDMaster = myVATIDList(0)


            mySender = New ParserAddress(AddressTypeEnum.SenderAddress, myCountryNameMaster, mySenderPostalCodeMaster, mySenderCityMaster.Trim, "", mySenderVatIDMaster.Trim)
            mySender.Address = mySenderCompanyMaster.Trim

            mySenderAddresses.Add(mySender)

        End If

        Return mySenderAddresses

    End Function

    ''' <summary>
    ''' The period comes from the first line in the document containing "Ihr Umsatz in der Zeit
    ''' vom"; the outer loop stops once the inner loop has found it.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim performanceSearchTextFound As Boolean = False
        Dim myPerformancePeriod As PerformancePeriod = Nothing
        Dim myLineWithPeriodDates As PDFLine = Nothing


        'look for the performance period in the document
        For Each myPage In CurrentInvoicePDF.Pages
            For Each myLine In myPage.Lines
                Dim myLineString As String = myLine.ToString.Trim
                If myLineString.Contains("Ihr Umsatz in der Zeit vom") Then
                    myLineWithPeriodDates = myLine
                    performanceSearchTextFound = True
                    Exit For
                End If
            Next
            If performanceSearchTextFound Then Exit For
        Next

        Try

            'extract address line items
            Dim myDateStringList As List(Of PDFLineItem) = myLineWithPeriodDates.Items
            If myDateStringList Is Nothing OrElse myDateStringList.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_SearchStringSalesMissingMessage)

            'search performance period start- and end date
            Dim myErstesDatum As New Date
            Dim myZweitesDatum As New Date
            Dim myDateCounter As Integer = 0
            ' Line items are tried in order with colons removed. The first item that converts to a
            ' date is the start and the second is the end. Items that do not convert are skipped.
            ' If fewer than two convert, the missing dates keep their default of Date.MinValue.
            For Each myDateStringListItem In myDateStringList
                Try
                    ' CDate converts according to the current culture, so the date format must
                    ' match it.
                    Dim myDate As Date = CDate(myDateStringListItem.Text.Replace(":", "").Trim)
                    myDateCounter += 1
                    Select Case myDateCounter
                        Case 1
                            myErstesDatum = myDate
                        Case 2
                            myZweitesDatum = myDate
                        Case Else
                            Throw New ConvertInvoiceFailedException(My.Resources.Resources.Lieferando_TooManyDatesMessage)
                    End Select
                Catch ex As Exception
                    'do nothing, because one line item could be no date
                End Try
            Next

            myPerformancePeriod = New PerformancePeriod(myErstesDatum, myZweitesDatum)
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(ex.Message)
        End Try

        Return New List(Of PerformancePeriod) From {myPerformancePeriod}
    End Function

    ''' <summary>
    ''' With a settlement part, only the payout difference is on the invoice; the other amounts
    ''' appear only in the portal, so the negated payout is the total.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        'with settlementparts, the total gross amount can be derived from the differences between the settlment amounts and the outstanding amount. the other amounts are only in the portal, on the invoice only the difference is relevant.

        Dim myGrossAmountInvoice As Decimal = 0

        If _hasSettlementPart Then
            ' The payout is printed with the opposite sign. For example, a payout cell of -250.00
            ' gives a gross total of 250.00.
            myGrossAmountInvoice = _outpaymentAmount * (-1)
        Else
            'if not settlementpart exists, the truth of the invoice is shown in the "offener rechnungsbetrag" (ongoing invoice amount) 
            myGrossAmountInvoice = _invoiceAmount
        End If

        Return myGrossAmountInvoice
    End Function

    ''' <summary>
    ''' One Total-level sum is built, holding every invoice item. Its net and tax are worked back
    ''' from the gross total, because settlement-based invoices lack the printed net and tax lines.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim mySumAmounts As New List(Of ParserSumAmount)
        Dim mySumItems As New List(Of ISumItem)
        Dim myOvrAllGrossAmount As Decimal = GetTotalGrossAmount()

        For Each myItem In InvoiceItems
            mySumItems.Add(myItem)
        Next

        'in the settlement invoice parts are missing, so you have to calculate the net amount
        Dim myCalculatedNetAmount As Decimal = myOvrAllGrossAmount / (1 + _taxRate / 100)
        myCalculatedNetAmount = Math.Round(myCalculatedNetAmount, 2, MidpointRounding.AwayFromZero)
        Dim myCalculatedTaxAmount As Decimal = myOvrAllGrossAmount - myCalculatedNetAmount

        Dim mySumAmount As New ParserSumAmount(SumAmountLevels.Total, myCalculatedNetAmount, myCalculatedTaxAmount, myOvrAllGrossAmount, mySumItems)

        mySumAmounts.Add(mySumAmount)
        Return mySumAmounts
    End Function

    ''' <summary>
    ''' Two entries point at the same file name, one typed as the original and one as the trade
    ''' invoice.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim myVoucherFiles As New List(Of VoucherFile) From {New VoucherFile(VoucherFileTypes.VoucherOriginal, Path.GetFileName(_currentFileName))}
        Dim myVoucherFileTrade As New VoucherFile(VoucherFileTypes.TradeInvoice, Path.GetFileName(_currentFileName))
        myVoucherFiles.Add(myVoucherFileTrade)
        Return myVoucherFiles
    End Function


    ''' <summary>
    ''' Walks the amount-changing table and acts only on sum rows. Payout rows set
    ''' _outpaymentAmount. Outstanding-payment rows and settlement rows each become an extra item
    ''' with quantity 1. Nothing happens when no such table was found.
    ''' </summary>
    Private Sub GetAmountChangingValues()
        'extract parts which changes the amount like "Rechnungsausgleich" by settlements
        Dim myPositionNo As Integer = 0
        If _hasSettlementPart Then
            ' Numbering continues after the last item from the item table. If that table ended at
            ' position 5, the first item added here is 6.
            myPositionNo = _lastUsedPositionNo + 1
            For Each tableRow As PDFTable.TableRow In _amountChangingTable.Rows
                Dim myPositionLineType As PositionLineType = GetPositionLineType(tableRow)
                Select Case myPositionLineType
                    Case PositionLineType.SumLine
                        ' The row's Description text decides the kind by its leading word; an
                        ' unrecognised text gives none and falls to Case Else, which aborts.
                        Dim myChangingLineType As ChangingLineType = GetChangingLineType(tableRow.TableCells.Item("Description").ToString)
                        Select Case myChangingLineType
                            Case ChangingLineType.outpayment
                                _outpaymentAmount = CDec(tableRow.TableCells.Item("Amount").CellValue)
                            Case ChangingLineType.outstandingPayment
                                'the item amount have to be changed while including the balance from the outstanding payment to the positive side 
                                Dim myInvoiceAmount As Decimal = CDec(tableRow.TableCells.Item("Amount").CellValue) * (-1)
                                Dim myArticleDescription As String = tableRow.TableCells.Item("Description").ToString
                                Dim myGrossAmount As Decimal = (myInvoiceAmount * 100) / (100 + _taxRate)
                                Dim myParserInvoiceItem As New ParserInvoiceItem(myPositionNo, _taxRate, myGrossAmount, myInvoiceAmount, False)
                                myParserInvoiceItem.ArticleDescription = myArticleDescription
                                myParserInvoiceItem.Quantity = 1
                                _invoiceItems.Add(myParserInvoiceItem)
                                _lastUsedPositionNo = myPositionNo
                                myPositionNo += 1
                                ' The unnegated cell value is kept as well.
                                _outstandingOnlineAmount = CDec(tableRow.TableCells.Item("Amount").CellValue)

                            Case ChangingLineType.settlement
                                Dim myArticleDescription As String = tableRow.TableCells.Item("Description").ToString
                                ' A settlement whose description contains this invoice's own
                                ' number is skipped. Such a row settles the whole released amount,
                                ' which GetTotalGrossAmount already covers through the payout.
                                If Not myArticleDescription.Trim.Contains(_invoiceNo.Trim) Then     'settlement taking the whole released amount in only 534 of 1000 invoices, ignore this then
                                    'add the settlment amount to the item parts
                                    Dim myGrossAmount As Decimal = CDec(tableRow.TableCells.Item("Amount").CellValue)
                                    Dim myNetAmount As Decimal = myGrossAmount * 100 / (100 + _taxRate)
                                    Dim myParserInvoiceItem As New ParserInvoiceItem(myPositionNo, _taxRate, myNetAmount, myGrossAmount, False)
                                    myParserInvoiceItem.ArticleDescription = myArticleDescription
                                    myParserInvoiceItem.Quantity = 1
                                    _invoiceItems.Add(myParserInvoiceItem)
                                    _lastUsedPositionNo = myPositionNo
                                    myPositionNo += 1
                                End If
                            Case Else
                                Throw New ReadInvoiceFailedException(My.Resources.Resources.General_LineTypeUnknownMessage & tableRow.TableCells.Item("Gesamtzeile").ToString)
                        End Select
                    ' Amount and description rows only matter for the item table, so here they
                    ' pass through without effect.
                    Case PositionLineType.amountLine
                        'only important for item parsing
                    Case PositionLineType.DescriptionLine
                        'only important for item parsing
                    Case Else
                        ' Any row GetPositionLineType cannot classify stops the import, with the
                        ' row's full-line text in the message.
                        Throw New ReadInvoiceFailedException(My.Resources.Resources.General_LineTypeUnknownMessage & tableRow.TableCells.Item("Gesamtzeile").ToString)
                End Select
            Next
        End If

    End Sub

    ''' <summary>
    ''' Prefix match on the trimmed, lowercased text. "ausstehende" means outstanding payment,
    ''' "rechnungsausgleich" means settlement and "auszahlung" means payout. Anything else gives
    ''' none.
    ''' </summary>
    Private Function GetChangingLineType(text As String) As ChangingLineType
        Dim myLineType As ChangingLineType = ChangingLineType.none

        If text.Trim.ToLower.StartsWith("ausstehende") Then
            myLineType = ChangingLineType.outstandingPayment
        ElseIf text.Trim.ToLower.StartsWith("rechnungsausgleich") Then
            myLineType = ChangingLineType.settlement
        ElseIf text.Trim.ToLower.StartsWith("auszahlung") Then
            myLineType = ChangingLineType.outpayment
        End If

        Return myLineType
    End Function

    ''' <summary>
    ''' Runs over the item table as a small state machine. Description rows are collected into
    ''' myDescription. Amount rows and some sum rows open a new item. The item being built is added
    ''' to the list only when the next one starts, or after the loop. Totals found on sum rows are
    ''' stored in fields.
    ''' </summary>
    Private Function GetAllItemsAndAmounts() As List(Of ParserInvoiceItem)

        Dim myInvoiceItems As New List(Of ParserInvoiceItem)
        Dim myPositionNo As Integer = 0
        Dim myDescription As String = ""
        Dim myParserInvoiceItem As ParserInvoiceItem = Nothing

        For Each tableRow As PDFTable.TableRow In _itemsTable.Rows

            'first assign each table line to find out what's the meaning of each row in the table
            Dim myPositionLineType As PositionLineType = GetPositionLineType(tableRow)

            Select Case myPositionLineType

                Case PositionLineType.DescriptionLine
                    'description lines belong to the position itself, so first of all you have to collect them and add the collected description later to the position
                    myDescription = myDescription & tableRow.TableCells.Item("Gesamtzeile").ToString
                Case PositionLineType.amountLine
                    'create position and add previous gathered description
                    If Not myParserInvoiceItem Is Nothing Then myInvoiceItems.Add(myParserInvoiceItem)

                    myPositionNo += 1
                    Dim myQuantity As Decimal = 0.00
                    Dim myAmount As Decimal = 0.00
                    Dim myUnitPriceNet As Decimal = 0.00
                    ' Rows containing "kostenlos" keep quantity and amount at 0. Otherwise
                    ' quantity comes from the description text, or is 1 when the row has no
                    ' Description cell.
                    If Not tableRow.ToString.Contains("kostenlos") Then
                        'quantity
                        If tableRow.HasItem("Description") Then
                            myQuantity = GetQuantity(tableRow.TableCells.Item("Description").ToString)
                        Else
                            myQuantity = 1
                        End If

                        'amount
                        myAmount = CDec(tableRow.TableCells.Item("Amount").CellValue)
                    End If

                    'unit price net
                    If tableRow.ToString.Contains("%") Or tableRow.ToString.Contains("kostenlos") Then  'rabatt case
                        myUnitPriceNet = myAmount
                    ElseIf Not tableRow.HasItem("Description") Then
                        myUnitPriceNet = myAmount
                    Else
                        myUnitPriceNet = GetPieceAmount(tableRow.TableCells.Item("Description").ToString)
                    End If

                    ' Gross is worked out from net and the tax rate. For example, 10.00 at 19 %
                    ' gives 11.90.
                    Dim myGrossAmount As Decimal = myAmount * (1 + _taxRate / 100)
                    myParserInvoiceItem = New ParserInvoiceItem(myPositionNo, _taxRate, myAmount, myGrossAmount, True)
                    myParserInvoiceItem.Quantity = myQuantity
                    myParserInvoiceItem.UnitPriceNet = myUnitPriceNet
                    'detect if just one line or two lines are available
                    If tableRow.HasItem("Description") Then
                        myParserInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Description").ToString
                        myParserInvoiceItem.AdditionalArticleDescription = myDescription
                    Else    'description only in one line for item
                        myParserInvoiceItem.ArticleDescription = myDescription
                        myParserInvoiceItem.AdditionalArticleDescription = ""
                    End If

                    ' Cleared so the next item's description lines start empty.
                    myDescription = ""  'reinit new

                Case PositionLineType.SumLine
                    Dim mySumLineType As SumLineType = GetSumType(tableRow.ToString)
                    Select Case mySumLineType

                        Case SumLineType.VAT
                            'only important for the sum amount extraction
                        Case SumLineType.damageCompensation
                            'special case: damage compensation reduces the salary of the restaurant. In this case you can find a line with a minus sign. This line should be handled as a normal item.

                            If Not myParserInvoiceItem Is Nothing Then myInvoiceItems.Add(myParserInvoiceItem)

                            'in this case the whole sum line belongs to the position 
                            myPositionNo += 1
                            Dim myNetAmount As Decimal = CDec(tableRow.TableCells.Item("Amount").CellValue)
                            myParserInvoiceItem = New ParserInvoiceItem(myPositionNo, 0, myNetAmount, myNetAmount, True)
                            myParserInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Description").ToString
                        Case SumLineType.unknownInvoicePosition
                            'assign money transfer to later correction invoice or much more low important topics by means of first only an 19% vat rate has to be assumed. later you can see how the last invoice was and you can decide between 16% and 7% vat rate
                            If Not myParserInvoiceItem Is Nothing Then myInvoiceItems.Add(myParserInvoiceItem)
                            myPositionNo += 1
                            Dim myNetAmount As Decimal = CDec(tableRow.TableCells.Item("Amount").CellValue)
                            Dim myGrossAmount As Decimal = myNetAmount * (1 + _taxRate / 100)
                            myParserInvoiceItem = New ParserInvoiceItem(myPositionNo, _taxRate, myNetAmount, myGrossAmount, True)
                            myParserInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Description").ToString

                        Case SumLineType.advertisingCosts
                            If Not myParserInvoiceItem Is Nothing Then myInvoiceItems.Add(myParserInvoiceItem)

                            'in this case the whole sum line belongs to the position 
                            myPositionNo += 1
                            Dim myNetAmount As Decimal = CDec(tableRow.TableCells.Item("Amount").CellValue)
                            Dim myGrossAmount As Decimal = myNetAmount * (1 + _taxRate / 100)
                            myParserInvoiceItem = New ParserInvoiceItem(myPositionNo, _taxRate, myNetAmount, myGrossAmount, True)
                            myParserInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Description").ToString

                        Case SumLineType.subtotal
                            'for the sum amount extraction, but subtotals are not always available. Instead you have a total amount
                            _subTotalAmount = CDec(tableRow.TableCells.Item("Amount").CellValue)
                        Case SumLineType.Total
                            _totalAmount = CDec(tableRow.TableCells.Item("Amount").CellValue)
                        Case SumLineType.settlement
                            _settlementAmount = CDec(tableRow.TableCells.Item("Amount").CellValue)
                            ' Without a settlement part, the settled amount enters as an item.
                            ' With one, the settlement table already accounts for it and the row
                            ' is ignored.
                            If Not _hasSettlementPart Then
                                'special case: in case of no settlement the outstandung amount has to include the outstandings but not the next rate for the next invoice period
                                'the amound of money are taken which are finished in the settlement part. And only one complete amount is because of this taken, no amount part of the whole amount. any outstanding amounts are signed as "offen" and can be ignored either for this invoice

                                If Not myParserInvoiceItem Is Nothing Then
                                    myInvoiceItems.Add(myParserInvoiceItem)
                                    ' Description lines before this sum row already belong to the
                                    ' pending item, so they must not leak into the next one. The
                                    ' reset only happens when a pending item exists.
                                    myDescription = ""  'new initialization of description because all lines before this sumline was already resolved and have to deleted
                                End If

                                myPositionNo += 1
                                ' The printed value is negated and tax removed. At 19 %, -238.00
                                ' gives a gross of 238.00 and a net of 200.00.
                                Dim myGrossAmount As Decimal = CDec(tableRow.TableCells.Item("Amount").CellValue) * (-1)
                                Dim myNetAmount As Decimal = myGrossAmount * 100 / (100 + _taxRate)
                                myParserInvoiceItem = New ParserInvoiceItem(myPositionNo, _taxRate, myNetAmount, myGrossAmount, False)
                                myParserInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Description").ToString
                            Else
                                'as part of the settlements the whole invoice is already taken, so this row has to be ignored
                            End If

                        Case SumLineType.invoiceAmount  'in case of no settlement the amount of money to pay for the invoice is an ongoing invoice amount
                            _invoiceAmount = CDec(tableRow.TableCells.Item("Amount").CellValue)
                        Case Else
                            Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_LineStructureUnknownMessage & tableRow.ToString)
                    End Select
                Case Else
                    Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_LineStructureUnknownMessage & tableRow.ToString)
            End Select
        Next

        ' Adds the item still pending after the last row, which no later row has closed.
        If Not myParserInvoiceItem Is Nothing Then myInvoiceItems.Add(myParserInvoiceItem)
        ' Hands the last position number to GetAmountChangingValues, so its items continue the
        ' numbering.
        _lastUsedPositionNo = myPositionNo

        Return myInvoiceItems
    End Function

    ''' <summary>
    ''' Takes the first space-separated token that converts to a decimal after ")" is removed, and
    ''' compares it with _subTotalAmount. If no token converts, the value stays 0, so the result is
    ''' True only when the subtotal is also 0.
    ''' </summary>
    Private Function CheckVATAmount(text As String) As Boolean

        Dim checkAmountResult As Boolean = False
        Dim myVATAmount As Decimal = 0
        For Each possibleVATAmountString In text.Trim.Split(New String() {" "}, StringSplitOptions.None)
            Try
                myVATAmount = CDec(possibleVATAmountString.Replace(")", "").Trim)
            Catch ex As Exception
                Continue For
            End Try
            Exit For
        Next
        If myVATAmount = _subTotalAmount Then
            checkAmountResult = True
        Else
            checkAmountResult = False
        End If
        Return checkAmountResult
    End Function

    ''' <summary>
    ''' Classifies a sum row by its text. The damage-compensation pattern is checked first, then
    ''' leading keywords, then "verrechnet" anywhere in the text. Anything unmatched becomes
    ''' unknownInvoicePosition, so this never returns none.
    ''' </summary>
    Private Function GetSumType(text As String) As SumLineType
        Dim mySumType As SumLineType = SumLineType.none

        ' VB's And evaluates all three operands, so the row text must have at least 11 characters
        ' or indexing throws. The pattern needs "%" at position 2 and "-" at positions 3 and 10.
        If text(2) = "%" And text(3) = "-" And text(10) = "-" Then
            mySumType = SumLineType.damageCompensation
        ElseIf text.Trim.ToLower.StartsWith("werbekosten") OrElse text.Trim.ToLower.StartsWith("werbung") Then
            mySumType = SumLineType.advertisingCosts
        ElseIf text.Trim.ToLower.StartsWith("zwischensumme") Then
            mySumType = SumLineType.subtotal
        ElseIf text.Trim.ToLower.StartsWith("mwst.") Then
            mySumType = SumLineType.VAT
        ElseIf text.Trim.ToLower.StartsWith("gesamtbetrag") Then
            mySumType = SumLineType.Total
        ElseIf text.Trim.ToLower.Contains("verrechnet") OrElse text.Trim.ToLower.StartsWith("verrechnung") Then
            mySumType = SumLineType.settlement
        ElseIf text.Trim.ToLower.StartsWith("offener") Then
            mySumType = SumLineType.invoiceAmount
        Else
            mySumType = SumLineType.unknownInvoicePosition
        End If
        Return mySumType
    End Function

    ''' <summary>
    ''' The piece price is the text starting two characters after the first "€" and ending before
    ''' the first "x". For "€ 4.50 x 3", € is at 0 and x at 7, so Substring(2, 5) gives "4.50 ". The
    ''' first "x" must be the quantity separator, or the cut lands in the wrong place.
    ''' </summary>
    Private Function GetPieceAmount(text As String) As Decimal
        Dim myAmountIndex As Integer = text.IndexOf("€")
        Dim myQuantityIndex As Integer = text.IndexOf("x")

        Return CDec(text.Substring(myAmountIndex + 2, myQuantityIndex - myAmountIndex - 2))
    End Function


    ''' <summary>
    ''' Rebate texts containing "%" count as quantity 1; otherwise the quantity is everything after
    ''' the first "x".
    ''' </summary>
    Private Function GetQuantity(text As String) As Decimal
        Dim myQuantity As Decimal = 0.00
        If text.Contains("%") Then
            'it's a rebate; quantity is 1
            myQuantity = 1
        Else
            'first search for the index
            Dim myPieceNumberIndex As Integer = text.IndexOf("€")
            Dim myQuantityIndex As Integer = text.IndexOf("x")

            'extract quantity assuming that this is just one number
            myQuantity = CDec(text.Substring(myQuantityIndex + 1).Trim)
        End If

        Return myQuantity
    End Function

    ''' <summary>
    ''' Describes the item table so the reader can find it. The table starts after the line reading
    ''' "Folgende Leistungen stellen wir Ihnen in Rechnung:", ends at the line "Offener
    ''' Rechnungsbetrag", and its columns are defined by horizontal coordinate ranges.
    ''' </summary>
    Private Sub GetItemsTable()

        'search start and end tokens for invoice item table
        Dim myHeaderTerminationSequences As New List(Of TableTerminationSequence)
        Dim myColumnDescriptions As New List(Of TableColumnDescription)

        Dim headerTerminationSearchStringList As New List(Of String)
        headerTerminationSearchStringList.Add("Folgende")
        headerTerminationSearchStringList.Add("Leistungen")
        headerTerminationSearchStringList.Add("stellen")
        headerTerminationSearchStringList.Add("wir")
        headerTerminationSearchStringList.Add("Ihnen")
        headerTerminationSearchStringList.Add("in")
        headerTerminationSearchStringList.Add("Rechnung:")
        ' The search mode is complete, so all words of the phrase form one header sequence.
        Dim headerTerminationSearchStringSequenceLine As New TableSequenceLine(headerTerminationSearchStringList, TableSequenceLine.TableTerminationSequenceSearchMode.complete)
        Dim headerTerminationSearchStringSequenceLineList As New List(Of TableSequenceLine) From {headerTerminationSearchStringSequenceLine}
        Dim headerTerminationSearchStringSequence As New TableTerminationSequence(headerTerminationSearchStringSequenceLineList, False)
        myHeaderTerminationSequences.Add(headerTerminationSearchStringSequence)


        ' "Gesamtzeile" spans the whole width and holds the full row text, which
        ' GetPositionLineType uses to find the row's source line. "Euro" is a narrow band for the
        ' currency sign, and "Amount" is the value column.
        myColumnDescriptions.Add(New TableColumnDescription("Gesamtzeile", 10, 570, TableColumnDescription.ColumnValueRequirements.mandatory))
        myColumnDescriptions.Add(New TableColumnDescription("Description", 30, 490, TableColumnDescription.ColumnValueRequirements.mandatory))
        myColumnDescriptions.Add(New TableColumnDescription("Euro", 490, 500, TableColumnDescription.ColumnValueRequirements.mandatory))
        myColumnDescriptions.Add(New TableColumnDescription("Amount", 517, 570, TableColumnDescription.ColumnValueRequirements.mandatory))

        'each table in pdf has a footer (it should be one table in one page. but the data are not often on the same page as the footer, so several tables will be found
        Dim headerTerminationList As New List(Of String)
        headerTerminationList.Add("Offener")
        headerTerminationList.Add("Rechnungsbetrag")
        Dim headerTerminationSequenceLine As New TableSequenceLine(headerTerminationList, TableSequenceLine.TableTerminationSequenceSearchMode.complete)
        Dim headerTerminationSequenceLineList As New List(Of TableSequenceLine) From {headerTerminationSequenceLine}
        Dim terminationSequence As New TableTerminationSequence(headerTerminationSequenceLineList, True)
        Dim myBodyTerminationSequences As New List(Of TableTerminationSequence) From {terminationSequence}
        Dim myTableDescription = New TableDescription("Positionstabelle",
                                                      myHeaderTerminationSequences,
                                                      myBodyTerminationSequences,
                                                      myColumnDescriptions)

        'get table items
        Try

            ' A Nothing result is not an error here; it starts the second, looser search.
            _itemsTable = CurrentInvoicePDF.GetTable(myTableDescription)

            If _itemsTable Is Nothing Then
                'in case that the previous table has bad grid lines an special table row exists used for the table termination, data will found in following part of the table and not in the part of the page of the next table, that's because the table will be encountered as two different tables
                myTableDescription.PageLowerBoundAsTableEndAllowed = True
                myTableDescription.PageUpperBoundAsTableStartAllowed = True
                myTableDescription.FooterTerminationSequences.Add(CreateTableTerminationSequence({"Einzelauflistung"}, TableSequenceLine.TableTerminationSequenceSearchMode.complete, False))
                myTableDescription.FooterTerminationSequences.Add(CreateTableTerminationSequence({"Trinkgelder"}, TableSequenceLine.TableTerminationSequenceSearchMode.complete, False))
                _itemsTable = CurrentInvoicePDF.GetTable(myTableDescription)
            End If

        Catch ex As Exception
            ' Reader errors are wrapped with their message and stack trace so the cause stays
            ' visible in the import failure.
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_TableFatalErrorMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try


    End Sub

    ''' <summary>
    ''' Looks for the optional amount-changing table. It starts after the "Einzelauflistung" line
    ''' and ends at the header line "Datum # €". Init treats a Nothing result as "no settlement
    ''' part".
    ''' </summary>
    Private Sub GetAmountChangingTable()
        'description line below "offener rechnungsbetrag"
        Dim myHeaderTerminationSequences As New List(Of TableTerminationSequence)
        Dim myColumnDescriptions As New List(Of TableColumnDescription)

        Dim headerTerminationSearchStringList As New List(Of String)
        headerTerminationSearchStringList.Add("Einzelauflistung")
        Dim headerTerminationSearchStringSequenceLine As New TableSequenceLine(headerTerminationSearchStringList, TableSequenceLine.TableTerminationSequenceSearchMode.complete)
        Dim headerTerminationSearchStringSequenceLineList As New List(Of TableSequenceLine) From {headerTerminationSearchStringSequenceLine}
        Dim headerTerminationSearchStringSequence As New TableTerminationSequence(headerTerminationSearchStringSequenceLineList, False)
        myHeaderTerminationSequences.Add(headerTerminationSearchStringSequence)

        myColumnDescriptions.Add(New TableColumnDescription("Gesamtzeile", 10, 570, TableColumnDescription.ColumnValueRequirements.mandatory))
        myColumnDescriptions.Add(New TableColumnDescription("Description", 30, 490, TableColumnDescription.ColumnValueRequirements.mandatory))
        myColumnDescriptions.Add(New TableColumnDescription("Euro", 490, 500, TableColumnDescription.ColumnValueRequirements.mandatory))
        ' Same columns as the item table, except that "Amount" starts at 510 instead of 517.
        myColumnDescriptions.Add(New TableColumnDescription("Amount", 510, 570, TableColumnDescription.ColumnValueRequirements.mandatory))

        Dim headerTerminationList As New List(Of String)
        headerTerminationList.Add("Datum")
        headerTerminationList.Add("#")
        headerTerminationList.Add("€")
        Dim headerTerminationSequenceLine As New TableSequenceLine(headerTerminationList, TableSequenceLine.TableTerminationSequenceSearchMode.complete)
        Dim headerTerminationSequenceLineList As New List(Of TableSequenceLine) From {headerTerminationSequenceLine}
        Dim terminationSequence As New TableTerminationSequence(headerTerminationSequenceLineList, False)
        Dim myBodyTerminationSequences As New List(Of TableTerminationSequence) From {terminationSequence}
        Dim myTableDescription = New TableDescription("Changingtabelle",
                                                      myHeaderTerminationSequences,
                                                      myBodyTerminationSequences,
                                                      myColumnDescriptions)

        'get table items
        Try

            'description line below "offener rechnungsbetrag"
            _amountChangingTable = CurrentInvoicePDF.GetTable(myTableDescription)

        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_TableFatalErrorMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub


    ''' <summary>
    ''' amountLine is an item's value row, SumLine is a flush-left row with € and an amount,
    ''' DescriptionLine is a flush-left row without an amount, and None means none of these fit.
    ''' </summary>
    Private Enum PositionLineType
        amountLine = 0
        None = -1
        SumLine = 1
        DescriptionLine = 2
    End Enum

    Private Enum ChangingLineType
        outstandingPayment  'negative amount due to the circumstance that the company have taken more amount than the connected restaurant
        settlement  'for a released balance positive money arrived on the account
        outpayment  'transfer from outstanding payment to the restaurant
        none
    End Enum

    Private Enum SumLineType
        advertisingCosts = 0
        subtotal = 1
        VAT = 2
        Total = 3
        settlement = 4
        invoiceAmount = 5
        unknownInvoicePosition = 6
        damageCompensation = 7
        none = -1
    End Enum

    ''' <summary>
    ''' Classifies a row with three tests. First, whether the Euro cell is "€". Second, whether the
    ''' Amount cell parses as a decimal. Third, whether the row's source line starts at x ≥ 35,
    ''' meaning it is indented. Indented rows with € and an amount are item amounts. Flush-left rows
    ''' without an amount are descriptions. Flush-left rows with € and an amount are sums.
    ''' Everything else is None.
    ''' </summary>
    Private Function GetPositionLineType(tableRow As PDFTable.TableRow) As PositionLineType
        Dim myPositionLineType As PositionLineType = PositionLineType.None
        Dim rowTypeIsOK As Boolean = False

        'first assign the table line type by the appearence of the € sign, the position line type DescriptionLine can only detected by elemination of different possibilities
        'But lines with VAT amounts could be very similar to description lines, so the appearences of certain values has to be checked before determine the description
        ' different criterias to check for differences
        Dim firstValueEuro As Boolean = False
        Dim firstValueInTable As Boolean = False

        'euro
        If Not tableRow.TableCells.Item("Euro") Is Nothing Then
            If tableRow.TableCells.Item("Euro").CellValue.Trim = "€" Then
                firstValueEuro = True
            End If
        End If

        'amount 
        Dim myAmount As Decimal = 0
        If Not tableRow.TableCells.Item("Amount") Is Nothing Then
            ' Decimal.TryParse uses the current culture, so the amount format decides whether a
            ' row counts as having a value.
            If Decimal.TryParse(tableRow.TableCells.Item("Amount").CellValue.Trim, myAmount) Then
                firstValueInTable = True
            End If
        End If


        Dim firstValueNotUsed As Boolean = False

        'get the first value of the line
        Dim myLineStart As List(Of PDFLine) = _allPDFLines.Where(Function(currentLine) currentLine.ToString.Trim = tableRow.TableCells.Item("Gesamtzeile").ToString.Trim).ToList
        If myLineStart Is Nothing OrElse myLineStart.Count = 0 Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.Resources.Lieferando_TableLineNotFoundMessage, tableRow.TableCells.Item("Gesamtzeile").ToString.Trim))
        ' Item rows are indented past the left edge of the Description column (30); 35 is the
        ' cut-off between indented and flush-left rows.
        If myLineStart(0).Items(0).Left >= 35 Then
            firstValueNotUsed = True
        End If

        If firstValueNotUsed = True AndAlso firstValueEuro = True AndAlso firstValueInTable = True Then
            myPositionLineType = PositionLineType.amountLine
            rowTypeIsOK = True
        ElseIf firstValueNotUsed = False AndAlso firstValueInTable = False Then
            myPositionLineType = PositionLineType.DescriptionLine
            rowTypeIsOK = True
        ElseIf firstValueNotUsed = False AndAlso firstValueEuro = True AndAlso firstValueInTable = True Then
            myPositionLineType = PositionLineType.SumLine
            rowTypeIsOK = True
        End If


        If rowTypeIsOK = False Then
            ' One known header row fits no combination and is treated as a description line, so it
            ' is not rejected as unknown.
            If tableRow.TableCells.Item(0).CellValue = "BerechnungderProvisionMin.Diff.Total" Then
                myPositionLineType = PositionLineType.DescriptionLine
                rowTypeIsOK = True
            End If
        End If

        Return myPositionLineType
    End Function

    ''' <summary>
    ''' The tax rate is the first item right of "MwSt." with "(" and "%" removed. For example, "(7%"
    ''' yields 7. Text that then fails to convert aborts with that text in the message.
    ''' </summary>
    Private Function GetTaxRate() As Decimal
        Dim myTaxRate As Decimal = 0
        Dim mySearchResults As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("MwSt.")

        If mySearchResults Is Nothing OrElse mySearchResults.Count = 0 Then Throw New ConvertInvoiceFailedException(My.Resources.Resources.Lieferando_SearchStringVatNotFoundMessage)

        Try
            myTaxRate = CDec(mySearchResults(0).Text.Replace("(", "").Replace("%", "").Trim)
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.Resources.General_VatIdNotFoundMessage & mySearchResults(0).Text)
        End Try
        Return myTaxRate


    End Function

    Private Function GetRecipientAdress() As ParserAddress

        Dim addressStep As Integer = 1
        Dim currentLineIndex As Integer = 0
        For counter = 1 To FirstPage.Lines.Count - 1
            If FirstPage.Lines(counter).ToString.Trim.ToLower.StartsWith("kundennummer:") Then
                Exit For
            Else
                currentLineIndex = counter
            End If
        Next

        Dim myAddressLines As New List(Of PDFLine)
        For currentIndex = addressStep To currentLineIndex
            myAddressLines.Add(FirstPage.Lines(currentIndex))
        Next

        Dim myAddressLineCount As Integer = myAddressLines.Count

        ' The second-to-last address line splits into its first item, stored as myTitle, and the
        ' rest of that line. The third-to-last line is the street and the first line is the name.
        ' Fewer than three address lines make the indexing throw.
        Dim myTitle As String = myAddressLines(myAddressLineCount - 2).Items(0).Text.Trim
        Dim myFirstName As String = myAddressLines(myAddressLineCount - 2).ToString.Trim.Replace(myTitle, "").Trim


        Dim myStreet As String = myAddressLines(myAddressLineCount - 3).ToString.Trim
        Dim myName As String = myAddressLines(0).ToString.Trim

        'fill address
        Dim myAddress As New ParserAddress(AddressTypeEnum.BillingAddress,
                                           myName,
                                           myTitle,
                                           myFirstName,
                                           "",
                                           "")
        myAddress.Address = myStreet

        If myAddressLines.Count >= 5 Then
            'Add additional addresses if available
            For addressdIndex = 2 To myAddressLines.Count - 3
                myAddress.AdditionalAddressName &= myAddressLines(addressdIndex - 1).ToString & " "
            Next
        End If


        Return myAddress

    End Function


    ''' <summary>
    ''' Drops every line that consists of a single item whose text contains "Rechnung", and keeps
    ''' all others in order.
    ''' </summary>
    Private Function CutOffVoucherTyp(lines As List(Of PDFLine)) As List(Of PDFLine)
        Dim myCutOfList As New List(Of PDFLine)
        For Each currentLine In lines
            If currentLine.Items.Count <> 1 OrElse Not currentLine.AllItemsTextToString.Trim.Contains("Rechnung") Then
                myCutOfList.Add(currentLine)
            End If
        Next
        Return myCutOfList
    End Function


    ''' <summary>
    ''' The store number is taken from a first-page line with index below 5 that starts with "z.Hd."
    ''' and contains "/". The last item is used if numeric, else the one before it. Any exception,
    ''' such as a line with too few items, leaves "".
    ''' </summary>
    Private Function GetStoreNo() As String
        Dim myStoreNo As String = ""
        Try

            'StoreNo is always in header line and the last number
            Dim headerLine As PDFLine = (From currentLine In FirstPage.Lines
                                         Where currentLine.Index < 5 And currentLine.ToString.StartsWith("z.Hd.")).FirstOrDefault
            If Not headerLine Is Nothing Then
                If headerLine.ToString.Contains("/") Then
                    Dim myStoreNoIndex As Integer = headerLine.Items.Count - 1
                    If IsNumeric(headerLine.Items(myStoreNoIndex).Text) Then
                        myStoreNo = headerLine.Items(myStoreNoIndex).Text
                    ElseIf IsNumeric(headerLine.Items(myStoreNoIndex - 1).Text) Then
                        myStoreNo = headerLine.Items(myStoreNoIndex - 1).Text
                    End If
                End If
            End If

        Catch ex As Exception

        End Try


        Return myStoreNo.Trim
    End Function

    ''' <summary>
    ''' Finds the first line containing "offener rechnungsbetrag" and checks the item right after
    ''' "rechnungsbetrag". Only "€" maps to EUR; anything else gives None. If no such line exists,
    ''' companyAddressLine stays Nothing and the loop below throws.
    ''' </summary>
    Public Function GetCurrencyID() As CurrencyEnum
        Dim companyAddressLine As PDFLine = Nothing
        Dim myCurrencyID As CurrencyEnum = CurrencyEnum.None
        Dim myCurrencyText As String = ""

        For Each currentLine In _allPDFLines
            If currentLine.ToString.ToLower.Trim.Contains("offener rechnungsbetrag") Then
                companyAddressLine = currentLine
                Exit For
            End If
        Next

        Dim myIndex As Integer = 0
        ' If no item is exactly "rechnungsbetrag", myIndex stays 0 and item 1 is checked instead.
        For currentIndex = 0 To companyAddressLine.Items.Count - 1
            If companyAddressLine.Items(currentIndex).Text.Trim.ToLower = "rechnungsbetrag" Then
                myIndex = currentIndex
                Exit For
            End If
        Next

        If myIndex + 1 <= companyAddressLine.Items.Count - 1 Then
            myCurrencyText = companyAddressLine.Items(myIndex + 1).Text.Trim
        End If

        If myCurrencyText = "€" Then
            myCurrencyID = CurrencyEnum.EUR
        End If

        Return myCurrencyID

    End Function

    ''' <summary>
    ''' The invoice number is the first item right of "Rechnungsnummer:" on page one. A missing
    ''' result, or any other failure, becomes ReadInvoiceFailedException with the invoice-number
    ''' message.
    ''' </summary>
    Private Function GetInvoiceNo() As String
        Dim invoiceNo As String = ""

        Try
            Dim searchInvoiceNoResult As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Rechnungsnummer:")
            If searchInvoiceNoResult Is Nothing OrElse searchInvoiceNoResult.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceNoNotFoundMessage)

            'the string have to be cut of only the part behind the invoice type string have to be extracted
            invoiceNo = searchInvoiceNoResult(0).Text
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        Return invoiceNo
    End Function

    ''' <summary>
    ''' The date is read from the first item right of "Datum:" by fixed positions in a dd.mm.yyyy
    ''' text: day from characters 0–1, month from 3–4, year from 6–9. Shorter text or an invalid day
    ''' or month throws, and the general Catch turns that into the date-not-found message.
    ''' </summary>
    Private Function GetInvoiceDate() As Date
        Dim invoiceDate As New Date(1, 1, 1)

        Try
            Dim searchInvoiceDateResult As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Datum:")
            If searchInvoiceDateResult Is Nothing OrElse searchInvoiceDateResult.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceNoStringNotFoundMessage)

            'the string have to be cut of only the part behind the invoice type string have to be extracted
            Dim searchString As String = searchInvoiceDateResult(0).Text
            Dim myDateMonth As Integer = CInt(searchString.Substring(3, 2))
            Dim myDateDay As Integer = CInt(searchString.Substring(0, 2))
            Dim myDateYear As Integer = CInt(searchString.Substring(6, 4))

            invoiceDate = New Date(myDateYear, myDateMonth, myDateDay)

        Catch ex As OverflowException
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceNoStringNotFoundMessage & DateString)
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.Lieferando_SearchStringDateNotFoundMessage)
        End Try

        Return invoiceDate
    End Function
End Class
