' Reads one invoice layout from a parsed PDF and turns it into head data, supplier, billing and
' delivery addresses, a monthly performance period, invoice items and totals. Init must run first:
' it caches the first and last page, reads the tax rate and picks the item table, and the item
' table choice also decides whether item amounts are treated as gross or net. Most other methods
' find a text label on the first page and then read the items to the right of it or the lines a
' fixed distance below it. Lookup failures surface as ReadInvoiceFailedException carrying a
' resource message, while a few optional fields fall back to empty or default values instead.
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports EM3.V2.Base
Imports System.IO


''' <summary>
''' Supplies the format-specific overrides of PdfParser; all state below is filled per document by
''' Init.
''' </summary>
Public Class Telekom2
    Inherits PdfParser

    ''' <summary>
    ''' Cached by Init; Nothing until Init has run, so every first-page lookup depends on Init
    ''' having been called.
    ''' </summary>
    Private _firstPage As PDFPage = Nothing
    Private _lastPage As PDFPage = Nothing
    Private ReadOnly _fileName As String = ""
    ''' <summary>
    ''' Holds the rate as a percentage (for example 19), not as a fraction; the Decimal Nothing
    ''' initialiser means 0.
    ''' </summary>
    Private _taxRate As Decimal = Nothing
    ''' <summary>
    ''' The table chosen by GetItemsTable; GetInvoiceItems reads its rows by the column names
    ''' defined in the GetItemsTable* methods.
    ''' </summary>
    Private _itemsTable As Table = Nothing
    Private ReadOnly _status As EM3Invoice.InvoiceStatus = Nothing
    Private ReadOnly _additionalInfo As String = ""
    Private ReadOnly _originalFileName As String = ""
    Private _currentFileName As String = ""
    ''' <summary>
    ''' True only when the gross-header table variant matched, so that each item's Amount column is
    ''' read as a gross price.
    ''' </summary>
    Private _isGross As Boolean = False

    ''' <summary>
    ''' The order matters: _isGross is reset before GetItemsTable so that a flag from an earlier
    ''' document cannot survive, and both GetInvoiceTaxRate and GetItemsTable throw when nothing is
    ''' found, which makes Init itself fail for unsupported documents.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPdf As Ixnovia.Formats.PDF.Reader.PDF)
        MyBase.Init(currentFileName, currentPdf)
        ' Kept for GetVoucherFiles, which registers this file name.
        _currentFileName = currentFileName

        _firstPage = CurrentInvoicePDF.Pages.First()
        _lastPage = CurrentInvoicePDF.Pages.Last()
        _isGross = False
        _taxRate = GetInvoiceTaxRate()
        GetItemsTable()
    End Sub

    ''' <summary>
    ''' Converts the stored percentage to a fraction, e.g. 19 becomes 0.19, for the net-to-gross
    ''' step in GetInvoiceItems.
    ''' </summary>
    Private ReadOnly Property TaxRate As Decimal
        Get
            Return _taxRate / 100
        End Get
    End Property

    ''' <summary>
    ''' Shorthands for the reader's search direction, passed to the line-item searches below.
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
    Protected Overrides ReadOnly Property InvoiceTypeName As String = "Telekom"
    Protected Overrides ReadOnly Property InvoiceTypeId As Integer = 17
    ''' <summary>
    ''' A new list is built on every access; it lists the mapping types declared for this format.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {
                EM3MappingType.AddressStreet,
                EM3MappingType.AddressPlz,
                EM3MappingType.AddressCity,
                EM3MappingType.AddressWebsite,
                EM3MappingType.AddressName,
                EM3MappingType.AddressVatId,
                EM3MappingType.AddressAdditionalInfo,
                EM3MappingType.AddressBillingAddress,
                EM3MappingType.AddressIBAN,
                EM3MappingType.AddressDeliveryAddress,
                EM3MappingType.AddressPlz,
                EM3MappingType.AddressCity,
                EM3MappingType.AddressName,
                EM3MappingType.AddressStreet,
                EM3MappingType.AddressBillingAddress,
                EM3MappingType.InvoiceNetto,
                EM3MappingType.InvoiceGross,
                EM3MappingType.InvoiceDate,
                EM3MappingType.InvoiceNo,
                EM3MappingType.InvoiceTaxRate,
                EM3MappingType.InvoiceMwst,
                EM3MappingType.InvoiceLanguage,
                EM3MappingType.InvoicePaymentMethod,
                EM3MappingType.InvoiceStoreNo,
                EM3MappingType.InvoiceItemCode,
                EM3MappingType.InvoiceItemProductDescription,
                EM3MappingType.InvoiceItemUnitPriceNet,
                EM3MappingType.SumAmountNet,
                EM3MappingType.SumAmountGross,
                EM3MappingType.SumAmountGrossItemSum
            }
        End Get
    End Property

    ''' <summary>
    ''' Accepts a PDF only if the first five lines of page 0 contain an item equal to the sender
    ''' keyword and no item equal to "seite", both compared trimmed and lowercased.
    ''' </summary>
    Protected Overrides Function IsInvoice(ParsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
        Dim result As Boolean

        Try
            Dim l As New List(Of PDFLineItem)
            ' Indexes 0 to 4 inclusive, i.e. five lines; a page with fewer lines throws, and the
            ' catch turns that into False.
            For x As Integer = 0 To 4
                l.AddRange(ParsedPDF.Pages(0).Lines(x).Items)
            Next
            If Not l.Any(Function(e) e.Text.Trim.ToLower = "telekom") Then
                result = False
                ' Exit Function returns the implicit function value, which is the Boolean default
                ' False, so the outcome is False here as intended.
                Exit Function
            End If

            If l.Any(Function(e) e.Text.Trim.ToLower = "seite") Then
                result = False
                Exit Function
            End If

            result = True

        Catch ex As Exception
            result = False
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Each helper may throw ReadInvoiceFailedException; the currency is fetched first, so a
    ''' missing "Summe" label fails before the date is read. vType stays at the enum default.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim vType As VoucherTypeEnum = Nothing
        Dim currencyId As CurrencyEnum = GetCurrencyID()
        Dim invoiceDate As Date = GetInvoiceDate()
        Dim invoiceNo As String = GetInvoiceNo()
        Dim language As String = "Deutsch"
        Dim paymentMethodId As PaymentMethodEnum = GetPaymentMethod()
        Dim storeNo As String = GetStoreNo()

        Return New HeadInformation(invoiceNo, invoiceDate, currencyId, vType) With {.Language = language, .PaymentMethodID = paymentMethodId, .StoreNo = storeNo}
    End Function

    ''' <summary>
    ''' Works on FirstPage rather than on the passed PDF. It reads the IBAN, then the VAT ID, then
    ''' the sender name and the address line below it, and fails as soon as any of these is missing.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(CurrentInvoicePDF As Ixnovia.Formats.PDF.Reader.PDF) As System.Collections.Generic.List(Of ParserAddress)
        Dim addresses As New List(Of ParserAddress)
        Dim iban As String = ""
        Try
            Dim l = FirstPage.GetNextPDFLineItemsRight("Konto:", Backward)
            If l Is Nothing OrElse l.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.Telekom_SearchStringAccountNotFoundMessage)
            Else
                ' Joins items 1 to 6 to the right of the label, skipping item 0, and drops commas;
                ' fewer than seven items throw an index error, which is reported by the catch
                ' below.
                iban = (l(1).Text + l(2).Text + l(3).Text + l(4).Text + l(5).Text + l(6).Text).Replace(",", "").Trim
            End If
        Catch ex As Exception
            ' This catch also takes the not-found exception thrown just above, so that case ends
            ' with this interruption message plus the inner message.
            Throw New ReadInvoiceFailedException(My.Resources.Telekom_InterruptionWhileLocatingAccountMessage & ex.Message)
        End Try

        Dim vatId As String = ""
        Try
            Dim l = FirstPage.GetNextPDFLineItemsRight("USt-IdNr.:", Backward)
            If l Is Nothing OrElse l.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
            Else
                ' Uses the whole text of the label's line, removes the label and keeps everything
                ' before the first comma, e.g. "USt-IdNr.: X, Y" gives "X"; without a comma
                ' IndexOf is -1 and Substring throws.
                Dim s As String = l(0).PDFLine.ToString.Replace("USt-IdNr.:", "").Trim
                Dim pos As Integer = s.IndexOf(",")
                vatId = s.Substring(0, pos)
            End If
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InterruptionWhileLocatingVatIdMessage & ex.Message)
        End Try

        Dim fsList = FirstPage.SearchContainingItems("TELEKOM", False, Backward)
        If fsList Is Nothing OrElse fsList.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.Telekom_SearchStringTELEKOMNotFoundMessage)
        End If

        ' The whole line of the first match becomes the supplier name.
        Dim name As String = fsList(0).PDFLine.ToString().Trim
        ' Only this exact all-caps spelling is rewritten to mixed case; any other text passes
        ' through unchanged.
        If name = "TELEKOM DEUTSCHLAND GMBH" Then
            name = "Telekom Deutschland GmbH"
        End If

        ' The line directly below the name is split at "|" and must have exactly three parts: the
        ' address, a middle part that is not read, and the website.
        Dim s1 = FirstPage.Lines(fsList(0).PDFLine.Index + 1).ToString.Split(New String() {"|"}, StringSplitOptions.None)

        Select Case s1.Count
            Case 3
                Dim website As String = ""
                If s1(2).Trim.StartsWith("Internet:") Then
                    website = s1(2).Replace("Internet:", "").Trim
                End If

                ' When the first part does not start with "Hausanschrift:", no address is added
                ' and an empty list is returned without an error.
                If s1(0).StartsWith("Hausanschrift:") Then
                    ' Splits at commas into street and "PLZ City", e.g. " Weg 1, 12345 Ort" gives
                    ' street "Weg 1", plz "12345" and city "Ort"; a second part without a space
                    ' makes Substring throw.
                    Dim s2 = s1(0).Replace("Hausanschrift:", "").Split(New String() {","}, StringSplitOptions.None)
                    Dim street As String = s2(0).Trim
                    Dim pos As Integer = s2(1).Trim.IndexOf(" ")
                    Dim plz As String = s2(1).Trim.Substring(0, pos)
                    Dim city As String = s2(1).Trim.Substring(pos).Trim

                    Dim pa = New ParserAddress(AddressTypeEnum.Supplier, name, plz, city, "", vatId) With {.Website = website}
                    pa.Address = street
                    pa.IBAN = iban
                    addresses.Add(pa)
                End If

            Case Else
                Throw New ReadInvoiceFailedException(My.Resources.Telekom_SenderAddressStructureUnexpectedMessage)

        End Select

        Return addresses
    End Function

    ''' <summary>
    ''' Anchors on the first item found after "Ihre". The line below it is the name, the next line
    ''' gives the street and the line after that gives the postal code and city.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Dim addresses As New List(Of ParserAddress)
        Dim name As String
        Dim street As String
        Dim plz As String
        Dim city As String
        Try
            Dim directionPdfItems As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Ihre", 3, 1, False, Forward)
            If directionPdfItems Is Nothing OrElse directionPdfItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.Telekom2_SearchStringNameNotFoundMessage)
            Else
                Dim index As Integer = directionPdfItems(0).PDFLine.Index + 1

                name = FirstPage.Lines(index).ToString()
                ' A line with more than five items is assumed to carry right-column text, so the
                ' name is cut before "Kunden"; if "Kunden" is absent, IndexOf is -1 and Substring
                ' throws.
                If FirstPage.Lines(index).Items.Count > 5 Then
                    name = name.Substring(0, name.IndexOf("Kunden"))
                End If

                Dim s1 = FirstPage.Lines(directionPdfItems(0).PDFLine.Index + 2).ToString.Split(New String() {" "}, StringSplitOptions.None)
                ' Keeps only the first two space-separated tokens; any further tokens on the line
                ' are dropped, and a line with one token throws.
                street = s1(0) & " " & s1(1)

                Dim s2 = FirstPage.Lines(directionPdfItems(0).PDFLine.Index + 3).ToString.Split(New String() {" "}, StringSplitOptions.None)
                plz = s2(0)
                city = s2(1)
            End If

            Dim billingAddress = New ParserAddress(AddressTypeEnum.BillingAddress, name, plz, city, "", "")
            billingAddress.Address = street
            addresses.Add(billingAddress)

        Catch ex As Exception
            ' Every failure, including the not-found case above, is reported with the
            ' name-not-found message plus the inner message.
            Throw New ReadInvoiceFailedException(My.Resources.Telekom2_SearchStringNameNotFoundMessage & vbNewLine & ex.Message)
        End Try

        Return addresses
    End Function

    ''' <summary>
    ''' Takes the delivery block from GetDeliveryAddressLines and keeps only items whose left bound
    ''' is left of the separator x position, so right-column text on the same lines is ignored. The
    ''' line count (3, 4 or 5) decides which line feeds which field.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Dim addresses As List(Of ParserAddress) = New List(Of ParserAddress)()
        Dim sl As List(Of PDFLine) = GetDeliveryAddressLines()
        Dim vertLinePos As Decimal = GetVerticalAddressSeparator()
        Dim name1 As String = ""
        Dim name2 As String = ""
        Dim street As String = ""
        Dim zipcity As String = ""
        Dim lineCount As Integer = sl.Count

        Select Case lineCount
            Case 3
                For Each item As PDFLineItem In sl(0).Items
                    If item.LeftBound < vertLinePos Then
                        name1 = name1 + item.Text & " "
                    End If
                Next
                For Each item As PDFLineItem In sl(1).Items
                    If item.LeftBound < vertLinePos Then
                        name2 = name2 + item.Text & " "
                    End If
                Next
                ' The first item of the last line is taken whether or not it lies left of the
                ' separator, and it is then removed from the joined text, e.g. items "12345" and
                ' "Ort" give street "12345" and zipcity "Ort".
                street = sl(2).Items(0).Text
                For Each item As PDFLineItem In sl(2).Items
                    If item.LeftBound < vertLinePos Then
                        zipcity = zipcity + item.Text & " "
                    End If
                Next
                ' Replace removes every occurrence of that first item's text from the joined line,
                ' not only the leading one.
                zipcity = zipcity.Replace(street, "").Trim()
                ' The joined texts go to the constructor in the positions shown, and the second
                ' name line is stored in Address.
                Dim deliveryAddressThreeLines As New ParserAddress(AddressTypeEnum.DeliveryAddress, name1.Trim(), street.Trim(), zipcity, "", "") With {.Address = name2}
                addresses.Add(deliveryAddressThreeLines)
            Case 4
                For Each item As PDFLineItem In sl(0).Items
                    If item.LeftBound < vertLinePos Then
                        name1 = name1 + item.Text & " "
                    End If
                Next
                For Each item As PDFLineItem In sl(2).Items
                    If item.LeftBound < vertLinePos Then
                        name2 = name2 + item.Text & " "
                    End If
                Next
                street = sl(3).Items(0).Text
                For Each item As PDFLineItem In sl(3).Items
                    If item.LeftBound < vertLinePos Then
                        zipcity = zipcity + item.Text & " "
                    End If
                Next
                zipcity = zipcity.Replace(street, "").Trim()
                Dim additionalname As String = ""
                For Each item As PDFLineItem In sl(1).Items
                    If item.LeftBound < vertLinePos Then
                        additionalname = additionalname + item.Text & " "
                    End If
                Next
                Dim deliveryAddress As New ParserAddress(AddressTypeEnum.DeliveryAddress, name1.Trim(), street.Trim(), zipcity, "", "") With {.Address = name2, .AdditionalAddressName = additionalname}
                addresses.Add(deliveryAddress)
            Case 5
                For Each item As PDFLineItem In sl(1).Items
                    If item.LeftBound < vertLinePos Then
                        name1 = name1 + item.Text & " "
                    End If
                Next
                For Each item As PDFLineItem In sl(3).Items
                    If item.LeftBound < vertLinePos Then
                        name2 = name2 + item.Text & " "
                    End If
                Next
                street = sl(4).Items(0).Text
                For Each item As PDFLineItem In sl(4).Items
                    If item.LeftBound < vertLinePos Then
                        zipcity = zipcity + item.Text & " "
                    End If
                Next
                zipcity = zipcity.Replace(street, "").Trim()
                Dim additionalName As String = ""
                For Each item As PDFLineItem In sl(2).Items
                    If item.LeftBound < vertLinePos Then
                        additionalName = additionalName + item.Text & " "
                    End If
                Next
                Dim additionalname1 As String = ""
                For Each item As PDFLineItem In sl(0).Items
                    If item.LeftBound < vertLinePos Then
                        additionalname1 = additionalname1 + item.Text & " "
                    End If
                Next
                Dim deliveryAddressFiveLines As ParserAddress = New ParserAddress(AddressTypeEnum.DeliveryAddress, name1.Trim(), street.Trim(), zipcity, "", "")
                deliveryAddressFiveLines.Address = name2.Trim()
                deliveryAddressFiveLines.AdditionalAddressName = additionalName
                addresses.Add(deliveryAddressFiveLines)
            Case Else
                ' The message carries the actual line count to help when the layout changes.
                Throw New ReadInvoiceFailedException(My.Resources.Telekom_DeliveryAddressLinesNumberUnexpectedMessage & sl.Count.ToString())
        End Select

        Return addresses
    End Function

    ''' <summary>
    ''' Derives a whole calendar month from the last two items of the first line containing "ihre
    ''' rechnung für", read as month name and year. If no line matches, headerLine stays Nothing and
    ''' the next line throws a NullReferenceException directly.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim headerLine As PDFLine = Nothing
        For Each l As PDFLine In FirstPage.Lines
            If l.ToString().ToLower().Contains("ihre rechnung für") Then
                headerLine = l
                Exit For
            End If
        Next
        Dim montAsString = headerLine.Items(headerLine.Items.Count - 2).Text
        Dim yearAsString = headerLine.Items(headerLine.Items.Count - 1).Text.Trim
        Dim startDate As Date = Nothing
        Dim endDate As Date = Nothing
        Try
            ' Only checks that the year converts with CInt, so that a bad year gets its own
            ' message that includes both texts.
            Dim dummy As Integer = CInt(yearAsString)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Telekom_PerformancePeriodTechnicallyIneptMessage & " " & montAsString & " " & yearAsString)
        End Try
        ' German month names compared lowercased; March is accepted with and without the umlaut.
        Select Case montAsString.ToLower.Trim
            Case "januar"
                startDate = New Date(CInt(yearAsString), 1, 1)
            Case "februar"
                startDate = New Date(CInt(yearAsString), 2, 1)
            Case "maerz", "märz"
                startDate = New Date(CInt(yearAsString), 3, 1)
            Case "april"
                startDate = New Date(CInt(yearAsString), 4, 1)
            Case "mai"
                startDate = New Date(CInt(yearAsString), 5, 1)
            Case "juni"
                startDate = New Date(CInt(yearAsString), 6, 1)
            Case "juli"
                startDate = New Date(CInt(yearAsString), 7, 1)
            Case "august"
                startDate = New Date(CInt(yearAsString), 8, 1)
            Case "september"
                startDate = New Date(CInt(yearAsString), 9, 1)
            Case "oktober"
                startDate = New Date(CInt(yearAsString), 10, 1)
            Case "november"
                startDate = New Date(CInt(yearAsString), 11, 1)
            Case "dezember"
                startDate = New Date(CInt(yearAsString), 12, 1)
            Case Else
                Throw New ReadInvoiceFailedException(String.Format(My.Resources.Telekom_MonthInvalidMessage & montAsString))
        End Select
        ' The first of the next month minus one day is the last day of this month, so February
        ' gets 28 or 29 days through Date arithmetic.
        endDate = startDate.AddMonths(1).AddDays(-1)
        Dim pp = New PerformancePeriod(startDate, endDate)
        Dim pp2 As New List(Of PerformancePeriod) From {
            pp
        }
        Return pp2
    End Function

    ''' <summary>
    ''' Builds one item per table row whose PosNo cell is numeric. A failing row is skipped silently
    ''' by the inner catch, so only errors outside the row loop, such as a missing table, reach the
    ''' outer catch.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim items As New List(Of ParserInvoiceItem)
        Dim posno As Integer = 0

        Dim codeNumberString = ""

        Try
            For Each tr As TableRow In _itemsTable.Rows
                Dim el As TableRow = tr
                posno = posno + 1
                Try

                    Dim itemDesc As String = el.TableCells.Item("Description").ToString().Trim()
                    codeNumberString = el.TableCells.Item("PosNo").CellValue.Trim()
                    Dim amount As String = el.TableCells.Item("Amount").CellValue.Trim()

                    If IsNumeric(codeNumberString) AndAlso amount IsNot Nothing Then

                        Dim pi As ParserInvoiceItem
                        ' In the gross layout, Amount is gross and net is derived and rounded,
                        ' e.g. 11.90 at 19 % gives 11.90 / 1.19 = 10.00.
                        If _isGross Then
                            Dim unitPriceGross = CDec(amount)
                            Dim unitPriceNet As Decimal = Math.Round(unitPriceGross / (1 + (_taxRate / 100)), 2, MidpointRounding.AwayFromZero)
                            Dim vatAmount As Decimal = unitPriceGross - unitPriceNet

                            ' The last constructor argument is False on this gross-derived path
                            ' and True on the net path below.
                            pi = New ParserInvoiceItem(CInt(codeNumberString), _taxRate, unitPriceNet, unitPriceGross, False)
                            pi.ArticleDescription = itemDesc
                            pi.UnitPriceNet = unitPriceNet

                        Else
                            ' In the net layout, gross is net times (1 + rate) without rounding,
                            ' e.g. 10.55 at 19 % gives 12.5545.
                            Dim unitPriceNet = CDec(amount)
                            Dim vatAmount As Decimal = unitPriceNet * TaxRate
                            Dim unitPriceGross = unitPriceNet + vatAmount

                            pi = New ParserInvoiceItem(CInt(codeNumberString), _taxRate, unitPriceNet, unitPriceGross, True)
                            pi.ArticleDescription = itemDesc
                            pi.UnitPriceNet = unitPriceNet

                        End If

                        items.Add(pi)
                    End If
                Catch rowEx As Exception

                End Try
            Next
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsNotFoundMessage & vbNewLine & ex.Message)
        End Try

        Return items
    End Function

    ''' <summary>
    ''' Searches the whole document for "heute" but reads from FirstPage three lines below the
    ''' match, so the match is expected to be on the first page.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Dim grossAmount As Decimal = 0
        Try
            Dim grossAmountPdfItems As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("heute")
            If grossAmountPdfItems Is Nothing OrElse grossAmountPdfItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
            Else
                Dim index As Integer = grossAmountPdfItems(0).PDFLine.Index + 3
                Dim line As PDFLine = FirstPage.Lines(index)
                Dim s As String = line.Items.First.ToString()
                ' When that line has exactly four items, the last character of the first item is
                ' removed before CDec, which parses with the current culture.
                If line.Items.Count = 4 Then
                    s = s.Remove(s.Length - 1)
                End If
                grossAmount = CDec(s)
            End If
        Catch ex As ReadInvoiceFailedException
            ' Lets the not-found exception through unchanged instead of wrapping it again below.
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_FatalErrorGrossAmountMessage & vbNewLine & ex.Message)
        End Try
        Return grossAmount
    End Function

    ''' <summary>
    ''' Passes the items already collected in InvoiceItems as the sum items, and each total is found
    ''' by its own fresh scan of the PDF.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim sumitems As New List(Of ISumItem)

        For Each it As ParserInvoiceItem In InvoiceItems
            sumitems.Add(it)
        Next

        Dim nc As Decimal = GetInvoiceNetto()
        Dim gc As Decimal = GetTotalGrossAmount()
        Dim mwst As Decimal = GetInvoiceMWST()

        Dim sum = New ParserSumAmount(EM3Invoice.SumAmountLevels.TotalNet, nc, mwst, gc, sumitems)

        Return New List(Of ParserSumAmount) From {
            sum
        }
    End Function

    ''' <summary>
    ''' The same file name, without its directory, is registered twice: once as the invoice and once
    ''' as an appendix.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim result = New List(Of VoucherFile) From {
            New VoucherFile(EM3Invoice.VoucherFileTypes.Invoice, Path.GetFileName(_currentFileName))
        }

        Dim vf As VoucherFile = New VoucherFile(EM3Invoice.VoucherFileTypes.Appendix, Path.GetFileName(_currentFileName))
        result.Add(vf)

        Return result
    End Function

