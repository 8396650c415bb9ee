' Turns the text layout of PDF invoices from two sender organisations into an Invoice at
' product-group level. IsInvoice recognises the format by the first text line of page one, and
' ConvertParsedPdf then fills the header, the addresses, the VAT sums, the items and the
' performance period. The fields _amountFactor and _sumPageIndex carry state between steps, and
' each parse overwrites them. ConvertHeader must therefore run before ConvertSums and
' ConvertItemsTable. ConvertSums must also run before ConvertItemsTable, because the fallback
' builds items from SumAmounts.
Imports System.Text.RegularExpressions
Imports EM3.V2.Base

Public Class BaekoBWOst_WG
    Inherits PdfParser2

    ''' <summary>
    ''' Sign applied to item net amounts: 1 for "Rechnung", -1 for "Rechnungskorrektur" and
    ''' "Gutschrift". ConvertHeader sets it and only ParseItemsTable reads it. TotalAmount and
    ''' SumAmounts are taken from the PDF without it.
    ''' </summary>
    Private _amountFactor As Integer = 1
    ''' <summary>
    ''' Zero-based index of the page that holds the total label. ConvertHeader sets it, and
    ''' FindTaxLines reads it to find the VAT lines on that same page.
    ''' </summary>
    Private _sumPageIndex As Integer = 0

    Public Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return "Bäko BW/Ost Warengruppenebene"
        End Get
    End Property

    Public Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            ' ConvertHeader copies this id into invoice.InvoiceTypeId.
            Return 23
        End Get
    End Property

    ''' <summary>
    ''' Field kinds this format can supply. A new list is built on each access.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As System.Collections.Generic.List(Of EM3.V2.Base.EM3MappingType)
        Get
            Return New List(Of EM3.V2.Base.EM3MappingType) From
            {EM3.V2.Base.EM3MappingType.INVOICE_SENDER_NAME,
                EM3.V2.Base.EM3MappingType.INVOICE_SENDER_ADDRESS,
                EM3.V2.Base.EM3MappingType.INVOICE_SENDER_ZIP,
                EM3.V2.Base.EM3MappingType.INVOICE_SENDER_CITY,
                EM3.V2.Base.EM3MappingType.INVOICE_SENDER_UST_ID,
                EM3.V2.Base.EM3MappingType.INVOICE_SENDER_IBAN,
                EM3.V2.Base.EM3MappingType.INVOICE_SENDER_BIC,
                EM3.V2.Base.EM3MappingType.INVOICE_SENDER_EMAIL,
                EM3.V2.Base.EM3MappingType.INVOICE_BILLING_NAME,
                EM3.V2.Base.EM3MappingType.INVOICE_BILLING_ADDRESS,
                EM3.V2.Base.EM3MappingType.INVOICE_BILLING_ZIP,
                EM3.V2.Base.EM3MappingType.INVOICE_BILLING_CITY,
                EM3.V2.Base.EM3MappingType.INVOICE_DELIVERY_NAME,
                EM3.V2.Base.EM3MappingType.INVOICE_DELIVERY_ADDRESS,
                EM3.V2.Base.EM3MappingType.INVOICE_DELIVERY_ZIP,
                EM3.V2.Base.EM3MappingType.INVOICE_DELIVERY_CITY,
                EM3.V2.Base.EM3MappingType.INVOICE_DELIVERY_CUSTOMER_NO,
                EM3.V2.Base.EM3MappingType.INVOICE_HEADER_VOUCHER_FORMAT,
                EM3.V2.Base.EM3MappingType.INVOICE_HEADER_VOUCHER_TYPE,
                EM3.V2.Base.EM3MappingType.INVOICE_HEADER_VOUCHER_DATE,
                EM3.V2.Base.EM3MappingType.INVOICE_HEADER_VOUCHER_NO,
                EM3.V2.Base.EM3MappingType.INVOICE_HEADER_RECIPIENT_CUSTOMER_NO,
                EM3.V2.Base.EM3MappingType.INVOFICE_HEADER_RECIPIENT_ERP_NO,
                EM3.V2.Base.EM3MappingType.INVOICE_HEADER_RECIPIENT_IBAN,
                EM3.V2.Base.EM3MappingType.INVOFICE_HEADER_RANGE_FROM,
                EM3.V2.Base.EM3MappingType.INVOFICE_HEADER_RANGE_TO,
                EM3.V2.Base.EM3MappingType.INVOICE_FOOTER_PAYMENT_DUE_DATE,
                EM3.V2.Base.EM3MappingType.INVOICE_SUMMARY_TOTAL_AMOUNT,
                EM3.V2.Base.EM3MappingType.INVOICE_FOOTER_PAYMENT_TYPE,
                EM3.V2.Base.EM3MappingType.INVOFICE_FOOTER_PAYMENT_PERIOD,
                EM3.V2.Base.EM3MappingType.INVOICE_FOOTER_PAYMENT_DISCOUNT_PERCENT,
                EM3.V2.Base.EM3MappingType.INVOICE_SUMMARY_VAT_RATE,
                EM3.V2.Base.EM3MappingType.INVOICE_SUMMARY_VAT,
                EM3.V2.Base.EM3MappingType.INVOICE_SUMMARY_TOTAL_NET,
                EM3.V2.Base.EM3MappingType.INVOICE_SUMMARY_TOTAL_GROSS
                }
        End Get
    End Property

    ''' <summary>
    ''' Matches the first line of page one exactly for one sender and by prefix for the other,
    ''' because the second sender's first line also carries more text. Any exception, such as a PDF
    ''' with no pages or lines, counts as "not this format".
    ''' </summary>
    Public Overrides Function IsInvoice(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
        Try
            Return (parsedPDF.Pages(0).Lines(0).ToString().Equals("BÄKO Württemberg eG") OrElse parsedPDF.Pages(0).Lines(0).ToString().StartsWith("BÄKO Ost eG"))
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The call order matters: the header sets the amount sign, the sum page and the invoice date;
    ''' the sums must exist before the item fallback; and the performance period falls back to the
    ''' invoice date.
    ''' </summary>
    Protected Overrides Function ConvertParsedPdf(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF, configuration As Dictionary(Of String, String)) As EM3.V2.Base.Invoice
        Dim invoice As New EM3.V2.Base.Invoice()

        ConvertHeader(invoice, parsedPDF)
        ConvertSenderAddress(invoice, parsedPDF)
        ConvertBillingAddress(invoice, parsedPDF)
        ConvertDeliveryAddress(invoice, parsedPDF)
        ConvertSums(invoice, parsedPDF)
        ConvertItemsTable(invoice, parsedPDF)
        ConvertPerformancePeriod(invoice, parsedPDF)

        ' Runs last, once header, sums and items are all in place.
        Parser2Helper.CreateTotals(invoice, True)

        Return invoice
    End Function

    Private Sub ConvertHeader(invoice As EM3.V2.Base.Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        invoice.InvoiceTypeId = Me.InvoiceTypeId
        Dim lines As List(Of Ixnovia.Formats.PDF.Reader.PDFLine)
        Dim itms As List(Of Ixnovia.Formats.PDF.Reader.PDFLineItem)
        'Beleg-Typ
        lines = parsedPDF.Pages(0).GetLines(150, 250, 300, 500)
        ' The first word in the fixed region of page one picks the voucher type and the sign. A
        ' correction stays of type Invoice but gets factor -1. Any other word aborts the parse.
        If lines(0).Items(0).Text = "Rechnung" Then
            invoice.VoucherType = EM3.V2.Base.VoucherTypeEnum.Invoice
            _amountFactor = 1
        ElseIf lines(0).Items(0).Text = "Rechnungskorrektur" Then
            invoice.VoucherType = EM3.V2.Base.VoucherTypeEnum.Invoice
            _amountFactor = -1
        ElseIf lines(0).Items(0).Text = "Gutschrift" Then
            invoice.VoucherType = EM3.V2.Base.VoucherTypeEnum.Creditnote
            _amountFactor = -1
        Else
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_InvoiceTypeUnknownMessage)
        End If
        ' Invoices and corrections look for "Rechnungssumme", credit notes for "Gutschriftssumme".
        Dim searchText As String = IIf(invoice.VoucherType = EM3.V2.Base.VoucherTypeEnum.Invoice, "Rechnungssumme", "Gutschriftssumme")

        ' Searches the last page first. If the label is absent and there are more pages, it tries
        ' the one before. For a 3-page PDF that means index 2, then 1. On a one-page PDF an empty
        ' result falls through to the check below.
        _sumPageIndex = parsedPDF.Pages.Count - 1
        itms = GetItemsRight(parsedPDF.Pages(_sumPageIndex), searchText)

        If Not itms.Any AndAlso parsedPDF.Pages.Count > 1 Then
            _sumPageIndex -= 1
            itms = GetItemsRight(parsedPDF.Pages(_sumPageIndex), searchText)

            If Not itms.Any Then
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
            End If
        End If

        ' The items right of the label must start with "EUR:" followed by the amount.
        If itms.Count < 2 OrElse Not itms(0).Text = "EUR:" Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
        End If

        ' Parsed with the current culture's number format and stored unsigned, exactly as printed.
        invoice.TotalAmount = Decimal.Parse(itms(1).Text)

        ' Takes the first item right of the label on page one. First throws if the label has
        ' nothing after it.
        itms = parsedPDF.Pages(0).GetNextPDFLineItemsRight(firstWord:="Belegnummer:")
        invoice.No = itms.First.Text

        itms = parsedPDF.Pages(0).GetNextPDFLineItemsRight(firstWord:="Belegdatum:")
        invoice.Date = Date.Parse(itms.First.Text)

        itms = parsedPDF.Pages(0).GetNextPDFLineItemsRight(firstWord:="Kundennummer:")
        ' Customer number from the header. ConvertDeliveryAddress may overwrite it later.
        invoice.StoreNo = itms.First.Text

        invoice.Currency = "EUR"
    End Sub

    Private Sub ConvertSenderAddress(invoice As EM3.V2.Base.Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        Dim lines As List(Of Ixnovia.Formats.PDF.Reader.PDFLine)
        ' Each sender is checked against one known address line. Apart from the VAT id of the
        ' first sender, all address values are fixed in the code.
        If parsedPDF.Pages(0).Lines(0).ToString.Equals("BÄKO Württemberg eG") Then
            lines = parsedPDF.Pages(0).GetLines(49, 120, 20, 150)
            If Not lines(0).ToString.Equals("Motorstraße 20") Then
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
            End If

            ' The VAT id is the text of all items right of "UST-ID:" on page one, joined without
            ' separators.
            Dim IbanLines As List(Of Ixnovia.Formats.PDF.Reader.PDFLineItem) = GetItemsRight(parsedPDF.Pages(0), "UST-ID:")
            Dim IbanOutput As String
            IbanOutput = String.Join("", IbanLines)

            invoice.SenderAddress = New EM3.V2.Base.Address With {
                .Address = "Motorstraße 20",
                .AddressTypeId = EM3.V2.Base.Address.AddressTypes.Unknown,
                .City = "Stuttgart (Weilimdorf)",
                .Name = "BÄKO Württemberg eG",
                .PostalCode = "70499",
                .VatId = IbanOutput,
                .IBAN = ""
            }

        ElseIf parsedPDF.Pages(0).Lines(0).ToString.StartsWith("BÄKO Ost eG") Then
            If Not parsedPDF.Pages(0).Lines(0).ToString.Contains("Henningstr. 1") Then 'kein Test auf die volle Zeile, weil bei kurzer Belegnummer die Lücke zwischen Absender und Betreff kleiner wird.
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
            End If

            invoice.SenderAddress = New EM3.V2.Base.Address With {
                .Address = "Henningstr. 1",
                .AddressTypeId = EM3.V2.Base.Address.AddressTypes.Unknown,
                .City = "Klipphausen",
                .Name = "BÄKO Ost eG",
                .PostalCode = "01665",
                .VatId = "DE140134054",
                .IBAN = ""
            }
        Else
            ' A first line that matches neither sender aborts the parse.
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
        End If


    End Sub

    Private Sub ConvertBillingAddress(invoice As EM3.V2.Base.Invoice, parsedPDF As Ixnovia.Formats.PDF.Reader.PDF)
        ' The billing address must fill 3 to 5 lines in the fixed window. Of the parsed parts,
        ' only name, street, city and postal code are kept.
        Dim lines As List(Of Ixnovia.Formats.PDF.Reader.PDFLine) = parsedPDF.Pages(0).GetLines(160, 260, 50, 300)

        If lines Is Nothing OrElse Not lines.Any OrElse lines.Count < 3 OrElse lines.Count > 5 Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        Dim addrParts As (Name As String, SubName As String, SubName2 As String, Address As String, City As String, Zip As String) = Parser2Helper.ParseAddress(lines)

        invoice.InvoiceAddress = New EM3.V2.Base.Address() With {
            .Address = addrParts.Address,
            .AddressTypeId = EM3.V2.Base.Address.AddressTypes.Billing,
            .City = addrParts.City,
            .Name = addrParts.Name,
            .PostalCode = addrParts.Zip,
            .VatId = "",
            .IBAN = ""
        }
    End Sub

    Private Sub ConvertDeliveryAddress(invoice As EM3.V2.Base.Invoice, parsedPdf As Ixnovia.Formats.PDF.Reader.PDF)
        ' The delivery address is optional and stays Nothing when the label is missing.
        invoice.DeliveryAddress = Nothing

        Dim itm = parsedPdf.Pages(0).SearchFirstWordItem("Lieferanschrift:")

        If itm IsNot Nothing Then

            ' A customer number printed on the label line takes precedence over the one from the
            ' header. The last item on that line is used.
            If itm.PDFLine.ToString.ToLower.Contains("kd.-nr.:") Then
                invoice.StoreNo = itm.PDFLine.Items.Last.Text
            End If

            ' Takes the label line plus the next three lines as address text, using the line's
            ' Index as its position in the page's Lines.
            Dim lines = parsedPdf.Pages(0).Lines.Skip(itm.PDFLine.Index).Take(4).ToList
            Dim strings = lines.Select(Function(l) l.ToString).ToArray
            ' Cuts the first line down to the part after the label and before the customer-number
            ' marker, so that only the name remains.
            strings(0) = strings(0).After("Lieferanschrift:").Before("Kd.-Nr.:")

            Dim addrParts As (Name As String, SubName As String, SubName2 As String, Address As String, City As String, Zip As String) = Parser2Helper.ParseAddress(strings)

            invoice.DeliveryAddress = New EM3.V2.Base.Address() With {
                .Address = addrParts.Address,
                .AddressTypeId = EM3.V2.Base.Address.AddressTypes.Delivery,
                .City = addrParts.City,
                .Name = addrParts.Name,
                .PostalCode = addrParts.Zip,
                .VatId = "",
                .IBAN = ""
            }
        End If
    End Sub

    Private Sub ConvertPerformancePeriod(invoice As EM3.V2.Base.Invoice, parsedPdf As Ixnovia.Formats.PDF.Reader.PDF)
        Dim dates As List(Of Date) = New List(Of Date)
        ' Collects every item containing "Lieferdatum" on all pages. For each one, the item
        ' directly to its right on the same line is read as a date.
        Dim itms = parsedPdf.SearchContainingItems("Lieferdatum")
        ' Count is used as a condition, so zero means false.
        If itms IsNot Nothing AndAlso itms.Count Then
            For Each itm In itms
                Try
                    ' PageNo is one-based, hence the minus one. A missing neighbour item or text
                    ' that is not a date is skipped silently.
                    Dim next_itm = parsedPdf.Pages(itm.PDFLine.PDFPage.PageNo - 1).Lines(itm.PDFLine.Index).Items(itm.Index + 1)
                    dates.Add(CDate(next_itm.Text))
                Catch ex As Exception
                End Try
            Next
        End If

        ' The period spans the earliest to the latest delivery date. For example, dates 03.05. and
        ' 17.05. give 03.05. to 17.05. With no dates, both ends become the invoice date.
        If dates.Any Then
            invoice.PerformancePeriodFrom = dates.Min
            invoice.PerformancePeriodTo = dates.Max
        Else
            invoice.PerformancePeriodFrom = invoice.Date
            invoice.PerformancePeriodTo = invoice.Date
        End If
        ' Formatted as short dates in the current culture and joined with " - ".
        invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")

    End Sub

    Private Sub ConvertItemsTable(invoice As EM3.V2.Base.Invoice, parsedPdf As Ixnovia.Formats.PDF.Reader.PDF)
        Dim table As Ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing

        ' Both header sequences differ only in the dots after "MwSt", so either spelling of the
        ' table header row is matched.
        Dim termSeqs As List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableTerminationSequence) = New List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableTerminationSequence) From {
        CreateTableTerminationSequence(New String() {"Ohne", "MwSt", "MwSt", "Volle", "MwSt", "Betrag"}, Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Part, False),
        CreateTableTerminationSequence(New String() {"Ohne", "MwSt.", "MwSt.", "Volle", "MwSt.", "Betrag"}, Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Part, False)
        }

        ' Alternative footer lines: a payment note, the bank-details label, or the web and bank
        ' line. Any of these may close the table.
        Dim termSeqs2 As List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableTerminationSequence) = New List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableTerminationSequence) From {
        CreateTableTerminationSequence(New String() {"Ist", "auf", "der", "Rechnung", "nichts", "anderes", "vermerkt,"}, Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Part, False),
        CreateTableTerminationSequence(New String() {"Bankverbindungen:"}, Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Part, False),
        CreateTableTerminationSequence(New String() {"www.meinebaeko.de", "Volksbank Reutlingen"}, Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Part, False)
        }

        ' Column x-ranges in page units. Group name, 7% net and amount are mandatory, while the 0%
        ' and 19% columns may be empty.
        Dim colDefs As List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription) = New List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription) From {
        New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("Artikelgruppe", 30, 259, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Mandatory),
        New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("Ohne MwSt", 260, 330, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Optional),
        New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("MwSt", 331, 390, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Mandatory),
        New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("Volle MwSt", 391, 469, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Optional),
        New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("Betrag", 470, 500, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.Mandatory)
        }

        ' PageLowerBoundAsTableEndAllowed lets the table end at the bottom of a page when no
        ' footer line is met.
        Dim tableDesc As Ixnovia.Formats.PDF.Reader.PDFTable.TableDescription =
            New Ixnovia.Formats.PDF.Reader.PDFTable.TableDescription("Positionstabelle",
                                                                    termSeqs,
                                                                    termSeqs2,
                                                                    colDefs) With {.PageLowerBoundAsTableEndAllowed = True}

        Try
            table = parsedPdf.GetTable(tableDesc)

            ' Without a recognisable table, one item per VAT sum is created instead.
            If table Is Nothing Then
                CreateItemsFromSums(invoice)
            Else
                ParseItemsTable(invoice, table)
            End If

        Catch ex As Exception
            ' Any failure while reading or converting the table is rethrown with its message and
            ' stack trace appended.
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Splits each table row into up to three items, one per tax column that is filled and not
    ''' "0,00": 0%, 7% and 19%. Positions are numbered consecutively across all rows. The "Betrag"
    ''' column is not read.
    ''' </summary>
    Private Sub ParseItemsTable(invoice As EM3.V2.Base.Invoice, table As Ixnovia.Formats.PDF.Reader.PDFTable.Table)
        invoice.Items = New List(Of EM3.V2.Base.InvoiceItem)
        Dim pos As Integer = 1

        For Each row As Ixnovia.Formats.PDF.Reader.PDFTable.TableRow In table.Rows
            ' The sum row ends the item list. Return leaves the method, so no later row is read.
            If row.ToString.Contains("Summe:") Then
                Return
            End If

            If row.TableCells.Item("Ohne MwSt").CellValue IsNot Nothing AndAlso row.TableCells.Item("Ohne MwSt").CellValue <> "0,00" Then
                Dim itm As New EM3.V2.Base.InvoiceItem() With {.PositionNo = pos}
                pos += 1

                itm.TaxRate = 0
                ' Cell text goes through CDec with the current culture, then gets the voucher
                ' sign. For example, "100,00" on a credit note becomes -100.
                itm.TotalPriceNet = CDec(row.TableCells.Item("Ohne MwSt").CellValue) * _amountFactor
                itm.TotalPriceGross = itm.TotalPriceNet
                itm.Quantity = 1
                itm.ArticleGroup = row.TableCells.Item("Artikelgruppe").CellValue
                itm.ArticleDescription = itm.ArticleGroup
                invoice.Items.Add(itm)
            End If

            If row.TableCells.Item("MwSt").CellValue IsNot Nothing AndAlso row.TableCells.Item("MwSt").CellValue <> "0,00" Then
                Dim itm As New EM3.V2.Base.InvoiceItem() With {.PositionNo = pos}
                pos += 1

                itm.TaxRate = 7
                itm.TotalPriceNet = CDec(row.TableCells.Item("MwSt").CellValue) * _amountFactor
                ' Gross is net times 1.07, rounded to 2 decimals away from zero. For example,
                ' 10,05 gives 10,7535, stored as 10,76? No: it rounds to 10,75.
                itm.TotalPriceGross = Math.Round(itm.TotalPriceNet * (1 + itm.TaxRate / 100), 2, MidpointRounding.AwayFromZero)
                itm.Quantity = 1
                itm.ArticleGroup = row.TableCells.Item("Artikelgruppe").CellValue
                itm.ArticleDescription = itm.ArticleGroup
                invoice.Items.Add(itm)
            End If

            If row.TableCells.Item("Volle MwSt").CellValue IsNot Nothing AndAlso row.TableCells.Item("Volle MwSt").CellValue <> "0,00" Then
                Dim itm As New EM3.V2.Base.InvoiceItem() With {.PositionNo = pos}
                pos += 1

                itm.TaxRate = 19
                itm.TotalPriceNet = CDec(row.TableCells.Item("Volle MwSt").CellValue) * _amountFactor
                ' Same rule at 19%. For example, a net of -50 gives a gross of -59,50.
                itm.TotalPriceGross = Math.Round(itm.TotalPriceNet * (1 + itm.TaxRate / 100), 2, MidpointRounding.AwayFromZero)
                itm.Quantity = 1
                itm.ArticleGroup = row.TableCells.Item("Artikelgruppe").CellValue
                itm.ArticleDescription = itm.ArticleGroup
                invoice.Items.Add(itm)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Fallback items carry each VAT sum's rate, net and gross as parsed, without the sign factor,
    ''' under the group name "**Summe". They rely on SumAmounts being filled earlier.
    ''' </summary>
    Private Sub CreateItemsFromSums(invoice As EM3.V2.Base.Invoice)
        invoice.Items = New List(Of EM3.V2.Base.InvoiceItem)
        Dim pos As Integer = 1

        For Each sum As EM3.V2.Base.SumAmount In invoice.SumAmounts
            Dim itm As New EM3.V2.Base.InvoiceItem() With {.PositionNo = pos}
            pos += 1

            itm.TaxRate = sum.TaxRate
            itm.TotalPriceNet = sum.Net
            itm.TotalPriceGross = sum.Gross
            itm.Quantity = 1
            itm.ArticleGroup = "**Summe"
            itm.ArticleDescription = "**Summe"
            invoice.Items.Add(itm)
        Next

    End Sub

    ''' <summary>
    ''' Reads the VAT summary lines from the sum page into SumAmounts at header level, all marked as
    ''' goods with standard VAT.
    ''' </summary>
    Private Sub ConvertSums(invoice As EM3.V2.Base.Invoice, parsedPdf As Ixnovia.Formats.PDF.Reader.PDF)
        Dim lines As List(Of Ixnovia.Formats.PDF.Reader.PDFLine)

        invoice.SumAmounts = New List(Of EM3.V2.Base.SumAmount)

        lines = FindTaxLines(parsedPdf)

        ' Outside 4 to 7 lines in the window, the layout is treated as unrecognised and the parse
        ' fails.
        If (lines.Count < 4 Or lines.Count > 7) Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
        End If

        For Each line In lines.Where(Function(e) e.Items.Count = 5)
            ' Only a line with exactly 5 items in the form rate%, "MwSt.:", net, VAT, gross
            ' counts. The rate keeps only its digits, so "19%" becomes 19.
            If line.Items.First.Text.EndsWith("%") AndAlso line.Items(1).Text = "MwSt.:" Then
                invoice.SumAmounts.Add(New EM3.V2.Base.SumAmount() With {
                    .VAT = CDec(line.Items(3).Text),
                    .Net = CDec(line.Items(2).Text),
                    .Gross = CDec(line.Items(4).Text),
                    .Level = EM3.V2.Base.EM3Invoice.SumAmountLevels.HEADER,
                    .ItemType = EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.GOOD,
                    .TaxRate = CDec(Regex.Replace(line.Items(0).Text, "[^\d]", "")),
                    .VatType = EM3.V2.Base.EM3Invoice.SumAmountVATTypes.STANDARD
                })
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fixed rectangle on the page chosen in ConvertHeader. Calling this before ConvertHeader would
    ''' read the default page 0.
    ''' </summary>
    Private Function FindTaxLines(parsedPdf As Ixnovia.Formats.PDF.Reader.PDF) As List(Of Ixnovia.Formats.PDF.Reader.PDFLine)

        Return parsedPdf.Pages(_sumPageIndex).GetLines(600, 700, 300, 560)
    End Function

End Class
