' Converts one kind of German service invoice PDF into header data, addresses, line items and sum
' amounts for the PdfParser base class. Init reads the single values from the first and last pages
' into fields, derives the item column bounds from the table header words, and then builds every
' line item in one pass. The overridden getters then mostly return those cached fields. Item
' building runs as a small state machine: GetAllCostCenterPositionLines picks the body lines of
' each page, GetlineType classifies each line using the type of the line before it, and
' GetAdressesAndPositions reacts to each type. Missing or unparseable values mostly end in a
' ConvertInvoiceFailedException.
Option Strict On
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.PDF.Reader.AddOns

Public Class InitialHygiene2
    Inherits PdfParser

#Region "Fields"
    ''' <summary>
    ''' Only used to name the voucher files; the directory part is dropped there.
    ''' </summary>
    Private _currentFileName As String = ""
    Private _voucherNo As String = ""
    ''' <summary>
    ''' Nothing on a Date field gives Date.MinValue, and on the Decimal fields below it gives 0, so
    ''' an unread value shows as these defaults rather than as null.
    ''' </summary>
    Private _voucherDate As Date = Nothing
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    Private _performanceDate As DateTime = Nothing
    Private _voucherAmount As Decimal = Nothing
    ''' <summary>
    ''' Stays None unless GetVoucherAmount sees a "€" item right after the gross amount.
    ''' </summary>
    Private _voucherCurrency As CurrencyEnum = CurrencyEnum.None
    Private _senderVAT As String = ""
    ''' <summary>
    ''' Held as a fraction, so "19 %" on the page becomes 0.19; GetPositionItem multiplies it back
    ''' by 100 for the item tax rate.
    ''' </summary>
    Private _taxRate As Decimal = Nothing
    ''' <summary>
    ''' Set by GetBillingAddresses to the left edge of the "Abrechnungszeiträume:" label; only items
    ''' left of it are read as the billing address column.
    ''' </summary>
    Private _headerInfoBound As Decimal = Nothing
    ''' <summary>
    ''' These six column bounds are set by GetTableBounds and shared by GetlineType and
    ''' GetPositionItem; they come from the first page's header words and are applied to every page.
    ''' </summary>
    Private _quantityLeft As Decimal = Nothing
    Private _quantityright As Decimal = Nothing
    Private _priceLeft As Decimal = Nothing
    Private _priceRight As Decimal = Nothing
    Private _totalPriceLeft As Decimal = Nothing
    Private _totalPriceRight As Decimal = Nothing
    ''' <summary>
    ''' Built once in Init; GetInvoiceItems only hands out its item list, so items are never
    ''' re-parsed.
    ''' </summary>
    Private _deliveryAdressesAndInvoicePositions As GetAdressesAndPositionsResult
    Private _firstPage As PDFPage = Nothing
    Private _lastPage As PDFPage = Nothing

#End Region


#Region "Init"
    ''' <summary>
    ''' Order matters here: the voucher number is read before GetVoucherType and GetBillingAddresses
    ''' search for it, the tax rate before items compute their gross amounts, and the table bounds
    ''' before the lines are classified.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        _firstPage = CurrentInvoicePDF.Pages.First
        _lastPage = CurrentInvoicePDF.Pages.Last
        _voucherNo = GetVoucherNo()
        ' The same reader serves both labels; a missing label leaves Date.MinValue instead of
        ' throwing.
        _voucherDate = GetVoucherDate("Beleg-Datum:")
        _performanceDate = GetVoucherDate("Leistungsdatum:")
        _voucherType = GetVoucherType()
        ' Also sets _voucherCurrency as a side effect, which GetHeadInformation later reads.
        _voucherAmount = GetVoucherAmount()
        _senderVAT = GetSenderVat()
        _taxRate = GetTaxRate()
        ' Must run before GetAdressesAndPositions, because line classification compares item
        ' positions with the bounds it sets.
        GetTableBounds()
        _deliveryAdressesAndInvoicePositions = GetAdressesAndPositions()
    End Sub
#End Region


