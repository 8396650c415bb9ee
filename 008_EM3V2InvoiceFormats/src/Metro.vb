' Turns a supplier's invoice PDF into an Invoice object: header data, sender and delivery
' addresses, the VAT sums table, the item table and coupon rows. ConvertParsedPdf runs the steps
' in a fixed order. ConvertSums has to come before ConvertItemsTable and ConvertCoupons, because
' ParseSumsTable fills the instance fields _vatRates (tax code to rate) and _coupons, and the
' later steps read them. Each failure to find a required part of the document raises
' ReadInvoiceFailedException, which aborts the whole conversion.
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice
Imports Ixnovia.Formats.PDF.Reader

Public Class Metro
    Inherits PdfParser2

    ''' <summary>
    ''' One coupon row taken from the sums table; ConvertCoupons later turns each one into an extra
    ''' invoice item.
    ''' </summary>
    Private Class CouponData
        Public Property Net As Decimal

        Public Property Gross As Decimal

        Public Property Tax As Decimal

        Public Property TaxRate As Decimal

    End Class

    ''' <summary>
    ''' Maps the tax code before "=" in the sums table to its rate, e.g. "A=7.0" gives key "A" with
    ''' value 7.0. ParseSumsTable recreates it for each conversion, and item rows look up their
    ''' SteuerKz cell here.
    ''' </summary>
    Private _vatRates As Dictionary(Of String, Decimal) = Nothing
    ''' <summary>
    ''' Stays Nothing until ParseSumsTable runs, which replaces it with a new list for each
    ''' conversion.
    ''' </summary>
    Private _coupons As List(Of CouponData) = Nothing
    Private ReadOnly _numberCulture As Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo("de-DE")

    Private _InvoiceTypeName As String = "Metro"
    Public Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    ''' <summary>
    ''' ConvertHeader copies this id onto every invoice it produces.
    ''' </summary>
    Private _InvoiceTypeId As Integer = 107
    Public Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' A new list is built on every access, so a caller that changes the returned list does not
    ''' affect later calls.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {
                EM3MappingType.LineItem_EAN,
                EM3MappingType.LineItem_Description,
                EM3MappingType.LineItem_DeliveryDate,
                EM3MappingType.LineItem_OrderQuantity,
                EM3MappingType.LineItem_PriceUnit,
                EM3MappingType.LineItem_UnitPrice,
                EM3MappingType.LineItem_SenderArticleNumber,
                EM3MappingType.LineItem_GoodsGroup,
                EM3MappingType.LineItem_Tax,
                EM3MappingType.LineItem_TotalPriceNet,
                EM3MappingType.LineItem_TotalPriceNet_PerUnit,
                EM3MappingType.Invoice_Total,
                EM3MappingType.Invoice_Currency,
                EM3MappingType.Invoice_No,
                EM3MappingType.Invoice_Date,
                EM3MappingType.Invoice_PerformancePeriodFrom,
                EM3MappingType.Invoice_PerformancePeriodTo,
                EM3MappingType.Address_Sender_VATID,
                EM3MappingType.Address_Sender_Name,
                EM3MappingType.Address_Sender_Address_AdditionalName,
                EM3MappingType.Address_Sender_Address,
                EM3MappingType.Address_Sender_Address_PostalCode,
                EM3MappingType.Address_Sender_Address_City,
                EM3MappingType.Address_Delivery_Name,
                EM3MappingType.Address_Delivery_Address_AdditionalName,
                EM3MappingType.Address_Delivery_Address,
                EM3MappingType.Address_Delivery_Address_PostalCode,
                EM3MappingType.Address_Delivery_Address_City,
                EM3MappingType.SumAmounts_TaxType,
                EM3MappingType.SumAmounts_Level,
                EM3MappingType.SumAmounts_VAT,
                EM3MappingType.SumAmounts_TaxRate,
                EM3MappingType.SumAmounts_Net,
                EM3MappingType.SumAmounts_Gross,
                EM3MappingType.SumAmounts_ItemType
            }
        End Get
    End Property

    ''' <summary>
    ''' Matches only when the first text line of the first page starts with the fixed sender text.
    ''' Any exception, for example a PDF with no pages or no lines, counts as no match.
    ''' </summary>
    Public Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            Return parsedPDF.Pages(0).Lines(0).ToString.StartsWith("METRO Deutschland GmbH")
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The order matters: the sums must be parsed before the items and coupons, because those steps
    ''' depend on the tax codes and coupon rows collected from the sums table.
    ''' </summary>
    Protected Overrides Function ConvertParsedPdf(parsedPDF As PDF, configuration As Dictionary(Of String, String)) As Invoice
        Dim _invoice As New Invoice

        ConvertHeader(_invoice, parsedPDF)
        ConvertSenderAddress(_invoice, parsedPDF)
        ConvertBillingAddress(_invoice, parsedPDF)
        ConvertSums(_invoice, parsedPDF)
        ConvertItemsTable(_invoice, parsedPDF)
        ConvertCoupons(_invoice)

        ' Runs last, after the regular items and the appended coupon items are all in place.
        Parser2Helper.CreateTotals(_invoice, True, 0D)

        Return _invoice
    End Function

    ''' <summary>
    ''' Tries three ways to find the invoice number, in turn: the normal invoice label, then the
    ''' empty-container label (which makes the voucher a credit memo), then a word search for a
    ''' service invoice line. The date and performance period are derived from the number text, and
    ''' the gross total comes from the last "SUMME EUR" line.
    ''' </summary>
    Private Sub ConvertHeader(invoice As Invoice, parsedPDF As PDF)
        invoice.InvoiceTypeId = Me.InvoiceTypeId
        invoice.VoucherType = VoucherTypeEnum.Invoice

        Dim invoiceNoLineItems As List(Of PDFLineItem) = Nothing

        Try
            ' The fallbacks rely on a missing label surfacing as an exception; that exception is
            ' what moves the search on to the next label.
            invoiceNoLineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("RECHNUNGS-NR.")
            invoice.VoucherType = VoucherTypeEnum.Invoice
        Catch ex As Exception
            Try
                invoiceNoLineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("LEERGUT-RECHNUNGS-NR:")
                invoice.VoucherType = VoucherTypeEnum.CreditMemo
            Catch ex2 As Exception

                'SERVICE 05 RECHNUNGS-NR.24360117
                Dim tempLine As PDFLine = SearchWords(parsedPDF, {"SERVICE", "RECHNUNG", "NR:"}, 0)
                ' The word-search result is accepted only when it sits on the page with PageNo 1;
                ' otherwise parsing fails with the not-found message.
                If Not tempLine Is Nothing AndAlso tempLine.PDFPage.PageNo = 1 Then 'Page no starts from zero'
                    ' Skips the three matched words, so the first remaining item holds the number.
                    invoiceNoLineItems = tempLine.Items.Skip(3).ToList

                    invoice.VoucherType = VoucherTypeEnum.Invoice
                Else
                    Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
                End If
            End Try
        End Try

        invoice.No = invoiceNoLineItems.First.Text

        ' The invoice date is parsed from the part of the number before "/", so the number text
        ' must begin with a date; for example "03.12.2024/17" yields 03.12.2024.
        invoice.Date = Date.Parse(invoice.No.Before("/"))

        ' This single-day period is only a default; ParseItemsTable replaces it when the item
        ' table contains delivery dates.
        invoice.PerformancePeriodFrom = invoice.Date
        invoice.PerformancePeriodTo = invoice.Date
        invoice.PerformancePeriod = $"{invoice.PerformancePeriodFrom.ToString("d")} - {invoice.PerformancePeriodTo.ToString("d")}"

        invoice.Currency = "EUR"

        ' Searches backwards for the total line. It must have exactly three items, with the amount
        ' as the third; for example "SUMME EUR 382.95" gives 382.95.
        Dim totalAmount As PDFLine = SearchWordsBackwards(parsedPDF, {"SUMME", "EUR"}, 0)
        If Not totalAmount Is Nothing AndAlso totalAmount.Items.Count = 3 Then
            invoice.TotalAmount = Decimal.Parse(totalAmount.Items(2).Text)
        Else
            Throw New ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
        End If

    End Sub
    ''' <summary>
    ''' Reads the sender block from a fixed rectangle on the first page, which must yield exactly
    ''' three lines. The name is taken from the parser's MainAddressAdditionalName rather than
    ''' MainAddress, and the VAT id is the first item to the right of the "USt-IdNr.:" label.
    ''' </summary>
    Private Sub ConvertSenderAddress(invoice As Invoice, parsedPDF As PDF)

        Dim addressLines As List(Of PDFLine) = parsedPDF.Pages(0).GetLines(70, 140, 10, 200)

        If addressLines Is Nothing OrElse Not addressLines.Any OrElse addressLines.Count <> 3 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        Dim parsedAddress As (MainAddress As String, MainAddressAdditionalName As String, MainAddressAdditionalName2 As String, AddressLine As String, City As String, PostalCode As String) = Parser2Helper.ParseAddress(addressLines)

        Dim vatLineItems As List(Of PDFLineItem) = parsedPDF.Pages(0).GetNextPDFLineItemsRight("USt-IdNr.:")

        invoice.SenderAddress = New Address() With {
            .Address = parsedAddress.AddressLine,
            .AddressTypeId = Globals.AddressTypeIDs.Sender,
            .City = parsedAddress.City,
            .Name = parsedAddress.MainAddressAdditionalName,
            .PostalCode = parsedAddress.PostalCode,
            .VatId = vatLineItems.First.Text,
            .IBAN = ""
        }
    End Sub
    ''' <summary>
    ''' Fills DeliveryAddress from the block between two dashed separator lines on the first page.
    ''' The second separator must lie three to six lines after the first, and the block between them
    ''' must contain three or four lines.
    ''' </summary>
    Private Sub ConvertBillingAddress(invoice As Invoice, parsedPDF As PDF)
        'METRO Deutschland GmbH- 40545 Ratingen
        Dim lEndFirstAddress = (From l In parsedPDF.Pages(0).Lines Where l.ToString.StartsWith("---------------------") Select l).FirstOrDefault
        If lEndFirstAddress Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)

        Dim lEndSecondAddress As PDFLine = Nothing
        ' Only offsets 3 to 6 are checked. A separator closer than three lines, or further than
        ' six, is not found and leads to the exception below.
        For i As Integer = 3 To 6
            If parsedPDF.Pages(0).Lines(lEndFirstAddress.Index + i).ToString.StartsWith("----") Then
                lEndSecondAddress = parsedPDF.Pages(0).Lines(lEndFirstAddress.Index + i)
                Exit For
            End If
        Next
        If lEndSecondAddress Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)

        ' The region runs from the first separator's LowerBound to the second separator's
        ' UpperBound, using the same last two bounds as the sender region.
        Dim addressLines As List(Of PDFLine) = parsedPDF.Pages(0).GetLines(lEndFirstAddress.LowerBound, lEndSecondAddress.UpperBound, 10, 200)

        ' A fourth line gives the address parser room for a second additional name, which is
        ' stored in AdditionalName.
        If addressLines Is Nothing OrElse addressLines.Count < 3 OrElse addressLines.Count > 4 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        Dim parsedAddress As (MainAddress As String, MainAddressAdditionalName As String, MainAddressAdditionalName2 As String, AddressLine As String, City As String, PostalCode As String) = Parser2Helper.ParseAddress(addressLines)

        invoice.DeliveryAddress = New Address() With {
            .Address = parsedAddress.AddressLine,
            .AddressTypeId = Globals.AddressTypeIDs.Delivery,
            .City = parsedAddress.City,
            .Name = parsedAddress.MainAddressAdditionalName,
            .AdditionalName = parsedAddress.MainAddressAdditionalName2,
            .PostalCode = parsedAddress.PostalCode,
            .VatId = "",
            .IBAN = ""
        }

    End Sub

    ''' <summary>
    ''' Extracts the item table. It starts at a carry-over line or at the column header line, and
    ''' ends at the package-total line, the coupon net-sum line or a page subtotal. Because a page's
    ''' lower bound may also end the table, the table can continue across pages.
    ''' </summary>
    Private Sub ConvertItemsTable(invoice As Invoice, parsedPdf As PDF)
        Dim posTableInvoice As PDFTable.Table

        Dim positionTableStarts As New List(Of PDFTable.TableTerminationSequence) From {
            CreateTableTerminationSequence({"ÜBERTRAG", "SEITENSUMME:"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWith, False),
            CreateTableTerminationSequence({"MM", "ART.-NR", "EAN", "ARTIKEL", "PACK"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWith, False)
        }

        Dim positionTableEnds As New List(Of PDFTable.TableTerminationSequence) From {
            CreateTableTerminationSequence({"KOLLI", "GES.:"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWith, False),
            CreateTableTerminationSequence({"SUMME", "GUTSCHEINE", "NETTO:"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWith, False),
            CreateTableTerminationSequence({"SEITENSUMME:"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWith, False)
        }

        ' Warengruppe and Rabatt overlap the narrow columns. This way, wide text lines such as
        ' goods-group headers, delivery notes and discount texts land in them, and ParseItemsTable
        ' tells row kinds apart by which cells are present.
        Dim positionTableColumns As New List(Of PDFTable.TableColumnDescription) From {
            New PDFTable.TableColumnDescription("ArtikelNr", 21, 56, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("EAN", 58, 118, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Artikel", 120, 254, PDFTable.TableColumnDescription.ColumnValueRequirements.Required),
            New PDFTable.TableColumnDescription("Einheit", 256, 271, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Einzelpreis", 272, 320, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Anzahl", 412, 445, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Summe", 450, 488, PDFTable.TableColumnDescription.ColumnValueRequirements.Required),
            New PDFTable.TableColumnDescription("SteuerKz", 487, 502, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Warengruppe", 10, 120, PDFTable.TableColumnDescription.ColumnValueRequirements.Required),
            New PDFTable.TableColumnDescription("Rabatt", 120, 440, PDFTable.TableColumnDescription.ColumnValueRequirements.Required)
        }

        ' The table may not begin merely at the top of a page; it needs a start sequence, but it
        ' may end at the bottom of a page.
        Dim positionsTableInvoiceDescr As New PDFTable.TableDescription("Positionstabelle", positionTableStarts, positionTableEnds, positionTableColumns) With {
            .PageUpperBoundAsTableStartAllowed = False,
            .PageLowerBoundAsTableEndAllowed = True
       }

        Try
            posTableInvoice = parsedPdf.GetTable(positionsTableInvoiceDescr)
            ParseItemsTable(invoice, posTableInvoice)
        Catch ex As Exception
            ' Any error from table extraction or row parsing, including a
            ' ReadInvoiceFailedException from ParseItemsTable, is rewrapped with its message and
            ' stack trace appended.
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Walks the rows in order. currentItemLine collects one item and is added to the invoice only
    ''' when the next item row begins or the loop ends; its PositionNo of -1 keeps that placeholder
    ''' from ever being added. The goods group and the delivery date are carried forward from marker
    ''' rows to the item rows that follow them.
    ''' </summary>
    Private Sub ParseItemsTable(invoice As Invoice, table As PDFTable.Table)
        'Zeile 1: Positionstext + Menge/Einheit + St + EP + Anzahl + Gesamt
        'Zeile 2: Aktionspreis (Zeile auslesen und Trim, dann die Zahlen rausfieseln 
        'Zeile 3: Logistik: 
        'Zeile 4: Netto, Und die UstSätze ob 7 oder 19%

        Dim currentItemLine As New InvoiceItem With {.PositionNo = -1}
        ' Numbers items 1, 2, 3… in order of appearance, counting both article rows and
        ' discount-style rows.
        Dim positionCounter As Integer = 1
        Dim currentGoodsGroup As String = ""
        Dim currentLineDeliveryDate As Date = Nothing
        ' Sentinels: the first delivery date read replaces both bounds, and a firstDeliveryDate
        ' still equal to MaxValue after the loop means no date was found.
        Dim firstDeliveryDate As Date = Date.MaxValue
        Dim lastDeliveryDate As Date = Date.MinValue

        invoice.Items = New List(Of Base.InvoiceItem)

        For Each row In table.Rows
            ' The first three branches skip header rows and incomplete two-cell rows without
            ' changing any state.
            If row.TableCells.Count = 4 AndAlso row.TableCells(0).CellValue = "BEZEICHNUNG" AndAlso row.TableCells(1).CellValue = "PREIS" Then 'Header Zeile: PositionName | Einzelpreis | Menge | Gesamtpreis
                'Nichts tun. Zeile überspringen.
            ElseIf row.TableCells.Count = 2 AndAlso Not row.TableCells.Item("Artikel") Is Nothing Then 'Ist keine Positionszeile.
            ElseIf row.TableCells.Count = 2 AndAlso Not row.TableCells.Item("Summe") Is Nothing AndAlso Not row.TableCells.Item("Rabatt") Is Nothing Then
                'Ist noch nicht komplett.
            Else
                ' A dashed row ends the current goods group, so the items after it get an empty
                ' group until the next "****" header.
                If Not row.TableCells.Item("Warengruppe") Is Nothing AndAlso row.TableCells.Item("Warengruppe").CellValue.StartsWith("-----------------") Then
                    currentGoodsGroup = ""
                    Continue For
                ElseIf Not row.TableCells.Item("Warengruppe") Is Nothing AndAlso row.TableCells.Item("Warengruppe").CellValue.StartsWith("Lieferanschrift:") Then

                    ' A delivery note row sets the date used by all following item rows, and
                    ' widens the first/last date range. If no date can be parsed after "Geliefert
                    ' am:", the whole parse fails.
                    Try
                        'Geliefert am:03.12.2024 
                        currentLineDeliveryDate = Date.Parse(row.TableCells.Item("Rabatt").ToString.After("Geliefert am:"))

                        If currentLineDeliveryDate < firstDeliveryDate Then firstDeliveryDate = currentLineDeliveryDate
                        If currentLineDeliveryDate > lastDeliveryDate Then lastDeliveryDate = currentLineDeliveryDate
                        Continue For
                    Catch ex As Exception
                        Throw New ReadInvoiceFailedException(My.Resources.General_DeliveryDateNotFound & vbCrLf & " " & row.ToString)
                    End Try

                ElseIf Not row.TableCells.Item("Warengruppe") Is Nothing AndAlso (row.TableCells.Item("Warengruppe").ToString.StartsWith("*** ANFANG") Or row.TableCells.Item("Warengruppe").ToString.StartsWith("*** ENDE")) Then
                    Continue For 'Adresse. Nichts tun.
                ElseIf Not row.TableCells.Item("Warengruppe") Is Nothing AndAlso row.TableCells.Item("Warengruppe").CellValue.StartsWith("****") Then
                    'Nur die WG enthalten.
                    currentGoodsGroup = row.TableCells.Item("Warengruppe").CellValue.After("****").Before("****").Trim
                    Continue For
                ElseIf row.TableCells.Count >= 8 AndAlso row.TableCells.Count <= 10 Then 'wohl Positionszeile
                    ' Closes the previous item before starting a new one.
                    If currentItemLine.PositionNo > 0 Then invoice.Items.Add(currentItemLine)
                    currentItemLine = New Base.InvoiceItem

                    currentItemLine.PositionNo = positionCounter
                    positionCounter += 1

                    currentItemLine.SenderArticleNumber = row.TableCells.Item("ArtikelNr").CellValue
                    currentItemLine.ArticleDescription = row.TableCells.Item("Artikel").ToString

                    currentItemLine.GoodsGroup = currentGoodsGroup

                    If Not row.TableCells.Item("EAN") Is Nothing Then
                        ' A missing EAN cell gives 0; a present cell must convert to Long, or the
                        ' conversion throws.
                        currentItemLine.EAN = CLng(row.TableCells.Item("EAN").CellValue)
                    Else
                        currentItemLine.EAN = 0
                    End If

                    Dim taxId As String = row.TableCells.Item("SteuerKz").CellValue
                    ' Depends on ConvertSums having run: a tax code that did not appear in the
                    ' sums table aborts the parse.
                    If Not _vatRates.ContainsKey(taxId) Then Throw New ReadInvoiceFailedException(My.Resources.General_TaxRateNotFoundMessage & vbCrLf & " " & row.ToString)
                    currentItemLine.TaxRate = _vatRates(taxId)

                    Dim urNetWoursdColumnValue = row.TableCells.Item("Summe").CellValue
                    ' Strips capital letters A–Z from the sum cell before conversion, e.g.
                    ' "12.50B" becomes "12.50".
                    Dim netStr = Text.RegularExpressions.Regex.Replace(urNetWoursdColumnValue, "[A-Z]", "")
                    currentItemLine.TotalPriceNet = CDec(netStr)
                    ' Gross is net × (1 + rate/100), rounded to 2 places away from zero: 10.05 at
                    ' 19 gives 11.9595, which becomes 11.96.
                    currentItemLine.TotalPriceGross = Math.Round(currentItemLine.TotalPriceNet * (1 + (currentItemLine.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)

                    ' Only the first text item of the Anzahl cell is used as the quantity.
                    currentItemLine.Quantity = CDec(row.TableCells.Item("Anzahl").Items(0).Text)
                    currentItemLine.PriceUnit = row.TableCells.Item("Einheit").CellValue
                    currentItemLine.UnitPriceNet = CDec(row.TableCells.Item("Einzelpreis").CellValue)

                    ' Comparing with Nothing means comparing with the default Date, so the date is
                    ' set only once a delivery note row has been read. Each item gets the most
                    ' recent date read before it.
                    If currentLineDeliveryDate > Nothing Then currentItemLine.DeliveryDate = currentLineDeliveryDate

                    Continue For
                ElseIf (row.TableCells.Count >= 4 AndAlso row.TableCells.Count <= 6) AndAlso Not row.TableCells.Item("Artikel") Is Nothing AndAlso Not row.TableCells.Item("Summe") Is Nothing AndAlso Not row.TableCells.Item("SteuerKz") Is Nothing AndAlso Not row.TableCells.Item("Rabatt") Is Nothing Then
                    If currentItemLine.PositionNo > 0 Then invoice.Items.Add(currentItemLine)
                    currentItemLine = New Base.InvoiceItem

                    currentItemLine.PositionNo = positionCounter
                    positionCounter += 1

                    currentItemLine.SenderArticleNumber = ""
                    currentItemLine.GoodsGroup = ""
                    currentItemLine.ArticleDescription = row.TableCells.Item("Rabatt").ToString


                    Dim taxId As String = row.TableCells.Item("SteuerKz").CellValue
                    If Not _vatRates.ContainsKey(taxId) Then Throw New ReadInvoiceFailedException(My.Resources.General_TaxRateNotFoundMessage & vbCrLf & " " & row.ToString)
                    currentItemLine.TaxRate = _vatRates(taxId)

                    Dim urNetWoursdColumnValue = row.TableCells.Item("Summe").CellValue
                    Dim netStr = Text.RegularExpressions.Regex.Replace(urNetWoursdColumnValue, "[A-Z]", "")
                    currentItemLine.TotalPriceNet = CDec(netStr)
                    currentItemLine.TotalPriceGross = Math.Round(currentItemLine.TotalPriceNet * (1 + (currentItemLine.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)

                    currentItemLine.Quantity = 1
                    currentItemLine.UnitPriceNet = currentItemLine.TotalPriceNet

                    Continue For
                ElseIf row.TableCells.Count = 1 AndAlso Not row.TableCells.Item("Rabatt") Is Nothing Then
                    Continue For
                Else
                    ' Any other row shape fails the whole parse, so a new layout variant surfaces
                    ' as an error rather than being dropped silently.
                    Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & vbCrLf & " " & row.ToString)
                End If
            End If
        Next

        ' Adds the last pending item, which no following row closed.
        If currentItemLine.PositionNo > 0 Then invoice.Items.Add(currentItemLine)

        ' When delivery dates were found, the performance period becomes their earliest-to-latest
        ' range, replacing the invoice-date default from ConvertHeader.
        If firstDeliveryDate <> Date.MaxValue Then
            invoice.PerformancePeriodFrom = firstDeliveryDate
            invoice.PerformancePeriodTo = lastDeliveryDate
            invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")
        End If

    End Sub
    ''' <summary>
    ''' Extracts the VAT sums table. It lies between a header line exactly equal to the five words
    ''' and a dashed line, and its columns are fixed x ranges.
    ''' </summary>
    Private Sub ConvertSums(invoice As Invoice, parsedPdf As PDF)
        Dim posTableInvoice As PDFTable.Table

        Dim positionTableStarts As New List(Of PDFTable.TableTerminationSequence) From {
            CreateTableTerminationSequence({"NETTOWERT", "%", "MWST", "MWST", "BRUTTO"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Equals, False)
        }

        Dim positionTableEnds As New List(Of PDFTable.TableTerminationSequence) From {CreateTableTerminationSequence({"--------------------------------------------"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Equals, False)}

        Dim positionTableColumns As New List(Of PDFTable.TableColumnDescription) From {
            New PDFTable.TableColumnDescription("Text", 270, 350, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Netto", 350, 396, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Satz", 397, 435, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Steuer", 440, 484, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Brutto", 485, 534, PDFTable.TableColumnDescription.ColumnValueRequirements.None)
        }

        Dim positionsTableInvoiceDescr As New PDFTable.TableDescription("Summentabelle", positionTableStarts, positionTableEnds, positionTableColumns) With {
            .PageUpperBoundAsTableStartAllowed = False,
            .PageLowerBoundAsTableEndAllowed = True
        }

        Try
            posTableInvoice = parsedPdf.GetTable(positionsTableInvoiceDescr)
            ParseSumsTable(invoice, posTableInvoice)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one SumAmount per distinct tax code and records each code's rate. A repeated code,
    ''' such as a coupon row, is added into the existing SumAmount that has the same rate. Rows
    ''' marked as coupons are also copied to _coupons for ConvertCoupons.
    ''' </summary>
    Private Sub ParseSumsTable(invoice As Invoice, table As PDFTable.Table)
        Dim isCoupon As Boolean = False
        _vatRates = New Dictionary(Of String, Decimal)
        _coupons = New List(Of CouponData)
        'SUMMEN
        'NETTOWERT   % MWST     MWST   BRUTTO
        '67.62   A=7.0       4.73         72.35
        '261.01   B=19.0      49.59        310.60
        invoice.SumAmounts = New List(Of Base.SumAmount)
        For Each row In table.Rows
            Dim vatRate As Decimal
            Dim vatId As String = row.TableCells.Item("Satz").CellValue.Before("=")
            ' The rate is the text between "=" and "%", trimmed; for example "B=19.0" gives code
            ' "B" and rate 19.0.
            vatRate = CDec(row.TableCells.Item("Satz").CellValue.After("=").Before("%").Trim)
            If Not _vatRates.ContainsKey(vatId) Then
                _vatRates(vatId) = vatRate
                invoice.SumAmounts.Add(New Base.SumAmount() With {
                    .VAT = CDec(row.TableCells.Item("Steuer").CellValue),
                    .Net = CDec(row.TableCells.Item("Netto").CellValue),
                    .Gross = CDec(row.TableCells.Item("Brutto").CellValue),
                    .Level = SumAmountLevels.Invoice,
                    .ItemType = SumAmountChangingItemTypes.None,
                    .TaxRate = vatRate,
                    .VatType = SumAmountVATTypes.unknown
                })
            Else ' dasselbe Taxrate in anderer Reihe aufgtreten (Gutschein)
                ' The existing entry is found by rate, not by code.
                Dim sums = (From s In invoice.SumAmounts Where s.TaxRate = vatRate Select s).FirstOrDefault
                If sums Is Nothing Then
                    Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
                Else
                    sums.VAT += CDec(row.TableCells.Item("Steuer").CellValue)
                    sums.Net += CDec(row.TableCells.Item("Netto").CellValue)
                    sums.Gross += CDec(row.TableCells.Item("Brutto").CellValue)
                End If
            End If

            ' isCoupon changes only when a Text cell is present. A following row without a Text
            ' cell keeps the previous row's flag, so it is also collected as a coupon.
            If Not (row.TableCells.Item("Text") Is Nothing) Then
                If (row.TableCells.Item("Text").CellValue = "WARENGUTSCHEIN:") Then
                    isCoupon = True
                Else
                    isCoupon = False
                End If
            End If
            If isCoupon Then
                _coupons.Add(New CouponData() With {
                            .Net = CDec(row.TableCells.Item("Netto").CellValue),
                            .Gross = CDec(row.TableCells.Item("Brutto").CellValue),
                            .Tax = CDec(row.TableCells.Item("Steuer").CellValue),
                            .TaxRate = vatRate
                            })
            End If
        Next

    End Sub

    ''' <summary>
    ''' Appends one item per coupon row, each with quantity 1 and numbered after the highest
    ''' existing PositionNo.
    ''' </summary>
    Private Sub ConvertCoupons(invoice As Invoice)
        If (_coupons IsNot Nothing) Then
            ' For example, items numbered 1 to 5 give the coupons positions 6, 7 and so on.
            Dim n As Integer = invoice.Items.Select(Function(e) e.PositionNo).Max + 1
            For Each _coupon In _coupons
                invoice.Items.Add(New InvoiceItem() With {
                                          .PositionNo = n,
                                          .ArticleDescription = "WARENGUTSCHEIN",
                                          .Quantity = 1,
                                          .TaxRate = _coupon.TaxRate,
                                          .TotalPriceGross = _coupon.Gross,
                                          .TotalPriceNet = _coupon.Net,
                                          .UnitPriceNet = _coupon.Net,
                                          .GoodsGroup = ""
                                  })
                n = n + 1
            Next
        End If

    End Sub

End Class
