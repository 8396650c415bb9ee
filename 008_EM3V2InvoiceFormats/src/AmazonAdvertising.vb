' Converts a parsed PDF invoice from one fixed advertising vendor into a Base.Invoice. IsInvoice
' recognises the layout from one line of text on the first page. ConvertParsedPdf then fills the
' header, a fixed sender address, a billing address taken from configuration, and the line items
' from three consecutive tables: campaigns, adjustments and statutory advertising fees. Each table
' has a printed total that the parsed items must match exactly. The sum of those three totals is
' the net amount, and the invoice's gross figure minus that net amount gives the VAT in the sum
' records.
Imports EM3.V2.Base
Imports System.Text.RegularExpressions
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
Imports Ixnovia.Formats.PDF.Reader.PDFCell
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports Ixnovia.Formats.PDF.Reader.PDFLineItem

''' <summary>
''' Parser for one vendor's advertising invoices. All numbers in the PDF are read with en-US
''' conventions. Every line item carries the fixed tax rate from _taxRatePercent.
''' </summary>
Public Class AmazonAdvertising
    Inherits PdfParser2

    'overrideable and overrided members
    Public Overrides ReadOnly Property InvoiceTypeName As String = "Amazon Advertising"
    Public Overrides ReadOnly Property InvoiceTypeId As Integer = InvoiceTypeEnumeration.AmazonAdvertising
    ''' <summary>
    ''' A new list is built on every read, so callers cannot change the set of fields this format
    ''' provides.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {EM3MappingType.InvoiceNumber,
                                                     EM3MappingType.InvoiceRecipientNumber,
                                                     EM3MappingType.InvoiceDate,
                                                     EM3MappingType.VoucherType,
                                                     EM3MappingType.InvoiceReference,
                                                     EM3MappingType.TotalAmount,
                                                     EM3MappingType.TotalVAT,
                                                     EM3MappingType.Currency,
                                                     EM3MappingType.OrderReference,
                                                     EM3MappingType.GrossLineTotal,
                                                     EM3MappingType.InvoiceLineID,
                                                     EM3MappingType.ItemDescription,
                                                     EM3MappingType.VOUCHER_ItemGoodsGroup,
                                                     EM3MappingType.VOUCHER_ItemArticleGroup,
                                                     EM3MappingType.InvoiceQuantity,
                                                     EM3MappingType.PriceAmount_Net,
                                                     EM3MappingType.VAT_Category,
                                                     EM3MappingType.GrossUnitPriceAmount,
                                                     EM3MappingType.GrossUnitPriceVAT}
        End Get
    End Property

    'members
    Private ReadOnly _numberCulture As Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo("en-US")
    ''' <summary>
    ''' Used as each item's TaxRate, in every item's gross calculation, and as the rate of the third
    ''' sum record. It is never read from the PDF.
    ''' </summary>
    Private ReadOnly _taxRatePercent As Decimal = 19

    'methods
    Protected Overrides Function ConvertParsedPdf(parsedPDF As PDF, configuration As Dictionary(Of String, String)) As Base.Invoice
        ' The order matters. ConvertHeader must set TotalAmount before ConvertTotalSum reads it,
        ' and ConvertTables returns the net total that ConvertTotalSum needs.
        Dim invoice As New Invoice
        ConvertHeader(invoice, parsedPDF)
        ConvertSenderAddress(invoice)
        ConvertBillingAddress(invoice, configuration)
        Dim netAmount As Decimal = ConvertTables(invoice, parsedPDF)
        ConvertTotalSum(invoice, netAmount)
        Return invoice
    End Function

    ''' <summary>
    ''' Identifies the format by an exact, case-sensitive match of the fifth line on the first page.
    ''' An empty document or a first page with fewer than five lines throws inside the Try, which
    ''' turns it into False.
    ''' </summary>
    Public Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            Return parsedPDF.Pages(0).Lines(4).ToString.Equals("Amazon Online Germany")
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the header fields from fixed positions and from labels on the first page. A label that
    ''' is missing leaves an empty item list, so the call to First throws and the conversion fails.
    ''' </summary>
    Private Sub ConvertHeader(invoice As Base.Invoice, parsedPDF As PDF)
        'TotalGross
        Dim text As String = parsedPDF.Pages(0).Lines(0).Items.Last.ToString
        ' The gross total is the last item on the first line of the first page. It is parsed with
        ' the en-US culture and the default Number style, so "1,234.56" becomes 1234.56; a text
        ' using German separators would fail or be misread.
        invoice.TotalAmount = Decimal.Parse(text, _numberCulture)

        'InvoiceNo
        Dim lineItems As List(Of PDFLineItem) = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Rechnungsnummer:", 0.5, 0.5, False, SearchDirectionMiddle)
        ' Takes the first item to the right of the label. Any further items on that line are
        ' ignored.
        invoice.No = lineItems.First.Text

        'InvoiceDate
        lineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Rechnungsdatum:", 0.5, 0.5, False, SearchDirectionMiddle)
        ' Requires exactly a two-digit day, a two-digit month and a four-digit year, joined by
        ' hyphens. Passing Nothing as the provider means the current culture is used.
        invoice.Date = DateTime.ParseExact(lineItems.First.Text, "dd-MM-yyyy", Nothing)

        'PerformancePeriod
        lineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Rechnungszeitraum:", 0.5, 0.5, False, SearchDirectionMiddle)
        ' Three items are taken to be start date, separator and end date; the middle item is never
        ' read. Any other count leaves both period dates unset.
        If lineItems.Count = 3 Then
            invoice.PerformancePeriodFrom = DateTime.ParseExact(lineItems(0).Text, "dd-MM-yyyy", Nothing)
            invoice.PerformancePeriodTo = DateTime.ParseExact(lineItems(2).Text, "dd-MM-yyyy", Nothing)
            ' The display text uses the current culture's short date pattern, so it differs
            ' between machines with different regional settings.
            invoice.PerformancePeriod = $"{CDate(invoice.PerformancePeriodFrom).ToString("d")} - {CDate(invoice.PerformancePeriodTo).ToString("d")}"
        Else
            invoice.PerformancePeriod = ""
        End If

        'Currency
        lineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Rechnungswährung:", 0.5, 0.5, False, SearchDirectionMiddle)
        invoice.Currency = lineItems.First.Text

        invoice.VoucherType = VoucherTypeEnum.Invoice
        invoice.InvoiceTypeId = Me.InvoiceTypeId
    End Sub

    ''' <summary>
    ''' The sender is a constant set of values, not read from the PDF. If the issuer's details
    ''' change, they must be edited here.
    ''' </summary>
    Private Sub ConvertSenderAddress(invoice As Base.Invoice)
        'template declares sender address
        invoice.SenderAddress = New Address
        With invoice.SenderAddress
            .Address = "Marcel-Breuer-Str. 12"
            .AddressTypeId = AddressTypeEnum.PostalAddress
            .City = "München"
            .Name = "Amazon Online Germany"
            .PostalCode = "80807"
            .VatId = "DE814584193"
        End With
    End Sub

    ''' <summary>
    ''' The billing address comes only from configuration. A missing key makes the Dictionary
    ''' indexer throw KeyNotFoundException, and the conversion stops.
    ''' </summary>
    Private Sub ConvertBillingAddress(invoice As Base.Invoice, configuration As Dictionary(Of String, String))
        invoice.InvoiceAddress = New Address
        invoice.InvoiceAddress.Address = configuration("AmazonAdvertising.InvoiceAddress.Address")
        invoice.InvoiceAddress.City = configuration("AmazonAdvertising.InvoiceAddress.City")
        invoice.InvoiceAddress.Name = configuration("AmazonAdvertising.InvoiceAddress.Name")
        invoice.InvoiceAddress.PostalCode = configuration("AmazonAdvertising.InvoiceAddress.PostalCode")
    End Sub

    ''' <summary>
    ''' Builds three sum records that share the same gross, net and VAT figures. They differ only in
    ''' item type, tax rate and VAT type.
    ''' </summary>
    Private Sub ConvertTotalSum(invoice As Invoice, netAmount As Decimal)
        Dim gross As Decimal = invoice.TotalAmount
        Dim net As Decimal = netAmount
        ' VAT is derived, not read from the PDF. For example, a gross of 119.00 and table totals
        ' adding up to 100.00 give a VAT of 19.00. A rounding gap in the PDF goes into this figure
        ' unchecked.
        Dim tax As Decimal = gross - net
        ' Any SumAmounts set earlier are replaced.
        invoice.SumAmounts = New List(Of SumAmount)
        invoice.SumAmounts.Add(New SumAmount With {.Gross = gross,
                               .Net = net,
                               .VAT = tax,
                               .Level = EM3Invoice.SumAmountLevels.Undefined,
                               .ItemType = EM3Invoice.SumAmountChangingItemTypes.Charge,
                               .TaxRate = Decimal.MinusOne,
                               .VatType = EM3Invoice.SumAmountVATTypes.notAllowedForNonUstBusiness})
        ' Same amounts as the charge record, tagged as a discount. Both records use a tax rate of
        ' -1.
        invoice.SumAmounts.Add(New SumAmount With {.Gross = gross,
                               .Net = net,
                               .VAT = tax,
                               .Level = EM3Invoice.SumAmountLevels.Undefined,
                               .ItemType = EM3Invoice.SumAmountChangingItemTypes.Discount,
                               .TaxRate = Decimal.MinusOne,
                               .VatType = EM3Invoice.SumAmountVATTypes.notAllowedForNonUstBusiness})
        ' Only this record carries the real tax rate.
        invoice.SumAmounts.Add(New SumAmount With {.Gross = gross,
                               .Net = net,
                               .VAT = tax,
                               .Level = EM3Invoice.SumAmountLevels.Undefined,
                               .ItemType = EM3Invoice.SumAmountChangingItemTypes.Undefined,
                               .TaxRate = _taxRatePercent,
                               .VatType = EM3Invoice.SumAmountVATTypes.delivery})
    End Sub

    ''' <summary>
    ''' Processes the three tables in document order and returns the sum of their printed totals.
    ''' Each step finds the table's total line, parses the amount on it as a checksum, and passes a
    ''' page range to the matching Convert method. That method must reproduce the checksum from the
    ''' rows it parses.
    ''' </summary>
    Private Function ConvertTables(invoice As Invoice, parsedPDF As PDF) As Decimal
        Dim netAmount As Decimal = 0
        Dim searchTopRow As PDFLine
        Dim searchRowPage, startPageIndex, endPageIndex As Integer
        Dim checkSumText As String
        Dim checkSum As Decimal


        'Campaign Prices Table
        searchTopRow = SearchWords(parsedPDF, {"Kampagnengebühren", "insgesamt", ":"}, 0)
        ' A missing total line means the layout is not as expected, and the whole conversion
        ' fails.
        If searchTopRow Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
        End If
        'search top invoicePosition line with required data
        'Index of row after invoice position header row (first data row is directly after header row)
        searchRowPage = searchTopRow.PDFPage.PageNo - 1
        ' The amount is the second-to-last item on the total line, so the line's last item is
        ' never parsed. A total line with fewer than two items throws here.
        checkSumText = searchTopRow.Items(searchTopRow.Items.Count - 2).Text
        checkSum = 0
        ' A parse failure becomes a ReadInvoiceFailedException instead of returning zero, because
        ' a zero here would make every later checksum comparison meaningless.
        If Not Decimal.TryParse(checkSumText, Globalization.NumberStyles.Number, _numberCulture, checkSum) Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
        End If
        ' Each table's printed total goes into the net amount, not the sum of the parsed items.
        ' The two are equal only because the Parse methods enforce equality.
        netAmount += checkSum

        ' The campaign table can start on any page from the first one up to the page of its own
        ' total line.
        startPageIndex = 0
        endPageIndex = searchRowPage
        ConvertCampaignTable(invoice, parsedPDF, startPageIndex, endPageIndex, checkSum)

        'Adjustment Prices Table
        searchTopRow = SearchWords(parsedPDF, {"Anpassungen", "insgesamt", ":"}, endPageIndex)
        ' The search for the adjustments total starts at the page where the campaigns ended, so it
        ' cannot match a line on an earlier page.
        If searchTopRow Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
        End If
        'search top invoicePosition line with required data
        'Index of row after invoice position header row (first data row is directly after header row)
        searchRowPage = searchTopRow.PDFPage.PageNo - 1
        checkSumText = searchTopRow.Items(searchTopRow.Items.Count - 2).Text
        checkSum = 0
        If Not Decimal.TryParse(checkSumText, Globalization.NumberStyles.Number, _numberCulture, checkSum) Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
        End If
        netAmount += checkSum

        ' The adjustments table is looked for from the campaigns' total page up to its own total
        ' page. Both tables may share a page.
        startPageIndex = endPageIndex
        endPageIndex = searchRowPage
        ConvertAdjustmentTable(invoice, parsedPDF, startPageIndex, endPageIndex, checkSum)


        'Advertising Fees Table
        searchTopRow = SearchWords(parsedPDF, {"Gesetzliche", "Anzeigengebühren", "gesamt", ":"}, startPageIndex)
        ' This search receives startPageIndex, which at this point holds the page of the campaigns
        ' total.
        If searchTopRow Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
        End If
        'search top invoicePosition line with required data
        'Index of row after invoice position header row (first data row is directly after header row)
        searchRowPage = searchTopRow.PDFPage.PageNo - 1
        checkSumText = searchTopRow.Items(searchTopRow.Items.Count - 2).Text
        checkSum = 0
        If Not Decimal.TryParse(checkSumText, Globalization.NumberStyles.Number, _numberCulture, checkSum) Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
        End If
        netAmount += checkSum

        ' The fees table range runs from the adjustments' start page up to the page of the fees
        ' total.
        startPageIndex = endPageIndex
        endPageIndex = searchRowPage
        ConvertAdvertisingFeesTableTable(invoice, parsedPDF, startPageIndex, endPageIndex, checkSum)

        ' For example, printed totals of 80.00, -5.00 and 25.00 give a net amount of 100.00.
        Return netAmount
    End Function

    ''' <summary>
    ''' Describes the campaign table and hands the extracted rows to ParseCampaignTable. It must run
    ''' first, because the parser replaces invoice.Items, and the later tables take their position
    ''' numbers from those items.
    ''' </summary>
    Private Sub ConvertCampaignTable(invoice As Invoice,
                                     parsedPDF As PDF,
                                     fromPageIndex As Integer,
                                     toPageIndex As Integer,
                                     checkSum As Decimal)
        Dim table As Table = Nothing
        Dim tableTerminationSequence As List(Of TableTerminationSequence)
        Dim tableIntroductionSequence As List(Of TableTerminationSequence)
        Dim tableColumnDescriptions As List(Of TableColumnDescription)
        Dim tableDescription As TableDescription

        ' The table starts after a line that contains these header words in sequence.
        tableIntroductionSequence = New List(Of TableTerminationSequence) From {
            CreateTableTerminationSequence({"Kampagne", "Kampagnentyp", "Klicks", "Durchschnittliche", "CPC", "Betrag"}, TableSequenceLine.TableTerminationSequenceSearchMode.Continuous, False)}

        ' The table ends at the same total line that ConvertTables read the checksum from, so the
        ' rows cover exactly what that total sums up.
        tableTerminationSequence = New List(Of TableTerminationSequence) From {
            CreateTableTerminationSequence({"Kampagnengebühren", "insgesamt", ":"}, TableSequenceLine.TableTerminationSequenceSearchMode.Ending, False)}

        ' The five column ranges are adjacent and do not overlap. A cell is placed in the column
        ' whose range covers it. NotRequired lets rows with only some columns filled through,
        ' which ParseCampaignTable relies on for wrapped descriptions.
        tableColumnDescriptions = New List(Of TableColumnDescription) From {
            New TableColumnDescription("Kampagne", 47, 205, TableColumnDescription.ColumnValueRequirements.NotRequired),
            New TableColumnDescription("Kampagnentyp", 206, 327, TableColumnDescription.ColumnValueRequirements.NotRequired),
            New TableColumnDescription("Klicks", 328, 366, TableColumnDescription.ColumnValueRequirements.NotRequired),
            New TableColumnDescription("Durchschnittliche CPC", 367, 469, TableColumnDescription.ColumnValueRequirements.NotRequired),
            New TableColumnDescription("Betrag", 470, 550, TableColumnDescription.ColumnValueRequirements.NotRequired)
        }

        ' This is the only one of the three tables that may begin at the top of a page.
        tableDescription = New TableDescription("Positionstabelle",
                                                tableIntroductionSequence,
                                                tableTerminationSequence,
                                                tableColumnDescriptions) With {
                                                    .PageUpperBoundAsTableStartAllowed = True,
                                                    .PageLowerBoundAsTableEndAllowed = True}

        Try
            table = parsedPDF.GetTable(tableDescription, fromPageIndex, toPageIndex)
            ParseCampaignTable(invoice, table, checkSum)
        Catch ex As Exception
            ' Every failure is wrapped in one exception type, including the checksum mismatch
            ' raised by the parser. The inner message and stack trace are kept only as text in the
            ' new message.
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Combines physical table rows into logical campaign items. A campaign's name can wrap over
    ''' several rows, and its values can sit on the first row or on a later one. Multi-row patterns
    ''' are tried first, and only when the first cell's first item has a Top below 44. Rows that fit
    ''' no pattern end the conversion with an exception.
    ''' </summary>
    Private Sub ParseCampaignTable(invoice As Invoice, invoicePositionTable As Table, checkSum As Decimal)
        Dim rowIndex As Integer
        Dim rowCount As Integer
        rowCount = invoicePositionTable.Rows.Count
        rowIndex = 0

        Dim positionCounter As Integer
        positionCounter = 1

        Dim quantity As Decimal
        Dim unitPrice As Decimal
        Dim totalPriceNet As Decimal
        totalPriceNet = 0
        Dim articleDescription As String
        articleDescription = ""
        Dim articleGroup As String
        articleGroup = ""

        ' Replaces any existing items, so this parser defines the start of the item list for the
        ' two parsers that run after it.
        invoice.Items = New List(Of InvoiceItem)
        While rowIndex < rowCount

            Dim currentRow As TableRow = invoicePositionTable.Rows(rowIndex)
            Dim successfulDetected As Boolean = False

            ' The three multi-row patterns are tried only for rows whose first item passes this
            ' position test. Any other row goes straight to the simpler fallback patterns below.
            If currentRow.TableCells(0).Items(0).Top < 44 Then
                ' Pattern: a row with all five columns, followed by two rows with only a name
                ' fragment, the last of which ends in an eight-character code. The bounds test
                ' makes sure rows rowIndex+1 and rowIndex+2 exist before they are read.
                If True AndAlso
                        rowIndex < rowCount - 2 AndAlso
                        currentRow.TableCells.Count = 5 AndAlso
                        invoicePositionTable.Rows(rowIndex + 1).TableCells.Count = 1 AndAlso
                        invoicePositionTable.Rows(rowIndex + 2).TableCells.Count = 1 AndAlso
                        IsLastDescriptionLine(invoicePositionTable.Rows(rowIndex + 2).TableCells.Item("Kampagne").ToString) Then
                    'this is the postion's first line has both the article description parts, and the value
                    'and this is secondpart of article's description
                    'and belongs to the article description parts too
                    'the value row is so far completed

                    Dim descriptionLineSecondPart As TableRow = invoicePositionTable.Rows(rowIndex + 1)
                    ' All values come from the first row, and the name joins the three fragments
                    ' with spaces. Three rows are consumed.
                    Dim descriptionLineThirdPart As TableRow = invoicePositionTable.Rows(rowIndex + 2)
                    articleDescription = currentRow.TableCells.Item("Kampagne").ToString & " " & descriptionLineSecondPart.TableCells.Item("Kampagne").ToString & " " & descriptionLineThirdPart.TableCells.Item("Kampagne").ToString
                    quantity = currentRow.TableCells.Item("Klicks").CellValue
                    unitPrice = Decimal.Parse(currentRow.TableCells.Item("Durchschnittliche CPC").Items(0).Text, _numberCulture)
                    totalPriceNet = Decimal.Parse(currentRow.TableCells.Item("Betrag").Items(0).Text, _numberCulture)
                    articleGroup = currentRow.TableCells.Item("Kampagnentyp").ToString
                    successfulDetected = True
                    rowIndex += 3
                ElseIf True AndAlso
                        rowIndex < rowCount - 1 AndAlso
                        currentRow.TableCells.Count = 5 AndAlso
                        invoicePositionTable.Rows(rowIndex + 1).TableCells.Count = 1 AndAlso
                        IsLastDescriptionLine(invoicePositionTable.Rows(rowIndex + 1).TableCells.Item("Kampagne").ToString) Then
                    'this is the postion's first line has both the article description parts, and the value
                    'and this is secondpart of article's description
                    'and belongs to the article description parts too
                    'the value row is so far completed

                    Dim descriptionLineSecondPart As TableRow = invoicePositionTable.Rows(rowIndex + 1)
                    ' Pattern: a five-column row whose single continuation row ends in the code.
                    ' Two rows are consumed.
                    articleDescription = currentRow.TableCells.Item("Kampagne").ToString & " " & descriptionLineSecondPart.TableCells.Item("Kampagne").ToString
                    quantity = currentRow.TableCells.Item("Klicks").CellValue
                    unitPrice = Decimal.Parse(currentRow.TableCells.Item("Durchschnittliche CPC").Items(0).Text, _numberCulture)
                    totalPriceNet = Decimal.Parse(currentRow.TableCells.Item("Betrag").Items(0).Text, _numberCulture)
                    articleGroup = currentRow.TableCells.Item("Kampagnentyp").ToString
                    successfulDetected = True
                    rowIndex += 2
                ElseIf True AndAlso
                        rowIndex < rowCount - 3 AndAlso
                        currentRow.TableCells.Count = 1 AndAlso
                        invoicePositionTable.Rows(rowIndex + 1).TableCells.Count = 4 AndAlso
                        invoicePositionTable.Rows(rowIndex + 2).TableCells.Count = 1 AndAlso
                        invoicePositionTable.Rows(rowIndex + 3).TableCells.Count = 1 AndAlso
                        IsLastDescriptionLine(invoicePositionTable.Rows(rowIndex + 3).TableCells.Item("Kampagne").ToString) Then
                    'this is the postion's first line has only the article description first part
                    'this is the second line, that had the value parts
                    'and belongs to the article description too
                    'this is the postion's third line has only the article description second part

                    Dim descriptionLine As TableRow = invoicePositionTable.Rows(rowIndex + 1)
                    ' Pattern: a name-only row, a four-column value row, then two name-only rows,
                    ' the last ending in the code. The value row's Kampagne column is not read.
                    ' The name joins rows 0, 2 and 3, and four rows are consumed.
                    Dim descriptionLineSecondPart As TableRow = invoicePositionTable.Rows(rowIndex + 2)
                    Dim descriptionLineThirdPart As TableRow = invoicePositionTable.Rows(rowIndex + 3)
                    articleDescription = currentRow.TableCells.Item("Kampagne").ToString & " " & descriptionLineSecondPart.TableCells.Item("Kampagne").ToString & " " & descriptionLineThirdPart.TableCells.Item("Kampagne").ToString
                    quantity = descriptionLine.TableCells.Item("Klicks").CellValue
                    unitPrice = Decimal.Parse(descriptionLine.TableCells.Item("Durchschnittliche CPC").Items(0).Text, _numberCulture)
                    totalPriceNet = Decimal.Parse(descriptionLine.TableCells.Item("Betrag").Items(0).Text, _numberCulture)
                    articleGroup = descriptionLine.TableCells.Item("Kampagnentyp").ToString
                    successfulDetected = True
                    rowIndex += 4
                End If
            End If

            ' Fallbacks that do not check the trailing code. A five-column row stands alone; a
            ' name-only row must be followed by a value row and one more name row.
            If successfulDetected = False Then

                ' A complete row is one item. Its Kampagne text is used as it is, with nothing
                ' joined to it.
                If currentRow.TableCells.Count = 5 Then
                    'this is the postion's first line has both the article description parts, and the value
                    '   and this is secondpart of article's description
                    '   and belongs to the article description parts too
                    '       the value row is so far completed
                    articleDescription = currentRow.TableCells.Item("Kampagne").ToString
                    quantity = currentRow.TableCells.Item("Klicks").CellValue
                    unitPrice = Decimal.Parse(currentRow.TableCells.Item("Durchschnittliche CPC").Items(0).Text, _numberCulture)
                    totalPriceNet = Decimal.Parse(currentRow.TableCells.Item("Betrag").Items(0).Text, _numberCulture)
                    articleGroup = currentRow.TableCells.Item("Kampagnentyp").ToString
                    rowIndex += 1
                ElseIf currentRow.TableCells.Count = 1 And rowIndex <= rowCount - 3 Then
                    'this is the postion's first line has only the article description first part
                    '   this is the second line, that had the value parts
                    '   and belongs to the article description too
                    '   this is the postion's third line has only the article description second part
                    Dim line2 As TableRow = invoicePositionTable.Rows(rowIndex + 1)
                    ' The bound on the branch above makes sure rowIndex+2 exists. Because that
                    ' branch uses And rather than AndAlso, both of its conditions are always
                    ' evaluated.
                    Dim line3 As TableRow = invoicePositionTable.Rows(rowIndex + 2)
                    ' A four-column value row contributes no name. The description joins rows 0
                    ' and 2 only, and three rows are consumed.
                    If line2.TableCells.Count = 4 AndAlso line3.TableCells.Count = 1 Then
                        articleDescription = currentRow.TableCells.Item("Kampagne").ToString & " " & line3.TableCells.Item("Kampagne").ToString
                        quantity = line2.TableCells.Item("Klicks").CellValue
                        unitPrice = Decimal.Parse(line2.TableCells.Item("Durchschnittliche CPC").Items(0).Text, _numberCulture)
                        totalPriceNet = Decimal.Parse(line2.TableCells.Item("Betrag").Items(0).Text, _numberCulture)
                        articleGroup = line2.TableCells.Item("Kampagnentyp").ToString
                        rowIndex += 3
                    ElseIf line2.TableCells.Count = 5 AndAlso line3.TableCells.Count = 1 Then
                        articleDescription = currentRow.TableCells.Item("Kampagne").ToString & " " & line2.TableCells.Item("Kampagne").ToString & " " & line3.TableCells.Item("Kampagne").ToString
                        quantity = line2.TableCells.Item("Klicks").CellValue
                        unitPrice = Decimal.Parse(line2.TableCells.Item("Durchschnittliche CPC").Items(0).Text, _numberCulture)
                        totalPriceNet = Decimal.Parse(line2.TableCells.Item("Betrag").Items(0).Text, _numberCulture)
                        articleGroup = line2.TableCells.Item("Kampagnentyp").ToString
                        rowIndex += 3
                    Else
                        ' A name-only row followed by any other shape cannot be assigned, so the
                        ' conversion fails here instead of skipping rows.
                        Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage)
                    End If
                Else
                    ' Rows with two to four cells that match no pattern end up here. So does a
                    ' name-only row within the last two rows.
                    Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage)
                End If

            End If

            ' Zero-amount campaigns are dropped. Position numbers only advance for added items, so
            ' numbering stays without gaps, and the checksum is not affected.
            If totalPriceNet <> 0 Then
                'Adding new invoice item to invoice
                invoice.Items.Add(New InvoiceItem With {
                    .ArticleDescription = articleDescription,
                    .ArticleGroup = articleGroup,
                    .GoodsGroup = "Kampagnen",
                    .Quantity = quantity,
                    .PositionNo = positionCounter,
                    .TotalPriceNet = totalPriceNet,
                    .UnitPriceNet = unitPrice,
                    .TaxRate = _taxRatePercent,
                    .TotalPriceGross = Math.Round(totalPriceNet * (1 + (_taxRatePercent / 100)), 2, MidpointRounding.AwayFromZero)})

                ' For example, a net of 0.50 at 19 percent gives 0.595, which rounds away from
                ' zero to a gross of 0.60.
                positionCounter += 1
            End If
        End While

        'Check sum with summa summarum read from invoice
        Dim sumOfCalculatedInvoicePositionTotalPrice As Decimal
        ' At this point invoice.Items holds only campaign items, because the list was just
        ' recreated. An empty table gives a sum of zero.
        sumOfCalculatedInvoicePositionTotalPrice = invoice.Items.Select(Function(e) e.TotalPriceNet).Sum

        ' Exact decimal equality is required. Any difference, even 0.01, rejects the whole invoice
        ' with both figures in the message.
        If checkSum = sumOfCalculatedInvoicePositionTotalPrice Then
        Else
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.AmazonAdvertising_CheckSumError, checkSum, sumOfCalculatedInvoicePositionTotalPrice, "Kampagnengebühren"))
        End If
    End Sub

    ''' <summary>
    ''' Describes the adjustments table and parses it. It relies on ConvertCampaignTable having
    ''' already filled invoice.Items.
    ''' </summary>
    Private Sub ConvertAdjustmentTable(invoice As Invoice,
                                       parsedPDF As PDF,
                                       fromPageIndex As Integer,
                                       toPageIndex As Integer,
                                       checkSum As Decimal)
        Dim table As Table = Nothing
        Dim tableTerminationSequence As List(Of TableTerminationSequence)
        Dim tableIntroductionSequence As List(Of TableTerminationSequence)
        Dim tableColumnDescriptions As List(Of TableColumnDescription)
        Dim tableDescription As TableDescription

        ' Unlike the campaign table, this table may not start at the top of a page.
        tableIntroductionSequence = New List(Of TableTerminationSequence) From {
            CreateTableTerminationSequence({"Datum", "Comment", "Betrag"}, TableSequenceLine.TableTerminationSequenceSearchMode.Continuous, False)}

        tableTerminationSequence = New List(Of TableTerminationSequence) From {
            CreateTableTerminationSequence({"Anpassungen", "insgesamt", ":"}, TableSequenceLine.TableTerminationSequenceSearchMode.Ending, False)}
        ' Three adjacent, non-overlapping column ranges. The Datum column is defined but never
        ' read by ParseAdjustmentTable.
        tableColumnDescriptions = New List(Of TableColumnDescription) From {
            New TableColumnDescription("Datum", 47, 151, TableColumnDescription.ColumnValueRequirements.NotRequired),
            New TableColumnDescription("Comment", 152, 469, TableColumnDescription.ColumnValueRequirements.NotRequired),
            New TableColumnDescription("Betrag", 470, 550, TableColumnDescription.ColumnValueRequirements.NotRequired)
        }

        tableDescription = New TableDescription("Positionstabelle",
                                                tableIntroductionSequence,
                                                tableTerminationSequence,
                                                tableColumnDescriptions) With {
                                                    .PageUpperBoundAsTableStartAllowed = False,
                                                    .PageLowerBoundAsTableEndAllowed = True}

        Try
            table = parsedPDF.GetTable(tableDescription, fromPageIndex, toPageIndex)
            ' Any exception in here is wrapped into a ReadInvoiceFailedException. That includes
            ' Max on an empty item list, which throws InvalidOperationException when no campaign
            ' item was added.
            ParseAdjustmentTable(invoice, table, checkSum)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Each adjustment becomes one item with quantity 1 and a unit price equal to its amount. The
    ''' items are collected separately and added to the invoice only after the checksum matches, so
    ''' a failing table leaves invoice.Items unchanged.
    ''' </summary>
    Private Sub ParseAdjustmentTable(invoice As Invoice, invoicePositionTable As Table, checkSum As Decimal)
        Dim rowIndex As Integer
        Dim rowCount As Integer
        rowCount = invoicePositionTable.Rows.Count
        rowIndex = 0

        Dim positionCounter As Integer
        ' Numbering continues after the highest existing position. For example, campaign items 1
        ' to 4 make the first adjustment number 5.
        positionCounter = invoice.Items.Select(Function(e) e.PositionNo).Max + 1

        Dim quantity As Decimal
        ' Quantity is never changed, so every adjustment and fee item has quantity 1.
        quantity = 1
        Dim totalPriceNet As Decimal
        totalPriceNet = 0
        Dim articleDescription As String
        articleDescription = ""
        Dim newInvoiceItems As New List(Of InvoiceItem)

        While rowIndex < rowCount
            Dim currentRow As TableRow = invoicePositionTable.Rows(rowIndex)

            ' A row with all three columns is a complete adjustment. Its comment text is the
            ' description.
            If currentRow.TableCells.Count = 3 Then
                'isfirst item line
                articleDescription = currentRow.TableCells.Item("Comment").ToString
                totalPriceNet = Decimal.Parse(currentRow.TableCells.Item("Betrag").Items(0).Text, _numberCulture)
                rowIndex += 1
            ElseIf currentRow.TableCells.Count = 1 And rowIndex <= rowCount - 3 Then
                ' The amount comes from the middle row. The description joins the comment text of
                ' the first and third rows, and three rows are consumed.
                Dim descriptionLine As TableRow = invoicePositionTable.Rows(rowIndex + 1)
                Dim descriptionLineSecondPart As TableRow = invoicePositionTable.Rows(rowIndex + 2)

                articleDescription = currentRow.TableCells.Item("Comment").ToString & " " & descriptionLineSecondPart.TableCells.Item("Comment").ToString
                totalPriceNet = Decimal.Parse(descriptionLine.TableCells.Item("Betrag").Items(0).Text, _numberCulture)
                rowIndex += 3
            Else
                ' Two-cell rows, and one-cell rows near the end of the table, cannot be assigned
                ' and stop the conversion.
                Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage)
            End If

            ' Negative amounts are kept as items, so price reductions stay in the sum.
            If totalPriceNet <> 0 Then
                'Adding new invoice item to invoice
                newInvoiceItems.Add(New InvoiceItem With {
                                    .ArticleDescription = articleDescription,
                                    .ArticleGroup = "",
                                    .GoodsGroup = "Anpassungen",
                                    .Quantity = quantity,
                                    .PositionNo = positionCounter,
                                    .TotalPriceNet = totalPriceNet,
                                    .UnitPriceNet = totalPriceNet,
                                    .TaxRate = _taxRatePercent,
                                    .TotalPriceGross = Math.Round(totalPriceNet * (1 + (_taxRatePercent / 100)), 2, MidpointRounding.AwayFromZero)})

                positionCounter += 1
            End If
        End While

        'Check sum with summa summarum read from invoice
        Dim sumOfCalculatedInvoicePositionTotalPrice As Decimal
        ' Only this table's new items are summed, so the campaign items cannot mask a mismatch.
        sumOfCalculatedInvoicePositionTotalPrice = newInvoiceItems.Select(Function(e) e.TotalPriceNet).Sum

        If checkSum = sumOfCalculatedInvoicePositionTotalPrice Then
        Else
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.AmazonAdvertising_CheckSumError, checkSum, sumOfCalculatedInvoicePositionTotalPrice, "Anpassungen"))
        End If

        ' Appended only after the checksum passes.
        invoice.Items.AddRange(newInvoiceItems)
    End Sub

    ''' <summary>
    ''' Describes the fees table, whose rows each hold a country and an amount, and parses it.
    ''' </summary>
    Private Sub ConvertAdvertisingFeesTableTable(invoice As Invoice,
                                     parsedPDF As PDF,
                                     fromPageIndex As Integer,
                                     toPageIndex As Integer,
                                     checkSum As Decimal)
        Dim table As Table = Nothing
        Dim tableTerminationSequence As List(Of TableTerminationSequence)
        Dim tableIntroductionSequence As List(Of TableTerminationSequence)
        Dim tableColumnDescriptions As List(Of TableColumnDescription)
        Dim tableDescription As TableDescription

        ' The table starts after the line with these two header words.
        tableIntroductionSequence = New List(Of TableTerminationSequence) From {
            CreateTableTerminationSequence({"Land", "Betrag"}, TableSequenceLine.TableTerminationSequenceSearchMode.Continuous, False)}
        tableTerminationSequence = New List(Of TableTerminationSequence) From {
            CreateTableTerminationSequence({"Gesetzliche", "Anzeigengebühren", "gesamt", ":"}, TableSequenceLine.TableTerminationSequenceSearchMode.Ending, False)}
        ' Two column ranges. The country name gets the wide first range, and everything from 325
        ' on is the amount.
        tableColumnDescriptions = New List(Of TableColumnDescription) From {
            New TableColumnDescription("Land", 47, 324, TableColumnDescription.ColumnValueRequirements.NotRequired),
            New TableColumnDescription("Betrag", 325, 550, TableColumnDescription.ColumnValueRequirements.NotRequired)
        }

        ' Like the adjustments table, it may not start at the top of a page but may run to the end
        ' of one.
        tableDescription = New TableDescription("Positionstabelle",
                                                tableIntroductionSequence,
                                                tableTerminationSequence,
                                                tableColumnDescriptions) With {
                                                    .PageUpperBoundAsTableStartAllowed = False,
                                                    .PageLowerBoundAsTableEndAllowed = True}

        Try
            table = parsedPDF.GetTable(tableDescription, fromPageIndex, toPageIndex)
            ParseAdvertisingFeesTable(invoice, table, checkSum)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Each table row becomes exactly one item. There is no merging of rows, and row shapes are not
    ''' checked.
    ''' </summary>
    Private Sub ParseAdvertisingFeesTable(invoice As Invoice, invoicePositionTable As Table, checkSum As Decimal)
        Dim newInvoiceItems As List(Of InvoiceItem)
        newInvoiceItems = New List(Of InvoiceItem)

        Dim positionCounter As Integer
        ' Continues numbering after all earlier items, including the adjustments.
        positionCounter = invoice.Items.Select(Function(e) e.PositionNo).Max + 1

        Dim quantity As Decimal
        quantity = 1
        Dim totalPriceNet As Decimal
        totalPriceNet = 0
        Dim articleDescription As String
        articleDescription = ""

        For Each currentRow As TableRow In invoicePositionTable.Rows
            'isfirst item line
            articleDescription = currentRow.TableCells.Item("Land").ToString
            ' A row whose amount column is empty throws when its first item is read, and the
            ' exception is wrapped by the caller.
            totalPriceNet = Decimal.Parse(currentRow.TableCells.Item("Betrag").Items(0).Text, _numberCulture)

            ' Zero-fee countries produce no item and use no position number.
            If totalPriceNet <> 0 Then
                'Adding new invoice item to invoice
                newInvoiceItems.Add(New InvoiceItem With {
                                    .ArticleDescription = articleDescription,
                                    .ArticleGroup = "",
                                    .GoodsGroup = "Gesetzliche Anzeigengebühren",
                                    .Quantity = quantity,
                                    .PositionNo = positionCounter,
                                    .TotalPriceNet = totalPriceNet,
                                    .UnitPriceNet = totalPriceNet,
                                    .TaxRate = _taxRatePercent,
                                    .TotalPriceGross = Math.Round(totalPriceNet * (1 + (_taxRatePercent / 100)), 2, MidpointRounding.AwayFromZero)})

                positionCounter += 1
            End If
        Next

        'Check sum with summa summarum read from invoice
        Dim sumOfCalculatedInvoicePositionTotalPrice As Decimal
        ' Only the fee items just built are compared with the printed fee total.
        sumOfCalculatedInvoicePositionTotalPrice = newInvoiceItems.Select(Function(e) e.TotalPriceNet).Sum

        If checkSum = sumOfCalculatedInvoicePositionTotalPrice Then
        Else
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.AmazonAdvertising_CheckSumError, checkSum, sumOfCalculatedInvoicePositionTotalPrice, "Gesetzliche Anzeigengebühren"))
        End If

        ' Appended only after the checksum passes.
        invoice.Items.AddRange(newInvoiceItems)

    End Sub

    ''' <summary>
    ''' Decides whether a campaign name fragment is the last one, by testing its end for an
    ''' eight-character code. Matching is case-sensitive, so only lowercase letters and digits
    ''' count. "ab12cd34" passes, "AB12CD34" does not.
    ''' </summary>
    Private Function IsLastDescriptionLine(s As String) As Boolean
        'valid forms to last description line are:
        '
        '"-ABCDEFGH"
        'or
        '"- ABCDEFGH"
        'or
        '"ABCDEFGH"
        'whereby A to H are either letters (a to z) or digits (0 to 9)
        If s.Length = 8 Then
            ' An eight-character text must be the code itself.
            Return IsCode(s)
        ElseIf s.Length = 9 Then
            ' A nine-character text must be a hyphen followed directly by the code, as in
            ' "-ab12cd34".
            Return s.StartsWith("-") AndAlso IsCode(s.Substring(1))
        ElseIf s.Length > 9 Then
            ' Longer texts are judged by their last ten characters, which must be a hyphen, a
            ' space and the code. "Sale - ab12cd34" passes, while "x-ab12cd34" fails because its
            ' tail starts with "x-".
            Dim t As String = s.Substring(s.Length - 10)
            ' Exactly ten characters in the form "- ab12cd34" also pass here.
            Return t.StartsWith("- ") AndAlso IsCode(t.Substring(2))
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The anchors require the whole text to be eight lowercase ASCII letters or digits.
    ''' </summary>
    Private Function IsCode(s As String) As Boolean
        Return Regex.IsMatch(s, "^[a-z0-9]{8}$")
    End Function

End Class
