' Reads one kind of PDF billing statement and turns it into invoice data: header, sender and
' recipient addresses, line items, open-amount adjustments, service period and sums. Init must run
' first. It locates the line that holds the invoice number and date, derives the voucher type from
' that line, reads the number, the recipient block above it and the tax rate, and extracts the
' position table. The overridden getters then read these cached fields. GetInvoiceItems,
' GetTotalGrossAmount and GetSumAmounts all use the table Init extracted, and the goods-group
' names given to items decide how GetSumAmounts groups them.
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base

''' <summary>
''' Parser for one statement layout; every field below is filled in Init, so the overrides assume
''' Init has completed without throwing.
''' </summary>
Public Class DeliveryHero
    Inherits PdfParser

#Region "Constants And Properties"


    ''' <summary>
    ''' Combines whether a position is in the first or second table part with whether it has a
    ''' provision column; WriteOldAndCreateNewPositionItem selects its calculation from this.
    ''' </summary>
    Private Enum ProvisionAndPart
        FirstPartNoProvision
        FirstPartWithProvision
        SecondPartNoProvision
        SecondPartWithProvision
        None
    End Enum

    ''' <summary>
    ''' Row kinds returned by GetTableRowType, decided by how many cells a row has and which columns
    ''' they belong to.
    ''' </summary>
    Friend Enum TableRowLineType
        PositionRegular = 0
        PositionAdditionalDescription = 2
        SumLine = 3
        PositionWithProvision = 4
    End Enum

    ''' <summary>
    ''' Stays Undefined if the type line's first item matches none of the three keywords in Init,
    ''' and GetInvoiceItemsTable then throws.
    ''' </summary>
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.Undefined
    Private _invoiceNo As String = ""

    ''' <summary>
    ''' First-page line that holds the invoice number and ends with the invoice date; its Index
    ''' bounds the searches for the sender and recipient blocks above it.
    ''' </summary>
    Private _typeLine As PDFLine = Nothing

    Private _recipientAdress As ParserAddress = Nothing

    ''' <summary>
    ''' Position table extracted by GetInvoiceItemsTable; its rows feed GetInvoiceItems and its last
    ''' row feeds GetTotalGrossAmount.
    ''' </summary>
    Private _invoiceItemsTable As PDFTable.Table = Nothing

    ''' <summary>
    ''' Stored as a fraction, for example 0.19 for a printed 19, by GetTaxRate.
    ''' </summary>
    Private _taxRate As Decimal = 0D
    ''' <summary>
    ''' Set as a side effect of GetInvoiceTypeLineIndex, and used by GetPerformancePeriod when no
    ''' service period line exists.
    ''' </summary>
    Private _invoiceDate As Date = Nothing

    Private _currentFileName As String = ""

    Private _firstPage As PDFPage = Nothing

    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward

    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward

    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return _firstPage
        End Get
    End Property


#End Region

#Region "Public Methods"


    ''' <summary>
    ''' The order matters: the type line must be found before the voucher type, invoice number and
    ''' recipient can be read, and the voucher type must be known before the table is extracted,
    ''' because it selects the column layout.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As PDF)

        MyBase.Init(currentFileName, currentPDF)

        _currentFileName = currentFileName

        _firstPage = CurrentInvoicePDF.Pages.First()

        ' Besides finding the line, this call also sets _invoiceDate, or throws if the date cannot
        ' be read at all.
        Dim typeLineIndex = GetInvoiceTypeLineIndex()

        If typeLineIndex <> -1 Then

            _typeLine = FirstPage.Lines(typeLineIndex)

            ' The correction keyword is tested before the plain invoice keyword because it
            ' contains that keyword as a prefix; swapping the branches would classify corrections
            ' as invoices.
            If _typeLine.Items(0).Text.Trim.ToLower.Contains("rechnungskorrektur") Then
                _voucherType = VoucherTypeEnum.CreditVoucher
            ElseIf _typeLine.Items(0).Text.Trim.ToLower.Contains("rechnung") Then
                _voucherType = VoucherTypeEnum.Invoice
            ElseIf _typeLine.Items(0).Text.Trim.ToLower.Contains("gutschrift") Then
                _voucherType = VoucherTypeEnum.CreditMemo
            End If

        Else
            ' A result of -1 means the date line was found but lacked the expected number label or
            ' item count.
            Throw New ConvertInvoiceFailedException(My.Resources.DeliveryHero_InvoiceStructureNotExpectedMessage)
        End If

        ' GetInvoiceNo, GetRecipientAdress, GetStoreNo and the address overrides read _typeLine or
        ' _recipientAdress, so they rely on the steps above.
        _invoiceNo = GetInvoiceNo()

        _recipientAdress = GetRecipientAdress()

        _taxRate = GetTaxRate()

        GetInvoiceItemsTable()

    End Sub

    Protected Overrides ReadOnly Property InvoiceTypeName As String = "DeliveryHero"

    Protected Overrides ReadOnly Property InvoiceTypeId As Integer = 14

    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {
                EM3MappingType.General_InvoiceNo,
                EM3MappingType.General_InvoiceDate,
                EM3MappingType.General_CurrencyID,
                EM3MappingType.General_PaymentMethodID,
                EM3MappingType.General_StoreNo,
                EM3MappingType.General_VoucherType,
                EM3MappingType.Address_Sender_AddressName,
                EM3MappingType.Address_Sender_AdditionalAddressName,
                EM3MappingType.Address_Sender_Street,
                EM3MappingType.Address_Sender_PostalCode,
                EM3MappingType.Address_Sender_City,
                EM3MappingType.Address_Sender_StateCode,
                EM3MappingType.Address_Sender_CountryCode,
                EM3MappingType.Address_Recipient_AddressName,
                EM3MappingType.Address_Recipient_AdditionalAddressName,
                EM3MappingType.Address_Recipient_Street,
                EM3MappingType.Address_Recipient_PostalCode,
                EM3MappingType.Address_Recipient_City,
                EM3MappingType.Address_Recipient_StateCode,
                EM3MappingType.Address_Recipient_CountryCode,
                EM3MappingType.Address_Recipient_UStID,
                EM3MappingType.Address_Recipient_CustomerNo,
                EM3MappingType.InvoiceItem_PositionNo,
                EM3MappingType.InvoiceItem_ArticleDescription,
                EM3MappingType.InvoiceItem_QuantityX,
                EM3MappingType.InvoiceItem_UnitPriceNet,
                EM3MappingType.InvoiceItem_GoodsGroup,
                EM3MappingType.InvoiceItem_VatRate,
                EM3MappingType.InvoiceItem_GrossAmount,
                EM3MappingType.InvoiceItem_NetAmount,
                EM3MappingType.InvoiceItem_VatAmount,
                EM3MappingType.General_Summary_NetAmount,
                EM3MappingType.General_Summary_VatRate,
                EM3MappingType.General_Summary_GrossAmount,
                EM3MappingType.General_Summary_VatAmount,
                EM3MappingType.General_Summary_RoundingAmount
            }
        End Get
    End Property


    ''' <summary>
    ''' Recognises the layout by the first line of the first page only: at least two items, the
    ''' first of which is a fixed word, compared case-insensitively.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As PDF) As Boolean

        Try

            ' Any exception here, such as a PDF with no pages or an empty first line, is caught
            ' below and turns into False rather than an error.
            Dim contentLineItems = (From item In parsedPDF.Pages(0).Lines(0).Items).ToList

            If (contentLineItems Is Nothing OrElse contentLineItems.Count < 2) Then
                Return False
            End If

            If (contentLineItems(0).Text.Trim.ToLower <> "delivery") Then
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Collects every line on every page that contains the open-amount phrase and turns each
    ''' non-zero trailing amount into a credit or debit item. Returns Nothing, not an empty list,
    ''' when no such line exists; the result is an empty list when all found amounts are zero.
    ''' </summary>
    Protected Overrides Function GetInvoiceAmountChangingItems() As List(Of ParserAmountChangingItem)

        Dim item = CType(Nothing, List(Of ParserAmountChangingItem))
        Dim items As New List(Of ParserAmountChangingItem)()
        ' The flag and the list are filled together, so the flag is true exactly when the list is
        ' non-empty.
        Dim openPostsLines As New List(Of PDFLine)

        Dim stopSearchOpenPosts = False

        For Each page In CurrentInvoicePDF.Pages

            For Each line In page.Lines
                If (line.ToString.Trim.ToLower.Contains("offener betrag aus")) Then
                    stopSearchOpenPosts = True
                    openPostsLines.Add(line)
                End If
            Next
        Next


        If (stopSearchOpenPosts) Then

            ' Lines like this: "Offener Betrag aus Abrechnung vom 15.04.2020 2,00 €"

            For Each line In openPostsLines
                ' The amount is the last item of the line, unless the currency sign was split off
                ' as a separate item, in which case it is the item before it.
                Dim amountString As String = line.Items(line.Items.Count - 1).Text

                If (Trim(amountString) = "€") Then
                    amountString = line.Items(line.Items.Count - 2).Text
                End If

                Dim amount = CType(0, Decimal)

                Try

                    ' The conversion follows the current culture's number format; any text that
                    ' does not parse aborts the whole conversion rather than skipping the line.
                    amount = CType(amountString, Decimal)

                Catch ex As Exception
                    Throw New ConvertInvoiceFailedException(My.Resources.DeliveryHero_OpenPostsStructureNotExpectedMessage)
                End Try

                Dim amountChangingItemType As Base.EM3Invoice.InvoiceAmountChangingItemTypes = Nothing

                ' The sign decides the item type: a negative amount becomes a debit and a positive
                ' one a credit, with the signed amount passed on unchanged.
                If (amount < 0) Then
                    amountChangingItemType = EM3Invoice.InvoiceAmountChangingItemTypes.Customer_Other_Debit
                Else
                    amountChangingItemType = EM3Invoice.InvoiceAmountChangingItemTypes.Customer_Other_Credit
                End If


                ' Zero amounts produce no item; the whole trimmed line text becomes the item's
                ' name.
                If (amount <> 0) Then
                    Dim amountChangingItem As New ParserAmountChangingItem(amountChangingItemType, amount, True) With {.Name = line.ToString.Trim}
                    items.Add(amountChangingItem)
                End If

            Next

            item = items


        End If

        ' Still Nothing when no open-amount line was found.
        Return item


    End Function


    ''' <summary>
    ''' Copies name, postal code, city, additional name and street from the recipient read in Init,
    ''' retyped as the invoice address; the last two constructor arguments are passed empty.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)

        Dim billingAdress = New ParserAddress(AddressTypeEnum.InvoiceAddress, _recipientAdress.AddressName, _recipientAdress.PostalCode, _recipientAdress.City, "", "")

        billingAdress.AdditionalAddressName = _recipientAdress.AdditionalAddressName
        billingAdress.Address = _recipientAdress.Address

        Return New List(Of ParserAddress) From {billingAdress}

    End Function

    ''' <summary>
    ''' Same copy of the recipient as GetBillingAddresses, differing only in the address type.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)

        Dim billingAdress = New ParserAddress(AddressTypeEnum.Delivery, _recipientAdress.AddressName, _recipientAdress.PostalCode, _recipientAdress.City, "", "")

        billingAdress.AdditionalAddressName = _recipientAdress.AdditionalAddressName
        billingAdress.Address = _recipientAdress.Address

        Return New List(Of ParserAddress) From {billingAdress}

    End Function

    ''' <summary>
    ''' The date is first read from the last item of the type line; if that text is not a date, the
    ''' date after the colon of the date label item is used instead.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim invoiceDate = New Date()

        Try
            invoiceDate = CDate(_typeLine.Items(_typeLine.Items.Count - 1).ToString.Trim)

        Catch ex As Exception
            invoiceDate = GetInvoiceDate()
        End Try

        Dim currencyId = GetCurrencyID()
        ' Payment method and store number are searched here, so they are only computed when the
        ' head information is requested.
        Dim head = New HeadInformation(_invoiceNo, invoiceDate, currencyId, _voucherType) With {.PaymentMethodID = GetPaymentMethodID(), .StoreNo = GetStoreNo()}

        Return head

    End Function

    ''' <summary>
    ''' Looks above the type line for the first line containing two fixed words and splits it into
    ''' company, street, postal code and city. Adds the VAT id found to the right of its label, plus
    ''' the first e-mail and web items of the first page.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDF) As List(Of ParserAddress)

        Dim senderAddress = CType(Nothing, PDFLine)

        ' Only lines above the type line are searched, so a matching line further down the page is
        ' never picked.
        For i = 0 To _typeLine.Index - 1

            Dim line = FirstPage.Lines(i)

            If (line.ToString.Contains("Delivery") AndAlso line.ToString.Contains("Berlin")) Then
                senderAddress = line
                Exit For
            End If

        Next

        If (senderAddress Is Nothing) Then
            Throw New ConvertInvoiceFailedException(My.Resources.DeliveryHero_SenderAdressNotAboveAddressMessage)
        End If

        ' The line is split on a plain hyphen and on a second dash character, so either separator
        ' style yields the same parts.
        Dim seperators = {"-", Chr(150)}
        Dim addressLineArr = senderAddress.ToString.Trim.Split(seperators, StringSplitOptions.None)

        Dim addresspartsCount = addressLineArr.Count

        ' At least three parts are needed: company first, street second-to-last, postal code and
        ' city last; any parts in between are ignored.
        If (addresspartsCount <= 2) Then
            Throw New ConvertInvoiceFailedException(My.Resources.DeliveryHero_StructureSenderAddressNotExpectedMessage)
        End If

        ' Example: "Name - Street 5 - 12345 Town" gives company "Name", street "Street 5", postal
        ' code "12345" and city "Town".
        Dim companyNameCustomer As String = addressLineArr(0).Trim
        Dim streetCustomer As String = addressLineArr(addresspartsCount - 2).Trim
        Dim postalcodeAndCityString As String = addressLineArr(addresspartsCount - 1).Trim
        ' The postal code is everything before the first space of the last part, and the city is
        ' the rest.
        Dim firstSpacePos As Integer = postalcodeAndCityString.IndexOf(" ")
        Dim postalcode As String = postalcodeAndCityString.Substring(0, firstSpacePos).Trim
        Dim city As String = postalcodeAndCityString.Substring(firstSpacePos).Trim

        ' Only the first item to the right of the label is used as the VAT id; a missing label
        ' aborts the conversion.
        Dim vatIDLines = FirstPage.GetNextPDFLineItemsRight("USt-IdNr.:")

        If (vatIDLines Is Nothing OrElse vatIDLines.Count = 0) Then
            Throw New ConvertInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
        End If

        Dim vatId As String = vatIDLines(0).Text.Trim

        Dim senderAddressItem = New ParserAddress(AddressTypeEnum.Sender, companyNameCustomer, postalcode, city, "", vatId)

        senderAddressItem.Address = streetCustomer

        senderAddressItem.Email = GetEmail()
        senderAddressItem.Website = GetWWW()


        Dim senderAddresses = New List(Of ParserAddress) From {senderAddressItem}

        Return senderAddresses
    End Function

    ''' <summary>
    ''' Walks the table rows in order as a small state machine. Position rows start a new item and
    ''' hand the previous one to the list, description-only rows annotate the current item, and sum
    ''' rows are counted. The third sum row switches all later positions to the second table part.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)

        Dim items = New List(Of ParserInvoiceItem)
        Dim parserInvoiceItem As ParserInvoiceItem = Nothing

        Dim firstTablePart As Boolean = True

        Dim sumLineCount = 0

        ' Rows must be processed in document order, because each position number is the previous
        ' item's number plus one and descriptions attach to the most recent position.
        For Each currentRow In _invoiceItemsTable.Rows

            Dim rowLineType = GetTableRowType(currentRow)

            ' Unknown row shapes never reach here: GetTableRowType throws for them.
            Select Case rowLineType
                Case TableRowLineType.PositionWithProvision
                    parserInvoiceItem = WriteOldAndCreateNewPositionItem(items, parserInvoiceItem, rowLineType, currentRow, firstTablePart)
                Case TableRowLineType.PositionRegular
                    parserInvoiceItem = WriteOldAndCreateNewPositionItem(items, parserInvoiceItem, rowLineType, currentRow, firstTablePart)
                ' A later description row for the same position overwrites the previous additional
                ' description rather than appending to it.
                Case TableRowLineType.PositionAdditionalDescription
                    Dim additionalDescription = currentRow.TableCells.Item("Beschreibung").CellValue.ToString
                    parserInvoiceItem.AdditionalArticleDescription = additionalDescription
                Case TableRowLineType.SumLine
                    sumLineCount += 1
                    ' Example: after sum rows one and two the flag is still true; from the third
                    ' sum row onward, every position is computed as a second-part gross amount.
                    If (sumLineCount >= 3) Then
                        firstTablePart = False
                    End If
            End Select

        Next

        ' The last position is only stored by the helper when a following position starts, so it
        ' has to be added here after the loop.
        If (parserInvoiceItem IsNot Nothing) Then
            items.Add(parserInvoiceItem)
        End If

        Return items

    End Function


    ''' <summary>
    ''' Reads the service period from the first first-page line containing the fixed period phrase,
    ''' taking the first parseable date item as the start and the second as the end. Without such a
    ''' line, the invoice date is used as both start and end.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)

        Dim hasOneMoreTable = True
        Dim hasOneMoreTableStartLineFound = False
        Dim hasOneMoreTableStartLine = CType(Nothing, PDFLine)

        For Each line In FirstPage.Lines
            If line.ToString.Contains("unsere Leistungen für den Zeitraum") Then
                hasOneMoreTableStartLineFound = True
                hasOneMoreTableStartLine = line
                Exit For
            End If
        Next

        If (hasOneMoreTableStartLineFound) Then

            If (hasOneMoreTableStartLineFound = hasOneMoreTable) Then

                Dim dateCount = 0

                Dim fromDate = New Date()
                Dim toDate = New Date()

                ' Items that are not dates are ignored by the empty catch; if only one date is
                ' found, the end date stays at the default Date value.
                For Each item In hasOneMoreTableStartLine.Items
                    Try
                        Dim currentDate = CType(item.Text.Trim, Date)

                        dateCount = dateCount + 1

                        ' A third date on the line is treated as a layout error.
                        Select Case dateCount
                            Case 1
                                fromDate = currentDate
                            Case 2
                                toDate = currentDate
                            Case Else
                                Throw New ConvertInvoiceFailedException(My.Resources.DeliveryHero_TooManyDateSpecificationsMessage)
                        End Select

                    Catch ex As ConvertInvoiceFailedException
                        ' Rethrows the too-many-dates error so that the general catch below does
                        ' not swallow it.
                        Throw
                    Catch ex As Exception

                    End Try

                Next

                Return New List(Of PerformancePeriod) From {New PerformancePeriod(fromDate, toDate)}

            End If

        End If

        ' Reached only when the phrase line was not found; _invoiceDate comes from
        ' GetInvoiceTypeLineIndex.
        Return New List(Of PerformancePeriod) From {New PerformancePeriod(_invoiceDate, _invoiceDate)}

    End Function

    ''' <summary>
    ''' Takes the "Gesamtbetrag" cell of the last table row as the document's gross total.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal

        Dim lastRowIndex = _invoiceItemsTable.Rows.Count - 1
        Dim grossAmount = -1D
        Dim lastRow = CType(Nothing, TableRow)

        ' When the table has fewer than two rows, nothing is read and -1 is returned.
        If (lastRowIndex > 0) Then

            lastRow = _invoiceItemsTable.Rows(lastRowIndex)

            Try
                grossAmount = CType(lastRow.TableCells.Item("Gesamtbetrag").ToString, Decimal)
            Catch ex As Exception
                Throw New ReadInvoiceFailedException(String.Format(My.Resources.DeliveryHero_ErrorInSumLineMessage, lastRow.ToString))
            End Try

        End If

        Return grossAmount

    End Function

    ''' <summary>
    ''' Builds one sum per distinct goods group from the items' own net, gross and VAT amounts, then
    ''' one root sum. The root sum uses summed item net and VAT amounts but takes its gross from the
    ''' table's last row via GetTotalGrossAmount.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)

        Dim sumAmounts = New List(Of ParserSumAmount)

        ' Groups are the goods-group strings set in WriteOldAndCreateNewPositionItem, so at most
        ' one group per table part occurs.
        Dim distinctGoodGroups As List(Of String) = (From currentItem In InvoiceItems Select currentItem.GoodsGroup).Distinct().ToList()

        For Each goodGroup In distinctGoodGroups

            Dim goodGroupItems = (From currentItem In InvoiceItems
                                  Where currentItem.GoodsGroup = goodGroup).ToList()

            Dim netValue = goodGroupItems.Sum(Function(currentItem) currentItem.NetAmount)
            Dim grossValue = goodGroupItems.Sum(Function(currentItem) currentItem.GrossAmount)
            Dim vatValue = goodGroupItems.Sum(Function(currentItem) currentItem.VatAmount)

            Dim sumItems As New List(Of ISumItem)

            For Each item In goodGroupItems
                sumItems.Add(item)

            Next

            Dim currentSumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.GoodGroup, netValue, vatValue, grossValue, sumItems) With {.Name = goodGroup}

            sumAmounts.Add(currentSumAmount)

        Next


        ' Add root level sum

        Dim rootSumAmoutItems = New List(Of ISumItem)

        ' This gross is independent of the item amounts, so the root total can differ from the sum
        ' of the group gross values.
        Dim totalGrossAmount = GetTotalGrossAmount()
        Dim netAmount = CType(0, Decimal)
        Dim vatAmount = CType(0, Decimal)

        For Each item In InvoiceItems
            rootSumAmoutItems.Add(item)
            netAmount += item.NetAmount
            vatAmount += item.VatAmount
        Next

        Dim rootSumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Root, netAmount, vatAmount, totalGrossAmount, rootSumAmoutItems)

        sumAmounts.Add(rootSumAmount)

        Return sumAmounts

    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Returns the text of the first first-page item containing "@", or an empty string if none
    ''' exists; the local variable holds that e-mail text despite its name.
    ''' </summary>
    Private Function GetEmail() As String

        Dim companyName As String

        Dim emailLine = FirstPage.SearchContainingItems("@", False, Forward)

        If emailLine Is Nothing OrElse emailLine.Count = 0 Then
            companyName = ""
        Else
            companyName = emailLine.ElementAt(0).Text
        End If

        Return companyName

    End Function

    ''' <summary>
    ''' Same lookup as GetEmail, but for the first item containing "www".
    ''' </summary>
    Private Function GetWWW() As String

        Dim www As String

        Dim wwwLine = FirstPage.SearchContainingItems("www", False, Forward)

        If wwwLine Is Nothing OrElse wwwLine.Count = 0 Then
            www = ""
        Else
            www = wwwLine.ElementAt(0).Text
        End If

        Return www

    End Function

    ''' <summary>
    ''' The tax rate is the first item to the right of the first "Umsatzsteuer" item in the
    ''' document, divided by 100; for example "19" becomes 0.19.
    ''' </summary>
    Private Function GetTaxRate() As Decimal

        Dim vatRate = CType(0, Decimal)


        Dim vatTextLines = CurrentInvoicePDF.GetNextPDFLineItemsRight("Umsatzsteuer")

        If (vatTextLines Is Nothing OrElse vatTextLines.Count = 0) Then
            Throw New ConvertInvoiceFailedException(My.Resources.DeliveryHero_WordVatNotFoundMessage)
        End If

        Try
            ' A missing label and non-numeric text both abort the conversion, each with its own
            ' message.
            vatRate = CType(vatTextLines(0).Text.Trim, Decimal) / 100D
        Catch ex As Exception
            Throw New ConvertInvoiceFailedException(String.Format(My.Resources.DeliveryHero_ValueInvalidTaxRateMessage, vatTextLines(0).Text))
        End Try

        Return vatRate

    End Function

    ''' <summary>
    ''' Adds the previous item, if any, to the list and builds the next one from the row. Numbering
    ''' starts at 1 and continues from the previous item. The calculation depends on the table part
    ''' and on whether the row has a provision column.
    ''' </summary>
    Private Function WriteOldAndCreateNewPositionItem(allItems As List(Of ParserInvoiceItem), oldItem As ParserInvoiceItem, rowType As TableRowLineType, tableRow As TableRow, isFirstTablePart As Boolean) As ParserInvoiceItem

        ' The caller keeps only the returned item, so the previous one must be added here or it
        ' would be lost.
        If oldItem IsNot Nothing Then
            allItems.Add(oldItem)
        End If

        Dim articleDescription As String = tableRow.TableCells.Item("Beschreibung").ToString

        Dim postNo = 0

        ' Position numbers depend only on the previous item, so the first position row always gets
        ' 1.
        If oldItem Is Nothing Then
            postNo = 1
        Else
            postNo = oldItem.PositionNo + 1
        End If

        Dim taxRate As Decimal = _taxRate
        Dim unitPrice As String = tableRow.TableCells.Item("Umsatz/Preis").ToString
        Dim quantity As String = tableRow.TableCells.Item("Menge").ToString
        Dim position As String = tableRow.TableCells.Item("Gesamtbetrag").ToString

        Dim provision As String = ""

        ' Only five-cell rows have a provision cell, so it is read only for that row type.
        If (rowType = TableRowLineType.PositionWithProvision) Then
            provision = tableRow.TableCells.Item("Provision").ToString
        End If

        ' The four ifs are mutually exclusive; any other row type would leave None and reach the
        ' Case Else error.
        Dim ProvisionAndPartSelection = ProvisionAndPart.None

        If isFirstTablePart AndAlso rowType = TableRowLineType.PositionWithProvision Then
            ProvisionAndPartSelection = ProvisionAndPart.FirstPartWithProvision
        End If

        If isFirstTablePart AndAlso rowType = TableRowLineType.PositionRegular Then
            ProvisionAndPartSelection = ProvisionAndPart.FirstPartNoProvision
        End If

        If Not isFirstTablePart AndAlso rowType = TableRowLineType.PositionRegular Then
            ProvisionAndPartSelection = ProvisionAndPart.SecondPartNoProvision
        End If


        If Not isFirstTablePart AndAlso rowType = TableRowLineType.PositionWithProvision Then
            ProvisionAndPartSelection = ProvisionAndPart.SecondPartWithProvision
        End If

        Dim nettoAmount = CType(0, Decimal)
        Dim unitPriceNetto = CType(0, Decimal)
        Dim vatAmount = CType(0, Decimal)
        Dim quantityWeight = CType(0, Decimal)
        Dim goodGroup As String = ""


        Dim sumIsNetto As Boolean = True


        ' First-part amounts are net; second-part amounts are gross. The sumIsNetto flag tells the
        ' item constructor which of the two values is the base.
        Select Case ProvisionAndPartSelection

            Case ProvisionAndPart.FirstPartNoProvision

                ' Quantity, unit price and total are converted with the current culture's number
                ' format; unparsable text throws a conversion error that is not wrapped here.
                quantityWeight = CType(quantity, Decimal)
                unitPriceNetto = CType(unitPrice, Decimal)
                nettoAmount = CType(position, Decimal)
                vatAmount = nettoAmount * (1 + _taxRate)

                sumIsNetto = True
                goodGroup = "Zwischensumme"

            Case ProvisionAndPart.FirstPartWithProvision

                ' For provision rows, the quantity is the provision percentage as a fraction: for
                ' example "30 %" becomes 0.30, while the provision column's value replaces the
                ' quantity column.
                quantityWeight = CType(provision.Replace("%", "").Trim, Decimal) / 100
                nettoAmount = CType(position, Decimal)
                vatAmount = nettoAmount * (1 + _taxRate)
                unitPriceNetto = CType(unitPrice, Decimal)
                sumIsNetto = True
                goodGroup = "Zwischensumme"

            ' Second-part rows carry only a gross total; no quantity or unit price is read, so
            ' both stay 0.
            Case ProvisionAndPart.SecondPartNoProvision
                vatAmount = CType(position, Decimal)
                ' Gross is converted back to net with the stored rate; for example 119 at a rate
                ' of 0.19 gives 100.
                nettoAmount = vatAmount / (1 + _taxRate)
                sumIsNetto = False
                goodGroup = "Verrechnungsbetrag (brutto)"

            Case ProvisionAndPart.SecondPartWithProvision
                Throw New ConvertInvoiceFailedException(My.Resources.DeliveryHero_ProvisionLineInSecondTableAreaMessage)

            Case Else
                Throw New ConvertInvoiceFailedException(String.Format(My.Resources.DeliveryHero_NoTableAreaFoundMessage, tableRow.ToString))


        End Select

        ' The item expects the rate as a percentage, so 0.19 is passed as 19.
        taxRate = (_taxRate * 100)

        Dim invoiceItem = New ParserInvoiceItem(postNo, taxRate, nettoAmount, vatAmount, sumIsNetto) With {.GoodsGroup = goodGroup, .GroupDescription = goodGroup, .ArticleDescription = articleDescription, .Quantity = quantityWeight, .UnitPriceNet = unitPriceNetto}
        Return invoiceItem

    End Function

    ''' <summary>
    ''' Classifies a row by its cell count: one cell is a description continuation or a sum line,
    ''' depending on the column; four cells from all four named columns are a regular position; five
    ''' cells are a provision position; two or three cells without a description are a sum line.
    ''' Every other shape throws.
    ''' </summary>
    Private Function GetTableRowType(ByVal tableRow As TableRow) As TableRowLineType

        Dim rowLineTyp As TableRowLineType = TableRowLineType.PositionRegular

        Dim cellsCheck As Boolean = False

        ' The code relies on Item returning Nothing for a column name with no cell in the row.
        Select Case tableRow.TableCells.Count

            ' With a single cell at most one of the two checks can match; a lone cell from another
            ' column leaves cellsCheck false and throws.
            Case 1
                If tableRow.TableCells.Item("Beschreibung") IsNot Nothing Then
                    rowLineTyp = TableRowLineType.PositionAdditionalDescription
                    cellsCheck = True
                End If

                If tableRow.TableCells.Item("Gesamtbetrag") IsNot Nothing Then
                    rowLineTyp = TableRowLineType.SumLine
                    cellsCheck = True
                End If

            ' Four cells that do not match the four expected columns are rejected below rather
            ' than parsed.
            Case 4
                If tableRow.TableCells.Item("Beschreibung") IsNot Nothing AndAlso tableRow.TableCells.Item("Menge") IsNot Nothing AndAlso tableRow.TableCells.Item("Umsatz/Preis") IsNot Nothing AndAlso tableRow.TableCells.Item("Gesamtbetrag") IsNot Nothing Then
                    rowLineTyp = TableRowLineType.PositionRegular
                    cellsCheck = True
                End If

            ' Five-cell rows are accepted without checking their column names.
            Case 5
                rowLineTyp = TableRowLineType.PositionWithProvision
                cellsCheck = True

            ' Two or three cells with a description cell are rejected below.
            Case 2, 3
                If tableRow.TableCells.Item("Beschreibung") Is Nothing Then
                    cellsCheck = True
                    rowLineTyp = TableRowLineType.SumLine
                End If

        End Select


        ' Rejecting unknown rows here keeps GetInvoiceItems from building items out of partial
        ' data.
        If Not cellsCheck Then
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_LineTypeUnknownMessage, tableRow.ToString))
        End If

        Return rowLineTyp

    End Function

    ''' <summary>
    ''' Configures and extracts the position table into _invoiceItemsTable. The start header and the
    ''' column layout depend on the voucher type; the end markers are shared. Only credit vouchers
    ''' and invoices are supported.
    ''' </summary>
    Private Sub GetInvoiceItemsTable()

        ' There are 2 types of recipes. The first (normal) contains a provision, the 2nd dont

        Dim tableTerminationSequences As New List(Of TableTerminationSequence)
        Dim tableColumnDescriptions = New List(Of TableColumnDescription)

        ' The two layouts differ in the header text expected for the price column and in the
        ' column positions.
        If _voucherType = Base.VoucherTypeEnum.CreditVoucher Then

            Dim tableTerminationLine = New List(Of String) From {"Beschreibung", "Menge", "Preis", "Gesamtbetrag"}
            Dim tableSequenceLine = New TableSequenceLine(tableTerminationLine, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.OneHit)
            Dim tableSequenceLines = New List(Of TableSequenceLine) From {tableSequenceLine}
            Dim tableTerminationSequence = New TableTerminationSequence(tableSequenceLines, False)
            tableTerminationSequences.Add(tableTerminationSequence)


            tableColumnDescriptions.Add(New TableColumnDescription("Beschreibung", 75, 300))
            tableColumnDescriptions.Add(New TableColumnDescription("Menge", 390, 430, TableColumnDescription.ColumnValueRequirements.Free))
            tableColumnDescriptions.Add(New TableColumnDescription("Umsatz/Preis", 430, 485, TableColumnDescription.ColumnValueRequirements.Free))
            tableColumnDescriptions.Add(New TableColumnDescription("Gesamtbetrag", 487, 550, TableColumnDescription.ColumnValueRequirements.Free))

        ElseIf _voucherType = Base.VoucherTypeEnum.Invoice Then
            Dim tableTerminationLine = New List(Of String) From {"Beschreibung", "Menge", "Umsatz/Preis", "Gesamtbetrag"}
            Dim tableSequenceLine = New TableSequenceLine(tableTerminationLine, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.OneHit)
            Dim tableSequenceLines = New List(Of TableSequenceLine) From {tableSequenceLine}
            Dim tableTerminationSequence = New TableTerminationSequence(tableSequenceLines, False)
            tableTerminationSequences.Add(tableTerminationSequence)


            tableColumnDescriptions.Add(New TableColumnDescription("Beschreibung", 73, 294))
            tableColumnDescriptions.Add(New TableColumnDescription("Menge", 294, 340))
            tableColumnDescriptions.Add(New TableColumnDescription("Umsatz/Preis", 340, 476, TableColumnDescription.ColumnValueRequirements.Free))
            tableColumnDescriptions.Add(New TableColumnDescription("Gesamtbetrag", 476, 529, TableColumnDescription.ColumnValueRequirements.Free))
        Else
            Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceTypeUnknownMessage & _typeLine.Items(0).Text)
        End If

        ' The table ends at either of two end markers: a line with the total label, slash, sum
        ' label and equals sign, or a line with the invoice-sum label.
        Dim tableMaximumTerminationTerminationLine = New List(Of String) From {"Gesamtbetrag", "/", "Summe", "="}
        Dim tableMaximumTerminationTerminationSequenceLine = New TableSequenceLine(tableMaximumTerminationTerminationLine, TableSequenceLine.TableTerminationSequenceSearchMode.OneHit)
        Dim tableMaximumTerminationTerminationSequenceLines = New List(Of TableSequenceLine) From {tableMaximumTerminationTerminationSequenceLine}
        Dim tableMaximumTerminationSequence = New TableTerminationSequence(tableMaximumTerminationTerminationSequenceLines, True)

        Dim tableMaximumTerminationTerminationLineSecondLevel = New List(Of String) From {"Rechnungssumme"}
        Dim tableMaximumTerminationTerminationSequenceLineSecondLevel = New TableSequenceLine(tableMaximumTerminationTerminationLineSecondLevel, TableSequenceLine.TableTerminationSequenceSearchMode.OneHit)
        Dim tableMaximumTerminationTerminationSequenceLinesSecondLevel = New List(Of TableSequenceLine) From {tableMaximumTerminationTerminationSequenceLineSecondLevel}
        Dim tableMaximumTerminationSequenceSecondLevel = New TableTerminationSequence(tableMaximumTerminationTerminationSequenceLinesSecondLevel, True)

        Dim tableMaximumTerminationSequences As New List(Of TableTerminationSequence) From {tableMaximumTerminationSequence, tableMaximumTerminationSequenceSecondLevel}


        ' Any failure of the table reader is rewrapped with its message and stack trace, so
        ' callers only see the reader error type.
        Dim tableDescription = New PDFTable.TableDescription("Positionstabelle", tableTerminationSequences, tableMaximumTerminationSequences, tableColumnDescriptions)

        Try
            _invoiceItemsTable = CurrentInvoicePDF.GetTable(tableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_TableFatalErrorMessage, ex.Message, ex.StackTrace))
        End Try


    End Sub

    ''' <summary>
    ''' Reads the recipient block between the line containing two fixed words and the type line,
    ''' drops single-item lines mentioning "Rechnung", and maps the remaining lines. The first
    ''' becomes the additional name, the second-to-last the street, and the last one the first item
    ''' plus the joined name items.
    ''' </summary>
    Private Function GetRecipientAdress() As ParserAddress


        Dim recipientStartLineIndex As Integer = 0

        ' If no line matches, the start index stays 0 and the block begins at the top of the page.
        For i = 0 To _typeLine.Index - 1

            Dim line = FirstPage.Lines(i)

            If (line.ToString.Contains("Oranienburger") AndAlso line.ToString.Contains("Berlin")) Then
                recipientStartLineIndex = i + 1
                Exit For
            End If

        Next

        ' The block always ends just above the type line.
        Dim lastLineIndexOfReceiver As Integer = _typeLine.Index - 1

        Dim receiptLines = New List(Of PDFLine)


        For i = recipientStartLineIndex To lastLineIndexOfReceiver

            receiptLines.Add(FirstPage.Lines(i))

        Next

        ' At least two lines must remain after the cut, because the last and second-to-last lines
        ' are read without a count check.
        Dim cutReceiptLines = CutOffVoucherType(receiptLines)

        Dim count = cutReceiptLines.Count

        ' The first item of the last line is taken on its own; items 1 to itemTo are joined with
        ' spaces into the name.
        Dim city As String = cutReceiptLines(count - 1).Items(0).Text
        Dim companyName As String = ""

        ' When the last line also contains "Rechnung", its final item is excluded from the name.
        Dim itemTo As Integer = 0
        If cutReceiptLines(count - 1).ToString.Contains("Rechnung") Then
            itemTo = cutReceiptLines(count - 1).Items.Count - 2
        Else
            itemTo = cutReceiptLines(count - 1).Items.Count - 1
        End If


        For i As Integer = 1 To itemTo
            companyName = companyName & cutReceiptLines(count - 1).Items(i).Text.Trim & " "
        Next

        companyName = companyName.Trim

        ' The second-to-last line becomes the street, and the first line the additional name; with
        ' only two lines, the street line is also read as the additional name.
        Dim street As String = cutReceiptLines(count - 2).ToString.Trim
        Dim additionalAddressName As String = cutReceiptLines(0).ToString.Trim


        Dim address = New ParserAddress(AddressTypeEnum.Recipient, additionalAddressName, city, companyName, "", "")
        address.Address = street


        If (cutReceiptLines.Count >= 4) Then
            For i = 2 To cutReceiptLines.Count - 2
                address.AdditionalAddressName += cutReceiptLines(i - 1).ToString + " "
            Next
        End If


        Return address

    End Function

    ''' <summary>
    ''' Filters out lines consisting of a single item whose text contains "Rechnung", keeping all
    ''' other lines in their order.
    ''' </summary>
    Private Function CutOffVoucherType(lines As List(Of PDFLine)) As List(Of PDFLine)
        Dim cutLines = New List(Of PDFLine)

        For Each line In lines
            ' The empty Then branch just skips the matching line.
            If (line.Items.Count = 1 AndAlso line.AllItemsTextToString.Trim.Contains("Rechnung")) Then
            Else
                cutLines.Add(line)
            End If

        Next

        Return cutLines
    End Function

    ''' <summary>
    ''' Finds the token after "bk" in the lowercased, space-split recipient name, or the first token
    ''' of the additional name if "bk" is the last word. If that is not numeric, it looks for "bk"
    ''' in the additional name instead. Returns an empty string when nothing numeric is found.
    ''' </summary>
    Private Function GetStoreNo() As String

        Dim storeNo = ""

        Dim addressLine = _recipientAdress.AddressName.ToLower.Split(New String() {" "}, StringSplitOptions.None).ToList
        Dim additionalAddressLine = _recipientAdress.AdditionalAddressName.ToLower.Split(New String() {" "}, StringSplitOptions.None).ToList


        ' Example: name "shop bk 123" splits into three tokens, "bk" is at index 1, and the store
        ' number is "123".
        Dim bkPosition As Integer = addressLine.IndexOf("bk")

        If (bkPosition > -1) Then
            If (bkPosition + 1 < addressLine.Count) Then
                storeNo = addressLine(bkPosition + 1)
            ElseIf additionalAddressLine.Count > 0 Then
                storeNo = additionalAddressLine(0)

            End If

        End If

        ' A non-numeric candidate is cleared here so that the fallback search below runs.
        If Not IsNumeric(storeNo) Then
            storeNo = ""
        End If


        ' The fallback only looks for a token directly after "bk" in the additional name.
        If storeNo = "" Then

            Dim altBkPosition As Integer = additionalAddressLine.IndexOf("bk")

            If (altBkPosition > -1 AndAlso altBkPosition + 1 < additionalAddressLine.Count) Then
                storeNo = additionalAddressLine(altBkPosition + 1)
            End If

        End If

        If Not IsNumeric(storeNo) Then
            storeNo = ""
        End If

        Return storeNo

    End Function

    ''' <summary>
    ''' An "Erstattungsbetrag" item whose line mentions a transfer means payment by invoice.
    ''' Otherwise, a "Lastschrift" item whose line contains the fixed direct-debit sentence means a
    ''' debit mandate. Anything else stays NotDefined.
    ''' </summary>
    Private Function GetPaymentMethodID() As PaymentMethodEnum

        Dim paymentMethodID = PaymentMethodEnum.NotDefined

        ' Only the first occurrence of each word is checked, so a later line with the expected
        ' wording is not considered.
        Dim paymentItemOverPayment = CurrentInvoicePDF.SearchFirstWordItem("Erstattungsbetrag", False, Forward)

        If paymentItemOverPayment IsNot Nothing AndAlso paymentItemOverPayment.PDFLine.ToString.Contains("überwiesen") Then
            paymentMethodID = PaymentMethodEnum.Invoice
        Else

            Dim paymentItemDebitMandate = CurrentInvoicePDF.SearchFirstWordItem("Lastschrift", False, Forward)

            If paymentItemDebitMandate IsNot Nothing AndAlso paymentItemDebitMandate.PDFLine.ToString.Contains("Wir ziehen den Rechnungsbetrag zum Fälligkeitstermin") Then
                paymentMethodID = PaymentMethodEnum.DebitMandate
            End If

        End If

        Return paymentMethodID

    End Function

    ''' <summary>
    ''' Reads the line just below the line holding the first item to the right of "Beschreibung" on
    ''' the first page; EUR is recognised only when that line's last item is a separate "€" item.
    ''' </summary>
    Private Function GetCurrencyID() As CurrencyEnum

        Dim currencyId As CurrencyEnum = CurrencyEnum.Undefined

        Dim positionTableStartLines = FirstPage.GetNextPDFLineItemsRight("Beschreibung")

        If (positionTableStartLines Is Nothing OrElse positionTableStartLines.Count = 0) Then
            Throw New ConvertInvoiceFailedException(My.Resources.DeliveryHero_StructurePositionTableNotExpectedMessage)
        End If

        ' Index + 1 assumes the header line is followed by at least one more line on the first
        ' page.
        Dim positionTableHeaderLineIndex As Integer = positionTableStartLines(0).PDFLine.Index + 1
        Dim firstPositionItemLine = FirstPage.Lines(positionTableHeaderLineIndex)


        ' Any other last item leaves the currency Undefined rather than failing.
        If (firstPositionItemLine.Items(firstPositionItemLine.Items.Count - 1).Text.Trim = "€") Then
            currencyId = CurrencyEnum.EUR
        End If

        Return currencyId

    End Function

    ''' <summary>
    ''' Two labels are supported. If the type line starts with the combined label, the number is
    ''' item 1; otherwise, as in "Rechnung", "Nr.:", number, the number is item 2.
    ''' </summary>
    Private Function GetInvoiceNo() As String

        Dim invoiceNo As String = ""

        Dim newRechnungsNoStyle As String = _typeLine.Items(0).ToString.Trim.ToLower

        ' The comparison is on the lowercased, trimmed first item, so letter case in the label
        ' does not matter.
        If (newRechnungsNoStyle = "rechnungsnr.:") Then
            invoiceNo = _typeLine.Items(1).ToString.Trim
        Else
            invoiceNo = _typeLine.Items(2).ToString.Trim
        End If

        Return invoiceNo

    End Function

    ''' <summary>
    ''' Finds the first first-page line with the date label and accepts it as the type line only if
    ''' it carries one of the two number labels and has at least five items. Returns its index and
    ''' sets _invoiceDate, or returns -1 when the shape does not match.
    ''' </summary>
    Friend Function GetInvoiceTypeLineIndex() As Integer

        Dim isValid = True
        Dim typeLineNo As Integer = -1

        Dim docTypeItem = FirstPage.SearchContainingItems("Rechnungsdatum:", False, Forward)

        If (docTypeItem Is Nothing OrElse docTypeItem.Count = 0) Then
            Throw New ConvertInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)
        End If

        Dim typeLine = docTypeItem(0).PDFLine

        Dim hasValidNumberStringNr = False
        Dim hasValidNumberString = False

        ' The number label can be either the second item, after a separate word, or the first item
        ' as a combined label.
        If typeLine.Items.Count >= 2 AndAlso typeLine.Items(1).Text.Trim.ToLower = "nr.:" Then
            hasValidNumberStringNr = True
        End If

        If typeLine.Items.Count >= 2 AndAlso typeLine.Items(0).Text.Trim.ToLower = "rechnungsnr.:" Then
            hasValidNumberString = True
        End If

        If Not hasValidNumberStringNr AndAlso Not hasValidNumberString Then
            isValid = False
        End If

        If isValid Then

            ' Five items are the minimum needed for the type, label, number, date label and date
            ' layout read elsewhere.
            If Not typeLine.Items.Count >= 5 Then
                isValid = False
            End If

        End If


        If isValid Then

            Try

                ' The date is expected as the line's last item; CDate uses the current culture's
                ' date format.
                _invoiceDate = CDate(typeLine.Items(typeLine.Items.Count - 1).Text)
                typeLineNo = typeLine.Index

            Catch ex As Exception

                ' Compares with the default Date value, which GetInvoiceDate returns when its own
                ' parse fails; in that case the conversion is aborted, otherwise the fallback date
                ' is used.
                If GetInvoiceDate() = Nothing Then
                    isValid = False
                    Throw New ConvertInvoiceFailedException(String.Format(My.Resources.General_InvoiceNoStringNotFoundMessage & vbNewLine & typeLine.Items(typeLine.Items.Count - 1).Text))
                Else
                    _invoiceDate = GetInvoiceDate()
                    typeLineNo = typeLine.Index
                End If

            End Try

        End If

        Return typeLineNo

    End Function


    ''' <summary>
    ''' Parses the text after the first colon of the first date-label item; a failed parse is
    ''' swallowed and the default Date is returned.
    ''' </summary>
    Private Function GetInvoiceDate() As Date

        Dim invoiceDate = New Date()

        Dim item = FirstPage.SearchContainingItems("Rechnungsdatum:", False, Forward)

        If (item IsNot Nothing) Then
            Try
                ' The label item is used here, so this only succeeds when the date is stored
                ' inside that item after the colon.
                invoiceDate = CDate(item.ElementAt(0).Text.Substring(item.ElementAt(0).Text.IndexOf(":") + 1))
            Catch ex As Exception

            End Try
        End If

        Return invoiceDate

    End Function


    ''' <summary>
    ''' Returns two voucher file entries, original and processed, both naming the current file
    ''' without its directory path.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)

        Dim fileName = CType(IO.Path.GetFileName(_currentFileName), String)
        Dim voucherFile = New VoucherFile(EM3Invoice.VoucherFileTypes.OriginalFile, fileName)

        Dim voucherFiles = New List(Of VoucherFile) From {voucherFile}

        Dim voucherFileProcessed = New VoucherFile(EM3Invoice.VoucherFileTypes.ProcessedFile, IO.Path.GetFileName(_currentFileName))
        voucherFiles.Add(voucherFileProcessed)

        Return voucherFiles

    End Function

#End Region

End Class
