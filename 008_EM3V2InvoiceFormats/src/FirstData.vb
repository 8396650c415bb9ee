' Turns a parsed PDF invoice from one fixed sender layout into a filled Invoice. IsInvoice
' recognises the layout from the second line of page one. ConvertParsedPdf then runs a fixed chain
' of private steps on one shared Invoice: header, sender, billing address, item table, optional
' fee table, sums. The fee table parser numbers its positions after the largest position already
' in invoice.Items, so it must run after the item table. Every step signals a layout it cannot
' read by throwing ReadInvoiceFailedException with a resource message.
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader

Public Class FirstData
    Inherits PdfParser2

    ''' <summary>
    ''' Backing values for the two overridden identity properties; they are only read, never
    ''' changed.
    ''' </summary>
    Private _InvoiceTypeName As String = "FirstData"
    Private _InvoiceTypeId As Integer = 104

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
    ''' Mapping types the base parser is told this format supplies.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As Generic.List(Of Base.EM3MappingType)
        Get
            ' Zeilennummer: nicht mappen
            Return New Generic.List(Of EM3MappingType) From {
                EM3MappingType.RechnungsNummer_100,
                EM3MappingType.RechnungsDatum_101,
                EM3MappingType.VoucherType_103,
                EM3MappingType.StoreNo_102,
                EM3MappingType.Currency_109,
                EM3MappingType.InvoiceTypeID_104,
                EM3MappingType.RechnungsBetrag_105,
                EM3MappingType.Rechnung_Absender_Name_305,
                EM3MappingType.Rechnung_Absender_Strasse_301,
                EM3MappingType.Rechnung_Absender_Land_306,
                EM3MappingType.Rechnung_Absender_PLZ_302,
                EM3MappingType.Rechnung_Absender_Ort_308,
                EM3MappingType.Rechnung_Empfänger_Name_803,
                EM3MappingType.Rechnung_Empfänger_Strasse_800,
                EM3MappingType.Pos_ArtikelNr_701,
                EM3MappingType.Pos_Artikel_Name_710,
                EM3MappingType.Pos_Preis_Netto_713,
                EM3MappingType.Pos_Mwstsatz_716,
                EM3MappingType.Pos_Mwst_715,
                EM3MappingType.Pos_Preis_Brutto_714
            }
        End Get
    End Property

    ''' <summary>
    ''' Each step writes into the same Invoice, and the order matters: ConvertInterBankEntgeldTable
    ''' reads invoice.Items, which only ConvertItemsTable creates, and ConvertSums comes after all
    ''' items are in place.
    ''' </summary>
    Protected Overrides Function ConvertParsedPdf(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF, configuration As Generic.Dictionary(Of String, String)) As Base.Invoice
        Dim invoice As New Invoice

        ConvertHeader(invoice, parsedPDF)
        ConvertSenderAddress(invoice, parsedPDF)
        ConvertBillingAddress(invoice, parsedPDF)
        ConvertItemsTable(invoice, parsedPDF)
        ConvertInterBankEntgeldTable(invoice, parsedPDF)
        ConvertSums(invoice, parsedPDF)

        Return invoice
    End Function

    ''' <summary>
    ''' Checks only the second line (index 1) of the first page against the expected sender name.
    ''' Any exception, such as a page with fewer than two lines, yields False instead of
    ''' propagating.
    ''' </summary>
    Public Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            Return parsedPDF.Pages(0).Lines(1).ToString.Equals("First Data GmbH")
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the fixed voucher type and type id, then reads the gross total, invoice number, date,
    ''' currency and store number from labelled positions.
    ''' </summary>
    Private Sub ConvertHeader(invoice As Invoice, parsedPDF As PDF)
        Dim lineItems As List(Of PDFLineItem)
        invoice.VoucherType = VoucherTypeEnum.Invoice
        invoice.InvoiceTypeId = Me.InvoiceTypeId

        'Rechnung_Betrag_Brutto:
        Try
            ' The gross total is searched bottom-up on the last page. If that search throws, the
            ' page before it is tried, which needs at least two pages; a single-page document
            ' fails with the gross-amount message.
            lineItems = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("Gesamtbetrag", 0.5D, 2D, False, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
        Catch ex As System.Exception
            If parsedPDF.Pages.Count > 1 Then
                lineItems = parsedPDF.Pages(parsedPDF.Pages.Count - 2).GetNextPDFLineItemsRight("Gesamtbetrag", 0.5D, 2D, False, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
            Else
                Throw New ReadInvoiceFailedException(My.Resources.General_GrossAmountNotFoundMessage)
            End If
        End Try

        ' First needs at least one item right of the label; Decimal.Parse uses the current thread
        ' culture, so the decimal separator on the PDF must match it.
        invoice.TotalAmount = Decimal.Parse(lineItems.First.Text)

        ' 100 Rechnungsnummer
        lineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("RECHNUNG-Nr.:")
        ' The invoice number is the first text found to the right of its label on page one.
        invoice.No = lineItems.First.Text

        ' 101 Rechnung_Datum
        lineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Rechnungsdatum")
        ' DateTime.Parse is culture-dependent in the same way as the amount above.
        invoice.Date = DateTime.Parse(lineItems.First.Text)

        ' The performance period is a single day, the invoice date, so From and To are equal.
        invoice.PerformancePeriodFrom = invoice.Date
        invoice.PerformancePeriodTo = invoice.Date
        ' The period text is the short-date form of that day twice, joined by " - ".
        invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")

        ' Currency is fixed rather than read from the document.
        invoice.Currency = "EUR"

        ' kontotext
        lineItems = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Kontotext:")
        ' Der kontotext in der rechnung (Filiale) ist der letzte Teil des Kontotextes
        invoice.StoreNo = lineItems.Last.Text

    End Sub

    Private Sub ConvertSenderAddress(invoice As Invoice, parsedPDF As PDF)
        If Not parsedPDF.Pages(0).Lines(1).ToString.Equals("First Data GmbH") OrElse
           Not parsedPDF.Pages(0).Lines(2).ToString.Equals("Marienbader Platz 1") OrElse
           Not parsedPDF.Pages(0).Lines(3).ToString.Equals("61348 Bad Homburg v. d. Höhe") Then
            ' Any deviation in those three lines, including a missing line, aborts the whole
            ' conversion.
            Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
        End If

        ' USt ID
        Dim lineItems = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("Umsatzsteuer-ID:", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
        ' The VAT id is the first item right of its label, searched bottom-up on the last page.
        Dim uStId = lineItems.First.Text

        ' Iban
        lineItems = parsedPDF.Pages.Last.GetNextPDFLineItemsRight("IBAN:", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.BottomUp)
        ' All items right of "IBAN:" are joined with no separator, so grouped IBAN blocks become
        ' one run, and cut to the first 22 characters; a joined text shorter than 22 characters
        ' makes Substring throw.
        Dim iban = String.Join("", lineItems).Substring(0, 22)

        invoice.SenderAddress = New Address With {
            .Address = "Marienbader Platz 1",
            .AddressTypeId = 0,
            .City = "Bad Homburg v. d. Höhe",
            .Name = "First Data GmbH",
            .PostalCode = "61348",
            .VatId = uStId,
            .IBAN = iban
        }

    End Sub

    ''' <summary>
    ''' Reads the recipient block from a fixed rectangle of page one and splits it with the shared
    ''' address helper.
    ''' </summary>
    Private Sub ConvertBillingAddress(invoice As Invoice, parsedPDF As PDF)

        Dim lines = parsedPDF.Pages(0).GetLines(160, 220, 60, 250)

        ' Only three or four lines are accepted; Nothing is checked first so that Count is never
        ' called on a null result.
        If lines Is Nothing OrElse
           Not lines.Any OrElse
            lines.Count < 3 OrElse
            lines.Count > 4 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        ' Of the returned tuple, Item2 becomes the name, Item4 the street, Item5 the city and
        ' Item6 the postal code; the other items are not used.
        Dim address = Parser2Helper.ParseAddress(lines)

        'Verbrauchsstelle / Rechnungsempfänger („Bill-to“)
        invoice.InvoiceAddress = New Address With {
            .Address = address.Item4,
            .AddressTypeId = 2,
            .City = address.Item5,
            .Name = address.Item2,
            .PostalCode = address.Item6,
            .VatId = "",
            .IBAN = ""
        }
    End Sub

    ''' <summary>
    ''' Describes the position table by its header row, its possible end rows and fixed x-ranges per
    ''' column, extracts it, and hands it to ParseItemsTable.
    ''' </summary>
    Private Sub ConvertItemsTable(invoice As Invoice, parsedPdf As PDF)
        Dim itemsTable As PDFTable.Table = Nothing

        ' The table starts at a row where all four header words lie in range.
        Dim itesmTableStartSequence = New List(Of PDFTable.TableTerminationSequence) From {
                CreateTableTerminationSequence({"Artikel-Nr.", "Artikelbezeichnung", "Abw.Abr.", "Anzahl"},
                                               PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInRange, False)
                }

        ' The table ends at whichever comes first: either of the two fee-table headings or the
        ' net-amount line of the totals.
        Dim itemsTableEndSequence = New List(Of PDFTable.TableTerminationSequence) From {
            CreateTableTerminationSequence({"ec-Interbankenentgelt*,**"},
                                           PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInRange, False),
            CreateTableTerminationSequence({"girocard-Entgelte*"},
                                           PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInRange, False),
            CreateTableTerminationSequence({"Nettobetrag", "MwSt.-pflichtig"},
                                           PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInRange, False)
        }

        ' Cells are assigned to columns by x-position; text between the ranges, for example from
        ' 264 to 319, belongs to no column. Only the article text may be empty.
        Dim itemsTableColumns = New List(Of PDFTable.TableColumnDescription) From {
            New PDFTable.TableColumnDescription("ArtikelNr", 63, 135, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Artikel", 136, 263, PDFTable.TableColumnDescription.ColumnValueRequirements.AllowEmptyColumn),
            New PDFTable.TableColumnDescription("Anzahl", 320, 375, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Einzelpreis", 388, 440, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
            New PDFTable.TableColumnDescription("Summe", 473, 540, PDFTable.TableColumnDescription.ColumnValueRequirements.None)
        }

        ' A table may end at the page's lower bound but may not start at a page's upper bound.
        Dim itemsTableDescription As New PDFTable.TableDescription("Positionstabelle", itesmTableStartSequence, itemsTableEndSequence, itemsTableColumns) With {
            .PageUpperBoundAsTableStartAllowed = False,
            .PageLowerBoundAsTableEndAllowed = True
        }

        ' Any failure, including ParseItemsTable's own ReadInvoiceFailedException, is rewrapped
        ' with the original message and stack trace appended.
        Try
            itemsTable = parsedPdf.GetTable(itemsTableDescription)

            ParseItemsTable(invoice, itemsTable)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Classifies each row by how many cells are filled: 5 starts a new item, 1 article-only cell
    ''' continues the previous description, the "EUR"/"EUR" pair is the closing row, and anything
    ''' else aborts.
    ''' </summary>
    Private Sub ParseItemsTable(invoice As Invoice, table As PDFTable.Table)
        invoice.Items = New Generic.List(Of InvoiceItem)
        Dim positionCount As Integer = 1
        ' PositionNo -1 marks "no item yet", so the first full row does not add an empty item.
        Dim item As New InvoiceItem With {.PositionNo = -1}

        For Each row In table.Rows

            ' The two-cell row whose cells both read "EUR" is skipped.
            If row.TableCells.Count = 2 AndAlso
                (row.TableCells(0).CellValue = "EUR" And
                row.TableCells(1).CellValue = "EUR") Then
                'We are in the last line - don't parse this

            ElseIf row.TableCells.Count = 5 Then
                ' An item is only added once the next full row begins, so that continuation rows
                ' can still extend its description.
                If item.PositionNo > 0 Then
                    invoice.Items.Add(item)
                End If

                item = New InvoiceItem
                item.PositionNo = positionCount
                positionCount += 1

                ' The article number comes from CellValue, while the description uses the cell's
                ' ToString.
                item.SenderArticleNumber = row.TableCells.Item("ArtikelNr").CellValue
                item.ArticleDescription = row.TableCells.Item("Artikel").ToString()
                ' Every position is booked at a fixed 19 percent.
                item.TaxRate = 19
                ' The Summe text is converted implicitly to the item's numeric type, again with
                ' current-culture rules.
                item.TotalPriceNet = row.TableCells.Item("Summe").CellValue
                ' Gross is net times 1.19, rounded to two places away from zero; for example net
                ' 10.05 gives 11.9595, stored as 11.96.
                item.TotalPriceGross = Math.Round(item.TotalPriceNet * (1 + item.TaxRate / 100), 2, MidpointRounding.AwayFromZero)

                ' A unit price ending in "%" is a percentage fee, so the quantity becomes 1 and
                ' the unit price equals the total.
                If row.TableCells.Item("Einzelpreis").CellValue.EndsWith("%") Then
                    item.Quantity = 1
                    item.UnitPriceNet = item.TotalPriceNet
                Else
                    ' Otherwise the quantity is the first text item of the Anzahl cell, not the
                    ' whole cell value.
                    item.Quantity = row.TableCells.Item("Anzahl").Items(0).Text
                    item.UnitPriceNet = row.TableCells.Item("Einzelpreis").CellValue
                End If


            ElseIf row.TableCells.Count = 1 AndAlso row.TableCells.Item("Artikel") IsNot Nothing Then
                'dies wird der Text der vorherigen Zeile
                item.ArticleDescription &= " " & row.TableCells.Item("Artikel").ToString()
            Else
                ' An unexpected row shape stops parsing; the row text is added to the message.
                Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & vbCrLf & " " & row.ToString)

            End If

        Next

        ' Adds the last open item, which no following full row has flushed.
        If item.PositionNo > 0 Then
            invoice.Items.Add(item)
        End If

    End Sub

    ''' <summary>
    ''' Extracts the optional fee table, which has either of two headings, and appends its rows as
    ''' further items.
    ''' </summary>
    Private Sub ConvertInterBankEntgeldTable(invoice As Invoice, parsedPdf As PDF)
        Dim itemsTable As PDFTable.Table = Nothing

        Dim interBankEntgeldTableStartSequence = New List(Of PDFTable.TableTerminationSequence) From {
                CreateTableTerminationSequence({"ec-Interbankenentgelt*,**", "Anzahl", "Händlerumsatz"},
                                               PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInRange, False),
                CreateTableTerminationSequence({"girocard-Entgelte*", "Anzahl", "Händlerumsatz"},
                                               PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInRange, False)
                }

        ' The table ends at either of two footnote lines or at the net-amount line.
        Dim interBankEntgeldTableEndSequence = New List(Of PDFTable.TableTerminationSequence) From {
            CreateTableTerminationSequence({"*Ausweis", "von", "Interbankenentgelt"},
                                           PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInRange, False),
            CreateTableTerminationSequence({"*Interbankenentgelt:", "Ausweis", "gemäß"},
                                           PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInRange, False),
            CreateTableTerminationSequence({"Nettobetrag", "MwSt.-pflichtig"},
                                           PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AllWordsInRange, False)
        }

        ' Artikel  -  Anzahl - Einzelpreis - Summe
        'Spalten:      63-270   271-307   388-440   473-540

        Dim interBankEntgeldTableColumns = New List(Of PDFTable.TableColumnDescription) From {
            New PDFTable.TableColumnDescription("Artikel", 63, 270, PDFTable.TableColumnDescription.ColumnValueRequirements.AllowEmptyColumn),
             New PDFTable.TableColumnDescription("Anzahl", 271, 307, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
             New PDFTable.TableColumnDescription("Einzelpreis", 388, 440, PDFTable.TableColumnDescription.ColumnValueRequirements.None),
              New PDFTable.TableColumnDescription("Summe", 473, 540, PDFTable.TableColumnDescription.ColumnValueRequirements.None)
        }

        ' The column layout differs from the item table: there is no article-number column and
        ' Anzahl sits at 271 to 307.
        Dim itemsTableDescription As New PDFTable.TableDescription("Positionstabelle", interBankEntgeldTableStartSequence, interBankEntgeldTableEndSequence, interBankEntgeldTableColumns) With {
            .PageUpperBoundAsTableStartAllowed = False,
            .PageLowerBoundAsTableEndAllowed = True
        }

        Try
            itemsTable = parsedPdf.GetTable(itemsTableDescription)
            ' When no fee table is found, GetTable's Nothing result means nothing is added and no
            ' error is raised.
            If itemsTable IsNot Nothing Then
                ParseInterBankEntgeldTable(invoice, itemsTable)
            End If
        Catch ex As Exception
            ' Failures are rewrapped in the same way as for the item table.
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Continues numbering after the highest existing position; if invoice.Items is empty, Max
    ''' throws, and the caller turns that into a ReadInvoiceFailedException.
    ''' </summary>
    Private Sub ParseInterBankEntgeldTable(invoice As Invoice, table As PDFTable.Table)
        Dim positionCount As Integer = (From p In invoice.Items Select p.PositionNo).Max + 1

        Dim item As New InvoiceItem With {.PositionNo = -1}
        ' True while the current item has only a description line and is waiting for a second text
        ' line or for its amounts.
        Dim isLineCutOff As Boolean = False

        For Each row In table.Rows
            ' A full row of four cells is a complete fee item; Anzahl and Einzelpreis are not
            ' read.
            If row.TableCells.Count = 4 Then
                If item.PositionNo > 0 Then
                    invoice.Items.Add(item)
                End If

                ' As in the item table, the previous item is flushed only here, when the next item
                ' starts.
                item = New InvoiceItem
                item.PositionNo = positionCount
                positionCount += 1

                item.SenderArticleNumber = ""
                item.ArticleDescription = row.TableCells.Item("Artikel").ToString()
                ' A description containing "interbankenentgelt" in any letter case is booked at 0
                ' percent; every other fee at 19 percent.
                If item.ArticleDescription.ToLower.Contains("interbankenentgelt") Then
                    item.TaxRate = 0
                Else
                    item.TaxRate = 19
                End If
                item.TotalPriceNet = row.TableCells.Item("Summe").CellValue
                item.TotalPriceGross = Math.Round(item.TotalPriceNet * (1 + item.TaxRate / 100), 2, MidpointRounding.AwayFromZero)

                ' Quantity is always 1, and the unit price equals the total.
                item.Quantity = 1
                item.UnitPriceNet = item.TotalPriceNet
                isLineCutOff = False

            ElseIf row.TableCells.Count = 1 AndAlso row.TableCells.Item("Artikel") IsNot Nothing Then
                ' A wrapped fee description works as follows: text "A" alone starts a new item
                ' with isLineCutOff True, the next text-only row "B" is appended as "A B" and
                ' clears the flag, and a later three-cell row then supplies the amounts.
                If isLineCutOff Then
                    item.ArticleDescription &= " " & row.TableCells.Item("Artikel").ToString()
                    isLineCutOff = False
                Else
                    ' A text-only row with no pending cut-off opens a new item that has a
                    ' description but no amounts yet.
                    If item.PositionNo > 0 Then
                        invoice.Items.Add(item)
                    End If

                    item = New InvoiceItem
                    item.PositionNo = positionCount
                    positionCount += 1

                    item.ArticleDescription = row.TableCells.Item("Artikel").ToString()
                    isLineCutOff = True
                End If

            ElseIf row.TableCells.Count = 3 AndAlso row.TableCells.Item("Artikel") Is Nothing Then
                ' Fills the amounts of the pending description-only item; the tax rate is judged
                ' on the full joined description. If such a row comes before any item, it fills
                ' the -1 sentinel, which is never added.
                item.SenderArticleNumber = ""
                If item.ArticleDescription.ToLower.Contains("interbankenentgelt") Then
                    item.TaxRate = 0
                Else
                    item.TaxRate = 19
                End If
                item.TotalPriceNet = row.TableCells.Item("Summe").CellValue
                item.TotalPriceGross = Math.Round(item.TotalPriceNet * (1 + item.TaxRate / 100), 2, MidpointRounding.AwayFromZero)

                item.Quantity = 1
                item.UnitPriceNet = item.TotalPriceNet
                isLineCutOff = False
            Else
                ' Any other row shape aborts the fee table.
                Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & vbCrLf & " " & row.ToString)

            End If

        Next

        ' Adds the last open fee item.
        If item.PositionNo > 0 Then
            invoice.Items.Add(item)
        End If

    End Sub

    ''' <summary>
    ''' Reads the invoice totals from the net-amount, 19 percent VAT and VAT-free net lines, stores
    ''' them as SumAmounts and lets the helper derive the totals.
    ''' </summary>
    Private Sub ConvertSums(invoice As Invoice, parsedPdf As PDF)
        'Nettobetrag
        Dim positionNet As PDFLine = SearchWords(parsedPdf, New String() {"Nettobetrag", "MwSt.-pflichtig"}, 0)

        'MwSt
        Dim positionVAT As PDFLine = SearchWords(parsedPdf, New String() {"MwSt.", "19", "%"}, 0)

        'Nettobetrag MwSt.-frei
        Dim positionNetVatFree As PDFLine = SearchWords(parsedPdf, New String() {"Nettobetrag", "MwSt.-frei"}, 0)

        ' The net line and the 19 percent VAT line are required; the VAT-free line is optional.
        If positionNet Is Nothing Or positionVAT Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_NoVatRatesFoundMessage)
        End If

        invoice.SumAmounts = New Generic.List(Of SumAmount)

        ' The amount is the last item on each line. Gross is net plus VAT, so net 100.00 and VAT
        ' 19.00 give 119.00; CDec uses current-culture parsing.
        invoice.SumAmounts.Add(New SumAmount With {
                               .VAT = CDec(positionVAT.Items.Last.Text),
                               .Net = CDec(positionNet.Items.Last.Text),
                  .Gross = CDec(positionNet.Items.Last.Text) + CDec(positionVAT.Items.Last.Text),
                  .Level = EM3Invoice.SumAmountLevels.Invoice,
                  .ItemType = EM3Invoice.SumAmountChangingItemTypes.InvoiceTotals,
                  .TaxRate = 19,
                  .VatType = EM3Invoice.SumAmountVATTypes.Standard
                  })

        ' A VAT-free sum with 0 tax is added only when its line exists.
        If positionNetVatFree IsNot Nothing Then
            invoice.SumAmounts.Add(New SumAmount With {
                                   .VAT = 0,
                                   .Net = CDec(positionNetVatFree.Items.Last.Text),
                      .Gross = CDec(positionNetVatFree.Items.Last.Text),
                      .Level = EM3Invoice.SumAmountLevels.Invoice,
                      .ItemType = EM3Invoice.SumAmountChangingItemTypes.InvoiceTotals,
                      .TaxRate = 0,
                      .VatType = EM3Invoice.SumAmountVATTypes.Standard
                      })
        End If

        ' Runs after the sum list is complete, with all items already added by the earlier steps.
        Parser2Helper.CreateTotals(invoice, True, 0D)
    End Sub
End Class
