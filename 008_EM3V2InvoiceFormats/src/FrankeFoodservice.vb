' Reads one supplier's invoice and invoice-correction PDFs by overriding the PdfParser hooks,
' turning label searches and a position table into head data, addresses, line items and sums. Init
' must run before anything else. It caches the first and last page, measures the header label
' column, decides the voucher type, and reads the store number and delivery date, and most later
' methods branch on that stored type. Positions come from a table found by heading start
' sequences, end sequences and fixed column ranges, and each row is then classified. Totals are
' read from the printed sum block, which may span two pages, and regrouped by the group headings
' met in the table.
Imports Ixnovia.Formats.PDF
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports Ixnovia.Formats.PDF.Reader.PDFReader
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice
Imports EM3.V2.PDF.Reader

Public Class FrankeFoodservice
    Inherits PdfParser

#Region "Properties"

    ''' <summary>
    ''' Full path of the PDF being parsed, set by Init. GetVoucherFiles reduces it to the bare file
    ''' name.
    ''' </summary>
    Private _currentFileName As String = ""
    ''' <summary>
    ''' Set once by Init through GetVoucherType. It holds only Invoice or InvoiceCreditNote, because
    ''' any other outcome throws there. Every Select Case on it in this class relies on that.
    ''' </summary>
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    Private ReadOnly _invoiceNo As String = ""
    Private _firstPage As PDFPage = Nothing
    Private _lastPage As PDFPage = Nothing

    ''' <summary>
    ''' Defaults to a single space when no store number label is found (see FindStoreNo). It is
    ''' copied onto every invoice item and into the head information.
    ''' </summary>
    Private _storeNo As String = ""
    ''' <summary>
    ''' Read once in Init. It stays at the Date default for corrections and is copied to each
    ''' position as its delivery date.
    ''' </summary>
    Private _deliveryDate As Date

    ' Aktuelle Positionen
    Private _headerBoundLeft As Decimal
    ''' <summary>
    ''' Together with _headerBoundLeft, this is the horizontal band from the left edge of the
    ''' "Rechnungsnr.:" label to the left edge of the next item on its line. Correction documents
    ''' search their header labels only inside this band.
    ''' </summary>
    Private _headerBoundRight As Decimal

    ''' <summary>
    ''' Shorthands so search calls can pass the library's search direction without repeating the
    ''' full qualified name.
    ''' </summary>
    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward

    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return _firstPage
        End Get
    End Property

    Friend ReadOnly Property LastPage As PDFPage
        Get
            Return _lastPage
        End Get
    End Property

    ''' <summary>
    ''' InvoiceType Info
    ''' </summary>
    Private _InvoiceTypeName As String = "FrankeFoodservice"
    ''' <summary>
    ''' Fixed name and numeric id that identify this template to the base parser.
    ''' </summary>
    Protected Overrides ReadOnly Property InvoiceTypeName() As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property
    Private _InvoiceTypeId As Integer = 9
    Protected Overrides ReadOnly Property InvoiceTypeId() As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ' -------------------------------------------------------------------------
    ' Mappings
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            ' Mapping types this template declares to the base parser. The order and the
            ' EM3MappingType.None entry are kept as the base expects them, so edit this list only
            ' together with the consumer's mapping logic.
            Dim Mapping As New List(Of EM3MappingType) From {
                                                                EM3MappingType.SingleFormattedTotalValueConstantAverageTaxRate,
                                                                EM3MappingType.SingleUnFormattedGrossAmount,
                                                                EM3MappingType.SingleUnFormattedNetAmount,
                                                                EM3MappingType.SingleUnFormattedVatAmount,
                                                                EM3MappingType.SingleFormattedTaxRate,
                                                                EM3MappingType.SingleFormattedTaxAmount,
                                                                EM3MappingType.None,
                                                                EM3MappingType.SingleUnFormattedConstantTaxRate,
                                                                EM3MappingType.TableMultiPartNumber1,
                                                                EM3MappingType.TableMultiPartNumber2,
                                                                EM3MappingType.TableMultiPartNumber3,
                                                                EM3MappingType.TableMultiPartNumber4,
                                                                EM3MappingType.TableMultiPartNumber5,
                                                                EM3MappingType.TableDescription1,
                                                                EM3MappingType.TableDescription2,
                                                                EM3MappingType.TableDescription3,
                                                                EM3MappingType.TableDescription4,
                                                                EM3MappingType.TableDescription5,
                                                                EM3MappingType.TableQuantity,
                                                                EM3MappingType.TableMeasureUnit,
                                                                EM3MappingType.TableUnitPriceNet,
                                                                EM3MappingType.TableNetAmount,
                                                                EM3MappingType.TableTaxRate,
                                                                EM3MappingType.TableGrossAmount,
                                                                EM3MappingType.TableVatAmount,
                                                                EM3MappingType.TableGroupingDescription,
                                                                EM3MappingType.TableShipToPartyNumber,
                                                                EM3MappingType.IdentifierGLN,
                                                                EM3MappingType.IdentifierEAN,
                                                                EM3MappingType.IdentifierNAD,
                                                                EM3MappingType.InvoiceNo
            }
            Return Mapping
        End Get
    End Property

    ''' <summary>
    ''' One PDF serves as both invoice and delivery note, so the same file name is registered under
    ''' both voucher file types.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim VoucherFiles As New List(Of VoucherFile) From {
            New VoucherFile(EM3Invoice.VoucherFileTypes.Invoice, IO.Path.GetFileName(_currentFileName))
        }
        Dim DeliveryNote = New VoucherFile(EM3Invoice.VoucherFileTypes.DeliveryNote, IO.Path.GetFileName(_currentFileName))
        VoucherFiles.Add(DeliveryNote)
        Return VoucherFiles
    End Function

#End Region

