' Parses one issuer's PDF invoices into the head data, addresses, line items and totals that the
' PdfParser base class asks for through its overridable members. Init runs once per document and
' fills the shared fields in a fixed order: the first page, the index of the header line holding
' the invoice date label, then voucher type, invoice number and recipient address read relative to
' that line, then the page that splits the items table from the store table, the three tables, and
' finally the tax rate. The Get overrides only read those fields or search the PDF again, so they
' depend on Init having completed. Each line item is checked against the store table's amount for
' the same store number, and the document totals are read from labelled values in the PDF rather
' than summed from the items. Unreadable values end parsing with a ReadInvoiceFailedException.
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports System.IO
Imports System.Text.RegularExpressions

Public Class BurgerKingDeutschland
    Inherits PdfParser


#Region "Fields"
    ''' <summary>
    ''' File path passed to Init; only its file name part is used, for the voucher file entries.
    ''' </summary>
    Private _currentFileName As String = ""
    Private _voucherType As EM3.V2.Base.VoucherTypeEnum = EM3.V2.Base.VoucherTypeEnum.None
    Private _invoiceNo As String = ""
    ''' <summary>
    ''' Index on the first page of the line holding the invoice date, account number and document
    ''' number labels; the voucher type, invoice number and recipient lines are all located relative
    ''' to it.
    ''' </summary>
    Private _headerLineIndex As Integer = 0
    Private _recipientAdress As ParserAddress = Nothing
    Private _itemsTable As Table = Nothing
    Private _storeTable As Table = Nothing
    Private _taxTable As Table = Nothing
    ''' <summary>
    ''' Page number of the line holding the store table header, or 0 when that line contains
    ''' unexpected words; it sets the page bounds that split the items table search from the store
    ''' table search.
    ''' </summary>
    Private _tableSeparationIndex As Integer = 0
    ''' <summary>
    ''' Percentage from the first tax table row, e.g. 19, applied to every line item to derive its
    ''' gross amount.
    ''' </summary>
    Private _taxRate As Decimal = Nothing
    Private _firstPage As PDFPage = Nothing
    ''' <summary>
    ''' Set by GetTaxTable to whether the tax table has more than one row.
    ''' </summary>
    Private _hasTaxTable As Boolean = True
    Private _InvoiceTypeName As String = "BurgerKingDeutschland"
    Private _InvoiceTypeId As Integer = 13

    ''' <summary>
    ''' Search directions are held in fields so the library calls below can pass them as Forward and
    ''' Backward.
    ''' </summary>
    Private _Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return _Backward
        End Get
    End Property

    Private _Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return _Forward
        End Get
    End Property

    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return _firstPage
        End Get
    End Property
    Private _LastPage As PDFPage = Nothing
    Friend ReadOnly Property LastPage As PDFPage
        Get
            Return _LastPage
        End Get
    End Property
#End Region

