' Reads one vendor's German-language PDF invoices and turns them into head data, addresses,
' performance periods, line items and sum amounts for the PdfParser base. Init runs the
' document-wide searches once and caches the results in fields: the first page, invoice number,
' voucher type, a horizontal split bound from the VAT-ID label, the logistics appendix page, the
' items table and the sum table. Later overrides read those fields, so Init must finish first.
' Item rows are classified by cell count and folded into items whose VAT rates are looked up in
' the sum table, and the recipient scan records a store number that FindStoreNo falls back on.
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports EM3.V2.PDF.Reader.AddOns

Public Class AirLiquide
    Inherits PdfParser

    ''' <summary>
    ''' Full path as passed to Init; GetVoucherFiles reports only its file-name part.
    ''' </summary>
    Private _currentFileName As String = ""
    ''' <summary>
    ''' Set by GetVoucherType in Init; stays None unless the first word on page one reads 'rechnung'
    ''' in any letter case.
    ''' </summary>
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    Private _invoiceNo As String = ""
    ''' <summary>
    ''' Page index 0 of the document, cached in Init before any search that goes through FirstPage
    ''' or _firstPage, so those searches see Nothing if they run before Init.
    ''' </summary>
    Private _firstPage As PDFPage = Nothing
    ''' <summary>
    ''' Left edge of the first 'USt-ID-Nr' item on page one. The address methods treat items left of
    ''' it, less a margin, as the recipient and billing column and items right of it as the sender
    ''' column. Decimal = Nothing means 0 until Init sets it.
    ''' </summary>
    Private _splitBound As Decimal = Nothing
    ''' <summary>
    ''' 1-based number of the page where the appendix heading was found, or -1. A value above 0
    ''' makes GetPerformancePeriod try the appendix first and makes GetDeliveryAddresses ignore
    ''' recipient labels on that page and every later page.
    ''' </summary>
    Private _logistischerAnhangStart As Integer = -1
    Private _itemsTable As Table = Nothing
    Private _sumTable As Table = Nothing
    ''' <summary>
    ''' Store number collected from the recipient labels: the literal 'Null' means none seen yet,
    ''' 'NIX' means two different numbers were seen, and anything else is the one number found.
    ''' FindStoreNo reads it only as a fallback.
    ''' </summary>
    Private _storeNumber As String = "Null"
    Dim _Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Dim _Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward
    Private _LastPage As PDFPage = Nothing
    Dim _InvoiceTypeName As String = "AirLiquide"
    Dim _InvoiceTypeId As Integer = 8

    ''' <summary>
    ''' Runs the document-wide lookups once per file, in an order the later steps rely on:
    ''' _firstPage must be set before the invoice number, voucher type and split bound are read from
    ''' it, and _splitBound and _logistischerAnhangStart must be set before GetDeliveryAddresses
    ''' filters on them. Each lookup may throw ReadInvoiceFailedException, which ends Init with the
    ''' remaining fields at their defaults.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As Ixnovia.Formats.PDF.Reader.PDF)
        MyBase.Init(currentFileName, currentPDF)

        _currentFileName = currentFileName
        _firstPage = CurrentInvoicePDF.Pages.Item(0)
        _invoiceNo = GetInvoiceNo()
        _voucherType = GetVoucherType()
        _splitBound = GetSplitBound()
        _logistischerAnhangStart = FindLogistischerAnhang()
        ' Both tables are extracted once here; GetInvoiceItems walks _itemsTable, while
        ' FindTaxRate and the sum lookups read _sumTable, so a change to either table description
        ' affects all of those readers.
        _itemsTable = GetItemsTable()
        _sumTable = GetSumTable()
        ' Called for its side effect: the scan fills _storeNumber, which FindStoreNo needs later
        ' when the head carries no store number. The returned address list is discarded here.
        GetDeliveryAddresses()
    End Sub

    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return _Backward
        End Get
    End Property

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

    Friend ReadOnly Property LastPage As PDFPage
        Get
            Return _LastPage
        End Get
    End Property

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
    ''' Declares the mapping types this parser offers: customer number, names, street, postcode,
    ''' city, country and contact for sender, recipient and exporter, a store number for the
    ''' recipient, and store number, names and address fields for bill-to.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings() As List(Of EM3MappingType)
        Get
            Dim retVal As New List(Of EM3MappingType) From {
                EM3MappingType.ClientSenderCustomerNumber,
                EM3MappingType.ClientSenderName1,
                EM3MappingType.ClientSenderNameAdditional,
                EM3MappingType.ClientSenderStreet,
                EM3MappingType.ClientSenderPostcode,
                EM3MappingType.ClientSenderCity,
                EM3MappingType.ClientSenderCountry,
                EM3MappingType.ClientSenderContact,
                EM3MappingType.ClientRecipientCustomerNumber,
                EM3MappingType.ClientRecipientName1,
                EM3MappingType.ClientRecipientNameAdditional,
                EM3MappingType.ClientRecipientStreet,
                EM3MappingType.ClientRecipientPostcode,
                EM3MappingType.ClientRecipientCity,
                EM3MappingType.ClientRecipientCountry,
                EM3MappingType.ClientRecipientContact,
                EM3MappingType.ClientRecipientStoreNo,
                EM3MappingType.ClientBillToStoreNo,
                EM3MappingType.ClientBillToName1,
                EM3MappingType.ClientBillToNameAdditional,
                EM3MappingType.ClientBillToStreet,
                EM3MappingType.ClientBillToPostCode,
                EM3MappingType.ClientBillToCity,
                EM3MappingType.ClientBillToCountry,
                EM3MappingType.ExporterCustomerNumber,
                EM3MappingType.ExporterName1,
                EM3MappingType.ExporterNameAdditional,
                EM3MappingType.ExporterStreet,
                EM3MappingType.ExporterPostcode,
                EM3MappingType.ExporterCity,
                EM3MappingType.ExporterCountry,
                EM3MappingType.ExporterContact
            }
            Return retVal
        End Get
    End Property


    ''' <summary>
    ''' Returns two entries for the same PDF, one as the voucher and one as the summary page, both
    ''' carrying only the file name without its directory.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim VoucherFiles = New List(Of VoucherFile) From {
            New VoucherFile(EM3Invoice.VoucherFileTypes.Voucher, System.IO.Path.GetFileName(_currentFileName))
        }
        Dim appendix As New VoucherFile(EM3Invoice.VoucherFileTypes.SummaryPage, System.IO.Path.GetFileName(_currentFileName))
        VoucherFiles.Add(appendix)
        Return VoucherFiles
    End Function


    ''' <summary>
    ''' Recognises the format from a fixed position: line index 8, the ninth line of page one, must
    ''' start with two items that, trimmed and lowercased, spell the vendor's two-word name. Fewer
    ''' than two items returns False, and any exception while indexing, such as a first page with
    ''' fewer than nine lines, is caught and also returns False, so detection does not throw.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
        Try
            Dim LineItems As List(Of PDFLineItem) = parsedPDF.Pages(0).Lines(8).Items
            If LineItems Is Nothing OrElse LineItems.Count < 2 Then Return False
            If LineItems(0).Text.Trim.ToLower() <> "air" Then Return False
            If LineItems(1).Text.Trim.ToLower() <> "liquide" Then Return False
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Searches the whole document forward for the first occurrence of each heading word on its
    ''' own. A page is reported only when both first hits sit on the very same PDFLine object,
    ''' compared by reference; if the first 'ANHANG' lies on another line, the result is -1 even if
    ''' the full heading appears later. The returned page number is treated as 1-based elsewhere, as
    ''' in Pages(n - 1).
    ''' </summary>
    Private Function FindLogistischerAnhang() As Integer
        Dim retVal As Integer = -1
        Dim WordItem1 = CurrentInvoicePDF.SearchFirstWordItem("LOGISTISCHER", False, Me.Forward)
        Dim WordItem2 = CurrentInvoicePDF.SearchFirstWordItem("ANHANG", False, Me.Forward)
        If WordItem2 IsNot Nothing AndAlso WordItem1 IsNot Nothing Then
            Dim Line1 As PDFLine = WordItem1.PDFLine
            Dim Line2 As PDFLine = WordItem2.PDFLine
            If Line1 Is Line2 Then
                retVal = Line1.PDFPage.PageNo
            End If
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Takes the left edge of the first 'USt-ID-Nr' item on page one as the column split. Without
    ''' that label the whole parse fails in Init, since the address methods depend on this bound to
    ''' separate the columns.
    ''' </summary>
    Private Function GetSplitBound() As Decimal
        Dim result As PDFLineItem = FirstPage.SearchFirstWordItem("USt-ID-Nr", False, Me.Forward)
        If result Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
        Return result.LeftBound
    End Function

    ''' <summary>
    ''' Reads the items to the right of 'Rechnung' on page one. The expected layout is a colon, then
    ''' the number, then a 'Datum' item further right: [':', 'N1', 'Datum', ...] yields 'N1'. Fewer
    ''' than two items, a first item other than ':', or no item containing 'Datum' each raise the
    ''' structure-changed error instead of guessing which item is the number.
    ''' </summary>
    Private Function GetInvoiceNo() As String
        Dim searchOutput As List(Of PDFLineItem) = _firstPage.GetNextPDFLineItemsRight("Rechnung", 0.1D, 0.1D, False, Me.Forward)
        If searchOutput Is Nothing OrElse searchOutput.Count < 2 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)

        'Find Invoicenumber, if more than one nummer search using word 'Datum' as helper 
        If searchOutput.Find(Function(currentItem) currentItem.Text.Contains("Datum")) Is Nothing OrElse searchOutput(0).Text <> ":" Then
            Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_PDFStructureInvoiceNoChangedMessage)
        End If
        Return searchOutput(1).Text
    End Function

    ''' <summary>
    ''' Classifies the voucher from the first item of the first line on page one alone. Lowercased
    ''' 'rechnung' gives Invoice; any other word leaves None without an error. Only a Nothing item
    ''' raises the fatal first-page error.
    ''' </summary>
    Public Function GetVoucherType() As VoucherTypeEnum
        Dim retVal As VoucherTypeEnum = VoucherTypeEnum.None
        Dim WordItem As PDFLineItem = FirstPage.Lines(0).Items(0)

        'Standard Verfahren

        If WordItem Is Nothing Then
            Throw New ApplicationException(My.Resources.General_FirstPageFatalErrorMessage)
        Else
            Select Case WordItem.Text.ToLower()
                Case "rechnung"
                    retVal = VoucherTypeEnum.Invoice
            End Select
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Builds the head from the cached invoice number and voucher type plus searches for date,
    ''' currency, payment condition and store number. Payment condition and store number are set
    ''' after construction because the HeadInformation constructor takes only the first four values.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim InvoiceDate As Date = FindInvoiceDate()

        'Read Currency
        Dim leadLine As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Währung")
        If leadLine Is Nothing OrElse leadLine.Count < 2 Then Throw New ReadInvoiceFailedException(My.Resources.General_HeadChangedMessage)
        Dim resultString As String = leadLine(1).Text
        Dim currency As CurrencyEnum
        ' Only 'EUR' as the second item right of 'Währung' is accepted; any other code aborts with
        ' the currency error rather than being mapped.
        If resultString = "EUR" Then
            currency = CurrencyEnum.EUR
        Else
            Throw New ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)
        End If

        Dim retVal As New HeadInformation(_invoiceNo, InvoiceDate, currency, _voucherType)

        Dim paymentCondition As String = FindPaymentCondition()
        Dim storeNo As String = FindStoreNo()
        retVal.PaymentCondition = paymentCondition
        retVal.StoreNo = storeNo

        Return retVal
    End Function


    ''' <summary>
    ''' Looks for the store number in the head first, then falls back to the number gathered from
    ''' recipient labels. A 'Store' hit is preferred over 'Restaurant'. A value counts only when its
    ''' line lies above the 'Bezeichnung' item-table header, that is, has a smaller line index, so
    ''' matches inside the items are ignored. The literal 'Null' marks 'nothing found' throughout
    ''' and becomes an empty string at the end.
    ''' </summary>
    Private Function FindStoreNo() As String
        'Prüfen ob Storenummer im Kopf 
        Dim headSearchIsOk As Boolean = False
        Dim storeNo As String = "Null"
        Dim searchKey As String = ""
        Dim searchResultStore As List(Of PDFLineItem) = FirstPage.SearchContainingItems("Store", True, Forward)

        Dim searchResultRestaurant As List(Of PDFLineItem) = FirstPage.SearchContainingItems("Restaurant", False, Forward)

        If searchResultStore Is Nothing OrElse searchResultStore.Count = 0 Then
            If searchResultRestaurant Is Nothing OrElse searchResultRestaurant.Count = 0 Then
                headSearchIsOk = False
            End If
        End If

        If searchResultStore IsNot Nothing AndAlso searchResultStore.Count > 0 Then
            searchKey = "Store"
            headSearchIsOk = True
        End If

        If headSearchIsOk = False Then
            If searchResultRestaurant IsNot Nothing AndAlso searchResultRestaurant.Count > 0 Then
                searchKey = "Restaurant"
                headSearchIsOk = True
            End If
        End If

        If headSearchIsOk Then
            Dim wordLeftBound As PDFLineItem = _firstPage.SearchFirstWordItem("Bezeichnung", False, Forward)
            If wordLeftBound Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_HeadChangedMessage)

            Dim searchOutput As New List(Of PDFLineItem)
            Select Case searchKey
                Case "Store"
                    ' The anchor is the full text of the first 'Store' hit, so a hit like
                    ' 'Store-Nr.' is matched as a whole. An empty result throws here, unlike the
                    ' Restaurant branch, which just leaves 'Null'.
                    searchOutput = FirstPage.GetNextPDFLineItemsRight(searchResultStore(0).Text)
                    If searchOutput Is Nothing OrElse searchOutput.Count = 0 Then
                        Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_NoStoreNoIdentifiedMessage)
                    ElseIf wordLeftBound.PDFLine.Index > searchOutput(0).PDFLine.Index Then
                        'Handle space at End of Store and Store Number
                        If searchOutput(0).Text.Contains("Nr.:") Then
                            ' Strips the label whether it stands alone or is glued to the value.
                            ' For items ['Nr.:', 'V1'] the first becomes empty and is replaced by
                            ' 'V1'; for ['Nr.:V1'] it becomes 'V1' directly.
                            searchOutput(0).Text = searchOutput(0).Text.Replace("Nr.:", "")
                            If searchOutput(0).Text = "" And searchOutput.Count > 1 Then searchOutput(0).Text = searchOutput(1).Text
                        End If

                        Try
                            storeNo = CStr(searchOutput(0).Text)
                        Catch ex As Exception
                            Throw New ReadInvoiceFailedException(String.Format(My.Resources.AirLiquide_StoreNoNotIntegerMessage, searchOutput(0).Text))
                        End Try

                    End If
                Case "Restaurant"
                    ' Restaurant matches are optional: no items, or a line at or below the item
                    ' header, leave storeNo as 'Null' without an error.
                    searchOutput = FirstPage.GetNextPDFLineItemsRight(searchResultRestaurant(0).Text)
                    If searchOutput Is Nothing OrElse searchOutput.Count = 0 Then Exit Select
                    If wordLeftBound.PDFLine.Index <= searchOutput(0).PDFLine.Index Then Exit Select


                    Try
                        storeNo = CStr(searchOutput(0).Text)
                    Catch ex As Exception
                        Throw New ReadInvoiceFailedException(String.Format(My.Resources.AirLiquide_StoreNoNotIntegerMessage, searchOutput(0).Text))
                    End Try

            End Select
        End If

        ' Falls back to the recipient scan only when Init's GetDeliveryAddresses saw exactly one
        ' distinct number; 'NIX' for conflicting numbers and 'Null' for none both end as an empty
        ' store number.
        If storeNo = "Null" Then
            If _storeNumber <> "Null" AndAlso _storeNumber <> "NIX" Then
                storeNo = _storeNumber
            End If
        End If
        If storeNo = "Null" Then storeNo = ""
        Return storeNo
    End Function

    ''' <summary>
    ''' Collects the payment-condition text between the last 'Zahlungsbedingungen' label and the
    ''' last 'Regulierer' label in the document, both found by searching backward. The two labels
    ''' must be on one page. The lines GetLines returns between their UpperBound values are trimmed
    ''' and joined with single spaces, leaving a trailing space; no lines in between gives an empty
    ''' string, not an error.
    ''' </summary>
    Private Function FindPaymentCondition() As String
        Dim retVal As String = ""
        Dim conditionItem As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Zahlungsbedingungen", True, Backward)
        Dim payerItem As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Regulierer", True, Backward)
        If conditionItem Is Nothing OrElse payerItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_HeadChangedMessage)
        Dim XBound1 As Decimal = conditionItem.UpperBound
        Dim XBound2 As Decimal = payerItem.UpperBound
        Dim Page As Integer = conditionItem.PDFLine.PDFPage.PageNo
        Dim PageBound As Integer = payerItem.PDFLine.PDFPage.PageNo
        If Page <> PageBound Then Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_PaymentConditionsNotOnOnePageMessage)
        Dim result As Boolean = True
        ' PageNo is 1-based while Pages is indexed from 0, hence Page - 1.
        Dim lines As List(Of PDFLine) = CurrentInvoicePDF.Pages(Page - 1).GetLines(XBound1, XBound2)
        If lines Is Nothing OrElse lines.Count = 0 Then result = False
        If result Then
            For Each line In lines
                retVal = retVal & line.ToString.Trim & " "
            Next
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Requires exactly two items to the right of 'Datum'; any other count throws. The second item
    ''' is parsed with CDate, which follows the current culture's date format, and a parse failure
    ''' appends the raw text to the error message.
    ''' </summary>
    Private Function FindInvoiceDate() As Date
        Dim retVal As Date = New Date(1, 1, 1)
        Dim stringResult As String = ""
        Dim searchResult As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Datum")
        If searchResult Is Nothing OrElse searchResult.Count <> 2 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage)
        stringResult = searchResult(1).Text
        Try
            retVal = CDate(stringResult)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_UnknownDateStructureMessage + stringResult)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Result of GetPeriodDates. When DatesAreValid is False, both dates are left at Nothing, which
    ''' for Date is Date.MinValue.
    ''' </summary>
    Private Structure GetPeriodDatesResult
        Dim PeriodStart As Date
        Dim PeriodStop As Date
        Dim DatesAreValid As Boolean
    End Structure

    ''' <summary>
    ''' Returns a list with exactly one period or throws. With an appendix page it tries the words
    ''' after 'Zeitraum' on that page, then the appendix period table; without an appendix, or when
    ''' both appendix readers return Nothing, it reads the period from the item area, which throws
    ''' instead of returning Nothing.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim perfPeriod As PerformancePeriod = Nothing
        Dim retVal As New List(Of PerformancePeriod)
        Dim useAdditionalSearch As Boolean = False

        If _logistischerAnhangStart > 0 Then useAdditionalSearch = True
        'Is 1 Page Invoice with appendix
        If useAdditionalSearch Then
            perfPeriod = FindAppendixPeriodV2()
            If perfPeriod Is Nothing Then perfPeriod = FindAppendixPeriod()
        End If

        If Not useAdditionalSearch Or perfPeriod Is Nothing Then perfPeriod = FindItemsPeriod()
        'If all Else Fails

        retVal.Add(perfPeriod)
        Return retVal
    End Function


    ''' <summary>
    ''' Makes two attempts. First it takes the first 'Zeitraum' in the document and the line
    ''' directly below it on the same page, which must hold 'vom … bis …' dates. If that word is
    ''' absent or the dates do not parse, it takes the last 'Zeitraum', searching backward, and
    ''' reads its own line. Only when that also fails, or no 'Zeitraum' exists, does it throw.
    ''' </summary>
    Private Function FindItemsPeriod() As PerformancePeriod
        Dim somethingWentWrong As Boolean = False
        Dim periodDates As New GetPeriodDatesResult
        Dim retVal As PerformancePeriod = Nothing

        'Try Performance Period next to 'Leistungszeitraum' Word
        Dim wordItem As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Zeitraum", True, Forward)

        If wordItem Is Nothing Then somethingWentWrong = True

        If Not somethingWentWrong Then
            ' Line index + 1 picks the following line, and PageNo - 1 converts the 1-based page
            ' number into the 0-based Pages index.
            Dim searchIndex As Integer = wordItem.PDFLine.Index + 1
            Dim searchPageNo As Integer = wordItem.PDFLine.PDFPage.PageNo - 1
            Dim searchLine As PDFLine = CurrentInvoicePDF.Pages(searchPageNo).Lines(searchIndex)
            'Check if next Line has Period
            periodDates = GetPeriodDates(searchLine)
            ' First Attempt to Find Period Dates has failed. 
            If Not periodDates.DatesAreValid Then somethingWentWrong = True
        End If

        'Try to find next Performance Period set

        If somethingWentWrong Then
            wordItem = CurrentInvoicePDF.SearchFirstWordItem("Zeitraum", True, Backward)
            If wordItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_NoPerformancePeriodMessage)
            Dim searchLine As PDFLine = wordItem.PDFLine
            periodDates = GetPeriodDates(searchLine)
        End If

        If periodDates.DatesAreValid Then

            retVal = New PerformancePeriod(periodDates.PeriodStart, periodDates.PeriodStop)
        Else
            Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_PeriodsNoPerformancePeriodMessage)
        End If


        Return retVal
    End Function

    ''' <summary>
    ''' Checks that the lowercased line text contains both 'vom' and 'bis', then takes the item
    ''' after the last item containing each word, using Item.Index as the position in Items. For
    ''' items ['Zeitraum', 'vom', D1, 'bis', D2] that gives indexes 2 and 4, parsed with CDate. The
    ''' item test is case-sensitive while the line test is not, so a capitalised 'Vom' leaves the
    ''' index at 0, pointing at the first item. Any index or parse error yields an invalid result
    ''' rather than an exception.
    ''' </summary>
    Private Function GetPeriodDates(searchLine As PDFLine) As GetPeriodDatesResult
        Dim retVal As New GetPeriodDatesResult
        Dim startIndex As Integer = 0
        Dim stopIndex As Integer = 0

        retVal.PeriodStart = Nothing
        retVal.PeriodStop = Nothing
        retVal.DatesAreValid = False

        If searchLine.ToString.Trim.ToLower().Contains("vom") AndAlso searchLine.ToString.Trim.ToLower.Contains("bis") Then

            For Each Item In searchLine.Items
                If Item.Text.Contains("vom") Then startIndex = Item.Index + 1
                If Item.Text.Contains("bis") Then stopIndex = Item.Index + 1
            Next
            Try
                retVal.PeriodStart = CDate(searchLine.Items(startIndex).Text)
                retVal.PeriodStop = CDate(searchLine.Items(stopIndex).Text)
                retVal.DatesAreValid = True
            Catch ex As Exception
                retVal.PeriodStart = Nothing
                retVal.PeriodStop = Nothing
                retVal.DatesAreValid = False
            End Try
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Reads the appendix period directly: the items right of 'Zeitraum' on the appendix page must
    ''' read ['vom', D1, 'bis', D2]. ParseExact with 'dd/MM/yyyy' and a null provider treats '/' as
    ''' the current culture's date separator, not a literal slash. Every failure, including too few
    ''' items or a Nothing list, is swallowed and returns Nothing so the caller can fall back.
    ''' </summary>
    Private Function FindAppendixPeriodV2() As PerformancePeriod
        Dim retVal As PerformancePeriod = Nothing
        Try
            Dim DateWordResults As List(Of PDFLineItem) = CurrentInvoicePDF.Pages(_logistischerAnhangStart - 1).GetNextPDFLineItemsRight("Zeitraum")
            If DateWordResults(0).Text = "vom" And DateWordResults(2).Text = "bis" Then
                Dim DateAsDate As Date = Date.ParseExact(DateWordResults(1).Text, "dd/MM/yyyy", Nothing)
                Dim DateAsDate2 As Date = Date.ParseExact(DateWordResults(3).Text, "dd/MM/yyyy", Nothing)
                retVal = New PerformancePeriod(DateAsDate, DateAsDate2)
            End If
        Catch ex As Exception

        End Try

        Return retVal
    End Function
    ''' <summary>
    ''' Reads the appendix period table. It starts after two consecutive header lines matched by
    ''' text and ends at an 'Einheiten' line followed by a 'Periode 1 Periode 2 Total' line. Three
    ''' columns are described by fixed ranges: a description and the start and end dates. The dates
    ''' come from the row whose description contains 'Total', the last one if several match.
    ''' Extraction errors throw, while conversion errors or a missing Total row return Nothing so
    ''' the caller falls back to the item area.
    ''' </summary>
    Private Function FindAppendixPeriod() As PerformancePeriod
        ' A local table, separate from the _sumTable field despite the name.
        Dim SumTable As Table = Nothing
        Dim TableListLineS0 As New List(Of String)
        TableListLineS0.Add("Geb.")
        TableListLineS0.Add("Bewegungen")
        TableListLineS0.Add("Lager")
        TableListLineS0.Add("Periode")
        TableListLineS0.Add("Anzahl")
        TableListLineS0.Add("Mietetage")
        TableListLineS0.Add("Mietetage")
        TableListLineS0.Add("Mietetage")
        Dim TableLineS0 As TableSequenceLine = New TableSequenceLine(TableListLineS0, TableSequenceLine.TableTerminationSequenceSearchMode.MatchText)

        '--------------------------
        Dim TableListLineS1 As New List(Of String)
        TableListLineS1.Add("Art")
        TableListLineS1.Add("geliefert")
        TableListLineS1.Add("zurückgebr.")
        TableListLineS1.Add("+/-")
        TableListLineS1.Add("von")
        TableListLineS1.Add("bis")
        TableListLineS1.Add("Tage")
        TableListLineS1.Add("Bestand")
        TableListLineS1.Add("für")
        TableListLineS1.Add("Bezüge")
        TableListLineS1.Add("gesamt")

        Dim TableLine1 As TableSequenceLine = New TableSequenceLine(TableListLineS1, TableSequenceLine.TableTerminationSequenceSearchMode.MatchText)


        '--------------------------------------------

        Dim TS1 As List(Of TableSequenceLine) = New List(Of TableSequenceLine) From {TableLineS0, TableLine1}
        Dim TableTerminationSequence As TableTerminationSequence = New TableTerminationSequence(TS1, False)
        ' Gesammelte Liste mit TerminationsLines aufbauen.
        '####Start Anpassung ############################## 
        Dim TerminationList As List(Of TableTerminationSequence) = New List(Of TableTerminationSequence)
        TerminationList.Add(TableTerminationSequence)
        Dim TableListLine11 As New List(Of String)
        TableListLine11.Add("Periode")
        TableListLine11.Add("1")
        TableListLine11.Add("Periode")
        TableListLine11.Add("2")
        TableListLine11.Add("Total")

        Dim TableListLine22 As New List(Of String)
        TableListLine22.Add("Einheiten")
        Dim TableLine11 As TableSequenceLine = New TableSequenceLine(TableListLine11, TableSequenceLine.TableTerminationSequenceSearchMode.MatchText)
        Dim TableLine22 As TableSequenceLine = New TableSequenceLine(TableListLine22, TableSequenceLine.TableTerminationSequenceSearchMode.MatchText)

        Dim TS2 As List(Of TableSequenceLine) = New List(Of TableSequenceLine) From {TableLine22, TableLine11}
        Dim TableTerminationSequence2 As TableTerminationSequence = New TableTerminationSequence(TS2, False)
        Dim TerminationList2 As List(Of TableTerminationSequence) = New List(Of TableTerminationSequence)
        TerminationList2.Add(TableTerminationSequence2)

        'ColumnDescriptions 

        Dim Tcd As List(Of TableColumnDescription) = New List(Of TableColumnDescription)
        Tcd.Add(New TableColumnDescription("Beschreibung", -755, -650, TableColumnDescription.ColumnValueRequirements.None))
        Tcd.Add(New TableColumnDescription("Beginn", -395, -340, TableColumnDescription.ColumnValueRequirements.None))
        Tcd.Add(New TableColumnDescription("Ende", -340, -285, TableColumnDescription.ColumnValueRequirements.None))
        'Create Tabledescription Object
        Dim NettoPreisTableDescription As TableDescription = New TableDescription("Zeitraumtabelle", TerminationList, TerminationList2, Tcd)

        Try
            SumTable = CurrentInvoicePDF.GetTable(NettoPreisTableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try

        Dim StartDate As Date = Nothing
        Dim StopDate As Date = Nothing
        Dim totalFound As Boolean = False
        Try
            ' A Nothing table from GetTable fails inside this Try as well and returns Nothing.
            For Each Row In SumTable.Rows


                If Row.TableCells.Item("Beschreibung").CellValue.ToString().Contains("Total") Then
                    StartDate = CDate(Row.TableCells.Item("Beginn").CellValue)
                    StopDate = CDate(Row.TableCells.Item("Ende").CellValue)
                    totalFound = True
                End If
            Next Row
        Catch ex As Exception
            Return Nothing

        End Try

        If Not totalFound Then Return Nothing
        Return New PerformancePeriod(StartDate, StopDate)
    End Function


    ''' <summary>
    ''' Builds the single bill-to address from the left column of page one. The lines are those
    ''' GetLines returns between the 'Auftraggeber' label's LowerBound and the UpperBound of the
    ''' first underscore rule. In each line, items starting within 10 units of the split bound or to
    ''' its right are dropped. The lines after the first one that contains the vendor name make up
    ''' the address.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)

        'Get Dividing Line at xMax of Recipient.
        Dim DividingLines As List(Of PDFLineItem) = FirstPage.SearchContainingItems("___________", True, Forward)
        If DividingLines Is Nothing OrElse DividingLines.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotDividedMessage)
        Dim RecpientAddressRightBound As Decimal = DividingLines(0).UpperBound
        'Get Left Dividing Bound from First Word.
        Dim LeftBound As PDFLineItem = FirstPage.SearchFirstWordItem("Auftraggeber", True, Forward)
        If LeftBound Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotDividedMessage)
        Dim RecpientAddressLeftBound As Decimal = LeftBound.LowerBound
        Dim InvoiceAddressIsBelow As Decimal = Me._splitBound
        Dim LinesWithAdresses As List(Of PDFLine) = FirstPage.GetLines(RecpientAddressLeftBound, RecpientAddressRightBound)
        If LinesWithAdresses Is Nothing OrElse LinesWithAdresses.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotDividedMessage)

        Dim AddressLines As New List(Of String)
        For Each Line In LinesWithAdresses
            Dim LineString As String = ""
            For Each Item In Line.Items
                Dim takeItem As Boolean = True
                ' With a split bound of 400, items starting at 390 or more are skipped, so text
                ' starting just left of the VAT label stays out of the billing address.
                If Item.LeftBound >= InvoiceAddressIsBelow - 10 Then
                    takeItem = False
                End If

                If takeItem Then
                    LineString = LineString + Item.Text + " "
                End If
            Next Item
            If LineString <> "" Then
                AddressLines.Add(LineString)
            End If


        Next Line
        Dim AddressStartFound As Boolean = False
        Dim ValidAddressLines As New List(Of String)
        ' The line holding the vendor name is itself excluded; only later lines are kept, and
        ' every one of them up to the end of the band counts as address.
        For Each Line In AddressLines
            If AddressStartFound Then
                ValidAddressLines.Add(Line)
            End If
            If Line.Contains("AIR LIQUIDE") Then
                AddressStartFound = True
            End If
        Next Line
        ' At least three lines are needed: the first is the name, the second-to-last the street
        ' and the last the postcode and city; lines in between become the additional name. Name
        ' and street keep the trailing space that each collected line ends with.
        If ValidAddressLines Is Nothing OrElse ValidAddressLines.Count < 3 Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)

        Dim MainName As String = ValidAddressLines(0)
        Dim StreetName As String = ValidAddressLines(ValidAddressLines.Count - 2)
        ' Each collected line ends with a space, so splitting 'P1 C1 C2 ' gives ['P1', 'C1', 'C2',
        ' ''], and the city becomes 'C1 C2' after Trim. A line 'P1 ' splits to ['P1', ''], passes
        ' the count check and gives an empty city.
        Dim postcodelineElements As List(Of String) = ValidAddressLines(ValidAddressLines.Count - 1).Split({" "c}).ToList
        If postcodelineElements Is Nothing OrElse postcodelineElements.Count < 2 Then Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_PostcodeAndCityNotFoundMessage)
        Dim postcodeName As String = postcodelineElements(0)
        Dim cityName As String = ""
        For i = 1 To postcodelineElements.Count - 1
            cityName = cityName + postcodelineElements(i) + " "
        Next i

        Dim AdditionalAddress As String = ""
        ' With exactly three lines the loop runs from 1 to 0 and adds nothing, so
        ' AdditionalAddress stays empty.
        For i = 1 To ValidAddressLines.Count - 3
            AdditionalAddress = AdditionalAddress + ValidAddressLines(i) + " "
        Next
        Dim retVal As New ParserAddress(AddressTypeEnum.BillTo, MainName, postcodeName, cityName.Trim, "", "")
        retVal.Address = StreetName
        retVal.AdditionalAddressName = AdditionalAddress
        Return New List(Of ParserAddress) From {retVal}

    End Function

    ''' <summary>
    ''' Collects recipient addresses from every 'Warenempfänger' label in the document, skipping
    ''' labels in the right-hand column, whose left edge is within 10 units of the split bound or
    ''' beyond, and labels on or after the appendix page. No label at all throws. Init calls this to
    ''' fill _storeNumber; running it again over the same document leaves _storeNumber unchanged.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Dim retVal As New List(Of ParserAddress)
        Dim LineItemsWithStore As List(Of PDFLineItem) = CurrentInvoicePDF.SearchContainingItems("Warenempfänger", True, Forward)
        If LineItemsWithStore Is Nothing OrElse LineItemsWithStore.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_RecipientNotFoundMessage)
        For Each LineItem In LineItemsWithStore
            Dim addressOnPage As Boolean = True
            If LineItem.LeftBound >= Me._splitBound - 10 Then addressOnPage = False
            If _logistischerAnhangStart > 0 AndAlso LineItem.PDFLine.PDFPage.PageNo >= _logistischerAnhangStart Then addressOnPage = False
            If addressOnPage Then
                Dim firstLine As PDFLine = LineItem.PDFLine
                ' Street, postcode or city, and contact come from the line directly below the
                ' label on the same page.
                Dim secondLine As PDFLine = LineItem.PDFLine.PDFPage.Lines(LineItem.PDFLine.Index + 1)
                'Get Name 
                Dim name As String = ""
                ' The name starts at the fourth item, index 3, skipping the first three items of
                ' the label line.
                For i = 3 To firstLine.Items.Count - 1
                    name += firstLine.Items(i).Text & " "
                Next

                Dim StoreNoString As String = "Null"
                ' Store-number patterns are tried in order. 'Store Nr.:' takes the item after an
                ' exact 'Nr.:' item, or the text after the colon in an item beginning with 'Nr.:'.
                ' 'Store-Nr.' and plain 'Store' take the item after the last exact match, and
                ' 'Restaurant Nr.' the item after the last 'Nr.' item. When no exact item matches,
                ' Index stays 0 and the line's first item is taken.
                If firstLine.ToString.Contains("Store Nr.:") Then
                    For Each Item In firstLine.Items
                        If Item.Text = "Nr.:" Then
                            Try
                                ' A trailing 'Nr.:' with nothing after it raises an index error,
                                ' and the catch leaves 'Null'.
                                StoreNoString = firstLine.Items(Item.Index + 1).Text
                                Exit For
                            Catch ex As Exception
                                Exit For
                            End Try
                        End If
                        If Item.Text.StartsWith("Nr.:") Then
                            StoreNoString = Item.Text.After(":")
                            Exit For
                        End If

                    Next Item
                ElseIf firstLine.ToString.Contains("Store-Nr.") Then
                    Dim Index As Integer = 0
                    For Each Item In firstLine.Items
                        If Item.Text = "Store-Nr." Then
                            Index = Item.Index + 1
                        End If
                    Next Item
                    StoreNoString = firstLine.Items(Index).Text

                ElseIf firstLine.ToString.Contains("Store") Then
                    Dim Index As Integer = 0
                    For Each Item In firstLine.Items
                        If Item.Text = "Store" Then
                            Index = Item.Index + 1
                        End If
                    Next Item
                    StoreNoString = firstLine.Items(Index).Text

                ElseIf firstLine.ToString.Contains("Restaurant Nr.") Then
                    Dim Index As Integer = 0
                    For Each Item In firstLine.Items
                        If Item.Text = "Nr." Then
                            Index = Item.Index + 1
                        End If
                    Next Item
                    StoreNoString = firstLine.Items(Index).Text
                End If
                ' The first number seen is kept; a different one later switches the field to
                ' 'NIX', which no later value undoes, so FindStoreNo falls back only when all
                ' labels agree.
                If StoreNoString <> "Null" Then
                    If _storeNumber = "Null" Then _storeNumber = StoreNoString
                    If _storeNumber <> StoreNoString Then _storeNumber = "NIX"
                End If
                Dim switch As Boolean = False
                Dim switchISOn As Boolean = False
                Dim streetString As String = ""
                Dim postcodeCityString As String = ""
                Dim contactName As String = ""


                ' Splits the line at the first '-' item: items before it form the street, the
                ' single item right after it the postcode-and-city string, and the rest the
                ' contact. ['S1', 'S2', '-', 'PC', 'N1', 'N2'] gives street 'S1 S2', 'PC' and
                ' contact 'N1 N2 '. The order of the Ifs matters: the '-' item is skipped because
                ' switch is set before the street test. A line without '-' goes entirely to the
                ' street.
                For Each Item In secondLine.Items
                    If switch AndAlso Not switchISOn Then
                        contactName += Item.Text & " "
                    End If
                    If switch And switchISOn Then
                        postcodeCityString = Item.Text
                        switchISOn = False
                    End If
                    If Item.Text = "-" AndAlso switch = False Then
                        switch = True
                        switchISOn = True
                    End If
                    If switch = False Then
                        streetString += Item.Text & " "
                    End If
                Next
                Dim RecipientLine As New ParserAddress(AddressTypeEnum.Recipient, name, postcodeCityString, contactName, "", "")
                RecipientLine.Address = streetString.Trim
                retVal.Add(RecipientLine)
            End If

        Next


        Return retVal
    End Function


    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As Ixnovia.Formats.PDF.Reader.PDF) As List(Of ParserAddress)

        'Get Dividing Line at xMax of Recipient.
        Dim RecpientAddressRightBound As Decimal = FirstPage.SearchFirstWordItem("Auftraggeber", True, Forward).UpperBound
        Dim LeftBound As Decimal = FirstPage.SearchFirstWordItem("betreut", True, Forward).UpperBound
        'Get Left Dividing Bound from First Word.

        Dim SplitBound As Decimal = Me._splitBound
        Dim LinesWithAdresses As List(Of PDFLine) = FirstPage.GetLines(RecpientAddressRightBound, LeftBound)


        Dim AddressLines As New List(Of String)
        For Each Line In LinesWithAdresses
            Dim LineString As String = ""
            For Each Item In Line.Items
                Dim takeItem As Boolean = True
                ' The mirror of the billing filter: with a split bound of 400, an item starting at
                ' 395 is dropped and one starting at 396 is kept.
                If Item.LeftBound <= SplitBound - 5 Then
                    takeItem = False
                End If

                If takeItem Then
                    LineString = LineString + Item.Text + " "
                End If
            Next Item
            If LineString <> "" Then
                AddressLines.Add(LineString)
            End If


        Next Line
        ' Fewer than three lines cannot supply name, street and postcode with city, so the sender
        ' is reported as not located.
        If AddressLines Is Nothing OrElse AddressLines.Count < 3 Then Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_SenderAddressNotLocalizedMessage)

        Dim MainName As String = AddressLines(0)
        Dim StreetName As String = AddressLines(AddressLines.Count - 2)
        Dim postcodelineElements As List(Of String) = AddressLines(AddressLines.Count - 1).Split({" "c}).ToList
        If postcodelineElements Is Nothing OrElse postcodelineElements.Count < 2 Then Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_PostcodeAndCityNotFoundMessage)
        Dim postcodeName As String = postcodelineElements(0)
        Dim cityName As String = ""
        For i = 1 To postcodelineElements.Count - 1
            cityName = cityName + postcodelineElements(i) + " "
        Next i

        Dim vatAddressString As String = FindVatID()
        Dim hyperLinks As List(Of PDFLineItem) = currentInvoicePDF.SearchContainingItems("www.", True, Forward)
        Dim WebsiteName As String = ""
        If hyperLinks IsNot Nothing AndAlso hyperLinks.Count <> 0 Then WebsiteName = hyperLinks(0).Text
        Dim ibanString As String = FindIBAN()
        Dim retVal As New ParserAddress(AddressTypeEnum.Sender, MainName, postcodeName, cityName.Trim, "", vatAddressString.Trim)
        retVal.Address = StreetName
        retVal.Website = WebsiteName
        retVal.IBAN = ibanString

        Return New List(Of ParserAddress) From {retVal}
    End Function

    ''' <summary>
    ''' Takes the text after 'USt-ID-Nr.' in the last line of page one and removes all spaces, so '…
    ''' USt-ID-Nr. AB 12 34' gives 'AB1234'. An empty remainder throws the VAT-not-found error.
    ''' </summary>
    Private Function FindVatID() As String
        Dim retVal As String = _firstPage.Lines.Last.ToString.After("USt-ID-Nr.").Trim()
        If retVal = "" Then Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)

        Return retVal.Replace(" ", "")
    End Function

    ''' <summary>
    ''' Looks for the IBAN in the footer of page one, picking the last line that begins with the
    ''' footer's bank-details prefix. If that line is exactly the heading row ending in 'BLZ Kto-Nr.
    ''' BIC IBAN', the values sit on the next line and only items from the IBAN column on are
    ''' joined. Otherwise the IBAN is whatever follows 'IBAN' in one of the last four lines. Spaces
    ''' are removed in both cases.
    ''' </summary>
    Private Function FindIBAN() As String
        Dim retVal As String = ""
        'First Search for IBAN in groupedline 
        Dim ibanLine As PDFLine = (From l In _firstPage.Lines
                                   Where l.ToString.StartsWith("AIR LIQUIDE Deutschland GmbH www.airliquide.de Bankverbindung")
                                   Select l).LastOrDefault

        If ibanLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)

        If ibanLine.ToString = "AIR LIQUIDE Deutschland GmbH www.airliquide.de Bankverbindung BLZ Kto-Nr. BIC IBAN" Then
            Dim sl As PDFLine = _firstPage.Lines(ibanLine.Index + 1)
            ' Item 9 is the 'IBAN' heading when each heading word is its own item; values starting
            ' no more than 1 unit left of it belong to the IBAN column, and String.Concat joins
            ' them without spaces.
            Dim prevItem As PDFLineItem = ibanLine.Items(9)
            retVal = String.Concat((From i In sl.Items Where i.Left > prevItem.Left - 1 Select i.Text).ToList)

        Else 'No GroupedLine;
            ' GetRange needs at least four lines on the page; the first of them containing 'IBAN'
            ' is used.
            Dim lastfourLines = _firstPage.Lines.GetRange(_firstPage.Lines.Count - 4, 4)
            Dim line As PDFLine = lastfourLines.Where(Function(l) l.ToString.Contains("IBAN")).FirstOrDefault
            If line Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
            retVal = line.ToString.After("IBAN").Trim
        End If
        Return retVal.Replace(" ", "")
    End Function

    ''' <summary>
    ''' Describes the position table. Two start headers are accepted, a main heading row with or
    ''' without a leading 'Preis' column, each followed by the 'Material wert Preis*' sub-heading.
    ''' The table ends at the VAT summary heading or at the footer bank-details row. Columns are
    ''' fixed ranges, five of them Mandatory, and the names given here are the keys GetLineType and
    ''' CreateInvoiceItem read.
    ''' </summary>
    Private Function GetItemsTable() As Table
        Dim retVal As Table = Nothing
        'Legt fest wo die Tabelle nach oben verlassen werden muss
        Dim TS1 As List(Of TableSequenceLine) = New List(Of TableSequenceLine)
        TS1.Add(New TableSequenceLine(New String() {"Bezeichnung", "Verrechnungsart", "Menge", "Preis", "Netto", "Preis", "Netto", "MwSt", "Indizes"}.ToList, TableSequenceLine.TableTerminationSequenceSearchMode.JumpLine))
        TS1.Add(New TableSequenceLine(New String() {"Material", "wert", "Preis*"}.ToList, TableSequenceLine.TableTerminationSequenceSearchMode.JumpLine))

        Dim TTS1 As New TableTerminationSequence(TS1, False)

        Dim TS2 As List(Of TableSequenceLine) = New List(Of TableSequenceLine)
        TS2.Add(New TableSequenceLine(New String() {"Bezeichnung", "Verrechnungsart", "Menge", "Netto", "Preis", "Netto", "MwSt", "Indizes"}.ToList, TableSequenceLine.TableTerminationSequenceSearchMode.JumpLine))
        TS2.Add(New TableSequenceLine(New String() {"Material", "wert", "Preis*"}.ToList, TableSequenceLine.TableTerminationSequenceSearchMode.JumpLine))


        Dim TTS2 As New TableTerminationSequence(TS2, False)

        Dim TerminationList As New List(Of TableTerminationSequence) From {TTS1, TTS2}

        Dim TerminationList2 As New List(Of TableTerminationSequence)

        TerminationList2.Add(CreateTableTerminationSequence({"MwSt", "%", "Nettobetrag", "MwSt", "Betrag", "Gesamtsumme"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.MatchText, False))
        TerminationList2.Add(CreateTableTerminationSequence({"AIR", "LIQUIDE", "Deutschland", "GmbH", "www.airliquide.de",
                                                            "Bankverbindung", "BLZ", "Kto-Nr.", "BIC", "IBAN"}, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.JumpLine, False))

        Dim Cds As List(Of TableColumnDescription) = New List(Of TableColumnDescription)
        Cds.Add(New TableColumnDescription("Bezeichnung", 18, 130, TableColumnDescription.ColumnValueRequirements.Mandatory))
        Cds.Add(New TableColumnDescription("Verrechnungsart", 125, 175, TableColumnDescription.ColumnValueRequirements.Mandatory))
        Cds.Add(New TableColumnDescription("Menge", 210, 270, TableColumnDescription.ColumnValueRequirements.Mandatory))
        Cds.Add(New TableColumnDescription("Einheit", 272, 300, TableColumnDescription.ColumnValueRequirements.Mandatory))
        Cds.Add(New TableColumnDescription("Preis", 310, 350, TableColumnDescription.ColumnValueRequirements.None))
        Cds.Add(New TableColumnDescription("Abzug", 355, 390, TableColumnDescription.ColumnValueRequirements.None))
        Cds.Add(New TableColumnDescription("Netto-Preis", 400, 450, TableColumnDescription.ColumnValueRequirements.None))
        Cds.Add(New TableColumnDescription("Netto", 482, 525, TableColumnDescription.ColumnValueRequirements.Mandatory))
        Cds.Add(New TableColumnDescription("MwSt", 528, 542, TableColumnDescription.ColumnValueRequirements.None))
        Cds.Add(New TableColumnDescription("Indizes", 550, 570, TableColumnDescription.ColumnValueRequirements.None))

        Dim NettoPreisTableDescription As New TableDescription("Positionstabelle", TerminationList, TerminationList2, Cds)
        ' Library failures are rethrown as ReadInvoiceFailedException with the message and stack
        ' trace, so Init stops here.
        Try
            retVal = CurrentInvoicePDF.GetTable(NettoPreisTableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try

        Return retVal
    End Function


    'SUMMARY TABLE
    Private Function GetSumTable() As Table
        ' Describes the VAT summary table, which starts below the 'MwSt % Nettobetrag MwSt Betrag
        ' Gesamtsumme' heading and ends at a 'Zahlungsbedingungen :' line or at a 'Firmensitz:
        ' Geschäftsführung:' line followed by the footer bank row. Its columns feed FindTaxRate
        ' (Schlüssel, Prozentsatz), FindSumAmountNet (Nettobetrag), FindSumAmountVat (MwSt-Betrag)
        ' and GetTotalGrossAmount (Summe).
        Dim retVal As Table = Nothing
        'Legt fest wo die Tabelle nach oben verlassen werden muss
        Dim TableTopListS1 As New List(Of String)

        TableTopListS1.Add("MwSt")
        TableTopListS1.Add("%")
        TableTopListS1.Add("Nettobetrag")
        TableTopListS1.Add("MwSt")
        TableTopListS1.Add("Betrag")
        TableTopListS1.Add("Gesamtsumme")

        ' The heading that ends the items table starts this one, so both tables depend on that one
        ' heading row.
        Dim TableSequence = New TableSequenceLine(TableTopListS1, TableSequenceLine.TableTerminationSequenceSearchMode.JumpLine)
        '--------------------------
        Dim TS1 As List(Of TableSequenceLine) = New List(Of TableSequenceLine) From {TableSequence}
        Dim TTS1 As TableTerminationSequence = New TableTerminationSequence(TS1, False)

        Dim TerminationList As List(Of TableTerminationSequence) = New List(Of TableTerminationSequence)
        TerminationList.Add(TTS1)
        Dim TerminationList2 As List(Of TableTerminationSequence) = New List(Of TableTerminationSequence)
        Dim TableListLine1 As New List(Of String)

        TableListLine1.Add("AIR")
        TableListLine1.Add("LIQUIDE")
        TableListLine1.Add("Deutschland")
        TableListLine1.Add("GmbH")
        TableListLine1.Add("www.airliquide.de")
        TableListLine1.Add("Bankverbindung")
        TableListLine1.Add("BLZ")
        TableListLine1.Add("Kto-Nr.")
        TableListLine1.Add("BIC")
        TableListLine1.Add("IBAN")


        Dim TableSequence0 As TableSequenceLine = New TableSequenceLine(TableListLine1, TableSequenceLine.TableTerminationSequenceSearchMode.JumpLine)
        ' Gesammelte Liste mit TerminationsLines aufbauen.
        '####Start Anpassung ############################## 

        Dim TableLine23 As New List(Of String)
        TableLine23.Add("Firmensitz:")
        TableLine23.Add("Geschäftsführung:")

        Dim TableTopLine23 As TableSequenceLine = New TableSequenceLine(TableLine23, TableSequenceLine.TableTerminationSequenceSearchMode.MatchText)
        Dim TS23 As List(Of TableSequenceLine) = New List(Of TableSequenceLine)
        TS23.Add(TableTopLine23)
        TS23.Add(TableSequence0)
        Dim TTS23 As TableTerminationSequence = New TableTerminationSequence(TS23, False)
        Dim TableLine44 As New List(Of String)
        TableLine44.Add("Zahlungsbedingungen")
        TableLine44.Add(":")

        Dim TableTopLine44 As TableSequenceLine = New TableSequenceLine(TableLine44, TableSequenceLine.TableTerminationSequenceSearchMode.MatchText)
        Dim TS44 As List(Of TableSequenceLine) = New List(Of TableSequenceLine) From {TableTopLine44}
        Dim TTS44 As TableTerminationSequence = New TableTerminationSequence(TS44, False)
        TerminationList2.Add(TTS44)
        TerminationList2.Add(TTS23)


        'ColumnDescriptions 
        Dim TableColumnDescription3 As New List(Of TableColumnDescription)
        TableColumnDescription3.Add(New TableColumnDescription("Schlüssel", 191, 225, TableColumnDescription.ColumnValueRequirements.None))
        TableColumnDescription3.Add(New TableColumnDescription("Prozentsatz", 230, 275, TableColumnDescription.ColumnValueRequirements.None))
        TableColumnDescription3.Add(New TableColumnDescription("Nettobetrag", 290, 380, TableColumnDescription.ColumnValueRequirements.None))
        TableColumnDescription3.Add(New TableColumnDescription("MwSt-Betrag", 381, 455, TableColumnDescription.ColumnValueRequirements.None))
        TableColumnDescription3.Add(New TableColumnDescription("Summe", 470, 580, TableColumnDescription.ColumnValueRequirements.None))

        'Create Tabledescription Object
        Dim NettoPreisTableDescription As New TableDescription("Summentabelle", TerminationList, TerminationList2, TableColumnDescription3)
        Try
            retVal = CurrentInvoicePDF.GetTable(NettoPreisTableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_TableFatalErrorMessage + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try
        Return retVal

    End Function
    'ITEMS----------------------------------------
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        ' Folds classified rows into invoice items. A start row closes any pending item, advances
        ' the position number and remembers its Bezeichnung text. A regular follower creates the
        ' item with that description, a discount follower first closes the pending item and then
        ' creates a zero-amount item, an additional-description row appends to the pending item,
        ' and a group header sets the goods group for later items. The last pending item is added
        ' after the loop.
        Dim retVal As New List(Of ParserInvoiceItem)
        Dim positionNo As Integer = 0
        Dim articleItemDescription As String = ""
        Dim GroupDescription As String = ""
        Dim NewItem As ParserInvoiceItem = Nothing
        ' Rows Start(A), Regular, Additional, Start(B), Regular produce item 1 with description A
        ' and the extra text, then item 2 with description B.
        For Each Row In _itemsTable.Rows

            Dim LineType As PositionLineType = GetLineType(Row)
            Select Case LineType

                Case PositionLineType.PositionStart
                    If NewItem IsNot Nothing Then retVal.Add(NewItem)
                    NewItem = Nothing
                    positionNo = positionNo + 1
                    articleItemDescription = Row.TableCells.Item("Bezeichnung").ToString

                Case PositionLineType.PositionRegularFollower
                    NewItem = CreateInvoiceItem(articleItemDescription, positionNo, Row, LineType)
                    ' The group text is stored as both GoodsGroup and GroupDescription, and
                    ' GetSumAmounts groups by it.
                    NewItem.GoodsGroup = GroupDescription.Replace(";", " ")
                    NewItem.GroupDescription = NewItem.GoodsGroup


                Case PositionLineType.PositionDiscountFollower
                    If NewItem IsNot Nothing Then retVal.Add(NewItem)
                    NewItem = CreateInvoiceItem(articleItemDescription, positionNo, Row, LineType)
                    NewItem.GoodsGroup = GroupDescription.Replace(";", " ")
                    NewItem.GroupDescription = NewItem.GoodsGroup

                Case PositionLineType.PositionAdditionalDescription
                    ' Each added row goes on a new line after the 'Verrechnungsart: …' text set by
                    ' CreateInvoiceItem.
                    NewItem.AdditionalArticleDescription = NewItem.AdditionalArticleDescription & vbNewLine & Row.ToString.Replace("vom", " vom ")

                Case PositionLineType.ArticleGroupHeader
                    ' A group header becomes its cells' items joined by single spaces; it stays in
                    ' force until the next header, and items before any header get an empty group.
                    GroupDescription = String.Join(" ", Row.TableCells.SelectMany(Function(c) c.Items))
                Case PositionLineType.NoPositionLine
                Case Else
                    Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage)
            End Select

        Next Row
        If NewItem IsNot Nothing Then retVal.Add(NewItem)
        Return retVal
    End Function

    ''' <summary>
    ''' Builds one item from a follower row. The article number is that row's Bezeichnung cell,
    ''' while the description comes from the preceding start row. The unit price is the Preis cell
    ''' when present, else Netto-Preis. Only regular followers carry an amount; discount rows get
    ''' net 0 and so gross 0. Gross is net × (1 + rate / 100): net 100 at rate 19 gives 119.
    ''' </summary>
    Private Function CreateInvoiceItem(ByVal description As String, ByVal positionNo As Integer, ByVal tableRow As TableRow, ByVal lineType As PositionLineType) As ParserInvoiceItem
        Dim articleNoString As String = tableRow.TableCells.Item("Bezeichnung").CellValue.ToString

        Dim articleNumber As New ArticleNumber(ArticleNumberTypeEnum.VendorItemNo) With {
            .ArticleNo = articleNoString
        }
        Dim unitPriceNet As Decimal
        'Decide what price to take
        If tableRow.TableCells.Item("Preis") IsNot Nothing Then
            unitPriceNet = CDec(tableRow.TableCells.Item("Preis").CellValue)
        Else
            unitPriceNet = CDec(tableRow.TableCells.Item("Netto-Preis").CellValue)
        End If

        Dim quantity As Decimal = CDec(tableRow.TableCells.Item("Menge").CellValue)
        Dim priceUnit As String = GetUnitPrice(tableRow)

        ' The MwSt cell holds a key into the sum table, which FindTaxRate resolves to a
        ' percentage.
        Dim vatRate As Decimal = FindTaxRate(tableRow.TableCells.Item("MwSt").CellValue)
        Dim netAmount As Decimal
        If lineType = PositionLineType.PositionRegularFollower Then
            netAmount = CDec(tableRow.TableCells.Item("Netto").CellValue)
        Else
            netAmount = 0
        End If
        Dim grossAmount As Decimal = netAmount * (1 + vatRate / 100)

        Dim Retval As New ParserInvoiceItem(positionNo, vatRate, netAmount, grossAmount, True) With {
            .ArticleNumbers = {articleNumber}.ToList, .ArticleDescription = description, .UnitPriceNet = unitPriceNet, .Quantity = quantity, .PriceUnit = priceUnit, .AdditionalArticleDescription = "Verrechnungsart: " & tableRow.TableCells.Item("Verrechnungsart").CellValue.TrimEnd()
        }

        Return Retval
    End Function

    ''' <summary>
    ''' Resolves a VAT key via the first sum-table row whose Schlüssel cell equals it, rounding the
    ''' percentage to two decimals away from zero, so 7.005 becomes 7.01. An unknown key, or a rate
    ''' of 0 or below, throws, so zero-rated lines cannot be read. A Prozentsatz that CDec cannot
    ''' convert throws the same error.
    ''' </summary>
    Private Function FindTaxRate(ByVal mwStWord As String) As Decimal
        Dim retVal As Decimal = -1
        For Each Row As TableRow In _sumTable.Rows
            If Row.TableCells.Item("Schlüssel") IsNot Nothing Then
                If Row.TableCells.Item("Schlüssel").CellValue.ToString = mwStWord Then
                    Try
                        retVal = Math.Round(CDec(Row.TableCells.Item("Prozentsatz").CellValue), 2, MidpointRounding.AwayFromZero)
                        Exit For
                    Catch ex As Exception
                        Throw New ReadInvoiceFailedException(My.Resources.General_VatRateNotFoundMessage)
                    End Try
                End If
            End If

        Next
        If retVal <= 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_VatRateNotFoundMessage)
        Else
            Return retVal
        End If
    End Function

    ''' <summary>
    ''' Returns the text of the Einheit cell, or an empty string when the row has no such cell; it
    ''' becomes the item's price unit.
    ''' </summary>
    Private Function GetUnitPrice(ByVal tableLine As TableRow) As String
        Dim retVal As String = ""

        If tableLine.TableCells.Item("Einheit") IsNot Nothing Then retVal = tableLine.TableCells.Item("Einheit").ToString()

        Return retVal
    End Function


    ''' <summary>
    ''' Classifies an item row by its cell count, then by which named cells exist. One cell: start
    ''' (Bezeichnung), additional description (Verrechnungsart) or ignorable (Netto). Two with
    ''' Bezeichnung: group header. Three with Bezeichnung, Verrechnungsart and Menge: additional
    ''' description. Four or five: ignored. Seven: regular position unless the first cell holds the
    ''' phone-enquiry text. Eight: regular with Netto, else discount with Abzug. Anything else,
    ''' including six cells, throws with the row text.
    ''' </summary>
    Private Function GetLineType(ByVal tableRow As TableRow) As PositionLineType
        ' The initial value is never returned by itself; foundType decides whether a case matched.
        Dim RetVal As PositionLineType = PositionLineType.PositionStart
        Dim foundType As Boolean = False
        Select Case tableRow.TableCells.Count
            Case 1
                ' Position erster Teil oder Artikelbezeichnung ohne Material-Zusatz
                If tableRow.TableCells.Item("Bezeichnung") IsNot Nothing Then
                    RetVal = PositionLineType.PositionStart
                    foundType = True
                End If
                'Verrechungsart
                If foundType = False AndAlso tableRow.TableCells.Item("Verrechnungsart") IsNot Nothing Then
                    RetVal = PositionLineType.PositionAdditionalDescription
                    foundType = True
                End If
                'Zeilen ohne Erkenntniswert
                If foundType = False AndAlso tableRow.TableCells.Item("Netto") IsNot Nothing Then
                    RetVal = PositionLineType.NoPositionLine
                    foundType = True
                End If

            Case 2
                'tableRow with Only 2 items Bezeichnung, Indizes must be capture as grouptext
                If tableRow.TableCells.Item("Bezeichnung") IsNot Nothing Then
                    RetVal = PositionLineType.ArticleGroupHeader
                    foundType = True
                End If
            Case 3
                If tableRow.TableCells.Item("Bezeichnung") IsNot Nothing AndAlso
                        tableRow.TableCells.Item("Verrechnungsart") IsNot Nothing AndAlso
                        tableRow.TableCells.Item("Menge") IsNot Nothing Then
                    RetVal = PositionLineType.PositionAdditionalDescription
                    foundType = True
                End If
            Case 4, 5
                RetVal = PositionLineType.NoPositionLine
                foundType = True
            Case 7
                ' Normale Position
                RetVal = PositionLineType.PositionRegularFollower
                foundType = True
                If tableRow.TableCells(0).ToString().Contains("Für telefonische Rückfragen") Then
                    RetVal = PositionLineType.NoPositionLine
                    foundType = True
                End If
            Case 8
                If tableRow.TableCells.Item("Netto") IsNot Nothing Then
                    RetVal = PositionLineType.PositionRegularFollower
                    foundType = True
                End If
                If foundType = False AndAlso tableRow.TableCells.Item("Abzug") IsNot Nothing Then
                    RetVal = PositionLineType.PositionDiscountFollower
                    foundType = True
                End If

        End Select

        If foundType = False Then
            Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage + vbNewLine + tableRow.ToString)
        End If

        Return RetVal
    End Function

    ''' <summary>
    ''' Row kinds produced by GetLineType and consumed by GetInvoiceItems; NoPositionLine rows are
    ''' skipped there.
    ''' </summary>
    Friend Enum PositionLineType
        PositionStart
        PositionRegularFollower
        PositionAdditionalDescription
        NoPositionLine
        ArticleGroupHeader
        PositionDiscountFollower
    End Enum


    'SUMMARIES
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        ' Produces one PerGoodsGroup sum per distinct goods group, adding up the items' net, VAT
        ' and gross amounts, and one PerWholeVoucher sum. The whole-voucher amounts are read from
        ' the printed sum table rather than added up from the items. Items that came before any
        ' group header form a group named by the empty string.
        Dim sumItems As New List(Of ParserSumAmount)
        'Prüfen ob Kategorie wie mir vorkommt.

        Dim groupNames As List(Of String) =
         (From CurrentItem In InvoiceItems Select CurrentItem.GoodsGroup).Distinct.ToList

        For Each group In groupNames
            Dim ItemsOfGroup As List(Of ParserInvoiceItem) = (From currenItem As ParserInvoiceItem In InvoiceItems
                                                              Where currenItem.GoodsGroup = group).ToList()
            Dim categoruNetAmount As Decimal = (From currentItem As ParserInvoiceItem In ItemsOfGroup Select itemNetAmount = currentItem.NetAmount).Sum()
            Dim categoryGrossAmount As Decimal = (From currentItem As ParserInvoiceItem In ItemsOfGroup Select itemGrossAmount = currentItem.GrossAmount).Sum()
            Dim categoryVatAmount As Decimal = (From currentItem As ParserInvoiceItem In ItemsOfGroup Select itemVatAmount = currentItem.VatAmount).Sum()
            Dim itemsList As New List(Of ISumItem)
            For Each itm In ItemsOfGroup : itemsList.Add(itm) : Next
            Dim vatItem As New ParserSumAmount(EM3Invoice.SumAmountLevels.PerGoodsGroup, categoruNetAmount, categoryVatAmount, categoryGrossAmount, itemsList)
            vatItem.Name = group
            sumItems.Add(vatItem)
        Next
        Dim ItemList As New List(Of ISumItem)
        For Each currentSumItem As ParserInvoiceItem In InvoiceItems
            ItemList.Add(currentSumItem)
        Next currentSumItem
        ' Net and VAT come from the row whose text contains 'Summe', gross from the last sum-table
        ' row.
        Dim NetAmount As Decimal = FindSumAmountNet()
        Dim vatAmount As Decimal = FindSumAmountVat()
        Dim grossAmount As Decimal = GetTotalGrossAmount()
        Dim WholeDocumentSumAmount As New ParserSumAmount(EM3Invoice.SumAmountLevels.PerWholeVoucher, NetAmount, vatAmount, grossAmount, ItemList)
        sumItems.Add(WholeDocumentSumAmount)
        Return sumItems
    End Function

    ''' <summary>
    ''' Returns the Nettobetrag of the last sum-table row whose text contains 'Summe', or 0 when no
    ''' row does.
    ''' </summary>
    Private Function FindSumAmountNet() As Decimal
        Dim retVal As Decimal = 0
        For Each Row In _sumTable.Rows
            If Row.ToString.Contains("Summe") Then retVal = CDec(Row.TableCells.Item("Nettobetrag").CellValue)
        Next
        Return retVal
    End Function

    ''' <summary>
    ''' Returns the MwSt-Betrag of the last sum-table row whose text contains 'Summe', or 0 when no
    ''' row does.
    ''' </summary>
    Private Function FindSumAmountVat() As Decimal
        Dim retVal As Decimal = 0
        For Each Row In _sumTable.Rows
            If Row.ToString.Contains("Summe") Then retVal = CDec(Row.TableCells.Item("MwSt-Betrag").CellValue)
        Next
        Return retVal
    End Function

    ''' <summary>
    ''' Reads the Summe cell of the last sum-table row, so a table of three rows is read at index 2.
    ''' With fewer than two rows it returns -1 without reading. A non-numeric cell throws with the
    ''' row text appended.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Dim lineNumber As Integer = _sumTable.Rows.Count - 1
        Dim Retval As Decimal = -1
        Dim wordLine As TableRow = Nothing
        If lineNumber > 0 Then
            wordLine = _sumTable.Rows(lineNumber)
            Try
                Retval = CDec(wordLine.TableCells.Item("Summe").ToString)
            Catch ex As Exception
                Throw New ReadInvoiceFailedException(My.Resources.AirLiquide_SumLineErrorMessage + vbNewLine + wordLine.ToString)
            End Try
        End If
        Return Retval
    End Function

End Class
