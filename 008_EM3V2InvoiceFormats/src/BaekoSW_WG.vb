' Converts one supplier's PDF invoices, where amounts are split by article group, into an Invoice.
' IsInvoice recognizes the layout from the document's last line. ConvertParsedPdf then fills the
' header, performance period, sender, billing address, item rows and VAT sums, and finally derives
' totals. The header must run before the performance period, which falls back to the invoice date.
' Any layout mismatch in the required sections surfaces as a ReadInvoiceFailedException with a
' section-specific message.
Imports System.Text.RegularExpressions
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader

Public Class BaekoSW_WG
    Inherits PdfParser2

    Private _InvoiceTypeName As String = "Bäko Süd-West Warengruppenebene"
    Public Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Private _InvoiceTypeId As Integer = 110
    Public Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' A new list is built on every read, so callers can't alter the format's declared mappings
    ''' through it.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From
                {EM3MappingType.InvoiceNr, EM3MappingType.InvoiceDate, EM3MappingType.CustomerNo, EM3MappingType.StoreNo, EM3MappingType.DueDate,
                 EM3MappingType.PerformancePeriod, EM3MappingType.TotalAmount, EM3MappingType.SenderAddress, EM3MappingType.BillingAddress, EM3MappingType.SumAmounts,
                 EM3MappingType.VAT}
        End Get
    End Property

    Public Overrides Function IsInvoice(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
        ' The layout is recognized only by the last line of the last page ending with a fixed web
        ' address. An empty page or line list throws, so the Catch reports the PDF as not
        ' matching.
        Try
            Return parsedPDF.Pages.Last.Lines.Last.ToString().EndsWith("http://www.baeko-sued-west.de")
        Catch ex As Exception
            Return False
        End Try
    End Function

    Protected Overrides Function ConvertParsedPdf(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF, configuration As Dictionary(Of String, String)) As Invoice
        Dim invoice As New Invoice

        ' Order matters: ConvertPerformancePeriod reads invoice.Date, which ConvertHeader sets.
        ConvertHeader(invoice, parsedPDF)
        ConvertPerformancePeriod(invoice, parsedPDF)
        ConvertSenderAddress(invoice)
        ConvertBillingAddress(invoice, parsedPDF)
        ConvertItemsTable(invoice, parsedPDF)
        ConvertSums(invoice, parsedPDF)

        ' This runs last because it works on the Items and SumAmounts lists filled above.
        Parser2Helper.CreateTotals(invoice, True, 0D)

        Return invoice
    End Function

    Private Sub ConvertHeader(invoice As Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        invoice.InvoiceTypeId = Me.InvoiceTypeId
        invoice.Currency = "EUR"

        Try
            ' The gross total is the first item to the right of the "Rechnungsbetrag" label on the
            ' last page. Its text is converted to a number on assignment, and a missing label or
            ' unparsable text lands in the Catch.
            Dim lineItems As List(Of PDFLineItem) = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("Rechnungsbetrag")
            invoice.TotalAmount = lineItems.First.Text
            ' The sign of the gross total alone decides the voucher type; zero counts as an
            ' invoice.
            If invoice.TotalAmount < 0 Then
                invoice.VoucherType = VoucherTypeEnum.CreditMemo
            Else
                invoice.VoucherType = VoucherTypeEnum.Invoice
            End If
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
        End Try

        Dim actualDatumLine = parsedPDF.Pages.First.Lines.Where(Function(l) l.ToString.Contains("Datum Rech.-Nr. Kd.-Nr.")).Select(Function(l) l).FirstOrDefault
        If actualDatumLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)

        ' The values sit on the line directly below the column caption, in caption order. Items 2
        ' and 3 are joined with a space to form StoreNo.
        Dim nextLine As PDFLine = parsedPDF.Pages.First.Lines.Item(actualDatumLine.Index + 1)
        invoice.Date = Date.Parse(nextLine.Items(0).Text)
        invoice.No = nextLine.Items(1).Text
        invoice.StoreNo = nextLine.Items(2).Text + " " + nextLine.Items(3).Text
    End Sub

    Private Sub ConvertPerformancePeriod(invoice As Invoice, parsedPdf As Ixnovia.Formats.PDF.Reader.PDF)
        Dim datesToSearch As New List(Of DateTime)

        ' Each "Lieferdatum:" hit is resolved back to its page and line so that the item
        ' immediately to its right can be read as the date.
        Dim matches = parsedPdf.SearchContainingItems("Lieferdatum:", False, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.ToRight)
        If matches IsNot Nothing AndAlso matches.Any Then
            For Each foundItem In matches
                Try
                    Dim match As PDFLineItem = parsedPdf.Pages.Item(foundItem.PDFLine.PDFPage.PageNo - 1).Lines.Item(foundItem.PDFLine.Index).Items.Item(foundItem.Index + 1)
                    ' Text is converted to DateTime on Add. A hit with no item to its right, or
                    ' text that isn't a date, throws and is skipped by the empty Catch.
                    datesToSearch.Add(match.Text)
                Catch ex As Exception
                End Try
            Next
        End If

        For Each page In parsedPdf.Pages
            ' Pickup lines contribute their last item as a further date candidate, collected from
            ' every page.
            Dim matchingLines = page.Lines.Where(Function(l) l.ToString.StartsWith("Abholung mit Beleg:")) _
                                          .Select(Function(l) l.Items.Last) _
                                          .ToList
            For Each item In matchingLines
                Try
                    datesToSearch.Add(item.ToString)
                Catch ex As Exception
                End Try
            Next
        Next

        ' The period spans the earliest to the latest collected date, whatever their order in the
        ' document. With none found, it collapses to the invoice date on both ends.
        If datesToSearch.Any Then
            invoice.PerformancePeriodFrom = datesToSearch.Min
            invoice.PerformancePeriodTo = datesToSearch.Max
        Else
            invoice.PerformancePeriodFrom = invoice.Date
            invoice.PerformancePeriodTo = invoice.Date
        End If

        ' Both ends use the current culture's short date pattern, joined by " - ".
        invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")
    End Sub

    Private Sub ConvertSenderAddress(invoice As Invoice)
        ' Sender data is fixed for this format rather than read from the PDF.
        invoice.SenderAddress = New Address() With {
            .Address = "Rudolf-Diesel-Strasse 2",
            .AddressTypeId = 0,
            .City = "Edingen-Neckarhausen",
            .Name = "BÄKO Süd-West eG",
            .PostalCode = "68535",
            .VatId = "DE143845037",
            .IBAN = ""}
    End Sub

    Private Sub ConvertBillingAddress(invoice As Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        Try
            ' If no line on the first page starts with "Rechnung", rechnungLines is Nothing and
            ' the next line throws. That case is reported through the Catch as a missing invoice
            ' address.
            Dim rechnungLines As PDFLine = (From l In parsedPDF.Pages(0).Lines Where l.ToString.StartsWith("Rechnung") Select l).FirstOrDefault

            ' The address block is taken as the first-page lines from index 3 up to, but not
            ' including, the first "Rechnung" line.
            Dim content = Parser2Helper.ParseAddress(parsedPDF.Pages(0).Lines().GetRange(3, rechnungLines.Index - 3))

            invoice.InvoiceAddress = New Address() With {
                .Address = content.Item4,
                .AddressTypeId = 2,
                .City = content.Item5,
                .Name = content.Item2,
                .AdditionalName = content.Item3,
                .PostalCode = content.Item6,
                .VatId = "",
                .IBAN = ""}
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End Try
    End Sub

    Private Sub ConvertItemsTable(invoice As Invoice, parsedPdf As Ixnovia.Formats.PDF.Reader.PDF)
        invoice.Items = New List(Of EM3.V2.Base.InvoiceItem)
        Dim posNo As Integer = 1
        Try
            Dim lines = parsedPdf.Pages.Last.Lines

            ' The item table is anchored on its "Zerlegung WG 6 €" line on the last page. The
            ' header row sits three lines above it, and the two tax rows sit directly between
            ' them.
            Dim firstLine = (From l In lines Where l.ToString.StartsWith("Zerlegung WG 6 €") Select l).FirstOrDefault
            If firstLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)

            Dim headerArticleGroupsLine As PDFLine = parsedPdf.Pages.Last.Lines(firstLine.Index - 3)
            If Not headerArticleGroupsLine.ToString.StartsWith("1-Mehl") Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)

            ' Exactly two rows are read (anchor index -2 and -1), each starting with a tax code
            ' followed by one amount per article group.
            For l = firstLine.Index - 2 To firstLine.Index - 1
                Dim line As PDFLine = parsedPdf.Pages.Last.Lines(l)

                Dim taxRate As Decimal
                If line.Items(0).ToString = "E" Then
                    taxRate = 7
                ElseIf line.Items(0).ToString = "N" Then
                    taxRate = 19
                Else
                    Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
                End If

                ' Column i of a tax row pairs with header item i-1, because the row's item 0 is
                ' the tax code. Zero amounts produce no item, so position numbers stay consecutive
                ' over the items actually created.
                For i As Integer = 1 To line.Items.Count - 1
                    Dim value = line.Items(i).ToString
                    If value <> "0,00" Then
                        Dim cost As New InvoiceItem() With {.PositionNo = posNo}
                        posNo += 1

                        cost.TaxRate = taxRate

                        cost.TotalPriceNet = CDec(value)
                        ' Gross is net times (1 + rate/100), rounded to cents with halves away
                        ' from zero. For example, net 10.00 at 19 gives 11.90, and net 0.05 at 7
                        ' gives 0.0535, which rounds to 0.05.
                        cost.TotalPriceGross = Math.Round(cost.TotalPriceNet * (1 + (cost.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)

                        cost.Quantity = 1
                        cost.ArticleGroup = headerArticleGroupsLine.Items(i - 1).ToString
                        cost.ArticleDescription = cost.ArticleGroup

                        invoice.Items.Add(cost)
                    End If
                Next
            Next
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
        End Try
    End Sub

    Private Sub ConvertSums(invoice As Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        invoice.SumAmounts = New List(Of SumAmount)
        Try
            Dim lines = parsedPDF.Pages.Last.Lines

            Dim rechnungsbetragLine = (From l In lines Where l.ToString.StartsWith("Rechnungsbetrag") Select l).FirstOrDefault
            If rechnungsbetragLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_SumItemsTableWrongMessage)
            ' The sums rows are located relative to the "Rechnungsbetrag" line: the VAT row sits
            ' one line above it and the net row two lines above.
            Dim zerlegungswertLine As PDFLine = parsedPDF.Pages.Last.Lines(rechnungsbetragLine.Index - 1)
            Dim warenwertLine As PDFLine = parsedPDF.Pages.Last.Lines(rechnungsbetragLine.Index - 2)
            ' Both rows are checked by their label item before any amounts are read, so a shifted
            ' layout fails here rather than producing wrong figures.
            If zerlegungswertLine Is Nothing OrElse zerlegungswertLine.Items(0).ToString <> "Mehrwertsteuer" OrElse warenwertLine Is Nothing OrElse warenwertLine.Items(1).ToString <> "Warenwert" Then Throw New ReadInvoiceFailedException(My.Resources.General_SumItemsTableWrongMessage)

            ' Column 1 of the VAT row and column 2 of the net row hold the 7% amounts. Gross is
            ' their sum, so VAT 0.70 and net 10.00 give 10.70.
            invoice.SumAmounts.Add(New SumAmount With {
                                     .VAT = CDec(zerlegungswertLine.Items(1).Text),
                                     .Net = CDec(warenwertLine.Items(2).Text),
                                     .Gross = CDec(zerlegungswertLine.Items(1).Text) + CDec(warenwertLine.Items(2).Text),
                                     .Level = EM3Invoice.SumAmountLevels.InvoiceDetail,
                                     .ItemType = EM3Invoice.SumAmountChangingItemTypes.None,
                                     .TaxRate = 7,
                                     .VatType = EM3Invoice.SumAmountVATTypes.FullOrReduced
                                 })

            ' The next column of each row holds the 19% figures and is read the same way.
            invoice.SumAmounts.Add(New SumAmount With {
                                     .VAT = CDec(zerlegungswertLine.Items(2).Text),
                                     .Net = CDec(warenwertLine.Items(3).Text),
                                     .Gross = CDec(zerlegungswertLine.Items(2).Text) + CDec(warenwertLine.Items(3).Text),
                                     .Level = EM3Invoice.SumAmountLevels.InvoiceDetail,
                                     .ItemType = EM3Invoice.SumAmountChangingItemTypes.None,
                                     .TaxRate = 19,
                                     .VatType = EM3Invoice.SumAmountVATTypes.FullOrReduced
                                 })
        Catch ex As Exception
            ' Any missing line, missing column or unparsable amount in the sums block ends up
            ' here.
            Throw New ReadInvoiceFailedException(My.Resources.General_SumItemsTableWrongMessage)
        End Try
    End Sub
End Class
