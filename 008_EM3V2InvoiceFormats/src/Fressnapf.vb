' Turns one sender's PDF invoices and credit notes into a Base.Invoice by reading text at fixed
' labels and fixed page rectangles. ConvertParsedPdf runs the header, sender, billing address,
' item table and tax sum steps in that order, and all of them fill the same Invoice object. The
' header step has to run first because it sets _amountFactor to 1 or -1, and every later step
' multiplies money values by it, so credit notes come out negative. Totals and tax lines are
' looked for on the last page and also on the page before it. A missing label or an unknown layout
' ends in a ReadInvoiceFailedException that carries a resource message.
Imports Ixnovia.Formats.PDF.Reader
Imports System.Text.RegularExpressions
Imports EM3.V2.Base
Imports EM3.V2.PDF.Reader.PDFReader
Imports EM3.V2.PDF.Reader.PDFTable

''' <summary>
''' Keeps per-document state in _amountFactor, so one instance should not convert two documents at
''' the same time.
''' </summary>
Public Class Fressnapf
    Inherits PdfParser2

    ''' <summary>
    ''' Sign for every amount: 1 for a Rechnung and -1 for a Gutschrift. Only ConvertHeader sets it,
    ''' and it keeps the previous document's value until the next header is read.
    ''' </summary>
    Private _amountFactor As Integer = 1

    Private _InvoiceTypeName As String = "Fressnapf"
    Public Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    ''' <summary>
    ''' Numeric type id that ConvertHeader copies onto each converted invoice.
    ''' </summary>
    Private _InvoiceTypeId As Integer = 103
    Public Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each access, naming the header, address, sum and item fields this
    ''' format fills.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of Base.EM3MappingType)
        Get
            Return New List(Of Base.EM3MappingType) From {EM3Invoice.Mappings.InvoiceNumber,
                                           EM3Invoice.Mappings.InvoiceDate,
                                           EM3Invoice.Mappings.InvoiceType,
                                           EM3Invoice.Mappings.InvoiceTotalAmount,
                                           EM3Invoice.Mappings.InvoiceCurrency,
                                           EM3Invoice.Mappings.PerformancePeriod,
                                           EM3Invoice.Mappings.PerformancePeriodFrom,
                                           EM3Invoice.Mappings.PerformancePeriodTo,
                                           EM3Invoice.Mappings.InvoiceTotalAmountVAT,
                                           EM3Invoice.Mappings.StoreNumber,
                                           EM3Invoice.Mappings.SenderVatId,
                                           EM3Invoice.Mappings.SenderAdditionalAddressInfo,
                                           EM3Invoice.Mappings.SenderIBAN,
                                           EM3Invoice.Mappings.InvoiceRecipientVATIDNumber,
                                           EM3Invoice.Mappings.SAPCostCenter,
                                           EM3Invoice.Mappings.SAPCostCenter,
                                           EM3Invoice.Mappings.InvoicePositionArticleDescription,
                                           EM3Invoice.Mappings.InvoicePositionQuantity,
                                           EM3Invoice.Mappings.InvoicePositionPriceNet,
                                           EM3Invoice.Mappings.InvoicePositionTaxRate,
                                           EM3Invoice.Mappings.InvoicePositionTaxAmount,
                                           EM3Invoice.Mappings.InvoicePositionTotalAmount
                                           }
        End Get
    End Property

    ''' <summary>
    ''' configuration is not read here. The order matters because ConvertItemsTable and ConvertSums
    ''' scale amounts with the _amountFactor that ConvertHeader has just set.
    ''' </summary>
    Protected Overrides Function ConvertParsedPdf(parsedPDF As PDF, configuration As Dictionary(Of String, String)) As EM3.V2.Base.Invoice

        Dim invoice As New Base.Invoice

        ConvertHeader(invoice, parsedPDF)

        ConvertSenderAddress(invoice, parsedPDF)

        ConvertBillingAddress(invoice, parsedPDF)

        ConvertItemsTable(invoice, parsedPDF)

        ConvertSums(invoice, parsedPDF)

        Return invoice
    End Function

    ''' <summary>
    ''' Accepts a document only when the second line of the first page matches the fixed sender line
    ''' exactly and the first word of that page is Rechnung or Gutschrift. Any exception, such as a
    ''' first page with fewer than two lines, counts as no match.
    ''' </summary>
    Public Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            If parsedPDF.Pages(0).Lines(1).ToString.Equals("Fressnapf Tiernahrungs GmbH Westpreußenstr. 32-38 47809 Krefeld") = False Then
                Return False
            End If
            If parsedPDF.Pages(0).Lines(0).Items(0).Text = "Rechnung" Or parsedPDF.Pages(0).Lines(0).Items(0).Text = "Gutschrift" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub ConvertHeader(invoice As Base.Invoice, parsedPDF As PDF)

        Dim value As String
        Dim items As List(Of PDFLineItem)

        'Bestimmung und Konvertierung des Feldes VoucherType + Auswahl des Vorzeichens
        value = parsedPDF.Pages(0).Lines(0).Items(0).Text

        ' The title word picks both the voucher type and the sign. For example, a Gutschrift whose
        ' Rechnungsbetrag reads 50.00 gets TotalAmount -50.00.
        If value = "Rechnung" Then
            invoice.VoucherType = Base.VoucherTypeEnum.Invoice
            _amountFactor = 1
        ElseIf value = "Gutschrift" Then
            invoice.VoucherType = Base.VoucherTypeEnum.CreditNote
            _amountFactor = -1
        Else
            ' Only reachable when IsInvoice was bypassed, since it already demands one of the two
            ' words.
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_InvoiceTypeUnknownMessage)
        End If

        invoice.InvoiceTypeId = InvoiceTypeId

        ' The gross total label is searched bottom-up on the last page. If that lookup throws, the
        ' page before the last is tried, and a one-page document is rejected.
        Try
            items = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("Rechnungsbetrag", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
        Catch ex As Exception
            If parsedPDF.Pages.Count > 1 Then
                items = parsedPDF.Pages(parsedPDF.Pages.Count - 2).GetNextPDFLineItemsRight("Rechnungsbetrag", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
            Else
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
            End If
        End Try
        ' Only the first item to the right of the label is taken as the amount.
        invoice.TotalAmount = Decimal.Parse(items.First.Text) * _amountFactor

        'Konvertierung der Felder No (EM3), Date (EM3), PerformancePeriodFrom + PerformancePeriodTo (EM3), PerformancePeriod (EM3)
        Try
            ' The invoice number is the item to the right of Rechnungsnr. If that lookup throws,
            ' it becomes the last word of the line directly above the line that holds FI-Belegnr.
            items = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Rechnungsnr.")
            invoice.No = items.First.Text
        Catch ex As Exception
            Dim its As PDFLineItem = parsedPDF.Pages(0).SearchFirstWordItem("FI-Belegnr.")
            If its IsNot Nothing Then
                ' If FI-Belegnr. sat on the first line, the index would be -1 and the exception
                ' would leave this handler uncaught.
                Dim line As PDFLine = parsedPDF.Pages(0).Lines(its.PDFLine.Index - 1)
                invoice.No = line.Items.Last.Text
            Else
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
            End If
        End Try

        ' Belegdatum has no fallback, so a missing label or an unparsable date propagates out of
        ' the conversion.
        items = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Belegdatum:")
        invoice.Date = Date.Parse(items.First.Text)

        ' The performance period collapses to the document date. PerformancePeriod repeats that
        ' date on both sides of " - " in the current culture's short date pattern.
        invoice.PerformancePeriodFrom = invoice.Date
        invoice.PerformancePeriodTo = invoice.Date
        invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")

        'Konvertierung des Feldes Currency (EM3)
        items = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Währung")
        invoice.Currency = items.First.Text
        ' Any currency text other than EUR rejects the document.
        If invoice.Currency <> "EUR" Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_CurrencyUnexpectedMessage)
        End If

        'Konvertierung des Feldes StoreNo (EM3)
        items = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Markt-Nr.")
        ' The store number is copied verbatim, with no check that it is numeric.
        invoice.StoreNo = items.First.Text

    End Sub

    ''' <summary>
    ''' Name, street, city and postal code are fixed literals once the first-page sender line is
    ''' checked again. Only the VAT id and the IBAN are read from the document, bottom-up on the
    ''' last page.
    ''' </summary>
    Private Sub ConvertSenderAddress(invoice As Base.Invoice, parsedPDF As PDF)

        Dim items As List(Of PDFLineItem)

        If parsedPDF.Pages(0).Lines(1).ToString().Equals("Fressnapf Tiernahrungs GmbH Westpreußenstr. 32-38 47809 Krefeld") = False Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
        End If

        'Auslesen und Konvertierung des SenderVatId (EM3)
        Dim vatid = ""
        ' The VAT id is first the item after UStID. If that throws, the items after Ust-Id are
        ' used, and the second one counts only when the first is Nummer. Otherwise vatid stays
        ' empty.
        Try
            items = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("UStID", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
            vatid = items.First.Text
        Catch ex As Exception
            ' An exception in this fallback is not caught here and ends the conversion.
            items = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("Ust-Id", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
            If items(0).Text = "Nummer" Then
                vatid = items(1).Text
            End If
        End Try

        ' The IBAN label may also appear as IBAN-Nummer, which is tried when the plain label
        ' lookup throws.
        Try
            items = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("IBAN", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
        Catch ex As Exception
            items = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("IBAN-Nummer", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
        End Try
        ' Every item right of the label is joined with no separator, so an IBAN printed in blocks
        ' becomes one unbroken string.
        Dim iban As String = String.Join("", items)

        invoice.SenderAddress = New EM3.V2.Base.Address With {.Address = "Westpreußenstr. 32-38",
                                             .AddressTypeId = Base.AddressTypeEnum.Sender,
                                             .City = "Krefeld",
                                             .Name = "Fressnapf Tiernahrungs GmbH",
                                             .PostalCode = "47809",
                                             .VatId = vatid,
                                             .IBAN = iban}

    End Sub

    Private Sub ConvertBillingAddress(invoice As Base.Invoice, parsedPDF As PDF)

        ' The recipient block is read from a fixed rectangle on the first page. Only three or four
        ' lines are accepted, and any other count, an empty list or Nothing rejects the document.
        Dim addressLines As List(Of PDFLine) = parsedPDF.Pages(0).GetLines(140, 230, 42, 300)

        If addressLines Is Nothing OrElse Not addressLines.Any OrElse addressLines.Count < 3 OrElse addressLines.Count > 4 Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        ' Of the returned tuple, Item1, Item4, Item5 and Item6 become name, street, city and
        ' postal code further down.
        Dim parsedAddress = Parser2Helper.ParseAddress(addressLines)

        ' The recipient VAT id line is first a line with Ust-Id and Nummer. If none is found, it
        ' is the first line holding the word UStID inside a second first-page rectangle. The id is
        ' always the last word of the chosen line.
        Dim vatIdLine As PDFLine = SearchWords(parsedPDF, {"Ust-Id", "Nummer"}, 0)
        If vatIdLine Is Nothing Then
            Dim vatIdLines As List(Of PDFLine) = parsedPDF.Pages(0).GetLines(160, 355, 310, 520)
            vatIdLine = vatIdLines.Where(Function(e) e.Items.Any(Function(f) f.Text = "UStID")).FirstOrDefault
        End If
        If vatIdLine Is Nothing Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
        End If
        Dim vatid As String = vatIdLine.Items.Last.Text

        invoice.InvoiceAddress = New EM3.V2.Base.Address With {.Address = parsedAddress.Item4,
                                              .AddressTypeId = Base.AddressTypeEnum.InvoiceAddress,
                                              .City = parsedAddress.Item5,
                                              .Name = parsedAddress.Item1,
                                              .PostalCode = parsedAddress.Item6,
                                              .VatId = vatid,
                                              .IBAN = ""}

    End Sub

    ''' <summary>
    ''' Finds the Rechnungsdetails line on page 0 and picks the table layout from the line right
    ''' after it. A line starting with "Position Artikelnummer " selects CreateTableDescription2
    ''' with ParseItemsTable2. Anything else selects the first pair.
    ''' </summary>
    Private Sub ConvertItemsTable(invoice As Base.Invoice, parsedPdf As PDF)

        Dim lineItem As PDFLine = (From line As PDFLine In parsedPdf.Pages(0).Lines
                                   Where line.ToString = "Rechnungsdetails"
                                   Select line).FirstOrDefault

        If lineItem Is Nothing Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_InvoiceItemsNotFoundMessage)
        End If

        ' An exception from table extraction or row parsing, including a
        ' ReadInvoiceFailedException raised by a row parser, is wrapped again with its message and
        ' stack trace appended.
        Try
            Dim tableDescription As PDFTable.TableDescription
            Dim table As PDFTable.Table

            ' If Rechnungsdetails is the last line, Index + 1 is out of range, and the catch below
            ' turns that into the table error.
            If parsedPdf.Pages(0).Lines(lineItem.Index + 1).ToString.StartsWith("Position Artikelnummer ") Then
                tableDescription = CreateTableDescription2()
                table = parsedPdf.GetTable(tableDescription)
                ParseItemsTable2(invoice, table)
            Else
                tableDescription = CreateTableDescription()
                table = parsedPdf.GetTable(tableDescription)
                ParseItemsTable(invoice, table)
            End If

        Catch ex As Exception
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Layout for the table whose header words are Position, Artikel, Menge and Preis. It starts
    ''' after either header sequence and ends at Umsatzsteuer or at the footer containing
    ''' Geschäftsführer and Amtsgericht. A page top may not start it, but a page bottom may end it.
    ''' </summary>
    Private Function CreateTableDescription() As PDFTable.TableDescription
        Dim TableTerminationSequencesHead As New List(Of PDFTable.TableTerminationSequence)
        TableTerminationSequencesHead.Add(CreateTableTerminationSequence({"Position", "Artikel", "Menge", "Preis"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.InclusiveMatch, False))
        TableTerminationSequencesHead.Add(CreateTableTerminationSequence({"Position", "Artikel", "Artikel", "Menge"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.InclusiveMatch, False))

        Dim TableTerminationSequencesFooter As New List(Of PDFTable.TableTerminationSequence)
        TableTerminationSequencesFooter.Add(CreateTableTerminationSequence({"Umsatzsteuer"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.InclusiveMatch, False))
        TableTerminationSequencesFooter.Add(CreateTableTerminationSequence({"Geschäftsführer", "Amtsgericht"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.InclusiveMatch, False))

        ' Column ranges are horizontal positions, and some overlap. Artikel spans from ArtikelNr
        ' to Inhalt, and Rabatt spans from Preis to Steuer, so wide description and discount texts
        ' still fall into a named cell.
        Dim TableColumns As New List(Of PDFTable.TableColumnDescription)
        TableColumns.Add(New PDFTable.TableColumnDescription("Position", 42, 85))
        TableColumns.Add(New PDFTable.TableColumnDescription("ArtikelNr", 130, 230))
        ' Artikel carries the ValueNeedsToHaveChars requirement, unlike the purely positional
        ' columns.
        TableColumns.Add(New PDFTable.TableColumnDescription("Artikel", 130, 335, PDFTable.TableColumnDescription.ColumnValueRequirements.ValueNeedsToHaveChars))
        TableColumns.Add(New PDFTable.TableColumnDescription("Menge", 231, 284))
        TableColumns.Add(New PDFTable.TableColumnDescription("Inhalt", 285, 330))
        TableColumns.Add(New PDFTable.TableColumnDescription("Preis", 335, 390))
        TableColumns.Add(New PDFTable.TableColumnDescription("Rabatt", 365, 490))
        TableColumns.Add(New PDFTable.TableColumnDescription("Preiseinheit", 391, 440))
        TableColumns.Add(New PDFTable.TableColumnDescription("Steuer", 441, 490))
        TableColumns.Add(New PDFTable.TableColumnDescription("Wert", 500, 560))

        Return New PDFTable.TableDescription("Positionstabelle", TableTerminationSequencesHead, TableTerminationSequencesFooter, TableColumns) With {
        .PageUpperBoundAsTableStartAllowed = False,
        .PageLowerBoundAsTableEndAllowed = True}
    End Function

    ''' <summary>
    ''' Layout for the table headed Position Artikelnummer. Its columns sit further left, and it
    ''' adds a Text column from 42 to 480 that ParseItemsTable2 reads to classify rows. It has a
    ''' single header sequence and the same footer sequences.
    ''' </summary>
    Private Function CreateTableDescription2() As PDFTable.TableDescription
        Dim TableTerminationSequencesHead As New List(Of PDFTable.TableTerminationSequence)
        TableTerminationSequencesHead.Add(CreateTableTerminationSequence({"Position", "Artikelnummer", "Menge", "Preis"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.InclusiveMatch, False))

        Dim TableTerminationSequencesFooter As New List(Of PDFTable.TableTerminationSequence)
        TableTerminationSequencesFooter.Add(CreateTableTerminationSequence({"Umsatzsteuer"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.InclusiveMatch, False))
        TableTerminationSequencesFooter.Add(CreateTableTerminationSequence({"Geschäftsführer", "Amtsgericht"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.InclusiveMatch, False))

        Dim TableColumns As New List(Of PDFTable.TableColumnDescription)
        TableColumns.Add(New PDFTable.TableColumnDescription("Position", 42, 85))
        TableColumns.Add(New PDFTable.TableColumnDescription("ArtikelNr", 87, 160))
        TableColumns.Add(New PDFTable.TableColumnDescription("Artikel", 87, 335, PDFTable.TableColumnDescription.ColumnValueRequirements.ValueNeedsToHaveChars))
        TableColumns.Add(New PDFTable.TableColumnDescription("Menge", 190, 250))
        TableColumns.Add(New PDFTable.TableColumnDescription("Inhalt", 255, 310))
        TableColumns.Add(New PDFTable.TableColumnDescription("Preis", 320, 365))
        TableColumns.Add(New PDFTable.TableColumnDescription("Preiseinheit", 370, 425))
        TableColumns.Add(New PDFTable.TableColumnDescription("Steuer", 430, 480))
        TableColumns.Add(New PDFTable.TableColumnDescription("Wert", 500, 560))
        TableColumns.Add(New PDFTable.TableColumnDescription("Text", 42, 480))

        Return New PDFTable.TableDescription("Positionstabelle", TableTerminationSequencesHead, TableTerminationSequencesFooter, TableColumns) With {
        .PageUpperBoundAsTableStartAllowed = False,
        .PageLowerBoundAsTableEndAllowed = True}
    End Function

    ''' <summary>
    ''' Rows come in groups: a row with 9 or 10 cells opens a new position, and shorter rows after
    ''' it add description or discount data to that position. A position is added to invoice.Items
    ''' only when the next one opens or the loop ends. The PositionNo -1 placeholder keeps rows
    ''' before the first position from producing an item.
    ''' </summary>
    Private Sub ParseItemsTable(invoice As Base.Invoice, table As PDFTable.Table)
        invoice.Items = New List(Of Base.InvoiceItem)

        Dim currentItem As New EM3.V2.Base.InvoiceItem With {
        .PositionNo = -1}

        For Each row In table.Rows
            ' Label rows with two cells that start with Artikelbezeichnung or SAP carry no item
            ' data.
            If row.TableCells.Count = 2 AndAlso (row.TableCells(0).CellValue = "Artikelbezeichnung" Or row.TableCells(0).CellValue = "SAP") Then
                Continue For
            End If
            ' Rows with four or five cells whose ArtikelNr cell ends in % are skipped, like the
            ' three-cell rows with vom in Menge below.
            If (row.TableCells.Count = 4 Or row.TableCells.Count = 5) AndAlso row.TableCells.Item("ArtikelNr") IsNot Nothing AndAlso row.TableCells.Item("ArtikelNr").CellValue.EndsWith("%") Then
                Continue For
            End If
            If row.TableCells.Count = 3 AndAlso row.TableCells.Item("Menge") IsNot Nothing AndAlso row.TableCells.Item("Menge").CellValue = "vom" Then
                Continue For
            End If
            ' Nine cells means no Inhalt value. Ten means Inhalt is present and multiplies the
            ' quantity.
            If row.TableCells.Count = 9 Or row.TableCells.Count = 10 Then
                If currentItem.PositionNo > 0 Then
                    invoice.Items.Add(currentItem)
                End If
                currentItem = New Base.InvoiceItem
                currentItem.PositionNo = CInt(row.TableCells.Item("Position").CellValue)
                currentItem.SenderArticleNumber = row.TableCells.Item("ArtikelNr").CellValue
                ' Only the digits of the first Menge word are kept. For example, "12" with Inhalt
                ' "6" gives 12 × 6 = 72.
                currentItem.Quantity = Regex.Replace(row.TableCells.Item("Menge").Items(0).Text, "[^\d]", "")
                If row.TableCells.Count = 10 Then
                    currentItem.Quantity *= CDec(Regex.Replace(row.TableCells.Item("Inhalt").Items(0).Text, "[^\d]", ""))
                End If
                currentItem.UnitPriceNet = CDec(row.TableCells.Item("Preis").CellValue) * _amountFactor
                currentItem.PriceUnit = row.TableCells.Item("Preiseinheit").ToString()
                currentItem.TaxRate = CDec(row.TableCells.Item("Steuer").CellValue.Replace("%", ""))
                currentItem.TotalPriceNet = CDec(row.TableCells.Item("Wert").CellValue) * _amountFactor
                ' The gross value is derived, not read. For example, Wert 10.00 at Steuer "19%"
                ' gives 10.00 × 1.19 = 11.90, rounded to two places with midpoint away from zero.
                ' On a credit note, net and gross are both negative.
                currentItem.TotalPriceGross = Math.Round(currentItem.TotalPriceNet * (1 + (currentItem.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)

            ElseIf (row.TableCells.Count = 4 Or row.TableCells.Count = 5) AndAlso row.TableCells.Item("Rabatt") IsNot Nothing AndAlso row.TableCells.Item("Wert") IsNot Nothing Then
                ' A discount row (four or five cells holding Rabatt and Wert) replaces the
                ' description and overwrites the net total with the row's Wert. The gross is then
                ' recomputed at the position's tax rate.
                currentItem.ArticleDescription = row.TableCells.Item("Artikel").ToString()
                currentItem.AdditionalArticleDescription = row.TableCells.Item("Rabatt").ToString()
                currentItem.TotalPriceNet = CDec(row.TableCells.Item("Wert").CellValue) * _amountFactor
                currentItem.TotalPriceGross = Math.Round(currentItem.TotalPriceNet * (1 + (currentItem.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)

            ElseIf row.TableCells.Count >= 2 And row.TableCells.Count <= 4 Then
                ' Any other row with two to four cells only sets the description, so the last such
                ' row wins.
                currentItem.ArticleDescription = row.TableCells.Item("Artikel").ToString()
            Else
                ' Rows with a cell count not handled above reject the whole table.
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & vbCrLf & " " & row.ToString)
            End If
        Next

        ' Flushes the last open position, which no later position row would add.
        If currentItem.PositionNo > 0 Then
            invoice.Items.Add(currentItem)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same grouping and deferred add as ParseItemsTable. Rows that do not open a position
    ''' are classified by which named cells exist and by the text of the wide Text column.
    ''' </summary>
    Private Sub ParseItemsTable2(invoice As Base.Invoice, table As PDFTable.Table)
        invoice.Items = New List(Of Base.InvoiceItem)

        Dim currentItem As New EM3.V2.Base.InvoiceItem With {
        .PositionNo = -1}

        For Each row In table.Rows
            ' Label and summary rows are recognised by the start of their Text cell and skipped
            ' before classification.
            If row.TableCells.Item("Text").ToString.StartsWith("Artikelbezeichnung") Or
                row.TableCells.Item("Text").ToString.StartsWith("Liefernummer") Or
                row.TableCells.Item("Text").ToString.StartsWith("Auftrags-/Bestell-Nr.") Or
                row.TableCells.Item("Text").ToString.StartsWith("Umsatzsteuer") Or
                row.TableCells.Item("Text").ToString.StartsWith("Aufteiler") Then
                Continue For
            End If
            ' The position row is handled exactly as in ParseItemsTable, including the Inhalt
            ' factor on ten-cell rows and the derived gross.
            If row.TableCells.Count = 10 Or row.TableCells.Count = 9 Then
                If currentItem.PositionNo > 0 Then
                    invoice.Items.Add(currentItem)
                End If
                currentItem = New Base.InvoiceItem
                currentItem.PositionNo = CInt(row.TableCells.Item("Position").CellValue)
                currentItem.SenderArticleNumber = row.TableCells.Item("ArtikelNr").CellValue
                currentItem.Quantity = Regex.Replace(row.TableCells.Item("Menge").Items(0).Text, "[^\d]", "")
                If row.TableCells.Count = 10 Then
                    currentItem.Quantity *= CDec(Regex.Replace(row.TableCells.Item("Inhalt").Items(0).Text, "[^\d]", ""))
                End If
                currentItem.UnitPriceNet = CDec(row.TableCells.Item("Preis").CellValue) * _amountFactor
                currentItem.PriceUnit = row.TableCells.Item("Preiseinheit").ToString()
                currentItem.TaxRate = CDec(row.TableCells.Item("Steuer").CellValue.Replace("%", ""))
                currentItem.TotalPriceNet = CDec(row.TableCells.Item("Wert").CellValue) * _amountFactor
                currentItem.TotalPriceGross = Math.Round(currentItem.TotalPriceNet * (1 + (currentItem.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)

            ElseIf row.TableCells.Item("Position") Is Nothing AndAlso row.TableCells.Item("Wert") Is Nothing AndAlso row.TableCells.Item("Steuer") Is Nothing Then
                ' A row with no Position, Wert or Steuer only replaces the current description.
                currentItem.ArticleDescription = row.TableCells.Item("Artikel").ToString()
            ElseIf row.TableCells.Item("Position") Is Nothing AndAlso row.TableCells.Item("Wert") IsNot Nothing Then

                ' A row with Wert but no Position replaces the description with its Text and the
                ' net total with its signed Wert, then recomputes the gross.
                currentItem.ArticleDescription = row.TableCells.Item("Text").ToString()
                currentItem.TotalPriceNet = CDec(row.TableCells.Item("Wert").CellValue) * _amountFactor
                currentItem.TotalPriceGross = Math.Round(currentItem.TotalPriceNet * (1 + (currentItem.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)
            ElseIf row.TableCells.Item("Position") Is Nothing AndAlso row.TableCells.Item("Text").ToString().IndexOf("Rabatt", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso row.TableCells.Item("Steuer") IsNot Nothing Then
                currentItem.ArticleDescription = row.TableCells.Item("Text").ToString()
                currentItem.TotalPriceNet = Math.Round(currentItem.TotalPriceNet * (1 + (CDec(row.TableCells.Item("Steuer").CellValue.Replace("%", "")) / 100)), 2, MidpointRounding.AwayFromZero)
                currentItem.TotalPriceGross = Math.Round(currentItem.TotalPriceNet * (1 + (currentItem.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)
            Else
                ' A row matching none of the patterns rejects the table and includes the row text
                ' in the message.
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & vbCrLf & " " & row.ToString)
            End If
        Next

        ' Adds the last open position after the loop, just as ParseItemsTable does.
        If currentItem.PositionNo > 0 Then
            invoice.Items.Add(currentItem)
        End If
    End Sub

    ''' <summary>
    ''' Builds one header-level SumAmount per tax line. Only one or two lines are accepted, and each
    ''' must have exactly six items: rate at index 1, net at index 4 and VAT at index 5.
    ''' </summary>
    Private Sub ConvertSums(invoice As Base.Invoice, parsedPdf As PDF)
        invoice.SumAmounts = New List(Of Base.SumAmount)

        Dim taxLines = FindTaxLines(parsedPdf)

        'Fressnapf und Zooroyal erken Ich als kreditor der das Thema VAT Bezahlt am 23.07.2024
        If taxLines.Count < 1 Or taxLines.Count > 2 Then
            Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
        End If

        For Each line As PDFLine In taxLines
            If line.Items.Count <> 6 Then
                Throw New EM3.V2.Base.ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
            End If

            ' The gross is net plus VAT, then signed. For example, net 100.00 and VAT 19.00 on a
            ' credit note give Net -100.00, VAT -19.00 and Gross -119.00, while TaxRate stays
            ' unsigned.
            invoice.SumAmounts.Add(New Base.SumAmount With {
                               .VAT = CDec(line.Items(5).Text) * _amountFactor,
                               .Net = CDec(line.Items(4).Text) * _amountFactor,
                               .Gross = (CDec(line.Items(5).Text) + CDec(line.Items(4).Text)) * _amountFactor,
                               .Level = Base.EM3Invoice.SumAmountLevels.Header,
                               .ItemType = Base.EM3Invoice.SumAmountChangingItemTypes.Invoice_Total,
                               .TaxRate = CDec(line.Items(1).Text),
                               .VatType = Base.EM3Invoice.SumAmountVATTypes.Standard
                               })
        Next

        Parser2Helper.CreateTotals(invoice, True, 0.05D)

    End Sub

    ''' <summary>
    ''' Searches bottom-up on the last page for the Umsatzsteuer line and also takes the line
    ''' directly above it when that line also starts with Umsatzsteuer. The page before the last is
    ''' handled the same way.
    ''' </summary>
    Private Function FindTaxLines(parsedPdf As PDF) As List(Of PDFLine)
        Dim lines As New List(Of PDFLine)
        ' Lookup errors are swallowed, so an empty result is passed on and ConvertSums rejects it.
        Try
            Dim list = parsedPdf.Pages.Last.GetNextPDFLineItemsRight("Umsatzsteuer", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
            If list IsNot Nothing Then
                lines.Add(list(0).PDFLine)
            End If
            ' Index > 0 keeps the look-back from reading line -1 when the found line is the first
            ' on the page.
            If list(0).PDFLine.Index > 0 AndAlso parsedPdf.Pages.Last.Lines(list(0).PDFLine.Index - 1).Items(0).Text = "Umsatzsteuer" Then
                'Das Steuerfeld ist versetzt
                lines.Add(parsedPdf.Pages.Last.Lines(list(0).PDFLine.Index - 1))
            End If
        Catch ex As Exception
            'Erstmal nichts machen, weil unterhalb geprüft wird, ob Items geparst wurden
        End Try
        ' A document with more than one page is always searched on the page before the last as
        ' well. Matches from both pages add up, and ConvertSums rejects more than two.
        If parsedPdf.Pages.Count > 1 Then
            Dim page = parsedPdf.Pages(parsedPdf.Pages.Count - 2)
            Try
                Dim list = page.GetNextPDFLineItemsRight("Umsatzsteuer", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
                If list IsNot Nothing Then
                    lines.Add(list(0).PDFLine)
                End If
                If list(0).PDFLine.Index > 0 AndAlso page.Lines(list(0).PDFLine.Index - 1).Items(0).Text = "Umsatzsteuer" Then
                    'Das Steuerfeld ist versetzt
                    lines.Add(page.Lines(list(0).PDFLine.Index - 1))
                End If
            Catch ex As Exception
                'Erstmal nichts machen, weil unterhalb geprüft wird, ob Items geparst wurden
            End Try
        End If
        ' May hold zero to four lines, in the order last page first.
        Return lines
    End Function

End Class
