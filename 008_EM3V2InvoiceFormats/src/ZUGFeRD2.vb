' Reads Cross Industry Invoice XML embedded as attachments in PDF files and turns each matching
' attachment into one Invoice object. IsInvoice and ConvertZUGFeRD both get the attachments from
' GetXmlAttachments and keep only documents whose root declares the rsm namespace.
' ConvertZUGFeRDXml then fills the Invoice through the Convert steps in a fixed order. The
' addresses come first because ConvertStoreNo reads them, and ConvertHeader comes before the items
' and sums because ConvertVoucherType sets the shared _amountFactor they multiply by. The
' GetSubElement helpers walk namespaced element paths, give empty defaults for missing strings and
' numbers, and throw for missing dates.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Linq
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice

''' <summary>
''' Besides constant namespaces and culture, the parser keeps _amountFactor as instance state
''' between steps, so the steps of one ConvertZUGFeRDXml call depend on the values earlier steps
''' left behind.
''' </summary>
Public Class ZUGFeRD2
    Implements IZUGFeRDParser


    ''' <summary>
    ''' Namespace for resource
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly _nsRsm As XNamespace = "urn:un:unece:uncefact:data:standard:CrossIndustryInvoice:100"

    ''' <summary>
    ''' Namespace for resource
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly _nsRam As XNamespace = "urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:100"

    ''' <summary>
    ''' Namespace for resource
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly _nsUdt As XNamespace = "urn:un:unece:uncefact:data:standard:UnqualifiedDataType:100"


    ''' <summary>
    ''' Global number culture
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly _numberCulture As CultureInfo = CultureInfo.GetCultureInfo("en-US")

    ''' <summary>
    ''' Sign multiplier set by ConvertVoucherType for the current document and read by the header
    ''' total, the item prices and the tax sums; it is only 1 or -1.
    ''' </summary>
    Private _amountFactor As Int32 = 1

    ''' <summary>
    ''' Returns one Invoice per qualifying XML attachment, so a PDF with no matching attachment
    ''' yields an empty list rather than an error.
    ''' </summary>
    Public Function ConvertZUGFeRD(fullFileName As String) As List(Of Invoice)
        Dim invoices = New List(Of Invoice)

        Dim xmls = GetXmlAttachments(fullFileName)

        ' The test passes if any namespace declaration on the root element equals the rsm
        ' namespace, whatever prefix it uses; other XML attachments are skipped without notice.
        For Each xml As XDocument In xmls
            'Das richtige Dokument rausfischen (immer zweites?)
            If xml.Root.Attributes().Where(Function(a) a.IsNamespaceDeclaration AndAlso
                                                CType(a.Value, XNamespace) = _nsRsm).Select(Function(a) a).Any Then

                Dim invoice = ConvertZUGFeRDXml(xml.Root)
                ' Only the file name is stored, without the directory part of fullFileName.
                invoice.VoucherImageFilename = Path.GetFileName(fullFileName)
                invoices.Add(invoice)
            End If
        Next

        Return invoices
    End Function

    ''' <summary>
    ''' Step order matters: the addresses feed ConvertStoreNo inside ConvertHeader, the header sets
    ''' _amountFactor for items and sums, and the performance period needs the items and the invoice
    ''' date.
    ''' </summary>
    Private Function ConvertZUGFeRDXml(doc As XElement) As Invoice
        Dim invoice As New Invoice

        invoice.InvoiceTypeId = Me.InvoiceTypeId

        ' Must run before ConvertHeader, whose ConvertStoreNo reads SenderAddress.VatId.
        ConvertSenderAddress(invoice, doc)
        ConvertInvoiceAddress(invoice, doc)
        ConvertHeader(invoice, doc)
        ' Runs after ConvertHeader so unit and line prices are multiplied by the factor chosen for
        ' this document's type code.
        ConvertItems(invoice, doc)
        ' Needs invoice.Items filled and invoice.Date set, because it derives the period from item
        ' delivery dates or falls back to the invoice date.
        ConvertPerformancePeriod(invoice, doc)
        ConvertSums(invoice, doc)

        Return invoice
    End Function

    Private Sub ConvertHeader(invoice As Invoice, doc As XElement)
        invoice.No = GetSubElementString(doc, _nsRsm + "ExchangedDocument", _nsRam + "ID")
        ' The issue date is required; a missing element or a format other than "102" throws
        ' ReadInvoiceFailedException and aborts the whole document.
        invoice.Date = GetSubElementDate(doc, _nsRsm + "ExchangedDocument", _nsRam + "IssueDateTime")
        ' TypeCode is read without null checks, so a missing ExchangedDocument or TypeCode ends in
        ' a NullReferenceException; this call must come before the grand total is read because it
        ' sets _amountFactor.
        ConvertVoucherType(invoice, doc, doc.Element(_nsRsm + "ExchangedDocument").Element(_nsRam + "TypeCode").Value)

        invoice.Currency = GetSubElementString(doc, _nsRsm + "SupplyChainTradeTransaction", _nsRam + "ApplicableHeaderTradeSettlement",
                                               _nsRam + "InvoiceCurrencyCode")
        ' For a credit with GrandTotalAmount 119.00 the factor is -1, so TotalAmount becomes
        ' -119.00; a credit already stating -119.00 keeps factor 1 and stays -119.00.
        invoice.TotalAmount = GetSubElementDecimal(doc, _nsRsm + "SupplyChainTradeTransaction", _nsRam + "ApplicableHeaderTradeSettlement",
                                                   _nsRam + "SpecifiedTradeSettlementHeaderMonetarySummation",
                                                   _nsRam + "GrandTotalAmount") * _amountFactor

        ConvertStoreNo(invoice, doc)
    End Sub

    ''' <summary>
    ''' Chooses the store number from one of two sources, depending on the seller's VAT ID.
    ''' </summary>
    Private Sub ConvertStoreNo(invoice As Invoice, doc As XElement)
        ' For the single seller VAT ID compared here, the store number is taken from the last word
        ' of the buyer name instead of the delivery party.
        If invoice.SenderAddress.VatId = "DE811575324" Then 'Damit nur die sauber bearbeiten, die schon gemacht haben.
            ' A buyer name such as "Filiale 17" gives "17"; a name ending in a space gives an
            ' empty last token, and StoreNo is then not set.
            Dim potentialStore As String = invoice.InvoiceAddress.Name.Split(" "c).Last
            If Not String.IsNullOrEmpty(potentialStore) AndAlso IsNumeric(potentialStore) Then
                invoice.StoreNo = potentialStore.Trim
                ' If the last word is not numeric, StoreNo stays unset and no delivery-party
                ' lookup is tried for this seller.
                Exit Sub
            End If
        Else
            ' Fallback chain: ship-to party ID, then ship-to GlobalID, then buyer party ID, each
            ' tried only while the previous result is empty.
            Dim storeNo = GetSubElementString(doc, _nsRsm + "SupplyChainTradeTransaction", _nsRam + "ApplicableHeaderTradeDelivery",
                                                   _nsRam + "ShipToTradeParty", _nsRam + "ID")
            If String.IsNullOrEmpty(storeNo) = True Then
                storeNo = GetSubElementString(doc, _nsRsm + "SupplyChainTradeTransaction", _nsRam + "ApplicableHeaderTradeDelivery",
                                                       _nsRam + "ShipToTradeParty", _nsRam + "GlobalID")
            End If
            If String.IsNullOrEmpty(storeNo) = True Then
                storeNo = GetSubElementString(doc, _nsRsm + "SupplyChainTradeTransaction", _nsRam + "ApplicableHeaderTradeAgreement",
                                                       _nsRam + "BuyerTradeParty", _nsRam + "ID")
            End If
            If Not String.IsNullOrEmpty(storeNo) AndAlso IsNumeric(storeNo) Then
                ' Numeric values are normalised through Long, so "0042" becomes "42".
                storeNo = CType(storeNo, Long).ToString
            End If

            ' Can be an empty string when none of the three elements is present.
            invoice.StoreNo = storeNo
        End If

    End Sub
    ''' <summary>
    ''' Maps the document type code to a VoucherType and picks the sign factor; only the codes
    ''' listed here are accepted.
    ''' </summary>
    Private Sub ConvertVoucherType(invoice As Invoice, doc As XElement, typeCode As String)
        ' Reset first so a factor of -1 left by an earlier credit does not carry into invoices or
        ' corrections.
        _amountFactor = 1
        Select Case typeCode
            Case "380" 'type, wasn't handled before, but it's a regular invoice,
                invoice.VoucherType = VoucherTypeEnum.Invoice
                Exit Sub
            Case "381", "389" 'credit, handled like before
                ' The factor is chosen so that credits always come out non-positive: a positive
                ' grand total gets -1, a negative one keeps 1.
                If GetSubElementDecimal(doc, _nsRsm + "SupplyChainTradeTransaction", _nsRam + "ApplicableHeaderTradeSettlement",
                                        _nsRam + "SpecifiedTradeSettlementHeaderMonetarySummation",
                                        _nsRam + "GrandTotalAmount") < 0 Then
                    _amountFactor = 1
                Else
                    _amountFactor = -1
                End If

                invoice.VoucherType = VoucherTypeEnum.Credit
                Exit Sub
            Case "384", "457"
                invoice.VoucherType = VoucherTypeEnum.Correction
                Exit Sub
            Case Else
                ' Any other code aborts the conversion of this document with
                ' ReadInvoiceFailedException.
                Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceTypeUnknownMessage)
        End Select
    End Sub

    ''' <summary>
    ''' Builds the sender address from the seller party; the seller Name element is required, and
    ''' its absence throws a NullReferenceException.
    ''' </summary>
    Private Sub ConvertSenderAddress(invoice As Invoice, doc As XElement)
        Dim sellerParty = GetSubElement(doc, _nsRsm + "SupplyChainTradeTransaction", _nsRam + "ApplicableHeaderTradeAgreement",
                                        _nsRam + "SellerTradeParty")

        ' Street, city and postal code default to "" when missing, and VatId is "" when no "VA"
        ' registration exists.
        invoice.SenderAddress = New Address With {
                .Address = GetSubElementString(sellerParty, _nsRam + "PostalTradeAddress", _nsRam + "LineOne"),
                .AddressTypeId = Address.AddressTypeENUM.REST,
                .City = GetSubElementString(sellerParty, _nsRam + "PostalTradeAddress", _nsRam + "CityName"),
                .Name = sellerParty.Element(_nsRam + "Name").Value,
                .PostalCode = GetSubElementString(sellerParty, _nsRam + "PostalTradeAddress", _nsRam + "PostcodeCode"),
                .VatId = ParseVatId(sellerParty)
            }
    End Sub

    ''' <summary>
    ''' Same mapping as the sender address, but from the buyer party and typed as Billing; the buyer
    ''' Name is required here too.
    ''' </summary>
    Private Sub ConvertInvoiceAddress(invoice As Invoice, doc As XElement)
        Dim buyerParty As XElement = GetSubElement(doc, _nsRsm + "SupplyChainTradeTransaction",
                                                   _nsRam + "ApplicableHeaderTradeAgreement",
                                                   _nsRam + "BuyerTradeParty")

        invoice.InvoiceAddress = New Address With {
                .Address = GetSubElementString(buyerParty, _nsRam + "PostalTradeAddress", _nsRam + "LineOne"),
                .AddressTypeId = Address.AddressTypeENUM.Billing,
                .City = GetSubElementString(buyerParty, _nsRam + "PostalTradeAddress", _nsRam + "CityName"),
                .Name = buyerParty.Element(_nsRam + "Name").Value,
                .PostalCode = GetSubElementString(buyerParty, _nsRam + "PostalTradeAddress", _nsRam + "PostcodeCode"),
                .VatId = ParseVatId(buyerParty)
            }
    End Sub

    ''' <summary>
    ''' Line items are the IncludedSupplyChainTradeLineItem children of SupplyChainTradeTransaction,
    ''' which must exist; no line items leaves an empty list.
    ''' </summary>
    Private Sub ConvertItems(invoice As Invoice, doc As XElement)
        invoice.Items = New List(Of InvoiceItem)

        For Each invoiceLineElement In doc.Element(_nsRsm + "SupplyChainTradeTransaction").Elements(_nsRam + "IncludedSupplyChainTradeLineItem")

            ConvertItem(invoice, invoiceLineElement)
        Next
    End Sub

    ''' <summary>
    ''' Converts one line item and appends it to invoice.Items, applying the current _amountFactor
    ''' to prices but not to quantity.
    ''' </summary>
    Private Sub ConvertItem(invoice As Invoice, e As XElement)
        ' LineID must be a plain integer; a value like "1.1" makes Integer.Parse throw, and a
        ' missing LineID gives 0.
        Dim positionNo = GetSubElementInteger(e, _nsRam + "AssociatedDocumentLineDocument", _nsRam + "LineID")
        Dim articleDescription = GetSubElementString(e, _nsRam + "SpecifiedTradeProduct", _nsRam + "Name")
        Dim quantity = GetSubElementDecimal(e, _nsRam + "SpecifiedLineTradeDelivery", _nsRam + "BilledQuantity")
        ' BilledQuantity and its unitCode attribute are required here; either missing throws a
        ' NullReferenceException.
        Dim priceUnit = GetSubElement(e, _nsRam + "SpecifiedLineTradeDelivery", _nsRam + "BilledQuantity").Attribute("unitCode").Value

        Dim unitPriceNet = GetSubElementDecimal(e, _nsRam + "SpecifiedLineTradeAgreement",
                                                _nsRam + "NetPriceProductTradePrice",
                                                _nsRam + "ChargeAmount") * _amountFactor
        Dim taxrate = GetSubElementDecimal(e, _nsRam + "SpecifiedLineTradeSettlement", _nsRam + "ApplicableTradeTax", _nsRam + "RateApplicablePercent")
        ' Nothing is Date.MinValue; if the end date is missing or not in format "102", the
        ' exception is swallowed and this value stays, which ConvertPerformancePeriod treats as no
        ' date.
        Dim deliveryDate As Date = Nothing ' eine deliverydate setzen, falls das Datum nicht geparset werden kann!??
        Try
            deliveryDate = GetSubElementDate(e, _nsRam + "SpecifiedLineTradeSettlement",
                                                        _nsRam + "BillingSpecifiedPeriod",
                                                        _nsRam + "EndDateTime")
        Catch ex As Exception

        End Try

        Dim totalPriceNet = GetSubElementDecimal(e, _nsRam + "SpecifiedLineTradeSettlement",
                                                 _nsRam + "SpecifiedTradeSettlementLineMonetarySummation",
                                                 _nsRam + "LineTotalAmount") * _amountFactor

        Dim senderArticleNumber = GetSubElementString(e, _nsRam + "SpecifiedTradeProduct", _nsRam + "SellerAssignedID")
        Dim deliveryStore = GetSubElementString(e, _nsRam + "SpecifiedLineTradeDelivery",
                                                _nsRam + "UltimateShipToTradeParty",
                                                _nsRam + "ID")

        ' Characteristics are joined as "Description:Value" pairs separated by "|", e.g.
        ' "Farbe:rot|Größe:M".
        Dim additionalDescription As String = ""
        Try
            Dim start As Boolean = True
            ' Without SpecifiedTradeProduct the null-conditional yields Nothing, the For Each
            ' throws, and the catch below leaves the text empty.
            For Each [variant] In e.Element(_nsRam + "SpecifiedTradeProduct")?.Elements(_nsRam + "ApplicableProductCharacteristic")
                If start Then
                    start = False
                Else

                    additionalDescription &= "|"
                End If


                additionalDescription &= GetSubElementString([variant], _nsRam + "Description") & ":" & GetSubElementString([variant], _nsRam + "Value")
            Next
        Catch ex As Exception
            ' Any failure discards the pairs already built, so the text is either complete or
            ' empty.
            additionalDescription = ""
        End Try


        ' Gross is derived from the scaled net and rounded away from zero: net 2.50 at 7 % gives
        ' 2.675, stored as 2.68.
        invoice.Items.Add(New InvoiceItem() With
            {
                .PositionNo = positionNo,
                .ArticleDescription = articleDescription,
                .AdditionalArticleDescription = additionalDescription,
                .Quantity = quantity,
                .PriceUnit = priceUnit,
                .UnitPriceNet = unitPriceNet,
                .TaxRate = taxrate,
                .DeliveryDate = deliveryDate,
                .TotalPriceNet = totalPriceNet,
                .TotalPriceGross = Math.Round(totalPriceNet * (1 + taxrate / 100), 2, MidpointRounding.AwayFromZero),
                .SenderArticleNumber = senderArticleNumber,
                .InvoiceItemStoreNo = deliveryStore
                })
    End Sub


    ''' <summary>
    ''' Sets the performance period from item delivery dates, the header billing period or the
    ''' invoice date, in that order of preference.
    ''' </summary>
    Private Sub ConvertPerformancePeriod(invoice As Invoice, doc As XElement)
        ' DefaultIfEmpty makes an invoice without items produce Date.MinValue here instead of
        ' throwing on Min or Max.
        Dim minDeliveryDate = invoice.Items.Select(Function(i) i.DeliveryDate).DefaultIfEmpty().Min()
        Dim maxDeliveryDate = invoice.Items.Select(Function(i) i.DeliveryDate).DefaultIfEmpty().Max()

        ' Min equals Nothing as soon as any item lacks a delivery date, so a single undated item
        ' sends the whole period to the fallback.
        If minDeliveryDate = Nothing Or maxDeliveryDate = Nothing Then
            Dim period = GetSubElement(doc, _nsRsm + "SupplyChainTradeTransaction", _nsRam + "ApplicableHeaderTradeSettlement", _nsRam + "BillingSpecifiedPeriod")
            If Not period Is Nothing Then
                ' When the header period exists, both StartDateTime and EndDateTime are required;
                ' a missing one throws ReadInvoiceFailedException.
                minDeliveryDate = GetSubElementDate(period, _nsRam + "StartDateTime")
                maxDeliveryDate = GetSubElementDate(period, _nsRam + "EndDateTime")
                invoice.PerformancePeriodFrom = minDeliveryDate
                invoice.PerformancePeriodTo = maxDeliveryDate
            Else
                ' With neither item dates nor a header period, the period collapses to the single
                ' invoice date.
                invoice.PerformancePeriodFrom = invoice.Date
                invoice.PerformancePeriodTo = invoice.Date
            End If

        Else
            invoice.PerformancePeriodFrom = minDeliveryDate
            invoice.PerformancePeriodTo = maxDeliveryDate
        End If


        ' The "d" format follows the current thread culture, so the separator and order of the
        ' text vary by machine settings.
        invoice.PerformancePeriod = $"{invoice.PerformancePeriodFrom.ToString("d")} - {invoice.PerformancePeriodTo.ToString("d")}"
    End Sub

    ''' <summary>
    ''' Builds one invoice-level SumAmount per header tax entry, then hands the invoice to
    ''' Parser2Helper.CreateTotals.
    ''' </summary>
    Private Sub ConvertSums(invoice As Invoice, doc As XElement)
        invoice.SumAmounts = New List(Of SumAmount)

        For Each e In doc.Element(_nsRsm + "SupplyChainTradeTransaction").Element(_nsRam + "ApplicableHeaderTradeSettlement").Elements(_nsRam + "ApplicableTradeTax")

            Dim netAmount = GetSubElementDecimal(e, _nsRam + "BasisAmount")
            Dim vatAmount = GetSubElementDecimal(e, _nsRam + "CalculatedAmount")
            Dim taxPercent = GetSubElementDecimal(e, _nsRam + "RateApplicablePercent")

            ' For BasisAmount 100 and CalculatedAmount 19 on a credit with factor -1, Net is -100,
            ' VAT -19 and Gross -119; Name is the rate formatted with the current culture.
            invoice.SumAmounts.Add(New SumAmount() With {
                                                .Gross = (netAmount + vatAmount) * _amountFactor,
                                                .Net = netAmount * _amountFactor,
                                                .VAT = vatAmount * _amountFactor,
                                                .Name = taxPercent.ToString(),
                                                .Level = SumAmountLevels.Invoice,
                                                .ItemType = SumAmountChangingItemTypes.All,
                                                .TaxRate = taxPercent,
                                                .VatType = SumAmountVATTypes.SpecifiedVAT
                                                })
        Next


        Parser2Helper.CreateTotals(invoice, True, 0D)
    End Sub

    Public ReadOnly Property InvoiceTypeName As String Implements IInvoiceParser.InvoiceTypeName
        Get
            Return "ZUGFeRD2"
        End Get
    End Property

    ''' <summary>
    ''' This fixed ID is copied into every Invoice by ConvertZUGFeRDXml.
    ''' </summary>
    Public ReadOnly Property InvoiceTypeId As Integer Implements IInvoiceParser.InvoiceTypeId
        Get
            Return 106
        End Get
    End Property

    ''' <summary>
    ''' Must be set before ConvertInvoice if results are to be saved.
    ''' </summary>
    Public Property InvoiceData As InvoiceDataSet Implements IInvoiceParser.InvoiceData

    ''' <summary>
    ''' Returns Nothing, which for Date is Date.MinValue.
    ''' </summary>
    Public ReadOnly Property ValidFrom As Date Implements IInvoiceParser.ValidFrom
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on every read, so callers may change the result without affecting later
    ''' reads.
    ''' </summary>
    Public ReadOnly Property Mappings As List(Of EM3MappingType) Implements IInvoiceParser.Mappings
        Get
            Return New List(Of EM3MappingType) From {
                EM3MappingType.Sender_Abteilung_1,
                EM3MappingType.Sender_Abteilung_2,
                EM3MappingType.Sender_Herr_Frau,
                EM3MappingType.Sender_Vorname,
                EM3MappingType.Sender_PLZ,
                EM3MappingType.Sender_Strasse,
                EM3MappingType.TextFreitextAdresse,
                EM3MappingType.Sender_Ort,
                EM3MappingType.Rechnungsempfänger_Abteilung_1,
                EM3MappingType.Rechnungsempfänger_Abteilung_2,
                EM3MappingType.Rechnungsempfänger_Herr_Frau,
                EM3MappingType.Rechnungsempfänger_Vorname,
                EM3MappingType.Rechnungsempfänger_PLZ,
                EM3MappingType.Rechnungsempfänger_Abteilung_Strasse,
                EM3MappingType.Rechnungsempfänger_Ort,
                EM3MappingType.Quittungsart,
                EM3MappingType.Summenart,
                EM3MappingType.Summensatz,
                EM3MappingType.Positionsart,
                EM3MappingType.Positionssatz,
                EM3MappingType.KontierungSatz,
                EM3MappingType.Satzart,
                EM3MappingType.Header,
                EM3MappingType.Text,
                EM3MappingType.Herkunft,
                EM3MappingType.Positioncode,
                EM3MappingType.Positionsartwechsel,
                EM3MappingType.Mengeneinheit,
                EM3MappingType.Artikelnummer,
                EM3MappingType.Artikelbeschreibung,
                EM3MappingType.Lieferantenartikelnummer,
                EM3MappingType.Variantennummer,
                EM3MappingType.Mehrwertsteuer,
                EM3MappingType.Verpackung,
                EM3MappingType.Greenpoint,
                EM3MappingType.Anlieferort,
                EM3MappingType.PCR
            }
        End Get
    End Property

    ''' <summary>
    ''' Answers whether the file is a PDF carrying at least one XML attachment whose root declares
    ''' the rsm namespace; any exception turns into False.
    ''' </summary>
    Public Function IsInvoice(fullFileName As String) As Boolean Implements IZUGFeRDParser.IsInvoice
        ' The extension check ignores case, so ".PDF" passes too.
        If Not Path.GetExtension(fullFileName).ToLower = ".pdf" Then
            Return False
        End If
        Try
            Dim xmls = GetXmlAttachments(fullFileName)
            If Not xmls.Any() Then
                Return False
            End If
            For Each xml As XDocument In xmls
                If xml.Root.Attributes().Where(Function(a) a.IsNamespaceDeclaration AndAlso
                                                    CType(a.Value, XNamespace) = _nsRsm).Select(Function(a) a).Any Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts every qualifying attachment first, then saves each invoice under the PDF's file
    ''' name and reports ids and totals.
    ''' </summary>
    Public Function ConvertInvoice(fullFileName As String) As ConversionResult Implements IZUGFeRDParser.ConvertInvoice
        Dim invoices = ConvertZUGFeRD(fullFileName)
        ' Without InvoiceData nothing is saved, but conversion has already run, so its exceptions
        ' still reach the caller.
        If Not InvoiceData Is Nothing Then
            Dim ids As New List(Of Integer)

            For Each invoice In invoices
                ' Ids are collected in attachment order, one per converted invoice.
                ids.Add(InvoiceDatasetConverter.SaveNewInvoice(InvoiceData, invoice, Path.GetFileName(fullFileName)))
            Next
            ' TotalAmountEUR is the plain sum of each invoice's signed TotalAmount, whatever its
            ' Currency says.
            Return New ConversionResult With
            {
                 .Ids = ids,
                 .CountInvoices = invoices.Count,
                 .CountItems = invoices.Sum(Function(e) e.Items.Count),
                 .TotalAmountEUR = invoices.Sum(Function(e) e.TotalAmount)
                 }
        Else
            Return ConversionResult.Empty()
        End If

    End Function

    Private Function GetPdfMetadata(filename As String) As XDocument
        Dim metadata As String
        Try
            metadata = New Ixnovia.Formats.PDF.Reader.AddOns.PDFAddOns().GetMetaData(filename, "")
            If String.IsNullOrEmpty(metadata) Then Return Nothing
            Return XDocument.Parse(metadata)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns the parsed XML attachments of the PDF, matching names by a case-insensitive ".xml"
    ''' ending and decoding bytes as UTF-8.
    ''' </summary>
    Private Function GetXmlAttachments(filename As String) As List(Of XDocument)
        Dim attachments As New List(Of XDocument)
        Try
            Dim embeddedFiles = New Ixnovia.Formats.PDF.Reader.AddOns.PDFAddOns().ReadEmbeddedFiles(filename, "")
            If embeddedFiles Is Nothing Then Return attachments
            For Each file In embeddedFiles
                ' A parse failure on one attachment ends the loop; attachments parsed before it
                ' stay in the returned list.
                If file.Key.ToLower.EndsWith(".xml") Then attachments.Add(XDocument.Parse(Text.Encoding.UTF8.GetString(file.Value)))
            Next
        Catch ex As Exception
            'Kann auftreten, wenn ein Paket geöffnet wird. Dann das PDF übergehen und beim nächsten Durchlauf aufnehmen.
        End Try
        Return attachments
    End Function

    ''' <summary>
    ''' Accepts only a DateTimeString child whose format attribute is "102" and parses it as
    ''' yyyyMMdd; everything else throws ReadInvoiceFailedException.
    ''' </summary>
    Private Function ParseDate(e As XElement) As DateTime
        Dim docFormat = e?.Element(_nsUdt + "DateTimeString")
        If Not docFormat Is Nothing AndAlso Not docFormat.Attribute("format") Is Nothing AndAlso docFormat.Attribute("format").Value = "102" Then
            Return DateTime.ParseExact(docFormat.Value, "yyyyMMdd", Nothing)
        Else
            Throw New ReadInvoiceFailedException(My.Resources.ZUGFeRD_StringNoDateMessage)
        End If
    End Function

    ''' <summary>
    ''' Looks only at direct SpecifiedTaxRegistration children and returns the first non-empty ID
    ''' with schemeID "VA", or "" if none.
    ''' </summary>
    Private Function ParseVatId(e As XElement) As String
        '<ram:SpecifiedTaxRegistration>
        '	<ram:ID schemeID="VA">DE811575324</ram:ID>
        '</ram:SpecifiedTaxRegistration>
        Dim taxRegistrations = e.Elements().Where(Function(t) t.Name = _nsRam + "SpecifiedTaxRegistration").Select(Function(t) t).ToList

        For Each taxRegistration In taxRegistrations
            ' An ID without a schemeID attribute compares as Nothing and never matches.
            Dim vatid = taxRegistration.Elements.Where(Function(c) c.Name = _nsRam + "ID" And c.Attribute("schemeID")?.Value = "VA").Select(Function(c) c?.Value).FirstOrDefault
            If Not String.IsNullOrEmpty(vatid) Then
                Return vatid
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Unlike the string and number helpers, a missing path is an error here, because a date has no
    ''' usable default.
    ''' </summary>
    Private Function GetSubElementDate(root As XElement, ParamArray elements() As XName) As Date
        Dim subElement = GetSubElement(root, elements)
        If subElement Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.ZUGFeRD_StringNoDateMessage)
        End If

        Return ParseDate(subElement)
    End Function

    ''' <summary>
    ''' Missing path gives "", and present values are trimmed of surrounding whitespace.
    ''' </summary>
    Private Function GetSubElementString(root As XElement, ParamArray elements() As XName) As String
        Dim subElement = GetSubElement(root, elements)
        If subElement Is Nothing Then Return ""

        Return subElement.Value.Trim
    End Function

    ''' <summary>
    ''' Missing path gives 0; values are parsed with en-US rules, so "12.50" is twelve and a half on
    ''' any machine, and an empty element throws FormatException.
    ''' </summary>
    Private Function GetSubElementDecimal(root As XElement, ParamArray elements() As XName) As Decimal
        Dim subElement = GetSubElement(root, elements)
        If subElement Is Nothing Then Return New Decimal

        Return Decimal.Parse(subElement.Value, _numberCulture)
    End Function

    ''' <summary>
    ''' Missing path gives 0; a present value must parse as a whole number.
    ''' </summary>
    Private Function GetSubElementInteger(root As XElement, ParamArray elements() As XName) As Integer
        Dim subElement = GetSubElement(root, elements)
        If subElement Is Nothing Then Return New Integer

        Return Integer.Parse(subElement.Value, _numberCulture)
    End Function

    ''' <summary>
    ''' Follows the names one level at a time, taking the first child with each name; returns root
    ''' itself when no names are passed and Nothing as soon as one step is missing.
    ''' </summary>
    Private Function GetSubElement(root As XElement, ParamArray elements() As XName) As XElement
        Dim subElement = root

        For Each e In elements
            If Not subElement.Element(e) Is Nothing Then
                subElement = subElement.Element(e)
            Else
                Return Nothing
            End If
        Next

        Return subElement
    End Function
End Class
