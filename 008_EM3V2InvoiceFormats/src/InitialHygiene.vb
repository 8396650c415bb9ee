' Turns one text-extracted PDF invoice into the base parser's structured invoice: header fields,
' sender and billing addresses, line items and sum amounts. Init reads the head values into
' fields, measures the item table's column bounds from the first page's headings and then runs a
' line-by-line state machine over the item area of every page. The overridden getters afterwards
' only hand back those stored values or read further labels off the first or last page. The order
' inside Init matters, because later steps read fields that earlier steps fill, and labels are
' found by their German text.
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader
Imports System.IO

Partial Public Class InitialHygiene
    Inherits PdfParser

    ''' <summary>
    ''' Filled once by Init; the Get... overrides read these stored values instead of searching the
    ''' PDF again.
    ''' </summary>
    Private _currentFileName As String = ""
    Private _voucherNo As String = ""
    Private _voucherDate As DateTime = Nothing
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    Private _performanceDate As DateTime = Nothing
    Private _voucherAmount As Decimal = Nothing
    Private _voucherCurrency As CurrencyEnum = CurrencyEnum.None

    Private _senderVAT As String = ""

    Private _taxRate As Decimal = Nothing

    ''' <summary>
    ''' Left edge of the period label, set by GetBillingAddresses; header items left of it are taken
    ''' as the recipient's address block.
    ''' </summary>
    Private _headerInfoBound As Decimal = Nothing
    ''' <summary>
    ''' Horizontal column ranges of the item table, set by GetTableBounds and used both to classify
    ''' lines and to pick values out of position lines.
    ''' </summary>
    Private _quantityLeft As Decimal = Nothing
    Private _quantityright As Decimal = Nothing
    Private _priceLeft As Decimal = Nothing
    Private _priceRight As Decimal = Nothing
    Private _totalPriceLeft As Decimal = Nothing
    Private _totalPriceRight As Decimal = Nothing

    Private _firstPage As PDFPage = Nothing
    Private _lastPage As PDFPage = Nothing
    ''' <summary>
    ''' Shortcuts for the reader's search directions, exposed through the Backward and Forward
    ''' properties.
    ''' </summary>
    Private _Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Private _Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward
    Private _InvoiceTypeName As String = "InitialHygiene"
    ''' <summary>
    ''' Returned unchanged by the InvoiceTypeId override.
    ''' </summary>
    Private _InvoiceTypeId As Integer = 16

    ''' <summary>
    ''' Sets up the shared page and value fields that every other method in the class depends on, so
    ''' it has to finish before any getter is called.
    ''' </summary>
    Protected Overrides Sub Init(ByVal currentFileName As String, ByVal currentPDF As PDF)
        MyBase.Init(currentFileName, currentPDF)

        _currentFileName = currentFileName

        ' The first page holds the head data and table headings; the last page holds the totals.
        _firstPage = CurrentInvoicePDF.Pages.First
        _lastPage = CurrentInvoicePDF.Pages.Last


        ' The voucher number must come first: GetVoucherType searches for it, and
        ' GetBillingAddresses uses it as the end of the address block.
        _voucherNo = GetVoucherNo()
        _voucherDate = GetVoucherDate("Beleg-Datum:")
        _performanceDate = GetVoucherDate("Leistungsdatum:")
        _voucherType = GetVoucherType()
        ' Besides the gross amount, this call also sets _voucherCurrency, which GetHeadInformation
        ' reads later.
        _voucherAmount = GetVoucherAmount()
        _senderVAT = GetSenderVat()
        ' The tax rate is stored before the positions are parsed, because GetPositionItem derives
        ' each gross amount from it.
        _taxRate = GetTaxRate()

        ' Column bounds must exist before the position pass, since GetlineType recognises item
        ' lines by these ranges.
        GetTableBounds()
        _deliveryAdressesAndInvoicePositions = GetAdressesAndPositions()
    End Sub

    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return _Backward
        End Get
    End Property
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return _Forward
        End Get
    End Property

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
    ''' A new empty list on every call, so there are no field mappings for this format.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType)
        End Get
    End Property
