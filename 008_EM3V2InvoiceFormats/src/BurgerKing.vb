' Reads invoices and credit notes in one fixed PDF layout and passes their head data, addresses,
' line items and sums to the PdfParser base class through its overrides. Init fills the cached
' fields that the other overrides read, so it must run before them. Within Init the order matters:
' the header-line index comes first, because the voucher type, invoice number and date are read
' from lines at fixed offsets around it, and only then are the items, tax and per-store tables
' extracted. GetInvoiceItems combines these caches: it resolves each row's tax key in the tax
' table and checks its amount against the store sums. Delivery addresses copy the billing address,
' and amounts written with either comma or point decimals pass through
' ChangeDecimalFormatToGermanFormat before they become Decimal.
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable

Public Class BurgerKing

    Inherits PdfParser


    ''' <summary>
    ''' Used only when reading the store tables, whose amounts put a point before the decimals, so
    ''' "1,234.56" reads as 1234.56; all other amounts go through ChangeDecimalFormatToGermanFormat
    ''' instead.
    ''' </summary>
    Private ReadOnly _numberCulture As Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo("en-US")
    Private _currentFileName As String = "" 'as VoucherFile cannot be used here as Path is not set yet
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.NotSet
    Private _invoiceNo As String = ""
    Private _firstPage As PDFPage = Nothing
    ''' <summary>
    ''' Index on the first page of the line with the head-block captions; the invoice date and
    ''' number are read from the line after it and the voucher type word from the line before it.
    ''' </summary>
    Private _headerLineIndex As Integer = 0
    ''' <summary>
    ''' Set only by GetBillingAddresses when it finds an address, and copied by
    ''' GetDeliveryAddresses, so it is Nothing until then.
    ''' </summary>
    Private _billingAdress As ParserAddress = Nothing
    Private _firstPageItems As List(Of PDFLineItem) = Nothing
    'Positionstabelle
    Private _itemsTable As Table = Nothing
    'Steuertabelle
    Private _taxTable As Table = Nothing
    'Storetabelle
    Private _storeSums As Dictionary(Of String, Decimal)
    ''' <summary>
    ''' Overwritten by GetTaxTable; while it is False, GetTaxRate throws for any non-empty tax key.
    ''' </summary>
    Private _hasTaxTable As Boolean = True
    ''' <summary>
    ''' Set by the store table readers; when it is False, GetStoreNo skips the per-store check and
    ''' returns an empty key with amount 0.
    ''' </summary>
    Private _hasStoreSums As Boolean = False

    ''' <summary>
    ''' Initialises global variables
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As PDF)
        ' The base init runs first so that CurrentInvoicePDF is available to every reader below.
        MyBase.Init(currentFileName, currentPDF)
        Me._currentFileName = currentFileName

        Me._firstPage = Me.CurrentInvoicePDF.Pages(0)
        Me._firstPageItems = Me.FirstPage.AllItems
        ' Must run before the next two calls, which index lines relative to this value; it throws
        ' if the caption line is missing, which stops the whole read.
        Me._headerLineIndex = Me.GetHeaderLineIndex
        Me._voucherType = Me.GetVoucherType()
        Me._invoiceNo = Me.GetInvoiceNo()
        ' All three tables are extracted once here and cached, and their readers also set
        ' _hasTaxTable and _hasStoreSums, which later lookups depend on.
        Me._itemsTable = Me.GetItemsTable
        Me._taxTable = Me.GetTaxTable()
        Me._storeSums = Me.GetStoreInvoiceTable

    End Sub

    Private _InvoiceTypeName As String = "Burger King"
    Protected Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return Me._InvoiceTypeName
        End Get
    End Property

    Private _InvoiceTypeId As Integer = 10
    Protected Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return Me._InvoiceTypeId

        End Get

    End Property

    Private _Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Friend ReadOnly Property Backward() As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return Me._Backward

        End Get
    End Property

    Private _Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return Me._Forward
        End Get
    End Property

    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return Me._firstPage
        End Get
    End Property

    Private _LastPage As PDFPage = Nothing
    Friend ReadOnly Property LastPage As PDFPage
        Get
            Return Me._LastPage
        End Get
    End Property

    ''' <summary>
    ''' Lists the fields this parser supplies, which covers head data, both parties, item and tax
    ''' values, the sum block, performance period, payment method, due date and the sender's phone,
    ''' e-mail and IBAN.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Dim l As New List(Of EM3MappingType)
            l.Add(EM3MappingType.INF_INVOICE_NO)
            l.Add(EM3MappingType.INF_INVOICE_DATE)
            l.Add(EM3MappingType.INF_INVOICE_TOTAL)
            l.Add(EM3MappingType.INF_INVOICE_CURRENCY)
            l.Add(EM3MappingType.INF_INVOICE_TYPE) 'RE / GS
            l.Add(EM3MappingType.INF_RETURN_MEMO)

            'Kreditor (Sender)
            l.Add(EM3MappingType.INF_ORIGINATOR_NAME)
            l.Add(EM3MappingType.INF_ORIGINATOR_ZIP)
            l.Add(EM3MappingType.INF_ORIGINATOR_CITY)
            l.Add(EM3MappingType.INF_ORIGINATOR_NO)
            l.Add(EM3MappingType.INF_ORIGINATOR_TAX_ID)


            'Debitor (Empfänger)
            l.Add(EM3MappingType.INF_RECIPIENT_NAME)
            l.Add(EM3MappingType.INF_RECIPIENT_ZIP)
            l.Add(EM3MappingType.INF_RECIPIENT_CITY)
            l.Add(EM3MappingType.INF_RECIPIENT_NO)
            l.Add(EM3MappingType.INF_RECIPIENT_TAX_ID)

            'Items / Tax
            l.Add(EM3MappingType.ITM_ITEM_TAX_RATE)
            l.Add(EM3MappingType.ITM_ITEM_PRICE_TYPE)
            l.Add(EM3MappingType.ITM_ITEM_PRICE_GROSS)
            l.Add(EM3MappingType.ITM_ITEM_PRICE_NET)
            l.Add(EM3MappingType.ITM_ITEM_DESCRIPTION)
            l.Add(EM3MappingType.ITM_ITEM_STORE_NO)

            'Sum
            l.Add(EM3MappingType.SU1_INFO_SUM_VALUE_VAT)
            l.Add(EM3MappingType.SU1_INFO_SUM_VALUE_GROSS)
            l.Add(EM3MappingType.SU1_INFO_SUM_VALUE_NET)
            l.Add(EM3MappingType.SU1_INFO_SUM_TAX_RATE)
            l.Add(EM3MappingType.INF_INVOICE_SUM_TOTAL)

            l.Add(EM3MappingType.OTH_PERFORMANCE_PERIOD)
            l.Add(EM3MappingType.FIN_PAYMENT_METHOD)
            l.Add(EM3MappingType.FIN_DUE_DATE)

            'Benutzerdefinierte Mappings
            l.Add(EM3MappingType.OTH_ORIGINATOR_PHONE)
            l.Add(EM3MappingType.OTH_ORIGINATOR_EMAIL)
            l.Add(EM3MappingType.OTH_ORIGINATOR_IBAN)

            Return l
        End Get
    End Property

    ''' <summary>
    ''' Checks if the current PDF is an invoice of this type
    ''' </summary>
    ''' <param name="parsedPDF">Current PDF</param>
    ''' <returns>True, if PDF is an invoice of this type, false otherwise</returns>
    Protected Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            ' Only the first line of the first page is examined, and it must contain at least four
            ' items.
            Dim l = parsedPDF.Pages(0).Lines(0).Items
            If l Is Nothing OrElse l.Count < 4 Then
                Return False
            End If

            ' The first four words, trimmed and lower-cased, must match the fixed sender name word
            ' by word; a document where the name is split or joined differently is rejected.
            If Not "burger" = l(0).Text.Trim().ToLower() OrElse
               Not "king" = l(1).Text.Trim().ToLower() OrElse
               Not "europe" = l(2).Text.Trim().ToLower() OrElse
               Not "gmbh" = l(3).Text.Trim().ToLower() Then
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try


        Return True
    End Function

    ''' <summary>
    ''' Extracts the item table, which starts at the caption line "Beschreibung Betrag MwSt." and
    ''' ends at the first of three footer layouts.
    ''' </summary>
    Public Function GetItemsTable() As Table
        'Positionstabelle 1

        Dim result As Table = Nothing

        'Begin Element Tabelle suchen
        Dim beginSequences = New List(Of TableTerminationSequence)
        ' Exact-text match, so the caption words must appear exactly as given.
        beginSequences.Add(Me.CreateTableTerminationSequence(New String() {"Beschreibung", "Betrag", "MwSt."}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ExactText, False))


        'Terminierungssequenzen setzen:
        'Terminierungssequenz: r1
        Dim r1_1 = New TableSequenceLine({"Bruttobetrag"}.ToList(), TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument)

        ' First end layout: three consecutive lines, "Bruttobetrag", then "Faelligkeitsdatum" with
        ' "Steuer", then "Nettobetrag".
        Dim lines1_1 = New List(Of TableSequenceLine)
        lines1_1.Add(r1_1)
        lines1_1.Add(New TableSequenceLine({"Faelligkeitsdatum", "Steuer"}.ToList(), TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument))
        Dim r1 = New TableSequenceLine({"Nettobetrag"}.ToList(), TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument)
        lines1_1.Add(r1)
        Dim terminationSequence As New TableTerminationSequence(lines1_1, False)

        'Terminierungssequenz: r3
        Dim r3_1 = New TableSequenceLine({"Bruttobetrag"}.ToList(), TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument)

        ' Second end layout: the same three lines, but the middle line has only "Steuer" and no
        ' due date.
        Dim lines1_3 = New List(Of TableSequenceLine)
        lines1_3.Add(r3_1)
        lines1_3.Add(New TableSequenceLine({"Steuer"}.ToList(), TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument))
        Dim r3 = New TableSequenceLine({"Nettobetrag"}.ToList(), TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument)
        lines1_3.Add(r3)
        Dim terminationsequence_3 As New TableTerminationSequence(lines1_3, False)


        ' Third end layout: the fixed legal sentence that older documents print under the items.
        Dim endSequences = New List(Of TableTerminationSequence)

        'Variante neu 1/3 mit Faelligkeitsdatum und Steuer und Doppel-Header
        endSequences.Add(terminationSequence)
        'Variante neu 2/3 ohne Faelligkeitsdatum mit Steuer
        endSequences.Add(terminationsequence_3)
        'Variante neu 3/3 "alter Classic"
        endSequences.Add(Me.CreateTableTerminationSequence(New String() {"Marketing", "und", "Royalty-Rechnungen", "erfolgen", "im", "Namen", "und", "auf", "Rechnung", "der"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ExactText, False))



        'Tabellenspaltendefinitionen
        Dim columns = New List(Of PDFTable.TableColumnDescription)
        'Beschreibung Spalte
        columns.Add(New PDFTable.TableColumnDescription("Beschreibung", 25, 300, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        'Betrag Spalte
        columns.Add(New PDFTable.TableColumnDescription("Betrag", 310, 430, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        'MwSt. Spalte
        columns.Add(New PDFTable.TableColumnDescription("MwSt.", 450, 520, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        'Tabellendefinition
        Dim tableDefinition As New PDFTable.TableDescription("Positionstabelle", beginSequences, endSequences, columns)

        ' Columns are cut by horizontal position: text from 25 to 300 is the description, 310 to
        ' 430 the amount and 450 to 520 the tax key, so a layout shift outside these bands moves
        ' values into the wrong column.
        Try
            'Tabelle abrufen
            Dim table1 = Me.CurrentInvoicePDF.GetTable(tableDefinition)
            result = table1

        Catch ex As Exception
            ' Any reader failure is rethrown as ReadInvoiceFailedException, with the inner message
            ' and stack trace added to the text.
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Extracts the table that maps each tax key to its percentage; it starts at the exact caption
    ''' "MwSt % Betrag Steuer" and ends at a line containing "TOTAL".
    ''' </summary>
    Private Function GetTaxTable() As Table
        Dim result As Table = Nothing

        Dim l1_1 As List(Of String) = New List(Of String)
        l1_1.Add("MwSt")
        l1_1.Add("%")
        l1_1.Add("Betrag")
        l1_1.Add("Steuer")

        Dim r1_1 = New TableSequenceLine(l1_1, TableSequenceLine.TableTerminationSequenceSearchMode.ExactText)
        Dim begin As New List(Of TableSequenceLine)
        begin.Add(r1_1)
        Dim beginSeq As New TableTerminationSequence(begin, False)
        Dim beginningSeqs = New List(Of TableTerminationSequence)
        beginningSeqs.Add(beginSeq)

        Dim l2_1 = New List(Of String)
        l2_1.Add("TOTAL")
        Dim r2_1 = New TableSequenceLine(l2_1, TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument)
        Dim end1 = New List(Of TableSequenceLine)
        end1.Add(r2_1)
        Dim endSeq = New TableTerminationSequence(end1, True)
        Dim endingSeqs = New List(Of TableTerminationSequence)
        endingSeqs.Add(endSeq)


        'Tabellenspaltendefinitionen
        Dim columns = New List(Of PDFTable.TableColumnDescription)
        'MwSt Spalte
        columns.Add(New PDFTable.TableColumnDescription("MwSt", 90, 150, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        'Prozent Spalte
        columns.Add(New PDFTable.TableColumnDescription("Percent", 160, 250, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        ' The "Betrag" and "Steuer" columns are read but not used; GetTaxRate uses only the key in
        ' "MwSt" and the rate in "Percent".
        columns.Add(New PDFTable.TableColumnDescription("Betrag", 260, 420, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        columns.Add(New PDFTable.TableColumnDescription("Steuer", 430, 500, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        'Tabellendefinition
        Dim tableDefinition As New PDFTable.TableDescription("Steuersatztabelle", beginningSeqs, endingSeqs, columns)

        Try
            Dim t = Me.CurrentInvoicePDF.GetTable(tableDefinition)
            result = t
            ' A table with just one row counts as having no tax rows, so _hasTaxTable is True only
            ' from two rows upward.
            If t.Rows.Count > 1 Then
                Me._hasTaxTable = True
            Else
                Me._hasTaxTable = False
            End If
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns two files. The source invoice itself and a second table file
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)

        ' Both entries carry the same file name; one is typed as the invoice and the other as an
        ' additional PDF.
        Dim result As New List(Of VoucherFile)
        Dim f As New VoucherFile(EM3Invoice.VoucherFileTypes.Invoice, IO.Path.GetFileName(Me._currentFileName))

        result.Add(f)


        Dim itemsFile As New VoucherFile(EM3Invoice.VoucherFileTypes.AdditionalPDF, IO.Path.GetFileName(Me._currentFileName))
        result.Add(itemsFile)

        Return result

    End Function

    ''' <summary>
    ''' Gets the index of the line containing the headers for items table
    ''' </summary>
    Private Function GetHeaderLineIndex() As Integer
        ' Starts at -1 so that the check below can tell whether a caption line was found.
        Dim result As Integer = -1

        ' The caption line is matched by its full text in either German or English; the first
        ' match wins.
        For Each l In Me.CurrentInvoicePDF.Pages(0).Lines
            If l.ToString() = "Konto Nr. Rechnungsdatum Beleg Nr. Seite" _
                Or l.ToString = "Account No. Tax Point Invoice No. Due Date Page" Then
                result = l.Index
                Exit For
            End If
        Next

        ' Without the caption line no field position is known, so reading stops with an error.
        If result < 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoStringNotFoundMessage)
        End If

        Return result

    End Function

    Private Function GetInvoiceDate() As String
        ' Reads the second item of the line below the captions, which lines up with
        ' "Rechnungsdatum" in the German caption.
        Dim positionDate As Integer = Me._headerLineIndex + 1
        Dim result = Me.FirstPage.Lines(positionDate).Items(1).Text
        Return result
    End Function

    Private Function GetInvoiceNo() As String
        Dim result As String = ""

        Dim positionInvoiceNo As Integer = Me._headerLineIndex + 1

        ' The third item of the same line lines up with "Beleg Nr."; an index error here
        ' propagates out of Init.
        result = Me.FirstPage.Lines(positionInvoiceNo).Items(2).Text


        Return result
    End Function

    Private Function GetVoucherType() As VoucherTypeEnum
        Dim result As VoucherTypeEnum = VoucherTypeEnum.NotSet
        ' The voucher type word is expected as the first item of the line just above the captions.
        Dim positionSingsBefore As Integer = Me._headerLineIndex - 1

        Dim s As String = Me.FirstPage.Lines(positionSingsBefore).Items(0).Text.Trim.ToLower
        ' The comparison is lower-cased, so "Rechnung" and "RECHNUNG" both give Invoice.
        Select Case s
            Case "rechnung"
                result = VoucherTypeEnum.Invoice
            Case "gutschrift"
                result = VoucherTypeEnum.CreditNote
            Case Else
                ' Any other word stops the read, and the unrecognised word is appended to the
                ' message.
                Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceTypeUnknownMessage & s)
        End Select


        Return result
    End Function

    Private Function GetCurrencyID() As String
        Dim result As String = ""
        ' Collects items to the right of "Nettobetrag"; if none are found, there is no currency
        ' and reading stops.
        Dim l As List(Of PDFLineItem) = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("Nettobetrag", 5, 5, False, Me.Forward)

        If l Is Nothing OrElse l.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.BurgerKing_NetSumNotFoundMessage)
        End If

        ' The currency is the first item that does not parse as a number once commas and points
        ' are removed: for "1.234,56" and "EUR", "123456" parses and is skipped, and "EUR" is
        ' returned. If every item is numeric, the result stays "".
        For Each item In l
            Try
                Dim i As Decimal = CType(item.Text.Replace(",", "").Replace(".", ""), Decimal)
            Catch ex As Exception
                result = item.Text
                Exit For
            End Try
        Next

        Return result
    End Function

    Private Function GetPaymentMethodID() As PaymentMethodEnum

        Dim result As PaymentMethodEnum = PaymentMethodEnum.NotSet


        Dim found = True

        ' The payment method is read from the words after the first "Regulierung" in the document;
        ' if that word is missing, the result stays NotSet.
        Dim paymentItem As PDFLineItem = Me.CurrentInvoicePDF.SearchFirstWordItem("Regulierung", False, Me.Forward)

        If paymentItem Is Nothing Then
            found = False
        End If
        If found Then
            Dim l = paymentItem.PDFLine
            Dim i = l.Index
            ' The words of the following line are included too, so the method may be printed on
            ' the line below its label.
            Dim n = paymentItem.PDFLine.PDFPage.Lines(i + 1).Items
            Dim il = l.Items

            il.AddRange(n)

            ' The first known keyword wins; a bank transfer is recognised but deliberately mapped
            ' to NotSet.
            For Each li In il
                Dim t = li.Text.Trim.ToLower
                Select Case t
                    Case "bankeinzug"
                        result = PaymentMethodEnum.PayPerDebitNote
                        Exit For
                    Case "überweisung"
                        result = PaymentMethodEnum.NotSet
                        Exit For
                    Case "kreditkarte"
                        result = PaymentMethodEnum.PayPerCreditCard
                        Exit For
                End Select

            Next


        End If


        Return result

    End Function

    Private Function GetStoreInvoiceTable() As Dictionary(Of String, Decimal)

        ' Tries the German store table layout first and falls back to the English one only if the
        ' first yields an empty dictionary; the English attempt then also sets _hasStoreSums to
        ' its own outcome.
        Dim result = GetStoreInvoiceTableV1()
        If Not result.Any Then
            result = GetStoreInvoiceTableV2()
        End If
        Return result

    End Function

    ''' <summary>
    ''' Builds a map from store number to amount; the keys are the number printed through Int32, so
    ''' "00421" is stored as "421".
    ''' </summary>
    Private Function GetStoreInvoiceTableV1() As Dictionary(Of String, Decimal)

        'Begin Element Tabelle suchen
        Dim beginSequences = New List(Of TableTerminationSequence)
        ' Two caption variants are accepted, with and without a "Nettobetrag" column; they match
        ' by argument rather than exact text.
        Dim RestaurantNameV = Me.CreateTableTerminationSequence(New String() {"Restaurant", "Name",
                                                                              "BK", "No.",
                                                                              "Ertragsart",
                                                                              "Betrag", "%", "Schtzg."},
                                                                PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument, False)

        Dim NetInvoiceSum = Me.CreateTableTerminationSequence(New String() {"Restaurant", "Name",
                                                                            "BK", "No.",
                                                                            "Nettobetrag", "Ertragsart", "Betrag", "%", "Schtzg."},
                                                              PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument, False)

        beginSequences.Add(RestaurantNameV)
        beginSequences.Add(NetInvoiceSum)

        Dim endSequences = New List(Of TableTerminationSequence)

        endSequences.Add(Me.CreateTableTerminationSequence(New String() {"Marketing", "und", "Royalty-Rechnungen", "erfolgen", "im", "Namen", "und", "auf", "Rechnung", "der"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument, False))
        ' The table also ends where a second caption block starts, so only the rows of the first
        ' block are read.
        endSequences.Add(Me.CreateTableTerminationSequence(New String() {"BURGER", "KING", "BETEILIGUNGS",
                                                           "No.",
                                                           "Nettobetrag",
                                                           "Ertragsart",
                                                           "Betrag", "%", "Schtzg."},
                                                           PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument, False))


        'Storeposition aufbereiten

        'Tabellenspaltendefinitionen
        Dim columns = New List(Of PDFTable.TableColumnDescription)
        'Restaurantname Spalte
        columns.Add(New PDFTable.TableColumnDescription("RestaurantName", 25, 135, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        'Rest. No.-Spalte
        columns.Add(New PDFTable.TableColumnDescription("BKNo.", 140, 190, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        'Nettobetrag
        columns.Add(New PDFTable.TableColumnDescription("Nettobetrag", 200, 260, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        'Ertragsart Spalte
        columns.Add(New PDFTable.TableColumnDescription("Ertragsart", 270, 325, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        'Betrag Spalte
        columns.Add(New PDFTable.TableColumnDescription("Betrag", 335, 400, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        ' Only "BKNo." and "Betrag" are used below; the other columns give the cut points so their
        ' text does not spill into these two.
        columns.Add(New PDFTable.TableColumnDescription("Percent", 430, 470, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columns.Add(New PDFTable.TableColumnDescription("Schtzg.", 480, 520, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        'Tabellendefinition
        Dim tableDefinition As New PDFTable.TableDescription("StoreTabelle", beginSequences, endSequences, columns)

        Try
            Dim t = Me.CurrentInvoicePDF.GetTable(tableDefinition)

            ' Rows.Count is used as a Boolean, so any non-zero count is True.
            If t IsNot Nothing AndAlso t.Rows.Count Then

                Me._hasStoreSums = True

                ' Rows whose store number is missing or not numeric, such as subtotal lines, are
                ' dropped. A store number that appears twice makes ToDictionary throw, and the
                ' Catch below turns that into a read failure, as it does for an amount that does
                ' not parse in en-US format.
                Return t.Rows.Where(Function(cr)
                                        Return cr.TableCells.Item("BKNo.") IsNot Nothing AndAlso IsNumeric(cr.TableCells.Item("BKNo.").ToString)
                                    End Function).ToDictionary(Function(k) Convert.ToInt32(k.TableCells.Item("BKNo.").ToString).ToString, Function(v) Convert.ToDecimal(v.TableCells.Item("Betrag").ToString, Me._numberCulture))

            Else
                Me._hasStoreSums = False
            End If


        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

        ' Reached when no table or no rows were found; the empty result makes GetStoreInvoiceTable
        ' try the English layout.
        Return New Dictionary(Of String, Decimal)

    End Function
    ''' <summary>
    ''' English-caption variant with only two columns, the store number at 33 to 80 and the amount
    ''' at 400 to 470.
    ''' </summary>
    Private Function GetStoreInvoiceTableV2() As Dictionary(Of String, Decimal)

        'Begin Element Tabelle suchen
        Dim beginSequences = New List(Of TableTerminationSequence)
        Dim RestaurantNo = Me.CreateTableTerminationSequence(New String() {"REST.NO.",
                                                                              "REV.TYPE", "BASE",
                                                                              "TYPE", "BILLING",
                                                                              "BASE",
                                                                              "REV",
                                                                              "RATE"},
                                                                PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument, False)

        beginSequences.Add(RestaurantNo)

        Dim endSequences = New List(Of TableTerminationSequence)

        endSequences.Add(Me.CreateTableTerminationSequence(New String() {"Marketing", "und", "Royalty-Rechnungen", "erfolgen", "im", "Namen", "und", "auf", "Rechnung", "der"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.MatchingArgument, False))


        'Storeposition aufbereiten

        'Tabellenspaltendefinitionen
        Dim columns = New List(Of PDFTable.TableColumnDescription)
        'Rest. No.-Spalte
        columns.Add(New PDFTable.TableColumnDescription("No", 33, 80, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        'Betrag Spalte
        columns.Add(New PDFTable.TableColumnDescription("Betrag", 400, 470, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        'Tabellendefinition
        Dim tableDefinition As New PDFTable.TableDescription("StoreTabelle", beginSequences, Nothing, columns)
        ' No end sequence is given, so the table is closed by the bottom of the page.
        tableDefinition.PageLowerBoundAsTableEndAllowed = True
        Try
            Dim t = Me.CurrentInvoicePDF.GetTable(tableDefinition)
            'stores als table auswerten

            If t IsNot Nothing AndAlso t.Rows.Count Then

                Me._hasStoreSums = True

                'store auswerten
                Return t.Rows.Where(Function(cr)
                                        ' The same numeric filter, Int32 key normalisation and
                                        ' en-US amount parsing as the German variant apply.
                                        Return cr.TableCells.Item("No") IsNot Nothing AndAlso IsNumeric(cr.TableCells.Item("No").ToString)
                                    End Function).ToDictionary(Function(k) Convert.ToInt32(k.TableCells.Item("No").ToString).ToString, Function(v) Convert.ToDecimal(v.TableCells.Item("Betrag").ToString, Me._numberCulture))

            Else
                Me._hasStoreSums = False
            End If


        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Return New Dictionary(Of String, Decimal)

    End Function
    ''' <summary>
    ''' Finds which store an item row belongs to by looking for a store number among the words of
    ''' its description.
    ''' </summary>
    Private Function GetStoreNo(description As String) As KeyValuePair(Of String, Decimal)

        If Me._hasStoreSums Then

            ' Splits on single spaces only, so a number joined to punctuation, such as "421,", is
            ' not found.
            Dim descritpionParts = description.Split(" "c)

            For Each s In descritpionParts

                ' Tokens are compared as written, so "0421" in a description does not match the
                ' normalised key "421".
                If IsNumeric(s) AndAlso Me._storeSums.ContainsKey(s) Then
                    Return New KeyValuePair(Of String, Decimal)(s, Me._storeSums(s))
                End If

            Next

            ' When store sums exist, every item must name one of those stores, or reading stops.
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.BurgerKing_NoStorePositionFoundMessage, description))

        End If
        ' Without store sums, an empty key and 0 are returned, and GetInvoiceItems skips its
        ' amount check for a value of 0.
        Return New KeyValuePair(Of String, Decimal)("", 0)

    End Function

    ''' <summary>
    ''' Returns the horizontal limit for address text; items at or right of it belong to the
    ''' right-hand column and are left out of the billing address.
    ''' </summary>
    Private Function GetRightBoundBillingAddress() As Decimal
        Dim found = True
        ' Default limit used when the anchor words are not found.
        Dim result As Decimal = 500
        Dim leftBound1 As PDFLineItem = Me.FirstPage.SearchFirstWordItem("Bitte", False, Me.Forward)
        Dim leftBound2 As PDFLineItem = Me.FirstPage.SearchFirstWordItem("sämtlichen", False, Me.Forward)
        Dim leftBound3 As PDFLineItem = Me.FirstPage.SearchFirstWordItem("Schriftverkehr", False, Me.Forward)
        If leftBound1 Is Nothing OrElse leftBound2 Is Nothing OrElse leftBound3 Is Nothing Then
            found = False
        End If

        If found Then
            ' The left edge of "Bitte" is used only when all three anchor words sit on the same
            ' line, which identifies the instruction text beside the address.
            If leftBound1.PDFLine.Index = leftBound2.PDFLine.Index AndAlso
               leftBound1.PDFLine.Index = leftBound3.PDFLine.Index Then
                result = leftBound1.Left
            End If
        End If
        Return result
    End Function

    Private Function GetPhoneNumber() As String

        Dim result As String = ""
        Dim found = True
        ' Searches backward and uses the first item containing "Telefon" as the label.
        Dim phoneItems As List(Of PDFLineItem) = Me.FirstPage.SearchContainingItems("Telefon", False, Me.Backward)

        If phoneItems Is Nothing OrElse phoneItems.Count = 0 Then
            found = False
        End If

        If found Then
            Dim stringSearch As String = phoneItems(0).Text
            ' The items to the right of the label are joined without separators, stopping at a
            ' "Telefax" label printed on the same line.
            Dim numberItems = Me.FirstPage.GetNextPDFLineItemsRight(stringSearch, Me.Backward)
            Dim phoneNumber = ""
            For Each numberItem In numberItems

                If numberItem.Text.Trim.ToLower.Contains("telefax") Then
                    Exit For
                End If
                phoneNumber = phoneNumber & numberItem.Text
            Next

            result = phoneNumber

        End If
        Return result
    End Function

    Private Function GetEMail() As String

        Dim found = True

        Dim result As String = ""

        Try
            ' Takes only the first item right of "E-Mail:"; any reader failure leaves the result
            ' empty.
            Dim mailItems = Me.FirstPage.GetNextPDFLineItemsRight("E-Mail:")
            If mailItems Is Nothing OrElse mailItems.Count = 0 Then
                found = False
            End If

            If found Then
                result = result & mailItems(0).Text
            End If
        Catch ex As Exception

        End Try


        Return result

    End Function

    Private Function GetIBAN() As String

        Dim found = True

        Dim result As String = ""

        ' Takes only the first item right of "IBAN:"; unlike the e-mail reader, failures here are
        ' not caught.
        Dim ibanItems = Me.FirstPage.GetNextPDFLineItemsRight("IBAN:")
        If ibanItems Is Nothing OrElse ibanItems.Count = 0 Then
            found = False
        End If

        If found Then
            result = ibanItems(0).Text
        End If
        Return result
    End Function

    ''' <summary>
    ''' Translates an item row's tax key into a percentage by looking it up in the cached tax table.
    ''' </summary>
    Private Function GetTaxRate(conversionKey As String) As Decimal
        Dim taxtable = Me._taxTable

        Dim result As Decimal = 0
        Dim found = True

        ' An empty key means the row is untaxed, and the result stays 0.
        If conversionKey = "" Then
            found = False
        End If

        If Not Me._hasTaxTable Then
            found = False
        End If

        ' A key with no tax table to resolve it is a read failure.
        If conversionKey <> "" AndAlso Not Me._hasTaxTable Then
            Throw New ReadInvoiceFailedException(My.Resources.BurgerKing_NoRuleForKeyMessage & conversionKey)
        End If

        If found Then
            Try
                ' The key must equal the "MwSt" cell exactly, without trimming.
                Dim r = taxtable.Rows.Where(Function(CurrentRow)
                                                Return CurrentRow.TableCells.Item("MwSt") IsNot Nothing _
                                            AndAlso CurrentRow.TableCells.Item("MwSt").ToString = conversionKey
                                            End Function).ToList


                If r Is Nothing OrElse r.Count <> 1 Then
                    Throw New ReadInvoiceFailedException(My.Resources.BurgerKing_NoRuleForKeyMessage & conversionKey)
                Else
                    ' The percent sign is removed and a point becomes a comma, so "19.00%" becomes
                    ' "19,00" before the Decimal conversion; a failure in the lookup or the
                    ' conversion leaves the result at 0.
                    result = CDec(r(0).TableCells.Item("Percent").ToString.Trim.Replace("%", "").Replace(".", ","))

                End If

            Catch ex As Exception
            End Try
        End If


        Return result

    End Function

    ''' <summary>
    ''' Reads the recipient block between the "Rechnung … für:" line and the head captions, keeping
    ''' only text left of the column limit.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Dim result As List(Of ParserAddress)
        Dim found = True
        result = New List(Of ParserAddress)

        Dim leftBound = Me.GetRightBoundBillingAddress

        Dim [set] = False

        'Startzeile für Anschrift ermitteln
        Dim startIndex As Integer = 0
        ' The start is the first line where "für:" follows "rechnung" on the same line; the flag
        ' is reset for each line, so the two words cannot be split across lines. If no such line
        ' exists, startIndex stays 0.
        For Each l In Me.FirstPage.Lines
            If [set] Then
                Exit For
            End If
            Dim breaker = False
            For Each i In l.Items
                If breaker AndAlso i.Text.Trim.ToLower = "für:" Then
                    startIndex = i.PDFLine.Index
                    [set] = True
                    Exit For
                End If
                If i.Text.Trim.ToLower = "rechnung" Then
                    breaker = True
                End If
            Next
        Next

        ' At least three lines between start and captions are required; with fewer, no address is
        ' returned and _billingAdress stays Nothing.
        Dim lineCount As Integer = Me._headerLineIndex - startIndex
        If lineCount <= 2 Then
            found = False
        End If

        If found Then
            Dim adressStartLine As Integer = startIndex + 1
            Dim adressEndLine As Integer = Me._headerLineIndex - 2
            Dim result2 As Integer = adressEndLine - adressStartLine + 1


            Dim name1 As String = ""
            ' Only items left of the limit are used, so text from the right-hand column on the
            ' same line is dropped.
            For Each i As PDFLineItem In Me.FirstPage.Lines(adressStartLine).Items
                If i.Left < leftBound Then
                    name1 &= i.Text & " "
                End If
            Next

            ' The postal line's first item goes into the slot that the delivery copy reads back as
            ' PostalCode, and the remaining items go into the City slot. The column limit is not
            ' applied to this line.
            Dim name2 As String = Me.FirstPage.Lines(adressEndLine).Items(0).Text
            Dim name2a As String = ""
            For i As Integer = 1 To Me.FirstPage.Lines(adressEndLine).Items.Count - 1
                name2a &= Me.FirstPage.Lines(adressEndLine).Items(i).Text & " "

            Next

            ' The tax number and VAT slots are left empty, because the recipient block does not
            ' carry them.
            Dim debit = New ParserAddress(AddressTypeEnum.Debitor, name1, name2, name2a, "", "")

            Dim addressline As String = ""
            Dim addressLineIndex As Integer = adressEndLine - 1
            For Each i As PDFLineItem In Me.FirstPage.Lines(addressLineIndex).Items
                If i.Left < leftBound Then
                    addressline &= i.Text & " "
                End If
            Next

            'Leerräume dazwischen greifen
            Dim name2c As String = ""

            ' Everything between the name line and the street line is joined into the additional
            ' name, so the block can have any number of middle lines.
            For i As Integer = adressStartLine + 1 To addressLineIndex - 1
                For Each i1 As PDFLineItem In Me.FirstPage.Lines(i).Items
                    If i1.Left < leftBound Then
                        name2c = name2c & i1.Text & " "
                    End If

                Next
            Next


            debit.AdditionalAddressName = name2c
            debit.Address = addressline
            Me._billingAdress = debit

            result.Add(debit)
        End If

        Return result
    End Function

    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        ' Copies the billing address field by field; this needs GetBillingAddresses to have found
        ' an address first, because _billingAdress is dereferenced without a check.
        Dim result As New List(Of ParserAddress)

        'Alternativ können hier auch Lieferadressen für den Empfänger definiert werden
        Dim debit = New ParserAddress(AddressTypeEnum.Delivery, Me._billingAdress.AddressName, Me._billingAdress.PostalCode, Me._billingAdress.City, Me._billingAdress.TaxNumber, Me._billingAdress.VATID)

        debit.Address = Me._billingAdress.Address
        debit.AdditionalAddressName = Me._billingAdress.AdditionalAddressName

        result.Add(debit)
        Return result
    End Function

    Protected Overrides Function GetHeadInformation() As HeadInformation

        'Rechnungskopf auswerten
        Dim invoiceDate As Date = New Date(1, 1, 1)
        ' Kept outside the Try so that the error message can include the raw text that failed to
        ' parse.
        Dim strInvDate = ""
        Dim currencyID As String
        Dim paymentMethod As PaymentMethodEnum

        'Rechnungsdatum

        Try
            strInvDate = GetInvoiceDate()

            Dim slashIndex As Integer = -1
            slashIndex = strInvDate.IndexOf("/")

            ' An index of -1 (no slash) or 0 sends the text to the culture-dependent Date
            ' conversion, for example for "15.03.2024".
            If slashIndex >= -1 AndAlso slashIndex <= 0 Then
                'Datum ohne Schrägstrich, z.B. im Format dd.MM.yyyy
                invoiceDate = CType(strInvDate, Date)
            Else
                'Datum ist im Format MM/dd/yyyy vorhanden
                Dim mon As Integer = CType(strInvDate.Substring(3, 2), Integer)
                ' In the slash format the first two digits end up as the month argument and the
                ' next two as the day argument, so "03/15/2024" gives 15 March 2024.
                Dim day As Integer = CType(strInvDate.Substring(0, 2), Integer)
                Dim year As Integer = CType(strInvDate.Substring(6, 4), Integer)
                invoiceDate = New Date(year, day, mon)
            End If
        Catch ex As Exception
            'Typischerweise trifft die Exception hier zu, wenn
            'kein Datum übergeben wird.

            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_ConversionToDateWrongMessage, strInvDate))
        End Try

        ' Runs outside the Try; a missing net amount line throws its own error from GetCurrencyID.
        currencyID = Me.GetCurrencyID


        Dim result As HeadInformation

        Dim c As CurrencyEnum = CurrencyEnum.NotSet
        ' Only "EUR" is recognised; any other currency text, including "", leaves the currency
        ' NotSet.
        Select Case currencyID
            Case "EUR"
                c = CurrencyEnum.EUR
        End Select

        result = New HeadInformation(Me._invoiceNo, invoiceDate, c, Me._voucherType)

        'Payment information
        paymentMethod = Me.GetPaymentMethodID

        ' The payment method is attached after construction; a missing "Regulierung" line leaves
        ' it NotSet.
        result.PaymentMethodID = paymentMethod
        Return result

    End Function

    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)

        'Rechnungspositionen aus der Positionstabelle lesen


        Dim result As New List(Of ParserInvoiceItem)
        ' Positions are numbered from 1 in the order of the table rows.
        Dim posCount = 1

        ' For each row, the amount is normalised to comma decimals and converted to Decimal; a
        ' value that fails to parse throws out of this method unwrapped.
        For Each r As PDFTable.TableRow In Me._itemsTable.Rows

            'Betrag

            Dim c = CType(ChangeDecimalFormatToGermanFormat(r.TableCells.Item("Betrag").ToString.Trim), Decimal)

            'Steuersatz ermitteln
            Dim itaxRate As Decimal = 0
            Dim taxRateString As String = ""
            ' The tax key cell can be absent, and a blank key means rate 0.
            If r.TableCells.Item("MwSt.") IsNot Nothing Then
                taxRateString = r.TableCells.Item("MwSt.").ToString
            End If


            ' The item is built with the amount as net and the amount times (1 + rate/100) as
            ' gross, so 100 at 19 gives 119.
            If taxRateString.Trim() <> "" Then
                itaxRate = Me.GetTaxRate(taxRateString)
            End If

            'Artikel eintragen

            Dim i = New ParserInvoiceItem(posCount, itaxRate, c, c * (1 + (itaxRate / 100)), True)

            Dim desc As String = ""
            ' A missing description cell leaves desc empty, which GetStoreNo then rejects when
            ' store sums exist.
            Try
                desc = r.TableCells.Item("Beschreibung").ToString
            Catch ex As Exception

            End Try

            ' The store number found in the description becomes the item's store number.
            Dim storeKVP As KeyValuePair(Of String, Decimal) = Me.GetStoreNo(desc)
            ' A row's net amount must equal its store's table amount exactly: 250.00 against a
            ' store sum of 249.99 stops the read, and a store sum of 0 skips the check.
            If storeKVP.Value <> 0 AndAlso c - storeKVP.Value <> 0 Then

                Throw New ReadInvoiceFailedException(My.Resources.BurgerKing_SumDifferenceMessage & storeKVP.Key)
            End If
            i.ArticleDescription = desc
            i.InvoiceItemStoreNo = storeKVP.Key

            result.Add(i)
            posCount += 1

        Next


        Return result

    End Function

    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim result As New List(Of PerformancePeriod)

        'Leistungszeitraum ist das Rechnungsdatum

        Dim strInvDate As String = Me.GetInvoiceDate

        ' Uses the same two date formats as GetHeadInformation, and any parse failure becomes a
        ' read failure quoting the raw text.
        Try
            Dim invoiceDate As New Date
            Dim slashIndex As Integer = -1
            slashIndex = strInvDate.IndexOf("/")

            If slashIndex >= -1 AndAlso slashIndex <= 0 Then
                'Datum ohne Schrägstrich, z.B. im Format dd.MM.yyyy
                invoiceDate = CType(strInvDate, Date)
            Else
                'Datum ist im Format MM/dd/yyyy vorhanden
                Dim mon As Integer = CType(strInvDate.Substring(3, 2), Integer)
                Dim day As Integer = CType(strInvDate.Substring(0, 2), Integer)
                Dim year As Integer = CType(strInvDate.Substring(6, 4), Integer)
                invoiceDate = New Date(year, day, mon)
            End If


            ' The period covers one day, starting and ending on the invoice date.
            Dim p = New PerformancePeriod(invoiceDate, invoiceDate)
            result.Add(p)

        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_ConversionToDateWrongMessage & strInvDate)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Builds the single sender address from the first three lines of page one, with the tax
    ''' identifier read in a way that depends on the layout.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDF) As List(Of ParserAddress)
        Dim found = True

        Dim result As New List(Of ParserAddress)


        Dim positionRegistered As Boolean = True
        ' A "Registered" word above the head captions marks the layout in which the identifier
        ' follows "No:"; one found at or below the captions is ignored.
        Dim registered As PDFLineItem = Me.FirstPage.SearchFirstWordItem("Registered", False, Me.Forward)
        If registered Is Nothing Then
            positionRegistered = False
        End If

        If positionRegistered AndAlso registered.PDFLine.Index >= Me._headerLineIndex Then
            positionRegistered = False
        End If

        Dim postAddressSender = ""
        For Each item In Me.FirstPage.Lines(0).Items
            postAddressSender &= item.Text & " "
        Next

        Dim addressSender1 = ""
        For Each item In Me.FirstPage.Lines(1).Items
            addressSender1 &= item.Text & " "
        Next

        Dim addressSender2 = ""
        Dim addressSender3 = ""
        Dim vatIDNo = ""
        Dim TaxID = ""
        Dim phoneNo = Me.GetPhoneNumber()
        Dim mailAdress = Me.GetEMail()
        Dim iban = Me.GetIBAN()

        If positionRegistered Then
            If positionRegistered = found Then
                Dim registeredLineIndex = registered.PDFLine.Index

                '2. Zeile der Adresse des Senders (Zeile 2)
                Dim akk = True

                ' Items are joined without spaces until the first one that converts to Integer,
                ' and that item is included; everything after it goes into the third part. For
                ' "12345" then "City", the parts are "12345" and "City".
                For Each sitem In Me.FirstPage.Lines(2).Items
                    If akk Then
                        addressSender2 &= sitem.Text
                        Try
                            Dim b1 = CType(sitem.Text, Integer)
                            akk = False 'Wenn eine Zahl eingelesen werden kann, wird nichts mehr gemacht.
                        Catch ex As Exception
                            'Wenn kein Integer umgewandelt werden kann, ist es Teil der Straße und wird dann eingelesen
                        End Try
                    Else
                        addressSender3 &= sitem.Text
                    End If
                Next

                Dim defaults As Boolean = True
                Try
                    ' A "No:" value is taken only if it appears above the head captions, so a
                    ' number label inside the item area is ignored.
                    Dim customerNumber = Me.FirstPage.GetNextPDFLineItemsRight("No:")

                    If customerNumber Is Nothing OrElse customerNumber.Count = 0 OrElse customerNumber(0).PDFLine.Index >= Me._headerLineIndex Then
                        defaults = False
                    End If

                    'VATID initialisieren
                    If defaults Then
                        vatIDNo = customerNumber(0).Text
                    End If


                Catch ex As Exception

                End Try

                TaxID = ""


            End If
        Else

            addressSender2 = Me.FirstPage.Lines(2).Items(0).Text

            For akkCount As Integer = 1 To Me.FirstPage.Lines(2).Items.Count - 1
                addressSender3 &= Me.FirstPage.Lines(2).Items(akkCount).Text
            Next

            Try

                ' The label is searched with a leading middle-dot character, the way it is printed
                ' in this layout.
                Dim taxIDItems As List(Of PDFLineItem) = Me.FirstPage.GetNextPDFLineItemsRight(Chr(183) & "UST-IDNR.")

                If taxIDItems IsNot Nothing AndAlso taxIDItems.Count > 0 Then

                    For Each taxIDItem In taxIDItems
                        ' Items right of the label are collected up to the first one containing
                        ' "steuer", so a following tax-number label is not included.
                        If taxIDItem.Text.ToLower.Contains("steuer") Then Exit For Else TaxID &= taxIDItem.Text()
                    Next

                    ' Spaces are removed, so an identifier printed in groups is stored as one
                    ' token.
                    TaxID = TaxID.Replace(" ", "")

                End If

            Catch ex As Exception
            End Try

            vatIDNo = ""
        End If

        ' Phone, e-mail and IBAN are added after construction; any of them may be empty when its
        ' label is missing.
        Dim originator = New ParserAddress(AddressTypeEnum.Originator, postAddressSender, addressSender2, addressSender3, vatIDNo, TaxID)
        originator.Address = addressSender1
        originator.Email = mailAdress
        originator.IBAN = iban
        originator.TelephoneNo = phoneNo
        result.Add(originator)

        Return result
    End Function

    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim result As New List(Of ParserSumAmount)

        'Zusammenfassung auswerten
        'Werte auf der Rechnung
        Dim listItemsToAdd = New List(Of ISumItem)
        ' Every invoice item is passed to the sum block, cast to ISumItem.
        For Each s In Me.InvoiceItems
            listItemsToAdd.Add(CType(s, ISumItem))
        Next
        Dim sumAmountNet = Me.GetSumAmountNet()
        Dim sumAmountVat = Me.GetSumAmountVat
        Dim sumAmountTotal = Me.GetTotalGrossAmount()
        ' Net, VAT and gross come from the printed sum block, not from adding up the items.
        Dim sum = New ParserSumAmount(EM3Invoice.SumAmountLevels.Invoice, sumAmountNet, sumAmountVat, sumAmountTotal, listItemsToAdd)

        result.Add(sum)

        Return result

    End Function

    Protected Overrides Function GetTotalGrossAmount() As Decimal
        'Bruttobetrag

        Dim result As Decimal = 0

        ' The first item right of "Bruttobetrag" is taken as the gross total; if none is found,
        ' the read stops.
        Dim bruttobetrag As List(Of PDFLineItem) = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("Bruttobetrag", 3, 3, False, Me.Forward)
        If bruttobetrag Is Nothing OrElse bruttobetrag.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.BurgerKing_GrossAmountNotIdentifiedMessage)
        End If

        ' The text is normalised to comma decimals, and the conversion to Decimal happens inside
        ' the Try on assignment, so unparsable text becomes a read failure.
        Dim c = Me.ChangeDecimalFormatToGermanFormat(bruttobetrag(0).Text.Trim)

        Try
            result = c
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.BurgerKing_GrossAmountNoIntegerMessage & bruttobetrag(0).Text)
        End Try
        Return result

    End Function

    Friend Function GetSumAmountVat() As Decimal
        Dim sumAmountVat As Decimal

        ' Looks at the items below "Nettobetrag"; the first of them must read exactly "Steuer".
        Dim vatItems As List(Of PDFLineItem) = Me.CurrentInvoicePDF.GetNextPDFLineItemsBelow("Nettobetrag", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward)

        If vatItems IsNot Nothing AndAlso vatItems.Any AndAlso vatItems(0).Text = "Steuer" Then

            Dim line As PDFLine = vatItems(0).PDFLine
            ' The VAT amount is the item before the last one on the "Steuer" line. Its conversion
            ' is not wrapped, so unparsable text or a line with fewer than two items throws a
            ' plain exception.
            Dim lastItem = line.Items(line.Items.Count - 2).Text

            sumAmountVat = ChangeDecimalFormatToGermanFormat(lastItem)

        Else
            Throw New ReadInvoiceFailedException(My.Resources.BurgerKing_VatAmountNotIdentifiedMessage)
        End If

        Return sumAmountVat
    End Function

    Friend Function GetSumAmountNet() As Decimal
        'Nettobetrag

        Dim result As Decimal = 0

        ' Like the gross total, the first item right of "Nettobetrag" is normalised and converted
        ' inside the Try.
        Dim nettobetrag As List(Of PDFLineItem) = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("Nettobetrag", 3, 3, False, Me.Forward)
        If nettobetrag Is Nothing OrElse nettobetrag.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.BurgerKing_NetAmountNotIdentifiedMessage)
        End If

        Dim c = ChangeDecimalFormatToGermanFormat(nettobetrag(0).Text.Trim)

        Try
            result = c
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.BurgerKing_NetAmountNoIntegerMessage & nettobetrag(0).Text)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns the amount with a comma as decimal separator and no thousands marks, so the Decimal
    ''' conversion in its callers depends on a culture that reads a comma as decimal point.
    ''' </summary>
    Private Function ChangeDecimalFormatToGermanFormat(amountString As String) As String
        Dim f As String = ""
        Dim indexComma As Integer = amountString.IndexOf(",")
        Dim switch As Boolean = True

        ' A comma counts as the decimal mark only if one or two digits follow it: "1.234,56"
        ' (comma at index 5 of 8) becomes "1234,56", and "5,5" stays "5,5".
        If indexComma <> amountString.Length - 3 AndAlso
            indexComma <> amountString.Length - 2 Then
            switch = False
        End If

        If switch Then
            If switch Then
                'Deutsches Format, Tausenderpunkte werden gelöscht
                f = amountString.Replace(".", "")
            End If
        Else
            ' Otherwise commas are treated as thousands marks and the point becomes the decimal
            ' mark: "1,234.56" becomes "1234,56", and "100" passes through unchanged.
            amountString = amountString.Replace(",", "")
            f = amountString.Replace(".", ",")
        End If

        Return f
    End Function

End Class