#Region "Methods"

    ''' <summary>
    ''' Scans pages in order for the first line containing "ust. " and "auf" (lowercased). With 9
    ''' items the amount is item 7, with 8 items it is item 6; other counts keep 0 but still end the
    ''' scan. No such line also returns 0.
    ''' </summary>
    Private Function GetInvoiceMWST() As Decimal
        Dim tax As Decimal = 0

        Dim mwstLine As PDFLine = Nothing
        Dim found As Boolean = False
        For Each p As PDFPage In CurrentInvoicePDF.Pages
            For Each l As PDFLine In p.Lines
                If l.ToString().Trim().ToLower().Contains("ust. ") AndAlso l.ToString().Trim().ToLower().Contains("auf") Then
                    mwstLine = l
                    found = True
                    Select Case l.Items.Count
                        Case 9
                            tax = CDec(mwstLine.Items(7).Text.Trim)
                        Case 8
                            tax = CDec(mwstLine.Items(6).Text.Trim)
                        Case Else
                    End Select
                    ' This only leaves the line loop; the found flag below stops the page loop.
                    Exit For
                End If
            Next
            If found Then
                Exit For
            End If
        Next

        Return tax
    End Function

    ''' <summary>
    ''' Finds the first line containing the 19 % net-sum phrase and takes the item before the last
    ''' one as the net amount; lines with any other rate text do not match, and the result stays 0.
    ''' </summary>
    Private Function GetInvoiceNetto() As Decimal
        Dim net As Decimal = 0

        Dim nettoLine As PDFLine = Nothing
        Dim found As Boolean = False
        For Each p As PDFPage In CurrentInvoicePDF.Pages
            For Each l As PDFLine In p.Lines
                If l.ToString().Trim().ToLower().Contains("summe der beträge ohne ust. 19 %") Then
                    nettoLine = l
                    found = True
                    net = CDec(nettoLine.Items(nettoLine.Items.Count - 2).Text.Trim)
                    Exit For
                End If
            Next
            If found Then
                Exit For
            End If
        Next

        Return net
    End Function

    ''' <summary>
    ''' Tries the three layouts in a fixed order and keeps the first table found. The gross variant
    ''' comes second and sets _isGross only when it matches.
    ''' </summary>
    Private Sub GetItemsTable()
        _itemsTable = GetItemsTableMobilfunk()
        If _itemsTable Is Nothing Then _itemsTable = GetItemsTableMobilfunkBrutto()
        If _itemsTable Is Nothing Then _itemsTable = GetItemsTableFestnetz()
        If _itemsTable Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage)
    End Sub

    ''' <summary>
    ''' The table starts at the net-amount header and ends at the services sum line. Column x ranges
    ''' decide which cell an item lands in, and the PosNo and Description ranges overlap from 100 to
    ''' 104.
    ''' </summary>
    Private Function GetItemsTableMobilfunk() As Table
        Dim startTableSequence As New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence(New String() {"Datum", " / ", "Zeitraum", "Nettobetrag"})
            }

        Dim endTableSequence As New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence(New String() {"Summe", "Leistungen", "der", "Telekom", "Deutschland", "GmbH"})
            }

        Dim columnDescriptions As New List(Of TableColumnDescription)

        columnDescriptions.Add(New TableColumnDescription("PosNo", 1, 104))
        columnDescriptions.Add(New TableColumnDescription("Description", 100, 357, TableColumnDescription.ColumnValueRequirements.TextExpected))
        columnDescriptions.Add(New TableColumnDescription("Details", 358, 429, TableColumnDescription.ColumnValueRequirements.TextExpected))
        columnDescriptions.Add(New TableColumnDescription("Date", 430, 509))
        columnDescriptions.Add(New TableColumnDescription("Amount", 510, 550))
        ' Disallowing page bounds as the start or end means the table is found only when both
        ' sequences are present.
        Dim itemsDescription = New TableDescription("Positionstabelle", startTableSequence, endTableSequence, columnDescriptions) With {
                .PageUpperBoundAsTableStartAllowed = False,
                .PageLowerBoundAsTableEndAllowed = False
            }
        Try
            Return CurrentInvoicePDF.GetTable(itemsDescription)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The same as the net variant except for the "Brutto" header word, and a match switches the
    ''' item amounts to gross.
    ''' </summary>
    Private Function GetItemsTableMobilfunkBrutto() As Table
        Dim startTableSequence As New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence(New String() {"Datum", " / ", "Zeitraum", "Brutto"})
        }

        Dim endTableSequence As New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence(New String() {"Summe", "Leistungen", "der", "Telekom", "Deutschland", "GmbH"})
        }

        Dim columnDescriptions As List(Of TableColumnDescription) = New List(Of TableColumnDescription)()

        columnDescriptions.Add(New TableColumnDescription("PosNo", 1, 104))
        columnDescriptions.Add(New TableColumnDescription("Description", 100, 357, TableColumnDescription.ColumnValueRequirements.TextExpected))
        columnDescriptions.Add(New TableColumnDescription("Details", 358, 429, TableColumnDescription.ColumnValueRequirements.TextExpected))
        columnDescriptions.Add(New TableColumnDescription("Date", 430, 509))
        columnDescriptions.Add(New TableColumnDescription("Amount", 510, 550))

        Dim itemsDescription As TableDescription = New TableDescription("Positionstabelle", startTableSequence, endTableSequence, columnDescriptions) With {
                                                                                                .PageUpperBoundAsTableStartAllowed = False,
                                                                                                .PageLowerBoundAsTableEndAllowed = False
                                                                                            }

        Try
            Dim t = CurrentInvoicePDF.GetTable(itemsDescription)
            If t IsNot Nothing Then
                _isGross = True
            End If
            Return t
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A different layout: a "Verrechnungsnr." header, a "Summe Beträge" end line, shifted column
    ''' ranges and no text requirements, with the fourth column named after its header instead of
    ''' Date.
    ''' </summary>
    Private Function GetItemsTableFestnetz() As Table
        Dim startTableSequence As New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence(New String() {"Verrechnungsnr.", "Nettobetrag"})
        }

        Dim endTableSequence As New List(Of TableTerminationSequence) From {
                CreateTableTerminationSequence(New String() {"Summe", "Beträge"})
        }

        Dim columnDescriptions As List(Of TableColumnDescription) = New List(Of TableColumnDescription)()

        columnDescriptions.Add(New TableColumnDescription("PosNo", 1, 88))
        columnDescriptions.Add(New TableColumnDescription("Description", 89, 339))
        columnDescriptions.Add(New TableColumnDescription("Details", 340, 429))
        columnDescriptions.Add(New TableColumnDescription("Verrechnungsnr.", 430, 508))
        columnDescriptions.Add(New TableColumnDescription("Amount", 509, 550))

        Dim itemsDescription As TableDescription = New TableDescription("Positionstabelle", startTableSequence, endTableSequence, columnDescriptions) With {
                                                                                                .PageUpperBoundAsTableStartAllowed = False,
                                                                                                .PageLowerBoundAsTableEndAllowed = False
                                                                                            }
        Try
            Return CurrentInvoicePDF.GetTable(itemsDescription)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins the trimmed texts to the right of "Summe" and reads the one or two digits directly
    ''' before the first "%", e.g. items "19" and "%" give "19%", which becomes 19.
    ''' </summary>
    Private Function GetInvoiceTaxRate() As Decimal
        Try
            Dim tr As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("Summe")

            Dim joinText As String = String.Join("", tr.Select(Function(e) e.Text.Trim()).ToArray)
            Dim pos As Integer = joinText.IndexOf("%")
            ' And evaluates both sides, so with "%" missing (pos -1) Substring throws and the
            ' catch reports it; with pos 1 the check fails and the throw at the end is reached.
            If (pos > 1 And IsNumeric(joinText.Substring(pos - 1, 1))) Then
                Dim tr2 As String = joinText.Substring(pos - 1, 1)
                If (pos > 2 And IsNumeric(joinText.Substring(pos - 2, 1))) Then
                    tr2 = joinText.Substring(pos - 2, 1) & tr2
                End If
                Return CDec(tr2)
            End If
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Telekom2_VatRateNotFoundMessage & vbNewLine & ex.Message)
        End Try
        ' Reached when no digit precedes the "%".
        Throw New ReadInvoiceFailedException(My.Resources.Telekom2_VatRateNotFoundMessage)
    End Function

    ''' <summary>
    ''' Collects the first-page lines that come after the first line containing the lowercase sender
    ''' keyword and start left of the address separator, and stops at "vertragspartner" or "guten
    ''' tag". The keyword line itself is not included, because the flag is set only after the check.
    ''' </summary>
    Private Function GetDeliveryAddressLines() As List(Of PDFLine)
        Dim addressPage As List(Of PDFLine) = New List(Of PDFLine)()
        Dim sepPos As Decimal = GetVerticalAddressSeparator()
        Dim beyondTelekom As Boolean = False
        For Each theLine As PDFLine In FirstPage.Lines

            If theLine.ToString().ToLower().Contains("vertragspartner") Then Exit For

            If theLine.ToString().ToLower().Contains("guten tag") Then Exit For
            If beyondTelekom AndAlso theLine.Items(0).LeftBound < sepPos Then
                addressPage.Add(theLine)
            End If

            If theLine.ToString().ToLower().Contains("telekom") Then beyondTelekom = True

        Next
        Return addressPage
    End Function

    ''' <summary>
    ''' Uses the left bound of the item "ihre" on the first line containing "ihre rechnung" as the x
    ''' position that splits the left address column from the right column.
    ''' </summary>
    Private Function GetVerticalAddressSeparator() As Decimal
        Dim sepPos As Decimal = 0
        For Each theLine As PDFLine In FirstPage.Lines
            If theLine.ToString().ToLower().Contains("ihre rechnung") Then

                For Each item As PDFLineItem In theLine.Items
                    If item.Text.ToLower() = "ihre" Then
                        sepPos = item.LeftBound
                        Exit For
                    End If
                Next

                Exit For
            End If
        Next
        ' Covers both a missing line and a line without an "ihre" item, since sepPos stays 0 in
        ' both cases.
        If sepPos = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_HeadChangedMessage)
        End If
        Return sepPos
    End Function

    ''' <summary>
    ''' The store number is optional: every error, including the exception thrown just below, is
    ''' swallowed and an empty string is returned.
    ''' </summary>
    Private Function GetStoreNo() As String
        Dim storeNo As String = ""

        Try
            Dim s = FirstPage.GetNextPDFLineItemsRight("Store", 3, 1, False, Forward)
            If s Is Nothing Then
                Throw New ReadInvoiceFailedException(My.Resources.General_TechnicalErrorMessage)
            ElseIf s.Count = 0 Then
                'Optional
            Else
                storeNo = s(0).Text
            End If

        Catch ex As Exception

        End Try

        Return storeNo
    End Function

    ''' <summary>
    ''' Rebuilds the first-page text on each call by joining lines with spaces; String.Contains
    ''' compares case-sensitively.
    ''' </summary>
    Private Function GetContainingString(searchText As String) As Boolean
        Dim result As Boolean = False

        Dim pageText As String = ""
        For Each ln As PDFLine In FirstPage.Lines
            pageText &= ln.ToString & " "
        Next

        If pageText.Contains(searchText) Then
            result = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' Starts at -1 when neither rule matches. Direct debit needs all three words, and the transfer
    ''' phrase is checked last, so it wins when both rules match.
    ''' </summary>
    Private Function GetPaymentMethod() As PaymentMethodEnum
        Dim value As PaymentMethodEnum = -1
        Dim one As Boolean = GetContainingString("buchen")
        Dim two As Boolean = GetContainingString("Schutz")
        Dim three As Boolean = GetContainingString("verkürzt")
        If one And two And three And three Then
            value = PaymentMethodEnum.Autocollect_Lastschriftverfahren
        End If

        If GetContainingString("Bitte überweisen Sie den") Then
            value = PaymentMethodEnum.Banktransfer
        End If

        Return value
    End Function

    ''' <summary>
    ''' Concatenates all items found after the label without separators, e.g. "123" and "456" give
    ''' "123456"; every failure ends with the not-found message.
    ''' </summary>
    Private Function GetInvoiceNo() As String
        Dim invoiceNo As String = ""

        Try
            Dim s = FirstPage.GetNextPDFLineItemsRight("Rechnungsnummer", 3, 1, False, Forward)
            If s Is Nothing Then
                Throw New ReadInvoiceFailedException(My.Resources.General_TechnicalErrorMessage)
            ElseIf s.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
            Else
                For Each li As PDFLineItem In s
                    invoiceNo += li.Text
                Next
            End If

        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        Return invoiceNo
    End Function

    ''' <summary>
    ''' CDate parses the first item using the current culture; a text that is not a date raises
    ''' InvalidCastException and gets the generic invalid message.
    ''' </summary>
    Private Function GetInvoiceDate() As Date
        Dim invoiceDate As Date = New Date()
        Dim temp As String = ""

        Try
            Dim pdfItems As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Datum", 3, 1, False, Forward)
            If pdfItems Is Nothing Then
                Throw New ReadInvoiceFailedException(My.Resources.General_TechnicalErrorMessage)
            End If

            If pdfItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)
            End If

            temp = pdfItems(0).Text
            invoiceDate = CDate(temp)
        Catch ex As OverflowException
            ' Only this branch adds the raw text to the message.
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage & vbNewLine & temp)
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage)
        End Try

        Return invoiceDate
    End Function

    ''' <summary>
    ''' The currency is not read from the text: Euro is returned whenever anything is found to the
    ''' right of "Summe" on the first page, and otherwise the method throws.
    ''' </summary>
    Private Function GetCurrencyID() As CurrencyEnum
        Dim currencyId As CurrencyEnum = CurrencyEnum.None
        Try
            Dim pdfItems As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Summe")
            If pdfItems Is Nothing OrElse pdfItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_TechnicalErrorMessage)
            Else
                currencyId = CurrencyEnum.Euro
            End If
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_SearchStringAmountsNotFoundMessage)
        End Try
        Return currencyId
    End Function

    ''' <summary>
    ''' Counts the first-page items containing "Rechnung": a count of 5 or 7 gives
    ''' Gutschrift_is_Invoice, any other count gives None.
    ''' </summary>
    Private Function GetVoucherTypeID() As VoucherTypeEnum
        Dim vtid As VoucherTypeEnum = VoucherTypeEnum.None
        Dim pdfItems As List(Of PDFLineItem) = FirstPage.SearchContainingItems("Rechnung", False, Forward)
        If pdfItems Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_SearchStringInvoiceNotFoundMessage)
        End If
        Select Case pdfItems.Count
            Case 5, 7
                vtid = VoucherTypeEnum.Gutschrift_is_Invoice
        End Select
        Return vtid
    End Function
#End Region


End Class
