' Reads PDF invoices and credit notes whose first page starts with the word "2direct" and turns
' them into the base parser's invoice data: header, addresses, line items and totals. Init runs
' once per file and reads everything that depends on page layout. It first detects the voucher
' type, which also stores the heading item, the invoice number for invoices, and the sign factor.
' It then uses the heading's position to read the billing address, and extracts the items and sums
' tables. The override methods that the base class calls later only read these stored fields and
' the current PDF, so Init must complete before any of them runs.
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader.PDFTable

Public Class TwoDirect
    Inherits PdfParser

    ''' <summary>
    ''' Only the file name part of this path is used, to label both voucher files.
    ''' </summary>
    Private _currentFileName As String = ""
    ''' <summary>
    ''' Stays None when neither heading pattern matches; every voucher-dependent method then falls
    ''' through its Invoice and CreditNote branches.
    ''' </summary>
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    Private _sumTable As Table = Nothing
    Private _itemsTable As Table = Nothing

    ''' <summary>
    ''' Parsed once in Init and reused as the delivery address, so both addresses always carry the
    ''' same name and location.
    ''' </summary>
    Private _billingAddress As ParserAddress = Nothing
    ''' <summary>
    ''' Filled by GetVoucherType for invoices and by GetInvoiceNo for credit notes; an empty value
    ''' means no number was found yet.
    ''' </summary>
    Private _invoiceNo As String = ""

    ''' <summary>
    ''' The "Rechnung" or "Gutschrift" heading item; its line index anchors the reference lookup and
    ''' the end of the billing-address block.
    ''' </summary>
    Private _voucherItem As PDFLineItem = Nothing
    ''' <summary>
    ''' Sign applied to every amount read from the tables: 1 for invoices and -1 for credit notes,
    ''' so credit notes yield negative totals.
    ''' </summary>
    Private _amountFactor As Integer = 1

    ''' <summary>
    ''' Call order matters here: GetBillingAddress throws unless GetVoucherType has already set
    ''' _voucherItem, and both table reads must finish before items or sums are requested.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        _voucherType = GetVoucherType()
        _billingAddress = GetBillingAddress()
        _itemsTable = GetItemsTable()
        _sumTable = GetSumTable()
    End Sub

    Protected Overrides ReadOnly Property InvoiceTypeName As String = "TwoDirect"
    Protected Overrides ReadOnly Property InvoiceTypeId As Integer = 3


    ''' <summary>
    ''' Field kinds this parser fills for the base class; adding extraction for a new field also
    ''' needs an entry here.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {
                EM3MappingType.SenderVatNo,
                EM3MappingType.SenderName1,
                EM3MappingType.SenderPostalCode,
                EM3MappingType.SenderCity,
                EM3MappingType.SenderStreet,
                EM3MappingType.SenderAdditionalAddressName,
                EM3MappingType.SenderGln,
                EM3MappingType.SenderReference,
                EM3MappingType.BillingName1,
                EM3MappingType.BillingPostalCode,
                EM3MappingType.BillingCity,
                EM3MappingType.BillingAdditionalAddressName,
                EM3MappingType.BillingStreet,
                EM3MappingType.DeliveryName1,
                EM3MappingType.DeliveryAdditionalAddressName,
                EM3MappingType.DeliveryPostalCode,
                EM3MappingType.DeliveryCity,
                EM3MappingType.DeliveryStreet,
                EM3MappingType.PaymentCondition,
                EM3MappingType.InvoiceNo,
                EM3MappingType.InvoiceTypeId,
                EM3MappingType.InvoiceTypeName,
                EM3MappingType.PerformancePeriodStart,
                EM3MappingType.PerformancePeriodEnd,
                EM3MappingType.InvoiceDate,
                EM3MappingType.InvoiceDueDate,
                EM3MappingType.TotalNetAmount,
                EM3MappingType.TotalGrossAmount,
                EM3MappingType.TotalVatAmount,
                EM3MappingType.TotalAmount,
                EM3MappingType.ReferenceNo,
                EM3MappingType.ReferenceDate
           }
        End Get
    End Property

    ''' <summary>
    ''' Registers the same file name twice, once as the original and once as the visualization,
    ''' because the PDF serves as both.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim voucherFileList As New List(Of VoucherFile) From {New VoucherFile(EM3Invoice.VoucherFileTypes.Original, IO.Path.GetFileName(_currentFileName))}
        Dim pdfVoucherFile As New VoucherFile(EM3Invoice.VoucherFileTypes.Visualization, IO.Path.GetFileName(_currentFileName))
        voucherFileList.Add(pdfVoucherFile)
        Return voucherFileList
    End Function

    ''' <summary>
    ''' Accepts a PDF only if the first line of page one has at least two items and its first item,
    ''' trimmed and compared case-insensitively, is "2direct".
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            Dim lineItems = parsedPDF.Pages(0).Lines(0).Items
            If lineItems Is Nothing OrElse lineItems.Count < 2 Then
                Return False
            End If

            If lineItems(0).Text.Trim().ToLower() <> "2direct" Then Return False
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Assembles header fields in a fixed order; each lookup throws ReadInvoiceFailedException when
    ''' its label or value is missing.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation

        ' An invoice must already have its number from the heading line, because there is no other
        ' lookup for invoices.
        If _voucherType = VoucherTypeEnum.Invoice And _invoiceNo = "" Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End If
        ' For credit notes this searches for "Nummer". For a None voucher type GetInvoiceNo
        ' returns an empty string, so the number stays empty.
        If _invoiceNo = "" Then
            _invoiceNo = GetInvoiceNo()
        End If

        Dim reference = GetReference()

        Dim invoiceDate = FindInvoiceDate()

        ' The currency is always EUR; no currency is read from the document.
        Dim currency = CurrencyEnum.EUR
        Dim paymentCondition = GetPaymentCondition()

        Return New HeadInformation(_invoiceNo, invoiceDate, currency, _voucherType) With {.Reference = reference, .PaymentCondition = paymentCondition}
    End Function


    ''' <summary>
    ''' Builds a single-day period whose start and end are the same date.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim performancePeriod As PerformancePeriod = Nothing
        Dim performancePeriodsList As New List(Of PerformancePeriod)
        Dim deliveryDate As DateTime = DateTime.MinValue
        Select Case _voucherType
            Case VoucherTypeEnum.Invoice
                ' An invoice uses the only date found to the right of "Lieferdatum", with a 0.1
                ' tolerance on both sides. Zero or several matches are treated as a failure.
                Dim dates = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsRight(Of DateTime)("Lieferdatum", 0.1D, 0.1D, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Right)
                If dates Is Nothing OrElse dates.Count <> 1 Then
                    Throw New ReadInvoiceFailedException(My.Resources.TwoDirect_DeliveryDateNotFoundMessage)
                Else
                    deliveryDate = dates(0)
                End If
            Case VoucherTypeEnum.CreditNote
                ' Credit notes have no delivery date, so the document date stands in. For a None
                ' type the date stays DateTime.MinValue.
                deliveryDate = FindInvoiceDate()
        End Select

        performancePeriod = New PerformancePeriod(deliveryDate, deliveryDate)
        performancePeriodsList.Add(performancePeriod)
        Return performancePeriodsList
    End Function


    ''' <summary>
    ''' Finds the heading words on page one and checks the words after each one on the same line. A
    ''' line such as "Rechnung / invoice N" gives an invoice, and "Gutschrift / credit note" gives a
    ''' credit note.
    ''' </summary>
    Private Function GetVoucherType() As VoucherTypeEnum
        Dim voucherType As VoucherTypeEnum = VoucherTypeEnum.None
        Dim voucherTypeInvoiceLineItem = CurrentInvoicePDF.Pages(0).SearchFirstWordItem("Rechnung", True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Right)
        Dim voucherTypeCreditNoteLineItem = CurrentInvoicePDF.Pages(0).SearchFirstWordItem("Gutschrift", True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Right)

        If voucherTypeInvoiceLineItem IsNot Nothing Then

            Dim invoiceLineItems = voucherTypeInvoiceLineItem.PDFLine.GetNextPDFLineItemsRight(voucherTypeInvoiceLineItem.Text, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Right)
            If invoiceLineItems IsNot Nothing AndAlso invoiceLineItems.Count > 0 Then
                ' Exactly one "/" and exactly one "invoice" must follow the heading. Matching is
                ' case-sensitive.
                If invoiceLineItems.Where(Function(currentItem) currentItem.Text = "/").Count = 1 AndAlso invoiceLineItems.Where(Function(currentItem) currentItem.Text = "invoice").Count = 1 Then
                    voucherType = VoucherTypeEnum.Invoice
                    ' The invoice number is taken from the third item to the right of the heading,
                    ' after "/" and "invoice".
                    _invoiceNo = invoiceLineItems(2).Text
                    _voucherItem = voucherTypeInvoiceLineItem
                    _amountFactor = 1
                End If
            End If
        End If

        If voucherTypeCreditNoteLineItem IsNot Nothing Then
            Dim creditNoteLineItems = voucherTypeCreditNoteLineItem.PDFLine.GetNextPDFLineItemsRight(voucherTypeCreditNoteLineItem.Text, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Right)
            If creditNoteLineItems IsNot Nothing AndAlso creditNoteLineItems.Count > 0 Then
                If creditNoteLineItems.Where(Function(currentItem) currentItem.Text = "/").Count = 1 AndAlso creditNoteLineItems.Where(Function(currentItem) currentItem.Text = "credit").Count = 1 AndAlso
                    creditNoteLineItems.Where(Function(currentItem) currentItem.Text = "note").Count = 1 Then
                    ' A page on which both heading patterns match is ambiguous, so it is rejected
                    ' instead of letting the credit note win.
                    If voucherType = VoucherTypeEnum.Invoice Then
                        Throw New ReadInvoiceFailedException(My.Resources.TwoDirect_VoucherTypeWrongMessage)
                    End If
                    voucherType = VoucherTypeEnum.CreditNote
                    _voucherItem = voucherTypeCreditNoteLineItem
                    _amountFactor = -1
                End If
            End If
        End If
        Return voucherType
    End Function

    ''' <summary>
    ''' Only credit notes get a number here: exactly one item must follow "Nummer" on page one.
    ''' Other voucher types return an empty string.
    ''' </summary>
    Private Function GetInvoiceNo() As String
        Dim invoiceNo As String = ""
        If _voucherType = VoucherTypeEnum.CreditNote Then
            Dim invoiceNos = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsRight("Nummer", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Right)
            If invoiceNos Is Nothing OrElse invoiceNos.Count <> 1 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
            Else
                invoiceNo = invoiceNos(0).Text
            End If
        End If
        Return invoiceNo
    End Function

    ''' <summary>
    ''' For credit notes, returns the number of the invoice being credited, which is searched for
    ''' two lines below the heading line. Invoices return an empty string.
    ''' </summary>
    Private Function GetReference() As String
        'Get for refno Getbytext
        Dim reference As String = ""
        If _voucherType = VoucherTypeEnum.CreditNote Then
            ' Assumes the referenced invoice appears exactly two lines below the "Gutschrift"
            ' line; a different layout gives the wrong line or an index error.
            Dim lineItems = CurrentInvoicePDF.Pages(0).Lines(_voucherItem.PDFLine.Index + 2).Items
            ' Candidates are items that contain "rechnung" or start with "rg", ignoring case; only
            ' the first candidate is used.
            Dim refNos = lineItems.Where(Function(CurrentItem) CurrentItem.Text.ToLower().Contains("rechnung") Or CurrentItem.Text.ToLower().StartsWith("rg")).ToList()
            If refNos IsNot Nothing AndAlso refNos.Count > 0 Then
                ' A joined token such as "RG4711" is lower-cased and all "rg" text is removed,
                ' giving "4711". A bare "rg" instead falls through to reading the next integer
                ' item on the right.
                If refNos(0).Text.ToLower().StartsWith("rg") AndAlso refNos(0).Text.ToLower() <> "rg" Then
                    reference = refNos(0).Text.ToLower().Replace("rg", "")
                Else
                    Dim refNo = refNos(0).PDFLine.GetNextPDFLineItemsRight(Of Int32)(refNos(0).Text, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Right)
                    If refNo IsNot Nothing AndAlso refNo.Count > 0 Then
                        reference = refNo(0).ToString
                    End If
                End If
            End If
            ' A credit note without a readable reference is rejected.
            If reference = "" Then
                Throw New ReadInvoiceFailedException(My.Resources.TwoDirect_ReferenceNoNotFoundMessage)
            End If
        End If
        Return reference
    End Function

    ''' <summary>
    ''' The label depends on the type: "Rechnungsdatum" for invoices and "Datum" for credit notes.
    ''' Exactly one date must sit to its right, within a 0.2 tolerance.
    ''' </summary>
    Private Function FindInvoiceDate() As DateTime
        Dim dateText = ""
        Select Case _voucherType
            Case VoucherTypeEnum.Invoice
                dateText = "Rechnungsdatum"
            Case VoucherTypeEnum.CreditNote
                dateText = "Datum"
        End Select

        Dim dates = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsRight(Of DateTime)(dateText, 0.2D, 0.2D, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Right)
        If dates Is Nothing OrElse dates.Count <> 1 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage)
        Return dates(0)
    End Function

    ''' <summary>
    ''' Collects the items below the payment-condition label anywhere in the PDF and joins them with
    ''' single spaces.
    ''' </summary>
    Private Function GetPaymentCondition() As String
        Dim paymentCondition As String = ""
        Dim lineList As List(Of PDFLineItem) = Nothing
        Try
            lineList = CurrentInvoicePDF.GetNextPDFLineItemsRight("Zahlungsbedingung", 0.1D, 0.1D, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        Catch ex As Exception
            ' When the label is not found on its own, the search is retried with a trailing colon.
            ' Any other exception is rethrown unchanged.
            If TypeOf ex Is PDFWordNotFoundException Then
                lineList = CurrentInvoicePDF.GetNextPDFLineItemsRight("Zahlungsbedingung:", 0.1D, 0.1D, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
            Else
                Throw
            End If
        End Try
        If lineList Is Nothing OrElse lineList.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.TwoDirect_PaymentConditionNotFoundMessage)
        End If

        For Each paymentConditionItem In lineList
            paymentCondition &= paymentConditionItem.Text & " "
        Next
        Return paymentCondition.Trim()
    End Function


    ''' <summary>
    ''' Sets up the totals table that the amount methods read by row position. It starts at the line
    ''' containing "Summe" and "Netto" and ends at "Endsumme".
    ''' </summary>
    Private Function GetSumTable() As PDFTable.Table
        Dim sumTable As Table = Nothing
        Dim terminationsSequenceLinewordList As New List(Of String)
        terminationsSequenceLinewordList.Add("Summe")
        terminationsSequenceLinewordList.Add("Netto")
        Dim terminationSequenceLine As New TableSequenceLine(terminationsSequenceLinewordList, TableSequenceLine.TableTerminationSequenceSearchMode.AnyTime)
        Dim terminationSequenceLineList As New List(Of TableSequenceLine)
        terminationSequenceLineList.Add(terminationSequenceLine)
        Dim terminationSequence As New TableTerminationSequence(terminationSequenceLineList, True)
        Dim terminationSequenceList As New List(Of TableTerminationSequence)
        terminationSequenceList.Add(terminationSequence)

        Dim terminationSequenceLinewordList2 As New List(Of String)
        terminationSequenceLinewordList2.Add("Endsumme")
        Dim terminationSequenceLine2 As New TableSequenceLine(terminationSequenceLinewordList2, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.AnyTime)
        Dim terminationSequenceLineList2 As New List(Of TableSequenceLine)
        terminationSequenceLineList2.Add(terminationSequenceLine2)
        Dim terminationSequence2 As New TableTerminationSequence(terminationSequenceLineList2, True)
        Dim terminationSequenceList2 As New List(Of TableTerminationSequence)
        terminationSequenceList2.Add(terminationSequence2)

        Dim columnDescriptionList As New List(Of TableColumnDescription)
        ' Columns are horizontal ranges in page units: the sum label, the tax rate and the amount.
        ' Text outside 68–573 is not assigned to any column.
        columnDescriptionList.Add(New PDFTable.TableColumnDescription("Summenart", 68.0, 210.0, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptionList.Add(New PDFTable.TableColumnDescription("Steuersatz", 219.0, 280.0, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptionList.Add(New PDFTable.TableColumnDescription("Summenbetrag", 350.0, 573.0, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        ' Table reader errors are wrapped with their message and stack trace, so every extraction
        ' failure comes out as ReadInvoiceFailedException.
        Dim tableDescription As New PDFTable.TableDescription("Summentabelle", terminationSequenceList, terminationSequenceList2, columnDescriptionList)
        Try
            sumTable = CurrentInvoicePDF.GetTable(tableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_TableFatalErrorMessage, ex.Message, ex.StackTrace))
        End Try
        Return sumTable
    End Function

    ''' <summary>
    ''' Defines the position table. It starts after either header variant, one abbreviating position
    ''' as "P" and one as "Pos.", and ends at "Zwischensumme" or at "Summe Netto", whichever is
    ''' reached.
    ''' </summary>
    Private Function GetItemsTable() As PDFTable.Table
        Dim itemsTable As Table = Nothing
        Dim terminationsSequenceLinewordList As New List(Of String)
        terminationsSequenceLinewordList.Add("P")
        terminationsSequenceLinewordList.Add("Art.")
        terminationsSequenceLinewordList.Add("Nr.")
        terminationsSequenceLinewordList.Add("Bezeichnung")
        terminationsSequenceLinewordList.Add("/")
        terminationsSequenceLinewordList.Add("Description")
        terminationsSequenceLinewordList.Add("Menge")
        terminationsSequenceLinewordList.Add("EUR/Stk.")
        terminationsSequenceLinewordList.Add("Gesamt")


        ' Start mode means the header words are matched from the beginning of a line.
        Dim terminationSequenceLine As New TableSequenceLine(terminationsSequenceLinewordList, TableSequenceLine.TableTerminationSequenceSearchMode.Start)
        Dim terminationSequenceLineList As New List(Of TableSequenceLine)
        terminationSequenceLineList.Add(terminationSequenceLine)
        Dim terminationSequence As New TableTerminationSequence(terminationSequenceLineList, False)
        Dim terminationSequenceList As New List(Of TableTerminationSequence)
        terminationSequenceList.Add(terminationSequence)

        Dim terminationsSequenceLinewordList1_1 As New List(Of String)
        terminationsSequenceLinewordList1_1.Add("Pos.")
        terminationsSequenceLinewordList1_1.Add("Art.")
        terminationsSequenceLinewordList1_1.Add("Nr.")
        terminationsSequenceLinewordList1_1.Add("Bezeichnung")
        terminationsSequenceLinewordList1_1.Add("/")
        terminationsSequenceLinewordList1_1.Add("Description")
        terminationsSequenceLinewordList1_1.Add("Menge")
        terminationsSequenceLinewordList1_1.Add("EUR/Stk.")
        terminationsSequenceLinewordList1_1.Add("Gesamt")


        Dim terminationSequenceLine1_1 As New TableSequenceLine(terminationsSequenceLinewordList1_1, TableSequenceLine.TableTerminationSequenceSearchMode.Start)
        Dim terminationSequenceLineList1_1 As New List(Of TableSequenceLine)
        terminationSequenceLineList1_1.Add(terminationSequenceLine1_1)
        Dim terminationSequence1_1 As New TableTerminationSequence(terminationSequenceLineList1_1, False)
        terminationSequenceList.Add(terminationSequence1_1)

        Dim terminationsSequenceLinewordList1_1_1 As New List(Of String)
        terminationsSequenceLinewordList1_1_1.Add("Zwischensumme")
        Dim terminationSequenceLine1_1_1 As New TableSequenceLine(terminationsSequenceLinewordList1_1_1, TableSequenceLine.TableTerminationSequenceSearchMode.AnyTime)
        Dim terminationSequenceLineList1_1_1 As New List(Of TableSequenceLine)
        terminationSequenceLineList1_1_1.Add(terminationSequenceLine1_1_1)
        Dim terminationSequence1_1_1 As New TableTerminationSequence(terminationSequenceLineList1_1_1, False)


        Dim terminationsSequenceLinewordList1_1_2 As New List(Of String)
        terminationsSequenceLinewordList1_1_2.Add("Summe")
        terminationsSequenceLinewordList1_1_2.Add("Netto")
        Dim terminationSequenceLine1_1_2 As New TableSequenceLine(terminationsSequenceLinewordList1_1_2, TableSequenceLine.TableTerminationSequenceSearchMode.AnyTime)
        Dim terminationSequenceLineList1_1_2 As New List(Of TableSequenceLine)
        terminationSequenceLineList1_1_2.Add(terminationSequenceLine1_1_2)
        Dim terminationSequence1_1_2 As New TableTerminationSequence(terminationSequenceLineList1_1_2, False)

        Dim terminationSequenceList1_1 As New List(Of TableTerminationSequence)
        terminationSequenceList1_1.Add(terminationSequence1_1_1)
        terminationSequenceList1_1.Add(terminationSequence1_1_2)

        Dim columnDescriptionList As New List(Of TableColumnDescription)
        ' Position, article number, description and total price must hold defined values, while
        ' quantity and unit price may be empty. This lets continuation rows of an item survive
        ' with only some cells.
        columnDescriptionList.Add(New PDFTable.TableColumnDescription("Position", 65.0, 81.0, PDFTable.TableColumnDescription.ColumnValueRequirements.OnlyDefinedValues))
        columnDescriptionList.Add(New PDFTable.TableColumnDescription("Artikelnummer", 82.0, 120.0, PDFTable.TableColumnDescription.ColumnValueRequirements.OnlyDefinedValues))
        columnDescriptionList.Add(New PDFTable.TableColumnDescription("Bezeichnung", 130.0, 340.0, PDFTable.TableColumnDescription.ColumnValueRequirements.OnlyDefinedValues))
        columnDescriptionList.Add(New PDFTable.TableColumnDescription("Menge", 355.0, 410.0, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptionList.Add(New PDFTable.TableColumnDescription("Stückpreis", 425.0, 500.0, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptionList.Add(New PDFTable.TableColumnDescription("Gesamtpreis", 510.0, 571.0, PDFTable.TableColumnDescription.ColumnValueRequirements.OnlyDefinedValues))

        Dim tableDescription As New PDFTable.TableDescription("Positionstabelle", terminationSequenceList, terminationSequenceList1_1, columnDescriptionList)
        Try
            itemsTable = CurrentInvoicePDF.GetTable(tableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_TableFatalErrorMessage, ex.Message, ex.StackTrace))
        End Try
        Return itemsTable
    End Function

    ''' <summary>
    ''' Groups table rows into items. A row with six cells opens a new item, and each following row
    ''' with fewer cells is attached to it. For example, rows with 6, 3, 6 and 2 cells give two
    ''' items of two rows each.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim invoiceItemList As New List(Of ParserInvoiceItem)
        ' One tax rate, taken from row 1 of the sums table, applies to every item. "19%" becomes
        ' 19 before conversion, and CDec parses the number with the current culture.
        Dim taxRate As Decimal = CDec(_sumTable.Rows(1).TableCells.Item("Steuersatz").ToString().Replace("%", ""))
        Dim tableLines As New List(Of TableRow)
        ' Rows that come before the first six-cell row are dropped because this flag is still
        ' False.
        Dim articleItemStartingFound As Boolean = False

        For Each row In _itemsTable.Rows
            If row.TableCells.Count = 6 Then
                articleItemStartingFound = True
                If tableLines IsNot Nothing AndAlso tableLines.Count > 0 Then
                    Dim item = WriteInvoiceItem(tableLines, taxRate)
                    invoiceItemList.Add(item)
                End If
                tableLines.Clear()
            End If
            If articleItemStartingFound Then
                tableLines.Add(row)
            End If
        Next

        ' The last item has no following six-cell row to trigger it, so it is written after the
        ' loop.
        If tableLines IsNot Nothing AndAlso tableLines.Count > 0 Then
            Dim item = WriteInvoiceItem(tableLines, taxRate)
            invoiceItemList.Add(item)
        End If

        Return invoiceItemList
    End Function

    ''' <summary>
    ''' Builds one item from its first row plus any continuation rows. The first row supplies the
    ''' article number, description, quantity and prices.
    ''' </summary>
    Private Function WriteInvoiceItem(currentInvoiceItemLines As List(Of TableRow), taxRate As Decimal) As ParserInvoiceItem
        Dim position = currentInvoiceItemLines(0).TableCells.Item("Position").ToString()
        ' A position number that wraps onto the second row is joined as text before CInt, for
        ' example "1" and "2" becoming 12.
        If currentInvoiceItemLines.Count > 1 AndAlso currentInvoiceItemLines(1).TableCells.Item("Position") IsNot Nothing Then
            position &= currentInvoiceItemLines(1).TableCells.Item("Position").ToString()
        End If
        Dim articleNo = currentInvoiceItemLines(0).TableCells.Item("Artikelnummer").ToString()
        Dim articleNumber = New ArticleNumber(ArticleNumberTypeEnum.Undefined) With {.ArticleNo = articleNo}
        Dim articleNumbers = New List(Of ArticleNumber) From {articleNumber}
        Dim articleDescription = currentInvoiceItemLines(0).TableCells.Item("Bezeichnung").ToString()
        Dim additionalArticleDescription As String = ""
        ' -1 means no EAN was found.
        Dim eanNumber As Int64 = -1
        If currentInvoiceItemLines.Count > 1 Then
            For i = 1 To currentInvoiceItemLines.Count - 1
                If currentInvoiceItemLines(i).TableCells.Item("Bezeichnung") IsNot Nothing Then
                    ' A continuation description that starts with "ean", ignoring case, supplies
                    ' the EAN. The first whole run of digits is used, so "EAN 4006381333931" gives
                    ' 4006381333931.
                    If currentInvoiceItemLines(i).TableCells.Item("Bezeichnung").ToString().ToLower().StartsWith("ean") Then
                        Dim pattern = New Text.RegularExpressions.Regex("\b[0-9]+\b")
                        eanNumber = Convert.ToInt64(pattern.Match(currentInvoiceItemLines(i).TableCells.Item("Bezeichnung").ToString()).Value)
                    Else
                        ' All other continuation text is added to the additional description, each
                        ' part followed by a space.
                        additionalArticleDescription &= currentInvoiceItemLines(i).TableCells.Item("Bezeichnung").ToString() & " "
                    End If
                End If
            Next
        End If
        Dim quantity = CInt(currentInvoiceItemLines(0).TableCells.Item("Menge").ToString())
        ' Prices are signed by _amountFactor and rounded to cents away from zero. On a credit note
        ' a unit price of 5.00 becomes -5.00.
        Dim unitPriceNet As Decimal = Math.Round(CDec(currentInvoiceItemLines(0).TableCells.Item("Stückpreis").ToString()) * _amountFactor, 2, MidpointRounding.AwayFromZero)
        Dim netAmount As Decimal = Math.Round(CDec(currentInvoiceItemLines(0).TableCells.Item("Gesamtpreis").ToString()) * _amountFactor, 2, MidpointRounding.AwayFromZero)
        ' Gross is derived, not read: a net of -10.00 at a rate of 19 gives -10.00 × 1.19 =
        ' -11.90.
        Dim grossAmount As Decimal = Math.Round(netAmount * (1 + taxRate / 100), 2, MidpointRounding.AwayFromZero)
        Dim invoiceItem = New ParserInvoiceItem(CInt(position), taxRate, netAmount, grossAmount, True) With {.Quantity = quantity, .ArticleDescription = articleDescription,
            .AdditionalArticleDescription = additionalArticleDescription, .EAN = eanNumber, .ArticleNumbers = articleNumbers, .UnitPriceNet = unitPriceNet}
        Return invoiceItem
    End Function

    ''' <summary>
    ''' Row 2 of the sums table is the grand total. Its sign follows the voucher type.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Return Math.Round((CDec(_sumTable.Rows(2).TableCells.Item("Summenbetrag").ToString()) * _amountFactor), 2, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Reads the sums table by fixed row order (0 = net, 1 = VAT, 2 = gross), so a change in that
    ''' order silently swaps the totals.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim totalNetAmount As Decimal = Math.Round((CDec(_sumTable.Rows(0).TableCells.Item("Summenbetrag").ToString()) * _amountFactor), 2, MidpointRounding.AwayFromZero)
        Dim totalGrossAmount As Decimal = Math.Round((CDec(_sumTable.Rows(2).TableCells.Item("Summenbetrag").ToString()) * _amountFactor), 2, MidpointRounding.AwayFromZero)
        Dim totalVatAmount As Decimal = Math.Round((CDec(_sumTable.Rows(1).TableCells.Item("Summenbetrag").ToString()) * _amountFactor), 2, MidpointRounding.AwayFromZero)
        Dim sumItems As New List(Of ISumItem)
        ' Attaches every parsed item to the invoice-level sum, using the base class's InvoiceItems
        ' collection.
        For Each invoiceItem In InvoiceItems
            sumItems.Add(invoiceItem)
        Next
        Dim sumAmount As ParserSumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.InvoiceLevel, totalNetAmount, totalVatAmount, totalGrossAmount, sumItems)
        Return New List(Of ParserSumAmount) From {sumAmount}
    End Function

    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Return New List(Of ParserAddress) From {_billingAddress}
    End Function

    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        ' The delivery address is a copy of the billing address with the type changed and the name
        ' and street fields trimmed.
        Dim deliveryAddress As ParserAddress = New ParserAddress(AddressTypeEnum.Delivery, _billingAddress.AddressName, _billingAddress.PostalCode, _billingAddress.City, "", "") With {.AdditionalAddressName = _billingAddress.AdditionalAddressName.Trim(), .Address = _billingAddress.Address.Trim()}
        Dim returnAddresses As New List(Of ParserAddress)
        returnAddresses.Add(deliveryAddress)

        Return returnAddresses
    End Function

    ''' <summary>
    ''' Takes the sender from the first line of page one, split on "-" into name, street and "postal
    ''' code city". A hyphen inside any part shifts the fields, and fewer than three parts throws.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDF) As List(Of ParserAddress)
        Dim firstPageFirstLine As String() = currentInvoicePDF.Pages(0).Lines(0).ToString().Split("-"c)
        Dim senderName = firstPageFirstLine(0).Trim
        Dim address = firstPageFirstLine(1).Trim
        ' The first word is the postal code, and the remaining words are joined again as the city.
        ' For "12345 Bad Town" the city is "Bad Town".
        Dim postCodeCity = firstPageFirstLine(2).Trim.Split(" "c)
        Dim postalCode = postCodeCity(0).Trim()
        Dim city = ""
        For i = 1 To postCodeCity.Count - 1
            city &= postCodeCity(i).Trim() & " "
        Next
        'Find First TextItem with a WordList
        Dim vatTextList As List(Of PDFLineItem) = currentInvoicePDF.Pages(0).GetNextPDFLineItemsRight("Id.-Nr.", 0.1D, 0.1D, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        If vatTextList Is Nothing OrElse vatTextList.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
        End If
        Dim vatNo = ""
        For Each vatTextNumberText In vatTextList
            vatNo &= vatTextNumberText.Text & " "
        Next
        Dim senderAddress As ParserAddress = New ParserAddress(AddressTypeEnum.Sender, senderName, postalCode, city.Trim(), "", vatNo.Trim) With {.Address = address}
        Return New List(Of ParserAddress) From {senderAddress}
    End Function


    ''' <summary>
    ''' Reads the recipient block between the sender line and the heading line. Only lines with text
    ''' in the left column are kept, and exactly six such lines must remain.
    ''' </summary>
    Private Function GetBillingAddress() As ParserAddress
        Dim billingName = ""
        Dim billingAdditionalName = ""
        Dim billingStreet = ""
        Dim billingCity = ""
        Dim billingPostalCode = ""
        Dim currentPage = CurrentInvoicePDF.Pages(0)
        If _voucherItem Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.TwoDirect_VoucherTypeWrongMessage)
        End If
        Dim voucherTypeLine = _voucherItem.PDFLine.Index - 1
        ' The left column reaches to three heading widths past the heading's right edge. A heading
        ' at right bound 150 and width 50 gives 300.
        Dim rightBound = _voucherItem.RightBound + _voucherItem.Width * 3
        ' Unlike IsInvoice, this check is case-sensitive and matches "2direct" anywhere in the
        ' first line.
        If Not currentPage.Lines(0).AllItemsTextToString().Contains("2direct") Then
            Throw New ReadInvoiceFailedException(My.Resources.TwoDirect_SenderNameWrongMessage)
        End If
        Dim lineList As New List(Of PDFLine)
        For j = 1 To voucherTypeLine
            Dim numberReceiverItems = currentPage.Lines(j).Items.Where(Function(CurrentItem) CurrentItem.LeftBound < rightBound).ToList()
            If numberReceiverItems IsNot Nothing AndAlso numberReceiverItems.Count > 0 Then
                lineList.Add(currentPage.Lines(j))
            End If
        Next

        Dim lineCount = lineList.Count
        ' The layout is three name lines, then an additional name, then the street, then the
        ' postal code and city. Any other line count is rejected.
        If lineCount = 6 Then

            'first three rows are name 1 -3
            Dim nameList As New List(Of PDFLineItem)
            For i = 0 To 2
                ' Text to the right of the column on the same lines, such as header data, is
                ' excluded again for each part.
                Dim newNameList = lineList(i).Items.Where(Function(CurrentItem) CurrentItem.LeftBound < rightBound).ToList()
                If newNameList IsNot Nothing AndAlso newNameList.Count > 0 Then
                    nameList.AddRange(newNameList)
                End If
            Next

            For Each nameItem In nameList
                billingName &= nameItem.Text & " "
            Next

            'addtionalAddressName
            Dim additionalNameList = lineList(3).Items.Where(Function(CurrentItem) CurrentItem.LeftBound < rightBound).ToList()
            If additionalNameList IsNot Nothing AndAlso additionalNameList.Count > 0 Then
                For Each additionalNameItem In additionalNameList
                    billingAdditionalName &= additionalNameItem.Text & " "
                Next
            End If

            Dim stressList = lineList(4).Items.Where(Function(CurrentItem) CurrentItem.LeftBound < rightBound).ToList()
            If stressList IsNot Nothing AndAlso stressList.Count > 0 Then
                For Each stressItem In stressList
                    billingStreet &= stressItem.Text & " "
                Next
            End If


            'billing postalcode and billingcity 
            Dim index = 0
            ' Handles an optional country prefix. With "D" as a separate item the postal code is
            ' item 1; otherwise index -1 makes it item 0, and the city is the item right after it.
            If lineList(5).Items(index).Text <> "D" Then
                index = -1
            End If
            ' Removes "D" and "-" from a joined prefix, so "D-12345" becomes "12345". Only one
            ' item is taken as the city.
            billingPostalCode = lineList(5).Items(index + 1).Text.Replace("D", "")
            billingPostalCode = billingPostalCode.Replace("-", "")
            billingCity = lineList(5).Items(index + 2).Text
        Else

            Throw New ReadInvoiceFailedException(My.Resources.TwoDirect_InvoiceAddressWrongMessage)

        End If
        Return New ParserAddress(AddressTypeEnum.Billing, billingName.Trim, billingPostalCode, billingCity, "", "") With {.AdditionalAddressName = billingAdditionalName.Trim, .Address = billingStreet.Trim}
    End Function

End Class