#Region "Props"
    ''' <summary>
    ''' Shorthands for the search direction argument of the page search calls below.
    ''' </summary>
    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward
    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return _firstPage
        End Get
    End Property
    Friend ReadOnly Property LastPage As PDFPage
        Get
            Return _lastPage
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeName As String = "InitialHygiene"
    Protected Overrides ReadOnly Property InvoiceTypeId As Integer = 16


    ''' <summary>
    ''' A new list is built on every access; it names the fields this parser fills.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {EM3MappingType.fileLogicalname, EM3MappingType.invoiceVoucherno, EM3MappingType.invoiceVoucherdate, EM3MappingType.invoiceVouchertype, EM3MappingType.invoiceVoucheramount, EM3MappingType.invoiceCurrency, EM3MappingType.invoiceLanguage, EM3MappingType.addresscontactFirstname, EM3MappingType.addresscontactLastname, EM3MappingType.addresscontactFunction, EM3MappingType.addresscontactEmail, EM3MappingType.addresscontactPhone, EM3MappingType.addressName1, EM3MappingType.addressName2, EM3MappingType.addressStreet, EM3MappingType.addressCity, EM3MappingType.addressPostalcode, EM3MappingType.addressCountry, EM3MappingType.addressVatnoSender, EM3MappingType.deliveryaddressName1, EM3MappingType.deliveryaddressStreet, EM3MappingType.deliveryaddressCity, EM3MappingType.deliveryaddressPostalcode, EM3MappingType.itemPosition, EM3MappingType.itemQuantity, EM3MappingType.itemUnitPriceNet, EM3MappingType.itemNetamount, EM3MappingType.itemGrossamount, EM3MappingType.itemTaxrate, EM3MappingType.itemInvoiceItemStoreNo, EM3MappingType.itemAdditionalArticleDescription, EM3MappingType.sumAmountGrossamount}
        End Get
    End Property

#End Region


#Region "Basic Methods"
    Protected Overrides Function GetVoucherFiles() As System.Collections.Generic.List(Of VoucherFile)
        ' The invoice file and the barcode file are both registered under the same file name.
        Dim result As New System.Collections.Generic.List(Of VoucherFile) From {New VoucherFile(EM3Invoice.VoucherFileTypes.Invoice, System.IO.Path.GetFileName(_currentFileName))}
        Dim barcodeFile As New VoucherFile(EM3Invoice.VoucherFileTypes.Barcode, System.IO.Path.GetFileName(_currentFileName))
        result.Add(barcodeFile)
        Return result
    End Function

    ''' <summary>
    ''' Accepts a PDF only when the third line of page 0 has at least two items, the first being
    ''' "initial" and the second starting with "hygieneservice" (both trimmed and lower-cased), and
    ''' when the line four from the end holds the footer marker text with exact casing. With 30
    ''' lines on the page, that is index 26. Any exception, such as a page with too few lines, means
    ''' False.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            Dim singleItems = parsedPDF.Pages(0).Lines(2).Items
            Dim hygieneServieLine = parsedPDF.Pages(0).Lines.Count - 4
            If singleItems Is Nothing OrElse singleItems.Count < 2 Then
                Return False
            End If
            If singleItems(0).Text.Trim.ToLower <> "initial" Then
                Return False
            End If
            If singleItems(1).Text.Trim.ToLower.StartsWith("hygieneservice") = False Then
                Return False
            End If
            If parsedPDF.Pages(0).Lines(hygieneServieLine).ToString.Contains("Venture Partner von CWS-boco") = False Then
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim RU As New HeadInformation(_voucherNo, _voucherDate, _voucherCurrency, _voucherType)
        RU.Language = "Deutsch"
        Return RU
    End Function

    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Return _voucherAmount
    End Function

    ''' <summary>
    ''' Reads from FirstPage and stops at the first line holding the sender company name, so it
    ''' returns one sender address or an empty list.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDF) As List(Of ParserAddress)
        Dim Result As New System.Collections.Generic.List(Of ParserAddress)
        Dim senderLine As New System.Collections.Generic.List(Of PDFLine)
        For Each line In FirstPage.Lines
            Dim strLine = line.ToString
            If strLine.Contains("Initial Hygieneservice GmbH") Then
                senderLine.Add(line)
                Exit For
            End If
        Next

        For Each line In senderLine
            Dim strLine = line.ToString
            ' Splits the sender line on commas and needs at least three parts. Part 0 is the
            ' street with a "Firmensitz:" prefix removed, and part 1 goes to Address. Part 2 is
            ' split on spaces: its first token becomes zip and its second is passed as country, so
            ' part 2 must hold at least two tokens. Parts are not trimmed apart from part 2.
            Dim splitLine = strLine.Split(New String() {","}, StringSplitOptions.None)
            If splitLine.Count < 3 Then
                Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SenderAddressNotEnoughDataMessage & strLine)
            End If
            Dim street = splitLine(0).Replace("Firmensitz:", "")
            Dim city = splitLine(1)
            Dim zipCityParts = splitLine(2).Trim.Split(New String() {" "}, StringSplitOptions.None)
            Dim zip = zipCityParts(0)
            Dim country = zipCityParts(1)
            ' Empty unless exactly one item on the first page contains "@".
            Dim email = GetEmail()

            Dim senderAddress As New ParserAddress(AddressTypeEnum.Sender, street, zip, country, "", _senderVAT)
            With senderAddress
                .Address = city
                .Email = email
                ' The prefix was already stripped from street, so the raw part 0 is checked to
                ' keep that marker as AdditionalAddressName.
                If splitLine(0).Contains("Firmensitz") Then
                    .AdditionalAddressName = "Firmensitz"
                End If
            End With
            Result.Add(senderAddress)
        Next

        Return Result
    End Function

    Protected Overrides Function GetBillingAddresses() As System.Collections.Generic.List(Of ParserAddress)
        Dim InvoiceItems As New List(Of ParserAddress)

        Dim result As New List(Of ParserAddress)

        'Get Bound
        Dim headInfoBound = FirstPage.SearchFirstWordItem("Abrechnungszeiträume:", False, Forward)
        If headInfoBound Is Nothing Then
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_PerformancePeriodMissingMessage)
        Else
            _headerInfoBound = headInfoBound.Left
        End If


        Dim collectAddresses As Boolean = False
        Dim addressesList As New List(Of String)
        ' Collects first-page lines that follow the sender name line and come before the first
        ' line containing the voucher number. Each line keeps only its items left of the bound,
        ' joined with trailing spaces. If _voucherNo is empty, Contains("") is true, so collection
        ' stops at the first line after the sender line.
        For Each line In FirstPage.Lines
            If line.ToString.Contains("Initial Hygieneservice") Then
                collectAddresses = True
            ElseIf collectAddresses Then
                If line.ToString.Contains(_voucherNo) Then
                    collectAddresses = False
                    Exit For
                End If
                Dim newAdress = ""
                For Each item In line.Items
                    If item.Left < _headerInfoBound Then
                        newAdress &= item.Text.Trim & " "
                    End If
                Next
                ' Lines whose items all lie right of the bound add nothing, so the count below
                ' counts address lines only.
                If newAdress <> "" Then
                    addressesList.Add(newAdress)
                End If
            End If
        Next

        Dim contact = ""
        Dim company1 = ""
        Dim company2 = ""
        Dim street = ""
        Dim postalCodeCity = ""

        ' The line count decides the layout: 2 means company and street line, 3 adds a second
        ' company line, and 4 puts a contact between the two company lines. More than 4 lines
        ' leaves every part empty. The last line ends with an added space, so IndexOf always finds
        ' one. For "X1 12345 Y " the street is "X1" and postalCodeCity is "12345 Y". Replace
        ' removes every occurrence of the street text.
        Select Case addressesList.Count
            Case Is < 2
                Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_InvoiceAddressNotEnoughDataMessage)
            Case 2
                company1 = addressesList(0)
                street = addressesList(1).Substring(0, addressesList(1).IndexOf(" "))
                postalCodeCity = addressesList(1).Replace(street, "").Trim
            Case 3
                company1 = addressesList(0)
                company2 = addressesList(1)
                street = addressesList(2).Substring(0, addressesList(2).IndexOf(" "))
                postalCodeCity = addressesList(2).Replace(street, "").Trim
            Case 4
                company1 = addressesList(0)
                contact = addressesList(1)
                company2 = addressesList(2)
                street = addressesList(3).Substring(0, addressesList(3).IndexOf(" "))
                postalCodeCity = addressesList(3).Replace(street, "").Trim
        End Select

        ' The same address is returned twice, once as the invoice address and once as the
        ' delivery address.
        Dim InvoiceAddress As New ParserAddress(AddressTypeEnum.Invoice, company1, street, postalCodeCity, "", "")
        InvoiceAddress.AdditionalAddressName = contact
        InvoiceAddress.Address = company2
        InvoiceItems.Add(InvoiceAddress)

        Dim BillingAdress As New ParserAddress(AddressTypeEnum.Delivery, company1, street, postalCodeCity, "", "")
        BillingAdress.AdditionalAddressName = contact
        BillingAdress.Address = company2
        InvoiceItems.Add(BillingAdress)

        Return InvoiceItems
    End Function

    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        ' Items were built in Init; this only returns that cached list.
        Return _deliveryAdressesAndInvoicePositions.InvoiceItems
    End Function

    Protected Overrides Function GetPerformancePeriod() As System.Collections.Generic.List(Of PerformancePeriod)
        Dim PerformancePeriods As New List(Of PerformancePeriod)

        ' The Leistungsdatum is used as both start and end, so each invoice has exactly one
        ' single-day period.
        Dim PerformancePeriod1 = New PerformancePeriod(_performanceDate, _performanceDate)
        PerformancePeriods.Add(PerformancePeriod1)

        Return PerformancePeriods

    End Function

    ''' <summary>
    ''' Builds one GoodsGroup-level sum per distinct GoodsGroup string, summing net, gross and VAT
    ''' over that group's items. It then adds one Invoice-level sum whose net and VAT come from the
    ''' last page's printed totals and whose gross comes from Brutto-Summe, not from the item sums.
    ''' Items in groups A, A and B give three entries: two group sums and one invoice sum.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim ParserSumAmounts As New List(Of ParserSumAmount)
        Dim goodsGroupList = InvoiceItems.Select(Function(CurrentItem) CurrentItem.GoodsGroup).Distinct.ToList

        For Each currentGoodsGroup In goodsGroupList
            Dim grItems = InvoiceItems.Where(Function(CurrenItem) CurrenItem.GoodsGroup = currentGoodsGroup).ToList
            Dim netAmount = grItems.Sum(Function(currentItem) currentItem.NetAmount)
            Dim grossAmount = grItems.Sum(Function(currentItem) currentItem.GrossAmount)
            Dim vatAmount = grItems.Sum(Function(currentItem) currentItem.VatAmount)

            Dim currentItems As New List(Of ISumItem)
            For Each currentGrItem In grItems
                currentItems.Add(currentGrItem)
            Next
            Dim currentGrSumamount = New ParserSumAmount(EM3Invoice.SumAmountLevels.GoodsGroup, netAmount, vatAmount, grossAmount, currentItems)
            currentGrSumamount.Name = currentGoodsGroup
            ParserSumAmounts.Add(currentGrSumamount)
        Next

        Dim currentInvoiceItems As New List(Of ISumItem)
        For Each currentInvoiceItem In InvoiceItems
            currentInvoiceItems.Add(currentInvoiceItem)
        Next

        Dim sumamountNet = GetSumamountNet()
        Dim sumamountVat = GetSumAmountVat()
        Dim TotalGrossAmount = GetTotalGrossAmount()

        Dim totalSumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Invoice, sumamountNet, sumamountVat, TotalGrossAmount, currentInvoiceItems)
        ParserSumAmounts.Add(totalSumAmount)
        Return ParserSumAmounts
    End Function
#End Region


#Region "Geters"
    Private Function GetEmail() As String
        Dim mailItems = FirstPage.SearchContainingItems("@", False, Forward)
        If mailItems Is Nothing OrElse mailItems.Count <> 1 Then
            Return ""
        Else
            Return mailItems(0).Text
        End If
    End Function

    ''' <summary>
    ''' Takes the first item right of "Netto-Summe:" on the last page and converts it with CType, so
    ''' current-culture number rules apply. The ConvertInvoiceFailedException catch rethrows the
    ''' not-found error unchanged, and any other failure, such as a bad number, becomes the
    ''' unexpected-amount error.
    ''' </summary>
    Private Function GetSumamountNet() As Decimal
        Dim Result As Decimal = Nothing

        Try
            Dim sumNetAmountItems = LastPage.GetNextPDFLineItemsRight("Netto-Summe:")
            If sumNetAmountItems Is Nothing OrElse sumNetAmountItems.Count = 0 Then
                Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_NetSumNotFoundMessage)
            Else
                Result = CType(sumNetAmountItems(0).Text.Trim, Decimal)
            End If
        Catch ex As ConvertInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_NetSumAmountUnexpectedMessage)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Same pattern as GetSumamountNet for the "MwSt:" total, with its own messages.
    ''' </summary>
    Private Function GetSumAmountVat() As Decimal
        Dim Result As Decimal = Nothing

        Try
            Dim sumVatItems = LastPage.GetNextPDFLineItemsRight("MwSt:")
            If sumVatItems Is Nothing OrElse sumVatItems.Count = 0 Then
                Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_VatSumNotFoundMessage)
            Else
                Result = CType(sumVatItems(0).Text.Trim, Decimal)
            End If
        Catch ex As ConvertInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_VatSumAmountUnexpectedMessage)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Finds "MwSt:" on the last page searching backward and parses every item on that line
    ''' containing "%". The last such item wins, so "19 %" gives 0.19. If the line has no "%" item,
    ''' the result stays 0 and item gross amounts then equal their net amounts.
    ''' </summary>
    Private Function GetTaxRate() As Decimal
        Dim Result As Decimal = Nothing

        Dim vatWord = LastPage.SearchFirstWordItem("MwSt:", False, Backward)
        If vatWord Is Nothing Then
            Throw New ConvertInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage & "MwSt:")
        End If
        Dim vatLines = vatWord.PDFLine
        For Each vatItem In vatLines.Items
            If vatItem.Text.Contains("%") Then
                Dim vatId = vatItem.Text.Replace("%", "").Trim
                Try
                    Result = CType(vatId, Decimal) / 100
                Catch ex As Exception
                    Throw New ConvertInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage & vatItem.Text.Trim)
                End Try
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Derives the item columns from header word positions on the first page. If "Menge" spans 300
    ''' to 330, quantity covers 280 to 331 and the price column starts at 331 and ends at the right
    ''' edge of "Preis". The total column runs from there to the right edge of "Gesamt". Adjacent
    ''' columns share their edge values.
    ''' </summary>
    Private Sub GetTableBounds()
        'Get Quantity
        Dim quantityBound = FirstPage.SearchFirstWordItem("Menge", False, Forward)
        If quantityBound Is Nothing Then
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringQuantityNotFoundMessage)
        Else
            _quantityLeft = quantityBound.Left - 20
            _quantityright = quantityBound.RightBound + 1
            _priceLeft = _quantityright
        End If

        'Get Price
        Dim priceBound = FirstPage.SearchFirstWordItem("Preis", False, Forward)
        If priceBound Is Nothing Then
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringPriceNotFoundMessage)
        Else
            _priceRight = priceBound.RightBound
            _totalPriceLeft = priceBound.RightBound
        End If

        'Get TotalPrice
        Dim totalAmountBound = FirstPage.SearchFirstWordItem("Gesamt", False, Forward)
        If totalAmountBound Is Nothing Then
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringTotalAmountNotFoundMessage)
        Else
            _totalPriceRight = totalAmountBound.RightBound
        End If

    End Sub

    Private Function GetAdressesAndPositions() As GetAdressesAndPositionsResult
        ' Only body lines between each page's page-number line and its footer or net-sum line are
        ' classified.
        Dim CostCenterPositialLines = GetAllCostCenterPositionLines()
        Dim Result = New GetAdressesAndPositionsResult With {.DeliveryAdresses = Nothing, .InvoiceItems = Nothing}

        'Prepare LineTypeProperties and Flags
        Dim previousLineType As CostCenterPositionLineType = CostCenterPositionLineType.None
        ' Running state carried across lines and pages: cost group, store number, goods group and
        ' description bounds stay in force until a later line of the matching type replaces them.
        Dim currentCostGroup As String = ""
        Dim currentStoreNo As String = ""
        Dim currentDescription As String = ""
        Dim goodsGroup As String = ""
        Dim descriptionLeft As Decimal = 0
        Dim descriptionRight As Decimal = 0
        ' Numbers items from 1 upward across all pages and cost centers; it is never reset.
        Dim currentPositionNo As Integer = 0
        Dim MyParserItem As ParserInvoiceItem = Nothing
        Dim InvoiceItems As New List(Of ParserInvoiceItem)
        Dim dlvAdresses As New List(Of ParserAddress)

        'Run
        For Each CurrentLine In CostCenterPositialLines
            ' The type depends on the previous line's type, so lines matching no rule become goods
            ' group starts or description follow-ups depending on what came before.
            Dim lineType = GetlineType(CurrentLine, previousLineType)
            Select Case lineType
                Case CostCenterPositionLineType.CostCenterAmount
                    ' An item is added to InvoiceItems when a later cost center sum, subtotal
                    ' or position start line follows it, or when the lines end.
                    If MyParserItem IsNot Nothing Then
                        'Make sure, we do never loose current item, if something goes wrong with the end of a section
                        InvoiceItems.Add(MyParserItem)
                        MyParserItem = Nothing
                    End If
                Case CostCenterPositionLineType.GoodsGroupStart
                    ' The whole untrimmed line text becomes the goods group name that later groups
                    ' the sum amounts.
                    goodsGroup = CurrentLine.ToString
                Case CostCenterPositionLineType.CostCenterStart
                    currentCostGroup = GetCostGroup(CurrentLine)
                Case CostCenterPositionLineType.GoodsGroupAmount
                    If MyParserItem IsNot Nothing Then
                        'Make sure, we do never loose current item, if something goes wrong with the end of a section
                        InvoiceItems.Add(MyParserItem)
                        MyParserItem = Nothing
                    End If
                Case CostCenterPositionLineType.PositionStart
                    ' Follow-up text is collected per position, so it is cleared before a new item
                    ' starts.
                    currentDescription = ""
                    If MyParserItem IsNot Nothing Then
                        'Make sure, we do never loose current item, if something goes wrong with the end of a section
                        InvoiceItems.Add(MyParserItem)
                        MyParserItem = Nothing
                    End If
                    currentPositionNo = currentPositionNo + 1
                    ' Description bounds come from the most recent table header containing
                    ' "Woche"; before any such header both are 0.
                    MyParserItem = GetPositionItem(CurrentLine, descriptionLeft, descriptionRight, currentPositionNo)
                    ' The store number is not cleared at a new cost center, so it carries over
                    ' until the next StoreNo line changes it.
                    MyParserItem.InvoiceItemStoreNo = currentStoreNo
                    MyParserItem.GoodsGroup = goodsGroup
                    MyParserItem.GroupDescription = currentCostGroup
                Case CostCenterPositionLineType.PositionFollower
                    ' GetlineType only returns PositionFollower right after a PositionStart or
                    ' PositionFollower, and PositionStart always sets MyParserItem, so it is not
                    ' Nothing here. The joined text keeps a trailing space.
                    currentDescription &= CurrentLine.ToString.Trim & " "
                    MyParserItem.AdditionalArticleDescription = currentDescription
                Case CostCenterPositionLineType.StoreNo
                    currentStoreNo = GetStoreNo(CurrentLine)
                    If currentStoreNo <> "" Then
                        ' Replaces any earlier " / Store-Nr: " suffix instead of appending a
                        ' second one. Cost group "Kostenstelle 7" with store 123 becomes
                        ' "Kostenstelle 7 / Store-Nr: 123", and a later store 456 gives
                        ' "Kostenstelle 7 / Store-Nr: 456". With no numeric item, the store number
                        ' becomes "" and the group is left as is.
                        currentCostGroup = currentCostGroup.Split(New String() {" / Store-Nr: "}, StringSplitOptions.None)(0) & " / Store-Nr: " & currentStoreNo
                    End If
                Case CostCenterPositionLineType.tableHeader
                    If CurrentLine.ToString.Contains("Woche") Then
                        ' The loop leaves at "Woche", so "Artikel" only counts if it comes before
                        ' "Woche" in item order. Its left edge is widened by 5.
                        For Each currentItem In CurrentLine.Items
                            If currentItem.Text = "Artikel" Then
                                descriptionLeft = currentItem.LeftBound - 5
                            ElseIf currentItem.Text = "Woche" Then
                                descriptionRight = currentItem.RightBound
                                Exit For
                            End If
                        Next
                    End If
                Case CostCenterPositionLineType.None
                    'Do Nothing
                Case Else
                    ' GoodsGroupStop is the only enum value not handled above, and GetlineType as
                    ' shown never returns it.
                    Throw New ConvertInvoiceFailedException(String.Format(My.Resources.General_LineTypeUnknownMessage, lineType.ToString, CurrentLine.ToString))
            End Select
            ' A None line is also remembered, so lines after it that match no rule stay None until
            ' a classified line appears.
            previousLineType = lineType
        Next
        ' The last item has no following sum or start line, so it is added here after the loop.
        If MyParserItem IsNot Nothing Then
            InvoiceItems.Add(MyParserItem)
            MyParserItem = Nothing
        End If
        Result.InvoiceItems = InvoiceItems
        Result.DeliveryAdresses = dlvAdresses
        Return Result
    End Function


    ''' <summary>
    ''' Returns the trimmed text before the first colon. A line without a colon makes IndexOf return
    ''' -1, and Substring then throws an argument exception that is not wrapped.
    ''' </summary>
    Private Function GetCostGroup(line As PDFLine) As String
        Dim strLine = line.ToString.Trim
        Dim ix = strLine.IndexOf(":")
        Return strLine.Substring(0, ix).Trim
    End Function

    ''' <summary>
    ''' Assigns each item to a field by its horizontal position. Items ending left of
    ''' descriptionLeft form the article number, and items inside the description bounds form the
    ''' description. The quantity, unit price and total columns use the shared bounds. When several
    ''' items fall in one column, the last parsed one wins.
    ''' </summary>
    Private Function GetPositionItem(line As PDFLine, descriptionLeft As Decimal, descriptionRight As Decimal, positionNo As Integer) As ParserInvoiceItem
        Dim articleNo As String = ""
        Dim descriptionText As String = ""
        Dim quantity As Decimal = Nothing
        Dim unitPrice As Decimal = Nothing
        Dim totalPrice As Decimal = Nothing
        For Each currentItem In line.Items
            If currentItem.RightBound < descriptionLeft Then
                articleNo &= currentItem.Text & " "
            End If
            If (currentItem.LeftBound >= descriptionLeft) AndAlso (currentItem.RightBound <= descriptionRight) Then
                descriptionText &= currentItem.Text & " "
            End If
            'quantity
            If currentItem.LeftBound >= _quantityLeft AndAlso currentItem.RightBound <= _quantityright Then
                Try
                    ' An unparseable quantity is ignored and leaves 0, while bad prices below
                    ' throw.
                    quantity = CType(currentItem.Text.Trim, Decimal)
                Catch ex As Exception
                End Try
            End If
            'unit price
            If currentItem.LeftBound >= _priceLeft AndAlso currentItem.RightBound <= _priceRight AndAlso currentItem.Text.Trim <> "€" Then
                Try
                    unitPrice = CType(currentItem.Text.Trim, Decimal)
                Catch ex As Exception
                    Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_PriceNoIntegerMessage & currentItem.Text)
                End Try
            End If
            'totalPrice
            If currentItem.LeftBound >= _totalPriceLeft AndAlso currentItem.RightBound <= _totalPriceRight AndAlso currentItem.Text.Trim <> "€" Then
                Try
                    totalPrice = CType(currentItem.Text.Trim, Decimal)
                Catch ex As Exception
                    Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SumAmountNoIntegerMessage & currentItem.Text)
                End Try
            End If
        Next

        Dim taxRate100 = _taxRate * 100
        ' Net is the printed total, and gross is derived from it with the invoice-wide rate: 50 at
        ' 0.19 gives 59.5, with 19 passed as the tax rate.
        Dim MyPositionItem As New ParserInvoiceItem(positionNo, taxRate100, totalPrice, totalPrice * (1 + _taxRate), True)
        If articleNo <> "" Then
            Dim MyArticleNumber As New ArticleNumber(ArticleNumberTypeEnum.Unknown)
            MyArticleNumber.ArticleNo = articleNo.Trim
            MyPositionItem.ArticleNumbers.Add(MyArticleNumber)
        End If
        MyPositionItem.ArticleDescription = descriptionText
        MyPositionItem.Quantity = quantity
        MyPositionItem.UnitPriceNet = unitPrice

        Return MyPositionItem
    End Function

    ''' <summary>
    ''' Returns the trimmed text of the first item that CInt accepts, relying on the exception to
    ''' skip labels such as "Store-Nr:". A line with no such item gives "".
    ''' </summary>
    Private Function GetStoreNo(line As PDFLine) As String
        Dim result As String = ""
        For Each currenItem In line.Items
            Try
                Dim storeNumber As Integer = CInt(currenItem.Text.Trim)
                result = currenItem.Text.Trim
                Exit For
            Catch ex As Exception
                'Do nothing
            End Try
        Next
        Return result
    End Function

    ''' <summary>
    ''' Rules are tried in a fixed priority and the first match wins. Text markers come first: a
    ''' cost center start is "Kostenstelle" without "Summe", and any line containing "store" in any
    ''' case becomes StoreNo. Only then does the column test run, followed by the fallback on the
    ''' previous type.
    ''' </summary>
    Private Function GetlineType(line As PDFLine, previousType As CostCenterPositionLineType) As CostCenterPositionLineType
        Dim result = CostCenterPositionLineType.None
        Dim found As Boolean = False
        If line.ToString.Contains("Kostenstelle") AndAlso line.ToString.Contains("Summe") = False Then
            found = True
            result = CostCenterPositionLineType.CostCenterStart
        End If

        If found = False AndAlso line.ToString.Contains("Summe Kostenstelle") Then
            found = True
            result = CostCenterPositionLineType.CostCenterAmount
        End If

        If found = False AndAlso line.ToString.Trim.ToLower.Contains("store") Then
            found = True
            result = CostCenterPositionLineType.StoreNo
        End If

        If found = False AndAlso line.ToString.Trim.ToLower.Contains("menge preis gesamt") Then
            found = True
            result = CostCenterPositionLineType.tableHeader
        End If

        If found = False AndAlso line.ToString.Contains("Zwischensumme") Then
            found = True
            result = CostCenterPositionLineType.GoodsGroupAmount
        End If

        If found = False Then
            Dim qtyFound As Boolean = False
            Dim prcFound As Boolean = False
            Dim totalFound As Boolean = False
            ' ElseIf lets each item count for one column only. A position start needs items in all
            ' three columns; a line with only a quantity or only prices is not one.
            For Each item In line.Items
                If item.Left >= _quantityLeft AndAlso item.RightBound <= _quantityright Then
                    qtyFound = True
                ElseIf item.LeftBound >= _priceLeft AndAlso item.RightBound <= _priceRight Then
                    prcFound = True
                ElseIf item.LeftBound >= _totalPriceLeft AndAlso item.RightBound <= _totalPriceRight Then
                    totalFound = True
                End If
            Next
            If qtyFound = True AndAlso prcFound = True AndAlso totalFound = True Then
                found = True
                result = CostCenterPositionLineType.PositionStart
            End If
        End If

        If found = False Then
            ' A line matching no rule is the goods group title right after a cost center start or
            ' store line. It is a description follow-up right after a position line. Otherwise,
            ' including right after a goods group start, it is None.
            If previousType = CostCenterPositionLineType.CostCenterStart OrElse previousType = CostCenterPositionLineType.StoreNo Then
                result = CostCenterPositionLineType.GoodsGroupStart
                found = True
            ElseIf previousType = CostCenterPositionLineType.PositionStart OrElse previousType = CostCenterPositionLineType.PositionFollower Then
                found = True
                result = CostCenterPositionLineType.PositionFollower
            Else
                Return CostCenterPositionLineType.None
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Collects lines on each page after a line containing both "Seite" and "von", and stops at the
    ''' footer marker or "Netto-Summe:". The flag is reset per page, so a page without such a
    ''' page-number line adds nothing. The marker lines themselves are never included.
    ''' </summary>
    Private Function GetAllCostCenterPositionLines() As List(Of PDFLine)
        Dim ResultList As New List(Of PDFLine)


        For Each currentPage In CurrentInvoicePDF.Pages
            Dim startCollecting = False
            For Each currentLine In currentPage.Lines
                Dim lineCOntent = currentLine.ToString
                If lineCOntent.Contains("Seite") AndAlso lineCOntent.Contains("von") Then
                    startCollecting = True
                ElseIf lineCOntent.Contains("Joint Venture Partner von CWS-boco") OrElse lineCOntent.Contains("Netto-Summe:") Then
                    startCollecting = False
                    Exit For
                Else
                    If startCollecting Then
                        ResultList.Add(currentLine)
                    End If
                End If
            Next
        Next
        Return ResultList
    End Function

    ''' <summary>
    ''' Reads the first item right of "Ust-IdNr.:" on the first page, searching backward. A missing
    ''' label gives "" without an error, while an exception from the search becomes the not-found
    ''' error.
    ''' </summary>
    Private Function GetSenderVat() As String
        Dim Result As String = ""

        Dim VatFound As Boolean = True
        Dim VatItems As List(Of PDFLineItem) = Nothing
        Try
            VatItems = FirstPage.GetNextPDFLineItemsRight("Ust-IdNr.:", Backward)
            If VatItems Is Nothing OrElse VatItems.Count = 0 Then
                VatFound = False
            End If
            If VatFound = True Then
                Result = VatItems(0).Text.Trim
            End If
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringVatIdNotFoundMessage)
        End Try
        Return Result
    End Function

    Private Function GetVoucherAmount() As Decimal
        Dim Result As Decimal = Nothing

        Dim AmountFound As Boolean = True
        Dim AmountItems As List(Of PDFLineItem) = Nothing
        Dim AmountString As String = ""
        Dim IsNumeric As Boolean = True

        Try
            AmountItems = LastPage.GetNextPDFLineItemsRight("Brutto-Summe:")
            If AmountItems Is Nothing OrElse AmountItems.Count = 0 Then
                AmountFound = False
            End If

            If AmountFound = True Then
                AmountString = AmountItems(0).Text.Trim
                ' Only a "€" item directly after the amount sets the currency; any other layout
                ' keeps None.
                If AmountItems.Count > 1 AndAlso AmountItems(1).Text.Trim = "€" Then _voucherCurrency = CurrencyEnum.EUR
                Try
                    Result = CDec(AmountString)
                Catch e As Exception
                    IsNumeric = False
                    Throw
                End Try
            End If
        Catch ex As Exception
            ' IsNumeric separates a parse failure from a search failure. A search that throws is
            ' reported as "not found"; an empty result leaves the amount at 0.
            If IsNumeric = False Then
                Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_AmountNoIntegerMessage & AmountString)
            ElseIf IsNumeric = True Then
                Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringGrossAmountNotFoundMessage)
            End If

        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Needs the voucher number to appear in at least two first-page items and reads the type word
    ''' from the first item of the second hit's line. A line starting with "Rechnung" maps to
    ''' Invoice, "Gutschrift" to Credit and "Rechnungskorrektur" to InvoiceCorrection, in any case.
    ''' Any other word throws with that word in the message.
    ''' </summary>
    Private Function GetVoucherType() As VoucherTypeEnum
        Dim Result As VoucherTypeEnum = VoucherTypeEnum.None
        Dim typeCheck = FirstPage.SearchContainingItems(_voucherNo, False, Forward)
        If typeCheck Is Nothing OrElse typeCheck.Count < 2 Then
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_InvoiceNumberSingleMessage)
        Else
            Dim invTypeString = typeCheck(1).PDFLine.Items(0).Text.Trim
            Select Case invTypeString.ToLower
                Case "rechnung"
                    Result = VoucherTypeEnum.Invoice
                Case "gutschrift"
                    Result = VoucherTypeEnum.Credit
                Case "rechnungskorrektur"
                    Result = VoucherTypeEnum.InvoiceCorrection
                Case Else
                    Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceTypeNotFoundMessage & vbCrLf & invTypeString)
            End Select
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Missing "Beleg-Nr:" items give "" without an error; only an exception from the search is
    ''' turned into the not-found error.
    ''' </summary>
    Private Function GetVoucherNo() As String
        Dim Result As String = ""

        Dim InvoiceNoFound As Boolean = True
        Dim InvoiceNoItems As List(Of PDFLineItem) = Nothing
        Try
            InvoiceNoItems = FirstPage.GetNextPDFLineItemsRight("Beleg-Nr:")
            If InvoiceNoItems Is Nothing OrElse InvoiceNoItems.Count = 0 Then
                InvoiceNoFound = False
            End If
            If InvoiceNoFound = True Then
                Result = InvoiceNoItems(0).Text.Trim
            End If
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Parses the first item right of the given label with CType, so current-culture date rules
    ''' apply. A search exception gives the not-found message, a parse failure gives the
    ''' invalid-date message with the label and text, and an empty result returns Date.MinValue.
    ''' </summary>
    Private Function GetVoucherDate(dateType As String) As Date
        Dim Result As Date = Nothing

        Dim dateFound As Boolean = True
        Dim isValidDate As Boolean = True
        Dim dateItems As List(Of PDFLineItem) = Nothing
        Dim datestring As String = ""
        Try
            dateItems = FirstPage.GetNextPDFLineItemsRight(dateType.Trim)
            If dateItems Is Nothing OrElse dateItems.Count = 0 Then
                dateFound = False
            End If
            If dateFound = True Then
                datestring = dateItems(0).Text.Trim
                Try
                    Result = CType(datestring, Date)
                Catch e As Exception
                    isValidDate = False
                    Throw
                End Try
            End If
        Catch ex As Exception
            If isValidDate = False Then
                Throw New ConvertInvoiceFailedException(String.Format(My.Resources.InitialHygiene_InvalidDateMessage, dateType, datestring))
            ElseIf isValidDate = True Then
                Throw New ConvertInvoiceFailedException(String.Format(My.Resources.InitialHygiene_SearchStringForDateNotFoundMessage, dateType))
            End If
        End Try
        Return Result
    End Function

    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        ' No separate delivery list is produced here; GetBillingAddresses already returns the same
        ' address as a Delivery-type entry.
        Return Nothing
    End Function

    ''' <summary>
    ''' A value type assigned once in Init; DeliveryAdresses is set to an empty list there.
    ''' </summary>
    Private Structure GetAdressesAndPositionsResult
        Public InvoiceItems As List(Of ParserInvoiceItem)
        Public DeliveryAdresses As List(Of ParserAddress)
    End Structure
#End Region


#Region "private Enumeration"
    ''' <summary>
    ''' Line categories produced by GetlineType; tableHeader marks the column header row whose
    ''' "Artikel" and "Woche" positions set the description bounds.
    ''' </summary>
    Private Enum CostCenterPositionLineType
        None
        CostCenterStart
        GoodsGroupStart
        GoodsGroupStop
        GoodsGroupAmount
        PositionStart
        PositionFollower
        CostCenterAmount
        StoreNo
        tableHeader
    End Enum


#End Region

End Class