#Region "Properties"

    Protected Overrides ReadOnly Property Mappings As System.Collections.Generic.List(Of EM3.V2.Base.EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {EM3MappingType.Billing_CurrencyID,
                                                    EM3MappingType.Billing_BillingDate,
                                                    EM3MappingType.Billing_BillingYear,
                                                    EM3MappingType.Billing_BillingMonth,
                                                    EM3MappingType.Billing_CustomerNo,
                                                    EM3MappingType.Billing_DueDate,
                                                    EM3MappingType.Billing_PerformancePeriodFromDate,
                                                    EM3MappingType.Billing_PerformancePeriodFromYear,
                                                    EM3MappingType.Billing_PerformancePeriodFromMonth,
                                                    EM3MappingType.Billing_PerformancePeriodToDate,
                                                    EM3MappingType.Billing_PerformancePeriodToYear,
                                                    EM3MappingType.Billing_PerformancePeriodToMonth,
                                                    EM3MappingType.Billing_PerformancePeriodString,
                                                    EM3MappingType.Billing_FreeAlphaField,
                                                    EM3MappingType.Billing_Incoterms_City,
                                                    EM3MappingType.Billing_Incoterms_ResponisibleParty,
                                                    EM3MappingType.Billing_Incoterms_Clause,
                                                    EM3MappingType.Billing_Incoterms_Location}
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns two entries naming the same file, one as the invoice and one as the main document of
    ''' a concatenation, so the single PDF fills both roles.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim ret As New List(Of VoucherFile) From {
            New VoucherFile(EM3Invoice.VoucherFileTypes.Invoice, Path.GetFileName(_currentFileName))
        }
        Dim vf2 As New VoucherFile(EM3Invoice.VoucherFileTypes.ConcatenationMain, Path.GetFileName(_currentFileName))
        ret.Add(vf2)
        Return ret
    End Function

    ''' <summary>
    ''' Recognises the format from the first line of the first page. For one of the two accepted
    ''' issuer names it also rejects the document when any of the first lines contains either of two
    ''' marker words; the other name is accepted without that check. Any exception, such as a PDF
    ''' without pages or lines, yields False rather than propagating.
    ''' </summary>
    Protected Overrides Function IsInvoice(ByVal parsedPDF As PDF) As Boolean
        Try
            Dim firstLine As String = parsedPDF.Pages(0).Lines.First.ToString()

            If firstLine = "Burger King Deutschland GmbH" Then

                ' GetRange takes at most 9 lines and, on a page with fewer than 10 lines, stops
                ' one short of the last line; a page with a single line gives an empty range and
                ' is accepted.
                For Each line As PDFLine In parsedPDF.Pages(0).Lines.GetRange(0, System.Math.Min(9, parsedPDF.Pages(0).Lines.Count - 1))
                    If line.ToString().Contains("PAYBACK") Or line.ToString().Contains("PAY BACK") Then
                        Return False
                    End If
                Next

                Return True
            ElseIf firstLine = "BKD Ad Fund GmbH" Then
                Return True
            End If


            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Builds the head record from the invoice date, the currency, and the invoice number and
    ''' voucher type cached by Init.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation


        Dim InvoiceDate As New Date(1, 1, 1)


        Dim InvoiceDateString As String = ""
        Try
            InvoiceDateString = GetInvoiceDate()

            ' CDate parses with the current culture; the empty string GetInvoiceDate returns when
            ' its label is missing also fails here and is reported with the conversion message.
            InvoiceDate = CDate(InvoiceDateString)
        Catch
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Resources.General_ConversionToDateWrongMessage, InvoiceDateString))
        End Try


        Dim CurrencyID_string As String = GetCurrencyID()

        Dim CurrencyType As EM3.V2.Base.CurrencyEnum = EM3.V2.Base.CurrencyEnum.None
        ' Only EUR is mapped; any other text, including the empty string GetCurrencyID returns
        ' when every value next to TOTAL parsed as a number, leaves the currency as None.
        If CurrencyID_string = "EUR" Then
            CurrencyType = EM3.V2.Base.CurrencyEnum.EUR
        End If

        Dim currentHeadInformation As New HeadInformation(_invoiceNo, InvoiceDate, CurrencyType, _voucherType)

        Return currentHeadInformation

    End Function

    ''' <summary>
    ''' Copies the recipient read by Init into a new address of delivery type; GetBillingAddresses
    ''' does the same with invoice type, so both lists carry identical address data.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Dim ret As New List(Of ParserAddress)

        ' Lieferung und Rechnungsempfänger entsprechen dem Rechnungsempfänger:
        Dim deliverAddress As New ParserAddress(AddressTypeEnum.Delivery, _recipientAdress.AddressName, _recipientAdress.PostalCode, _recipientAdress.City, "", "")

        deliverAddress.Address = _recipientAdress.Address

        deliverAddress.AdditionalAddressName = _recipientAdress.AdditionalAddressName

        ret.Add(deliverAddress)

        Return ret
    End Function

    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)

        Dim ret As New List(Of ParserAddress)

        Dim billAddress As New ParserAddress(AddressTypeEnum.Invoice, _recipientAdress.AddressName, _recipientAdress.PostalCode, _recipientAdress.City, "", "")

        billAddress.Address = _recipientAdress.Address

        billAddress.AdditionalAddressName = _recipientAdress.AdditionalAddressName

        ret.Add(billAddress)

        Return ret
    End Function

    ''' <summary>
    ''' The invoice date serves as both start and end of a single performance period, so the period
    ''' is one day. The date is read from the PDF again here rather than taken from the head
    ''' information.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)

        Dim PerformancePeriods As New List(Of PerformancePeriod)

        Dim invoicedateString As String = GetInvoiceDate()

        Try
            Dim invoicedate As Date = CDate(invoicedateString)

            Dim performanceperiod As New PerformancePeriod(invoicedate, invoicedate)

            PerformancePeriods.Add(performanceperiod)
        Catch
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Resources.General_ConversionToDateWrongMessage, invoicedateString))
        End Try

        Return PerformancePeriods
    End Function

    ''' <summary>
    ''' Reads the issuer from the first page: its name is the page's first line, and the remaining
    ''' data comes from the last seven lines, which hold the footer. The page needs at least seven
    ''' lines or GetRange throws; a footer without the company line is reported as a missing sender.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDF) As System.Collections.Generic.List(Of ParserAddress)
        Dim ret As New List(Of ParserAddress)


        Dim sender_Bank_SH As String = FirstPage.Lines(0).ToString()

        Dim AddressLines As List(Of PDFLine) = FirstPage.Lines.GetRange(FirstPage.Lines.Count - 7, 7)

        Dim SenderLine As PDFLine = AddressLines.Where(Function(l) l.ToString.Contains("Gesellschaft:")).Select(Function(l) l).FirstOrDefault

        If SenderLine Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_NoSenderAddressMessage)
        End If

        ' The company line's text after its label is split at the first comma: the part before it
        ' becomes the street, the first run of digits after it the postal code, and what follows
        ' that code the city, e.g. 12345 is the postal code in ", 12345 Stadt".
        Dim senderName As String = SenderLine.ToString.After("Gesellschaft:")
        Dim senderStreet As String = senderName.Before(",")
        Dim senderPostalCode As String = Regex.Match(senderName.After(","), "\d+").ToString()
        Dim senderCity As String = senderName.After(",").After(senderPostalCode).Trim()

        Dim senderPhoneNo As String = ""
        Dim sente_phone_line As PDFLine = AddressLines.Where(Function(l) l.ToString.Contains("Telefon:")).Select(Function(l) l).FirstOrDefault

        If Not sente_phone_line Is Nothing Then
            ' The phone number is cut at the fax label and then at a bullet; phone and IBAN stay
            ' empty when their footer lines are absent.
            senderPhoneNo = sente_phone_line.ToString.After("Telefon:").Before("Telefax:").Before("•").Trim
        End If

        ' The VAT ID is expected on the last footer line; spaces are removed so a grouped ID
        ' becomes one token.
        Dim senderVATID As String = AddressLines.Last().ToString.After("UST-ID.:").Replace(" ", "")

        Dim senderIBAN As String = ""
        Dim senderIBAN_line As PDFLine = AddressLines.Where(Function(l) l.ToString.Contains("Bankverbindung:")).Select(Function(l) l).FirstOrDefault

        If Not senderIBAN_line Is Nothing Then
            senderIBAN = senderIBAN_line.ToString.After("IBAN:").Before(",").Replace(" ", "")
        End If

        Dim senderAddress As New ParserAddress(AddressTypeEnum.Creditor, sender_Bank_SH, senderPostalCode, senderCity, "", senderVATID)
        senderAddress.Address = senderStreet
        senderAddress.IBAN = senderIBAN
        senderAddress.TelephoneNo = senderPhoneNo

        ret.Add(senderAddress)

        Return ret
    End Function

    ''' <summary>
    ''' Turns each valid row of the items table into one line item numbered from 1, with the net
    ''' amount from the Betrag column and a gross amount derived from the shared tax rate. Rows
    ''' without a Betrag cell, or whose Betrag cell holds the invoice number, are skipped and do not
    ''' consume a position number.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim ret As New List(Of ParserInvoiceItem)

        Dim invoiceItemsCount As Integer = 1

        For Each row As TableRow In _itemsTable.Rows

            Dim IsRowValid As Boolean = True

            If row.TableCells.Item("Betrag") Is Nothing OrElse row.TableCells.Item("Betrag").CellValue = _invoiceNo Then
                IsRowValid = False
            End If

            If IsRowValid Then
                Dim NetAmountMonetaryAmoutString As String = row.TableCells.Item("Betrag").ToString
                ' Dots are thousands separators and are removed; CDec then reads the comma as
                ' decimal separator under a culture that uses it, e.g. "1.234,56" becomes
                ' "1234,56" and 1234.56.
                NetAmountMonetaryAmoutString = NetAmountMonetaryAmoutString.Replace(".", "")

                Dim NetAmount As Decimal = CDec(NetAmountMonetaryAmoutString)
                ' E.g. net 100 with a rate of 19 gives 100 * 1.19 = 119.
                Dim GrossAmount As Decimal = NetAmount * (1 + _taxRate / 100)

                Dim InvoiceItem As New ParserInvoiceItem(invoiceItemsCount, _taxRate, NetAmount, GrossAmount, True)

                Dim ItemDescription As String = row.TableCells.Item("Beschreibung").ToString
                ' The store number is the second space-separated word of the description; its
                ' amount in the store table must equal this row's net amount.
                Dim storeNo As String = GetStoreNo(ItemDescription)
                Dim StoreInformation As GetStoreInformationResult = GetStoreInformation(storeNo)
                ' A store amount of 0 skips the check, which is also what GetStoreInformation
                ' returns when the number matches no row or several rows. E.g. net 500 against a
                ' store amount of 480 differs by 20 and fails with the store number appended to
                ' the message.
                If StoreInformation.Amount <> 0 AndAlso NetAmount - StoreInformation.Amount <> 0 Then
                    Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.BurgerKing_SumDifferenceMessage & storeNo)
                End If

                InvoiceItem.ArticleDescription = ItemDescription
                InvoiceItem.InvoiceItemStoreNo = storeNo

                ret.Add(InvoiceItem)

                'Zuordnung von Menge/Preis/Einheit ist nicht möglich, da Menge = 1, Preis = Menge und Einheit = "Pauschal"
                invoiceItemsCount += 1
            End If

        Next


        Return ret

    End Function

    ''' <summary>
    ''' Produces one document-level sum whose net, VAT and gross amounts are read from the PDF's
    ''' labelled totals, not summed from the items; the items are attached as the sum's components.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)

        Dim ret As New List(Of ParserSumAmount)

        Dim SumArray As New List(Of ISumItem)
        For Each invoiceItem As ParserInvoiceItem In Me.InvoiceItems
            SumArray.Add(invoiceItem)
        Next

        Dim sumAmount_net As Decimal = GetSumAmountNet()
        Dim sumAmount_vat As Decimal = GetSumAmountVat()
        Dim sumAmount_gross As Decimal = GetTotalGrossAmount()

        Dim sumamountitem As New ParserSumAmount(EM3Invoice.SumAmountLevels.Document, sumAmount_net, sumAmount_vat, sumAmount_gross, SumArray)

        ret.Add(sumamountitem)

        Return ret
    End Function

    ''' <summary>
    ''' Reads the first value to the right of the first Bruttobetrag label; dots are stripped as
    ''' thousands separators before CDec, and a missing or unparsable value both raise
    ''' ReadInvoiceFailedException.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Dim total_gross_amount_line_items As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("Bruttobetrag", 3, 3, False, Forward)



        If total_gross_amount_line_items Is Nothing OrElse total_gross_amount_line_items.Count = 0 Then
            Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.BurgerKing_GrossAmountNotIdentifiedMessage)
        End If

        Dim total_gross_amount_string As String = total_gross_amount_line_items(0).Text.Trim.Replace(".", "")

        Dim total_gross_amount As Decimal

        Try
            total_gross_amount = CDec(total_gross_amount_string)
        Catch ex As Exception
            Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.BurgerKing_GrossAmountNoIntegerMessage & total_gross_amount_line_items(0).Text)
        End Try

        Return total_gross_amount

    End Function

#End Region

#Region "Methods(Private)"

    ''' <summary>
    ''' Locates the tax table between a header line with MwSt, %, Betrag and Steuer and a line with
    ''' TOTAL, and slices its rows into four columns by horizontal position ranges. Any failure
    ''' inside the library is rethrown with its message and stack trace appended.
    ''' </summary>
    Private Function GetTaxTable() As Table
        Dim currentTaxTable As Table = Nothing


        Dim tableStartSequence As New TableSequenceLine(New List(Of String) From {"MwSt", "%", "Betrag", "Steuer"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward)

        Dim tableStartTerminationSequence As New TableTerminationSequence(New List(Of TableSequenceLine) From {tableStartSequence},
                                                                                             False)


        Dim tableEndSequence As New TableSequenceLine(New List(Of String) From {"TOTAL"}, TableSequenceLine.TableTerminationSequenceSearchMode.Backward)

        Dim tableEndTerminationSequence As New TableTerminationSequence(New List(Of TableSequenceLine) From {tableEndSequence},
                                                                                             True)


        Dim taxTableTerminationSequences As New List(Of TableTerminationSequence) From {tableEndTerminationSequence}


        Dim columnDescriptions As New List(Of TableColumnDescription)


        ' Column bounds are x positions on the page; the Percent column is the one GetPDFTaxRate
        ' reads.
        columnDescriptions.Add(New TableColumnDescription("MwSt", 72, 200))
        columnDescriptions.Add(New TableColumnDescription("Percent", 210, 240))
        columnDescriptions.Add(New TableColumnDescription("Betrag", 295, 410))
        columnDescriptions.Add(New TableColumnDescription("Steuer", 420, 500))


        Dim taxTableDescription As New TableDescription("Steuersatztabelle",
                                                            New List(Of TableTerminationSequence) From {tableStartTerminationSequence},
                                                            taxTableTerminationSequences,
                                                            columnDescriptions)

        Try
            currentTaxTable = CurrentInvoicePDF.GetTable(taxTableDescription)

            ' More than one row sets the flag to True; one row or none sets it to False.
            If currentTaxTable.Rows.Count > 1 Then

                _hasTaxTable = True
            Else
                _hasTaxTable = False
            End If

        Catch ex As Exception
            Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.General_TableFatalErrorMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

        Return currentTaxTable
    End Function

    ''' <summary>
    ''' Finds the table listing each store with its number and amount. Either of two header lines
    ''' can start it, and it ends at a line naming one of the two issuers, written with or without
    ''' spaces between the words, so each issuer variant closes the table.
    ''' </summary>
    Private Function GetStoreTable() As Table

        Dim storeTableStartTerminationSequenceList As New List(Of TableTerminationSequence)

        storeTableStartTerminationSequenceList.Add(CreateTableTerminationSequence({"Restaurant", "Name", "BK", "No.", "Nettobetrag", "Ertragsart", "Betrag", "%", "Schätzung"}, TableSequenceLine.TableTerminationSequenceSearchMode.Backward, False))
        storeTableStartTerminationSequenceList.Add(CreateTableTerminationSequence({"Konto", "Nr", "Rechnungsdatum", "Beleg", "Nr"}, TableSequenceLine.TableTerminationSequenceSearchMode.Backward, False))

        Dim storeTableStartTerminationSequence As List(Of TableTerminationSequence) = storeTableStartTerminationSequenceList

        Dim storeTableEndTerminationSequenceList As New List(Of TableTerminationSequence)
        storeTableEndTerminationSequenceList.Add(CreateTableTerminationSequence({"BURGERKINGDEUTSCHLANDGMBH"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))
        storeTableEndTerminationSequenceList.Add(CreateTableTerminationSequence({"BKDAdFundGmbH"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))
        storeTableEndTerminationSequenceList.Add(CreateTableTerminationSequence({"BURGER", "KING", "DEUTSCHLAND", "GMBH"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))
        storeTableEndTerminationSequenceList.Add(CreateTableTerminationSequence({"BKD", "Ad", "Fund", "GmbH"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))

        Dim storeTableEndTerminationSequence As List(Of TableTerminationSequence) = storeTableEndTerminationSequenceList

        Dim storeTableColumnDescriptions As New List(Of TableColumnDescription)


        storeTableColumnDescriptions.Add(New TableColumnDescription("RestaurantName", 40, 150))
        storeTableColumnDescriptions.Add(New TableColumnDescription("BKNo.", 150, 200))
        storeTableColumnDescriptions.Add(New TableColumnDescription("Nettobetrag", 200, 280))
        storeTableColumnDescriptions.Add(New TableColumnDescription("Ertragsart", 280, 345))
        storeTableColumnDescriptions.Add(New TableColumnDescription("Betrag", 350, 440))
        storeTableColumnDescriptions.Add(New TableColumnDescription("Percent", 450, 500))
        storeTableColumnDescriptions.Add(New TableColumnDescription("Schätzung", 500, 505))

        Dim storeTableDescription As New TableDescription("StoreTabelle",
                                                           storeTableStartTerminationSequence,
                                                           storeTableEndTerminationSequence,
                                                           storeTableColumnDescriptions)
        Dim currenTable As Table
        Try
            ' The search covers pages from index _tableSeparationIndex - 1 to the last page, while
            ' GetItemsTable stops at _tableSeparationIndex - 2, so the two ranges meet without
            ' overlapping.
            currenTable = CurrentInvoicePDF.GetTable(storeTableDescription, _tableSeparationIndex - 1, CurrentInvoicePDF.Pages.Count - 1)

        Catch ex As Exception
            'Unbekannter Fehler..
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_TableFatalErrorMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
        Return currenTable
    End Function
    ''' <summary>
    ''' Finds the line item table on the pages before the store table. Three header variants can
    ''' start it. It ends either at issuer name lines or at the combined sequence of Bruttobetrag,
    ''' Fälligkeitsdatum with Steuer, and Nettobetrag lines, so the totals block is not read as
    ''' items.
    ''' </summary>
    Private Function GetItemsTable() As Table
        Dim itemsTable As Table = Nothing

        Dim ItemsTableStartTerminationSequencesList As New List(Of TableTerminationSequence)

        ItemsTableStartTerminationSequencesList.Add(CreateTableTerminationSequence({"Beschreibung", "Betrag", "in", "Euro", "MwSt.in", "Euro"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))
        ItemsTableStartTerminationSequencesList.Add(CreateTableTerminationSequence({"Beschreibung", "Betrag", "MwSt."}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))
        ItemsTableStartTerminationSequencesList.Add(CreateTableTerminationSequence({"Konto", "Nr", "Rechnungsdatum", "Beleg", "Nr"}, TableSequenceLine.TableTerminationSequenceSearchMode.Backward, False))
        Dim ItemsTableStartTerminationSequences As List(Of TableTerminationSequence) = ItemsTableStartTerminationSequencesList

        ' The three lines form one sequence, each searched backward; the issuer name sequences
        ' added after it need only a single line each.
        Dim ItemsTableEndTerminationSequence_Pre As New TableTerminationSequence(
            New List(Of TableSequenceLine) From {
                New TableSequenceLine({"Bruttobetrag"}.ToList, TableSequenceLine.TableTerminationSequenceSearchMode.Backward),
              New TableSequenceLine({"Fälligkeitsdatum", "Steuer"}.ToList, TableSequenceLine.TableTerminationSequenceSearchMode.Backward),
            New TableSequenceLine({"Nettobetrag"}.ToList, TableSequenceLine.TableTerminationSequenceSearchMode.Backward)},
            False)

        Dim ItemsTableEndTerminationSequencesList As New List(Of TableTerminationSequence)
        ItemsTableEndTerminationSequencesList.Add(ItemsTableEndTerminationSequence_Pre)
        ItemsTableEndTerminationSequencesList.Add(CreateTableTerminationSequence({"BURGERKINGDEUTSCHLANDGMBH"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))
        ItemsTableEndTerminationSequencesList.Add(CreateTableTerminationSequence({"BKDAdFundGmbH"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))
        ItemsTableEndTerminationSequencesList.Add(CreateTableTerminationSequence({"BKD", "Ad", "Fund", "GmbH"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))
        ItemsTableEndTerminationSequencesList.Add(CreateTableTerminationSequence({"BURGER", "KING", "DEUTSCHLAND", "GMBH"}, TableSequenceLine.TableTerminationSequenceSearchMode.Forward, False))
        Dim ItemsTableEndTerminationSequences As List(Of TableTerminationSequence) = ItemsTableEndTerminationSequencesList

        Dim ItemsTableColumnDescriptions As New List(Of TableColumnDescription)


        ItemsTableColumnDescriptions.Add(New TableColumnDescription("Beschreibung", 25, 300))
        ItemsTableColumnDescriptions.Add(New TableColumnDescription("Betrag", 400, 470))
        ItemsTableColumnDescriptions.Add(New TableColumnDescription("MwSt.", 470, 520))

        Dim ItemsTableDescription As New TableDescription("Positionstabelle", ItemsTableStartTerminationSequences, ItemsTableEndTerminationSequences, ItemsTableColumnDescriptions)

        Try


            itemsTable = CurrentInvoicePDF.GetTable(ItemsTableDescription, 0, _tableSeparationIndex - 2)
        Catch ex As Exception
            'Unbekannter Fehler..
            Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.General_TableFatalErrorMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

        Return itemsTable
    End Function

    ''' <summary>
    ''' Finds the page where the store table begins by locating the first Ertragsart word in the
    ''' document and checking its line. Every item on that line must equal one of the expected
    ''' header words, compared lowercase after trimming; any other word marks the line invalid and
    ''' the method returns 0 instead of a page number.
    ''' </summary>
    Private Function GetTableSeparationIndex() As Integer
        Dim ret As Integer = 0

        Dim headerline As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Ertragsart", False, Forward)

        Dim headerLineValid As Boolean = True

        If headerline Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.Resources.BurgerKingDeutschland_SearchStringReturnTypeNotFoundMessage)
        End If

        Dim line As PDFLine = headerline.PDFLine

        Dim firstHeaderRow As New List(Of String) From {"restaurant", "name", "bk", "no.", "nettobetrag", "ertragsart", "betrag", "%", "schätzung"}

        For Each item As PDFLineItem In line.Items
            Dim itemText As String = item.Text.ToLower.Trim

            Dim actualHeaderWord As List(Of String) = (From headerWord As String In firstHeaderRow Where headerWord.ToLower.Trim = itemText).ToList
            If actualHeaderWord Is Nothing OrElse actualHeaderWord.Count = 0 Then
                headerLineValid = False
                Exit For
            End If

        Next

        If headerLineValid Then
            ret = line.PDFPage.PageNo
        End If

        Return ret

    End Function


    ''' <summary>
    ''' Reads the VAT total as the third value right of the Fälligkeitsdatum label, so fewer than
    ''' three values is treated as not found. Dots are stripped as thousands separators before CDec.
    ''' </summary>
    Friend Function GetSumAmountVat() As Decimal

        Dim sumAmountVatDec As Decimal = Nothing


        Dim list As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("Fälligkeitsdatum", 3, 3, False, Forward)


        If list Is Nothing OrElse list.Count < 3 Then
            Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.BurgerKingDeutschland_VatAmountNotFoundMessage)
        End If

        Dim sumAmountVat As String = list(2).Text.Trim.Replace(".", "")

        Try
            sumAmountVatDec = CDec(sumAmountVat)
        Catch ex As Exception
            Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.Interseroh_VatAmountNoIntegerMessage & list(2).Text)
        End Try

        Return sumAmountVatDec
    End Function

    ''' <summary>
    ''' Reads the net total as the first value right of the first Nettobetrag label, parsed the same
    ''' way as the gross total.
    ''' </summary>
    Friend Function GetSumAmountNet() As Decimal


        Dim SumAmountNetDec As Decimal = Nothing

        Dim total_net_amount_line_items As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("Nettobetrag", 3, 3, False, Forward)


        If total_net_amount_line_items Is Nothing OrElse total_net_amount_line_items.Count = 0 Then
            Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.BurgerKing_NetAmountNotIdentifiedMessage)
        End If

        Dim sumAmountStringNet As String = total_net_amount_line_items(0).Text.Trim.Replace(".", "")

        Try
            SumAmountNetDec = CDec(sumAmountStringNet)
        Catch ex As Exception
            Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.BurgerKing_NetAmountNoIntegerMessage & total_net_amount_line_items(0).Text)
        End Try

        Return SumAmountNetDec

    End Function

    ''' <summary>
    ''' Looks up a store number in the store table by exact string equality on the BKNo. column.
    ''' Only a single match counts; none or several return the default structure with Amount 0 and
    ''' no store number, which GetInvoiceItems treats as no check possible.
    ''' </summary>
    Private Function GetStoreInformation(storeInt As String) As GetStoreInformationResult
        Dim getInformationSuccesull As Boolean = True
        Dim ret As New GetStoreInformationResult

        Dim StoreResult As List(Of TableRow) = _storeTable.Rows.Where(Function(CurrentRow) CurrentRow.TableCells.Item("BKNo.") IsNot Nothing AndAlso
                      CurrentRow.TableCells.Item("BKNo.").ToString = storeInt).ToList
        If StoreResult Is Nothing OrElse StoreResult.Count <> 1 Then
            getInformationSuccesull = False
        End If

        If getInformationSuccesull Then
            ' Dots are dropped before CDec as with the item amounts; a missing or unparsable
            ' Betrag cell on the matched row throws here.
            ret.Amount = CDec(StoreResult(0).TableCells.Item("Betrag").ToString.Replace(".", ""))
            ret.StoreNo = StoreResult(0).TableCells.Item("BKNo.").ToString
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Splits on single spaces and takes the second word, e.g. "Store 4711 Miete" gives "4711"; a
    ''' one-word description throws IndexOutOfRangeException.
    ''' </summary>
    Private Function GetStoreNo(description As String) As String
        Return description.Split(" ")(1)
    End Function

    ''' <summary>
    ''' Takes the percentage from the first tax table row. A dot is turned into a comma so "19.00"
    ''' becomes "19,00" and parses as 19 under a comma-decimal culture. Any failure, including an
    ''' empty table, raises ReadInvoiceFailedException.
    ''' </summary>
    Private Function GetPDFTaxRate() As Decimal

        Dim pdfTaxRate As Decimal = Nothing


        Try

            Dim taxRateString As String = _taxTable.Rows(0).TableCells.Item("Percent").CellValue.Trim
            taxRateString = taxRateString.Replace(".", ",")

            pdfTaxRate = CDec(taxRateString)

        Catch ex As Exception
            Throw New Base.ReadInvoiceFailedException(My.Resources.Resources.General_VatIdNotFoundMessage)
        End Try

        Return pdfTaxRate

    End Function

    Private Function GetRecipientAdress() As ParserAddress

        Dim senderName As String = ""
        Dim senderStreet As String = ""
        Dim senderPostalCode As String = ""
        Dim senderCity As String = ""

        Dim recipientLines As New List(Of PDFLine)

        For i As Integer = 2 To _headerLineIndex - 2
            recipientLines.Add(FirstPage.Lines(i))
        Next

        For Each item As PDFLineItem In recipientLines(0).Items
            senderName &= item.Text.Trim & " "
        Next


        ' From the last block line the first item is kept on its own and the remaining items are
        ' joined with spaces; with a single block line that line is both first and last.
        Dim addressCodeLine As PDFLine = recipientLines(recipientLines.Count - 1)
        senderStreet = addressCodeLine.Items(0).Text.Trim

        For i As Integer = 1 To addressCodeLine.Items.Count - 1
            senderPostalCode &= addressCodeLine.Items(i).Text & " "
        Next

        ' Lines between the first and the last are joined word by word into one string.
        For k As Integer = 1 To recipientLines.Count - 2

            For j As Integer = 0 To recipientLines(k).Items.Count - 1

                senderCity &= recipientLines(k).Items(j).Text & " "
            Next

        Next

        Dim recipientAddress As New ParserAddress(AddressTypeEnum.Delivery, senderName.Trim, senderStreet, senderPostalCode.Trim, "", "")
        recipientAddress.Address = senderCity.Trim
        Return recipientAddress
    End Function

    ''' <summary>
    ''' The invoice number is the third item on the line right below the header line.
    ''' </summary>
    Private Function GetInvoiceNo() As String
        Dim recipientNoLine As Integer = _headerLineIndex + 1
        Return FirstPage.Lines(recipientNoLine).Items(2).Text
    End Function

    ''' <summary>
    ''' Returns the index of the first-page line holding the first Rechnungsdatum word, case
    ''' ignored. The line is accepted only when its items, lowercased and joined without spaces,
    ''' contain both kontonr and belegnr, so labels split into separate items such as Konto and Nr
    ''' still match. A missing word or either missing label raises ReadInvoiceFailedException.
    ''' </summary>
    Private Function GetHeaderLineIndex() As Integer

        Dim headerLineValid As Boolean = True
        Dim invoiceIntLineIndex As Integer = -1
        For Each item As PDFLineItem In FirstPage.AllItems
            If item.Text.Trim.ToLower = "rechnungsdatum" Then
                invoiceIntLineIndex = item.PDFLine.Index
                Exit For
            End If
        Next

        If invoiceIntLineIndex < 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceNoStringNotFoundMessage)
        End If

        Dim invoiceIntLine As String = ""
        For Each item As PDFLineItem In FirstPage.Lines(invoiceIntLineIndex).Items
            invoiceIntLine &= item.Text.Trim.ToLower
        Next

        If Not invoiceIntLine.Contains("kontonr") OrElse Not invoiceIntLine.Contains("belegnr") Then
            headerLineValid = False
        End If

        If Not headerLineValid Then
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Resources.BurgerKingDeutschland_InvoiceInvalidFormatMessage, CType(vbCrLf, String)))
        End If

        Return invoiceIntLineIndex

    End Function


    ''' <summary>
    ''' Returns the text of the item below the first Rechnungsdatum word on the first page, or an
    ''' empty string when that word is missing; callers convert it with CDate and report the
    ''' failure.
    ''' </summary>
    Private Function GetInvoiceDate() As String
        Dim invoiceDateString As String = ""

        Dim item As PDFLineItem = FirstPage.SearchFirstWordItem("Rechnungsdatum", False, Forward)

        If item IsNot Nothing Then

            invoiceDateString = FirstPage.GetItemBelow(item).Text

        End If

        Return invoiceDateString

    End Function


    ''' <summary>
    ''' Reads the values right of the first TOTAL label and returns the first one CDec cannot parse,
    ''' since amounts parse and the currency code does not. When every value parses, the result is
    ''' empty.
    ''' </summary>
    Private Function GetCurrencyID() As String
        Dim CurrencyString As String = ""

        Dim currencyItems As List(Of PDFLineItem) = CurrentInvoicePDF.GetNextPDFLineItemsRight("TOTAL", 5, 5, False, Forward)

        If currencyItems Is Nothing OrElse currencyItems.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.Resources.BurgerKingDeutschland_SearchStringTOTALNotFoundMessage)
        End If

        'Die Währung ist der Betrag, der nicht als Decimal geparst werden kann.
        'Hier ist es nur möglich zu versuchen, den ersten Betrag als Decimal zu parsen

        For Each li As PDFLineItem In currencyItems

            Try
                ' The parsed value itself is discarded; only whether CDec throws matters.
                Dim success As Decimal = CDec(li.Text)
            Catch ex As Exception
                CurrencyString = li.Text
                Exit For
            End Try

        Next


        ' Die andere Möglichkeit wäre, dass bei dem Parsen immer die letzte Spalte gelesen wird

        Return CurrencyString

    End Function

    ''' <summary>
    ''' The voucher type comes from the first word on the line just above the header line; only
    ''' rechnung, case ignored, is accepted, and any other word raises ReadInvoiceFailedException
    ''' naming that word.
    ''' </summary>
    Private Function GetVoucherType() As EM3.V2.Base.VoucherTypeEnum

        Dim currentVoucherType As EM3.V2.Base.VoucherTypeEnum = EM3.V2.Base.VoucherTypeEnum.None

        Dim invoiceDateLine As Integer = _headerLineIndex - 1

        Dim invoiceType As String = FirstPage.Lines(invoiceDateLine).Items(0).Text.Trim.ToLower

        If invoiceType = "rechnung" Then
            currentVoucherType = EM3.V2.Base.VoucherTypeEnum.Invoice
        Else
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_InvoiceTypeUnknownMessage & invoiceType)
        End If

        Return currentVoucherType

    End Function

#End Region

#Region "Structures"
    ''' <summary>
    ''' Result of GetStoreInformation; its default value, Amount 0 and StoreNo Nothing, signals that
    ''' no unique store row was found.
    ''' </summary>
    Friend Structure GetStoreInformationResult
        Dim StoreNo As String
        Dim Amount As Decimal
    End Structure
#End Region

    Protected Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' Order matters: the base Init runs first so CurrentInvoicePDF is available, FirstPage must be
    ''' set before the header line is searched, the header index must exist before voucher type,
    ''' invoice number and recipient are read relative to it, and the separation page must be known
    ''' before the items and store tables are bounded by it. The tax rate needs the tax table. A
    ''' step that throws aborts Init and leaves later fields at their defaults.
    ''' </summary>
    Protected Overrides Sub Init(ByVal currentFileName As String, currentPDF As PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        _firstPage = CurrentInvoicePDF.Pages(0)
        _headerLineIndex = GetHeaderLineIndex()
        _voucherType = GetVoucherType()
        _invoiceNo = GetInvoiceNo()
        _recipientAdress = GetRecipientAdress()
        _tableSeparationIndex = GetTableSeparationIndex()
        _itemsTable = GetItemsTable()
        _storeTable = GetStoreTable()
        _taxTable = GetTaxTable()

        _taxRate = GetPDFTaxRate()

    End Sub

End Class