#Region "Methods"

    ''' <summary>
    ''' Initialisierungsmethode für Werte, die aus anderen Bereichen des Codes (zum Beispiel Link oder EdiFact) zur Verfügung gestellt werden.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As Ixnovia.Formats.PDF.Reader.PDF)
        ' The base Init has to run first, because CurrentInvoicePDF, used on the following lines,
        ' comes from it.
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        _firstPage = CurrentInvoicePDF.Pages.First
        _lastPage = CurrentInvoicePDF.Pages.Last

        ' Header bounds must exist before the voucher type is known. The correction-only searches
        ' in FindStoreNo, FindInvoiceDate and GetHeadInformation filter on them.
        GetHeaderBounds()

        ' FindStoreNo and FindDeliveryDate below branch on _voucherType, so this assignment has to
        ' precede them.
        _voucherType = GetVoucherType()

        _storeNo = FindStoreNo()

        _deliveryDate = FindDeliveryDate()

    End Sub


    ''' <summary>
    ''' Überprüft ob eine PDF die Kriterien für eine entsprechende Rechnung erfüllt. Muss ggf. überschrieben werden.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
        ' The template matches only when the first line of the first page starts with two fixed
        ' brand words in its first two items, compared trimmed and lower-cased. The second item
        ' only has to start with its word.
        Try
            ' Logo oben links im Seitenkopf:
            Dim HeaderLineItems As List(Of PDFLineItem) = parsedPDF.Pages(0).Lines(0).Items
            ' A first line with fewer than two items cannot carry the logo pair, so it is rejected
            ' before any item is indexed.
            If HeaderLineItems Is Nothing OrElse HeaderLineItems.Count < 2 Then Return False
            If HeaderLineItems(0).Text.Trim.ToLower <> "franke" Then Return False
            If Not HeaderLineItems(1).Text.Trim.ToLower.StartsWith("foodservice") Then Return False

        Catch e As Exception
            ' Any failure while probing, such as a PDF with no pages or a first page with no
            ' lines, counts as "not this template" rather than an error.
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Bestimme den Rechnungstyp
    ''' </summary>
    Private Function GetVoucherType() As VoucherTypeEnum
        ' Decides the document kind from first-page text and returns only Invoice or
        ' InvoiceCreditNote. Anything else throws, so the rest of the class never sees None.
        Dim VType As VoucherTypeEnum = VoucherTypeEnum.None
        Dim Found As Boolean = False

        ' Gutschrift/Korrektur?
        Dim FoundList As List(Of PDFLineItem) = FirstPage.SearchContainingItems("Rechnungskorrektur", False, Forward)
        ' The correction test runs first and needs at least three items containing
        ' "Rechnungskorrektur". A correction page also contains the word "Rechnung", so it would
        ' otherwise be taken for a plain invoice.
        If FoundList IsNot Nothing AndAlso FoundList.Count >= 3 Then
            Found = True
            VType = VoucherTypeEnum.InvoiceCreditNote
        End If

        ' Rechnung?
        If Not Found AndAlso FirstPage.SearchFirstWordItem("Rechnung", False, Forward) IsNot Nothing Then
            Found = True
            VType = VoucherTypeEnum.Invoice
        End If

        If Not Found Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceTypeUnknownMessage)
        Return VType
    End Function

    ''' <summary>
    ''' Überschreibe diese Methode wenn abweichende Kopfdaten gefunden werden müssen. Für die meisten Vorlagen empfehlenswert. 
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        ' Builds the head record. Currency and invoice date are shared by both voucher types.
        ' Invoice number, payment condition and reference are read differently for plain invoices
        ' and for corrections.
        Dim InvoiceNo As String = ""
        Dim VoucherReference As String = ""
        Dim CurrencyEnum As CurrencyEnum = CurrencyEnum.None
        Dim InvoiceDate As Date = New Date
        Dim PaymentCondition As String = ""

        ' Both finders throw ReadInvoiceFailedException when their label is absent, so a head
        ' record is never built with a missing currency or date.
        CurrencyEnum = FindCurrencyID()

        InvoiceDate = FindInvoiceDate()

        Select Case _voucherType
            Case VoucherTypeEnum.Invoice
                ' Rechnungsnummer
                Dim FoundLines As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Rechnungsnr.:", 1, 1, False, Forward)
                If FoundLines Is Nothing OrElse FoundLines.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
                InvoiceNo = FoundLines(0).Text

                ' Zahlungsbedingungen (Frei?)
                Dim FoundPaymentConditionLines As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Zahlungsbed.:")
                If FoundPaymentConditionLines IsNot Nothing AndAlso FoundPaymentConditionLines.Count >= 1 Then
                    ' All items right of the payment-condition label are joined with a trailing
                    ' space each. For example, items "30" and "Tage" become "30 Tage ". An absent
                    ' label leaves the condition empty instead of failing.
                    For Each CurrentPayCondItem In FoundPaymentConditionLines
                        PaymentCondition += CurrentPayCondItem.Text & " "
                    Next
                End If
            Case VoucherTypeEnum.InvoiceCreditNote
                ' Rechnungsnummer
                Dim FoundLineItems As List(Of PDFLineItem) = FirstPage.GetItems("Rechnungskorrektur #:", 0, 0, _headerBoundLeft, _headerBoundRight)
                If FoundLineItems Is Nothing OrElse FoundLineItems.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.FrankeFoodservice_InvoiceCorrectionNoNotFoundMessage)

                Dim FoundLine As PDFLine = FoundLineItems(0).PDFLine
                InvoiceNo = FoundLine.Items(FoundLine.Items.Count - 1).Text

                ' Referenz
                Dim FoundReferenceLines As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Rechnungsnr.:", 1, 1, False, Forward)
                If FoundReferenceLines IsNot Nothing AndAlso FoundReferenceLines.Count <> 0 Then
                    VoucherReference = FoundReferenceLines(0).Text
                End If

            Case Else
                ' Cannot be reached after Init, because GetVoucherType returns only the two
                ' handled types. It guards against later additions to that method.
                Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_HeadChangedMessage, _voucherType.ToString))
        End Select

        ' The store number comes from Init's cached value rather than from a fresh search.
        Dim CurrentHead As New HeadInformation(InvoiceNo, InvoiceDate, CurrencyEnum, _voucherType) With {.Reference = VoucherReference, .PaymentCondition = PaymentCondition, .StoreNo = _storeNo}
        Return CurrentHead
    End Function

    Private Function FindCurrencyID() As CurrencyEnum
        ' Takes the first item below the heading that ends in "Gesamtpreis", which in the position
        ' table header is the currency label under the price column. The base FindCurrencyCode
        ' maps that text to the enum.
        Dim SearchResult As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsBelow("Gesamtpreis", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.StringEnds, True, -1, Forward)
        If SearchResult Is Nothing OrElse SearchResult.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)

        Dim CurrencySearchResult As CurrencyEnum = FindCurrencyCode(SearchResult(0).Text)
        Return CurrencySearchResult
    End Function

    ''' <summary>
    ''' Finde den allgemein gültigen Mehrwertsteuersatz
    ''' 1. Suche die Zeile, in der sich der Begriff "Mwst" befindet
    ''' 2. Nimm als TaxRate das Item, welches ein "%" im Text enthält.
    ''' Rückgabewert: TaxRate
    ''' </summary>
    Private Function FindTaxRate() As Decimal
        ' Searches the whole document, not just the first page, because the VAT line of the sum
        ' block can fall on a later page. The first "Mwst.:" item found decides the rate for every
        ' position.
        Dim FoundLineItem As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Mwst.:", False, Forward)
        If FoundLineItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.FrankeFoodservice_TaxRateNotFoundMessage)
        Dim FoundLine As PDFLine = FoundLineItem.PDFLine

        Dim CurrentTaxRate As Decimal = 0.0
        For Each CurrentItem In FoundLine.Items
            ' The first item on that line containing "%" is taken as the rate. For example, "19%"
            ' becomes "19 ", which converts to 19 and is divided by 100 to give 0.19. A line
            ' without a percent item leaves the rate at 0.
            If CurrentItem.Text.Contains("%") Then
                CurrentTaxRate = CType(CurrentItem.Text.Replace("%", " "), Decimal) / 100
                Exit For
            End If
        Next

        Return CurrentTaxRate
    End Function

    Private Function FindStoreNo() As String
        ' Starts as a single space, which is the value returned whenever no store number can be
        ' read.
        Dim StoreNo As String = " "

        Select Case _voucherType
            Case VoucherTypeEnum.Invoice
                Try
                    ' Invoices print the label in one of two spellings. The first spelling is
                    ' tried, and any failure, including indexing an empty or Nothing result, falls
                    ' through to the second.
                    StoreNo = FirstPage.GetNextPDFLineItemsRight("KundenStore#:", 1, 1, False, Forward)(0).Text
                Catch
                    Try
                        StoreNo = FirstPage.GetNextPDFLineItemsRight("Kundenstorenr.:", 1, 1, False, Forward)(0).Text
                    Catch e As Exception

                    End Try
                End Try
            Case VoucherTypeEnum.InvoiceCreditNote
                ' Corrections look for the label only inside the header band, and the store number
                ' is the last item on the matched line.
                Dim FoundLineItems As List(Of PDFLineItem) = FirstPage.GetItems("kundenstorenr.:", 0, 0, _headerBoundLeft, _headerBoundRight)
                If FoundLineItems Is Nothing OrElse FoundLineItems.Count = 0 Then Exit Select

                Dim FoundLine As PDFLine = FoundLineItems(0).PDFLine
                StoreNo = FoundLine.Items(FoundLine.Items.Count - 1).Text
        End Select
        Return StoreNo
    End Function

    ''' <summary>
    ''' Returns exactly one single-day period. Invoices use the printed delivery date, and
    ''' corrections use their correction date.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim Period As PerformancePeriod = Nothing
        Dim FoundPeriods As New List(Of PerformancePeriod)

        Dim DeliveryDate As Date = Date.MinValue

        Select Case _voucherType
            Case VoucherTypeEnum.Invoice
                Dim FoundDeliveryDateItems As List(Of Date) = FirstPage.GetNextPDFLineItemsRight(Of Date)("Auslieferdatum:", 1, 1, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward)

                ' Exactly one date has to be found to the right of "Auslieferdatum:". Zero or
                ' several candidates abort the read rather than picking one at random.
                If FoundDeliveryDateItems Is Nothing OrElse
                    FoundDeliveryDateItems.Count <> 1 Then
                    Throw New ReadInvoiceFailedException(My.Resources.FrankeFoodservice_NoDeliveryDateAndNoPerformancePeriodFoundMessage)
                End If

                ' Lieferdatum wird als PerformanceDate benutzt
                DeliveryDate = FoundDeliveryDateItems(0)
            Case VoucherTypeEnum.InvoiceCreditNote
                ' Corrections carry no delivery date, so their invoice date stands in as the
                ' performance date.
                DeliveryDate = FindInvoiceDate()
        End Select

        ' Start and end are the same date, so the period covers one day.
        Period = New PerformancePeriod(DeliveryDate, DeliveryDate) ' = PerformanceDate
        FoundPeriods.Add(Period)

        Return FoundPeriods
    End Function

    ''' <summary>
    ''' Invoices read the first date to the right of "Rechnungsdatum:". Corrections read it from the
    ''' header band. A missing date throws in both cases, so Date.MinValue is never returned for
    ''' either voucher type.
    ''' </summary>
    Private Function FindInvoiceDate() As Date
        Dim ResultDate As Date = Date.MinValue
        Select Case _voucherType
            Case VoucherTypeEnum.Invoice
                Dim FoundLines As List(Of Date) = FirstPage.GetNextPDFLineItemsRight(Of Date)("Rechnungsdatum:", 1, 1, False, Forward)
                If FoundLines Is Nothing OrElse FoundLines.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)
                ResultDate = FoundLines(0)
            Case VoucherTypeEnum.InvoiceCreditNote
                Dim FoundDateItems As List(Of PDFLineItem) = FirstPage.GetItems("Rechnungskorrektur Datum:", 0, 0, _headerBoundLeft, _headerBoundRight)
                ' The correction-date search has to yield exactly two items, the label and the
                ' date. Any other count is treated as the date not being found.
                If FoundDateItems Is Nothing OrElse FoundDateItems.Count <> 2 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)
                Dim FoundLine As PDFLine = FoundDateItems(0).PDFLine
                Try
                    ' Takes the last item on the matched line and parses it with CDate, which
                    ' follows the current culture's date format.
                    ResultDate = CDate(FoundLine.Items(FoundLine.Items.Count - 1).Text)
                Catch
                    ' An unreadable date raises the same error as a missing one.
                    Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)
                End Try
        End Select
        Return ResultDate
    End Function

    ''' <summary>
    ''' Measures the horizontal band that the correction searches use for their header labels. It
    ''' needs the "Rechnungsnr.:" label on the first page and at least one more item to its right on
    ''' the same line.
    ''' </summary>
    Private Sub GetHeaderBounds()
        Dim InvoiceNoHeaderItem As PDFLineItem = FirstPage.SearchFirstWordItem("Rechnungsnr.:", False, Forward)
        If InvoiceNoHeaderItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.FrankeFoodservice_SearchStringInvoiceNotFoundMessage)
        _headerBoundLeft = InvoiceNoHeaderItem.Left

        ' Moves one item to the right on the same line. The left edge of that neighbour closes the
        ' band, so label searches do not reach into the value column.
        Dim NextHeaderItem As PDFLineItem = FirstPage.Lines(InvoiceNoHeaderItem.PDFLine.Index).Items(InvoiceNoHeaderItem.Index + 1)
        _headerBoundRight = NextHeaderItem.Left
    End Sub

    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As Ixnovia.Formats.PDF.Reader.PDF) As List(Of ParserAddress)
        ' Collects the sender block from a fixed area of the first page. Fewer than eight lines
        ' there means the layout differs and the address cannot be trusted to parse.
        Dim AddressLines As List(Of PDFLine) = currentInvoicePDF.Pages(0).GetLines(20, 110, 30, 300)
        If Not AddressLines.Any OrElse AddressLines.Count < 8 Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
        ' E-mail and phone are the text after the first colon of the first matching line. Phone
        ' tries the English label and then the German one, and both fall back to an empty string.
        Dim Mail As String = AddressLines.Where(Function(e) e.ToString.StartsWith("Email:")).Select(Function(e) e.ToString.After(":")).FirstOrDefault
        If Mail Is Nothing Then Mail = ""
        Dim Phone As String = AddressLines.Where(Function(e) e.ToString.StartsWith("Phone:")).Select(Function(e) e.ToString.After(":")).FirstOrDefault
        If Phone Is Nothing Then Phone = AddressLines.Where(Function(e) e.ToString.StartsWith("Telefon:")).Select(Function(e) e.ToString.After(":")).FirstOrDefault
        If Phone Is Nothing Then Phone = ""
        ' The last line of the sender area is taken as the website.
        Dim Page As String = AddressLines.Last.ToString
        Dim Adress As New List(Of PDFLine)

        ' Lines up to, but not including, the first phone line form the postal address.
        ' ParserAdressFromAdressLines requires three to five of them.
        For Each CurrentLine In AddressLines
            If CurrentLine.ToString.StartsWith("Telefon:") Or CurrentLine.ToString.StartsWith("Phone:") Then Exit For
            Adress.Add(CurrentLine)
        Next

        Dim AddressData As ParserAddress = ParserAdressFromAdressLines(AddressTypeEnum.Seller, Adress)

        Dim IBAN As String = ""

        Dim FoundLineitemsIBAN As List(Of PDFLineItem) = Nothing
        Try
            ' The IBAN is searched backwards from the end of the first page, first with the label
            ' "IBAN" and then with "IBAN:". Each attempt needs at least two items to its right,
            ' and any failure, including the thrown shortage, moves on to the next attempt.
            FoundLineitemsIBAN = FirstPage.GetNextPDFLineItemsRight("IBAN", Backward)
            If FoundLineitemsIBAN Is Nothing OrElse FoundLineitemsIBAN.Count < 2 Then Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
        Catch
            Try
                FoundLineitemsIBAN = FirstPage.GetNextPDFLineItemsRight("IBAN:", Backward)
                If FoundLineitemsIBAN Is Nothing OrElse FoundLineitemsIBAN.Count < 2 Then Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
            Catch
                ' Both label forms failed, so the read aborts with the IBAN message. The sender
                ' address cannot be built without an IBAN.
                Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
            End Try

        End Try

        ' The IBAN is split over two adjacent items, so the first two items after the label are
        ' concatenated without a separator.
        IBAN = FoundLineitemsIBAN(0).Text & FoundLineitemsIBAN(1).Text

        AddressData.Email = Mail
        AddressData.Website = Page
        AddressData.TelephoneNo = Phone
        AddressData.IBAN = IBAN
        ' The VAT ID is fixed for this sender and is not read from the page.
        AddressData.VATID = "DE811253964"


        Dim AddressList = New List(Of ParserAddress) From {
            AddressData
        }
        Return AddressList
    End Function

    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        ' The delivery address is the block starting under its heading. The window is 60 units
        ' tall beneath the heading's lower bound, and runs from 2 units left of the heading to 250
        ' units right of its left bound, so columns beside it are left out.
        Dim AddressLevelHeader As PDFLineItem = FirstPage.SearchFirstWordItem("Anlieferadresse", True, Forward)

        If AddressLevelHeader Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_DeliveryAddressNotFoundMessage)

        Dim AddressLines As List(Of PDFLine) = FirstPage.GetLines(AddressLevelHeader.LowerBound, AddressLevelHeader.LowerBound + 60, AddressLevelHeader.LeftBound - 2, AddressLevelHeader.LeftBound + 250)

        Dim AddressData As ParserAddress = ParserAdressFromAdressLines(AddressTypeEnum.DeliverAddress, AddressLines)

        Dim AddressList = New List(Of ParserAddress) From {
                                            AddressData
                                                           }

        Return AddressList
    End Function

    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Dim AddressLevelHeader As PDFLineItem = FirstPage.SearchFirstWordItem("Rechnungsadresse", True, Forward)

        If AddressLevelHeader Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)

        ' The same 60-by-250 window as the delivery address, anchored on the billing-address
        ' heading instead.
        Dim AddressLines As List(Of PDFLine) = FirstPage.GetLines(AddressLevelHeader.LowerBound, AddressLevelHeader.LowerBound + 60, AddressLevelHeader.LeftBound - 2, AddressLevelHeader.LeftBound + 250)

        Dim AddressData As ParserAddress = ParserAdressFromAdressLines(AddressTypeEnum.Buyer, AddressLines)

        Dim AddressList = New List(Of ParserAddress) From {
                                            AddressData
                                                           }
        Return AddressList
    End Function

    Private Function ParserAdressFromAdressLines(addressType As AddressTypeEnum, lines As List(Of PDFLine)) As ParserAddress
        If lines Is Nothing OrElse
                    (lines.Count < 3 Or
                    lines.Count > 5) Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        Dim Name1 As String = ""
        Dim Name2 As String = ""
        Dim Street As String = ""
        Dim PostalCode As String = ""
        Dim City As String = ""

        ' LineCounter walks upward from the last line. Each field consumes one line and decrements
        ' it.
        Dim LineCounter As Integer = lines.Count - 1

        ' Teilweise fehlende Letzte Daticherzeile
        If lines(LineCounter).ToString.ToLower = "deutschland" Or lines(LineCounter).ToString.ToLower = "germany" Then
            LineCounter -= 1
        End If

        ' The postal line must start with a numeric item and have at least one more item for the
        ' city. Anything else means the window did not catch a real address.
        If Not IsNumeric(lines(LineCounter).Items(0).Text) OrElse
            lines(LineCounter).Items.Count < 2 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)

        PostalCode = lines(LineCounter).Items(0).Text

        ' The city is every item after the postal code, each followed by a space. For example,
        ' "Bad" and "Homburg" become "Bad Homburg ".
        For CityCounter As Integer = 1 To lines(LineCounter).Items.Count - 1
            City += lines(LineCounter).Items.Item(CityCounter).Text & " "
        Next

        LineCounter -= 1

        Street = lines(LineCounter).ToString

        LineCounter -= 1

        ' After postal code and street, one or two name lines must remain. With five lines and no
        ' country line, the counter reaches 2 here, and the address is rejected rather than
        ' misread.
        If LineCounter = 0 Then
            Name1 = lines(0).ToString
        ElseIf LineCounter = 1 Then
            Name1 = lines(0).ToString
            Name2 = lines(1).ToString
        Else
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        Dim FoundAddressData As New ParserAddress(addressType, Name1, PostalCode, City, "", "") With {.AdditionalAddressName = Name2, .Address = Street}

        Return FoundAddressData
    End Function

    ''' <summary>
    ''' Returns the alternative table-start header patterns for the voucher type. Each is a two-line
    ''' sequence in which every line is matched in Part mode against its listed words.
    ''' </summary>
    Private Function SetStartSequence(voucherType As VoucherTypeEnum) As List(Of TableTerminationSequence)
        Dim TerminationSequences As New List(Of TableTerminationSequence)

        Select Case voucherType
            Case VoucherTypeEnum.Invoice
                ' Start suchen
                ' Gesamtpreis oder GesamtEUR
                ' Einzelpreis

                ' StartSuche Tabellenüberschrift -> 2 Linien verstecken sich dahinter. Einzelpreis + Gesamtpreis stehen in 2 Zeilen gestapelt.
                '                                   Test kann Tablefragmente enthalten, die nicht zum Table gehören. Beispiel: 15711695
                Dim Startline1 As New List(Of String)
                ' Price headings are printed stacked over two lines, so this first line carries
                ' the first row of the price headings. It is shared by all three invoice variants
                ' below.
                Startline1.Add("Einzelpreis")
                Startline1.Add("Gesamtpreis")

                Dim StartLine2 As New List(Of String)
                ' First invoice header variant, with "Artikel" and "#" as separate words. Each
                ' variant pairs with Startline1, so an invoice matches any of the three heading
                ' wordings.
                StartLine2.Add("Position")
                StartLine2.Add("Artikel")
                StartLine2.Add("#")
                StartLine2.Add("Position")
                StartLine2.Add("Beschreibung")
                StartLine2.Add("Menge")

                Dim StartSequenceLine1 As New TableSequenceLine(Startline1, TableSequenceLine.TableTerminationSequenceSearchMode.Part)
                Dim StartSequenceLine2 As New TableSequenceLine(StartLine2, TableSequenceLine.TableTerminationSequenceSearchMode.Part)

                Dim StartSequence As New TableTerminationSequence(New List(Of TableSequenceLine) From {StartSequenceLine1, StartSequenceLine2}, False)
                TerminationSequences.Add(StartSequence)

                ' StartSuche Tabellenüberschrift -> 2 Linien verstecken sich dahinter. Einzelpreis + Gesamtpreis stehen in 2 Zeilen gestapelt.
                '                                   Test kann Tablefragmente enthalten, die nicht zum Table gehören. Beispiel: 15711695
                Dim StartLine3 As New List(Of String)
                ' Second invoice header variant, with "Artikelnr." written as one word.
                StartLine3.Add("Position")
                StartLine3.Add("Artikelnr.")
                StartLine3.Add("Position")
                StartLine3.Add("Beschreibung")
                StartLine3.Add("Menge")

                Dim StartSequenceLine3 As New TableSequenceLine(StartLine3, TableSequenceLine.TableTerminationSequenceSearchMode.Part)

                Dim StartSequence2 As New TableTerminationSequence(New List(Of TableSequenceLine) From {StartSequenceLine1, StartSequenceLine3}, False)
                TerminationSequences.Add(StartSequence2)

                ' StartSuche Tabellenüberschrift -> 2 Linien verstecken sich dahinter. Einzelpreis + Gesamtpreis stehen in 2 Zeilen gestapelt.
                '                                   Test kann Tablefragmente enthalten, die nicht zum Table gehören. Beispiel: 15711695
                Dim StartLine4 As New List(Of String)
                ' Third invoice header variant, with "Artikelnummer" and a unit column "MEH".
                ' SetColumnDescriptions switches to a narrower quantity column for this layout.
                StartLine4.Add("Position")
                StartLine4.Add("Artikelnummer")
                StartLine4.Add("Beschreibung")
                StartLine4.Add("Menge")
                StartLine4.Add("MEH")

                Dim StartSequencLine4 As New TableSequenceLine(StartLine4, TableSequenceLine.TableTerminationSequenceSearchMode.Part)

                Dim StartSeqence4 As New TableTerminationSequence(New List(Of TableSequenceLine) From {StartSequenceLine1, StartSequencLine4}, False)
                TerminationSequences.Add(StartSeqence4)

            Case VoucherTypeEnum.InvoiceCreditNote
                ' Corrections print all column titles on one line, and the second line holds only
                ' the two currency labels under the price columns.
                Dim StartLine1 As New List(Of String)
                StartLine1.Add("Position")
                StartLine1.Add("Artikelnr.")
                StartLine1.Add("Position")
                StartLine1.Add("Beschreibung")
                StartLine1.Add("Menge")
                StartLine1.Add("Einzelpreis")
                StartLine1.Add("Gesamtpreis")

                Dim StartLine2 As New List(Of String)
                StartLine2.Add("EUR")
                StartLine2.Add("EUR")

                Dim StartSequenceLine1 As New TableSequenceLine(StartLine1, TableSequenceLine.TableTerminationSequenceSearchMode.Part)
                Dim StartSequenceLine2 As New TableSequenceLine(StartLine2, TableSequenceLine.TableTerminationSequenceSearchMode.Part)

                Dim StartSequence1 As New TableTerminationSequence(New List(Of TableSequenceLine) From {StartSequenceLine1, StartSequenceLine2}, False)

                TerminationSequences.Add(StartSequence1)
            Case Else
                ' Cannot be reached after Init, because _voucherType is only Invoice or
                ' InvoiceCreditNote. An unsupported type still aborts here instead of returning no
                ' start sequence.
                Throw New ReadInvoiceFailedException(String.Format(My.Resources.FrankeFoodservice_NoStartSequenceForVoucherTypeMessage, voucherType.ToString))
        End Select

        Return TerminationSequences
    End Function

