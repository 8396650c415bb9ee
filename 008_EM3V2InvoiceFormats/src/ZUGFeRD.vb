' Detects PDF invoices that carry an embedded cross-industry invoice XML and converts that XML
' into the parser structures the InvoiceParser base class works with. IsInvoice checks the file
' extension, that the PDF can be read and that its metadata names an embedded file, and it
' remembers that name in _xmlFileName. ConvertInvoice then calls Init, which pulls out that
' embedded file, deserializes it into a CrossIndustryDocumentType and caches the billing addresses
' and invoice date, before handing off to ConvertCurrentInvoice. The Get* overrides each read the
' deserialized document to build head data, performance periods, addresses, sums, surcharges and
' line items. Shared fields link them: _storeNo written by GetHeadInformation and _iSumItems
' written by GetInvoiceItems only take effect in calls made after those two have run.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Imports EM3.V2.Base

''' <summary>
''' Klasse zum Konvertieren von ZUGFeRD-Rechnungen.
''' </summary>
Public Class ZUGFeRD
    Inherits InvoiceParser
    Implements IZUGFeRDParser

    ''' <summary>
    ''' Classification result of IdentifyPdfInvoice: Standard covers every PDF where no embedded
    ''' invoice file name was found in the metadata, or where reading the metadata threw.
    ''' </summary>
    Private Enum PdfType
        Standard
        ZUGFeRD
    End Enum

    ''' <summary>
    ''' Return value of IdentifyPdfInvoice. IsInvoice decides only on the count of
    ''' ZugferdAttachements, not on PDFType, so the list is what actually admits a file.
    ''' </summary>
    Private Structure IdentifyPdfInvoiceResult
        Dim PDFType As PdfType
        Dim ZugferdAttachements As List(Of String)
    End Structure

    ''' <summary>
    ''' Name of the embedded XML inside the PDF. Only IdentifyPdfInvoice assigns it, taking the last
    ''' name it finds, and Init passes it to DeserializeZugferd. So IsInvoice must have run on this
    ''' same instance for the same file before ConvertInvoice; otherwise the extraction uses the
    ''' initial value.
    ''' </summary>
    Private _xmlFileName As String = ""
    Private _pdfFileName As String = ""
    ''' <summary>
    ''' Deserialized invoice document set by Init. Every Get* override dereferences it without
    ''' checking for Nothing, so none of them may run before a successful Init.
    ''' </summary>
    Private _zugferdObject As CrossIndustryDocumentType = Nothing
    Private _billingAddresses As List(Of ParserAddress) = Nothing
    ''' <summary>
    ''' Parsed in Init from the header issue date through StringToDate. It is the last fallback for
    ''' the performance period and is passed into HeadInformation.
    ''' </summary>
    Private _invoiceDate As Date = Nothing
    ''' <summary>
    ''' Set by GetTotalGrossAmount only when a grand total exists; otherwise it keeps its earlier
    ''' value, which starts as 0 because Nothing is the default for Decimal.
    ''' </summary>
    Private _totalGrossAmount As Decimal = Nothing

    ''' <summary>
    ''' Filled by GetInvoiceItems with the same objects it adds to its item list, then handed to the
    ''' level-0 sum in GetSumAmounts. If GetSumAmounts runs first, or the invoice has no lines, the
    ''' sum receives Nothing.
    ''' </summary>
    Private _iSumItems As List(Of ISumItem) = Nothing

    ''' <summary>
    ''' Receiver or store number found by GetHeadInformation and appended to each item's
    ''' InvoiceItemStoreNo in GetInvoiceItems. It stays empty unless GetHeadInformation has already
    ''' run.
    ''' </summary>
    Private _storeNo As String = ""

    Private _InvoiceTypeName As String = "ZUGFeRD"
    Private _InvoiceTypeId As Integer = 11

    ''' <summary>
    ''' Prepares per-file state before conversion. The base Init runs first, then the PDF name is
    ''' stored, the embedded XML is deserialized, and the billing addresses and invoice date are
    ''' cached. A Nothing result from deserialization ends the conversion with
    ''' ReadInvoiceFailedException.
    ''' </summary>
    Protected Overrides Sub Init(ByVal currentFileName As String)
        MyBase.Init(currentFileName)
        _pdfFileName = currentFileName

        ' Uses the embedded file name that an earlier IdentifyPdfInvoice call left in
        ' _xmlFileName; the PDF name is set on the line above.
        _zugferdObject = DeserializeZugferd(_xmlFileName, _pdfFileName)
        If _zugferdObject Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.Resources.General_XMLNotDeserializedMessage)
        End If

        ' Cached once here because GetBillingAddresses returns this list and GetDeliveryAddresses
        ' falls back to its first entry.
        _billingAddresses = FindBillingAddresses()

        ' IssueDateTime must be present and hold a 6- or 8-digit string; any other length makes
        ' StringToDate throw, which aborts Init.
        Dim InvoiceDateText As String = _zugferdObject.HeaderExchangedDocument.IssueDateTime.Item.Value
        _invoiceDate = StringToDate(InvoiceDateText)

    End Sub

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
    ''' Builds a new list on every read; the base class decides what each mapping type means for
    ''' this format.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3.V2.Base.EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {EM3MappingType.DeliverNoteNo, EM3MappingType.DeliveryNoteDate,
                                             EM3MappingType.InvoiceTypeName, EM3MappingType.SelfBillingMark,
                                             EM3MappingType.ValuationMark, EM3MappingType.CollectiveCopyMark,
                                             EM3MappingType.FinalPaymentMark, EM3MappingType.AccountingSuggestion1,
                                             EM3MappingType.CompleteDelivery, EM3MappingType.StoredAtCustomerMark,
                                             EM3MappingType.DeliveryPositionNo, EM3MappingType.ArticleDescriptionIsPNOTXT1,
                                             EM3MappingType.ArticleDescriptionIsPNOTXT2, EM3MappingType.ArticleDescriptionIsPNOTXT3,
                                             EM3MappingType.ArticleDescriptionIsPNOTXT4, EM3MappingType.UserDefinedField1,
                                             EM3MappingType.UserDefinedField2, EM3MappingType.UserDefinedField3,
                                             EM3MappingType.UserDefinedField4, EM3MappingType.UserDefinedField5,
                                             EM3MappingType.UserDefinedField6, EM3MappingType.UserDefinedField7,
                                             EM3MappingType.UserDefinedField8, EM3MappingType.Language,
                                             EM3MappingType.PaymentCondition, EM3MappingType.ReceiversVoucherNo,
                                             EM3MappingType.ClearingExpirydate, EM3MappingType.EndOfCashDiscountPeriod,
                                             EM3MappingType.CashDiscountPercent1, EM3MappingType.CashDiscountPercent2,
                                             EM3MappingType.DeliveryMarkDateReceipt, EM3MappingType.BuyerProductDescription,
                                             EM3MappingType.ManufactoredByWholesaler, EM3MappingType.DeliveryDate,
                                             EM3MappingType.DestinationDepartment, EM3MappingType.DestinationDepartmentNo,
                                             EM3MappingType.DestinationLocation, EM3MappingType.DestinationLocationNo,
                                             EM3MappingType.DestinationProject, EM3MappingType.DestinationProjectNo,
                                             EM3MappingType.EmploeeCode, EM3MappingType.EmploeeName}

        End Get
    End Property

    ''' <summary>
    ''' Returns two entries: the read PDF as the main voucher (dtnRechnung) and a second entry of
    ''' type dtnAnlage. Both use only the PDF's file name, with the folder stripped by
    ''' Path.GetFileName.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        'dtnRechnung
        Dim MainFile As VoucherFile
        Dim AttachmentFiles As VoucherFile

        Dim Result As New List(Of VoucherFile)

        'Hauptfile ist die ursprünglich eingelesene PDF
        MainFile = New VoucherFile(EM3Invoice.VoucherFileTypes.dtnRechnung, System.IO.Path.GetFileName(_pdfFileName))
        Result.Add(MainFile)


        ' Carries the same file name as the main entry; the embedded XML name in _xmlFileName is
        ' not used here.
        AttachmentFiles = New VoucherFile(EM3Invoice.VoucherFileTypes.dtnAnlage, System.IO.Path.GetFileName(_pdfFileName))

        Result.Add(AttachmentFiles)


        Return Result

    End Function


    ''' <summary>
    ''' Accepts a file only when three checks pass in order: a ".pdf" extension compared after
    ''' ToLower, so ".PDF" also passes; a readable PDF; and at least one embedded file name in its
    ''' metadata. Any exception on the way counts as "not an invoice" instead of being passed on. As
    ''' a side effect, IdentifyPdfInvoice stores the embedded name that Init needs later.
    ''' </summary>
    Private Function IsInvoice(ByVal fullFileName As String) As Boolean Implements IZUGFeRDParser.IsInvoice
        Dim PdfReader As PdfReader
        Dim AnalyzeResult As IdentifyPdfInvoiceResult

        'Validierungen
        'Test auf Extension .pdf
        If System.IO.Path.GetExtension(fullFileName).ToLower <> ".pdf" Then
            Return False
        End If

        'Test, ob PDF einlesbar ist
        PdfReader = New PdfReader()
        Try
            ' Readability is checked first so the metadata scan below only runs on PDFs the reader
            ' can open.
            If PdfReader.ReadPDF(fullFileName).IsReadable = False Then
                'Datei ist nicht einlesbar
                Return False
            End If

            ' Besides classifying the file, this call sets _xmlFileName on this instance.
            AnalyzeResult = IdentifyPdfInvoice(fullFileName)
            ' Only the list count matters here; a list partly filled before an exception inside
            ' IdentifyPdfInvoice would still pass.
            If AnalyzeResult.ZugferdAttachements.Count = 0 Then
                Return False
            End If
        Catch ex As Exception
            ' Unreadable, damaged or otherwise failing files are reported as non-matching rather
            ' than raising.
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Runs the readability check again, here outside any Try, so an unreadable file throws
    ''' ReadInvoiceFailedException with the file name formatted into the message. After that Init
    ''' deserializes the file and ConvertCurrentInvoice from the base class does the conversion,
    ''' calling the Get* overrides below.
    ''' </summary>
    Private Function ConvertInvoice(fullFileName As String) As ConversionResult Implements IZUGFeRDParser.ConvertInvoice

        Dim PdfReader As New PdfReader()
        ' The formatted message receives fullFileName as its only argument.
        If PdfReader.ReadPDF(fullFileName).IsReadable = False Then
            'Datei ist nicht einlesbar
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Resources.General_PDFNotReadableMessage, fullFileName))
        End If

        'Deserialisieren
        Init(fullFileName)

        'Konvertieren
        Return ConvertCurrentInvoice()

    End Function

    ''' <summary>
    ''' Builds the invoice head: number from the header ID, date from the Init cache, currency from
    ''' the settlement currency code, and a voucher type taken from the document name. As a side
    ''' effect it fills _storeNo, which GetInvoiceItems appends to every item afterwards.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation

        Dim InvoiceNumber As String = _zugferdObject.HeaderExchangedDocument.ID.Value

        'Empfänger ID ermitteln
        If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.ReceivableSpecifiedTradeAccountingAccount IsNot Nothing AndAlso _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.ReceivableSpecifiedTradeAccountingAccount.Count > 0 Then
            ' The first receivable accounting account takes priority. Because the buyer lookup
            ' below sits in an ElseIf, a non-empty account list whose first ID is Nothing leaves
            ' _storeNo empty without trying the buyer.
            If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.ReceivableSpecifiedTradeAccountingAccount(0).ID IsNot Nothing Then
                _storeNo = _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.ReceivableSpecifiedTradeAccountingAccount(0).ID.Value
            End If

        ElseIf _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement IsNot Nothing AndAlso _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement.Count > 0 Then
            ' Fallback only when there are no accounting accounts: uses the first ID of the buyer
            ' in the first trade agreement.
            If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement.First.BuyerTradeParty IsNot Nothing AndAlso _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement.First.BuyerTradeParty.ID IsNot Nothing Then
                If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement.First.BuyerTradeParty.ID.Any Then
                    _storeNo = _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement.First.BuyerTradeParty.ID.First.Value
                End If
            End If

        End If

        ' The currency code element is read without a null check, so a document without
        ' InvoiceCurrencyCode fails here.
        Dim CurrencyCode As EM3.V2.Base.CurrencyEnum = FindCurrencyCode(_zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.InvoiceCurrencyCode.Value)
        Dim VoucherType As VoucherTypeEnum = VoucherTypeEnum.Invoice

        'if it is an invoice or credit
        'no other mapping
        If Not _zugferdObject.HeaderExchangedDocument.Name Is Nothing AndAlso _zugferdObject.HeaderExchangedDocument.Name.Count > 0 Then
            ' Compared after lower-casing and trimming, so " Gutschrift " and "GUTSCHRIFT" both
            ' give Credit. Only the first Name entry is checked.
            Select Case _zugferdObject.HeaderExchangedDocument.Name(0).Value.ToLower().Trim
                Case "rechnung", "rechnung / invoice"
                    VoucherType = VoucherTypeEnum.Invoice

                Case "gutschrift"
                    VoucherType = VoucherTypeEnum.Credit

                Case "rechnungskorrektur"
                    VoucherType = VoucherTypeEnum.CreditNote

                ' Any unknown name, like a missing name, leaves the type at Invoice.
                Case Else
                    VoucherType = VoucherTypeEnum.Invoice

            End Select
        End If

        ' Language, payment condition and reference are set afterwards and only when their source
        ' elements exist.
        Dim Result As New HeadInformation(InvoiceNumber, _invoiceDate, CurrencyCode, VoucherType)

        With Result
            ' Only the first LanguageID is taken; further entries are ignored.
            If _zugferdObject.HeaderExchangedDocument.LanguageID IsNot Nothing AndAlso _zugferdObject.HeaderExchangedDocument.LanguageID.Count > 0 Then
                .Language = _zugferdObject.HeaderExchangedDocument.LanguageID(0).Value
            End If

            ' Only the first payment terms block is read; its description lines are all joined.
            If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradePaymentTerms IsNot Nothing AndAlso
                _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradePaymentTerms.Count > 0 AndAlso
                _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradePaymentTerms(0).Description IsNot Nothing AndAlso
                _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradePaymentTerms(0).Description.Count > 0 Then

                ' Every description line gets a trailing ";" appended to the existing
                ' PaymentCondition. For example, lines "30 Tage netto" and "2% Skonto 10 Tage" on
                ' an empty condition give "30 Tage netto;2% Skonto 10 Tage;".
                For Each PaymentTerm As TextType In _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradePaymentTerms(0).Description
                    .PaymentCondition = .PaymentCondition & PaymentTerm.Value & ";"
                Next
            End If

            ' Only the first payment reference becomes the head reference.
            If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.PaymentReference IsNot Nothing AndAlso
                _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.PaymentReference.Count > 0 Then
                .Reference = _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.PaymentReference(0).Value
            End If
        End With

        Return Result
    End Function

    ''' <summary>
    ''' Returns exactly one period, chosen from three sources in order: the span of all header
    ''' delivery event dates, otherwise the first billing period with both ends parsed as yyyyMMdd,
    ''' otherwise the invoice date as both start and end.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim Result As New List(Of PerformancePeriod)

        'Leistungszeitraum setzen
        'd.h. das max- und Min-Datum aller Lieferscheindaten oder falls nicht vorhaden den Rechnungsdatum eintragen
        Dim MinVoucherDate As Date = New Date(2500, 12, 31)
        ' The two sentinels start inverted, with the minimum far in the future and the maximum in
        ' the past, so the first real date replaces both. Dates outside 1990 to 2500 would not be
        ' recorded correctly.
        Dim MaxVoucherDate As Date = New Date(1990, 1, 1)

        'iterate through all records in the list
        If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeDelivery.ActualDeliverySupplyChainEvent IsNot Nothing AndAlso
            _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeDelivery.ActualDeliverySupplyChainEvent.Count > 0 Then

            ' Example: events 20191005, 20191020 and 20191012 give Min 2019-10-05 and Max
            ' 2019-10-20. A single event gives a one-day period.
            For Each Datum As DateTimeType In _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeDelivery.ActualDeliverySupplyChainEvent

                Try
                    ' Reads the first eight characters as year, month and day. A six-character
                    ' month value such as "201910" fails at Substring(6, 2), and that is turned
                    ' into ReadInvoiceFailedException below rather than being skipped.
                    Dim CurrentVoucherDate As New Date(CInt(Datum.Item.Value.Substring(0, 4)), CInt(Datum.Item.Value.Substring(4, 2)), CInt(Datum.Item.Value.Substring(6, 2)))

                    If CurrentVoucherDate < MinVoucherDate Then
                        MinVoucherDate = CurrentVoucherDate
                    End If

                    If CurrentVoucherDate > MaxVoucherDate Then
                        MaxVoucherDate = CurrentVoucherDate
                    End If
                Catch ex As Exception
                    Throw New ReadInvoiceFailedException(My.Resources.Resources.ZUGFeRD_DeliveryDateNoDateMessage & Datum.Item.Value)
                End Try
            Next

            ' Both sentinels must have changed before a period is added; with at least one parsed
            ' date both always do.
            If MinVoucherDate <> New Date(2500, 12, 31) AndAlso MaxVoucherDate <> New Date(1990, 1, 1) Then
                Dim CurrentDeliveryNotePerformancePeriod As New PerformancePeriod(MinVoucherDate, MaxVoucherDate)
                Result.Add(CurrentDeliveryNotePerformancePeriod)
            End If

        End If

        'Not found=> read from billing period
        If Result Is Nothing OrElse Result.Count = 0 Then
            'Alternative source in Billing Specified Period
            'rechnungskopf-HF_zeitraum_genauigkeit_von_dat und rechnungskopf-HF_zeitraum_genauigkeit_bis_dat
            If _zugferdObject?.SpecifiedSupplyChainTradeTransaction?.ApplicableSupplyChainTradeSettlement?.BillingSpecifiedPeriod?.FirstOrDefault IsNot Nothing Then
                ' Only the first billing period is used. TryParseExact receives Nothing as its
                ' provider and so uses the current culture, but with the fixed digit pattern that
                ' mainly matters for the calendar.
                With _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.BillingSpecifiedPeriod.First
                    If Not .StartDateTime Is Nothing AndAlso
                        Not .EndDateTime Is Nothing Then

                        ' Both ends must parse. If only the start parses, MinVoucherDate is
                        ' overwritten but no period is added, and the invoice date fallback below
                        ' takes over.
                        If Date.TryParseExact(.StartDateTime.Item.Value, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, MinVoucherDate) AndAlso
                            Date.TryParseExact(.EndDateTime.Item.Value, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, MaxVoucherDate) Then
                            Dim CurrentPerformancePeriod As PerformancePeriod = New PerformancePeriod(MinVoucherDate, MaxVoucherDate)
                            Result.Add(CurrentPerformancePeriod)
                        End If
                    End If
                End With
            End If
        End If

        'Not found=> read from invoice information
        If Result Is Nothing OrElse Result.Count = 0 Then
            'Alternative source invoice information
            Dim CurrentPerformancePeriod As PerformancePeriod = New PerformancePeriod(_invoiceDate, _invoiceDate)
            ' Last resort: a zero-length period on the invoice date cached by Init.
            Result.Add(CurrentPerformancePeriod)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Builds one sender address for each trade agreement that has a seller party, so the result
    ''' can hold several entries. It returns Nothing when the document has no agreements, and an
    ''' empty list when none of them has a seller.
    ''' </summary>
    Protected Overrides Function GetSenderAddresses() As List(Of ParserAddress)
        Dim Result As List(Of ParserAddress) = Nothing

        'Rechnungs oder Verbrauchsdaten abrufen
        If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement IsNot Nothing AndAlso _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement.Count > 0 Then
            Result = New List(Of ParserAddress)

            ' The index i also selects the payment means below, so the i-th agreement's seller is
            ' paired with the i-th payment means entry.
            For i As Integer = 0 To _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement.Count - 1
                Dim CurrentTradeParty As TradePartyType = _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement(i).SellerTradeParty

                If CurrentTradeParty IsNot Nothing Then
                    Dim SupplierName As String = CurrentTradeParty.Name.Value
                    'Die GLN nicht aus dem PostalTradeAddress Element holen, zu fehleranfällig
                    Dim GLN As String = ""
                    ' Only the first global ID is taken; it goes into GUID on the address.
                    If Not CurrentTradeParty.GlobalID Is Nothing Then
                        If CurrentTradeParty.GlobalID.Count > 0 Then
                            GLN = CurrentTradeParty.GlobalID(0).Value
                        End If
                    End If

                    Dim CurrentPostalTradeAddress As TradeAddressType = CurrentTradeParty.PostalTradeAddress
                    Dim AdditionalName As String = ""
                    Dim SupplierAddress As String = ""
                    Dim SupplierPostCode As String = ""
                    Dim SupplierCity As String = ""

                    If Not CurrentPostalTradeAddress Is Nothing Then
                        ' When a second address line exists, line one becomes the additional name
                        ' and line two the street. Otherwise line one is the street. The same rule
                        ' is used for delivery and billing addresses.
                        If Not CurrentPostalTradeAddress.LineTwo Is Nothing AndAlso
                            Not CurrentPostalTradeAddress.LineTwo.Value Is Nothing Then
                            AdditionalName = CurrentPostalTradeAddress.LineOne.Value
                            SupplierAddress = CurrentPostalTradeAddress.LineTwo.Value
                        Else
                            SupplierAddress = CurrentPostalTradeAddress.LineOne.Value
                        End If
                        ' Only the first post code entry is used. CityName is read without a null
                        ' check right after this block.
                        If Not CurrentPostalTradeAddress.PostcodeCode Is Nothing AndAlso CurrentPostalTradeAddress.PostcodeCode.Count > 0 Then
                            SupplierPostCode = CurrentPostalTradeAddress.PostcodeCode(0).Value
                        End If
                        SupplierCity = CurrentPostalTradeAddress.CityName.Value
                    End If

                    Dim TelephoneNo As String = ""
                    Dim Email As String = ""
                    Dim DefinedTradeContact As TradeContactType() = CurrentTradeParty.DefinedTradeContact

                    ' Only the first contact is read: its first telephone number and its e-mail
                    ' URI.
                    If Not DefinedTradeContact Is Nothing AndAlso DefinedTradeContact.Count > 0 Then
                        If Not DefinedTradeContact(0).TelephoneUniversalCommunication Is Nothing AndAlso
                            DefinedTradeContact(0).TelephoneUniversalCommunication.Count > 0 Then
                            TelephoneNo = DefinedTradeContact(0).TelephoneUniversalCommunication(0).CompleteNumber.Value
                        End If
                        'URIID.Value = E-Mail
                        If Not DefinedTradeContact(0).EmailURIUniversalCommunication Is Nothing AndAlso
                            Not DefinedTradeContact(0).EmailURIUniversalCommunication.URIID Is Nothing Then
                            Email = DefinedTradeContact(0).EmailURIUniversalCommunication.URIID.Value
                        End If
                    End If

                    Dim SupplierTaxNumber As String = ""
                    Dim SupplierVatID As String = ""
                    Dim TaxRegistration As TaxRegistrationType() = CurrentTradeParty.SpecifiedTaxRegistration

                    ' Both lookups take the first registration whose ID has the matching scheme,
                    ' for example a list of FC then VA gives the VA value as VAT ID and the FC
                    ' value as tax number. Every entry must have an ID, because the filter reads
                    ' ID.schemeID for every entry.
                    If Not TaxRegistration Is Nothing AndAlso TaxRegistration.Count > 0 Then
                        'Source http://www.xrepository.de/details/urn:xoev-de:kosit:codeliste:untdid.5305_3
                        'see schemeID
                        'VA      VAT Registration Number
                        'FC      Tax Registration Number

                        'code for vatID
                        Dim VatIdList As List(Of String) = TaxRegistration.Where(Function(CurrentEntry) CurrentEntry.ID.schemeID = "VA").Select(Function(CurrentEntry) CurrentEntry.ID.Value).ToList
                        ' The extra Nothing check keeps SupplierVatID at its empty default when
                        ' the first VA entry has no value.
                        If VatIdList IsNot Nothing AndAlso VatIdList.Count > 0 AndAlso VatIdList(0) IsNot Nothing Then
                            SupplierVatID = VatIdList(0)
                        End If

                        'code for supplierTaxNo
                        Dim SupplierTaxNoList As List(Of String) = TaxRegistration.Where(Function(CurrentEntry) CurrentEntry.ID.schemeID = "FC").Select(Function(CurrentEntry) CurrentEntry.ID.Value).ToList
                        If SupplierTaxNoList IsNot Nothing AndAlso SupplierTaxNoList.Count > 0 Then
                            SupplierTaxNumber = SupplierTaxNoList(0)
                        End If
                    End If

                    Dim SupplierIban As String = ""

                    'Bankdata not given in parent object
                    If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradeSettlementPaymentMeans IsNot Nothing AndAlso
                        _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradeSettlementPaymentMeans.Count > i Then

                        ' Pairs by position. With two agreements and one payment means entry, only
                        ' the first seller gets an IBAN; the Count > i test above keeps the index
                        ' in range.
                        Dim SpecifiedTradeSettlementPaymentMeans As TradeSettlementPaymentMeansType = _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradeSettlementPaymentMeans(i)
                        If SpecifiedTradeSettlementPaymentMeans IsNot Nothing AndAlso
                           SpecifiedTradeSettlementPaymentMeans.PayeePartyCreditorFinancialAccount IsNot Nothing AndAlso
                           SpecifiedTradeSettlementPaymentMeans.PayeePartyCreditorFinancialAccount.IBANID IsNot Nothing AndAlso
                           SpecifiedTradeSettlementPaymentMeans.PayeePartyCreditorFinancialAccount.IBANID.Value IsNot Nothing Then
                            SupplierIban = SpecifiedTradeSettlementPaymentMeans.PayeePartyCreditorFinancialAccount.IBANID.Value
                        End If

                    End If

                    ' Type Sender. The IBAN is set only here; billing and delivery addresses built
                    ' in this file carry none.
                    Dim CurrentAddress As New ParserAddress(AddressTypeEnum.Sender, SupplierName, SupplierPostCode, SupplierCity, SupplierTaxNumber, SupplierVatID)
                    With CurrentAddress
                        .AdditionalAddressName = AdditionalName
                        .Address = SupplierAddress
                        .Email = Email
                        .TelephoneNo = TelephoneNo
                        .GUID = GLN
                        .IBAN = SupplierIban
                    End With

                    Result.Add(CurrentAddress)

                End If
            Next
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Returns the list cached by Init, which is Nothing when the document has no trade agreements.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)

        Return _billingAddresses

    End Function

    ''' <summary>
    ''' Uses the header ship-to party when there is one. If the delivery block or its ship-to party
    ''' is missing, it falls back to a copy of the first billing address, so the result always holds
    ''' exactly one entry.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Dim Result As List(Of ParserAddress) = Nothing

        ' When this block is Nothing, Result stays Nothing here and the fallback below creates the
        ' list.
        Dim ApplicableTradeDelivery As SupplyChainTradeDeliveryType = _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeDelivery
        If ApplicableTradeDelivery IsNot Nothing Then
            Result = New List(Of ParserAddress)

            ' A delivery block without a ship-to party leaves an empty list, which also triggers
            ' the fallback.
            Dim CustomerTradeParty As TradePartyType = ApplicableTradeDelivery.ShipToTradeParty
            If CustomerTradeParty IsNot Nothing Then
                'Aus dem übergebenen Objekt den Block zu den Kundendaten suchen und diese nach EM³-Struktur formatieren
                Dim CustomerName As String = CustomerTradeParty.Name.Value
                Dim Gln As String = ""
                If CustomerTradeParty.GlobalID IsNot Nothing AndAlso CustomerTradeParty.GlobalID.Count > 0 Then
                    Gln = CustomerTradeParty.GlobalID(0).Value
                End If

                Dim CurrentPostalTradeAddress As TradeAddressType = CustomerTradeParty.PostalTradeAddress
                Dim AdditionalName As String = ""
                Dim CustomerAddress As String = ""
                Dim CustomerPostalCode As String = ""
                Dim CustomerCity As String = ""

                ' The address lines, post code and contact are read as in the sender addresses.
                If CurrentPostalTradeAddress IsNot Nothing Then
                    If CurrentPostalTradeAddress.LineTwo IsNot Nothing AndAlso CurrentPostalTradeAddress.LineTwo.Value IsNot Nothing Then
                        AdditionalName = CurrentPostalTradeAddress.LineOne.Value
                        CustomerAddress = CurrentPostalTradeAddress.LineTwo.Value
                    Else
                        CustomerAddress = CurrentPostalTradeAddress.LineOne.Value
                    End If
                    If CurrentPostalTradeAddress.PostcodeCode IsNot Nothing AndAlso CurrentPostalTradeAddress.PostcodeCode.Count > 0 Then
                        CustomerPostalCode = CurrentPostalTradeAddress.PostcodeCode(0).Value
                    End If

                    CustomerCity = CurrentPostalTradeAddress.CityName.Value
                End If

                Dim TelephoneNo As String = ""
                Dim Email As String = ""
                Dim DefinedTradeContact As TradeContactType() = CustomerTradeParty.DefinedTradeContact

                If Not DefinedTradeContact Is Nothing AndAlso DefinedTradeContact.Count > 0 Then
                    If Not DefinedTradeContact(0).TelephoneUniversalCommunication Is Nothing AndAlso
                        DefinedTradeContact(0).TelephoneUniversalCommunication.Count > 0 Then
                        TelephoneNo = DefinedTradeContact(0).TelephoneUniversalCommunication(0).CompleteNumber.Value
                    End If
                    'URIID.Value = E-Mail
                    If Not DefinedTradeContact(0).EmailURIUniversalCommunication Is Nothing AndAlso
                        Not DefinedTradeContact(0).EmailURIUniversalCommunication.URIID Is Nothing Then
                        Email = DefinedTradeContact(0).EmailURIUniversalCommunication.URIID.Value
                    End If
                End If

                Dim SupplierTaxNumber As String = ""
                Dim SupplierVatID As String = ""
                Dim TaxRegistration As TaxRegistrationType() = CustomerTradeParty.SpecifiedTaxRegistration

                ' Scheme filtering as for the sender. Here a VA entry whose value is Nothing is
                ' assigned directly, so SupplierVatID can become Nothing.
                If TaxRegistration IsNot Nothing AndAlso TaxRegistration.Count > 0 Then
                    'Source http://www.xrepository.de/details/urn:xoev-de:kosit:codeliste:untdid.5305_3
                    'see schemeID
                    'VA      VAT Registration Number
                    'FC      Tax Registration Number


                    'code for vatID
                    Dim VatIdList As List(Of String) = TaxRegistration.Where(Function(CurrentEntry) CurrentEntry.ID.schemeID = "VA").Select(Function(CurrentEntry) CurrentEntry.ID.Value).ToList
                    If VatIdList IsNot Nothing AndAlso VatIdList.Count > 0 Then
                        SupplierVatID = VatIdList(0)
                    End If

                    'code for supplierTaxNo
                    Dim SupplierTaxNoList As List(Of String) = TaxRegistration.Where(Function(CurrentEntry) CurrentEntry.ID.schemeID = "FC").Select(Function(CurrentEntry) CurrentEntry.ID.Value).ToList
                    If SupplierTaxNoList IsNot Nothing AndAlso SupplierTaxNoList.Count > 0 Then
                        SupplierTaxNumber = SupplierTaxNoList(0)
                    End If
                End If

                ' Type Delivery. The tax fields are the ship-to party's, despite the variable
                ' names.
                Dim CurrentAddress As New ParserAddress(AddressTypeEnum.Delivery, CustomerName, CustomerPostalCode, CustomerCity, SupplierTaxNumber, SupplierVatID)
                With CurrentAddress
                    .AdditionalAddressName = AdditionalName
                    .Address = CustomerAddress
                    .Email = Email
                    .TelephoneNo = TelephoneNo
                    .GUID = Gln
                End With

                Result.Add(CurrentAddress)
            End If
        End If

        'not found=>local company is the deliver address
        If Result Is Nothing OrElse Result.Count = 0 Then
            If Result Is Nothing Then
                Result = New List(Of ParserAddress)
            End If

            ' Needs a non-empty _billingAddresses from Init: the first buyer's data is copied
            ' field by field into a new address of type Delivery. If the document has no buyer,
            ' indexing here fails.
            Dim CurrentAddress As New ParserAddress(AddressTypeEnum.Delivery, _billingAddresses(0).AddressName, _billingAddresses(0).PostalCode, _billingAddresses(0).City, _billingAddresses(0).TaxNumber, _billingAddresses(0).VATID)
            With CurrentAddress
                .AdditionalAddressName = _billingAddresses(0).AdditionalAddressName
                .Address = _billingAddresses(0).Address
                .Email = _billingAddresses(0).Email
                .TelephoneNo = _billingAddresses(0).TelephoneNo
                .GUID = _billingAddresses(0).GUID
            End With

            Result.Add(CurrentAddress)

        End If

        Return Result

    End Function

    ''' <summary>
    ''' Builds a single level-0 sum set: net from TaxBasisTotalAmount, VAT from TaxTotalAmount and
    ''' gross from GetTotalGrossAmount, each taking the first entry or 0 when missing. For example,
    ''' 100.00 net, 19.00 VAT and 119.00 grand total give ParserSumAmount(0, 100.00, 19.00, 119.00,
    ''' items).
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)

        '-------------------------------------------------
        'Quellen für die Summen
        'Level=0: Oberste Summen Struktur. Es muss immer mindestens ein solches Summenset aufgebaut werden
        '-------------------------------------------------

        Dim VatAmount As Decimal = 0D
        Dim Exclusive As Decimal = 0D
        Dim ApplicableTradeSettlement As TradeSettlementMonetarySummationType

        'Get total amounts
        ApplicableTradeSettlement = _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradeSettlementMonetarySummation

        ' Without a monetary summation block, net and VAT stay 0, and gross depends on what
        ' _totalGrossAmount already holds.
        If ApplicableTradeSettlement IsNot Nothing Then
            'cac:TaxTotal/cac:TaxSubtotal/cbc:TaxableAmount
            If ApplicableTradeSettlement.TaxBasisTotalAmount IsNot Nothing AndAlso ApplicableTradeSettlement.TaxBasisTotalAmount.Count > 0 Then
                Exclusive = ApplicableTradeSettlement.TaxBasisTotalAmount(0).Value
            End If
            'cac:TaxTotal/cac:TaxSubtotal/cbc:TaxAmount
            If ApplicableTradeSettlement.TaxTotalAmount IsNot Nothing AndAlso ApplicableTradeSettlement.TaxTotalAmount.Count > 0 Then
                VatAmount = ApplicableTradeSettlement.TaxTotalAmount(0).Value
            End If
        End If

        Dim WithVat As Decimal = 0D
        ' Goes through GetTotalGrossAmount so _totalGrossAmount is updated as well.
        WithVat = GetTotalGrossAmount()

        ' _iSumItems is whatever GetInvoiceItems collected before this call, or Nothing if it has
        ' not run.
        Dim SumAmountLevel0 As New ParserSumAmount(0, Exclusive, VatAmount, WithVat, _iSumItems)
        Return New List(Of ParserSumAmount) From {SumAmountLevel0}

    End Function

    ''' <summary>
    ''' Takes the first GrandTotalAmount and caches it in _totalGrossAmount. When it is missing, the
    ''' value from an earlier call, or 0, is returned unchanged.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        'Endbetrag BRUTTO holen
        'cac:LegalMonetaryTotal/cbc:PayableAmount am Ende
        Dim ApplicableTradeSettlement As TradeSettlementMonetarySummationType = _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradeSettlementMonetarySummation

        If ApplicableTradeSettlement IsNot Nothing Then
            If Not ApplicableTradeSettlement.GrandTotalAmount Is Nothing AndAlso
                ApplicableTradeSettlement.GrandTotalAmount.Count > 0 Then
                _totalGrossAmount = ApplicableTradeSettlement.GrandTotalAmount(0).Value
            End If
        End If

        ' Returns the cache rather than a local, so a missing grand total does not reset an
        ' earlier value.
        Return _totalGrossAmount

    End Function

    ''' <summary>
    ''' Collects head-level surcharges and discounts. Only freight charges without a tax percent are
    ''' taken here; those with one become extra invoice lines in GetChangingItems, so each freight
    ''' charge lands in exactly one of the two places. After that, allowances and charges with a
    ''' non-zero amount are appended. Returns Nothing when neither list exists.
    ''' </summary>
    Protected Overrides Function GetInvoiceAmountChangingItems() As List(Of ParserAmountChangingItem)
        Dim IsForImportReason As Boolean = True     'otherwise they will mix forexport or free change
        Dim Result As List(Of ParserAmountChangingItem) = Nothing

        'check for freight cost
        If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedLogisticsServiceCharge IsNot Nothing AndAlso
            _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedLogisticsServiceCharge.Count > 0 AndAlso
            Result Is Nothing Then

            ' The Result Is Nothing test above always holds at this point because Result was just
            ' declared as Nothing.
            Result = New List(Of ParserAmountChangingItem)

            For Each CurrentLogisticsServiceCharge As LogisticsServiceChargeType In _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedLogisticsServiceCharge

                'check for freight cost only if tax rate fits
                If CurrentLogisticsServiceCharge.AppliedTradeTax Is Nothing OrElse CurrentLogisticsServiceCharge.AppliedTradeTax.Count = 0 OrElse CurrentLogisticsServiceCharge.AppliedTradeTax(0).ApplicablePercent Is Nothing Then
                    ' This branch is entered only when the charge has no usable tax percent, so
                    ' the TaxRate lookup below never succeeds here and TaxRate stays at -1 for
                    ' every freight item added.
                    Dim Name As String = ""
                    Dim TaxRate As Decimal
                    Dim ChangeAmount As Decimal

                    Dim CurrentParserAmountChangingItem As ParserAmountChangingItem

                    If CurrentLogisticsServiceCharge.Description IsNot Nothing AndAlso CurrentLogisticsServiceCharge.Description.Count > 0 Then
                        'each item in Freight cost contains a discount name
                        For Each lin As TextType In CurrentLogisticsServiceCharge.Description
                            ' Description lines are joined, each followed by a space, so "Fracht"
                            ' and "pauschal" give "Fracht pauschal " with a trailing space.
                            Name = Name & lin.Value & " "
                        Next
                    End If
                    'other with charges
                    'rechnungskopf-HF_frachtkosten_mwst_prozent
                    TaxRate = -1
                    ' Shares its condition with GetChangingItems; inside this branch it is always
                    ' false.
                    If CurrentLogisticsServiceCharge.AppliedTradeTax IsNot Nothing AndAlso CurrentLogisticsServiceCharge.AppliedTradeTax.Count > 0 AndAlso CurrentLogisticsServiceCharge.AppliedTradeTax(0).ApplicablePercent IsNot Nothing Then
                        TaxRate = CurrentLogisticsServiceCharge.AppliedTradeTax(0).ApplicablePercent.Value
                    End If

                    'rechnungskopf-HF_rabattbetrag_mwst_frei
                    'rechnungskopf-HF_rabattbetrag_mwst_enth
                    ChangeAmount = 0
                    If CurrentLogisticsServiceCharge.AppliedAmount IsNot Nothing AndAlso CurrentLogisticsServiceCharge.AppliedAmount.Count > 0 Then
                        ChangeAmount = CurrentLogisticsServiceCharge.AppliedAmount(0).Value
                    End If
                    ' Freight is always typed FreeChangeIsForImport and is added even when its
                    ' amount is 0, unlike the allowances below.
                    CurrentParserAmountChangingItem = New ParserAmountChangingItem(EM3Invoice.InvoiceAmountChangingItemTypes.FreeChangeIsForImport, ChangeAmount, False)

                    CurrentParserAmountChangingItem.Name = Name
                    CurrentParserAmountChangingItem.TaxRate = TaxRate

                    Result.Add(CurrentParserAmountChangingItem)

                End If

            Next
        End If

        'same for AllowanceCharge
        If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradeAllowanceCharge IsNot Nothing AndAlso
            _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradeAllowanceCharge.Count > 0 Then

            ' Allowance charges are appended to any freight entries collected above.
            If Result Is Nothing Then
                ' Created only if the freight block left Result as Nothing, so allowances are
                ' appended after any freight items.
                Result = New List(Of ParserAmountChangingItem)
            End If

            For Each ItemType As TradeAllowanceChargeType In _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedTradeAllowanceCharge
                Dim AmountChangingType As EM3Invoice.InvoiceAmountChangingItemTypes = 0
                Dim Name As String
                Dim TaxRate As Decimal
                Dim ChangeAmount As Decimal

                ' The Boolean charge indicator selects the type: False gives DiscountIsForImport,
                ' and True matches IsForImportReason (True) and gives FreeChangeIsForImport.
                Select Case ItemType.ChargeIndicator.Item
                    Case False
                        AmountChangingType = EM3Invoice.InvoiceAmountChangingItemTypes.DiscountIsForImport
                    Case IsForImportReason
                        AmountChangingType = EM3Invoice.InvoiceAmountChangingItemTypes.FreeChangeIsForImport
                End Select

                'Name of the item
                Name = ""
                ' Only the single Reason value is used, followed by a trailing space; without a
                ' reason the name stays empty.
                If ItemType.Reason IsNot Nothing Then
                    Name = Name & ItemType.Reason.Value & " "
                End If

                TaxRate = -1
                ' The rate comes from the first category tax with a percent; otherwise -1 marks it
                ' as unknown.
                If ItemType.CategoryTradeTax IsNot Nothing AndAlso ItemType.CategoryTradeTax.Count > 0 AndAlso ItemType.CategoryTradeTax(0).ApplicablePercent IsNot Nothing Then
                    TaxRate = ItemType.CategoryTradeTax(0).ApplicablePercent.Value
                End If

                ChangeAmount = 0
                If ItemType.ActualAmount IsNot Nothing AndAlso ItemType.ActualAmount.Count > 0 Then
                    ChangeAmount = ItemType.ActualAmount(0).Value
                End If

                'don't add zero amount changes (0,00)
                If ChangeAmount <> 0 Then
                    ' Example: an allowance of 5.00 with reason "Bonus" and 19% gives a
                    ' DiscountIsForImport item named "Bonus " with amount 5.00 and TaxRate 19.
                    Dim CurrentParserAmountChangingItem As New ParserAmountChangingItem(AmountChangingType, ChangeAmount, False)
                    CurrentParserAmountChangingItem.Name = Name
                    CurrentParserAmountChangingItem.TaxRate = TaxRate

                    Result.Add(CurrentParserAmountChangingItem)
                End If

            Next
        End If


        Return Result
    End Function

    ''' <summary>
    ''' Turns every trade line item into a ParserInvoiceItem. Lines with an empty article name are
    ''' dropped but still advance PositionNo, and taxed freight charges from GetChangingItems are
    ''' appended with the following position numbers. It also rebuilds _iSumItems for GetSumAmounts.
    ''' It returns Nothing when the document has no line items.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)

        Dim ItemList As List(Of ParserInvoiceItem) = Nothing
        Dim PositionNo As Integer = 0

        ' IncludedSupplyChainTradeLineItem must not be Nothing, because ToList is called on it
        ' directly.
        Dim CrossIndustryInvoiceNoteList As List(Of SupplyChainTradeLineItemType) = _zugferdObject.SpecifiedSupplyChainTradeTransaction.IncludedSupplyChainTradeLineItem.ToList()

        If CrossIndustryInvoiceNoteList IsNot Nothing AndAlso CrossIndustryInvoiceNoteList.Count > 0 Then

            ItemList = New List(Of ParserInvoiceItem)
            _iSumItems = New List(Of ISumItem)

            'Liste nach Staffeln durchlaufen
            For i As Integer = 0 To CrossIndustryInvoiceNoteList.Count - 1
                ' Default position is the 1-based index. The line's own LineID overrides it when
                ' it converts to Integer.
                PositionNo = i + 1

                Try
                    Dim CurrentTradeLineItem As SupplyChainTradeLineItemType = CrossIndustryInvoiceNoteList(i)

                    'Positionsnummer=einmal lfd.
                    'Option1
                    'rechnungskopf-HF_positionsnummer_von_EM
                    'Option2
                    If CurrentTradeLineItem.AssociatedDocumentLineDocument IsNot Nothing AndAlso
                        CurrentTradeLineItem.AssociatedDocumentLineDocument.LineID IsNot Nothing Then
                        Try
                            ' A LineID such as "10" gives position 10; a value such as "A1" fails
                            ' CInt, the error is swallowed, and the index-based number stays.
                            PositionNo = CInt(CurrentTradeLineItem.AssociatedDocumentLineDocument.LineID.Value)
                        Catch
                        End Try
                    End If

                    Dim ArticleDesc As String = ""
                    If CurrentTradeLineItem.SpecifiedTradeProduct IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedTradeProduct.Name IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedTradeProduct.Name.Count > 0 Then
                        For Each ProductDescription As TextType In CurrentTradeLineItem.SpecifiedTradeProduct.Name
                            ArticleDesc = ArticleDesc & ProductDescription.Value & " "
                        Next
                    End If
                    ' Name lines are joined with spaces and trimmed. An empty result later drops
                    ' the whole line from the output.
                    ArticleDesc = ArticleDesc.Trim

                    Dim AdditionalArticleDesc As String = ""
                    If CurrentTradeLineItem.SpecifiedTradeProduct IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedTradeProduct.Description IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedTradeProduct.Description.Count > 0 Then
                        For Each ProductDescription As TextType In CurrentTradeLineItem.SpecifiedTradeProduct.Description
                            AdditionalArticleDesc = AdditionalArticleDesc & ProductDescription.Value & " "
                        Next
                    End If
                    AdditionalArticleDesc = AdditionalArticleDesc.Trim

                    Dim Ean As Long = -1
                    If CurrentTradeLineItem.SpecifiedTradeProduct IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedTradeProduct.GlobalID IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedTradeProduct.GlobalID.Count > 0 Then
                        ' Only the first global ID with scheme "0160" is used, and it must parse
                        ' as a Long. Without such an ID, Ean stays -1.
                        Dim EanList As List(Of String) = CurrentTradeLineItem.SpecifiedTradeProduct.GlobalID.Where(Function(CurrentID As IDType) CurrentID.schemeID = "0160").Select(Function(CurrentID As IDType) CurrentID.Value).ToList

                        If EanList IsNot Nothing AndAlso EanList.Count > 0 Then
                            ' A non-numeric value aborts the whole conversion with
                            ' ReadInvoiceFailedException.
                            If Not Long.TryParse(EanList(0), Ean) Then
                                Throw New ReadInvoiceFailedException(My.Resources.Resources.ZUGFeRD_DeliveryDateNoDateMessage & EanList(0))
                            End If
                        End If
                    End If

                    Dim Quantity As Decimal = 0D
                    Dim PriceUnit As String = ""
                    If CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.BilledQuantity IsNot Nothing Then
                        ' The unit code is upper-cased, so "h87" becomes "H87". Without a billed
                        ' quantity, the quantity is 0 and the unit is empty.
                        Quantity = CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.BilledQuantity.Value
                        PriceUnit = CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.BilledQuantity.unitCode.ToUpper
                    End If

                    ' -1 marks a missing rate; the gross amount below is computed only when a real
                    ' rate was found.
                    Dim VatRate As Decimal = -1
                    Dim CurrentSpecifiedSupplyChainTradeSettlement As SupplyChainTradeSettlementType = CurrentTradeLineItem.SpecifiedSupplyChainTradeSettlement
                    If CurrentSpecifiedSupplyChainTradeSettlement IsNot Nothing AndAlso
                        CurrentSpecifiedSupplyChainTradeSettlement.ApplicableTradeTax IsNot Nothing AndAlso
                        CurrentSpecifiedSupplyChainTradeSettlement.ApplicableTradeTax.Count > 0 AndAlso
                        CurrentSpecifiedSupplyChainTradeSettlement.ApplicableTradeTax(0).ApplicablePercent IsNot Nothing Then
                        VatRate = CurrentSpecifiedSupplyChainTradeSettlement.ApplicableTradeTax(0).ApplicablePercent.Value
                    End If
                    ' The discount is the first allowance amount on the first gross price, or 0.
                    Dim Discount As Decimal = 0D
                    If CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement IsNot Nothing Then
                        Dim GrossPriceProductTradePrice As TradePriceType() = CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.GrossPriceProductTradePrice
                        If GrossPriceProductTradePrice IsNot Nothing AndAlso GrossPriceProductTradePrice.Count > 0 AndAlso
                            GrossPriceProductTradePrice(0).AppliedTradeAllowanceCharge IsNot Nothing AndAlso
                            GrossPriceProductTradePrice(0).AppliedTradeAllowanceCharge.Count > 0 AndAlso
                            GrossPriceProductTradePrice(0).AppliedTradeAllowanceCharge(0).ActualAmount IsNot Nothing AndAlso
                            GrossPriceProductTradePrice(0).AppliedTradeAllowanceCharge(0).ActualAmount.Count > 0 Then
                            Discount = GrossPriceProductTradePrice(0).AppliedTradeAllowanceCharge(0).ActualAmount(0).Value
                        End If
                    End If

                    ' Takes the first ID of the first buyer order reference.
                    Dim OrderNo As String = ""
                    If CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.BuyerOrderReferencedDocument IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.BuyerOrderReferencedDocument.Count > 0 AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.BuyerOrderReferencedDocument(0).ID IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.BuyerOrderReferencedDocument(0).ID.Count > 0 Then
                        OrderNo = CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.BuyerOrderReferencedDocument(0).ID(0).Value
                    End If

                    Dim DeliveryNoteNo As String = ""
                    If CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.DeliveryNoteReferencedDocument IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.DeliveryNoteReferencedDocument.ID IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.DeliveryNoteReferencedDocument.ID.Count > 0 Then
                        DeliveryNoteNo = CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.DeliveryNoteReferencedDocument.ID(0).Value
                    End If

                    'DeliveryDate = Leistungsdatum, was im Zugferd Pflichfeld "ActualDeliverySupplyChainEvent"
                    Dim InvoiceItemStoreNo As String = ""

                    If CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.UltimateShipToTradeParty IsNot Nothing Then

                        If CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.UltimateShipToTradeParty.ID IsNot Nothing AndAlso
                            CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.UltimateShipToTradeParty.ID.Count > 0 Then
                            ' The store text is built as ultimate ship-to ID, its name, then
                            ' _storeNo, each of the first two followed by a space. For example, ID
                            ' "4711", name "Filiale Nord" and store "123" give "4711 Filiale Nord
                            ' 123".
                            InvoiceItemStoreNo = InvoiceItemStoreNo & CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.UltimateShipToTradeParty.ID(0).Value & " "
                        End If

                        If CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.UltimateShipToTradeParty.Name IsNot Nothing Then
                            InvoiceItemStoreNo = InvoiceItemStoreNo & CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.UltimateShipToTradeParty.Name.Value & " "
                        End If
                    End If

                    ' _storeNo is filled by GetHeadInformation; if that has not run yet, nothing
                    ' is appended here.
                    If Not String.IsNullOrWhiteSpace(_storeNo) Then
                        InvoiceItemStoreNo = InvoiceItemStoreNo & _storeNo
                    End If


                    ' Nothing for a Date is its default value, which the fallback test below uses
                    ' to mean "not found".
                    Dim DeliveryDate As Date = Nothing
                    If CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.ActualDeliverySupplyChainEvent IsNot Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.ActualDeliverySupplyChainEvent.Count > 0 AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.ActualDeliverySupplyChainEvent(0).Item IsNot Nothing Then
                        ' Goes through StringToDate, so a six-digit month like "201910" becomes
                        ' the last day of that month, and any other length throws.
                        DeliveryDate = StringToDate(CurrentTradeLineItem.SpecifiedSupplyChainTradeDelivery.ActualDeliverySupplyChainEvent(0).Item.Value)
                    End If

                    'Delivery date could be in billing period
                    If DeliveryDate = Nothing AndAlso
                        Not CurrentSpecifiedSupplyChainTradeSettlement Is Nothing AndAlso
                        Not CurrentSpecifiedSupplyChainTradeSettlement.BillingSpecifiedPeriod Is Nothing AndAlso
                        CurrentSpecifiedSupplyChainTradeSettlement.BillingSpecifiedPeriod.FirstOrDefault IsNot Nothing AndAlso
                        CurrentSpecifiedSupplyChainTradeSettlement.BillingSpecifiedPeriod.FirstOrDefault.EndDateTime IsNot Nothing Then

                        ' Fallback to the end of the line's first billing period. A failed parse
                        ' leaves the default date, which still counts as "no date".
                        Date.TryParseExact(CurrentSpecifiedSupplyChainTradeSettlement.BillingSpecifiedPeriod.FirstOrDefault.EndDateTime.Item.Value, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, DeliveryDate)
                    End If

                    Dim UnitPriceNet As Decimal = 0D
                    If Not CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement Is Nothing AndAlso
                        Not CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.NetPriceProductTradePrice Is Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.NetPriceProductTradePrice.Count > 0 AndAlso
                        Not CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.NetPriceProductTradePrice(0).ChargeAmount Is Nothing AndAlso
                        CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.NetPriceProductTradePrice(0).ChargeAmount.Count > 0 Then
                        UnitPriceNet = CurrentTradeLineItem.SpecifiedSupplyChainTradeAgreement.NetPriceProductTradePrice(0).ChargeAmount(0).Value
                    End If

                    Dim AmountNet As Decimal = 0D
                    If CurrentSpecifiedSupplyChainTradeSettlement IsNot Nothing AndAlso
                        CurrentSpecifiedSupplyChainTradeSettlement.SpecifiedTradeSettlementMonetarySummation IsNot Nothing AndAlso
                        CurrentSpecifiedSupplyChainTradeSettlement.SpecifiedTradeSettlementMonetarySummation.LineTotalAmount IsNot Nothing AndAlso
                        CurrentSpecifiedSupplyChainTradeSettlement.SpecifiedTradeSettlementMonetarySummation.LineTotalAmount.Count > 0 Then
                        AmountNet = CurrentSpecifiedSupplyChainTradeSettlement.SpecifiedTradeSettlementMonetarySummation.LineTotalAmount(0).Value
                    End If

                    Dim AmountGross As Decimal = 0D
                    If Not VatRate = -1 Then
                        ' Gross is rounded to 2 decimals with midpoints away from zero. For
                        ' example, 100.00 at 19% gives 119.00, and 0.10 at 25% gives 0.125, which
                        ' becomes 0.13 (banker's rounding would give 0.12).
                        AmountGross = Math.Round(AmountNet * (1 + (VatRate / 100)), 2, MidpointRounding.AwayFromZero)
                    End If

                    Dim ArticleNumbers As New List(Of ArticleNumber)
                    If CurrentTradeLineItem.SpecifiedTradeProduct IsNot Nothing Then
                        If CurrentTradeLineItem.SpecifiedTradeProduct.BuyerAssignedID IsNot Nothing Then
                            ' Buyer and seller article numbers are added only when a value is
                            ' actually present; the buyer number comes first in the list.
                            Dim BuyerAssignedID As New ArticleNumber(ArticleNumberTypeEnum.ClientInventory) With {.ArticleNo = CurrentTradeLineItem.SpecifiedTradeProduct.BuyerAssignedID.Value}
                            If BuyerAssignedID.ArticleNo IsNot Nothing Then
                                ArticleNumbers.Add(BuyerAssignedID)
                            End If
                        End If

                        If CurrentTradeLineItem.SpecifiedTradeProduct.SellerAssignedID IsNot Nothing Then
                            Dim SellerAssignedID As New ArticleNumber(ArticleNumberTypeEnum.SupplierInventory) With {.ArticleNo = CurrentTradeLineItem.SpecifiedTradeProduct.SellerAssignedID.Value}
                            If SellerAssignedID.ArticleNo IsNot Nothing Then
                                ArticleNumbers.Add(SellerAssignedID)
                            End If
                        End If
                    End If

                    ' The fifth argument is passed as True for every line item here and for every
                    ' freight line in GetChangingItems.
                    Dim CurrentParserInvoiceItem As New ParserInvoiceItem(PositionNo, VatRate, AmountNet, AmountGross, True)
                    CurrentParserInvoiceItem.ArticleDescription = ArticleDesc
                    CurrentParserInvoiceItem.AdditionalArticleDescription = AdditionalArticleDesc
                    CurrentParserInvoiceItem.DeliveryDate = DeliveryDate
                    CurrentParserInvoiceItem.Discount = Discount
                    CurrentParserInvoiceItem.EAN = Ean
                    CurrentParserInvoiceItem.OrderNo = OrderNo
                    CurrentParserInvoiceItem.PriceUnit = PriceUnit
                    CurrentParserInvoiceItem.Quantity = Quantity
                    CurrentParserInvoiceItem.ShippingOrderNo = DeliveryNoteNo
                    CurrentParserInvoiceItem.UnitPriceNet = UnitPriceNet
                    CurrentParserInvoiceItem.ArticleNumbers = ArticleNumbers
                    CurrentParserInvoiceItem.InvoiceItemStoreNo = InvoiceItemStoreNo

                    ' The same object goes into both lists, so later changes to an item show up in
                    ' the sums as well.
                    If Not ArticleDesc = "" Then
                        ItemList.Add(CurrentParserInvoiceItem)
                        _iSumItems.Add(CurrentParserInvoiceItem)
                    End If

                Catch ex As Exception
                    Throw
                End Try

            Next

        End If


        'Positionsebene für Summierungsäfve in eigene Liste
        Dim ChangingItemList As List(Of ParserInvoiceItem) = GetChangingItems(PositionNo)
        ' The Count test also guarantees that ItemList and _iSumItems were created above, so the
        ' appends below cannot hit Nothing.
        If ChangingItemList IsNot Nothing AndAlso CrossIndustryInvoiceNoteList.Count > 0 Then
            For Each ChangingItem As ParserInvoiceItem In ChangingItemList
                Try
                    If Not ChangingItem.ArticleDescription = "" Then
                        ItemList.Add(ChangingItem)
                        _iSumItems.Add(ChangingItem)
                    End If
                Catch
                End Try
            Next
        End If

        Return ItemList

    End Function

    ''' <summary>
    ''' Turns freight charges that carry a tax percent into extra invoice lines, numbered on from
    ''' positionNo. For example, if the last line is 3, two taxed freight charges become positions 4
    ''' and 5. Charges without a description still use up a number but are not returned. Returns
    ''' Nothing when there are no freight charges.
    ''' </summary>
    Protected Function GetChangingItems(positionNo As Integer) As List(Of ParserInvoiceItem)
        Dim Result As List(Of ParserInvoiceItem) = Nothing

        'check for freight cost
        If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedLogisticsServiceCharge IsNot Nothing AndAlso
            _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedLogisticsServiceCharge.Count > 0 AndAlso
            Result Is Nothing Then

            Result = New List(Of ParserInvoiceItem)

            For Each CurrentLogisticsServiceCharge As LogisticsServiceChargeType In _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeSettlement.SpecifiedLogisticsServiceCharge
                Dim ArticleDesc As String = ""
                Dim VatRate As Decimal
                Dim AmountNet As Decimal
                Dim AmountGross As Decimal
                Dim CurrentParserInvoiceItem As ParserInvoiceItem

                'check for freight cost only if tax rate fits
                If CurrentLogisticsServiceCharge.AppliedTradeTax IsNot Nothing AndAlso CurrentLogisticsServiceCharge.AppliedTradeTax.Count > 0 AndAlso CurrentLogisticsServiceCharge.AppliedTradeTax(0).ApplicablePercent IsNot Nothing Then

                    ' Description lines are joined with a trailing space and used as the article
                    ' description; an empty result means the item is dropped below.
                    If CurrentLogisticsServiceCharge.Description IsNot Nothing AndAlso CurrentLogisticsServiceCharge.Description.Count > 0 Then
                        'each item in Freight cost contains a discount name
                        For Each lin As TextType In CurrentLogisticsServiceCharge.Description
                            ArticleDesc = ArticleDesc & lin.Value & " "
                        Next
                    End If
                    'other with charges
                    'rechnungskopf-HF_frachtkosten_mwst_prozent
                    VatRate = -1
                    If CurrentLogisticsServiceCharge.AppliedTradeTax IsNot Nothing AndAlso CurrentLogisticsServiceCharge.AppliedTradeTax.Count > 0 AndAlso CurrentLogisticsServiceCharge.AppliedTradeTax(0).ApplicablePercent IsNot Nothing Then
                        VatRate = CurrentLogisticsServiceCharge.AppliedTradeTax(0).ApplicablePercent.Value
                    End If

                    'rechnungskopf-HF_rabattbetrag_mwst_frei
                    'rechnungskopf-HF_rabattbetrag_mwst_enth
                    AmountNet = 0
                    If CurrentLogisticsServiceCharge.AppliedAmount IsNot Nothing AndAlso CurrentLogisticsServiceCharge.AppliedAmount.Count > 0 Then
                        AmountNet = CurrentLogisticsServiceCharge.AppliedAmount(0).Value
                    End If

                    AmountGross = 0D
                    ' The rate is always set in this branch, so gross is computed with the same
                    ' rounding as ordinary lines. For example, 10.00 freight at 7% gives 10.70.
                    If Not VatRate = -1 Then
                        AmountGross = Math.Round(AmountNet * (1 + (VatRate / 100)), 2, MidpointRounding.AwayFromZero)
                    End If

                    ' positionNo is passed ByVal, so this counter changes only inside this method
                    ' and does not affect the caller's PositionNo.
                    positionNo = positionNo + 1
                    CurrentParserInvoiceItem = New ParserInvoiceItem(positionNo, VatRate, AmountNet, AmountGross, True)
                    CurrentParserInvoiceItem.ArticleDescription = ArticleDesc

                    ' A freight line without a description is skipped, but its position number has
                    ' already been used.
                    If Not CurrentParserInvoiceItem.ArticleDescription = "" Then
                        Result.Add(CurrentParserInvoiceItem)
                    End If
                End If

            Next
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Builds one Billing address for each trade agreement that has a buyer party, using the same
    ''' field rules as GetSenderAddresses but without an IBAN. Returns Nothing when there are no
    ''' agreements. Init caches the result, and GetDeliveryAddresses uses its first entry as a
    ''' fallback.
    ''' </summary>
    Private Function FindBillingAddresses() As List(Of ParserAddress)
        Dim Result As List(Of ParserAddress) = Nothing

        'Rechnungs oder Verbrauchsdaten abrufen
        If _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement IsNot Nothing AndAlso _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement.Count > 0 Then
            Result = New List(Of ParserAddress)

            For i As Integer = 0 To _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement.Count - 1
                Dim CurrentTradeParty As TradePartyType = _zugferdObject.SpecifiedSupplyChainTradeTransaction.ApplicableSupplyChainTradeAgreement(i).BuyerTradeParty

                If CurrentTradeParty IsNot Nothing Then
                    ' The buyer's name is read without a null check, so a buyer without Name fails
                    ' here.
                    Dim SupplierName As String = CurrentTradeParty.Name.Value
                    'Die GLN nicht aus dem PostalTradeAddress Element holen, zu fehleranfällig
                    Dim GLN As String = ""
                    If Not CurrentTradeParty.GlobalID Is Nothing Then
                        If CurrentTradeParty.GlobalID.Count > 0 Then
                            GLN = CurrentTradeParty.GlobalID(0).Value
                        End If
                    End If

                    Dim CurrentPostalTradeAddress As TradeAddressType = CurrentTradeParty.PostalTradeAddress
                    Dim AdditionalName As String = ""
                    Dim SupplierAddress As String = ""
                    Dim SupplierPostCode As String = ""
                    Dim SupplierCity As String = ""

                    ' Line one becomes the additional name only when line two has a value, as for
                    ' the sender.
                    If Not CurrentPostalTradeAddress Is Nothing Then
                        If Not CurrentPostalTradeAddress.LineTwo Is Nothing AndAlso
                            Not CurrentPostalTradeAddress.LineTwo.Value Is Nothing Then
                            AdditionalName = CurrentPostalTradeAddress.LineOne.Value
                            SupplierAddress = CurrentPostalTradeAddress.LineTwo.Value
                        Else
                            SupplierAddress = CurrentPostalTradeAddress.LineOne.Value
                        End If
                        If Not CurrentPostalTradeAddress.PostcodeCode Is Nothing AndAlso CurrentPostalTradeAddress.PostcodeCode.Count > 0 Then
                            SupplierPostCode = CurrentPostalTradeAddress.PostcodeCode(0).Value
                        End If
                        SupplierCity = CurrentPostalTradeAddress.CityName.Value
                    End If

                    Dim TelephoneNo As String = ""
                    Dim Email As String = ""
                    Dim DefinedTradeContact As TradeContactType() = CurrentTradeParty.DefinedTradeContact

                    If Not DefinedTradeContact Is Nothing AndAlso DefinedTradeContact.Count > 0 Then
                        If Not DefinedTradeContact(0).TelephoneUniversalCommunication Is Nothing AndAlso
                            DefinedTradeContact(0).TelephoneUniversalCommunication.Count > 0 Then
                            TelephoneNo = DefinedTradeContact(0).TelephoneUniversalCommunication(0).CompleteNumber.Value
                        End If
                        'URIID.Value = E-Mail
                        If Not DefinedTradeContact(0).EmailURIUniversalCommunication Is Nothing AndAlso
                            Not DefinedTradeContact(0).EmailURIUniversalCommunication.URIID Is Nothing Then
                            Email = DefinedTradeContact(0).EmailURIUniversalCommunication.URIID.Value
                        End If
                    End If

                    Dim SupplierTaxNumber As String = ""
                    Dim SupplierVatID As String = ""
                    Dim TaxRegistration As TaxRegistrationType() = CurrentTradeParty.SpecifiedTaxRegistration

                    If Not TaxRegistration Is Nothing AndAlso TaxRegistration.Count > 0 Then
                        'Source http://www.xrepository.de/details/urn:xoev-de:kosit:codeliste:untdid.5305_3
                        'see schemeID
                        'VA      VAT Registration Number
                        'FC      Tax Registration Number

                        'code for vatID
                        Dim VatIdList As List(Of String) = TaxRegistration.Where(Function(CurrentEntry) CurrentEntry.ID.schemeID = "VA").Select(Function(CurrentEntry) CurrentEntry.ID.Value).ToList
                        If Not VatIdList Is Nothing AndAlso VatIdList.Count > 0 Then
                            SupplierVatID = VatIdList(0)
                        End If

                        'code for supplierTaxNo
                        Dim SupplierTaxNoList As List(Of String) = TaxRegistration.Where(Function(CurrentEntry) CurrentEntry.ID.schemeID = "FC").Select(Function(CurrentEntry) CurrentEntry.ID.Value).ToList
                        If Not SupplierTaxNoList Is Nothing AndAlso SupplierTaxNoList.Count > 0 Then
                            SupplierTaxNumber = SupplierTaxNoList(0)
                        End If
                    End If

                    ' The tax and VAT values here belong to the buyer, although the variables are
                    ' named for the supplier.
                    Dim CurrentAddress As New ParserAddress(AddressTypeEnum.Billing, SupplierName, SupplierPostCode, SupplierCity, SupplierTaxNumber, SupplierVatID)
                    With CurrentAddress
                        .AdditionalAddressName = AdditionalName
                        .Address = SupplierAddress
                        .Email = Email
                        .TelephoneNo = TelephoneNo
                        .GUID = GLN
                    End With

                    Result.Add(CurrentAddress)

                End If
            Next
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Accepts yyyyMM or yyyyMMdd. A month-only value resolves to the last day of that month; every
    ''' other length, or digits that do not form a valid date, throws ReadInvoiceFailedException
    ''' with the raw text appended to the message.
    ''' </summary>
    Private Function StringToDate(dateString As String) As Date
        Dim Result As Date = Nothing

        Select Case dateString.Length
            ' Example: "201910" gives 2019-10-01, one month is added to get 2019-11-01, and one
            ' day is taken off to give 2019-10-31. "202402" gives 2024-02-29.
            Case 6
                'e.g. 201910
                Try
                    Result = New Date(CInt(dateString.Substring(0, 4)), CInt(dateString.Substring(4, 2)), 1)
                    ' Stepping via the first of the next month handles 28, 29, 30 and 31-day
                    ' months without a lookup table.
                    Result = Result.AddMonths(1).AddDays(-1)
                Catch ex As Exception
                    Throw New ReadInvoiceFailedException(My.Resources.Resources.ZUGFeRD_StringNoDateMessage & dateString)
                End Try
            Case 8
                'e.g. 20191030
                Try
                    Result = New Date(CInt(dateString.Substring(0, 4)), CInt(dateString.Substring(4, 2)), CInt(dateString.Substring(6, 2)))
                Catch ex As Exception
                    Throw New ReadInvoiceFailedException(My.Resources.Resources.ZUGFeRD_StringNoDateMessage & dateString)
                End Try
            ' For example, a full timestamp or "2019-10-30" (10 characters) ends up here and
            ' throws.
            Case Else
                Throw New ReadInvoiceFailedException(My.Resources.Resources.ZUGFeRD_StringNoDateMessage & dateString)
        End Select

        Return Result

    End Function

    ''' <summary>
    ''' Reads the PDF's XMP metadata as XML and looks for rdf:Description elements that bind the
    ''' prefix "zf" to the ZUGFeRD 1.0 namespace URN. For each such element it collects the embedded
    ''' file names, first as zf:DocumentFileName elements and otherwise as an attribute on the
    ''' description. Any exception sets the type to Standard but keeps the names gathered so far.
    ''' The last name found is also stored in _xmlFileName for Init.
    ''' </summary>
    Private Function IdentifyPdfInvoice(fileName As String) As IdentifyPdfInvoiceResult
        Dim Result As IdentifyPdfInvoiceResult

        Result.PDFType = PdfType.Standard   'None
        Result.ZugferdAttachements = Nothing

        Dim CurrentPDFType As PdfType = PdfType.Standard
        Dim TestRunSuccessful As Boolean = True

        Dim MetaData As String = ""
        Dim XmlAll As XmlDocument = Nothing
        Dim CurrentDescriptionList As XmlNodeList = Nothing
        Dim ZugferdAttachements As New List(Of String)

        Try
            'mit prefix rdf:Description ist ZUGFeRD
            'mit prefix rdf:Description ist ZRE, jetzt als ZUGFeRD
            MetaData = New Ixnovia.Formats.PDF.Reader.AddOns.PDFAddOns().GetMetaData(fileName, "")

            ' Metadata that comes back empty ends the scan, leaving an empty list and the Standard
            ' type.
            If MetaData = "" Then
                TestRunSuccessful = False
            End If


            If TestRunSuccessful Then
                XmlAll = New XmlDocument()
                ' With XmlResolver set to Nothing, LoadXml does not fetch any external resources,
                ' such as DTDs, that the metadata refers to.
                XmlAll.XmlResolver = Nothing
                XmlAll.LoadXml(MetaData)
                If XmlAll Is Nothing Then
                    TestRunSuccessful = False
                End If
            End If

            If TestRunSuccessful Then
                'Pflichteigenschaft ZUGFeRD ist, dass die Nodeliste
                'mindestens einmal rdf:Description

                CurrentDescriptionList = XmlAll.GetElementsByTagName("rdf:Description")
                ' GetElementsByTagName matches the qualified name, so the metadata must use
                ' exactly the prefix "rdf".
                If CurrentDescriptionList Is Nothing OrElse CurrentDescriptionList.Count = 0 Then
                    TestRunSuccessful = False
                End If
            End If

            If TestRunSuccessful Then
                ' Each rdf:Description is checked separately, because the zf prefix may be
                ' declared on only one of them.
                For Each CurrentDescriptor As XmlNode In CurrentDescriptionList
                    ' GetNamespaceOfPrefix returns an empty string when the prefix is not in
                    ' scope, so descriptions without a zf binding add nothing.
                    Dim ZfPrefix As String = CurrentDescriptor.GetNamespaceOfPrefix("zf")
                    If ZfPrefix = "" Then
                        'Not all info must be in the node itself 
                        'if info is not found in the node itself, then test also the childs
                    Else
                        ' Only this exact namespace URN is accepted, after trimming spaces. A zf
                        ' prefix bound to any other namespace does not count.
                        If ZfPrefix.Trim = "urn:ferd:pdfa:CrossIndustryDocument:invoice:1p0#" Then
                            'Search for all given Descriptionfiles
                            Dim CurrentDocumentDescriptionXml As XmlNodeList = XmlAll.GetElementsByTagName("zf:DocumentFileName")
                            ' The element search covers the whole document, not just this
                            ' description. If two descriptions match, each name is added twice.
                            If CurrentDocumentDescriptionXml IsNot Nothing AndAlso CurrentDocumentDescriptionXml.Count > 0 Then
                                For Each CurrentDocumentFileXml As XmlNode In CurrentDocumentDescriptionXml
                                    ZugferdAttachements.Add(CurrentDocumentFileXml.InnerText)
                                    ' Overwritten on every match, so with several names the last
                                    ' one is what Init extracts.
                                    _xmlFileName = CurrentDocumentFileXml.InnerText
                                Next
                                Continue For
                            Else
                                'Some versions have the file parameter directly on the attribut of rdf:Description
                                Dim CurrentDocumentFileNameAttribute As XmlNode = CurrentDescriptor.Attributes.GetNamedItem("zf:DocumentFileName")
                                ' Fallback for metadata that puts the file name as an attribute on
                                ' rdf:Description itself.
                                If CurrentDocumentFileNameAttribute IsNot Nothing Then
                                    ZugferdAttachements.Add(CurrentDocumentFileNameAttribute.InnerText)
                                    _xmlFileName = CurrentDocumentFileNameAttribute.InnerText
                                End If
                            End If
                        End If
                    End If

                    'Document file
                    'List of files. In fact there should be only one xml file.
                Next

                ' The type becomes ZUGFeRD only when at least one name was collected.
                If ZugferdAttachements IsNot Nothing AndAlso ZugferdAttachements.Count > 0 Then
                    CurrentPDFType = PdfType.ZUGFeRD
                End If
            End If

        Catch ex As Exception
            ' Any exception from reading or parsing the metadata makes the PDF count as Standard
            ' instead of being passed on.
            CurrentPDFType = PdfType.Standard
        End Try

        Result.PDFType = CurrentPDFType
        ' Always a list, never Nothing, so IsInvoice can read Count directly.
        Result.ZugferdAttachements = ZugferdAttachements

        Return Result

    End Function

    ''' <summary>
    ''' Extracts the embedded file named xmlFileName from the PDF and deserializes it with
    ''' XmlSerializer into a CrossIndustryDocumentType. Returns Nothing when no bytes come back,
    ''' which Init turns into ReadInvoiceFailedException. XML that does not fit the type makes
    ''' Deserialize throw instead.
    ''' </summary>
    Private Function DeserializeZugferd(xmlFileName As String, pdfFileName As String) As CrossIndustryDocumentType
        Dim Result As CrossIndustryDocumentType = Nothing
        Dim TestRunSuccessfull As Boolean = True

        Dim Reader As New Ixnovia.Formats.PDF.Reader.PDFReader
        Dim Buffer() As Byte = Nothing

        ' The lookup is by name, so the name recorded by IdentifyPdfInvoice must match the
        ' embedded file exactly.
        Buffer = New Ixnovia.Formats.PDF.Reader.AddOns.PDFAddOns().ReadEmbeddedFile(pdfFileName, "", xmlFileName)

        ' A missing or empty embedded file skips deserialization, so Nothing is returned.
        If Buffer Is Nothing OrElse Buffer.Count = 0 Then
            TestRunSuccessfull = False
        End If

        If TestRunSuccessfull Then
            Dim MemStream As New MemoryStream(Buffer)
            Dim CrossDocXml As New XmlSerializer(GetType(CrossIndustryDocumentType))
            ' The root element and namespace must match the CrossIndustryDocumentType mapping;
            ' otherwise Deserialize throws InvalidOperationException.
            Result = DirectCast(CrossDocXml.Deserialize(MemStream), CrossIndustryDocumentType)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' This format supplies no account assignments; the base class receives Nothing.
    ''' </summary>
    Protected Overrides Function GetAccountAssignments() As List(Of AccountAssignment)
        Return Nothing
    End Function

End Class
