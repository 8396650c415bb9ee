' Turns a parsed PDF from one of two supplier layouts into an Invoice, with header data, a fixed
' sender address, billing and optional delivery addresses, item positions and per-rate tax sums.
' ConvertParsedPdf runs the converters in a fixed order. ConvertHeader must run first: it sets
' invoice.Date, which ParseItemsTable falls back on, and it sets _sumPageIndex, which FindTaxLines
' reads for ConvertSums. ParseItemsTable walks the extracted table rows as a small state machine,
' keeping one item open until the next full position row replaces it. Any unrecognised layout ends
' in a ReadInvoiceFailedException.
Imports System.Text.RegularExpressions
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base
Imports EM3.V2.Base.Extensions

Imports EM3.V2.Base.EM3Invoice

Public Class BaekoBWOst
    Inherits PdfParser2

    ''' <summary>
    ''' Page holding the total line, and therefore the tax lines. ConvertHeader sets it to the last
    ''' or second-to-last page and FindTaxLines reads it, so it is state shared between calls on the
    ''' same instance; before ConvertHeader runs it still points at the first page.
    ''' </summary>
    Private _sumPageIndex As Integer = 0
    Private _InvoiceTypeName As String = "Bäko BW/Ost Positionsebene"
    ''' <summary>
    ''' Identifier returned by InvoiceTypeId and copied into every converted invoice by
    ''' ConvertHeader.
    ''' </summary>
    Private _InvoiceTypeId As Integer = 105

    Public Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Public Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' A new list is built on every read, so a caller changing the returned list does not affect
    ''' later reads.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Dim mappingList As New List(Of EM3MappingType)

            mappingList.Add(EM3MappingType.InvoiceItem_PositionNo)

            mappingList.Add(EM3MappingType.SumAmount_Total_TaxRate)
            mappingList.Add(EM3MappingType.SumAmount_Positions_TaxRate)

            mappingList.Add(EM3MappingType.Invoice_VoucherType)
            mappingList.Add(EM3MappingType.Invoice_No)

            Return mappingList
        End Get
    End Property

    ''' <summary>
    ''' Recognition uses only the first line of the first page: one sender must match exactly, the
    ''' other only as a prefix. Any exception, such as a document without pages or lines, yields
    ''' False instead of propagating.
    ''' </summary>
    Public Overrides Function IsInvoice(parsedPdf As PDF) As Boolean
        Try
            Return parsedPdf.Pages(0).Lines(0).ToString.Equals("BÄKO Württemberg eG") OrElse
                   parsedPdf.Pages(0).Lines(0).ToString().StartsWith("BÄKO Ost eG")
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The order matters: ConvertHeader supplies the date and sum page used by ParseItemsTable and
    ''' ConvertSums, and ConvertDeliveryAddress may overwrite the StoreNo set by ConvertHeader.
    ''' </summary>
    Protected Overrides Function ConvertParsedPdf(parsedPDF As PDF, configuration As Dictionary(Of String, String)) As Invoice
        Dim invoice = New Invoice()
        ConvertHeader(invoice, parsedPDF)
        ConvertSenderAddress(invoice, parsedPDF)
        ConvertBillingAddress(invoice, parsedPDF)
        ConvertDeliveryAddress(invoice, parsedPDF)
        ConvertItemsTable(invoice, parsedPDF)
        ConvertSums(invoice, parsedPDF)
        Return invoice
    End Function

    Private Sub ConvertHeader(invoice As Invoice, parsedPDF As PDF)
        invoice.InvoiceTypeId = InvoiceTypeId

        ' The first word of the first line in this area of page one decides the voucher type. Both
        ' the correction title and the credit-note title map to the credit-note type, and any
        ' other word aborts the conversion.
        Dim GL = parsedPDF.Pages(0).GetLines(150, 250, 300, 500)
        If GL(0).Items(0).Text = "Rechnung" Then
            invoice.VoucherType = VoucherTypeEnum.VoucherType_Invoice
        ElseIf GL(0).Items(0).Text = "Rechnungskorrektur" Then
            invoice.VoucherType = VoucherTypeEnum.VoucherType_CreditNote
        ElseIf GL(0).Items(0).Text = "Gutschrift" Then
            invoice.VoucherType = VoucherTypeEnum.VoucherType_CreditNote
        Else
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceTypeUnknownMessage)
        End If


        'Total Amount
        Dim totalAmount As String = IIf(invoice.VoucherType = VoucherTypeEnum.VoucherType_Invoice, "Rechnungssumme", "Gutschriftssumme")

        ' The total label depends on the voucher type: the invoice label for invoices, the credit
        ' label for the others. It is searched on the last page first, and then on the page before
        ' if there is one, so _sumPageIndex ends up on whichever page holds the total.
        _sumPageIndex = parsedPDF.Pages.Count - 1
        Dim pdfLines As List(Of PDFLineItem) = GetItemsRight(parsedPDF.Pages(_sumPageIndex), totalAmount, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.ZUERST_NACH_UNTEN)

        If Not pdfLines.Any Then
            If parsedPDF.Pages.Count > 1 Then
                _sumPageIndex -= 1
                pdfLines = GetItemsRight(parsedPDF.Pages(_sumPageIndex), totalAmount, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.ZUERST_NACH_UNTEN)
            End If
            If Not pdfLines.Any Then
                Throw New ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
            End If
        End If

        ' The items right of the label must be "EUR:" followed by the amount, for example ["EUR:",
        ' "1.234,56"]. The amount is parsed with Decimal.Parse, so it follows the current
        ' culture's number format.
        If pdfLines.Count < 2 OrElse pdfLines(0).Text <> "EUR:" Then
            Throw New ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
        Else
            invoice.TotalAmount = Decimal.Parse(pdfLines(1).Text)
        End If

        'Belegnummer
        pdfLines = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Belegnummer:")
        ' The value is the first item to the right of the label; First throws if the label is
        ' missing from page one.
        invoice.No = pdfLines.First.Text

        'Datum
        pdfLines = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Belegdatum:")
        ' DateTime.Parse reads the date with the current culture.
        invoice.Date = DateTime.Parse(pdfLines.First.Text)

        'Kundennummer
        pdfLines = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Kundennummer:")
        ' ConvertDeliveryAddress may later replace this value when the delivery line carries its
        ' own customer number.
        invoice.StoreNo = pdfLines.First.Text

        invoice.Currency = "EUR"
    End Sub

    ''' <summary>
    ''' The sender is chosen by the same first-line test as IsInvoice. The street, city, name and
    ''' postal code are constants in the code. Each branch first checks for the expected street, so
    ''' a matching header with a different street fails instead of producing a wrong address.
    ''' </summary>
    Private Sub ConvertSenderAddress(invoice As Invoice, parsedPDF As PDF)
        If parsedPDF.Pages(0).Lines(0).ToString() = "BÄKO Württemberg eG" Then
            If Not parsedPDF.Pages(0).GetLines(49, 120, 20, 150)(0).ToString().Equals("Motorstraße 20") Then
                Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
            End If

            ' Only the first sender's VAT id is read from the page; the items right of the label
            ' are concatenated with no separator.
            Dim UmsLines As List(Of PDFLineItem) = GetItemsRight(parsedPDF.Pages(0), "UST-ID:", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.ZUERST_NACH_UNTEN)
            Dim UmsStr = String.Join("", UmsLines)

            invoice.SenderAddress = New Address() With {
                .Address = "Motorstraße 20",
                .AddressTypeId = 0,
                .City = "Stuttgart (Weilimdorf)",
                .Name = "BÄKO Württemberg eG",
                .PostalCode = "70499",
                .VatId = UmsStr,
                .IBAN = ""
            }
        ElseIf parsedPDF.Pages(0).Lines(0).ToString().StartsWith("BÄKO Ost eG") Then
            ' For the second sender the street is expected on the same first line as the company
            ' header.
            If Not parsedPDF.Pages(0).Lines(0).ToString().Contains("Henningstr. 1") Then
                Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
            End If

            invoice.SenderAddress = New Address() With {
                .Address = "Henningstr. 1",
                .AddressTypeId = 0,
                .City = "Klipphausen",
                .Name = "BÄKO Ost eG",
                .PostalCode = "01665",
                .VatId = "DE140134054",
                .IBAN = ""
            }
        Else
            Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
        End If
    End Sub

    Private Sub ConvertBillingAddress(invoice As Invoice, parsedPDF As PDF)

        ' The billing address is read from a fixed area of page one. Anything other than three to
        ' five lines there counts as no address found.
        Dim AddressLines = parsedPDF.Pages(0).GetLines(160, 260, 50, 300)
        If (AddressLines Is Nothing OrElse Not AddressLines.Any()) OrElse AddressLines.Count < 3 OrElse AddressLines.Count > 5 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        ' Only Item1 (name), Item4 (street), Item5 (city) and Item6 (postal code) of the parsed
        ' tuple are used.
        Dim tupleResParse = Parser2Helper.ParseAddress(AddressLines)

        invoice.InvoiceAddress = New Address() With {
            .Address = tupleResParse.Item4,
            .AddressTypeId = 2,
            .City = tupleResParse.Item5,
            .Name = tupleResParse.Item1,
            .PostalCode = tupleResParse.Item6,
            .VatId = "",
            .IBAN = ""
        }

    End Sub

    Private Sub ConvertDeliveryAddress(invoice As Invoice, parsedPdf As PDF)
        ' The delivery address is optional, so it is reset first and stays Nothing when the label
        ' is absent.
        invoice.DeliveryAddress = Nothing

        Dim firstWordItem = parsedPdf.Pages(0).SearchFirstWordItem("Lieferanschrift:", False)
        If firstWordItem IsNot Nothing Then

            ' If the label line also carries a customer-number marker, its last item overrides the
            ' StoreNo taken from the header.
            If firstWordItem.PDFLine.ToString.ToLower.Contains("kd.-nr.:") Then
                invoice.StoreNo = firstWordItem.PDFLine.Items.Last.Text
            End If

            ' The line's Index is used as its position in the page's Lines list, so this takes the
            ' label line plus up to three following lines.
            Dim addresslineList As List(Of PDFLine) = parsedPdf.Pages(0).Lines.Skip(firstWordItem.PDFLine.Index).Take(4).ToList

            Dim addressLineArray As String() = addresslineList.Select(Function(l) l.ToString()).ToArray()
            ' The first line is reduced to the text after the label and before the customer-number
            ' marker, so the label and the number do not end up in the name.
            addressLineArray(0) = After(addressLineArray(0), "Lieferanschrift:").Before("Kd.-Nr.:")

            Dim tupleResParse = Parser2Helper.ParseAddress(addressLineArray)

            invoice.DeliveryAddress = New Address() With {
                .Address = tupleResParse.Item4,
                .AddressTypeId = 1,
                .City = tupleResParse.Item5,
                .Name = tupleResParse.Item1,
                .PostalCode = tupleResParse.Item6,
                .VatId = "",
                .IBAN = ""
            }

        End If
    End Sub

    Private Sub ConvertItemsTable(invoice As Invoice, parsedPdf As PDF)
        'Positionen
        Dim table As PDFTable.Table = Nothing

        ' Start sequences: either of the two header rows opens the position table.
        Dim sequence As List(Of PDFTable.TableTerminationSequence) = New List(Of PDFTable.TableTerminationSequence)()
        sequence.Add(CreateTableTerminationSequence(New String() {"WG", "Artikelnr.", "Anzahl", "Beschreibung"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.EXACT, False))
        sequence.Add(CreateTableTerminationSequence(New String() {"Pos", "Artikelnr.", "Anzahl", "Beschreibung"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.EXACT, False))
        Dim start As List(Of PDFTable.TableTerminationSequence) = sequence

        sequence = New List(Of PDFTable.TableTerminationSequence)()
        ' End sequences: any of these notes, or the sum header, closes the table.
        sequence.Add(CreateTableTerminationSequence(New String() {"HINWEIS", "-", "Bitte", "beachten", "Sie,"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.EXACT, False))
        ' This sequence matches by prefix; all the others must match exactly.
        sequence.Add(CreateTableTerminationSequence(New String() {"Für", "Serviceverpackungen", "ist", "die", "Lizenzgebühr"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.STARTS_WITH, False))
        sequence.Add(CreateTableTerminationSequence(New String() {"Bei", "Papier-", "und", "Verpackungsartikeln", "ist"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.EXACT, False))
        ' The sum header occurs with and without a period after the tax label, so both spellings
        ' are listed.
        sequence.Add(CreateTableTerminationSequence(New String() {"Netto", "EUR", "MwSt.", "EUR", "Brutto"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.EXACT, False))
        sequence.Add(CreateTableTerminationSequence(New String() {"Netto", "EUR", "MwSt", "EUR", "Brutto"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.EXACT, False))
        sequence.Add(CreateTableTerminationSequence(New String() {"Für", "Lieferungen", "und", "Leistungen", "sind"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.EXACT, False))
        sequence.Add(CreateTableTerminationSequence(New String() {"[*]", "Die", "mit", "[*]", "gekennzeichnete", "Verpackung"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.EXACT, False))
        Dim [end] As List(Of PDFTable.TableTerminationSequence) = sequence

        Dim columns As List(Of PDFTable.TableColumnDescription) = New List(Of PDFTable.TableColumnDescription)()
        columns.Add(New PDFTable.TableColumnDescription("WG", 35, 60, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New PDFTable.TableColumnDescription("ArtikelNr", 65, 109, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New PDFTable.TableColumnDescription("Anzahl", 110, 190, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New PDFTable.TableColumnDescription("Beschreibung", 191, 330, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        ' This wide column overlaps Beschreibung and every numeric column after it.
        ' ParseItemsTable recognises description and delivery-date rows by a row holding both
        ' Beschreibung and BeschreibungX.
        columns.Add(New PDFTable.TableColumnDescription("BeschreibungX", 191, 570, PDFTable.TableColumnDescription.ColumnValueRequirements.RequiredFreeInColumn))
        columns.Add(New PDFTable.TableColumnDescription("Menge", 345, 415, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New PDFTable.TableColumnDescription("Preis", 420, 470, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New PDFTable.TableColumnDescription("Preiseinheit", 471, 492, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New PDFTable.TableColumnDescription("Wert", 504, 550, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New PDFTable.TableColumnDescription("Steuer", 555, 5750, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        Dim positionen As PDFTable.TableDescription = New PDFTable.TableDescription("Positionstabelle", start, [end], columns)
        ' A table may not start at the top edge of a page, only at a header row, but it may end at
        ' the bottom edge when no end sequence follows.
        positionen.PageUpperBoundAsTableStartAllowed = False
        positionen.PageLowerBoundAsTableEndAllowed = True

        Try
            table = parsedPdf.GetTable(positionen)
            ParseItemsTable(invoice, table)
        Catch ex As Exception
            ' Errors from extracting the table and from parsing its rows are both rewrapped here,
            ' with the original message and stack trace appended.
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Rows are classified by how many cells they have and which columns they fill. A 9- or 10-cell
    ''' row opens a new position. The rows after it either add surcharges, description text or
    ''' delivery dates to the open item, or are skipped. The open item is stored only when the next
    ''' position row starts, or after the loop ends.
    ''' </summary>
    Private Sub ParseItemsTable(invoice As Invoice, table As PDFTable.Table)
        invoice.Items = New List(Of InvoiceItem)()
        Dim positionCounter = 1

        ' Stays True only while description rows may still be attached to the current position.
        Dim isValidLine As Boolean = False 'Für die Artikelbeschreibung über 2 Zeilen Merker, ob es sich um ein gültige Zeile handelt

        ' PositionNo -1 marks that no position is open yet. It keeps this placeholder out of the
        ' list at the first position row and at the end, even if stray rows changed it.
        Dim newItem As New InvoiceItem With {
            .PositionNo = -1
        }

        Dim dateList = New List(Of DateTime)

        For Each tableRow As PDFTable.TableRow In table.Rows
            ' A full position row: the previous item is stored before a new one is numbered
            ' consecutively from 1.
            If tableRow.TableCells.Count = 10 Or tableRow.TableCells.Count = 9 Then
                'Regelrechte Positionszeile mit 10 Spalten
                'Vorige Position speichern, wenn es einen Vorgänger gibt
                If newItem.PositionNo > 0 Then
                    invoice.Items.Add(newItem)
                End If
                newItem = New InvoiceItem()
                newItem.PositionNo = positionCounter
                positionCounter += 1 'für die nächste Position erhöhen
                isValidLine = True 'neue Position beginnt

                newItem.SenderArticleNumber = tableRow.TableCells.Item("ArtikelNr").CellValue
                newItem.ArticleDescription = tableRow.TableCells.Item("Beschreibung").ToString()
                newItem.AdditionalArticleDescription = ""
                newItem.GoodsGroup = ""
                If Not tableRow.TableCells.Item("WG") Is Nothing Then
                    newItem.GoodsGroup = tableRow.TableCells.Item("WG").ToString()
                End If
                ' Only digits, commas and minus signs are kept from the first item of Menge, so
                ' "12,5 kg" becomes "12,5" before CDec parses it with the current culture.
                newItem.Quantity = CDec(Regex.Replace(tableRow.TableCells.Item("Menge").Items(0).Text, "[^\d\,\-]", "")).Normalize()
                newItem.UnitPriceNet = CDec(tableRow.TableCells.Item("Preis").CellValue)
                ' The price unit is taken from the Anzahl column.
                newItem.PriceUnit = tableRow.TableCells.Item("Anzahl").ToString()
                newItem.TaxRate = CDec(tableRow.TableCells.Item("Steuer").CellValue)
                newItem.TotalPriceNet = CDec(tableRow.TableCells.Item("Wert").CellValue)

                ' The quantity takes the sign of the net total, and the unit price is always
                ' positive. For example, Wert -10,00 with Menge 2 gives Quantity -2.
                If newItem.TotalPriceNet < 0 Then
                    newItem.Quantity = -(Math.Abs(newItem.Quantity))
                    newItem.UnitPriceNet = Math.Abs(newItem.UnitPriceNet)
                Else
                    newItem.Quantity = Math.Abs(newItem.Quantity)
                    newItem.UnitPriceNet = Math.Abs(newItem.UnitPriceNet)
                End If


                ' Gross is net times (1 + rate/100), rounded to two places away from zero. For
                ' example, net 0,05 at 19 gives 0,0595, which rounds to 0,06.
                newItem.TotalPriceGross = Math.Round(newItem.TotalPriceNet * (1 + newItem.TaxRate / 100), 2, MidpointRounding.AwayFromZero)

            ElseIf tableRow.TableCells.Count = 3 AndAlso
                    (tableRow.HasItem("Beschreibung") AndAlso tableRow.HasItem("Wert") AndAlso IsNumeric(tableRow.TableCells.Item("Wert").CellValue)) Then
                'Zusatz Preiszeile mit 3 Spalten
                Dim zusatzPreis As Decimal = CDec(tableRow.TableCells.Item("Wert").CellValue)
                ' A three-cell row with a numeric Wert is a surcharge: it is added to the open
                ' item's net total and gross is recalculated at the item's rate. Its text also
                ' joins the additional description.
                newItem.TotalPriceNet += zusatzPreis
                newItem.TotalPriceGross = Math.Round(newItem.TotalPriceNet * (1 + newItem.TaxRate / 100), 2, MidpointRounding.AwayFromZero)
                If newItem.AdditionalArticleDescription = "" Then
                    newItem.AdditionalArticleDescription = tableRow.TableCells.Item("Beschreibung").ToString()
                Else
                    newItem.AdditionalArticleDescription += " " + tableRow.TableCells.Item("Beschreibung").ToString()
                End If
                ' A surcharge closes the description, so later description rows are not appended.
                isValidLine = False
            ElseIf tableRow.TableCells.Count >= 2 AndAlso tableRow.TableCells.Count <= 5 AndAlso
                    (If(tableRow.HasItem("Anzahl"), 1, 0) +
                    If(tableRow.HasItem("ArtikelNr"), 1, 0) +
                    If(tableRow.HasItem("WG"), 1, 0)) > 1 Then
                'Anzahl Zeile mit etwa 2 Spalten
                'WG, ArtikelNr, Anzahl Zeile
                isValidLine = False
            ElseIf tableRow.TableCells.Count >= 2 AndAlso
                    tableRow.HasItem("Beschreibung") AndAlso tableRow.HasItem("BeschreibungX") Then
                'Artikel Beschreibungszeile etwa 2 Spalten (Ab Tabellendefinition Beschreibung bis BeschreibungX)
                'Zusatzbeschreibung oder Lieferdatum

                If tableRow.TableCells.Item("BeschreibungX").CellValue.Contains("Lieferdatum:") Then
                    'Lieferdatum wird geprüft und ausgefiltert und zum Schluß das Lieferdatum als Outputdatum geschrieben
                    'Lieferdatum: 07.01.2019 2

                    Dim lieferdatum As Date = CDate(Regex.Replace(After(tableRow.TableCells.Item("BeschreibungX").CellValue, "Lieferdatum:"), "[^\d\.]", ""))
                    ' Every delivery date found is collected; only the earliest and latest are
                    ' used after the loop.
                    dateList.Add(lieferdatum)
                    isValidLine = False
                End If


                ' After a position row, the first description row sets the additional description
                ' and the second is appended and closes it. Further description rows are dropped,
                ' and if a surcharge already set the text, only one more row is appended.
                If isValidLine Then
                    'Artikel Beschreibungszeile etwa 2 Spalten
                    If newItem.AdditionalArticleDescription = "" Then
                        newItem.AdditionalArticleDescription = tableRow.TableCells.Item("BeschreibungX").ToString()
                    Else
                        newItem.AdditionalArticleDescription += " " + tableRow.TableCells.Item("BeschreibungX").ToString()
                        isValidLine = False
                    End If
                End If
            ElseIf (tableRow.TableCells.Count = 2 Or tableRow.TableCells.Count = 3) AndAlso
                    tableRow.HasItem("BeschreibungX") AndAlso tableRow.TableCells.Item("BeschreibungX").CellValue.StartsWith("Übertrag") Then
                'Übertragszeile
                isValidLine = False
            ElseIf (tableRow.TableCells.Count = 3 Or tableRow.TableCells.Count = 4) AndAlso tableRow.HasItem("Steuer") AndAlso tableRow.TableCells.Item("Steuer").CellValue = "****" Then
                'Die Positionen folgender Serviceverpackungen
                isValidLine = False
            ElseIf tableRow.TableCells.Count = 0 Then
                'Leerzeile
                isValidLine = False
            ElseIf Not tableRow.TableCells.Count = 1 Then
                ' Any other row shape with two or more cells aborts the conversion; single-cell
                ' rows fall through and are ignored.
                Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & vbNewLine & " " & tableRow.ToString())
                'ansonsten Zeilen mit einer Spalte ignorieren
            End If


        Next
        'Letzte Position anhängen
        If newItem.PositionNo > 0 Then
            ' The last open position has no following position row, so it is stored here.
            invoice.Items.Add(newItem)
        End If

        ' The performance period runs from the earliest to the latest delivery date; without any
        ' dates it collapses to the invoice date.
        If dateList.Any Then
            invoice.PerformancePeriodFrom = dateList.Min
            invoice.PerformancePeriodTo = dateList.Max
        Else
            invoice.PerformancePeriodFrom = invoice.Date
            invoice.PerformancePeriodTo = invoice.Date
        End If
        ' Both dates use the current culture's short date format.
        invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")

    End Sub

    Private Sub ConvertSums(invoice As Invoice, parsedPdf As PDF)
        ' Tax lines come from a fixed area of the sum page found by ConvertHeader; fewer than four
        ' or more than seven lines there aborts.
        invoice.SumAmounts = New List(Of SumAmount)()

        Dim pdfLines As List(Of PDFLine) = FindTaxLines(parsedPdf)

        If pdfLines.Count < 4 Or pdfLines.Count > 7 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
        End If

        ' Only five-item lines reading rate, "MwSt.:", net, VAT and gross become sums. For
        ' example, "7% MwSt.: 100,00 7,00 107,00" gives TaxRate 7, Net 100,00, VAT 7,00 and Gross
        ' 107,00, with the rate made of the digits of the first item.
        For Each pdfLine In pdfLines.Where(Function(e) e.Items.Count = 5)

            If pdfLine.Items.First.Text.EndsWith("%") AndAlso pdfLine.Items(1).Text = "MwSt.:" Then
                invoice.SumAmounts.Add(New SumAmount() With {
                        .VAT = CDec(pdfLine.Items(3).Text),
                        .Net = CDec(pdfLine.Items(2).Text),
                        .Gross = CDec(pdfLine.Items(4).Text),
                        .Level = SumAmountLevels.sal_DocumentLevel,
                        .ItemType = SumAmountChangingItemTypes.saci_None,
                        .TaxRate = CDec(Regex.Replace(pdfLine.Items(0).Text, "[^\d]", "")),
                        .VatType = SumAmountVATTypes.VatType_Taxable
                        }
                    )
            End If

        Next

        ' Runs once, after every tax-rate line has been added.
        Parser2Helper.CreateTotals(invoice, True, 0D)

    End Sub

    Private Function FindTaxLines(parsedPdf As PDF) As List(Of PDFLine)
        ' Depends on _sumPageIndex, so it must not be called before ConvertHeader has set it.
        Return parsedPdf.Pages(_sumPageIndex).GetLines(600, 700, 300, 560)
    End Function
End Class
