''' <summary>008 invoice formats that are not PDF layouts: each made-up file is identified through the
''' InvoiceParserManager as the program loads it (EM3.V2.InvoiceFormats.dll from its own folder) and as
''' InvoiceIdentification picks a parser, then converted into an InvoiceDataSet as InvoiceConverter does.
''' The program runs on German Windows: the parsers read dates and amounts in the German culture.</summary>
Public Class InvoiceFormatsTests
    Implements IDisposable

    Private ReadOnly _culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    Private ReadOnly _folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "em3-formats-" & Guid.NewGuid().ToString("N"))).FullName

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = _culture
        IO.Directory.Delete(_folder, True)
    End Sub

#Region " The program's way through "

    ''' <summary>Loads the parsers as Converter.vb does: the manager, then every parser of the dll in the program folder.</summary>
    Private Shared Function LoadManager() As Global.EM3.V2.InvoiceFormats.InvoiceParserManager
        Dim manager As New Global.EM3.V2.InvoiceFormats.InvoiceParserManager
        manager.LoadParsers(IO.Path.GetDirectoryName(GetType(InvoiceFormatsTests).Assembly.Location))
        Return manager
    End Function

    ''' <summary>Picks the parser as InvoiceIdentification.IdentifyInvoice does (every format active) and converts as
    ''' InvoiceConverter.ConvertInvoice does; returns the parser that converted the file.</summary>
    Private Shared Function Import(manager As Global.EM3.V2.InvoiceFormats.InvoiceParserManager, fileName As String,
                                   ds As Global.EM3.V2.Base.InvoiceDataSet, ByRef result As Global.EM3.V2.InvoiceFormats.ConversionResult) As Global.EM3.V2.InvoiceFormats.IInvoiceParser
        Dim found As New List(Of Global.EM3.V2.InvoiceFormats.IInvoiceParser)
        Dim parsedPDF As Ixnovia.Formats.PDF.Reader.PDF = Nothing
        Select Case IO.Path.GetExtension(fileName).ToLower()
            Case ".zip"
                found.AddRange(manager.AvailableZipParsers.Where(Function(p) p.IsInvoice(fileName)))
            Case ".pdf"
                Dim read = New Global.EM3.V2.Base.PdfReader().ReadPDF(fileName)
                If read.IsReadable Then
                    parsedPDF = read.CurrentPDF
                    If manager.ZUGFeRDParser.IsInvoice(fileName) Then
                        found.Add(manager.ZUGFeRDParser)
                    ElseIf manager.ZUGFeRD2Parser.IsInvoice(fileName) Then
                        found.Add(manager.ZUGFeRD2Parser)
                    Else
                        found.AddRange(manager.AvailablePdfParsers.Where(Function(p) p.IsInvoice(parsedPDF)))
                    End If
                End If
        End Select

        Dim parser As Global.EM3.V2.InvoiceFormats.IInvoiceParser = If(found.Count = 1, found(0), manager.UnknownParser)
        parser.InvoiceData = ds
        If TypeOf parser Is Global.EM3.V2.InvoiceFormats.IUnknownParser Then
            result = DirectCast(parser, Global.EM3.V2.InvoiceFormats.IUnknownParser).ConvertInvoice(fileName, "Das Rechnungsformat konnte nicht erkannt werden.")
        ElseIf TypeOf parser Is Global.EM3.V2.InvoiceFormats.IZipParser Then
            result = DirectCast(parser, Global.EM3.V2.InvoiceFormats.IZipParser).ConvertInvoice(fileName)
        ElseIf TypeOf parser Is Global.EM3.V2.InvoiceFormats.IZUGFeRDParser Then
            result = DirectCast(parser, Global.EM3.V2.InvoiceFormats.IZUGFeRDParser).ConvertInvoice(fileName)
        Else
            result = DirectCast(parser, Global.EM3.V2.InvoiceFormats.IPdfParser).ConvertInvoice(fileName, parsedPDF)
        End If
        Return parser
    End Function

    Private Shared Function Sums(ds As Global.EM3.V2.Base.InvoiceDataSet, id As Integer) As Dictionary(Of Decimal, Decimal)
        ' The gross per tax rate, as the booking reads it (document level, item sums, a tax rate).
        Return ds.tabSumAmounts.Where(Function(s) s.InvoiceID = id AndAlso s.SumAmountTaxRate >= 0 AndAlso
                                          s.SumAmountLevel = Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.Document AndAlso
                                          s.SumAmountChangingItemType = Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.PositionRelevantItems).
                                 ToDictionary(Function(s) s.SumAmountTaxRate, Function(s) s.SumAmountGross)
    End Function

    Private Shared Function Items(ds As Global.EM3.V2.Base.InvoiceDataSet, id As Integer) As String()
        Return ds.tabInvoiceItems.Where(Function(i) i.InvoiceID = id).OrderBy(Function(i) i.PositionNo).
            Select(Function(i) String.Format(Globalization.CultureInfo.InvariantCulture, "{0} {1} {2:0.00} {3:0.##}%", i.PositionNo, i.ArticleDescription, i.TotalPriceNet, i.InvoiceItemTaxRate)).ToArray()
    End Function

#End Region

#Region " Made-up files "

    ''' <summary>A one-page PDF with a line of text, an embedded file and XMP metadata, written by hand.</summary>
    Private Function WritePdf(fileName As String, pageText As String, attachmentName As String, attachment As String, xmp As String) As String
        Dim latin1 = Text.Encoding.GetEncoding(28591)
        Dim content = "BT /F1 12 Tf 50 780 Td (" & pageText & ") Tj ET"
        Dim xmpText = latin1.GetString(Text.Encoding.UTF8.GetBytes(xmp))
        Dim fileText = latin1.GetString(Text.Encoding.UTF8.GetBytes(attachment))
        Dim objects = {
            "<< /Type /Catalog /Pages 2 0 R /Metadata 6 0 R /Names << /EmbeddedFiles << /Names [(" & attachmentName & ") 8 0 R] >> >> >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
            "<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content & vbLf & "endstream",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>",
            "<< /Type /Metadata /Subtype /XML /Length " & xmpText.Length & " >>" & vbLf & "stream" & vbLf & xmpText & vbLf & "endstream",
            "<< /Type /EmbeddedFile /Length " & fileText.Length & " >>" & vbLf & "stream" & vbLf & fileText & vbLf & "endstream",
            "<< /Type /Filespec /F (" & attachmentName & ") /UF (" & attachmentName & ") /EF << /F 7 0 R >> >>"}
        Dim pdf As New Text.StringBuilder("%PDF-1.7" & vbLf)
        Dim offsets As New List(Of Integer)
        For i = 0 To objects.Length - 1
            offsets.Add(pdf.Length)
            pdf.Append(i + 1).Append(" 0 obj" & vbLf).Append(objects(i)).Append(vbLf & "endobj" & vbLf)
        Next
        Dim xref = pdf.Length
        pdf.Append("xref" & vbLf & "0 ").Append(objects.Length + 1).Append(vbLf & "0000000000 65535 f " & vbLf)
        For Each offset In offsets
            pdf.Append(offset.ToString("0000000000")).Append(" 00000 n " & vbLf)
        Next
        pdf.Append("trailer" & vbLf & "<< /Size ").Append(objects.Length + 1).Append(" /Root 1 0 R >>" & vbLf & "startxref" & vbLf).Append(xref).Append(vbLf & "%%EOF" & vbLf)
        Dim path = IO.Path.Combine(_folder, fileName)
        IO.File.WriteAllBytes(path, latin1.GetBytes(pdf.ToString()))
        Return path
    End Function

    Private Shared Function Xmp(prefix As String, ns As String, documentFileName As String) As String
        Return "<?xpacket begin="""" id=""W5M0MpCehiHzreSzNTczkc9d""?>" &
               "<x:xmpmeta xmlns:x=""adobe:ns:meta/""><rdf:RDF xmlns:rdf=""http://www.w3.org/1999/02/22-rdf-syntax-ns#"">" &
               "<rdf:Description rdf:about="""" xmlns:" & prefix & "=""" & ns & """>" &
               "<" & prefix & ":DocumentType>INVOICE</" & prefix & ":DocumentType>" &
               "<" & prefix & ":DocumentFileName>" & documentFileName & "</" & prefix & ":DocumentFileName>" &
               "<" & prefix & ":Version>1.0</" & prefix & ":Version></rdf:Description></rdf:RDF></x:xmpmeta><?xpacket end=""w""?>"
    End Function

    Private Function WriteZip(fileName As String, encoding As Text.Encoding, ParamArray entries As String()) As String
        ' entries: name, text, name, text, ...
        Dim path = IO.Path.Combine(_folder, fileName)
        Using zip = IO.Compression.ZipFile.Open(path, IO.Compression.ZipArchiveMode.Create)
            For i = 0 To entries.Length - 1 Step 2
                Using w As New IO.StreamWriter(zip.CreateEntry(entries(i)).Open(), encoding)
                    w.Write(entries(i + 1))
                End Using
            Next
        End Using
        Return path
    End Function

#End Region

    ''' <summary>A ZUGFeRD 1.0 invoice over 30.00 at 7 % and 100.00 at 19 %; charges go into the settlement.</summary>
    Private Shared Function ZUGFeRD1Xml(charges As String, taxBasis As String, taxTotal As String, grandTotal As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<rsm:CrossIndustryDocument xmlns:rsm=""urn:ferd:CrossIndustryDocument:invoice:1p0"" xmlns:ram=""urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:12"" xmlns:udt=""urn:un:unece:uncefact:data:standard:UnqualifiedDataType:15"">" &
            "<rsm:SpecifiedExchangedDocumentContext><ram:GuidelineSpecifiedDocumentContextParameter><ram:ID>urn:ferd:CrossIndustryDocument:invoice:1p0:comfort</ram:ID></ram:GuidelineSpecifiedDocumentContextParameter></rsm:SpecifiedExchangedDocumentContext>" &
            "<rsm:HeaderExchangedDocument><ram:ID>ZF-1001</ram:ID><ram:Name>RECHNUNG</ram:Name><ram:TypeCode>380</ram:TypeCode>" &
            "<ram:IssueDateTime><udt:DateTimeString format=""102"">20240131</udt:DateTimeString></ram:IssueDateTime></rsm:HeaderExchangedDocument>" &
            "<rsm:SpecifiedSupplyChainTradeTransaction>" &
            "<ram:ApplicableSupplyChainTradeAgreement>" &
            "<ram:SellerTradeParty><ram:Name>Getränke Nord GmbH</ram:Name><ram:PostalTradeAddress><ram:PostcodeCode>24103</ram:PostcodeCode><ram:LineOne>Kaistr. 9</ram:LineOne><ram:CityName>Kiel</ram:CityName><ram:CountryID>DE</ram:CountryID></ram:PostalTradeAddress>" &
            "<ram:SpecifiedTaxRegistration><ram:ID schemeID=""VA"">DE123456789</ram:ID></ram:SpecifiedTaxRegistration></ram:SellerTradeParty>" &
            "<ram:BuyerTradeParty><ram:ID>2210</ram:ID><ram:Name>Restaurant am Hafen</ram:Name><ram:PostalTradeAddress><ram:PostcodeCode>24105</ram:PostcodeCode><ram:LineOne>Hafenweg 1</ram:LineOne><ram:CityName>Kiel</ram:CityName><ram:CountryID>DE</ram:CountryID></ram:PostalTradeAddress></ram:BuyerTradeParty>" &
            "</ram:ApplicableSupplyChainTradeAgreement>" &
            "<ram:ApplicableSupplyChainTradeDelivery><ram:ActualDeliverySupplyChainEvent><ram:OccurrenceDateTime><udt:DateTimeString format=""102"">20240129</udt:DateTimeString></ram:OccurrenceDateTime></ram:ActualDeliverySupplyChainEvent></ram:ApplicableSupplyChainTradeDelivery>" &
            "<ram:ApplicableSupplyChainTradeSettlement><ram:InvoiceCurrencyCode>EUR</ram:InvoiceCurrencyCode>" &
            "<ram:ApplicableTradeTax><ram:CalculatedAmount currencyID=""EUR"">2.10</ram:CalculatedAmount><ram:TypeCode>VAT</ram:TypeCode><ram:BasisAmount currencyID=""EUR"">30.00</ram:BasisAmount><ram:CategoryCode>S</ram:CategoryCode><ram:ApplicablePercent>7.00</ram:ApplicablePercent></ram:ApplicableTradeTax>" &
            "<ram:ApplicableTradeTax><ram:CalculatedAmount currencyID=""EUR"">19.00</ram:CalculatedAmount><ram:TypeCode>VAT</ram:TypeCode><ram:BasisAmount currencyID=""EUR"">100.00</ram:BasisAmount><ram:CategoryCode>S</ram:CategoryCode><ram:ApplicablePercent>19.00</ram:ApplicablePercent></ram:ApplicableTradeTax>" & charges &
            "<ram:SpecifiedTradeSettlementMonetarySummation><ram:LineTotalAmount currencyID=""EUR"">130.00</ram:LineTotalAmount><ram:ChargeTotalAmount currencyID=""EUR"">0.00</ram:ChargeTotalAmount><ram:AllowanceTotalAmount currencyID=""EUR"">0.00</ram:AllowanceTotalAmount>" &
            "<ram:TaxBasisTotalAmount currencyID=""EUR"">" & taxBasis & "</ram:TaxBasisTotalAmount><ram:TaxTotalAmount currencyID=""EUR"">" & taxTotal & "</ram:TaxTotalAmount><ram:GrandTotalAmount currencyID=""EUR"">" & grandTotal & "</ram:GrandTotalAmount></ram:SpecifiedTradeSettlementMonetarySummation>" &
            "</ram:ApplicableSupplyChainTradeSettlement>" &
            LineItem1("1", "Apfelsaft", "C62", "12", "2.50", "30.00", "7.00") &
            LineItem1("2", "Mineralwasser Kasten", "C62", "10", "10.00", "100.00", "19.00") &
            "</rsm:SpecifiedSupplyChainTradeTransaction></rsm:CrossIndustryDocument>"
    End Function

    <Xunit.Fact>
    Public Sub ZUGFeRD1InvoiceIsImported()
        Dim xml = ZUGFeRD1Xml("", "130.00", "21.10", "151.10")
        Dim pdf = WritePdf("zf1.pdf", "RECHNUNG ZF-1001", "ZUGFeRD-invoice.xml", xml,
                           Xmp("zf", "urn:ferd:pdfa:CrossIndustryDocument:invoice:1p0#", "ZUGFeRD-invoice.xml"))

        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim result As Global.EM3.V2.InvoiceFormats.ConversionResult = Nothing
        Dim parser = Import(LoadManager(), pdf, ds, result)

        Xunit.Assert.Equal("ZUGFeRD", parser.InvoiceTypeName)
        Dim id = result.Ids.Single()
        Dim zusa = ds.tabZUSA.FindByInvoiceID(id)
        Xunit.Assert.Equal(11, zusa.InvoiceTypeIxnoviaID)
        Xunit.Assert.Equal("ZF-1001", zusa.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 1, 31), zusa.InvoiceDate)
        Xunit.Assert.Equal(151.1D, zusa.TotalInvoiceAmount)
        Xunit.Assert.Equal("2210", zusa.StoreNo)
        Xunit.Assert.Equal("Die Rechnung wurde importiert.", zusa.StatusInfo)
        Xunit.Assert.Equal(New String() {"1 Apfelsaft 30.00 7%", "2 Mineralwasser Kasten 100.00 19%"}, Items(ds, id))
        Dim gross = Sums(ds, id)
        Xunit.Assert.Equal(32.1D, gross(7D))
        Xunit.Assert.Equal(119D, gross(19D))
        Xunit.Assert.Equal("DE123456789", ds.tabAddresses.Single(Function(a) a.InvoiceID = id AndAlso a.AddressTypeID = Global.EM3.V2.Base.AddressTypeEnum.SenderAddress).VATID)
        Xunit.Assert.Equal(New Date(2024, 1, 29), ds.tabPerformancePeriod.Single(Function(p) p.InvoiceID = id).DeliveryDateFrom)
    End Sub

    <Xunit.Fact>
    Public Sub ZUGFeRD1ChargeWithoutTaxRateIsSplitOverTheRatesOfTheItems()
        ' Freight of 13.00 net without a tax rate: split by the items' net amounts, 30 : 100.
        Dim freight = "<ram:SpecifiedLogisticsServiceCharge><ram:Description>Fracht</ram:Description><ram:AppliedAmount currencyID=""EUR"">13.00</ram:AppliedAmount>" &
                      "<ram:AppliedTradeTax><ram:TypeCode>VAT</ram:TypeCode><ram:CategoryCode>S</ram:CategoryCode></ram:AppliedTradeTax></ram:SpecifiedLogisticsServiceCharge>"
        Dim pdf = WritePdf("zf1-fracht.pdf", "RECHNUNG ZF-1001", "ZUGFeRD-invoice.xml", ZUGFeRD1Xml(freight, "143.00", "23.21", "166.21"),
                           Xmp("zf", "urn:ferd:pdfa:CrossIndustryDocument:invoice:1p0#", "ZUGFeRD-invoice.xml"))

        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim result As Global.EM3.V2.InvoiceFormats.ConversionResult = Nothing
        Import(LoadManager(), pdf, ds, result)

        Dim id = result.Ids.Single()
        Dim perRate = ds.tabInvoiceAmountChangingItems.Where(Function(c) c.InvoiceID = id AndAlso c.InvoiceAmountChangingItemTaxRate >= 0).
            ToDictionary(Function(c) c.InvoiceAmountChangingItemTaxRate, Function(c) c.InvoiceAmountChangingItemAmountNet)
        Xunit.Assert.Equal(2, perRate.Count)
        Xunit.Assert.Equal(3D, perRate(7D))
        Xunit.Assert.Equal(10D, perRate(19D))
        Dim total = ds.tabInvoiceAmountChangingItems.Single(Function(c) c.InvoiceID = id AndAlso c.InvoiceAmountChangingItemTaxRate = -1)
        Xunit.Assert.Equal("Fracht", total.InvoiceAmountChangingItemName.Trim())
        Xunit.Assert.Equal(15.11D, total.InvoiceAmountChangingItemAmountGross)
    End Sub

    <Xunit.Fact>
    Public Sub ZUGFeRD1AllowanceBesideAFreightChargeIsKept()
        ' Freight of 13.00 net without a tax rate and an allowance of 10.00 net at 19 %.
        Dim charges = "<ram:SpecifiedTradeAllowanceCharge><ram:ChargeIndicator><udt:Indicator>false</udt:Indicator></ram:ChargeIndicator><ram:ActualAmount currencyID=""EUR"">10.00</ram:ActualAmount><ram:Reason>Treuerabatt</ram:Reason>" &
                      "<ram:CategoryTradeTax><ram:TypeCode>VAT</ram:TypeCode><ram:CategoryCode>S</ram:CategoryCode><ram:ApplicablePercent>19.00</ram:ApplicablePercent></ram:CategoryTradeTax></ram:SpecifiedTradeAllowanceCharge>" &
                      "<ram:SpecifiedLogisticsServiceCharge><ram:Description>Fracht</ram:Description><ram:AppliedAmount currencyID=""EUR"">13.00</ram:AppliedAmount>" &
                      "<ram:AppliedTradeTax><ram:TypeCode>VAT</ram:TypeCode><ram:CategoryCode>S</ram:CategoryCode></ram:AppliedTradeTax></ram:SpecifiedLogisticsServiceCharge>"
        Dim pdf = WritePdf("zf1-rabatt.pdf", "RECHNUNG ZF-1001", "ZUGFeRD-invoice.xml", ZUGFeRD1Xml(charges, "133.00", "21.31", "154.31"),
                           Xmp("zf", "urn:ferd:pdfa:CrossIndustryDocument:invoice:1p0#", "ZUGFeRD-invoice.xml"))

        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim result As Global.EM3.V2.InvoiceFormats.ConversionResult = Nothing
        Import(LoadManager(), pdf, ds, result)

        Dim id = result.Ids.Single()
        Dim totals = ds.tabInvoiceAmountChangingItems.Where(Function(c) c.InvoiceID = id AndAlso c.InvoiceAmountChangingItemTaxRate = -1).
            ToDictionary(Function(c) c.InvoiceAmountChangingItemName.Trim(), Function(c) c.InvoiceAmountChangingItemAmountGross)
        Xunit.Assert.Equal(15.11D, totals("Fracht"))
        Xunit.Assert.Equal(11.9D, totals("Treuerabatt"))
    End Sub

    Private Shared Function LineItem1(no As String, name As String, unit As String, quantity As String, price As String, net As String, rate As String) As String
        Return "<ram:IncludedSupplyChainTradeLineItem><ram:AssociatedDocumentLineDocument><ram:LineID>" & no & "</ram:LineID></ram:AssociatedDocumentLineDocument>" &
            "<ram:SpecifiedSupplyChainTradeAgreement><ram:GrossPriceProductTradePrice><ram:ChargeAmount currencyID=""EUR"">" & price & "</ram:ChargeAmount></ram:GrossPriceProductTradePrice>" &
            "<ram:NetPriceProductTradePrice><ram:ChargeAmount currencyID=""EUR"">" & price & "</ram:ChargeAmount></ram:NetPriceProductTradePrice></ram:SpecifiedSupplyChainTradeAgreement>" &
            "<ram:SpecifiedSupplyChainTradeDelivery><ram:BilledQuantity unitCode=""" & unit & """>" & quantity & "</ram:BilledQuantity></ram:SpecifiedSupplyChainTradeDelivery>" &
            "<ram:SpecifiedSupplyChainTradeSettlement><ram:ApplicableTradeTax><ram:TypeCode>VAT</ram:TypeCode><ram:CategoryCode>S</ram:CategoryCode><ram:ApplicablePercent>" & rate & "</ram:ApplicablePercent></ram:ApplicableTradeTax>" &
            "<ram:SpecifiedTradeSettlementMonetarySummation><ram:LineTotalAmount currencyID=""EUR"">" & net & "</ram:LineTotalAmount></ram:SpecifiedTradeSettlementMonetarySummation></ram:SpecifiedSupplyChainTradeSettlement>" &
            "<ram:SpecifiedTradeProduct><ram:SellerAssignedID>A-" & no & "</ram:SellerAssignedID><ram:Name>" & name & "</ram:Name></ram:SpecifiedTradeProduct></ram:IncludedSupplyChainTradeLineItem>"
    End Function

    ''' <summary>A ZUGFeRD 2 (Factur-X) invoice over 50.00 at 7 % and 20.00 at 19 %; delivery goes into the header delivery.</summary>
    Private Shared Function ZUGFeRD2Xml(delivery As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<rsm:CrossIndustryInvoice xmlns:rsm=""urn:un:unece:uncefact:data:standard:CrossIndustryInvoice:100"" xmlns:ram=""urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:100"" xmlns:udt=""urn:un:unece:uncefact:data:standard:UnqualifiedDataType:100"">" &
            "<rsm:ExchangedDocumentContext><ram:GuidelineSpecifiedDocumentContextParameter><ram:ID>urn:cen.eu:en16931:2017</ram:ID></ram:GuidelineSpecifiedDocumentContextParameter></rsm:ExchangedDocumentContext>" &
            "<rsm:ExchangedDocument><ram:ID>Z2-815</ram:ID><ram:TypeCode>380</ram:TypeCode><ram:IssueDateTime><udt:DateTimeString format=""102"">20240220</udt:DateTimeString></ram:IssueDateTime></rsm:ExchangedDocument>" &
            "<rsm:SupplyChainTradeTransaction>" &
            LineItem2("1", "Weizenmehl", "KGM", "20", "2.50", "50.00", "7") &
            LineItem2("2", "Backpapier", "C62", "4", "5.00", "20.00", "19") &
            "<ram:ApplicableHeaderTradeAgreement>" &
            "<ram:SellerTradeParty><ram:Name>Mühle Süd AG</ram:Name><ram:PostalTradeAddress><ram:PostcodeCode>80331</ram:PostcodeCode><ram:LineOne>Kornweg 5</ram:LineOne><ram:CityName>München</ram:CityName><ram:CountryID>DE</ram:CountryID></ram:PostalTradeAddress>" &
            "<ram:SpecifiedTaxRegistration><ram:ID schemeID=""VA"">DE222222222</ram:ID></ram:SpecifiedTaxRegistration></ram:SellerTradeParty>" &
            "<ram:BuyerTradeParty><ram:ID>0815</ram:ID><ram:Name>Backstube 815</ram:Name><ram:PostalTradeAddress><ram:PostcodeCode>80333</ram:PostcodeCode><ram:LineOne>Ofengasse 2</ram:LineOne><ram:CityName>München</ram:CityName><ram:CountryID>DE</ram:CountryID></ram:PostalTradeAddress></ram:BuyerTradeParty>" &
            "</ram:ApplicableHeaderTradeAgreement><ram:ApplicableHeaderTradeDelivery>" & delivery & "</ram:ApplicableHeaderTradeDelivery>" &
            "<ram:ApplicableHeaderTradeSettlement><ram:InvoiceCurrencyCode>EUR</ram:InvoiceCurrencyCode>" &
            "<ram:ApplicableTradeTax><ram:CalculatedAmount>3.50</ram:CalculatedAmount><ram:TypeCode>VAT</ram:TypeCode><ram:BasisAmount>50.00</ram:BasisAmount><ram:CategoryCode>S</ram:CategoryCode><ram:RateApplicablePercent>7</ram:RateApplicablePercent></ram:ApplicableTradeTax>" &
            "<ram:ApplicableTradeTax><ram:CalculatedAmount>3.80</ram:CalculatedAmount><ram:TypeCode>VAT</ram:TypeCode><ram:BasisAmount>20.00</ram:BasisAmount><ram:CategoryCode>S</ram:CategoryCode><ram:RateApplicablePercent>19</ram:RateApplicablePercent></ram:ApplicableTradeTax>" &
            "<ram:BillingSpecifiedPeriod><ram:StartDateTime><udt:DateTimeString format=""102"">20240201</udt:DateTimeString></ram:StartDateTime><ram:EndDateTime><udt:DateTimeString format=""102"">20240219</udt:DateTimeString></ram:EndDateTime></ram:BillingSpecifiedPeriod>" &
            "<ram:SpecifiedTradeSettlementHeaderMonetarySummation><ram:LineTotalAmount>70.00</ram:LineTotalAmount><ram:TaxBasisTotalAmount>70.00</ram:TaxBasisTotalAmount><ram:TaxTotalAmount currencyID=""EUR"">7.30</ram:TaxTotalAmount><ram:GrandTotalAmount>77.30</ram:GrandTotalAmount><ram:DuePayableAmount>77.30</ram:DuePayableAmount></ram:SpecifiedTradeSettlementHeaderMonetarySummation>" &
            "</ram:ApplicableHeaderTradeSettlement></rsm:SupplyChainTradeTransaction></rsm:CrossIndustryInvoice>"
    End Function

    <Xunit.Fact>
    Public Sub ZUGFeRD2InvoiceIsImported()
        Dim xml = ZUGFeRD2Xml("")
        Dim pdf = WritePdf("zf2.pdf", "RECHNUNG Z2-815", "factur-x.xml", xml,
                           Xmp("fx", "urn:factur-x:pdfa:CrossIndustryDocument:invoice:1p0#", "factur-x.xml"))

        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim result As Global.EM3.V2.InvoiceFormats.ConversionResult = Nothing
        Dim parser = Import(LoadManager(), pdf, ds, result)

        Xunit.Assert.Equal("ZUGFeRD2", parser.InvoiceTypeName)
        Dim id = result.Ids.Single()
        Dim zusa = ds.tabZUSA.FindByInvoiceID(id)
        Xunit.Assert.Equal(106, zusa.InvoiceTypeIxnoviaID)
        Xunit.Assert.Equal("Z2-815", zusa.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 2, 20), zusa.InvoiceDate)
        Xunit.Assert.Equal(77.3D, zusa.TotalInvoiceAmount)
        Xunit.Assert.Equal("815", zusa.StoreNo)
        Xunit.Assert.Equal(New String() {"1 Weizenmehl 50.00 7%", "2 Backpapier 20.00 19%"}, Items(ds, id))
        Dim gross = Sums(ds, id)
        Xunit.Assert.Equal(53.5D, gross(7D))
        Xunit.Assert.Equal(23.8D, gross(19D))
        ' Exactly one total with the amount changing items, the one the booking takes.
        Xunit.Assert.Equal(77.3D, ds.tabSumAmounts.Single(Function(s) s.InvoiceID = id AndAlso
            s.SumAmountChangingItemType = Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.DocumentAmountChangingItems AndAlso
            s.SumAmountVATType = Global.EM3.V2.Base.EM3Invoice.SumAmountVATTypes.AmountInternal).SumAmountGross)
        Xunit.Assert.Equal("zf2.pdf", ds.tabVoucherFiles.Single(Function(v) v.InvoiceID = id AndAlso v.VoucherFileType = Global.EM3.V2.Base.EM3Invoice.VoucherFileTypes.VoucherImage).VoucherFileName)
    End Sub

    <Xunit.Fact>
    Public Sub ZUGFeRD2ShipToGlnIsTheStoreNumber()
        Dim xml = ZUGFeRD2Xml("<ram:ShipToTradeParty><ram:GlobalID schemeID=""0088"">4012345000009</ram:GlobalID><ram:Name>Backstube 815</ram:Name></ram:ShipToTradeParty>")
        Dim pdf = WritePdf("zf2-gln.pdf", "RECHNUNG Z2-815", "factur-x.xml", xml,
                           Xmp("fx", "urn:factur-x:pdfa:CrossIndustryDocument:invoice:1p0#", "factur-x.xml"))

        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim result As Global.EM3.V2.InvoiceFormats.ConversionResult = Nothing
        Import(LoadManager(), pdf, ds, result)

        Xunit.Assert.Equal("4012345000009", ds.tabZUSA.FindByInvoiceID(result.Ids.Single()).StoreNo)
    End Sub

    Private Shared Function LineItem2(no As String, name As String, unit As String, quantity As String, price As String, net As String, rate As String) As String
        Return "<ram:IncludedSupplyChainTradeLineItem><ram:AssociatedDocumentLineDocument><ram:LineID>" & no & "</ram:LineID></ram:AssociatedDocumentLineDocument>" &
            "<ram:SpecifiedTradeProduct><ram:SellerAssignedID>M-" & no & "</ram:SellerAssignedID><ram:Name>" & name & "</ram:Name></ram:SpecifiedTradeProduct>" &
            "<ram:SpecifiedLineTradeAgreement><ram:NetPriceProductTradePrice><ram:ChargeAmount>" & price & "</ram:ChargeAmount></ram:NetPriceProductTradePrice></ram:SpecifiedLineTradeAgreement>" &
            "<ram:SpecifiedLineTradeDelivery><ram:BilledQuantity unitCode=""" & unit & """>" & quantity & "</ram:BilledQuantity></ram:SpecifiedLineTradeDelivery>" &
            "<ram:SpecifiedLineTradeSettlement><ram:ApplicableTradeTax><ram:TypeCode>VAT</ram:TypeCode><ram:CategoryCode>S</ram:CategoryCode><ram:RateApplicablePercent>" & rate & "</ram:RateApplicablePercent></ram:ApplicableTradeTax>" &
            "<ram:SpecifiedTradeSettlementLineMonetarySummation><ram:LineTotalAmount>" & net & "</ram:LineTotalAmount></ram:SpecifiedTradeSettlementLineMonetarySummation></ram:SpecifiedLineTradeSettlement></ram:IncludedSupplyChainTradeLineItem>"
    End Function

    <Xunit.Fact>
    Public Sub OpenTransZipIsImported()
        Dim xml = "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<INVOICE version=""2.1"" xmlns=""http://www.opentrans.org/XMLSchema/2.0"" xmlns:bmecat=""http://www.bmecat.org/bmecat/2005"">" &
            "<INVOICE_HEADER><INVOICE_INFO><INVOICE_ID>OT-5501</INVOICE_ID><INVOICE_DATE>2024-04-10</INVOICE_DATE><INVOICE_TYPE>invoice</INVOICE_TYPE>" &
            "<DELIVERY_DATE type=""optional""><DELIVERY_START_DATE>2024-04-01</DELIVERY_START_DATE><DELIVERY_END_DATE>2024-04-09</DELIVERY_END_DATE></DELIVERY_DATE>" &
            "<INVOICE_ISSUER_IDREF type=""supplier_specific"">SUP-1</INVOICE_ISSUER_IDREF><INVOICE_RECIPIENT_IDREF type=""supplier_specific"">3301</INVOICE_RECIPIENT_IDREF>" &
            "<PARTIES><PARTY><bmecat:PARTY_ID type=""supplier_specific"">SUP-1</bmecat:PARTY_ID><PARTY_ROLE>supplier</PARTY_ROLE>" &
            "<ADDRESS><bmecat:NAME>Hygiene Service KG</bmecat:NAME><bmecat:STREET>Industriestr. 4</bmecat:STREET><bmecat:ZIP>50667</bmecat:ZIP><bmecat:CITY>Köln</bmecat:CITY><bmecat:COUNTRY>Deutschland</bmecat:COUNTRY><bmecat:VAT_ID>DE333333333</bmecat:VAT_ID><bmecat:PHONE type=""office"">0221 123</bmecat:PHONE></ADDRESS></PARTY>" &
            "<PARTY><bmecat:PARTY_ID type=""supplier_specific"">3301</bmecat:PARTY_ID><PARTY_ROLE>buyer</PARTY_ROLE>" &
            "<ADDRESS><bmecat:NAME>Imbiss 3301</bmecat:NAME><bmecat:STREET>Domplatz 1</bmecat:STREET><bmecat:ZIP>50668</bmecat:ZIP><bmecat:CITY>Köln</bmecat:CITY></ADDRESS></PARTY></PARTIES>" &
            "</INVOICE_INFO></INVOICE_HEADER>" &
            "<INVOICE_ITEM_LIST>" & OpenTransItem("1", "Seifenspender", "3", "12.00", "36.00") & OpenTransItem("2", "Handtuchrollen", "10", "4.00", "40.00") & "</INVOICE_ITEM_LIST>" &
            "<INVOICE_SUMMARY><TOTAL_ITEM_NUM>2</TOTAL_ITEM_NUM><NET_VALUE_GOODS>76.00</NET_VALUE_GOODS><TOTAL_AMOUNT>90.44</TOTAL_AMOUNT>" &
            "<TOTAL_TAX><TAX_DETAILS_FIX><bmecat:TAX_CATEGORY>standard_rate</bmecat:TAX_CATEGORY><bmecat:TAX_TYPE>vat</bmecat:TAX_TYPE><bmecat:TAX>0.19</bmecat:TAX><TAX_AMOUNT>14.44</TAX_AMOUNT></TAX_DETAILS_FIX></TOTAL_TAX></INVOICE_SUMMARY></INVOICE>"
        Dim zip = WriteZip("opentrans.zip", New Text.UTF8Encoding(False), "Invoice_OT-5501.xml", xml, "OT-5501.pdf", "%PDF-1.4")

        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim result As Global.EM3.V2.InvoiceFormats.ConversionResult = Nothing
        Dim parser = Import(LoadManager(), zip, ds, result)

        Xunit.Assert.Equal("OpenTrans", parser.InvoiceTypeName)
        Dim id = result.Ids.Single()
        Dim zusa = ds.tabZUSA.FindByInvoiceID(id)
        Xunit.Assert.Equal(21, zusa.InvoiceTypeIxnoviaID)
        Xunit.Assert.Equal("OT-5501", zusa.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 4, 10), zusa.InvoiceDate)
        Xunit.Assert.Equal(90.44D, zusa.TotalInvoiceAmount)
        Xunit.Assert.Equal("3301", zusa.StoreNo)
        Xunit.Assert.Equal(New String() {"1 Seifenspender 36.00 19%", "2 Handtuchrollen 40.00 19%"}, Items(ds, id))
        Xunit.Assert.Equal(90.44D, Sums(ds, id)(19D))
        Xunit.Assert.Equal("Hygiene Service KG", ds.tabAddresses.Single(Function(a) a.InvoiceID = id AndAlso a.AddressTypeID = Global.EM3.V2.Base.AddressTypeEnum.SenderAddress).AddressName)
        ' The PDF in the package is the voucher image.
        Xunit.Assert.Equal("OT-5501.pdf", ds.tabVoucherFiles.Single(Function(v) v.InvoiceID = id AndAlso v.VoucherFileType = Global.EM3.V2.Base.EM3Invoice.VoucherFileTypes.VoucherImage).VoucherFileName)
    End Sub

    Private Shared Function OpenTransItem(no As String, name As String, quantity As String, price As String, net As String) As String
        Return "<INVOICE_ITEM><LINE_ITEM_ID>" & no & "</LINE_ITEM_ID><PRODUCT_ID><bmecat:SUPPLIER_PID>P-" & no & "</bmecat:SUPPLIER_PID><bmecat:DESCRIPTION_SHORT>" & name & "</bmecat:DESCRIPTION_SHORT></PRODUCT_ID>" &
            "<QUANTITY>" & quantity & "</QUANTITY><bmecat:ORDER_UNIT>C62</bmecat:ORDER_UNIT>" &
            "<PRODUCT_PRICE_FIX><bmecat:PRICE_AMOUNT>" & price & "</bmecat:PRICE_AMOUNT><TAX_DETAILS_FIX><bmecat:TAX_CATEGORY>standard_rate</bmecat:TAX_CATEGORY><bmecat:TAX_TYPE>vat</bmecat:TAX_TYPE><bmecat:TAX>0.19</bmecat:TAX></TAX_DETAILS_FIX></PRODUCT_PRICE_FIX>" &
            "<PRICE_LINE_AMOUNT>" & net & "</PRICE_LINE_AMOUNT><ORDER_REFERENCE><ORDER_ID>B-77</ORDER_ID></ORDER_REFERENCE></INVOICE_ITEM>"
    End Function

    <Xunit.Fact>
    Public Sub PriretroZipIsImported()
        ' D row first (version 1.3 last), then per invoice a K row (field 5: the number in the PDF name), P rows and M rows.
        Dim asc = String.Join(vbCrLf, {
            "D;20240305;PRIRETRO;Gastro Holding;;1.3",
            "K;;;Großhandel West;RW-9001;9001;20240305;EUR;;;;;;;;4760",
            "P;1;;;;;Filiale 12;ORD-1;;;;4000000000017;W-1;Kaffee;3000;20000;KG;;;700",
            "P;2;;;;;Filiale 12;ORD-1;;;;;W-2;Filtertüten;1000;50000;ST;;;1900",
            "M;;;3000;210",
            "M;;;1000;190",
            "K;;;Großhandel West;RW-9002;9002;20240305;EUR;;;;;;;;1190",
            "P;1;;;;;Filiale 14;ORD-2;;;;;W-2;Filtertüten;1000;50000;ST;;;1900",
            "M;;;1000;190"})
        Dim zip = WriteZip("priretro.zip", Text.Encoding.GetEncoding(1252), "rechnungen.asc", asc, "REC9001.pdf", "%PDF-1.4")

        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim result As Global.EM3.V2.InvoiceFormats.ConversionResult = Nothing
        Dim parser = Import(LoadManager(), zip, ds, result)

        Xunit.Assert.Equal("Priretro 1.3", parser.InvoiceTypeName)
        ' Only the invoice whose PDF is in the package is imported.
        Dim id = result.Ids.Single()
        Dim zusa = ds.tabZUSA.FindByInvoiceID(id)
        Xunit.Assert.Equal(6, zusa.InvoiceTypeIxnoviaID)
        Xunit.Assert.Equal("RW-9001", zusa.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 5), zusa.InvoiceDate)
        Xunit.Assert.Equal(47.6D, zusa.TotalInvoiceAmount)
        Xunit.Assert.Equal(New String() {"1 Kaffee 30.00 7%", "2 Filtertüten 10.00 19%"}, Items(ds, id))
        Dim gross = Sums(ds, id)
        Xunit.Assert.Equal(32.1D, gross(7D))
        Xunit.Assert.Equal(11.9D, gross(19D))
        Xunit.Assert.Equal("Filiale 12", ds.tabAddresses.Single(Function(a) a.InvoiceID = id AndAlso a.AddressTypeID = Global.EM3.V2.Base.AddressTypeEnum.DeliveryAddress).AddressName)
    End Sub

    ''' <summary>Also on a machine of another culture: th-TH counts years in the Buddhist calendar.</summary>
    <Xunit.Theory>
    <Xunit.InlineData("de-DE")>
    <Xunit.InlineData("th-TH")>
    Public Sub PriretroXmlZipIsImported(culture As String)
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
        Dim xml = "<?xml version=""1.0"" encoding=""windows-1252""?>" &
            "<rechnungen><rechnung nr=""PX-310"" datum=""20240412T00:00:00""><datei>REC310.pdf</datei><summe>57.45</summe><waehrung>EUR</waehrung><lieferant name=""Fleischerei Huber""/>" &
            "<positionen>" &
            "<position nr=""1""><text>Rinderhack</text><menge>3</menge><preis>9.00</preis><summe>27.00</summe><mwst>7</mwst><lfr_art_nr>H-1</lfr_art_nr><ean>4000000000024</ean></position>" &
            "<position nr=""2""><text>Grillkohle</text><menge>2</menge><preis>12.00</preis><summe>24.00</summe><mwst>19</mwst><lfr_art_nr>K-9</lfr_art_nr></position>" &
            "</positionen><mwst_liste><mwst proz=""7"" netto=""27.00"" betrag=""1.89""/><mwst proz=""19"" netto=""24.00"" betrag=""4.56""/></mwst_liste></rechnung></rechnungen>"
        Dim zip = WriteZip("priretro-xml.zip", Text.Encoding.GetEncoding(1252), "iv0412.xml", xml, "REC310.pdf", "%PDF-1.4")

        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim result As Global.EM3.V2.InvoiceFormats.ConversionResult = Nothing
        Dim parser = Import(LoadManager(), zip, ds, result)

        Xunit.Assert.Equal("PriretroXml", parser.InvoiceTypeName)
        Dim id = result.Ids.Single()
        Dim zusa = ds.tabZUSA.FindByInvoiceID(id)
        Xunit.Assert.Equal(102, zusa.InvoiceTypeIxnoviaID)
        Xunit.Assert.Equal("PX-310", zusa.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 4, 12), zusa.InvoiceDate)
        Xunit.Assert.Equal(57.45D, zusa.TotalInvoiceAmount)
        Xunit.Assert.Equal(New String() {"1 Rinderhack 27.00 7%", "2 Grillkohle 24.00 19%"}, Items(ds, id))
        Dim gross = Sums(ds, id)
        Xunit.Assert.Equal(28.89D, gross(7D))
        Xunit.Assert.Equal(28.56D, gross(19D))
        Xunit.Assert.Equal("REC310.pdf", ds.tabVoucherFiles.Single(Function(v) v.InvoiceID = id AndAlso v.VoucherFileType = Global.EM3.V2.Base.EM3Invoice.VoucherFileTypes.VoucherImage).VoucherFileName)
    End Sub

    <Xunit.Fact>
    Public Sub FileNoParserKnowsGoesToUnknown()
        Dim manager = LoadManager()
        ' The program needs exactly one parser for unknown files.
        Xunit.Assert.Single(manager.AvailableParsers.Where(Function(p) p.InvoiceTypeName = "Unbekannt"))
        Dim file = IO.Path.Combine(_folder, "notiz.txt")
        IO.File.WriteAllText(file, "Bitte Rechnung nachreichen.")

        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim result As Global.EM3.V2.InvoiceFormats.ConversionResult = Nothing
        Dim parser = Import(manager, file, ds, result)

        Xunit.Assert.Equal("Unbekannt", parser.InvoiceTypeName)
        Dim zusa = ds.tabZUSA.FindByInvoiceID(result.Ids.Single())
        Xunit.Assert.Equal(0, zusa.InvoiceTypeIxnoviaID)
        Xunit.Assert.Equal(Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.ParsingError, CType(zusa.Status, Global.EM3.V2.Base.EM3Invoice.InvoiceStatus))
        Xunit.Assert.StartsWith("Das Rechnungsformat konnte nicht erkannt werden.", zusa.StatusInfo)
        Xunit.Assert.EndsWith("Die Datei wurde importiert.", zusa.StatusInfo)
        Xunit.Assert.Equal("notiz.txt", ds.tabVoucherFiles.Single(Function(v) v.InvoiceID = zusa.InvoiceID AndAlso v.VoucherFileType = Global.EM3.V2.Base.EM3Invoice.VoucherFileTypes.VoucherImage).VoucherFileName)
    End Sub

End Class