#Region "Concrete methods"
    ''' <summary>
    ''' Returns two entries that carry the same file name, one marked as the original and one as
    ''' structured data.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim ret As New List(Of VoucherFile) From {
            New VoucherFile(EM3Invoice.VoucherFileTypes.Original, Path.GetFileName(_currentFileName))
            }
        Dim XmlVoucher As New VoucherFile(EM3Invoice.VoucherFileTypes.StructuredData, Path.GetFileName(_currentFileName))
        ret.Add(XmlVoucher)
        Return ret
    End Function

    ''' <summary>
    ''' Recognises the format by layout: the third line of page one must start with two fixed sender
    ''' words. A partner notice found on the fourth line from the bottom rejects the PDF. Any
    ''' exception, such as a page with too few lines, also makes it return False.
    ''' </summary>
    Protected Overrides Function IsInvoice(ByVal parsedPDF As PDF) As Boolean

        Try
            Dim HeadLine As List(Of PDFLineItem) = parsedPDF.Pages(0).Lines(2).Items
            ' Index of the fourth line from the end, where the partner notice would appear.
            Dim HeadLine2 As Integer = parsedPDF.Pages(0).Lines.Count - 4
            If HeadLine Is Nothing OrElse HeadLine.Count < 2 Then
                Return False
            End If
            If HeadLine(0).Text.Trim.ToLower <> "initial" Then
                Return False
            End If
            If Not HeadLine(1).Text.Trim.ToLower.StartsWith("hygieneservice") Then
                Return False
            End If
            If parsedPDF.Pages(0).Lines(HeadLine2).ToString.Contains("Venture Partner von CWS-boco") Then
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Protected Overrides Function GetHeadInformation() As HeadInformation
        ' The currency is whatever GetVoucherAmount set; it stays None when no euro sign follows
        ' the gross amount.
        Dim headInformation As New HeadInformation(_voucherNo, _voucherDate, _voucherCurrency, _voucherType) With {
            .Language = "Deutsch"
        }

        Return headInformation
    End Function

    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Return _voucherAmount
    End Function
    ''' <summary>
    ''' Uses only the first page-one line that contains the sender's company name. That line is
    ''' split at commas into name, street and "zip city". Fewer than three parts throws, and a
    ''' "Firmensitz:" prefix is removed from the name but recorded as AdditionalAddressName.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(ByVal currentInvoicePDF As PDF) As List(Of ParserAddress)
        Dim pdfSenderAddress As New List(Of ParserAddress)
        Dim SenderLines As New List(Of PDFLine)

        For Each item As PDFLine In FirstPage.Lines
            If item.ToString.Contains("Initial Hygieneservice GmbH") Then SenderLines.Add(item) : Exit For
        Next

        For Each item As PDFLine In SenderLines
            Dim ItemStr As String = item.ToString
            Dim texts() As String = ItemStr.Split({","}, StringSplitOptions.None)
            If texts.Count < 3 Then Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SenderAddressNotEnoughDataMessage & ItemStr)
            Dim Name As String = texts(0).Replace("Firmensitz:", "")
            Dim Street As String = texts(1)
            ' Only the first two space-separated tokens are used: for "12345 Neu Stadt" the zip is
            ' "12345" and the city is just "Neu".
            Dim Place() As String = texts(2).Trim.Split({" "}, StringSplitOptions.None)

            Dim Zip As String = Place(0)
            Dim City As String = Place(1)
            ' The e-mail is filled only when exactly one item on page one contains "@"; otherwise
            ' it stays empty.
            Dim eMailAdresse As String = GetEmail()

            Dim senderAddress As New ParserAddress(AddressTypeEnum.Sender, Name, Zip, City, "", _senderVAT) With
            {
                .Address = Street,
                .Email = eMailAdresse
            }

            If texts(0).Contains("Firmensitz") Then
                senderAddress.AdditionalAddressName = "Firmensitz"
            End If
            pdfSenderAddress.Add(senderAddress)
        Next

        Return pdfSenderAddress
    End Function
    ''' <summary>
    ''' Collects the recipient block from page one: every line after the sender line up to the line
    ''' that contains the voucher number. From those lines only items left of the period label are
    ''' kept. The number of collected lines decides which fields they fill, and the same values are
    ''' returned twice, once as invoice address and once as delivery address.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Dim billingAddresses As New List(Of ParserAddress)

        Dim Addresses As New List(Of ParserAddress)


        Dim searchedDeliveredLine As PDFLineItem = FirstPage.SearchFirstWordItem("Abrechnungszeiträume:", False, Forward)
        If (searchedDeliveredLine Is Nothing) Then Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_PerformancePeriodMissingMessage)
        _headerInfoBound = searchedDeliveredLine.Left
        Dim hasAddress As Boolean = False
        Dim allHeader As New List(Of String)

        For Each item As PDFLine In FirstPage.Lines
            ' This marks where the address block starts; the sender line itself is not collected.
            If item.ToString.Contains("Initial Hygieneservice") Then
                hasAddress = True
            ElseIf hasAddress Then
                If item.ToString.Contains(_voucherNo) Then
                    hasAddress = False
                    Exit For
                End If
                Dim singleAddressString = ""
                For Each addressItem As PDFLineItem In item.Items
                    If addressItem.Left < _headerInfoBound Then singleAddressString &= addressItem.Text.Trim & " "
                Next
                ' Lines with nothing left of the bound, such as right-column-only lines, are
                ' skipped so they do not shift the line count.
                If Not singleAddressString = "" Then allHeader.Add(singleAddressString)
            End If

        Next

        Dim Company As String = ""
        Dim Department As String = ""
        Dim Name As String = ""
        Dim Street As String = ""
        Dim PlaceZip = ""

        ' The last collected line is always split at its first space. For "12345 Musterstadt "
        ' PlaceZip becomes "12345" and Street becomes "Musterstadt". More than four lines matches
        ' no case and leaves all fields empty.
        Select Case allHeader.Count
            Case Is < 2
                Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_InvoiceAddressNotEnoughDataMessage)
            Case 2
                Company = allHeader(0)
                PlaceZip = allHeader(1).Substring(0, allHeader(1).IndexOf(" "))
                Street = allHeader(1).Replace(PlaceZip, "").Trim
            Case 3
                Company = allHeader(0)
                Department = allHeader(1)
                PlaceZip = allHeader(2).Substring(0, allHeader(2).IndexOf(" "))
                Street = allHeader(2).Replace(PlaceZip, "").Trim
            Case 4
                Company = allHeader(0)
                Name = allHeader(1)
                Department = allHeader(2)
                PlaceZip = allHeader(3).Substring(0, allHeader(3).IndexOf(" "))
                Street = allHeader(3).Replace(PlaceZip, "").Trim
        End Select
        ' Constructed with PlaceZip and Street in the positions shown; Department goes into
        ' Address and Name into AdditionalAddressName.
        Dim InvoiceAddress As New ParserAddress(AddressTypeEnum.InvoiceAddress, Company, PlaceZip, Street, "", "")
        InvoiceAddress.AdditionalAddressName = Name
        InvoiceAddress.Address = Department
        Addresses.Add(InvoiceAddress)

        Dim pdfBilling As New ParserAddress(AddressTypeEnum.DeliveryAddress, Company, PlaceZip, Street, "", "")
        pdfBilling.AdditionalAddressName = Name
        pdfBilling.Address = Department
        Addresses.Add(pdfBilling)
        Return Addresses
    End Function

    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        ' Items were parsed once in Init by GetAdressesAndPositions.
        Return _deliveryAdressesAndInvoicePositions.InvoiceItems
    End Function


    ''' <summary>
    ''' The single performance date is used as both start and end of one period.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim periods As New List(Of PerformancePeriod)

        Dim period As New PerformancePeriod(_performanceDate, _performanceDate)
        periods.Add(period)
        Return periods
    End Function

    ''' <summary>
    ''' Builds one sub-sum per distinct goods group, summing net, gross and VAT of that group's
    ''' items. Then it adds one overall sum whose net and VAT come from the printed totals on the
    ''' last page and whose gross is the printed gross amount, not from the item sums.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim allSums As New List(Of ParserSumAmount)

        Dim Groupes = InvoiceItems.Select(Function(CurrentItem) CurrentItem.GoodsGroup).Distinct.ToList
        For Each Goodsgroup As String In Groupes
            Dim allItemsOfGroup = InvoiceItems.Where(Function(CurrenItem) CurrenItem.GoodsGroup = Goodsgroup).ToList
            Dim netSum = allItemsOfGroup.Sum(Function(currentItem) currentItem.NetAmount)
            Dim grossSum = allItemsOfGroup.Sum(Function(currentItem) currentItem.GrossAmount)
            Dim vatAmount = allItemsOfGroup.Sum(Function(currentItem) currentItem.VatAmount)

            Dim documentItems As New List(Of ISumItem)
            For Each Item As ISumItem In allItemsOfGroup
                documentItems.Add(Item)
            Next

            Dim teilSumTaxes As New ParserSumAmount(EM3Invoice.SumAmountLevels.SubSum, netSum, vatAmount, grossSum, documentItems) With {
                .Name = Goodsgroup
            }
            allSums.Add(teilSumTaxes)
        Next

        Dim AllItems As New List(Of ISumItem)
        For Each Item As ISumItem In InvoiceItems
            AllItems.Add(Item)
        Next
        Dim netsumAmount = GetSumamountNet()
        Dim allSumTaxAmount = GetSumAmountVat()

        Dim allSumGrossAmount = GetTotalGrossAmount()
        Dim allSumTaxes As New ParserSumAmount(EM3Invoice.SumAmountLevels.AllInvoiceItems, netsumAmount, allSumTaxAmount, allSumGrossAmount, AllItems)
        allSums.Add(allSumTaxes)

        Return allSums
    End Function
#End Region

    ''' <summary>
    ''' Returns empty when no "@" item exists or when more than one exists, so the choice is never
    ''' ambiguous.
    ''' </summary>
    Private Function GetEmail() As String


        Dim searchedEmailAdresses As List(Of PDFLineItem) = FirstPage.SearchContainingItems("@", False, Forward)
        If (searchedEmailAdresses Is Nothing) OrElse searchedEmailAdresses.Count <> 1 Then Return ""
        Return searchedEmailAdresses(0).Text


    End Function

    Private Function GetSumamountNet() As Decimal
        Dim netSumRight As Decimal = Nothing

        ' A missing label gives the not-found message; the Catch turns every other failure
        ' inside into the unexpected-amount message. CDec uses the current culture, so
        ' German-formatted amounts need a matching one.
        Try
            Dim searchedSumLine As List(Of PDFLineItem) = LastPage.GetNextPDFLineItemsRight("Netto-Summe:")
            If (searchedSumLine Is Nothing) OrElse searchedSumLine.Count = 0 Then Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_NetSumNotFoundMessage)
            netSumRight = CDec(searchedSumLine.Item(0).Text.Trim)
        Catch ex As ConvertInvoiceFailedException
            Throw
        Catch
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_NetSumAmountUnexpectedMessage)
        End Try
        Return netSumRight
    End Function

    ''' <summary>
    ''' Mirrors GetSumamountNet with the "MwSt:" label and VAT-specific messages.
    ''' </summary>
    Private Function GetSumAmountVat() As Decimal

        Dim vatSumRight As Decimal = Nothing
        Try

            Dim searchedSumLine As List(Of PDFLineItem) = LastPage.GetNextPDFLineItemsRight("MwSt:")
            If (searchedSumLine Is Nothing) OrElse searchedSumLine.Count = 0 Then Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_VatSumNotFoundMessage)
            vatSumRight = CDec(searchedSumLine.Item(0).Text.Trim)
        Catch ex As ConvertInvoiceFailedException
            Throw
        Catch
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_VatSumAmountUnexpectedMessage)
        End Try
        Return vatSumRight
    End Function

    ''' <summary>
    ''' Searches backwards from the end of the last page for the VAT label and parses the percentage
    ''' item on that line as a fraction. For "19 %" that gives 0.19. If several items contain "%",
    ''' the last one wins. A line without "%" leaves the rate at 0.
    ''' </summary>
    Private Function GetTaxRate() As Decimal

        Dim taxRate As Decimal = Nothing
        Dim vatWord As PDFLineItem = LastPage.SearchFirstWordItem("MwSt:", False, Backward)
        If vatWord Is Nothing Then Throw New ConvertInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage & "MwSt:")
        Dim VatSumLine As PDFLine = vatWord.PDFLine
        For Each LineItem As PDFLineItem In VatSumLine.Items
            If LineItem.Text.Contains("%") Then
                Dim taxString As String = LineItem.Text.Replace("%", "").Trim
                Try
                    taxRate = CDec(taxString) / 100
                Catch ex As Exception
                    Throw New ConvertInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage & LineItem.Text.Trim)
                End Try
            End If

        Next


        Return taxRate
    End Function

    ''' <summary>
    ''' Classes that GetlineType assigns to each line of the item area; GetAdressesAndPositions acts
    ''' on them.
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

    ''' <summary>
    ''' Derives the column ranges from the first-page headings. Quantity runs from 20 units left of
    ''' "Menge" to its right edge, price from there to the right edge of "Preis", and total from
    ''' there to the right edge of "Gesamtpreis". If "Menge" spans 300–330, the quantity range is
    ''' 280–330 and prices begin at 330.
    ''' </summary>
    Private Sub GetTableBounds()
        Dim searchedQuantityItem As PDFLineItem = FirstPage.SearchFirstWordItem("Menge", False, Forward)
        If (searchedQuantityItem Is Nothing) Then Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringQuantityNotFoundMessage)
        _quantityLeft = searchedQuantityItem.Left - 20
        _quantityright = searchedQuantityItem.RightBound
        _priceLeft = searchedQuantityItem.RightBound

        Dim searchedPriceItem As PDFLineItem = FirstPage.SearchFirstWordItem("Preis", False, Forward)
        If (searchedPriceItem Is Nothing) Then Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringPriceNotFoundMessage)
        _priceRight = searchedPriceItem.RightBound
        _totalPriceLeft = searchedPriceItem.RightBound
        Dim searchedTotalAmountItem As PDFLineItem = FirstPage.SearchFirstWordItem("Gesamtpreis", False, Forward)
        If (searchedTotalAmountItem Is Nothing) Then Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringTotalAmountNotFoundMessage)
        _totalPriceRight = searchedTotalAmountItem.RightBound


    End Sub

    ''' <summary>
    ''' Walks the item-area lines in order and keeps the current cost center, store number and goods
    ''' group as running context. A position is opened on each position line, and description lines
    ''' that follow are added to it. The open position is stored when the next position starts, at a
    ''' goods-group or cost-center total, or at the end of the input. DeliveryAdresses comes back as
    ''' an empty list.
    ''' </summary>
    Private Function GetAdressesAndPositions() As GetAdressesAndPositionsResult
        Dim allCOstCenterPositionLines As List(Of PDFLine) = GetAllCostCenterPositionLines()

        Dim resultObject As New GetAdressesAndPositionsResult With
        {
            .DeliveryAdresses = Nothing,
            .InvoiceItems = Nothing
        }

        Dim previousLineType As CostCenterPositionLineType = CostCenterPositionLineType.None

        Dim singlePositionDesciption As String = ""
        Dim costCenter As String = ""
        Dim storeNoString As String = ""
        Dim goodsgroup As String = ""
        ' Description bounds stay 0 until a table header with "Woche" is seen, so position lines
        ' before the first header get no article-number or description split.
        Dim positionLineDescriptionLeft As Decimal = 0
        Dim WeekBound As Decimal = 0
        Dim positionNo As Integer = 0

        Dim currentPositionItem As ParserInvoiceItem = Nothing

        Dim allItems As New List(Of ParserInvoiceItem)
        Dim allAddresses As New List(Of ParserAddress)


        For Each line As PDFLine In allCOstCenterPositionLines

            Dim actualLineType As CostCenterPositionLineType = GetlineType(line, previousLineType)

            Select Case actualLineType

                Case CostCenterPositionLineType.None
                Case CostCenterPositionLineType.GoodsGroupAmount
                    If Not currentPositionItem Is Nothing Then
                        allItems.Add(currentPositionItem)
                        currentPositionItem = Nothing
                    End If
                Case CostCenterPositionLineType.GoodsGroupStart

                    goodsgroup = line.ToString
                Case CostCenterPositionLineType.CostCenterStart
                    costCenter = GetCostGroup(line)
                Case CostCenterPositionLineType.CostCenterAmount

                    If Not currentPositionItem Is Nothing Then
                        allItems.Add(currentPositionItem)
                        currentPositionItem = Nothing
                    End If

                Case CostCenterPositionLineType.PositionStart
                    singlePositionDesciption = ""

                    If Not currentPositionItem Is Nothing Then
                        allItems.Add(currentPositionItem)
                        currentPositionItem = Nothing
                    End If
                    positionNo += 1
                    ' Each position gets the next running number, counted across all pages, plus
                    ' the current store, goods group and cost-center context.
                    currentPositionItem = GetPositionItem(line, positionLineDescriptionLeft, WeekBound, positionNo)
                    currentPositionItem.InvoiceItemStoreNo = storeNoString
                    currentPositionItem.GoodsGroup = goodsgroup
                    currentPositionItem.GroupDescription = costCenter

                ' GetlineType gives this type only right after a position line or another follower
                ' line, so currentPositionItem is set here.
                Case CostCenterPositionLineType.PositionFollower
                    singlePositionDesciption = singlePositionDesciption & line.ToString.Trim & " "
                    currentPositionItem.AdditionalArticleDescription = singlePositionDesciption
                Case CostCenterPositionLineType.StoreNo

                    storeNoString = GetStoreNo(line)
                    If Not storeNoString = "" Then
                        ' Replaces any earlier store suffix instead of stacking it: "Lager /
                        ' Store-Nr: 12" with store 34 becomes "Lager / Store-Nr: 34". The store
                        ' number also stays attached to all later positions.
                        costCenter = costCenter.Split(New String() {" / Store-Nr: "}, StringSplitOptions.None)(0) & " / Store-Nr: " & storeNoString
                    End If
                Case CostCenterPositionLineType.tableHeader

                    ' The description column starts 5 units left of "Artikel" and ends at the
                    ' right edge of "Woche:"; items left of it become the article number.
                    If line.ToString.Contains("Woche") Then
                        For Each lineItem As PDFLineItem In line.Items
                            If lineItem.Text = "Artikel" Then
                                positionLineDescriptionLeft = lineItem.LeftBound - 5
                            ElseIf lineItem.Text = "Woche:" Then
                                WeekBound = lineItem.RightBound
                                Exit For
                            End If
                        Next
                    End If

                Case Else
                    Throw New ConvertInvoiceFailedException(String.Format(My.Resources.General_LineTypeUnknownMessage, actualLineType.ToString,
                          line.ToString))
            End Select
            previousLineType = actualLineType
        Next
        ' Stores a position that was still open when the last line was reached.
        If Not currentPositionItem Is Nothing Then
            allItems.Add(currentPositionItem)
            currentPositionItem = Nothing
        End If

        resultObject.InvoiceItems = allItems
        resultObject.DeliveryAdresses = allAddresses

        Return resultObject


    End Function

    ''' <summary>
    ''' Returns the trimmed text before the first colon, so the line has to contain one; without it
    ''' Substring receives -1 and throws.
    ''' </summary>
    Private Function GetCostGroup(ByVal line As PDFLine) As String
        Dim lineString As String = line.ToString.Trim

        Dim seperatorPos As Integer = lineString.IndexOf(":")
        Return lineString.Substring(0, seperatorPos).Trim

    End Function


    ''' <summary>
    ''' Sorts each item of a position line into a column by its bounds and fills the fields from it.
    ''' A quantity that does not convert is ignored and stays 0, while a price or total that does
    ''' not convert throws. Euro-sign items inside the price columns are skipped. Text conversions
    ''' here use VB's implicit string-to-Decimal rules.
    ''' </summary>
    Private Function GetPositionItem(ByVal line As PDFLine, ByVal descriptionLeft As Decimal, ByVal descriptionRight As Decimal,
                                     ByVal positionNo As Integer) As ParserInvoiceItem

        Dim articleNo As String = ""
        Dim description As String = ""
        Dim quantity As Decimal = Nothing
        Dim unitPrice As Decimal = Nothing
        Dim totalPrice As Decimal = Nothing

        For Each lineItem As PDFLineItem In line.Items
            If lineItem.RightBound < descriptionLeft Then
                articleNo &= lineItem.Text & " "
            End If
            If lineItem.LeftBound >= descriptionLeft AndAlso lineItem.RightBound <= descriptionRight Then
                description &= lineItem.Text & " "
            End If

            If lineItem.LeftBound >= _quantityLeft AndAlso lineItem.RightBound <= _quantityright Then
                Try
                    quantity = lineItem.Text.Trim
                Catch ex As Exception
                End Try
            End If
            If lineItem.LeftBound >= _priceLeft AndAlso lineItem.RightBound <= _priceRight _
           AndAlso Not lineItem.Text.Trim = "€" Then
                Try
                    unitPrice = lineItem.Text.Trim
                Catch ex As Exception
                    Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_PriceNoIntegerMessage & lineItem.Text)
                End Try
            End If
            If lineItem.LeftBound >= _totalPriceLeft AndAlso lineItem.RightBound <= _totalPriceRight _
           AndAlso Not lineItem.Text.Trim = "€" Then
                Try
                    totalPrice = lineItem.Text.Trim
                Catch ex As Exception
                    Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SumAmountNoIntegerMessage & lineItem.Text)
                End Try
            End If
        Next
        ' The net total is grossed up with the stored rate: a total of 100 at 0.19 gives 119 gross
        ' and a VAT rate of 19.
        Dim VAtRate = _taxRate * 100
        Dim positionItem As New ParserInvoiceItem(positionNo, VAtRate, totalPrice, totalPrice * (1 + _taxRate), True)
        If Not articleNo = "" Then
            Dim articleNumber As New ArticleNumber(ArticleNumberTypeEnum.ManufacturerArticleNumber) With {
                .ArticleNo = articleNo.Trim
            }
            positionItem.ArticleNumbers.Add(articleNumber)
        End If

        positionItem.ArticleDescription = description
        positionItem.Quantity = quantity
        positionItem.UnitPriceNet = unitPrice


        Return positionItem
    End Function

    ''' <summary>
    ''' Returns the trimmed text of the first item that converts to an Integer, or empty when none
    ''' does.
    ''' </summary>
    Private Function GetStoreNo(ByVal line As PDFLine) As String
        Dim storeNo As String = ""
        For Each item As PDFLineItem In line.Items
            Try
                Dim intValue As Integer = item.Text.Trim
                storeNo = item.Text.Trim
                Exit For
            Catch ex As Exception

            End Try
        Next
        Return storeNo
    End Function

    ''' <summary>
    ''' Keyword checks come first, in a fixed priority. Next comes a column test: a line with items
    ''' in all three value columns is a position start. Otherwise the previous line's type decides.
    ''' An unmatched line after a cost-center or store line is taken as a goods-group name, and one
    ''' after a position line continues the description.
    ''' </summary>
    Private Function GetlineType(ByVal line As PDFLine, ByVal previousType As CostCenterPositionLineType) As CostCenterPositionLineType

        Dim lineType As CostCenterPositionLineType = CostCenterPositionLineType.None
        Dim typeFound As Boolean = False

        ' The "Summe" exclusion keeps the "Summe Kostenstelle" total line from being taken as a
        ' new cost center.
        If line.ToString.Contains("Kostenstelle") AndAlso Not line.ToString.Contains("Summe") Then
            typeFound = True
            lineType = CostCenterPositionLineType.CostCenterStart
        End If

        If Not typeFound AndAlso line.ToString.Contains("Summe Kostenstelle") Then
            typeFound = True
            lineType = CostCenterPositionLineType.CostCenterAmount
        End If

        If Not typeFound AndAlso line.ToString.Trim.ToLower.Contains("store nummer") Then
            typeFound = True
            lineType = CostCenterPositionLineType.StoreNo
        End If

        If Not typeFound AndAlso line.ToString.Trim.ToLower.Contains("menge preis gesamtpreis") Then
            typeFound = True
            lineType = CostCenterPositionLineType.tableHeader
        End If

        If Not typeFound AndAlso line.ToString.Contains("Zwischensumme") Then
            typeFound = True
            lineType = CostCenterPositionLineType.GoodsGroupAmount
        End If


        If Not typeFound Then
            Dim hasQuantity As Boolean = False
            Dim hasPrice As Boolean = False
            Dim hasTotalPrice As Boolean = False

            For Each lineItem As PDFLineItem In line.Items
                ' The ElseIf chain assigns each item to at most one column, so one item cannot
                ' count for two columns.
                If lineItem.Left >= _quantityLeft AndAlso lineItem.RightBound <= _quantityright Then
                    hasQuantity = True
                ElseIf lineItem.LeftBound >= _priceLeft AndAlso lineItem.RightBound <= _priceRight Then
                    hasPrice = True
                ElseIf lineItem.LeftBound >= _totalPriceLeft AndAlso lineItem.RightBound <= _totalPriceRight _
               Then
                    hasTotalPrice = True
                End If
            Next
            If hasQuantity AndAlso hasPrice AndAlso hasTotalPrice Then
                typeFound = True
                lineType = CostCenterPositionLineType.PositionStart
            End If
        End If

        If Not typeFound Then
            If previousType = CostCenterPositionLineType.CostCenterStart OrElse previousType = CostCenterPositionLineType.StoreNo Then
                lineType = CostCenterPositionLineType.GoodsGroupStart
                typeFound = True
            ElseIf previousType = CostCenterPositionLineType.PositionStart OrElse previousType = CostCenterPositionLineType.PositionFollower Then
                typeFound = True
                lineType = CostCenterPositionLineType.PositionFollower
            Else
                lineType = CostCenterPositionLineType.None
            End If
        End If

        Return lineType
    End Function

    ''' <summary>
    ''' On each page, collects the lines after the "Seite … von" page marker, leaving out the marker
    ''' itself. Collection stops at the footer line or the net-sum label. Exit For only ends the
    ''' current page, so later pages are still scanned.
    ''' </summary>
    Private Function GetAllCostCenterPositionLines() As List(Of PDFLine)
        Dim invoiceList As List(Of PDFLine) = New List(Of PDFLine)
        For Each item As PDFPage In CurrentInvoicePDF.Pages
            Dim intervall As Boolean = False
            For Each line As PDFLine In item.Lines
                Dim lineString As String = line.ToString

                If lineString.Contains("Seite") AndAlso lineString.Contains("von") Then
                    intervall = True
                Else
                    If lineString.Contains("Part of Rentokil Initial") OrElse lineString.Contains("Netto-Summe:") Then
                        intervall = False
                        Exit For
                    End If
                    If intervall Then invoiceList.Add(line)
                End If
            Next
        Next
        Return invoiceList
    End Function

    ''' <summary>
    ''' Searches backwards on page one for the VAT-ID label; a missing label gives an empty string,
    ''' while an exception during the search becomes the not-found message.
    ''' </summary>
    Private Function GetSenderVat() As String
        Dim vatId As String = ""
        Dim searchValid As Boolean = True

        Try
            Dim searchedVatId As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Ust-IdNr.:", Backward)
            If (searchedVatId Is Nothing) OrElse searchedVatId.Count = 0 Then searchValid = False
            If searchValid Then vatId = searchedVatId(0).Text.Trim

        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringVatIdNotFoundMessage)
        End Try

        Return vatId
    End Function


    ''' <summary>
    ''' Reads the printed gross amount from the last page. The currency is set only when the item
    ''' after the amount is a euro sign. An amount that does not convert throws with the raw text.
    ''' If the label is missing, nothing throws and 0 is returned.
    ''' </summary>
    Private Function GetVoucherAmount() As Decimal
        Dim voucherAmount As Decimal = Nothing
        Dim searchValid As Boolean = True
        Dim castValid As Boolean = True
        Dim searchStringFound As Boolean = True
        Dim voucherAmountString As String = ""

        Try
            Dim searchedgrossAmount As List(Of PDFLineItem) = LastPage.GetNextPDFLineItemsRight("Brutto-Summe:")
            If (searchedgrossAmount Is Nothing) OrElse searchedgrossAmount.Count = 0 Then searchValid = False
            If searchValid Then
                voucherAmountString = searchedgrossAmount(0).Text.Trim
                If searchedgrossAmount.Count > 1 AndAlso searchedgrossAmount(1).Text.Trim = "€" Then
                    _voucherCurrency = CurrencyEnum.EuroCent
                End If
                Try
                    voucherAmount = CDec(voucherAmountString)
                Catch exAm As Exception
                    castValid = False

                    Throw
                End Try
            End If
        Catch ex As Exception
            If Not castValid Then
                Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_AmountNoIntegerMessage & voucherAmountString)
            ElseIf castValid = searchStringFound Then
                Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_SearchStringGrossAmountNotFoundMessage)
            End If
        End Try

        Return voucherAmount
    End Function

    ''' <summary>
    ''' Needs at least two page-one items containing the voucher number. The first word of the
    ''' second match's line is the document type, and an unknown word throws together with that
    ''' word.
    ''' </summary>
    Private Function GetVoucherType() As VoucherTypeEnum

        Dim voucherType As VoucherTypeEnum = VoucherTypeEnum.None

        Dim searchedVoucherTypeItem As List(Of PDFLineItem) = FirstPage.SearchContainingItems(_voucherNo, False, Forward)
        If (searchedVoucherTypeItem Is Nothing) OrElse searchedVoucherTypeItem.Count < 2 Then Throw New ConvertInvoiceFailedException(My.Resources.InitialHygiene_InvoiceNumberSingleMessage)

        Dim voucherTypeString As String = searchedVoucherTypeItem(1).PDFLine.Items(0).Text.Trim

        Select Case voucherTypeString.ToLower
            Case "rechnung"
                voucherType = VoucherTypeEnum.Invoice
            Case "gutschrift"
                voucherType = VoucherTypeEnum.CreditNote
            Case "rechnungskorrektur"
                voucherType = VoucherTypeEnum.PartialInvoice
            Case Else
                Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceTypeNotFoundMessage & vbCrLf & voucherTypeString)

        End Select

        Return voucherType
    End Function

    ''' <summary>
    ''' Takes the first item right of the voucher-number label; a missing label gives an empty
    ''' string rather than an error.
    ''' </summary>
    Private Function GetVoucherNo() As String
        Dim voucherNo As String = ""
        Dim searchValid As Boolean = True

        Try

            Dim searchedVoucherNo As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Beleg-Nr.:")
            If (searchedVoucherNo Is Nothing) OrElse searchedVoucherNo.Count = 0 Then searchValid = False
            If searchValid Then voucherNo = searchedVoucherNo(0).Text.Trim

        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End Try
        Return voucherNo
    End Function

    ''' <summary>
    ''' Reads the date right of the given label and converts it with CDate, which follows the
    ''' current culture. A text that does not convert throws with both the label and the raw text.
    ''' If the label is missing, nothing throws and the DateTime default is returned.
    ''' </summary>
    Private Function GetVoucherDate(ByVal dateType As String) As DateTime
        Dim voucherDate As DateTime = Nothing

        Dim searchValid As Boolean = True
        Dim castValid As Boolean = True
        Dim searchStringFound As Boolean = True
        Dim voucherDateString As String = ""

        Try
            Dim SearchedDate As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight(dateType.Trim)
            If (SearchedDate Is Nothing) OrElse SearchedDate.Count = 0 Then searchValid = False
            If searchValid Then
                voucherDateString = SearchedDate(0).Text.Trim
                Try
                    voucherDate = CDate(voucherDateString)
                Catch exAm As Exception
                    castValid = False

                    Throw
                End Try
            End If
        Catch ex As Exception
            If Not castValid Then
                Throw New ConvertInvoiceFailedException(String.Format(My.Resources.InitialHygiene_InvalidDateMessage, dateType, voucherDateString))
            ElseIf castValid = searchStringFound Then
                Throw New ConvertInvoiceFailedException(String.Format(My.Resources.InitialHygiene_SearchStringForDateNotFoundMessage, dateType))
            End If
        End Try
        Return voucherDate
    End Function

    ''' <summary>
    ''' No separate list; the delivery-type address is built in GetBillingAddresses.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Return Nothing
    End Function

End Class
