' Turns a two-layout order and payment statement PDF into an Invoice, with all amounts in EUR.
' IsInvoice recognises either layout from fixed text on the first and last pages. ConvertParsedPdf
' then fills the invoice in a fixed order: header, then sender, billing address, line items and
' sums. The header step is chosen by whether the last page opens with "Rechnung". ConvertSums must
' run last, because it only aggregates the items that ConvertItemsTable has already added.
Imports Ixnovia.Math
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base
Imports EM3.V2.PDF.Reader

Public Class UberEats
    Inherits PdfParser2

    ''' <summary>
    ''' Sign flip for payout-style figures: the total payout, the store sales line and the trailing
    ''' lines are multiplied by it, so a printed 100 becomes -100. The commission line keeps its
    ''' printed sign.
    ''' </summary>
    Private ReadOnly _amountFactor As Integer = -1
    ''' <summary>
    ''' Reassigned at the start of every ConvertParsedPdf call, so the initial True is never the
    ''' value that picks the header path.
    ''' </summary>
    Private _hasInvoiceAppendix As Boolean = True

    Private _InvoiceTypeName As String = "Uber Eats"
    Public Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Private _InvoiceTypeId As Integer = 109
    Public Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each read, naming the invoice fields this format fills.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) _
                From {EM3MappingType.InvoiceNo, EM3MappingType.VoucherDate, EM3MappingType.ExternalReference, EM3MappingType.BillingAddressName1, EM3MappingType.BillingAddressName2, EM3MappingType.BillingAddressName3, EM3MappingType.BillingAddressStreet, EM3MappingType.BillingAddressPostalCode, EM3MappingType.BillingAddressCity, EM3MappingType.BillingAddressVATID, EM3MappingType.BillingAddressIBAN, EM3MappingType.BillingAddressEMail, EM3MappingType.InvoiceItemQuantity, EM3MappingType.NetAmount, EM3MappingType.InvoiceItemVATRate, EM3MappingType.GrossAmount, EM3MappingType.CurrencyCode}
        End Get
    End Property

    ''' <summary>
    ''' Accepts two layouts. VB gives AndAlso higher precedence than OrElse, so each side of the
    ''' OrElse is a complete page-text test. Any exception, such as an empty page list or fewer than
    ''' four lines on the first page, makes the result False rather than an error.
    ''' </summary>
    Public Overrides Function IsInvoice(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
        Try
            Return parsedPDF.Pages.Last.Lines(0).AllItemsTextToString = "Rechnung" AndAlso parsedPDF.Pages.Last.Lines.Last.AllItemsTextToString.StartsWith("UberEatsGermanyGmbH") OrElse
                   parsedPDF.Pages.First.Lines.First.AllItemsTextToString = "Bestell-undZahlungsübersicht" AndAlso parsedPDF.Pages.First.Lines(parsedPDF.Pages.First.Lines.Count - 4).AllItemsTextToString = "UberEatsGermanyGmbH"
        Catch ex As Exception
            Return False
        End Try
    End Function

    Protected Overrides Function ConvertParsedPdf(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF, configuration As Dictionary(Of String, String)) As Invoice
        Dim invoice As New Invoice

        ' Stored so the choice between the two header readers is made once per document, before
        ' the rest of the conversion.
        _hasInvoiceAppendix = HasInvoiceAppendix(parsedPDF)
        If _hasInvoiceAppendix Then
            ConvertHeaderWithInvoice(invoice, parsedPDF)
        Else
            ConvertHeaderWithoutInvoice(invoice, parsedPDF)
        End If

        ConvertSenderAddress(invoice, parsedPDF)
        ConvertBillingAddress(invoice, parsedPDF)
        ConvertItemsTable(invoice, parsedPDF)
        ' Must follow ConvertItemsTable, since the sums are built only from invoice.Items.
        ConvertSums(invoice)
        Return invoice
    End Function

    Private Function HasInvoiceAppendix(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
        ' Same first-line test as the first branch of IsInvoice; throws if the last page has no
        ' lines.
        Return parsedPDF.Pages.Last.Lines(0).AllItemsTextToString = "Rechnung"
    End Function

    ''' <summary>
    ''' Header reader for documents whose last page carries the invoice. Each field is read in its
    ''' own Try, so a failure reports a field-specific ReadInvoiceFailedException instead of the raw
    ''' error.
    ''' </summary>
    Private Sub ConvertHeaderWithInvoice(invoice As Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        Dim lineItems As List(Of PDFLineItem)

        invoice.InvoiceTypeId = Me.InvoiceTypeId
        invoice.VoucherType = VoucherTypeEnum.Invoice
        invoice.Currency = "EUR"

        Try
            lineItems = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("Rechnungsnummer:")
            invoice.No = lineItems.First.Text
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        Try
            lineItems = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("Rechnungsdatum:")
            ' DateTime.Parse uses the current culture, so the printed date format must match it.
            invoice.Date = DateTime.Parse(lineItems.First.Text)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceDateNotFoundMessage)
        End Try

        Try
            lineItems = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("Store")
            ' Takes the second item to the right of "Store", not the first.
            invoice.StoreNo = lineItems(1).Text
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        Try
            If parsedPDF.Pages(0).Lines.Item(5).ToString.StartsWith("Eine Zusammenfassung") Then
                lineItems = parsedPDF.Pages(0).Lines.Item(5).Items
            Else
                lineItems = parsedPDF.Pages(0).Lines.Item(6).Items
            End If
            invoice.PerformancePeriodFrom = DateTime.Parse(lineItems(5).Text)
            invoice.PerformancePeriodTo = DateTime.Parse(lineItems(8).Text)
            ' "d" is the current culture's short date format, so the stored period text depends on
            ' the machine's locale.
            invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_PerformancePeriodInvalidMessage)
        End Try

        Try
            lineItems = parsedPDF.Pages.First.GetNextPDFLineItemsRight("Gesamtauszahlung")
            ' Takes the last item on the "Gesamtauszahlung" line and negates it through
            ' _amountFactor.
            invoice.TotalAmount = Decimal.Parse(lineItems.Last.Text) * _amountFactor
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_GrossAmountNotFoundMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Header reader for the statement-only layout. There is no printed invoice number or store, so
    ''' the number is taken from the file name and the store is left empty.
    ''' </summary>
    Private Sub ConvertHeaderWithoutInvoice(invoice As Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        Dim lineItems As List(Of PDFLineItem)

        invoice.InvoiceTypeId = Me.InvoiceTypeId
        invoice.VoucherType = VoucherTypeEnum.Invoice
        invoice.Currency = "EUR"
        ' For example, a file named "abc.pdf" gives the invoice number "abc".
        invoice.No = IO.Path.GetFileNameWithoutExtension(parsedPDF.PDFFileName)

        Try
            lineItems = parsedPDF.Pages.First.GetNextPDFLineItemsRight("Ausstellungsdatum:")
            invoice.Date = DateTime.Parse(lineItems.First.Text)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceDateNotFoundMessage)
        End Try

        invoice.StoreNo = ""

        Try
            If parsedPDF.Pages(0).Lines.Item(5).ToString.StartsWith("Eine Zusammenfassung") Then
                lineItems = parsedPDF.Pages(0).Lines.Item(5).Items
            Else
                lineItems = parsedPDF.Pages(0).Lines.Item(6).Items
            End If
            invoice.PerformancePeriodFrom = DateTime.Parse(lineItems(5).Text)
            invoice.PerformancePeriodTo = DateTime.Parse(lineItems(8).Text)
            invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_PerformancePeriodInvalidMessage)
        End Try

        Try
            lineItems = parsedPDF.Pages.First.GetNextPDFLineItemsRight("Gesamtauszahlung")
            invoice.TotalAmount = Decimal.Parse(lineItems.Last.Text) * _amountFactor
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_GrossAmountNotFoundMessage)
        End Try

    End Sub

    Private Sub ConvertSenderAddress(invoice As Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        ' The footer text decides which fixed sender address is used. The two last-page prefixes
        ' are checked first, then the third-from-last line of the first page. A document matching
        ' none of them is rejected.
        If parsedPDF.Pages.Last.Lines.Last.AllItemsTextToString.StartsWith("UberEatsGermanyGmbH/Köpenicker") Then
            invoice.SenderAddress = New Address With
                    {
                        .Address = "Köpenicker Straße 126",
                        .AddressTypeId = 0,
                        .City = "Berlin",
                        .Name = "Uber Eats Germany GmbH",
                        .PostalCode = "10179",
                        .VatId = "DE326770205",
                        .IBAN = ""
                    }
        ElseIf parsedPDF.Pages.Last.Lines.Last.AllItemsTextToString.StartsWith("UberEatsGermanyGmbH/Prenzlauer") Then
            invoice.SenderAddress = New Address With
                    {
                        .Address = "Prenzlauer Allee 242-247",
                        .AddressTypeId = 0,
                        .City = "Berlin",
                        .Name = "Uber Eats Germany GmbH",
                        .PostalCode = "10405",
                        .VatId = "DE326770205",
                        .IBAN = ""
                    }
        ElseIf parsedPDF.Pages.First.Lines.Item(parsedPDF.Pages.First.Lines.Count - 3).AllItemsTextToString = "PrenzlauerAllee242-247,Haus9" Then
            invoice.SenderAddress = New Address With
                    {
                        .Address = "Prenzlauer Allee 242-247",
                        .AddressTypeId = 0,
                        .City = "Berlin",
                        .Name = "Uber Eats Germany GmbH",
                        .PostalCode = "10405",
                        .VatId = "DE326770205",
                        .IBAN = ""
                    }
        Else
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_NoSenderAddressMessage)
        End If

    End Sub

    Private Sub ConvertBillingAddress(invoice As Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        Try
            ' The billing address block ends just before the first first-page line starting with
            ' "Ausstellungsdatum" or "Steuernummer". If no such line exists, beforeLine is Nothing
            ' and the failure surfaces as the address-not-found exception.
            Dim beforeLine = parsedPDF.Pages(0).Lines.Where(Function(l) l.ToString.StartsWith("Ausstellungsdatum") OrElse l.ToString.StartsWith("Steuernummer")).Select(Function(l) l).FirstOrDefault()
            Dim addressLines = parsedPDF.Pages(0).Lines.GetRange(1, beforeLine.Index - 1)
            Dim address = Parser2Helper.ParseAddress(addressLines)

            invoice.InvoiceAddress = New Address With
                                        {
                                            .Address = address.AddressStreet,
                                            .AddressTypeId = 2,
                                            .City = address.AddressCity,
                                            .Name = address.AddressName1,
                                            .AdditionalName = address.AddressName2,
                                            .PostalCode = address.AddressPostalCode,
                                            .VatId = "",
                                            .IBAN = ""
                                        }
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceAddressNotFoundMessage)
        End Try
    End Sub

    Private Sub ConvertItemsTable(invoice As Invoice, parsedPdf As Ixnovia.Formats.PDF.Reader.PDF)
        Try
            ' The items table runs from the "Bestellungen im Gesamtwert von" line up to, but not
            ' including, the "Gesamtauszahlung" line. A missing marker raises an exception that is
            ' passed on unchanged.
            Dim beforeLine = parsedPdf.Pages.First.Lines.Where(Function(l) l.ToString.Contains("Bestellungen im Gesamtwert von")).Select(Function(l) l).FirstOrDefault()
            Dim afterLine = parsedPdf.Pages.First.Lines.Where(Function(l) l.ToString.StartsWith("Gesamtauszahlung")).Select(Function(l) l).FirstOrDefault()
            Dim itemsTable = parsedPdf.Pages.First.Lines.GetRange(beforeLine.Index, afterLine.Index - beforeLine.Index)

            invoice.Items = New List(Of InvoiceItem)

            Dim item As InvoiceItem
            Dim position As Integer = 1

            Dim i = 0
            ' When a "Bruttoumsatz nach Rabatten" line exists, the store item is read from it
            ' instead of the table's first line. With the table starting at index 10 and that line
            ' at 13, i becomes 3.
            Dim balanceLine = itemsTable.Where(Function(l) l.ToString.StartsWith("Bruttoumsatz nach Rabatten")).FirstOrDefault
            If balanceLine IsNot Nothing Then
                i = balanceLine.Index - beforeLine.Index
            End If

            ' Store
            item = New InvoiceItem
            item.PositionNo = position
            ' Descriptions end before "(€" when present, otherwise before the first "€", so a
            ' bracketed note is dropped along with the amount.
            If itemsTable(i).ToString.Contains("(€") Then
                item.ArticleDescription = itemsTable(i).ToString.Before("(€").Trim
            Else
                item.ArticleDescription = itemsTable(i).ToString.Before("€").Trim
            End If

            item.Quantity = Decimal.One
            ' Store sales carry no VAT here: tax rate 0 and gross equal to net, after the sign
            ' flip.
            item.TotalPriceNet = GetValue(itemsTable(i)) * _amountFactor
            item.TaxRate = Decimal.Zero
            item.TotalPriceGross = item.TotalPriceNet
            invoice.Items.Add(item)
            position += 1

            ' Moves forward to the fee line. If it never appears, indexing past the table end
            ' throws.
            Do Until itemsTable(i).ToString.StartsWith("Uber Eats Gebühr")
                i += 1
            Loop

            ' The line right after the fee must be a 19% VAT line, because its amount becomes the
            ' fee's VAT below.
            If Not (itemsTable(i + 1).ToString.StartsWith("19% MwSt.") Or itemsTable(i + 1).ToString.StartsWith("MwSt. (19% von")) Then
                Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceItemsTableNotCorrectMessage)
            End If

            ' Uber commission (total and VAT)
            item = New InvoiceItem
            item.PositionNo = position
            item.ArticleDescription = itemsTable(i).ToString.Before("€").Trim
            item.Quantity = Decimal.One
            item.TotalPriceNet = GetValue(itemsTable(i))
            item.TaxRate = 19
            ' The VAT magnitude takes the sign of the net amount. Net -10 with a VAT line of 1.90
            ' gives gross -11.90; net 10 gives 11.90.
            item.TotalPriceGross = item.TotalPriceNet + (Math.Abs(GetValue(itemsTable(i + 1))) * Math.Sign(item.TotalPriceNet))
            invoice.Items.Add(item)
            position += 1

            'other articles
            i += 2
            Do While i < itemsTable.Count()
                ' Any remaining table line with a euro amount becomes a 0% item, except the
                ' "Nettoumsatz" line and lines that begin with "€".
                If Not itemsTable(i).ToString.StartsWith("Nettoumsatz") AndAlso itemsTable(i).ToString.Contains("€") AndAlso Not itemsTable(i).ToString.StartsWith("€") Then
                    item = New InvoiceItem
                    item.PositionNo = position
                    item.ArticleDescription = itemsTable(i).ToString.Before("€").Trim
                    item.Quantity = Decimal.One
                    item.TotalPriceNet = GetValue(itemsTable(i)) * _amountFactor
                    item.TaxRate = Decimal.Zero
                    item.TotalPriceGross = item.TotalPriceNet
                    invoice.Items.Add(item)
                    position += 1
                End If
                i += 1
            Loop

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the amount from the line's trailing items. "€", "-", "5" gives -5 and "€", "+", "5"
    ''' gives 5, while a plain "€", "5" gives 5. The number is converted with the current culture. A
    ''' line without a "€" item second or third from the end is rejected with its text in the
    ''' message.
    ''' </summary>
    Private Function GetValue(line As Ixnovia.Formats.PDF.Reader.PDFLine) As Decimal
        If line.Items.Count > 2 AndAlso line.Items.Item(line.Items.Count - 3).ToString = "€" AndAlso line.Items.Item(line.Items.Count - 2).ToString = "-" Then
            Return CType(line.Items.Last.ToString, Decimal) * -1
        ElseIf line.Items.Count > 2 AndAlso line.Items.Item(line.Items.Count - 3).ToString = "€" AndAlso line.Items.Item(line.Items.Count - 2).ToString = "+" Then
            Return CType(line.Items.Last.ToString, Decimal)
        ElseIf line.Items.Count > 1 AndAlso line.Items.Item(line.Items.Count - 2).ToString = "€" Then
            Return CType(line.Items.Last.ToString, Decimal)
        Else
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_TableFatalErrorMessage & ": " & line.ToString)
        End If
    End Function

    ''' <summary>
    ''' Builds one SumAmount per distinct tax rate, with VAT derived as gross minus net. Items at 0%
    ''' and 19% give two entries; for the 0% group, VAT is 0 because gross equals net.
    ''' </summary>
    Private Sub ConvertSums(invoice As Invoice)
        invoice.SumAmounts = New List(Of SumAmount)

        Dim taxRates = invoice.Items.Select(Function(i) i.TaxRate).Distinct.ToList
        For Each taxRate In taxRates
            Dim TotalGross = invoice.Items.Where(Function(i) i.TaxRate = taxRate).Select(Function(i) i.TotalPriceGross).Sum
            Dim TotalNet = invoice.Items.Where(Function(i) i.TaxRate = taxRate).Select(Function(i) i.TotalPriceNet).Sum
            Dim TotalVAT = TotalGross - TotalNet

            invoice.SumAmounts.Add(New SumAmount() With {
                .VAT = TotalVAT,
                .Net = TotalNet,
                .Gross = TotalGross,
                .Level = EM3Invoice.SumAmountLevels.All,
                .ItemType = EM3Invoice.SumAmountChangingItemTypes.All,
                .TaxRate = taxRate,
                .VatType = EM3Invoice.SumAmountVATTypes.All
                })
        Next

        ' additional sums-calculation for footer
        Parser2Helper.CreateTotals(invoice, False, 0.05D)
    End Sub
End Class
