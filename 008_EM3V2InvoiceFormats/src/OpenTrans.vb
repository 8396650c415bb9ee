' Reads openTRANS invoices delivered as ZIP packages and turns each invoice XML inside into parser
' results for the ZipParser base class. IsInvoice accepts a package by looking at its entry names.
' ConvertInvoice extracts the package, and for each matching XML it calls Init and then
' ConvertCurrentInvoice. Init deserializes the file into _xmlObject, which every Get method then
' reads. Some state links the getters: GetBillingAddresses stores the first buyer address for
' GetDeliveryAddresses, and GetHeadInformation derives the PDF name that GetVoucherFiles reports.
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice

Imports EM3.V2.PDF.Reader

Imports System.IO.Compression
Imports System.Xml
Imports System.Xml.Serialization
Imports Ixnovia.Base.SecureZip

Public Class OpenTrans
    Inherits ZipParser

    ''' <summary>
    ''' Folder the package was extracted to, named after the ZIP without its extension;
    ''' ConvertInvoice deletes it again when it finishes.
    ''' </summary>
    Private _zipFileDirectory As String = ""
    ''' <summary>
    ''' Holds only the file name of the package, without its directory, because it is reported as a
    ''' voucher file name.
    ''' </summary>
    Private _zipFileName As String = ""
    ''' <summary>
    ''' Empty until GetHeadInformation sets it from the invoice number; GetVoucherFiles adds a PDF
    ''' entry only when it is non-empty.
    ''' </summary>
    Private _pdfFileName As String = ""
    Private _xMLFileName As String = ""
    Private ReadOnly _creditorID As Integer = -1
    ''' <summary>
    ''' Deserialized document of the invoice being converted; replaced by each Init call and read by
    ''' all Get methods, so they describe whichever XML was loaded last.
    ''' </summary>
    Private _xmlObject As OpenTransXml.INVOICE = Nothing
    Private _encoding As System.Text.Encoding = Nothing
    Private _serializer As XmlSerializer = Nothing
    ''' <summary>
    ''' First buyer address found by GetBillingAddresses, kept so GetDeliveryAddresses can copy it.
    ''' </summary>
    Private _billingAddress As ParserAddress = Nothing

    Private _InvoiceTypeName As String = "OpenTrans"
    Private _InvoiceTypeId As Integer = 21 'OpenTrans (21)

    ''' <summary>
    ''' Loads one invoice XML, and must run before any Get method because they all read _xmlObject.
    ''' With DtdProcessing.Ignore, DTD declarations are skipped rather than rejected. With
    ''' XmlResolver set to Nothing, no external resources are fetched while parsing.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String)
        MyBase.Init(currentFileName)

        _xMLFileName = currentFileName
        _encoding = System.Text.Encoding.GetEncoding("utf-8")
        _serializer = New XmlSerializer(GetType(OpenTransXml.INVOICE))

        Dim eReader As System.IO.StreamReader = New System.IO.StreamReader(_xMLFileName, _encoding)
        Dim readerSettings As XmlReaderSettings = New XmlReaderSettings()
        readerSettings.DtdProcessing = DtdProcessing.Ignore
        readerSettings.XmlResolver = Nothing
        ' CloseInput makes disposing the XmlReader at the end of the Using block close the
        ' underlying StreamReader as well.
        readerSettings.CloseInput = True
        Using invoiceReader As XmlReader = XmlReader.Create(eReader, readerSettings)
            _xmlObject = DirectCast(_serializer.Deserialize(invoiceReader), OpenTransXml.INVOICE)
        End Using
        ' Failed deserialization surfaces as a ReadInvoiceFailedException, so callers see one
        ' exception type for unreadable invoices.
        If _xmlObject Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_XMLNotDeserializedMessage)

        If Not eReader Is Nothing Then
            eReader.Close()
            eReader.Dispose()
        End If
    End Sub

    Protected Overrides ReadOnly Property InvoiceTypeName() As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeId() As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            ' Lists the target fields this parser supplies values for; a field added to a getter
            ' but left out of this list is not announced to the base class.
            Return New List(Of EM3MappingType) From {EM3MappingType.creditorName, EM3MappingType.creditorStreet, EM3MappingType.creditorCity, EM3MappingType.creditorZipcode, EM3MappingType.creditorVatId, EM3MappingType.creditorTaxId, EM3MappingType.creditorPhone, EM3MappingType.creditorFax, EM3MappingType.creditorEmail, EM3MappingType.creditorCountry, EM3MappingType.debitorName, EM3MappingType.debitorStreet, EM3MappingType.debitorZipcode, EM3MappingType.debitorCity, EM3MappingType.debitorVatId, EM3MappingType.itemNo, EM3MappingType.itemDescription, EM3MappingType.quantity, EM3MappingType.netAmount, EM3MappingType.taxRate, EM3MappingType.grossAmount, EM3MappingType.unitPrice, EM3MappingType.sumNetAmount, EM3MappingType.sumNetAmountTaxFree, EM3MappingType.sumTaxAmount, EM3MappingType.sumGrossAmount, EM3MappingType.amountTotal, EM3MappingType.invoiceNo, EM3MappingType.invoiceDate, EM3MappingType.voucherType, EM3MappingType.currency, EM3MappingType.orderNo, EM3MappingType.shippingOrderNo, EM3MappingType.dateOfShipping, EM3MappingType.storeNo, EM3MappingType.language, EM3MappingType.customerNo, EM3MappingType.performancePeriodStart}
        End Get
    End Property

    ''' <summary>
    ''' Reports the package first and the current XML second. A third entry, for the PDF, is added
    ''' only after GetHeadInformation has set _pdfFileName. The XML and PDF entries use bare file
    ''' names, and the PDF name is derived rather than checked for existence.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim res As List(Of VoucherFile) = New List(Of VoucherFile)

        Dim zipVoucher As VoucherFile = New VoucherFile(EM3Invoice.VoucherFileTypes.ZipPackage, _zipFileName)
        res.Add(zipVoucher)

        Dim xmlVoucher As VoucherFile = New VoucherFile(EM3Invoice.VoucherFileTypes.XMLFile, System.IO.Path.GetFileName(_xMLFileName))
        res.Add(xmlVoucher)

        If Not _pdfFileName Is Nothing AndAlso _pdfFileName.Count > 0 Then
            xmlVoucher = New VoucherFile(EM3Invoice.VoucherFileTypes.PDFFile, System.IO.Path.GetFileName(_pdfFileName))
            If Not xmlVoucher Is Nothing Then
                res.Add(xmlVoucher)
            End If
        End If

        Return res
    End Function

    ''' <summary>
    ''' Needs the file's extension to be .zip, in any letter case. It also needs at least one
    ''' archive entry whose file name starts with "inv" and ends with ".xml", ignoring case. For
    ''' example "Invoice_01.XML" qualifies, while "order.xml" or a package holding only PDFs makes
    ''' the method return False.
    ''' </summary>
    Protected Overrides Function IsInvoice(fullFileName As String) As Boolean

        Dim ext As String = System.IO.Path.GetExtension(fullFileName).ToLower()
        If ext <> ".zip" Then
            Return False
        End If

        ' Opening the archive in read mode only inspects its directory, and the Using block
        ' releases the file handle before the method returns.
        Using arch As ZipArchive = ZipFile.Open(fullFileName, ZipArchiveMode.Read)
            Dim entries As System.Collections.ObjectModel.ReadOnlyCollection(Of ZipArchiveEntry) = arch.Entries
            Dim pdfEntries As List(Of ZipArchiveEntry) = entries.Where(Function(CurrentFile As ZipArchiveEntry)
                                                                           Return (CurrentFile.Name.ToLower().StartsWith("inv") AndAlso CurrentFile.Name.ToLower().EndsWith(".xml"))
                                                                       End Function).ToList()
            If pdfEntries Is Nothing OrElse pdfEntries.Count = 0 Then
                Return False
            End If
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Collects one conversion result per invoice XML found in the package. The result of each
    ''' invoice depends on Init having replaced _xmlObject just before ConvertCurrentInvoice runs.
    ''' </summary>
    Protected Overrides Function ConvertInvoice(fullFileName As String) As ConversionResult
        Dim res As ConversionResult = New ConversionResult()

        _zipFileName = System.IO.Path.GetFileName(fullFileName)
        ' For "C:\in\batch.zip" the extraction folder is "C:\in\batch". Any existing folder of
        ' that name is deleted first, so leftovers from an earlier run cannot be picked up as
        ' invoices.
        Dim zipDirectory As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(fullFileName), System.IO.Path.GetFileNameWithoutExtension(fullFileName))
        If System.IO.Directory.Exists(zipDirectory) = True Then
            System.IO.Directory.Delete(zipDirectory, True)
        End If

        Zip.Unzip(fullFileName, zipDirectory, "")

        _zipFileDirectory = zipDirectory

        Try
            ' GetFiles searches only the top level of the extracted folder, so invoice XMLs in
            ' subfolders of the archive are not converted here.
            Dim xmlInvoiceList As List(Of String) = System.IO.Directory.GetFiles(_zipFileDirectory, "Inv*.xml").ToList()
            If Not xmlInvoiceList Is Nothing AndAlso xmlInvoiceList.Count > 0 Then
                ' Each XML is converted in turn. An exception from one invoice leaves the loop, so
                ' later files in the package are not converted. The Finally block still removes
                ' the folder.
                For Each xmlInvoiceItem As String In xmlInvoiceList

                    _xMLFileName = xmlInvoiceItem
                    Init(_xMLFileName)
                    res.Add(ConvertCurrentInvoice())

                Next
            End If
        Finally
            ' The extracted folder is removed also when an invoice threw.
            System.IO.Directory.Delete(zipDirectory, True)
        End Try
        Return res
    End Function


    Private Function GetXMLFileName() As String
        Dim xmlFileName As String = ""
        Dim xmlInvoiceList As List(Of String) = System.IO.Directory.GetFiles(_zipFileDirectory, "*.xml").ToList()
        Dim xmlInvoiceName As List(Of String) = xmlInvoiceList.Where(Function(currentFile As String)
                                                                         Return System.IO.Path.GetFileNameWithoutExtension(currentFile).ToLower().Contains(System.IO.Path.GetFileNameWithoutExtension(_pdfFileName).ToLower())
                                                                     End Function).ToList()

        If xmlInvoiceName Is Nothing Then
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.OpenTrans_XMLNotFoundMessage, _xMLFileName))
        End If
        Return xmlFileName
    End Function

    ''' <summary>
    ''' Builds the header from INVOICE_INFO, and a missing header or info block stops the
    ''' conversion. The currency is left at the enum's zero value. An INVOICE_TYPE of "invoice" or
    ''' "credit_memo", in any case, selects Invoice or CreditNote. Any other value keeps Unknown.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim invoiceNo As String = ""
        Dim invoiceDate As DateTime = Date.MinValue
        Dim currEnum As CurrencyEnum = 0
        Dim voucherType As VoucherTypeEnum = VoucherTypeEnum.Unknown

        If Not _xmlObject.INVOICE_HEADER Is Nothing AndAlso Not _xmlObject.INVOICE_HEADER.INVOICE_INFO Is Nothing Then
            invoiceNo = _xmlObject.INVOICE_HEADER.INVOICE_INFO.INVOICE_ID.ToString()
            invoiceDate = _xmlObject.INVOICE_HEADER.INVOICE_INFO.INVOICE_DATE
            Select Case _xmlObject.INVOICE_HEADER.INVOICE_INFO.INVOICE_TYPE.ToLower()
                Case "invoice"
                    voucherType = VoucherTypeEnum.Invoice
                Case "credit_memo"
                    voucherType = VoucherTypeEnum.CreditNote
            End Select
        Else
            Throw New ReadInvoiceFailedException(My.Resources.OpenTrans_HeaderNotReadableMessage)
        End If

        ' Derives the expected PDF name from the invoice number, so invoice number 4711 yields
        ' "4711.pdf". Only the name is stored; the file itself is not looked up.
        _pdfFileName = invoiceNo & ".pdf"

        Dim currHeadInfo As HeadInformation = New HeadInformation(invoiceNo, invoiceDate, currEnum, voucherType)
        ' The language is fixed to German for every openTRANS invoice rather than read from the
        ' XML.
        currHeadInfo.Language = "Deutsch"

        Dim storeAddressId As String = ""
        ' The invoice recipient reference, trimmed, becomes the store number; without it StoreNo
        ' stays as HeadInformation sets it.
        If Not _xmlObject.INVOICE_HEADER.INVOICE_INFO.INVOICE_RECIPIENT_IDREF Is Nothing Then
            storeAddressId = _xmlObject.INVOICE_HEADER.INVOICE_INFO.INVOICE_RECIPIENT_IDREF.Value.ToString()
            currHeadInfo.StoreNo = storeAddressId.Trim()
        End If

        Return currHeadInfo
    End Function

    ''' <summary>
    ''' Returns at most one period, built from the header's delivery start and end dates. The list
    ''' is empty when there is no delivery date block.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim res As List(Of PerformancePeriod) = New List(Of PerformancePeriod)()
        If Not _xmlObject.INVOICE_HEADER Is Nothing AndAlso Not _xmlObject.INVOICE_HEADER.INVOICE_INFO Is Nothing AndAlso Not _xmlObject.INVOICE_HEADER.INVOICE_INFO.DELIVERY_DATE Is Nothing Then
            Dim startDate As Date = _xmlObject.INVOICE_HEADER.INVOICE_INFO.DELIVERY_DATE.DELIVERY_START_DATE
            Dim endDate As Date = _xmlObject.INVOICE_HEADER.INVOICE_INFO.DELIVERY_DATE.DELIVERY_END_DATE

            Dim perfPeriod As PerformancePeriod = New PerformancePeriod(startDate, endDate)
            res.Add(perfPeriod)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Takes every party whose role is "buyer", ignoring case, and converts each one that has an
    ''' address. It throws when there is no party list, no buyer, or no buyer with an address.
    ''' Missing name, street, city and VAT ID become empty strings, and the tax number is always
    ''' empty.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Dim res As List(Of ParserAddress) = New List(Of ParserAddress)()
        If Not _xmlObject.INVOICE_HEADER Is Nothing AndAlso Not _xmlObject.INVOICE_HEADER.INVOICE_INFO Is Nothing AndAlso Not _xmlObject.INVOICE_HEADER.INVOICE_INFO.PARTIES Is Nothing Then
            Dim billingParty = _xmlObject.INVOICE_HEADER.INVOICE_INFO.PARTIES.Where(Function(currentParty)
                                                                                        Return currentParty.PARTY_ROLE.ToLower() = "buyer"
                                                                                    End Function).ToList

            If billingParty Is Nothing OrElse billingParty.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
            End If

            For Each itm In billingParty
                If Not itm.ADDRESS Is Nothing Then
                    Dim addressName As String = ""
                    If Not itm.ADDRESS.NAME Is Nothing Then
                        addressName = itm.ADDRESS.NAME
                    End If

                    Dim addr As String = ""
                    If Not itm.ADDRESS.STREET Is Nothing Then
                        addr = itm.ADDRESS.STREET
                    End If

                    Dim city As String = ""
                    If Not itm.ADDRESS.CITY Is Nothing Then
                        city = itm.ADDRESS.CITY
                    End If

                    Dim vatId As String = ""
                    If Not itm.ADDRESS.VAT_ID Is Nothing Then
                        vatId = itm.ADDRESS.VAT_ID
                    End If

                    ' The ZIP value is converted with ToString, so the postal code keeps whatever
                    ' text that member gives.
                    Dim parserAddr As ParserAddress = New ParserAddress(AddressTypeEnum.BillingAddress, addressName, itm.ADDRESS.ZIP.ToString, city, "", vatId)
                    parserAddr.Address = addr

                    res.Add(parserAddr)
                End If
            Next
        Else
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        If res Is Nothing OrElse res.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceAddressNotFoundMessage)
        End If

        ' Only the first buyer address is kept for GetDeliveryAddresses; later ones are still
        ' returned in the list.
        _billingAddress = res(0)

        Return res
    End Function

    ''' <summary>
    ''' Returns a delivery address copied field by field from the stored billing address. This
    ''' relies on GetBillingAddresses having run first for the same invoice; otherwise the list is
    ''' empty.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Dim res As List(Of ParserAddress) = New List(Of ParserAddress)()

        If Not _billingAddress Is Nothing Then
            Dim parserAddr As ParserAddress = New ParserAddress(AddressTypeEnum.DeliveryAddress, _billingAddress.AddressName, _billingAddress.PostalCode, _billingAddress.City, _billingAddress.TaxNumber, _billingAddress.VATID)
            parserAddr.Address = _billingAddress.Address
            res.Add(parserAddr)
        End If

        Return res
    End Function

    ''' <summary>
    ''' Works like GetBillingAddresses but for parties with the role "supplier", ignoring case, and
    ''' it also copies the phone number. The same three failure cases throw, with the sender-address
    ''' message.
    ''' </summary>
    Protected Overrides Function GetSenderAddresses() As List(Of ParserAddress)
        Dim res As List(Of ParserAddress) = New List(Of ParserAddress)()
        If Not _xmlObject.INVOICE_HEADER Is Nothing AndAlso Not _xmlObject.INVOICE_HEADER.INVOICE_INFO Is Nothing AndAlso Not _xmlObject.INVOICE_HEADER.INVOICE_INFO.PARTIES Is Nothing Then

            Dim supplierParty = _xmlObject.INVOICE_HEADER.INVOICE_INFO.PARTIES.Where(Function(currentParty)
                                                                                        Return currentParty.PARTY_ROLE.ToLower() = "supplier"
                                                                                     End Function).ToList
            If supplierParty Is Nothing OrElse supplierParty.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.OpenTrans_SenderAddressNotFoundMessage)
            End If

            For Each itm In supplierParty
                If Not itm.ADDRESS Is Nothing Then
                    Dim addressName As String = ""
                    If Not itm.ADDRESS.NAME Is Nothing Then
                        addressName = itm.ADDRESS.NAME
                    End If

                    Dim addr As String = ""
                    If Not itm.ADDRESS.STREET Is Nothing Then
                        addr = itm.ADDRESS.STREET
                    End If

                    Dim city As String = ""
                    If Not itm.ADDRESS.CITY Is Nothing Then
                        city = itm.ADDRESS.CITY
                    End If

                    Dim vatId As String = ""
                    If Not itm.ADDRESS.VAT_ID Is Nothing Then
                        vatId = itm.ADDRESS.VAT_ID
                    End If

                    Dim phone As String = ""
                    ' Both the PHONE element and its Value are checked, so a phone element without
                    ' text yields an empty number.
                    If Not itm.ADDRESS.PHONE Is Nothing AndAlso Not itm.ADDRESS.PHONE.Value Is Nothing Then
                        phone = itm.ADDRESS.PHONE.Value
                    End If

                    Dim parserAddr As ParserAddress = New ParserAddress(AddressTypeEnum.SenderAddress, addressName, itm.ADDRESS.ZIP.ToString, city, "", vatId)
                    parserAddr.Address = addr
                    parserAddr.TelephoneNo = phone

                    res.Add(parserAddr)
                End If
            Next
        Else
            Throw New ReadInvoiceFailedException(My.Resources.OpenTrans_SenderAddressNotFoundMessage)
        End If

        If res Is Nothing OrElse res.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.OpenTrans_SenderAddressNotFoundMessage)
        End If

        Return res
    End Function

    ''' <summary>
    ''' The gross total is read directly from the summary's TOTAL_AMOUNT. A missing summary is an
    ''' error rather than a zero total.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Dim amount As Decimal = 0
        If Not _xmlObject.INVOICE_SUMMARY Is Nothing Then
            amount = _xmlObject.INVOICE_SUMMARY.TOTAL_AMOUNT
        Else
            Throw New ReadInvoiceFailedException(My.Resources.OpenTrans_NoObjectsFoundMessage)
        End If

        Return amount
    End Function

    ''' <summary>
    ''' Turns each line of INVOICE_ITEM_LIST into a ParserInvoiceItem. A line without price and tax
    ''' details throws, and so does a line without PRODUCT_ID. The net amount is taken from
    ''' PRICE_LINE_AMOUNT, and the gross amount is computed from it.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim res As List(Of ParserInvoiceItem) = New List(Of ParserInvoiceItem)()
        If _xmlObject.INVOICE_ITEM_LIST Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.OpenTrans_ItemsNotFoundMessage)
        Else
            For Each itm In _xmlObject.INVOICE_ITEM_LIST
                Dim id As Integer = itm.LINE_ITEM_ID

                If itm.PRODUCT_PRICE_FIX Is Nothing OrElse itm.PRODUCT_PRICE_FIX.TAX_DETAILS_FIX Is Nothing Then
                    Throw New ReadInvoiceFailedException(My.Resources.OpenTrans_TaxRateNotFoundMessage)
                End If

                Dim priceAmount As Decimal = itm.PRODUCT_PRICE_FIX.PRICE_AMOUNT

                ' The XML stores the tax as a fraction, so TAX 0.19 becomes a rate of 19.
                Dim taxRate As Decimal = itm.PRODUCT_PRICE_FIX.TAX_DETAILS_FIX.TAX * 100
                Dim netAmount As Decimal = itm.PRICE_LINE_AMOUNT
                ' Gross is derived, not read: net 100 at rate 19 gives 100 * 1.19 = 119. The value
                ' is not rounded here, so net 10.05 gives 11.9595.
                Dim grossAmount As Decimal = netAmount * (1 + (taxRate / 100))

                If itm.PRODUCT_ID Is Nothing Then
                    Throw New ReadInvoiceFailedException(My.Resources.OpenTrans_ArticleNumberNotFoundMessage)
                End If

                Dim articleDescription As String = ""
                If Not itm.PRODUCT_ID.DESCRIPTION_SHORT Is Nothing Then
                    articleDescription = itm.PRODUCT_ID.DESCRIPTION_SHORT
                End If

                Dim articleNumber As String = ""
                ' In Visual Basic a Nothing string equals "", so a missing SUPPLIER_PID is treated
                ' like an empty one and leaves the article number empty.
                If itm.PRODUCT_ID.SUPPLIER_PID <> "" Then
                    articleNumber = itm.PRODUCT_ID.SUPPLIER_PID.ToString()
                End If

                Dim quantity As Decimal = itm.QUANTITY

                Dim orderNo As String = ""
                If Not itm.ORDER_REFERENCE Is Nothing Then
                    orderNo = itm.ORDER_REFERENCE.ORDER_ID.ToString()
                End If

                Dim shippingOrderNo As String = ""
                Dim deliveryDate As Date = Date.MinValue

                If Not itm.DELIVERY_REFERENCE Is Nothing Then
                    shippingOrderNo = itm.DELIVERY_REFERENCE.DELIVERYNOTE_ID.ToString()
                End If

                ' The later of the two delivery dates is used. When the end is not after the
                ' start, the start date is taken. Without a delivery date block the item keeps
                ' Date.MinValue.
                If Not itm.DELIVERY_REFERENCE Is Nothing AndAlso Not itm.DELIVERY_REFERENCE.DELIVERY_DATE Is Nothing Then
                    If itm.DELIVERY_REFERENCE.DELIVERY_DATE.DELIVERY_END_DATE > itm.DELIVERY_REFERENCE.DELIVERY_DATE.DELIVERY_START_DATE Then
                        deliveryDate = itm.DELIVERY_REFERENCE.DELIVERY_DATE.DELIVERY_END_DATE
                    Else
                        deliveryDate = itm.DELIVERY_REFERENCE.DELIVERY_DATE.DELIVERY_START_DATE
                    End If
                End If

                Dim currItem As ParserInvoiceItem = New ParserInvoiceItem(id, taxRate, netAmount, grossAmount, True)
                currItem.ArticleDescription = articleDescription
                currItem.Quantity = quantity
                currItem.OrderNo = orderNo
                currItem.ShippingOrderNo = shippingOrderNo
                currItem.DeliveryDate = deliveryDate


                ' An article number list with one Standard entry is attached only when a supplier
                ' product ID exists; otherwise ArticleNumbers is left untouched.
                If articleNumber <> "" Then
                    Dim articleNumbers As List(Of ArticleNumber) = New List(Of ArticleNumber)()
                    Dim articleNumberMain As ArticleNumber = New ArticleNumber(ArticleNumberTypeEnum.Standard)
                    articleNumberMain.ArticleNo = articleNumber
                    articleNumbers.Add(articleNumberMain)

                    currItem.ArticleNumbers = articleNumbers
                End If

                res.Add(currItem)
            Next
        End If

        Return res
    End Function

    ''' <summary>
    ''' Produces a single invoice-level sum from the summary and throws when there is no summary.
    ''' Net comes from NET_VALUE_GOODS and gross from TOTAL_AMOUNT. The tax is taken from TOTAL_TAX
    ''' when it is present and otherwise derived from those two totals.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim res As List(Of ParserSumAmount) = New List(Of ParserSumAmount)()
        Dim netAmount As Decimal = 0
        Dim taxAmount As Decimal = 0
        Dim grossAmount As Decimal = 0

        If _xmlObject.INVOICE_SUMMARY Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.OpenTrans_SumAmountsNotFoundMessage)
        Else
            netAmount = _xmlObject.INVOICE_SUMMARY.NET_VALUE_GOODS
            grossAmount = _xmlObject.INVOICE_SUMMARY.TOTAL_AMOUNT
            If _xmlObject.INVOICE_SUMMARY.TOTAL_TAX Is Nothing OrElse _xmlObject.INVOICE_SUMMARY.TOTAL_TAX.TAX_DETAILS_FIX Is Nothing Then
                ' Without explicit tax details the tax is the difference, rounded to two places
                ' away from zero: gross 119.005 minus net 100 gives 19.005, which rounds to 19.01.
                taxAmount = Math.Round(grossAmount - netAmount, 2, MidpointRounding.AwayFromZero)
            Else
                taxAmount = _xmlObject.INVOICE_SUMMARY.TOTAL_TAX.TAX_DETAILS_FIX.TAX_AMOUNT
            End If

            Dim sumItems As List(Of ISumItem) = New List(Of ISumItem)()
            ' Uses the base class's InvoiceItems entries as the sum's items, so the sum refers to
            ' the same items as the item list.
            For Each itm In InvoiceItems
                sumItems.Add(itm)
            Next

            Dim sumAmount As ParserSumAmount = New ParserSumAmount(SumAmountLevels.Invoice, netAmount, taxAmount, grossAmount, sumItems)
            res.Add(sumAmount)
        End If


        Return res
    End Function

    ''' <summary>
    ''' Returns Nothing rather than an empty list, so this format contributes no amount-changing
    ''' items.
    ''' </summary>
    Protected Overrides Function GetInvoiceAmountChangingItems() As List(Of ParserAmountChangingItem)
        Return Nothing
    End Function

End Class
