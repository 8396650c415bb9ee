' Reads a Facebook/Meta advertising invoice PDF and turns it into the header, address, item,
' period and sum values the base PdfParser asks for through its overridden getters. Init caches
' the first and last pages, derives a horizontal split coordinate from the "USt" word on the last
' page and extracts the item table, and the other getters read those cached values. The sender
' address is taken from text left of the split and the billing address from text right of it.
' GetBillingAddresses also fills the delivery list, so GetDeliveryAddresses returns Nothing until
' billing addresses have been read. Item gross amounts are summed and compared with the total read
' from the first page.
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Public Class Facebook
    Inherits PdfParser

    Dim _firstPage As PDFPage = Nothing
    Dim _lastPage As PDFPage = Nothing
    ''' <summary>
    ''' Horizontal coordinate 10 units left of the "USt" word on the last page; sender address items
    ''' must lie left of it and billing address items right of it.
    ''' </summary>
    Dim _splitBound As Decimal = Nothing

    Private ReadOnly _taxRate As Decimal = Nothing
    Dim _itemsTable As Ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing

    Dim _currentFileName As String = ""

    ''' <summary>
    ''' Converts the percent value in _taxRate into a fraction for the item arithmetic, e.g. 19
    ''' becomes 0.19, while the raw percent is what is passed to ParserInvoiceItem.
    ''' </summary>
    Private ReadOnly Property TaxRate As Decimal
        Get
            Return _taxRate / 100
        End Get
    End Property

    ''' <summary>
    ''' Filled only by GetBillingAddresses and handed out unchanged by GetDeliveryAddresses.
    ''' </summary>
    Dim _deliveryAddressList As List(Of ParserAddress) = Nothing
    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward


    ''' <summary>
    ''' The pages must be cached before GetSplitBound and GetItemsTable run, because both read
    ''' LastPage or CurrentInvoicePDF; a missing "USt" word or a failed table read makes Init throw
    ''' ReadInvoiceFailedException.
    ''' </summary>
    Protected Overloads Overrides Sub Init(ByVal currentFileName As String, ByVal currentPDF As PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        _firstPage = CurrentInvoicePDF.Pages.Item(0)
        _lastPage = CurrentInvoicePDF.Pages.Item(CurrentInvoicePDF.Pages.Count - 1)

        _splitBound = GetSplitBound()

        _itemsTable = GetItemsTable()
    End Sub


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


    Protected Overrides ReadOnly Property InvoiceTypeName As String = "Facebook/Meta"

    Protected Overrides ReadOnly Property InvoiceTypeId As Integer = 22
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)

        Get
            Return New List(Of EM3MappingType) _
            From {
                EM3MappingType.InvoiceTypeId,
                EM3MappingType.InvoiceTypeName,
                EM3MappingType.IsInvoice,
                EM3MappingType.HeadInformation,
                EM3MappingType.VoucherFiles,
                EM3MappingType.PerformancePeriod,
                EM3MappingType.InvoiceItems,
                EM3MappingType.TotalGrossAmount,
                EM3MappingType.SenderAddresses,
                EM3MappingType.BillingAddresses,
                EM3MappingType.BankDetails,
                EM3MappingType.SumAmounts,
                EM3MappingType.DeliveryAddresses
            }
        End Get
    End Property

    Protected Overrides Function IsInvoice(ByVal parsedPDF As PDF) As Boolean
        Try
            For checkFacebookCount = 8 To 11
                If parsedPDF.Pages.Item(0).Lines.Item(checkFacebookCount).Items.Item(0).Text = "Produktart" Then
                    If parsedPDF.Pages.Item(0).Lines.Item(checkFacebookCount + 1).Items.Item(0).Text = "Facebook" Then
                        Return True
                    ElseIf parsedPDF.Pages.Item(0).Lines.Item(checkFacebookCount + 1).Items.Item(0).Text = "Meta" AndAlso
                        parsedPDF.Pages.Item(0).Lines.Item(checkFacebookCount + 1).Items.Item(1).Text = "ads" Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Searches the last page backwards for the first "USt" word and moves 10 units left of its
    ''' left edge, e.g. a left edge of 300 gives a split bound of 290.
    ''' </summary>
    Private Function GetSplitBound() As Decimal
        Dim _usLine As PDFLineItem
        Dim _vatIdStart As Decimal

        _usLine = LastPage.SearchFirstWordItem("USt", False, Backward)
        If _usLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)

        _vatIdStart = _usLine.LeftBound - 10
        Return _vatIdStart

    End Function

    ''' <summary>
    ''' The voucher type stays Unknown and the language is fixed to "Deutsch"; each helper throws
    ''' ReadInvoiceFailedException when its value is missing, so the header fails as a whole.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim voucherType = VoucherTypeEnum.Unknown
        Dim currencyID = GetCurrencyID()
        Dim invoiceDate = GetInvoiceDate()
        Dim invoiceNo = GetInvoiceNo()
        Return New HeadInformation(invoiceNo, invoiceDate, currencyID, voucherType) With {.Language = "Deutsch", .PaymentMethodID = GetPaymentMethod()}
    End Function

    ''' <summary>
    ''' Both words are checked on the first page only; "Überweisung" is tested second, so when both
    ''' appear the result is BankTransfer.
    ''' </summary>
    Private Function GetPaymentMethod() As PaymentMethodEnum
        Dim paymentMethod = PaymentMethodEnum.Unknown
        If GetContainingString("Lastschrift") Then paymentMethod = PaymentMethodEnum.DirectDebit
        If GetContainingString("Überweisung") Then paymentMethod = PaymentMethodEnum.BankTransfer
        Return paymentMethod
    End Function


    ''' <summary>
    ''' Holt bei allen Adressen verschiedene überprüfte Information des für Rechnungssteller, Rechnungsadresse und Lieferadressen bereitgestellten Adressdatensatz eines Dokumentes.
    ''' </summary>
    ''' <param name="currentInvoicePDF">PDF-Dokument des Rechnungssteller-Adressdatensatzes.</param>
    ''' <returns>Sortierte List(Of ParserAddress) des dedizierten Adressdatensatzes.</returns>
    ''' <remarks>Eine Fehlermeldung wird zurückgegeben falls die Adressinformationen nicht gefunden werden.</remarks>
    Protected Overrides Function GetPdfSenderAddresses(ByVal currentInvoicePDF As PDF) As List(Of ParserAddress)

        Dim senderAddresses As New List(Of ParserAddress)()
        Dim vatIdSender As String = Nothing
        Try
            ' Takes the third item to the right of "VAT" (searching backward) and uses the whole
            ' line of that item, stripping the "VAT Reg. No. " prefix and the word
            ' "Originalrechnung". Fewer than three items raises an index error here.
            Dim _vatIdSenderLine = LastPage.GetNextPDFLineItemsRight("VAT", Backward)
            If _vatIdSenderLine Is Nothing OrElse _vatIdSenderLine.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
            vatIdSender = _vatIdSenderLine(2).PDFLine.ToString.Replace("VAT Reg. No. ", "").Replace("Originalrechnung", "").Trim
        Catch ex As Exception
            ' This catch also wraps the exception thrown above, so every failure here reaches the
            ' caller as ReadInvoiceFailedException with the locating message in front of the
            ' original text.
            Throw New ReadInvoiceFailedException(My.Resources.General_InterruptionWhileLocatingVatIdMessage & ex.Message)
        End Try


        'Sendeadresse = Rechnungsadresse

        Dim _initialLineAddress = LastPage.SearchContainingItems("Originalrechnung", True, Backward)
        ' The address block runs vertically from the top of the "Originalrechnung" line down to
        ' the bottom of the last "€" word on the page; GetLines takes the lower bound first.
        If _initialLineAddress Is Nothing OrElse _initialLineAddress.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotDividedMessage)
        End If
        Dim _addressTop = _initialLineAddress(0).UpperBound
        Dim _currencyItem = LastPage.SearchFirstWordItem("€",, Backward)
        If _currencyItem Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotDividedMessage)
        End If
        Dim _addressBottom = _currencyItem.LowerBound
        Dim _leftBound = _splitBound
        Dim senderLines = LastPage.GetLines(_addressBottom, _addressTop)
        If senderLines Is Nothing OrElse senderLines.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotDividedMessage)
        End If

        Dim _receiverList As New List(Of String)()
        For Each line In senderLines
            Dim lineText As String = ""
            For Each item In line.Items
                Dim _caseFound As Boolean = False
                ' Keeps only items whose left edge lies at least 10 units left of the split bound,
                ' i.e. at least 20 units left of "USt"; with a split bound of 290, an item at 280
                ' is kept and one at 285 is not.
                If item.LeftBound <= _leftBound - 10 Then
                    _caseFound = True
                End If

                If _caseFound = True Then
                    lineText = lineText & item.Text & " "
                    _caseFound = False
                End If

            Next

            ' Lines with no left-column item are dropped, so the indexes used below count only
            ' non-empty lines; each kept text ends with a trailing space.
            If Not lineText = "" Then _receiverList.Add(lineText)
        Next

        If _receiverList Is Nothing OrElse _receiverList.Count < 3 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)

        ' The first three kept lines are taken as the name, the line stored in Address, and the
        ' city-and-postcode line.
        Dim sender As String = _receiverList(0)
        Dim senderCompany As String = _receiverList(1)

        ' Splits on spaces and commas with empty parts removed, and reads the city first and the
        ' postcode second, e.g. "Cityname 12 " gives city "Cityname" and postcode "12". This is
        ' the reverse of the order used for the billing address.
        Dim _senderAddressLine = _receiverList(2).Split({" "c, ","c}, StringSplitOptions.RemoveEmptyEntries).ToList()
        If _senderAddressLine Is Nothing OrElse _senderAddressLine.Count < 2 Then Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_PostcodeAndCityNotFoundMessage)
        Dim senderCity As String = _senderAddressLine(0)
        Dim senderPostcode As String = _senderAddressLine(1)


        Dim sendingParserAddress As New ParserAddress(AddressTypeEnum.Sender, sender, senderPostcode, senderCity.Trim, "", vatIdSender) With {
            .Address = senderCompany}
        senderAddresses.Add(sendingParserAddress)
        Return senderAddresses

    End Function


    ''' <summary>
    ''' Holt bei Rechnungsadressen verschiedene überprüfte Information des für Rechnungssteller, Rechnungsadresse und Lieferadressen bereitgestellten Adressdatensatz eines Dokumentes.
    ''' </summary>
    ''' <returns>Sortierte List(Of ParserAddress) des dedizierten Adressdatensatzes.</returns>
    ''' <remarks>Eine Fehlermeldung wird zurückgegeben falls die Adressinformationen nicht gefunden werden.</remarks>
    Protected Overloads Overrides Function GetBillingAddresses() As List(Of ParserAddress)

        Dim billingParserAddresses As New List(Of ParserAddress)(),
        sender As String = Nothing,
        senderCompany As String = Nothing,
        senderPostcode As String = Nothing,
        senderCity As String = Nothing


        ' Same block as the sender address, but the top edge comes from the
        ' "Registrierungsnummer:" line instead of "Originalrechnung".
        Dim _initialLineAddress = LastPage.SearchContainingItems("Registrierungsnummer:", True, Backward)
        If _initialLineAddress Is Nothing OrElse _initialLineAddress.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotDividedMessage)
        End If
        Dim _addressTop = _initialLineAddress(0).UpperBound
        Dim _currencyItem = LastPage.SearchFirstWordItem("€",, Backward)
        If _currencyItem Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotDividedMessage)
        End If
        Dim _addressBottom = _currencyItem.LowerBound
        Dim rightBound As Decimal = _splitBound
        Dim senderLines = LastPage.GetLines(_addressBottom, _addressTop)
        If senderLines Is Nothing OrElse senderLines.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotDividedMessage)
        End If

        Dim _receiverList As New List(Of String)()
        For Each line In senderLines
            Dim lineText As String = ""
            For Each item In line.Items
                Dim _caseFound As Boolean = False
                ' Keeps items starting at or right of split bound minus 10, e.g. 280 or more for a
                ' split bound of 290, so an item at exactly that coordinate satisfies both this
                ' filter and the sender filter.
                If item.LeftBound >= rightBound - 10 Then
                    _caseFound = True
                End If

                If _caseFound = True Then
                    lineText = lineText & item.Text & " "
                    _caseFound = False
                End If

            Next

            If Not lineText = "" Then _receiverList.Add(lineText)
        Next

        If _receiverList Is Nothing OrElse _receiverList.Count < 3 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)

        sender = _receiverList(0)
        senderCompany = _receiverList(1)
        ' Splits on single spaces only and reads postcode then city, so "12345 Town " gives
        ' postcode "12345" and city "Town", while a two-word city keeps only its first word.
        Dim _senderAddressLine = _receiverList(2).Split(" "c).ToList()
        If _senderAddressLine Is Nothing OrElse _senderAddressLine.Count < 2 Then Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_PostcodeAndCityNotFoundMessage)
        senderPostcode = _senderAddressLine(0)
        senderCity = _senderAddressLine(1)

        Dim billingParserAddress As New ParserAddress(AddressTypeEnum.Billing, sender, senderPostcode, senderCity.Trim, "", "") With {
            .Address = senderCompany
        }
        billingParserAddresses.Add(billingParserAddress)

        ' The billing values are reused as the only delivery address and stored for
        ' GetDeliveryAddresses, which makes this method a precondition for that one.
        Dim deliveredParserAddress As New ParserAddress(AddressTypeEnum.DeliveredTo, sender, senderPostcode, senderCity.Trim, "", "") With {
            .Address = senderCompany
        }
        _deliveryAddressList = New List(Of ParserAddress)({deliveredParserAddress})

        Return billingParserAddresses

    End Function

    ''' <summary>
    ''' Scans first-page lines containing "von" and "bis" in any case, reads item 1 as the start and
    ''' item 4 as the end with commas removed, and keeps the earliest start and latest end. Date
    ''' Nothing (Date.MinValue) marks an unset value, so with no matching line both ends of the
    ''' period stay at that value.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim _start As Date = Nothing
        Dim _end As Date = Nothing
        Dim firstDate As Date = Nothing
        Dim lastDate As Date = Nothing


        For Each parserLine In FirstPage.Lines
            If parserLine.ToString.ToLower.Contains("von") AndAlso parserLine.ToString.ToLower.Contains("bis") Then
                With parserLine
                    ' CDate parses with the current culture; a line with fewer than five items
                    ' throws here, and that exception is not caught in this method.
                    _start = CDate(.Items.Item(1).Text.Replace(",", ""))
                    _end = CDate(.Items.Item(4).Text.Replace(",", ""))
                    If firstDate = Nothing Then
                        firstDate = _start
                    End If
                    If lastDate = Nothing Then
                        lastDate = _end
                    End If
                    If Not _start = Nothing AndAlso _start < firstDate Then
                        firstDate = _start
                    End If
                    If Not _end = Nothing AndAlso _end > lastDate Then
                        lastDate = _end
                    End If
                End With
            End If
        Next

        Dim performancePeriod = New PerformancePeriod(firstDate, lastDate)
        Return New List(Of PerformancePeriod) From {performancePeriod}
    End Function


    ''' <summary>
    ''' Rows without "€" that have a Description set the current item name and raise the position
    ''' number; each following row with an Amount becomes an item carrying that name and number.
    ''' Period rows, impression rows and link-click rows are skipped first so they change neither
    ''' value.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim invoiceItems As New List(Of ParserInvoiceItem)

        Dim _itemName As String = ""
        Dim _positionCount As Integer = 0
        Try

            ' If the table is Nothing, the resulting error is caught below and reported as items
            ' not found.
            For Each _tableRow In _itemsTable.Rows
                If (_tableRow.ToString.Contains("Von") AndAlso _tableRow.ToString.Contains("bis")) = True _
                    Or _tableRow.ToString.Contains("Impressionen") _
                    Or _tableRow.ToString.Contains("Link-Klicks") Then
                    Continue For
                End If

                If Not _tableRow.ToString.Contains("€") Then
                    If _tableRow.TableCells.Item("Description")?.CellValue IsNot Nothing Then
                        _itemName = _tableRow.TableCells.Item("Description").ToString.Trim
                        _positionCount += 1
                    End If
                End If

                ' An error in one row, such as an amount CDec cannot parse, is swallowed, so that
                ' row simply adds no item; the checksum below then usually fails.
                Try


                    If _tableRow.TableCells.Item("Amount")?.CellValue IsNot Nothing Then

                        Dim _amountNet = CDec(_tableRow.TableCells.Item("Amount").CellValue.Trim)
                        ' For example, a net amount of 100 with a 19 percent rate gives tax 19 and
                        ' gross 119; quantity is fixed at 1, so the unit price equals the net
                        ' amount.
                        Dim _taxAmount = _amountNet * TaxRate
                        Dim _amountGross = _amountNet + _taxAmount
                        Dim singleInvoiceItem = New ParserInvoiceItem(_positionCount, _taxRate, _amountNet, _amountGross, True)
                        singleInvoiceItem.ArticleDescription = _itemName
                        singleInvoiceItem.UnitPriceNet = _amountNet
                        singleInvoiceItem.Quantity = 1

                        invoiceItems.Add(singleInvoiceItem)
                    End If
                Catch
                End Try
            Next

        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsNotFoundMessage & vbCrLf & ex.Message)
        End Try

        ' Compares decimals exactly, so any rounding difference between the summed item gross
        ' amounts and the total raises the checksum error.
        If invoiceItems.Sum(Function(e) e.GrossAmount) <> GetTotalGrossAmount() Then
            Throw New ReadInvoiceFailedException(My.Resources.General_CheckSumErrorMessage)
        End If


        Return invoiceItems
    End Function


    ''' <summary>
    ''' Collects first-page items that contain a comma and takes the second one as the total, parsed
    ''' by CDec with the current culture. With only one candidate the index error is wrapped as the
    ''' fatal gross amount message.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Dim totalSum As Decimal = Nothing
        Try
            'komma als punkt
            Dim _totalSumCandidates = _firstPage.SearchContainingItems(",")
            If _totalSumCandidates Is Nothing OrElse _totalSumCandidates.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
            totalSum = CDec(_totalSumCandidates(1).Text.Trim())
        Catch ex As ReadInvoiceFailedException
            ' Our own exception passes through unchanged rather than being wrapped a second time.
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_FatalErrorGrossAmountMessage & vbCrLf & ex.Message)
        End Try
        Return totalSum
    End Function


    ''' <summary>
    ''' Builds a single invoice-level sum from the parsed items and the total; net is set equal to
    ''' gross and the tax stays 0, the default Decimal value.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        'Init Variables
        Dim _sumItemList As New List(Of ISumItem)()
        For Each invoiceItem In InvoiceItems
            _sumItemList.Add(invoiceItem)
        Next
        Dim _sumAmountGross = GetTotalGrossAmount()
        Dim _sumAmountNet = _sumAmountGross
        Dim _sumAmountTax As Decimal = Nothing
        Dim sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Invoice, _sumAmountNet, _sumAmountTax, _sumAmountGross, _sumItemList)
        Return (New List(Of ParserSumAmount) From {sumAmount})
    End Function


    ''' <summary>
    ''' Both entries carry the same file name, one typed as structured and one as unstructured data.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim xmlInvoiceFile = New VoucherFile(EM3Invoice.VoucherFileTypes.StructuredData, IO.Path.GetFileName(_currentFileName))
        Dim pdfInvoiceFile = New VoucherFile(EM3Invoice.VoucherFileTypes.UnstructuredData, IO.Path.GetFileName(_currentFileName))
        Return New List(Of VoucherFile) From {xmlInvoiceFile, pdfInvoiceFile}
    End Function
    ''' <summary>
    ''' The table starts after a line containing "Kampagnen" and ends at a line with either form of
    ''' the issuing company's name. Its three columns are cut by x ranges 49–290, 291–499 and
    ''' 500–560, and GetInvoiceItems looks cells up by these column names.
    ''' </summary>
    Private Function GetItemsTable() As Ixnovia.Formats.PDF.Reader.PDFTable.Table
        Dim resultTable As Ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing
        Dim headerTerminationSequence = New List(Of TableTerminationSequence)()
        headerTerminationSequence.Add(CreateTableTerminationSequence({"Kampagnen"}, TableSequenceLine.TableTerminationSequenceSearchMode.AnywhereInLine, False))


        Dim footerTerminationSequence = New List(Of TableTerminationSequence)

        footerTerminationSequence.Add(CreateTableTerminationSequence({"Facebook", "Ireland", "Limited"}, TableSequenceLine.TableTerminationSequenceSearchMode.AnywhereInLine, False))
        footerTerminationSequence.Add(CreateTableTerminationSequence({"Meta", "Platforms", "Ireland", "Limited"}, TableSequenceLine.TableTerminationSequenceSearchMode.AnywhereInLine, False))

        Dim columnList = New List(Of TableColumnDescription)


        columnList.Add(New TableColumnDescription("Description", 49, 290, TableColumnDescription.ColumnValueRequirements.None))
        columnList.Add(New TableColumnDescription("Impression", 291, 499, TableColumnDescription.ColumnValueRequirements.None))
        columnList.Add(New TableColumnDescription("Amount", 500, 560, TableColumnDescription.ColumnValueRequirements.None))


        Dim posTableDescription As New Ixnovia.Formats.PDF.Reader.PDFTable.TableDescription("Positionstabelle", headerTerminationSequence, footerTerminationSequence, columnList)

        Try
            resultTable = CurrentInvoicePDF.GetTable(posTableDescription)
        Catch ex As Exception
            ' The stack trace, not the message, is appended to the error text.
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage & vbCrLf & ex.StackTrace)
        End Try

        Return resultTable
    End Function
    ''' <summary>
    ''' Joins the first page's lines with spaces and does a case-sensitive substring test, so text
    ''' on later pages is never found.
    ''' </summary>
    Private Function GetContainingString(ByVal searchText As String) As Boolean

        Dim result As Boolean = False

        Dim pageText As String
        pageText = ""

        For Each item In FirstPage.Lines
            pageText = pageText + item.ToString + " "
        Next

        If pageText.Contains(searchText) = True Then
            result = True
        End If

        Return result

    End Function
    Private Function GetInvoiceNo() As String
        Dim invoiceNo As String

        Try
            Dim _lineItems = FirstPage.GetNextPDFLineItemsRight("Rechnungsnummer", Backward)
            If _lineItems IsNot Nothing AndAlso _lineItems.Any Then
                invoiceNo = _lineItems.Item(0).Text
                Return invoiceNo
            End If
        Catch ex As Exception

        End Try

        Try
            For j = 6 To 9
                If FirstPage.Lines(j).Items(0).Text = "Transaktions-ID" Then
                    invoiceNo = FirstPage.Lines(j + 1).Items(0).Text
                    Return invoiceNo
                End If

            Next
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        ' Reached when neither pattern matched, so a missing number always ends in
        ' ReadInvoiceFailedException rather than Nothing.
        Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
    End Function

    ''' <summary>
    ''' Reads the first item of the fourth first-page line, removes commas and parses it with CDate.
    ''' An OverflowException adds the raw text to the message, our own exceptions pass through, and
    ''' anything else gets the generic invalid-date message.
    ''' </summary>
    Private Function GetInvoiceDate() As Date
        Dim invoiceDate As Date = Nothing
        Dim _invoiceDateValue As String = ""
        'Invoicedate

        Try
            Dim _date = FirstPage.Lines.Item(3).Items
            If _date Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_TechnicalErrorMessage)
            If _date.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)

            _invoiceDateValue = _date(0).Text.Replace(",", "")
            invoiceDate = CDate(_invoiceDateValue)
        Catch ex As OverflowException
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage & vbCrLf & _invoiceDateValue)
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage)
        End Try
        Return invoiceDate
    End Function

    ''' <summary>
    ''' Reads the item right of the first-page "€" and normalizes it, e.g. "(EUR)" becomes "eur" and
    ''' maps to Euro. Any other text returns Unknown without error, while a missing "€" or any other
    ''' failure is reported as the amounts-not-found message.
    ''' </summary>
    Private Function GetCurrencyID() As CurrencyEnum

        Dim currencySymbol As String = "", currencyID As CurrencyEnum = CurrencyEnum.Unknown
        Try
            Dim _currencyCandidates = FirstPage.GetNextPDFLineItemsRight("€")
            If _currencyCandidates Is Nothing OrElse _currencyCandidates.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_TechnicalErrorMessage)
            currencySymbol = _currencyCandidates(0).Text.Replace("(", "").Replace(")", "").Trim.ToLower()

            If currencySymbol = "eur" Then
                currencyID = CurrencyEnum.Euro
            End If
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_SearchStringAmountsNotFoundMessage)
        End Try

        Return currencyID

    End Function


    ''' <summary>
    ''' Holt verschiedene überprüfte Information des für Rechnungssteller, Rechnungsadresse und Lieferadressen bereitgestellten Adressdatensatz eines Dokumentes.
    ''' </summary>
    ''' <returns>Sortierte List(Of ParserAddress) des dedizierten Adressdatensatzes.</returns>
    ''' <remarks>Eine Fehlermeldung wird zurückgegeben falls die Adressinformationen nicht gefunden werden.</remarks>
    Protected Overloads Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        ' Returns Nothing until GetBillingAddresses has run; each billing call replaces the list
        ' with a new one-element list.
        Return _deliveryAddressList
    End Function


End Class