#Region "GetPositions"

    ''' <summary>
    ''' Builds the positions from the table rows. A position-start row opens a new item, follower
    ''' rows append description text to it, and group-header rows set the group name for the items
    ''' that follow. Each item is added when the next start row arrives or when the rows run out.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim InvoicePositionTable As Table = Nothing
        Dim InvoiceItems As New List(Of ParserInvoiceItem)

        ' Artikeltabelle suchen
        InvoicePositionTable = FindInvoicePositionTable()

        ' Steuersatz suchen
        Dim CurrentInvoiceItem As ParserInvoiceItem = Nothing
        Dim GrossAmount As Decimal = 0.0
        Dim HasVat As Boolean = True
        Dim VoucherPositionNo As Integer = -1
        Dim CurrentGroupDescripton As String = ""


        ' One document-wide rate is applied to every position. For example, a rate of 0.19 and a
        ' net amount of 100.00 give a gross amount of 119.00 and a tax rate of 19 on the item.
        Dim CurrentTaxRate As Decimal = FindTaxRate()

        ' Tabelle analysieren
        For Each CurrentRow As TableRow In InvoicePositionTable.Rows
            ' The row type decides how the row is used. See GetPositionLineType for the order of
            ' checks.
            Dim CurrentRowLineType As PositionLineType = GetPositionLineType(CurrentRow)

            Select Case CurrentRowLineType
                Case PositionLineType.PositionStart
                    ' Speichere Position
                    If CurrentInvoiceItem IsNot Nothing Then InvoiceItems.Add(CurrentInvoiceItem)

                    ' Einzelposition

                    ' Positionsstart: Speicher Werte für steuersatz
                    Dim NetAmount As Decimal = CDec(ConvertAmericanToGerman(CurrentRow.TableCells.Item("Gesamtpreis").CellValue))
                    GrossAmount = NetAmount * (1 + CurrentTaxRate)
                    HasVat = True
                    ' The position number printed in the table is kept as the voucher position
                    ' number, not as a running index.
                    VoucherPositionNo = CInt(CurrentRow.TableCells.Item("Position").CellValue)

                    CurrentInvoiceItem = New ParserInvoiceItem(VoucherPositionNo, CurrentTaxRate * 100, NetAmount, GrossAmount, HasVat)

                    Dim ArticleNumberItem As New ArticleNumber(ArticleNumberTypeEnum.SellerProductNo)
                    ' The article cell becomes the seller's product number of the item.
                    ArticleNumberItem.ArticleNo = CurrentRow.TableCells.Item("Artikel").CellValue


                    CurrentInvoiceItem.ArticleDescription = CurrentRow.TableCells.Item("Beschreibung").ToString
                    CurrentInvoiceItem.Quantity = CInt(ConvertAmericanToGerman(CurrentRow.TableCells.Item("Menge").CellValue))
                    CurrentInvoiceItem.UnitPriceNet = CType(ConvertAmericanToGerman(CurrentRow.TableCells.Item("Einzelpreis").CellValue), Decimal)
                    ' Every item gets the single delivery date read in Init. For corrections this
                    ' is the Date default.
                    CurrentInvoiceItem.DeliveryDate = _deliveryDate

                    With CurrentInvoiceItem
                        .ArticleNumbers.Add(ArticleNumberItem)
                        .InvoiceItemStoreNo = _storeNo
                        .GroupDescription = CurrentGroupDescripton
                    End With
                Case PositionLineType.PositionRegularFollower
                    ' Folgezeile mit Zusatzbeschreibung speichern
                    With CurrentInvoiceItem
                        ' A description-only row continues the current item's text, appended with
                        ' a trailing space, so multi-line descriptions are joined in print order.
                        .AdditionalArticleDescription &= CurrentRow.TableCells.Item("Beschreibung").ToString & " "
                    End With
                Case PositionLineType.ArticleGroupHeader
                    ' A lone position-column cell that is not a rule line is a group heading. It
                    ' applies to every following item until the next heading, and GetSumAmounts
                    ' groups the sums by it.
                    CurrentGroupDescripton = CurrentRow.TableCells.Item("Position").ToString
                ' Separator lines, table ends and stray sum fragments contribute nothing. They are
                ' listed so they do not hit the unknown-type error below.
                Case PositionLineType.SkipLine
                Case PositionLineType.TableEnd
                Case Else
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_LineTypeUnknownMessage, CurrentRowLineType.ToString))
            End Select
        Next

        ' letztes Item hinzufügen:
        If CurrentInvoiceItem IsNot Nothing Then InvoiceItems.Add(CurrentInvoiceItem)

        Return InvoiceItems
    End Function

    ''' <summary>
    ''' Classifies a row by which named cells it has and how many. The checks run in a fixed order
    ''' and the first hit wins, so reordering changes the result. For example, a single "Position"
    ''' cell of dashes is a skip line, but the same cell holding text is a group header.
    ''' </summary>
    Private Function GetPositionLineType(positionRow As TableRow) As PositionLineType
        Dim FoundDescription As PositionLineType = PositionLineType.PositionStart

        Dim Found As Boolean = False

        Dim NumCells As Integer = positionRow.TableCells.Count

        ' Single-cell rows made of underscores or dashes in the position column are horizontal
        ' rules. This test has to come before the group-header test, which would otherwise claim
        ' them.
        If NumCells = 1 AndAlso
           positionRow.TableCells.Item("Position") IsNot Nothing AndAlso
           (positionRow.TableCells.Item("Position").CellValue.Contains("_____") OrElse
           positionRow.TableCells.Item("Position").CellValue.Contains("-----")) Then
            FoundDescription = PositionLineType.SkipLine
            Found = True
        End If

        ' Wenn nicht, dann Prüfen ob nur Positionsgruppe in Zeile
        If Not Found AndAlso
            NumCells = 1 AndAlso
            positionRow.TableCells.Item("Position") IsNot Nothing Then

            FoundDescription = PositionLineType.ArticleGroupHeader
            Found = True
        End If

        ' Sind wir in der Folgezeile einer PositionBeschreibung?
        If Not Found AndAlso
           NumCells = 1 AndAlso
           positionRow.TableCells.Item("Beschreibung") IsNot Nothing Then

            FoundDescription = PositionLineType.PositionRegularFollower
            Found = True
        End If

        ' A lone total-price cell means the table has ended.
        If Not Found AndAlso
            NumCells = 1 AndAlso
            positionRow.TableCells.Item("Gesamtpreis") IsNot Nothing Then

            FoundDescription = PositionLineType.TableEnd
            Found = True
        End If

        ' A row with only unit-price and total-price cells is stacked heading or sum residue, not
        ' a position.
        If Not Found AndAlso
           NumCells = 2 AndAlso
           positionRow.TableCells.Item("Einzelpreis") IsNot Nothing AndAlso
           positionRow.TableCells.Item("Gesamtpreis") IsNot Nothing Then

            FoundDescription = PositionLineType.SkipLine
            Found = True
        End If

        ' Up to three cells containing both position and total price are treated as fragments,
        ' such as subtotal lines, and skipped.
        If Not Found AndAlso
           NumCells <= 3 AndAlso
           positionRow.TableCells.Item("Position") IsNot Nothing AndAlso
           positionRow.TableCells.Item("Gesamtpreis") IsNot Nothing Then
            FoundDescription = PositionLineType.SkipLine
            Found = True
        End If

        ' Position cells containing "esgelten" (compared lower-case, which also catches text in
        ' which spaces were lost) are footnote text and are skipped.
        If Not Found AndAlso
           positionRow.TableCells.Item("Position") IsNot Nothing AndAlso
           positionRow.TableCells.Item("Position").CellValue.ToLower.Contains("esgelten") Then
            FoundDescription = PositionLineType.SkipLine
            Found = True
        End If

        ' Only a row filling all six columns counts as a real position. Rows that match none of
        ' the earlier checks and do not have six cells throw.
        If Not Found AndAlso
            NumCells = 6 Then
            FoundDescription = PositionLineType.PositionStart
            Found = True
        End If

        If Not Found Then Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & positionRow.ToString)

        Return FoundDescription
    End Function

    ''' <summary>
    ''' Row categories produced by GetPositionLineType and consumed by GetInvoiceItems.
    ''' </summary>
    Friend Enum PositionLineType
        PositionStart
        PositionRegularFollower
        TableEnd
        ArticleGroupHeader
        SkipLine
    End Enum

    ''' <summary>
    ''' Suche die Positionstabelle
    ''' </summary>
    Private Function FindInvoicePositionTable() As Table
        Dim PositionTable As Table = Nothing



        ' Start sequences depend on the voucher type, so this needs _voucherType, which Init sets.
        Dim TerminationSequences As List(Of TableTerminationSequence) = SetStartSequence(_voucherType)

        ' Seitenende 1. Aber nur, wenn auf der Seite gefunden wird, darf gestoppt werden, sonst folgen leere Seiten bis zum Schluss
        Dim EndLines1 As New List(Of String)
        EndLines1.Add("General")
        EndLines1.Add("Manager:")
        EndLines1.Add("Konto:")
        Dim EndLine1 As New TableSequenceLine(EndLines1, TableSequenceLine.TableTerminationSequenceSearchMode.Part)

        Dim TerminationSequence1 As New TableTerminationSequence(New List(Of TableSequenceLine) From {EndLine1}, False)

        ' Letzte Position
        Dim EndLines3 As New List(Of String)
        ' The sum block is recognised as three consecutive lines: the gross total, the VAT line
        ' and the net total. They are listed in that order in TerminationSequence3.
        EndLines3.Add("Wert")
        EndLines3.Add("Total:")
        Dim EndLine3 As New TableSequenceLine(EndLines3, TableSequenceLine.TableTerminationSequenceSearchMode.Part)

        ' MwSt:
        Dim EndLinesSumVat As New List(Of String)
        EndLinesSumVat.Add("Mwst.:")
        Dim EndLineSumVat As New TableSequenceLine(EndLinesSumVat, TableSequenceLine.TableTerminationSequenceSearchMode.Part)

        ' Gesamtsumme
        Dim EndLines4 As New List(Of String)
        EndLines4.Add("Gesamt")
        EndLines4.Add("inkl.")
        EndLines4.Add("Mwst.:")
        Dim EndLine4 As New TableSequenceLine(EndLines4, TableSequenceLine.TableTerminationSequenceSearchMode.Part)

        Dim TerminationSequence3 As New TableTerminationSequence(New List(Of TableSequenceLine) From {EndLine4, EndLineSumVat, EndLine3}, False)

        Dim EndLines5 As New List(Of String)
        ' The terms-and-conditions heading also ends the table when it comes before the sum block.
        EndLines5.Add("Allgemeine")
        EndLines5.Add("Lieferungsbedingungen")
        EndLines5.Add("Franke")
        Dim EndLine5 As New TableSequenceLine(EndLines5, TableSequenceLine.TableTerminationSequenceSearchMode.Part)
        Dim TerminationSequence4 As New TableTerminationSequence(New List(Of TableSequenceLine) From {EndLine5}, False)

        Dim EndLines6 As New List(Of String)
        ' A spare-parts installation notice also terminates the table.
        EndLines6.Add("Der")
        EndLines6.Add("Einbau")
        EndLines6.Add("von")
        EndLines6.Add("Ersatzteilen")
        Dim EndLine6 As New TableSequenceLine(EndLines6, TableSequenceLine.TableTerminationSequenceSearchMode.Part)

        Dim TerminationSequence6 As New TableTerminationSequence(New List(Of TableSequenceLine) From {EndLine6}, False)

        ' Any of these end sequences can close the table. The sum block is listed first and the
        ' page footer last.
        Dim TerminationSequenceList As New List(Of TableTerminationSequence) From {TerminationSequence3, TerminationSequence4, TerminationSequence6, TerminationSequence1}

        Dim ColumnDescriptions As New List(Of TableColumnDescription)

        ' The column ranges are also the cell keys ("Position", "Artikel", "Beschreibung" and so
        ' on) that GetInvoiceItems and GetPositionLineType look up, so renaming a column here
        ' breaks those lookups.
        ColumnDescriptions = SetColumnDescriptions()

        Dim PositionTableDescription As New TableDescription("Positionstabelle", TerminationSequences, TerminationSequenceList, ColumnDescriptions)

        Try
            PositionTable = CurrentInvoicePDF.GetTable(PositionTableDescription)
        Catch e As Exception
            ' Any library failure while building the table is rethrown as a read failure. The
            ' original message and stack trace are kept in the text.
            Throw New ReadInvoiceFailedException(My.Resources.FrankeFoodservice_FatalErrorMessage + vbCrLf + e.Message + vbCrLf + e.StackTrace)
        End Try

        Return PositionTable
    End Function

    Private Function SetColumnDescriptions() As List(Of TableColumnDescription)
        Dim ColumnDescriptionList As New List(Of TableColumnDescription)

        ' The unit-column heading "MEH" on the first page selects the layout in which the quantity
        ' column shrinks from 380–450 to 388–415, presumably to leave room for the unit column.
        ' All other ranges are the same in both layouts.
        If FirstPage.SearchFirstWordItem("MEH", False, Forward) Is Nothing Then
            ' "Position" (40–78) and "Artikel" (76–170) overlap by two units at their shared edge.
            ColumnDescriptionList.Add(New TableColumnDescription("Position", 40, 78, TableColumnDescription.ColumnValueRequirements.NoOtherColumnContentAllowed))
            ColumnDescriptionList.Add(New TableColumnDescription("Artikel", 76, 170, TableColumnDescription.ColumnValueRequirements.MustContainValue))
            ColumnDescriptionList.Add(New TableColumnDescription("Beschreibung", 200, 390, TableColumnDescription.ColumnValueRequirements.NoOtherColumnContentAllowed))
            ColumnDescriptionList.Add(New TableColumnDescription("Menge", 380, 450, TableColumnDescription.ColumnValueRequirements.MustContainValue))
            ColumnDescriptionList.Add(New TableColumnDescription("Einzelpreis", 470, 510, TableColumnDescription.ColumnValueRequirements.MustContainValue))
            ColumnDescriptionList.Add(New TableColumnDescription("Gesamtpreis", 520, 567, TableColumnDescription.ColumnValueRequirements.MustContainValue))
        Else
            ColumnDescriptionList.Add(New TableColumnDescription("Position", 40, 78, TableColumnDescription.ColumnValueRequirements.NoOtherColumnContentAllowed))
            ColumnDescriptionList.Add(New TableColumnDescription("Artikel", 76, 170, TableColumnDescription.ColumnValueRequirements.MustContainValue))
            ColumnDescriptionList.Add(New TableColumnDescription("Beschreibung", 200, 390, TableColumnDescription.ColumnValueRequirements.NoOtherColumnContentAllowed))
            ColumnDescriptionList.Add(New TableColumnDescription("Menge", 388, 415, TableColumnDescription.ColumnValueRequirements.MustContainValue))
            ColumnDescriptionList.Add(New TableColumnDescription("Einzelpreis", 470, 510, TableColumnDescription.ColumnValueRequirements.MustContainValue))
            ColumnDescriptionList.Add(New TableColumnDescription("Gesamtpreis", 520, 567, TableColumnDescription.ColumnValueRequirements.MustContainValue))
        End If
        Return ColumnDescriptionList
    End Function
#End Region

#Region "GetSums"

    ''' <summary>
    ''' Reads the net and gross totals from the printed sum block and the VAT amount next to them.
    ''' It then builds one Group-level sum per group description from the parsed items, plus one
    ''' Voucher-level sum carrying the printed totals.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)

        Dim TotalNetTableSearchResult As PDFLine = Nothing
        Dim TotalGrossTableSearchResult As PDFLine = Nothing

        Dim TotalNetAmountTableFind As List(Of PDFLineItem) = Nothing
        Dim TotalGrossAmountTableFind As List(Of PDFLineItem) = Nothing

        ' Pages are scanned in order. A line found on an earlier page is kept when later pages
        ' have no match, so net and gross totals may come from different pages, and the loop stops
        ' once both are known.
        For Each CurrentPage In CurrentInvoicePDF.Pages


            ' Both labels are searched only within the horizontal range 0 to 200, where the sum
            ' labels sit.
            TotalNetAmountTableFind = CurrentPage.GetItems("Wert Total:", 0, 0, 0, 200)

            TotalGrossAmountTableFind = CurrentPage.GetItems("Gesamt inkl. Mwst.:", 0, 0, 0, 200)

            If TotalNetAmountTableFind.Count <> 0 Then
                TotalNetTableSearchResult = TotalNetAmountTableFind(0).PDFLine
            End If

            If TotalGrossAmountTableFind.Count <> 0 Then
                TotalGrossTableSearchResult = TotalGrossAmountTableFind(0).PDFLine
            End If

            If TotalGrossTableSearchResult IsNot Nothing AndAlso
                TotalNetTableSearchResult IsNot Nothing Then
                Exit For
            End If
        Next


        ' Each total is the last item on its label line. Like the table amounts, it is normalised
        ' to comma decimals before conversion.
        Dim TotalNetString As String = TotalNetTableSearchResult.Items.Item(TotalNetTableSearchResult.Items.Count - 1).Text
        TotalNetString = ConvertAmericanToGerman(TotalNetString)
        Dim TotalNet As Decimal = CType(TotalNetString, Decimal)

        Dim TotalGrossString As String = TotalGrossTableSearchResult.Items.Item(TotalGrossTableSearchResult.Items.Count - 1).Text
        TotalGrossString = ConvertAmericanToGerman(TotalGrossString)
        Dim TotalGross As Decimal = CType(TotalGrossString, Decimal)

        Dim TaxAmount As Decimal = 0
        Dim TaxAmountString = ""

        ' When net and gross total are on the same page, the VAT amount is the last item of the
        ' line right after the net total, but only if that line contains "% Mwst.:". Otherwise the
        ' tax amount stays 0.
        If TotalNetTableSearchResult.PDFPage Is TotalGrossTableSearchResult.PDFPage Then
            If TotalNetTableSearchResult.PDFPage.Lines(TotalNetTableSearchResult.Index + 1).ToString.Contains("% Mwst.:") Then
                Dim SumTableLineItemsCount As Integer = TotalNetTableSearchResult.PDFPage.Lines(TotalNetTableSearchResult.Index + 1).Items.Count

                TaxAmountString = TotalNetTableSearchResult.PDFPage.Lines(TotalNetTableSearchResult.Index + 1).Items(SumTableLineItemsCount - 1).Text

                TaxAmountString = ConvertAmericanToGerman(TaxAmountString)
                TaxAmount = CType(TaxAmountString, Decimal)
            End If
        Else
            ' Summentabelle über 2 Seiten
            Dim FirstIndex As Integer = TotalNetTableSearchResult.Index
            Dim FirstPage As PDFPage = TotalNetTableSearchResult.PDFPage

            If FirstPage.Lines(FirstIndex + 1).ToString.Contains("% Mwst.:") Then
                Dim SumTableLineItemsCount As Integer = FirstPage.Lines(FirstIndex + 1).Items.Count
                TaxAmountString = FirstPage.Lines(FirstIndex + 1).Items(SumTableLineItemsCount - 1).Text

                TaxAmountString = ConvertAmericanToGerman(TaxAmountString)
                TaxAmount = CType(TaxAmountString, Decimal)
            Else
                Dim SecondIndex As Integer = TotalGrossTableSearchResult.Index
                Dim SecondPage As PDFPage = TotalGrossTableSearchResult.PDFPage

                Dim SumTableLineItemsCount As Integer = SecondPage.Lines(SecondIndex - 1).Items.Count
                TaxAmountString = SecondPage.Lines(SecondIndex - 1).Items(SumTableLineItemsCount - 1).Text
                TaxAmountString = ConvertAmericanToGerman(TaxAmountString)
                TaxAmount = CType(TaxAmountString, Decimal)
            End If

        End If
        ' Erzeuge Invoice Portal kompatible Summenhirarchie. Gruppen / Invoicen gesamt
        Dim ResultSumAmounts As New List(Of ParserSumAmount)

        ' All three totals are rounded to two places, away from zero. For example, 12.345 becomes
        ' 12.35.
        TotalNet = Math.Round(TotalNet, 2, MidpointRounding.AwayFromZero)
        TotalGross = Math.Round(TotalGross, 2, MidpointRounding.AwayFromZero)
        TaxAmount = Math.Round(TaxAmount, 2, MidpointRounding.AwayFromZero)


        ' Items without a group heading share the empty group name, so they form one group of
        ' their own.
        Dim InvoiceItemGroups As List(Of String) = InvoiceItems.Select(Function(CurrentItem) CurrentItem.GroupDescription).Distinct.ToList

        For Each CurrentItemGroup As String In InvoiceItemGroups
            Dim CurrentItemGroupString As String = CurrentItemGroup
            Dim CurrentGroupList As List(Of ParserInvoiceItem) = InvoiceItems.Where(Function(CurrenItem) CurrenItem.GroupDescription = CurrentItemGroupString).ToList
            ' Group sums are recomputed from the items' own amounts. Only the voucher-level sum
            ' uses the printed totals.
            Dim TotalNetAmount As Decimal = CurrentGroupList.Sum(Function(currentItem) currentItem.NetAmount)
            Dim TotalGrossAmount As Decimal = CurrentGroupList.Sum(Function(currentItem) currentItem.GrossAmount)
            Dim TotalVatAmount As Decimal = CurrentGroupList.Sum(Function(currentItem) currentItem.VatAmount)

            Dim GroupInvoiceItems As New List(Of ISumItem)
            For Each CurrentItem As ParserInvoiceItem In CurrentGroupList
                GroupInvoiceItems.Add(CType(CurrentItem, ISumItem))
            Next

            Dim CurrentSumGroup As New ParserSumAmount(SumAmountLevels.Group, TotalNetAmount, TotalVatAmount, TotalGrossAmount, GroupInvoiceItems) With {.Name = CurrentItemGroup}
            ResultSumAmounts.Add(CurrentSumGroup)
        Next

        Dim InvoiceItemsAsSumItemList As New List(Of ISumItem)
        For Each CurrentItem As ParserInvoiceItem In InvoiceItems
            InvoiceItemsAsSumItemList.Add(CType(CurrentItem, ISumItem))
        Next

        Dim TotalSumVoucher As New ParserSumAmount(SumAmountLevels.Voucher, TotalNet, TaxAmount, TotalGross, InvoiceItemsAsSumItemList)
        ResultSumAmounts.Add(TotalSumVoucher)

        Return ResultSumAmounts
    End Function

    ''' <summary>
    ''' custom function for sum search
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Dim TotalGrossTableSearchResult As PDFLine = Nothing

        Dim TotalGrossAmountTableFind As List(Of PDFLineItem) = Nothing

        For Each CurrentPage In CurrentInvoicePDF.Pages


            TotalGrossAmountTableFind = CurrentPage.GetItems("Gesamt inkl. Mwst.:", 0, 0, 0, 200)


            If TotalGrossAmountTableFind.Count <> 0 Then
                TotalGrossTableSearchResult = TotalGrossAmountTableFind(0).PDFLine
            End If

            If TotalGrossTableSearchResult IsNot Nothing Then
                Exit For
            End If
        Next


        Dim TotalGrossString As String = TotalGrossTableSearchResult.Items.Item(TotalGrossTableSearchResult.Items.Count - 1).Text
        TotalGrossString = ConvertAmericanToGerman(TotalGrossString)

        Dim GrossTotalAmount As Decimal = Math.Round(CType(TotalGrossString, Decimal), 2, MidpointRounding.AwayFromZero)
        Return GrossTotalAmount
    End Function

#End Region
    ''' <summary>
    ''' Turns a number into comma-decimal form for the later conversion. For example, "1,234.56" has
    ''' its comma removed and its dot made a comma, giving "1234,56". "12.50" becomes "12,50".
    ''' "1.234,56", with the dot before the comma, is left unchanged.
    ''' </summary>
    Private Function ConvertAmericanToGerman(value As String) As String
        Dim AmericanSeperatorFound As Boolean = False
        Dim FormattedValue As String = value

        ' Only when both separators appear does their order decide. A comma before the dot marks
        ' the comma as a thousands separator.
        If value.Contains(",") AndAlso value.Contains(".") Then
            Dim CommaIndex As Integer = value.IndexOf(",")
            Dim DotIndex As Integer = value.IndexOf(".")
            If CommaIndex < DotIndex Then
                ' Falsch rum, tausender trennung ist . Repariere:
                FormattedValue = value.Remove(CommaIndex, 1)
                FormattedValue = FormattedValue.Replace(".", ",")
                AmericanSeperatorFound = True
            End If
            ' A dot before a comma is already comma-decimal. Setting the flag keeps the dot-only
            ' rule below from turning that dot into a comma.
            If DotIndex < CommaIndex Then AmericanSeperatorFound = True
        End If

        ' Prüfung auf amerikanische Notation, füge mal zu beheben
        If Not AmericanSeperatorFound AndAlso value.Contains(".") Then
            FormattedValue = value.Replace(".", ",")
            AmericanSeperatorFound = True
        End If

        Return FormattedValue
    End Function

    ''' <summary>
    ''' Runs during Init after the voucher type is set. Invoices need exactly one date right of
    ''' "Auslieferdatum:" or the read aborts. Corrections get Nothing, which for Date is the default
    ''' value, and that is what every position receives as its delivery date.
    ''' </summary>
    Private Function FindDeliveryDate() As Date
        Dim DeliveryDate As Date = Date.MinValue
        Select Case _voucherType
            Case VoucherTypeEnum.Invoice
                Dim FoundDeliveryDate As List(Of Date) = FirstPage.GetNextPDFLineItemsRight(Of Date)("Auslieferdatum:", 1, 1, True, Forward)
                If FoundDeliveryDate Is Nothing OrElse FoundDeliveryDate.Count <> 1 Then Throw New ReadInvoiceFailedException(My.Resources.FrankeFoodservice_NoDeliveryDateAndNoPerformancePeriodFoundMessage)
                DeliveryDate = FoundDeliveryDate(0)
            Case VoucherTypeEnum.InvoiceCreditNote
                DeliveryDate = Nothing
        End Select

        Return DeliveryDate

    End Function

#End Region


End Class
