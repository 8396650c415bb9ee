' Reads one supplier's utility bills from a parsed PDF into an Invoice. IsInvoice recognises the
' layout by the supplier's name line near the top of page one, and ConvertParsedPdf then fills the
' invoice in a fixed order: header, fixed sender, billing and delivery addresses, item table, VAT
' sums. Each step reads fixed page positions or text markers, and any failure becomes a
' ReadInvoiceFailedException with a step-specific message. The header and the sums both look for
' the gross-amount line on the third page first and then on the fourth.
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports EM3.V2.Base.Extensions
Imports System.Globalization
Public Class StadtwerkeTrier
    Inherits PdfParser2

    ''' <summary>
    ''' German culture for all number and date parsing, so "1.234,56" becomes 1234.56 and dates are
    ''' read day first.
    ''' </summary>
    Private ReadOnly _numberCulture As CultureInfo = CultureInfo.GetCultureInfo("de-DE")

    Private _InvoiceTypeName As String = "StadtwerkeTrier"
    Public Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    ''' <summary>
    ''' Copied onto every produced invoice by ConvertHeader.
    ''' </summary>
    Private _InvoiceTypeId As Integer = 111
    Public Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' Invoice fields this format fills, returned as a new list on each access.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {
        EM3MappingType.InvoiceNo,
        EM3MappingType.StoreNo,
        EM3MappingType.Date,
        EM3MappingType.PerformancePeriod,
        EM3MappingType.TotalAmount,
        EM3MappingType.SenderName,
        EM3MappingType.SenderPostalCode,
        EM3MappingType.SenderCity,
        EM3MappingType.SenderStreet,
        EM3MappingType.SenderVatID,
        EM3MappingType.InvoiceName,
        EM3MappingType.InvoicePostalCode,
        EM3MappingType.InvoiceCity,
        EM3MappingType.InvoiceStreet,
        EM3MappingType.DeliveryName,
        EM3MappingType.DeliveryPostalCode,
        EM3MappingType.DeliveryCity,
        EM3MappingType.DeliveryStreet,
        EM3MappingType.Article,
        EM3MappingType.AdditionalArticle,
        EM3MappingType.Quantity,
        EM3MappingType.UnitPriceNet,
        EM3MappingType.TotalPriceNet}
        End Get
    End Property

    Public Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            ' Only the first page's lines with Index below 20 are checked, so the supplier name
            ' must appear near the top of page one.
            Return parsedPDF.Pages(0).
                Lines.
                Where(Function(l) l.Index < 20 AndAlso l.ToString.StartsWith("SWT Stadtwerke Trier Versorgungs-GmbH")).
                Select(Function(l) l).
                FirstOrDefault IsNot Nothing
        Catch ex As Exception
            ' Any error, such as a PDF without pages, counts as "not this format" rather than
            ' propagating.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Order matters: ParseItemsTable sets invoice.Items and ConvertSums adds the VAT sum, and any
    ''' step failing aborts the whole conversion.
    ''' </summary>
    Protected Overrides Function ConvertParsedPdf(parsedPDF As PDF, configuration As Dictionary(Of String, String)) As Invoice

        Dim invoice As New Invoice
        ConvertHeader(invoice, parsedPDF)
        ConvertSenderAddress(invoice, parsedPDF)
        ConvertBillingAddress(invoice, parsedPDF)
        ConvertDeliveryAddress(invoice, parsedPDF)
        ConvertItemsTable(invoice, parsedPDF)
        ConvertSums(invoice, parsedPDF)
        Return invoice
    End Function

    Private Sub ConvertHeader(invoice As Invoice, parsedPDF As PDF)

        invoice.InvoiceTypeId = Me.InvoiceTypeId

        invoice.Currency = "EUR"

        Dim pdfLineItems As List(Of PDFLineItem)
        Dim itemText As String

        Try
            ' The value is the first text item to the right of the label; a missing label makes
            ' First throw, which is turned into the not-found exception.
            pdfLineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Rechnungsnummer:")
            invoice.No = pdfLineItems.First.Text
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        Try
            pdfLineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Vertragskonto")
            invoice.StoreNo = pdfLineItems.First.Text
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        Try
            pdfLineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Datum:")
            invoice.Date = DateTime.Parse(pdfLineItems.First.Text, _numberCulture)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)
        End Try

        ' The first item of the first line in this page-one region decides the voucher type; only
        ' the exact words "Rechnung" or "Gutschrift" are accepted.
        itemText = parsedPDF.Pages(0).GetLines(240, 300, 50, 300)(0).Items(0).Text

        If itemText = "Rechnung" Then
            invoice.VoucherType = VoucherTypeEnum.Voucher
        ElseIf itemText = "Gutschrift" Then
            invoice.VoucherType = VoucherTypeEnum.CreditVoucher
        Else
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceTypeUnknownMessage)
        End If

        ' The performance period is read only from the third page (index 2), so a PDF with fewer
        ' than three pages fails here.
        Dim word As PDFLine = parsedPDF.Pages(2).
            Lines.
            Where(Function(l) l.ToString.StartsWith("Abrechnung für den Zeitraum")).
            Select(Function(l) l).
            FirstOrDefault

        If word Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_PerformancePeriodInvalidMessage)

        Try
            ' Items 0 to 3 are the four words of the prefix, so item 4 is the start date and item
            ' 6 the end date, with one word between them.
            invoice.PerformancePeriodFrom = DateTime.Parse(word.Items(4).Text, _numberCulture)
            invoice.PerformancePeriodTo = DateTime.Parse(word.Items(6).Text, _numberCulture)
            invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_PerformancePeriodInvalidMessage)
        End Try

        Try
            ' The gross-amount line is expected as the second-to-last line of page index 2,
            ' otherwise of page index 3; ConvertSums repeats the same search to pick its page.
            word = parsedPDF.Pages(2).Lines(parsedPDF.Pages(2).Lines.Count - 2)
            If Not word.ToString.StartsWith("Bruttobetrag") Then
                word = parsedPDF.Pages(3).Lines(parsedPDF.Pages(3).Lines.Count - 2)
                If Not word.ToString.StartsWith("Bruttobetrag") Then Throw New ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
            End If
            ' The amount is the second-to-last item, before the trailing currency word:
            ' "Bruttobetrag 1.234,56 EUR" gives item "1.234,56" and 1234.56.
            Dim item As PDFLineItem = word.Items(word.Items.Count - 2)
            invoice.TotalAmount = Convert.ToDecimal(item.Text, _numberCulture)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
        End Try
    End Sub

    Private Sub ConvertSenderAddress(invoice As Invoice, parsedPDF As PDF)
        'Absender
        Try
            ' The sender is fixed for this format and not read from the PDF.
            invoice.SenderAddress = New Address With {
        .Address = "Postfach 3440",
        .AddressTypeId = Address.AddressTypeEnum.Sender,
        .City = "Trier",
        .Name = "SWT Stadtwerke Trier Versorgungs-GmbH",
        .PostalCode = "54224",
        .VatId = "DE814177964",
                .IBAN = ""}
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
        End Try
    End Sub

    Private Sub ConvertBillingAddress(invoice As Invoice, parsedPDF As PDF)
        Try
            ' The tuple's second to sixth members map to name, additional name, street, city and
            ' postal code; the first is not used.
            Dim parsedAddress = Parser2Helper.ParseAddress(parsedPDF.Pages(0).GetLines(140, 200, 50, 300))
            invoice.InvoiceAddress = New Address With {
        .Address = parsedAddress.Item4,
        .AddressTypeId = Address.AddressTypeEnum.InvoiceAddress,
        .City = parsedAddress.Item5,
        .Name = parsedAddress.Item2,
        .AdditionalName = parsedAddress.Item3,
        .PostalCode = parsedAddress.Item6,
        .VatId = "",
                .IBAN = ""}
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End Try
    End Sub

    Private Sub ConvertDeliveryAddress(invoice As Invoice, parsedPDF As PDF)
        Try
            Dim addressLines As List(Of PDFLine) = parsedPDF.Pages(0).GetLines(300, 370, 50, 300)
            invoice.DeliveryAddress = New Address With {
        .Address = addressLines(1).ToString.Before(","),
        .AddressTypeId = Address.AddressTypeEnum.DeliveryAddress,
        .City = addressLines(1).ToString().After(", ").After(" "),
        .Name = If(addressLines.Count = 3, addressLines(2).ToString(), ""),
        .AdditionalName = "",
        .PostalCode = addressLines(1).ToString().After(", ").Before(" "),
        .VatId = "",
                .IBAN = ""}
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_DeliveryAddressNotFoundMessage)
        End Try
    End Sub

    Private Sub ConvertItemsTable(invoice As Invoice, parsedPdf As PDF)
        Dim tabelle As Table = Nothing
        Dim description As TableDescription = CreateTableDescription()
        Try
            tabelle = parsedPdf.GetTable(description)
            ParseItemsTable(invoice, tabelle)
        Catch ex As Exception
            ' The message carries the original error text and stack trace, so table problems can
            ' be traced to the failing row.
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' The table starts at either of two header-word sequences and ends at the "Zwischensumme vor
    ''' Abgaben" line.
    ''' </summary>
    Private Function CreateTableDescription() As TableDescription
        Dim startTerminations As New List(Of TableTerminationSequence)
        startTerminations.Add(CreateTableTerminationSequence(New String() {"Entgeltermittlung", "Preis", "Gesamt-"}, TableSequenceLine.TableTerminationSequenceSearchMode.ExtensiveCompareForOneLine, False))
        startTerminations.Add(CreateTableTerminationSequence(New String() {"Ermittlung", "der", "Preis", "Gesamt-"}, TableSequenceLine.TableTerminationSequenceSearchMode.ExtensiveCompareForOneLine, False))
        Dim endTerminations As New List(Of TableTerminationSequence)
        endTerminations.Add(CreateTableTerminationSequence(New String() {"Zwischensumme", "vor", "Abgaben"}, TableSequenceLine.TableTerminationSequenceSearchMode.StartsWithForWholeText, True))

        Dim columns As New List(Of TableColumnDescription)
        ' "Komplett" spans 50 to 430, covering both the Artikel (50 to 240) and Menge (250 to 430)
        ' ranges, so a row's cell count tells which columns hold text.
        columns.Add(New TableColumnDescription("Komplett", 50, 430, TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New TableColumnDescription("Artikel", 50, 240, TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New TableColumnDescription("Menge", 250, 430, TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New TableColumnDescription("Preis", 440, 600, TableColumnDescription.ColumnValueRequirements.None))

        Dim description As New TableDescription("Positionstabelle", startTerminations, endTerminations, columns)
        ' The table may not begin at a page's top boundary but may end at a page's bottom
        ' boundary.
        description.PageUpperBoundAsTableStartAllowed = False
        description.PageLowerBoundAsTableEndAllowed = True

        Return description
    End Function

    ''' <summary>
    ''' Rows are grouped into positions: a row without a price starts a position, and the following
    ''' price rows add to it.
    ''' </summary>
    Private Sub ParseItemsTable(invoice As Invoice, table As Table)
        invoice.Items = New List(Of InvoiceItem)
        ' PositionNo 0 marks "not yet a real item", so nothing is added before the first header
        ' row.
        Dim item As InvoiceItem = New InvoiceItem With {.PositionNo = 0}
        Dim index As Integer = 0
        For Each row As TableRow In table.Rows
            ' Zeilen mit Zwischensumme oder Uebertrag nicht beachten
            If row.TableCells.Count = 3 AndAlso
               row.TableCells.Item("Menge") Is Nothing AndAlso
               (row.TableCells.Item("Komplett").ToString.StartsWith("Zwischensumme") OrElse
                row.TableCells.Item("Komplett").ToString.StartsWith("Übertrag") OrElse
                row.TableCells.Item("Preis").ToString = "betrag") Then
                ' Skipped are three-cell rows without quantity that are subtotals, carry-overs, or
                ' have the price text "betrag".
                Continue For
            End If

            ' Wenn Zeile keinen Preis enthält, dann beginnt eine neue Position
            If row.TableCells.Count = 2 Or (row.TableCells.Count = 3 AndAlso row.TableCells.Item("Preis") Is Nothing) Then
                ' The previous position is stored only if it got a non-zero net price.
                If item.PositionNo > 0 Then
                    invoice.Items.Add(item)
                End If
                index = index + 1
                item = New InvoiceItem
                item.PositionNo = index
                item.ArticleDescription = row.TableCells.Item("Komplett").ToString
            ElseIf row.TableCells.Count = 4 OrElse (row.TableCells.Count = 3 AndAlso row.TableCells.Item("Menge") Is Nothing) Then
                item.AdditionalArticleDescription = row.TableCells.Item("Artikel").ToString
                ' Prices are summed per position, with any Unicode minus sign turned into "-"
                ' first: "12,50 EUR" then "−2,50 EUR" gives 10.00.
                item.TotalPriceNet += Convert.ToDecimal(row.TableCells.Item("Preis").CellValue.Before("EUR").Replace("−", "-").Trim, _numberCulture)
                item.TaxRate = 19
                ' Quantity is always 1, so the unit price equals the accumulated total.
                item.Quantity = 1
                item.UnitPriceNet = item.TotalPriceNet
                ' Gross is net times 1.19 rounded to cents away from zero: 12.34 gives 14.6846,
                ' stored as 14.68.
                item.TotalPriceGross = Math.Round(item.TotalPriceNet * (1 + item.TaxRate / 100), 2, MidpointRounding.AwayFromZero)
                ' A position whose prices cancel to zero is dropped by resetting its number; a
                ' later non-zero price row restores it.
                If item.TotalPriceNet = 0 Then
                    item.PositionNo = 0
                Else
                    item.PositionNo = index
                End If
            Else
                Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & vbNewLine & " " & row.ToString)
            End If
        Next
        ' Stores the last open position, since no later header row triggers it.
        If item.PositionNo > 0 Then
            invoice.Items.Add(item)
        End If
    End Sub

    ''' <summary>
    ''' Builds one 19 % voucher-level SumAmount from the summary lines at the bottom of the page
    ''' holding the gross amount.
    ''' </summary>
    Private Sub ConvertSums(invoice As Invoice, parsedPdf As PDF)
        invoice.SumAmounts = New List(Of SumAmount)
        Try
            ' Same page choice as ConvertHeader: page index 2 if its second-to-last line starts
            ' with "Bruttobetrag", otherwise page index 3.
            Dim pageIndex As Integer = 2
            Dim line As PDFLine = parsedPdf.Pages(2).
            Lines(parsedPdf.Pages(2).Lines.Count - 2)
            If Not line.ToString.StartsWith("Bruttobetrag") Then
                pageIndex = 3
                line = parsedPdf.Pages(3).
            Lines(parsedPdf.Pages(3).Lines.Count - 2)
                If Not line.ToString.StartsWith("Bruttobetrag") Then
                    Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
                End If
            End If

            ' The last "Nettobetrag" line on that page is the start of the summary block.
            line = parsedPdf.Pages(pageIndex).
            Lines.
            Where(Function(l) l.ToString.StartsWith("Nettobetrag")).
            Select(Function(l) l).
            LastOrDefault
            If line IsNot Nothing Then
                Dim vatSum As New SumAmount With {
                .Level = EM3Invoice.SumAmountLevels.Voucher,
                .ItemType = EM3Invoice.SumAmountChangingItemTypes.Undefined,
                .TaxRate = 19,
                .VatType = EM3Invoice.SumAmountVATTypes.ALLGEMEINER_STEUERSATZ}
                ' Every matching line from there to the page end is added, so repeated net, gross
                ' or 19 % VAT lines are summed.
                For i = line.Index To parsedPdf.Pages(pageIndex).Lines.Count - 1
                    Dim lineText As String = parsedPdf.Pages(pageIndex).Lines(i).ToString
                    If lineText.StartsWith("Nettobetrag") Then
                        vatSum.Net += Convert.ToDecimal(lineText.After("Nettobetrag").Before("EUR"), _numberCulture)
                    ElseIf lineText.StartsWith("Bruttobetrag") Then
                        vatSum.Gross += Convert.ToDecimal(lineText.After("Bruttobetrag").Before("EUR"), _numberCulture)
                    ElseIf lineText.StartsWith("Umsatzsteuer 19 %") Then
                        ' The VAT amount lies between the closing parenthesis and "EUR" on the VAT
                        ' line.
                        vatSum.VAT += Convert.ToDecimal(lineText.After(")").Before("EUR"), _numberCulture)
                    End If
                Next
                invoice.SumAmounts.Add(vatSum)
                Parser2Helper.CreateTotals(invoice, True, 0D)
            Else
                Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
            End If
        Catch ex As Exception
            ' Every error here, including the exceptions thrown above, ends with the same no-sums
            ' message.
            Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
        End Try
    End Sub

End Class
