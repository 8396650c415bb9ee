''' <summary>008 invoice formats, the PdfParser2 layouts AmazonAdvertising … VodafoneShop: per supplier one made-up
''' invoice in its layout, written as a PDF, read through PdfConverter and PDFReader (002 PdfReader), identified among
''' the parsers LoadParsers finds (exactly one match) and converted into an InvoiceDataSet, as 005 InvoiceIdentification
''' and InvoiceConverter do. Amounts and dates are read under the German culture the program runs in.</summary>
Public Class InvoiceLayouts2Tests

    Private Shared Function L(x As Double, y As Double, text As String) As PdfTestHelper.TextLine
        Return PdfTestHelper.Line(x, y, text)
    End Function

    ''' <summary>Writes the pages with PdfTestHelper. Its Helvetica writes no umlauts and no €, so a layout that needs
    ''' them is written the same way with DejaVu Sans (Debian fonts-dejavu-core, as the 005 report uses).</summary>
    Private Shared Function WritePdf(fileName As String, ParamArray pages As PdfTestHelper.TextLine()()) As String
        Dim umlauts = Not pages.All(Function(p) p.All(Function(t) t.Text.All(Function(c) AscW(c) < 128)))
        Return PdfTestHelper.WritePdf(fileName, umlauts, 0, 9, pages)
    End Function

    ''' <summary>Writes the invoice, identifies its parser among the active ones and converts it into a new dataset.
    ''' notActive names a format the mandate leaves off: the two Bäko BW/Ost formats (item level, article group level)
    ''' recognise the same documents, a mandate activates one of them.</summary>
    Private Shared Function Import(expectedParser As String, notActive As String, fileName As String, ParamArray pages As PdfTestHelper.TextLine()()) As EM3.V2.Base.InvoiceDataSet
        Dim data As New EM3.V2.Base.InvoiceDataSet()
        Dim result = Convert(expectedParser, notActive, data, WritePdf(fileName, pages))
        Xunit.Assert.Equal(1, result.CountInvoices)
        Xunit.Assert.Equal(result.Ids(0), data.tabZUSA(0).InvoiceID)
        Return data
    End Function

    Private Shared Function Convert(expectedParser As String, notActive As String, data As EM3.V2.Base.InvoiceDataSet, path As String) As EM3.V2.InvoiceFormats.ConversionResult
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim manager As New EM3.V2.InvoiceFormats.InvoiceParserManager()
            manager.LoadParsers(IO.Path.GetDirectoryName(GetType(InvoiceLayouts2Tests).Assembly.Location))
            Dim read = New EM3.V2.Base.PdfReader().ReadPDF(path)
            Xunit.Assert.True(read.IsReadable)
            Dim active = manager.AvailablePdfParsers.Where(Function(p) p.GetType().Name <> notActive)
            Dim hits = active.Where(Function(p) p.IsInvoice(read.CurrentPDF)).ToList()
            Xunit.Assert.Equal(New String() {expectedParser}, hits.Select(Function(p) p.GetType().Name).ToArray())
            ' The configuration 005 InvoiceDataSetManager seeds, with the Amazon invoice address filled in.
            data.tabConfiguration.AddtabConfigurationRow("AmazonAdvertising.InvoiceAddress.Name", "Burger Store GmbH")
            data.tabConfiguration.AddtabConfigurationRow("AmazonAdvertising.InvoiceAddress.Address", "Hauptstr. 5")
            data.tabConfiguration.AddtabConfigurationRow("AmazonAdvertising.InvoiceAddress.City", "Beispielstadt")
            data.tabConfiguration.AddtabConfigurationRow("AmazonAdvertising.InvoiceAddress.PostalCode", "54321")
            hits(0).InvoiceData = data
            Return hits(0).ConvertInvoice(path, read.CurrentPDF)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Function

    Private Shared Sub AssertInvoice(data As EM3.V2.Base.InvoiceDataSet, no As String, [date] As Date, total As Decimal, article As String, net As Decimal)
        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal(no, head.InvoiceNo)
        Xunit.Assert.Equal([date], head.InvoiceDate)
        Xunit.Assert.Equal(total, head.TotalInvoiceAmount)
        Xunit.Assert.Equal(article, data.tabInvoiceItems(0).ArticleDescription)
        Xunit.Assert.Equal(net, data.tabInvoiceItems(0).TotalPriceNet)
    End Sub

    <Xunit.Fact>
    Public Sub BaekoBWOst_InvoiceIsImported()
        Dim data = Import("BaekoBWOst", "BaekoBWOst_WG", "baeko-ost.pdf",
            {L(50, 40, "BÄKO Ost eG Henningstr. 1 01665 Klipphausen"),
             L(320, 165, "Rechnung"),
             L(50, 180, "Burger Store GmbH"), L(320, 180, "Belegnummer: 4711"),
             L(50, 192, "Hauptstr. 5"), L(320, 192, "Belegdatum: 15.03.2024"),
             L(50, 204, "54321 Beispielstadt"), L(320, 204, "Kundennummer: 12345"),
             L(35, 400, "Pos Artikelnr. Anzahl Beschreibung"),
             L(36, 415, "10"), L(66, 415, "4711"), L(112, 415, "Karton"), L(195, 415, "Mehl"), L(350, 415, "10"),
             L(422, 415, "10,00"), L(475, 415, "1"), L(506, 415, "100,00"), L(556, 415, "7"),
             L(310, 610, "Netto EUR MwSt. EUR Brutto"),
             L(310, 625, "7% MwSt.: 100,00 7,00 107,00"),
             L(310, 640, "19% MwSt.: 0,00 0,00 0,00"),
             L(310, 655, "Rechnungssumme EUR: 107,00")})

        AssertInvoice(data, "4711", New Date(2024, 3, 15), 107D, "Mehl", 100D)
    End Sub

    <Xunit.Fact>
    Public Sub BaekoBWOst_WG_InvoiceIsImported()
        Dim data = Import("BaekoBWOst_WG", "BaekoBWOst", "baeko-ost-wg.pdf",
            {L(50, 40, "BÄKO Ost eG Henningstr. 1 01665 Klipphausen"),
             L(320, 165, "Rechnung"),
             L(50, 180, "Burger Store GmbH"), L(320, 180, "Belegnummer: 4712"),
             L(50, 192, "Hauptstr. 5"), L(320, 192, "Belegdatum: 15.03.2024"),
             L(50, 204, "54321 Beispielstadt"), L(320, 204, "Kundennummer: 12345"),
             L(35, 400, "Ohne MwSt. MwSt. Volle MwSt. Betrag"),
             L(35, 415, "Backwaren"), L(270, 415, "0,00"), L(335, 415, "50,00"), L(400, 415, "0,00"), L(471, 415, "53,50"),
             L(35, 450, "Bankverbindungen:"),
             L(310, 610, "Netto EUR MwSt. EUR Brutto"),
             L(310, 625, "7% MwSt.: 50,00 3,50 53,50"),
             L(310, 640, "19% MwSt.: 0,00 0,00 0,00"),
             L(310, 655, "Rechnungssumme EUR: 53,50")})

        AssertInvoice(data, "4712", New Date(2024, 3, 15), 53.5D, "Backwaren", 50D)
    End Sub

    <Xunit.Fact>
    Public Sub BaekoSW_WG_InvoiceIsImported()
        Dim data = Import("BaekoSW_WG", "", "baeko-sw.pdf",
            {L(50, 40, "BÄKO Süd-West eG Rudolf-Diesel-Strasse 2 68535 Edingen-Neckarhausen"),
             L(50, 55, "Telefon 06203 1234"),
             L(50, 70, "BÄKO Süd-West eG, Rudolf-Diesel-Strasse 2"),
             L(50, 100, "Burger Store GmbH"),
             L(50, 112, "Hauptstr. 5"),
             L(50, 124, "54321 Beispielstadt"),
             L(50, 150, "Rechnung"),
             L(50, 170, "Datum Rech.-Nr. Kd.-Nr."),
             L(50, 182, "15.03.2024 R4711 12 345"),
             L(50, 300, "1-Mehl 2-Zucker"),
             L(50, 312, "E 100,00 0,00"),
             L(50, 324, "N 0,00 0,00"),
             L(50, 336, "Zerlegung WG 6 € 0,00"),
             L(50, 400, "Summe Warenwert 100,00 0,00"),
             L(50, 412, "Mehrwertsteuer 7,00 0,00"),
             L(50, 424, "Rechnungsbetrag 107,00"),
             L(50, 800, "BÄKO Süd-West eG http://www.baeko-sued-west.de")})

        AssertInvoice(data, "R4711", New Date(2024, 3, 15), 107D, "1-Mehl", 100D)
    End Sub

    <Xunit.Fact>
    Public Sub SumsNotMatchingTheTotal_RejectTheInvoice()
        ' The VAT lines add up to 107,00, the printed total says 108,00.
        Dim path = WritePdf("baeko-sw-wrong.pdf",
            {L(50, 40, "BÄKO Süd-West eG Rudolf-Diesel-Strasse 2 68535 Edingen-Neckarhausen"),
             L(50, 55, "Telefon 06203 1234"),
             L(50, 70, "BÄKO Süd-West eG, Rudolf-Diesel-Strasse 2"),
             L(50, 100, "Burger Store GmbH"),
             L(50, 112, "Hauptstr. 5"),
             L(50, 124, "54321 Beispielstadt"),
             L(50, 150, "Rechnung"),
             L(50, 170, "Datum Rech.-Nr. Kd.-Nr."),
             L(50, 182, "15.03.2024 R4712 12 345"),
             L(50, 300, "1-Mehl 2-Zucker"),
             L(50, 312, "E 100,00 0,00"),
             L(50, 324, "N 0,00 0,00"),
             L(50, 336, "Zerlegung WG 6 € 0,00"),
             L(50, 400, "Summe Warenwert 100,00 0,00"),
             L(50, 412, "Mehrwertsteuer 7,00 0,00"),
             L(50, 424, "Rechnungsbetrag 108,00"),
             L(50, 800, "BÄKO Süd-West eG http://www.baeko-sued-west.de")})
        Dim data As New EM3.V2.Base.InvoiceDataSet()

        Xunit.Assert.Throws(Of EM3.V2.Base.ReadInvoiceFailedException)(Function() Convert("BaekoSW_WG", "", data, path))
        Xunit.Assert.Empty(data.tabZUSA)
    End Sub

    ''' <summary>A First Data invoice whose terminal rent of 50,00 EUR is followed by the given rows (further positions, the sums).</summary>
    Private Shared Function ImportFirstData(fileName As String, number As String, ParamArray rows As PdfTestHelper.TextLine()) As EM3.V2.Base.InvoiceDataSet
        Return Import("FirstData", "", fileName,
            New PdfTestHelper.TextLine() {L(60, 40, "Rechnung"),
             L(60, 55, "First Data GmbH"),
             L(60, 67, "Marienbader Platz 1"),
             L(60, 79, "61348 Bad Homburg v. d. Höhe"),
             L(350, 100, "RECHNUNG-Nr.: " & number),
             L(350, 112, "Rechnungsdatum 15.03.2024"),
             L(350, 124, "Kontotext: Filiale 0815"),
             L(60, 175, "Burger Store GmbH"),
             L(60, 187, "Hauptstr. 5"),
             L(60, 199, "54321 Beispielstadt"),
             L(63, 300, "Artikel-Nr. Artikelbezeichnung Abw.Abr. Anzahl Einzelpreis Summe"),
             L(65, 315, "100123"), L(140, 315, "Terminalmiete"), L(330, 315, "2"), L(390, 315, "25,00"), L(480, 315, "50,00")}.Concat(rows).Concat(
            {L(63, 780, "Umsatzsteuer-ID: DE123456789"),
             L(63, 792, "IBAN: DE12 3456 7890 1234 5678 90")}).ToArray())
    End Function

    <Xunit.Fact>
    Public Sub FirstData_InvoiceIsImported()
        Dim data = ImportFirstData("firstdata.pdf", "FD-4711",
            L(63, 360, "Nettobetrag MwSt.-pflichtig 50,00"),
            L(63, 372, "MwSt. 19 % 9,50"),
            L(63, 384, "Gesamtbetrag 59,50"))

        AssertInvoice(data, "FD-4711", New Date(2024, 3, 15), 59.5D, "Terminalmiete", 50D)
    End Sub

    <Xunit.Fact>
    Public Sub FirstData_FeePositionsInTwoRowsEach_AreAllKept()
        Dim data = ImportFirstData("firstdata-fees.pdf", "FD-4712",
            L(63, 340, "girocard-Entgelte* Anzahl Händlerumsatz"),
            L(63, 355, "girocard Entgelt"),
            L(280, 367, "10"), L(390, 367, "0,50"), L(480, 367, "5,00"),
            L(63, 379, "girocard Servicegebühr"),
            L(280, 391, "10"), L(390, 391, "0,30"), L(480, 391, "3,00"),
            L(63, 420, "Nettobetrag MwSt.-pflichtig 58,00"),
            L(63, 432, "MwSt. 19 % 11,02"),
            L(63, 444, "Gesamtbetrag 69,02"))

        Xunit.Assert.Equal({"Terminalmiete", "girocard Entgelt", "girocard Servicegebühr"}, data.tabInvoiceItems.Select(Function(i) i.ArticleDescription).ToArray())
        Xunit.Assert.Equal({50D, 5D, 3D}, data.tabInvoiceItems.Select(Function(i) i.TotalPriceNet).ToArray())
    End Sub

    <Xunit.Fact>
    Public Sub Fressnapf_InvoiceIsImported()
        Dim data = Import("Fressnapf", "", "fressnapf.pdf",
            {L(42, 40, "Rechnung"),
             L(42, 55, "Fressnapf Tiernahrungs GmbH Westpreußenstr. 32-38 47809 Krefeld"),
             L(320, 100, "Rechnungsnr. 4711"),
             L(320, 112, "Belegdatum: 15.03.2024"),
             L(320, 124, "Währung EUR"),
             L(320, 136, "Markt-Nr. 0815"),
             L(42, 160, "Burger Store GmbH"),
             L(42, 172, "Hauptstr. 5"),
             L(42, 184, "54321 Beispielstadt"),
             L(320, 250, "Ust-Id Nummer DE111222333"),
             L(42, 300, "Rechnungsdetails"),
             L(42, 315, "Position Artikel Menge Preis Steuer Wert"),
             L(45, 330, "1"), L(135, 330, "123456"), L(235, 330, "2"), L(340, 330, "5,00"), L(395, 330, "ST"), L(445, 330, "19%"), L(505, 330, "10,00"),
             L(140, 342, "Hundefutter"),
             L(42, 380, "Umsatzsteuer 19 % auf 10,00 1,90"),
             L(42, 395, "Rechnungsbetrag 11,90"),
             L(42, 780, "UStID DE120491083"),
             L(42, 792, "IBAN DE12 3456 7890 1234 5678 90")})

        AssertInvoice(data, "4711", New Date(2024, 3, 15), 11.9D, "Hundefutter", 10D)
        ' Its per-rate sum is the one that the rules (Belegebene_Brutto) and the booking by voucher sums read.
        Xunit.Assert.Contains(data.tabSumAmounts, Function(s) s.SumAmountTaxRate = 19D AndAlso s.SumAmountChangingItemType = 0 AndAlso s.SumAmountGross = 11.9D)
    End Sub

    <Xunit.Fact>
    Public Sub Fressnapf_CreditNote_AmountsTurnNegative()
        Dim data = Import("Fressnapf", "", "fressnapf-gutschrift.pdf",
            {L(42, 40, "Gutschrift"),
             L(42, 55, "Fressnapf Tiernahrungs GmbH Westpreußenstr. 32-38 47809 Krefeld"),
             L(320, 100, "Rechnungsnr. 4713"),
             L(320, 112, "Belegdatum: 18.03.2024"),
             L(320, 124, "Währung EUR"),
             L(320, 136, "Markt-Nr. 0815"),
             L(42, 160, "Burger Store GmbH"),
             L(42, 172, "Hauptstr. 5"),
             L(42, 184, "54321 Beispielstadt"),
             L(320, 250, "Ust-Id Nummer DE111222333"),
             L(42, 300, "Rechnungsdetails"),
             L(42, 315, "Position Artikel Menge Preis Steuer Wert"),
             L(45, 330, "1"), L(135, 330, "123456"), L(235, 330, "2"), L(340, 330, "5,00"), L(395, 330, "ST"), L(445, 330, "19%"), L(505, 330, "10,00"),
             L(140, 342, "Hundefutter"),
             L(42, 380, "Umsatzsteuer 19 % auf 10,00 1,90"),
             L(42, 395, "Rechnungsbetrag 11,90"),
             L(42, 780, "UStID DE120491083"),
             L(42, 792, "IBAN DE12 3456 7890 1234 5678 90")})

        AssertInvoice(data, "4713", New Date(2024, 3, 18), -11.9D, "Hundefutter", -10D)
        Xunit.Assert.Equal(CInt(EM3.V2.Base.VoucherTypeEnum.CreditNote), data.tabZUSA(0).VoucherTypeID)
    End Sub

    <Xunit.Fact>
    Public Sub Metro_InvoiceIsImported()
        Dim data = Import("Metro", "", "metro.pdf",
            {L(20, 40, "METRO Deutschland GmbH - 40545 Duesseldorf"),
             L(300, 60, "RECHNUNGS-NR. 15.03.2024/0815"),
             L(20, 85, "METRO Deutschland GmbH"),
             L(20, 97, "Metro-Strasse 1"), L(300, 97, "USt-IdNr.: DE123456789"),
             L(20, 109, "40235 Duesseldorf"),
             L(20, 150, "----------------------------------------"),
             L(20, 162, "Burger Store GmbH"),
             L(20, 174, "Hauptstr. 5"),
             L(20, 186, "54321 Beispielstadt"),
             L(20, 198, "----------------------------------------"),
             L(20, 230, "MM ART.-NR EAN ARTIKEL PACK EP ANZ SUMME"),
             L(22, 245, "123456"), L(58, 245, "40012345678"), L(122, 245, "Cola 1L"), L(257, 245, "ST"), L(275, 245, "10,00"),
             L(415, 245, "10"), L(452, 245, "100,00"), L(490, 245, "B"),
             L(20, 270, "KOLLI GES.: 1"),
             L(355, 300, "NETTOWERT % MWST MWST BRUTTO"),
             L(355, 315, "100,00"), L(400, 315, "B=19,0"), L(445, 315, "19,00"), L(490, 315, "119,00"),
             L(270, 330, "--------------------------------------------"),
             L(300, 350, "SUMME EUR 119,00")})

        AssertInvoice(data, "15.03.2024/0815", New Date(2024, 3, 15), 119D, "Cola 1L", 100D)
    End Sub

    ''' <summary>A Stadtwerke Trier invoice of 100,00 EUR net whose second page holds the given price table.</summary>
    Private Shared Function ImportStadtwerkeTrier(fileName As String, ParamArray priceTable As PdfTestHelper.TextLine()) As EM3.V2.Base.InvoiceDataSet
        Return Import("StadtwerkeTrier", "", fileName,
            {L(50, 40, "SWT Stadtwerke Trier Versorgungs-GmbH Postfach 3440 54224 Trier"),
             L(350, 100, "Rechnungsnummer: 4711"),
             L(350, 112, "Vertragskonto 0815"),
             L(350, 124, "Datum: 15.03.2024"),
             L(50, 155, "Burger Store GmbH"),
             L(50, 167, "Hauptstr. 5"),
             L(50, 179, "54321 Beispielstadt"),
             L(50, 260, "Rechnung"),
             L(50, 315, "Verbrauchsstelle:"),
             L(50, 327, "Hauptstr. 5, 54290 Trier"),
             L(50, 339, "Burger Store")},
            priceTable,
            {L(50, 100, "Abrechnung für den Zeitraum 01.01.2024 bis 31.01.2024"),
             L(50, 200, "Nettobetrag 100,00 EUR"),
             L(50, 212, "Umsatzsteuer 19 % (auf 100,00 EUR) 19,00 EUR"),
             L(50, 224, "Bruttobetrag 119,00 EUR"),
             L(50, 800, "Seite 3")})
    End Function

    <Xunit.Fact>
    Public Sub StadtwerkeTrier_InvoiceIsImported()
        Dim data = ImportStadtwerkeTrier("swt.pdf",
            L(50, 100, "Entgeltermittlung Menge Preis Gesamt-"),
            L(55, 120, "Arbeitspreis Strom"),
            L(55, 135, "01.01.-31.01."), L(260, 135, "1.000 kWh x 0,10 EUR/kWh"), L(500, 135, "100,00 EUR"),
            L(55, 160, "Zwischensumme vor Abgaben"), L(500, 160, "100,00 EUR"))

        AssertInvoice(data, "4711", New Date(2024, 3, 15), 119D, "Arbeitspreis Strom", 100D)
    End Sub

    <Xunit.Fact>
    Public Sub StadtwerkeTrier_PositionWhosePriceRowsStartAtZeroIsKept()
        Dim data = ImportStadtwerkeTrier("swt2.pdf",
            L(50, 100, "Entgeltermittlung Menge Preis Gesamt-"),
            L(55, 120, "Arbeitspreis Strom"),
            L(55, 135, "01.01.-15.01."), L(260, 135, "0 kWh x 0,10 EUR/kWh"), L(500, 135, "0,00 EUR"),
            L(55, 150, "16.01.-31.01."), L(260, 150, "1.000 kWh x 0,10 EUR/kWh"), L(500, 150, "100,00 EUR"),
            L(55, 175, "Zwischensumme vor Abgaben"), L(500, 175, "100,00 EUR"))

        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Arbeitspreis Strom", item.ArticleDescription)
        Xunit.Assert.Equal(100D, item.TotalPriceNet)
    End Sub

    <Xunit.Fact>
    Public Sub UberEats_InvoiceIsImported()
        Dim data = Import("UberEats", "", "ubereats.pdf",
            {L(50, 40, "Bestell- und Zahlungsübersicht"),
             L(50, 60, "Burger Store GmbH"),
             L(50, 72, "Hauptstr. 5"),
             L(50, 84, "54321 Beispielstadt"),
             L(50, 100, "Ausstellungsdatum: 08.03.2024"),
             L(50, 115, "Eine Zusammenfassung für den Zeitraum 01.03.2024 bis zum 07.03.2024"),
             L(50, 140, "Bestellungen im Gesamtwert von € 100,00"),
             L(50, 155, "Uber Eats Gebühr € - 15,00"),
             L(50, 170, "19% MwSt. € - 2,85"),
             L(50, 200, "Gesamtauszahlung € 82,15")},
            {L(50, 40, "Rechnung"),
             L(50, 60, "Rechnungsnummer: UE-2024-0815"),
             L(50, 72, "Rechnungsdatum: 08.03.2024"),
             L(50, 84, "Store ID: 4711"),
             L(50, 800, "Uber Eats Germany GmbH / Prenzlauer Allee 242-247, Haus 9, 10405 Berlin")})

        ' A payout: the orders and the total come with the opposite sign.
        AssertInvoice(data, "UE-2024-0815", New Date(2024, 3, 8), -82.15D, "Bestellungen im Gesamtwert von", -100D)
    End Sub

    <Xunit.Fact>
    Public Sub UberEats_OverviewWithoutInvoice_TakesTheFileNameAsNumber()
        Dim data = Import("UberEats", "", "statement_0815.pdf",
            {L(50, 40, "Bestell- und Zahlungsübersicht"),
             L(50, 60, "Burger Store GmbH"),
             L(50, 72, "Hauptstr. 5"),
             L(50, 84, "54321 Beispielstadt"),
             L(50, 100, "Ausstellungsdatum: 08.03.2024"),
             L(50, 115, "Eine Zusammenfassung für den Zeitraum 01.03.2024 bis zum 07.03.2024"),
             L(50, 140, "Bestellungen im Gesamtwert von € 100,00"),
             L(50, 155, "Uber Eats Gebühr € - 15,00"),
             L(50, 170, "19% MwSt. € - 2,85"),
             L(50, 200, "Gesamtauszahlung € 82,15"),
             L(50, 760, "Uber Eats Germany GmbH"),
             L(50, 772, "Prenzlauer Allee 242-247, Haus 9"),
             L(50, 784, "10405 Berlin"),
             L(50, 796, "Deutschland")})

        AssertInvoice(data, "statement_0815", New Date(2024, 3, 8), -82.15D, "Bestellungen im Gesamtwert von", -100D)
    End Sub

    <Xunit.Fact>
    Public Sub VodafoneShop_InvoiceIsImported()
        Dim data = Import("VodafoneShop", "", "vodafone.pdf",
            {L(70, 40, "Vodafone GmbH, 40875 Ratingen"),
             L(380, 100, "Rechnungs-Nr.: 4711"),
             L(380, 112, "Debitoren-Nr.: 0815"),
             L(70, 160, "Burger Store GmbH"),
             L(70, 172, "Hauptstr. 5"),
             L(70, 184, "54321 Beispielstadt"),
             L(420, 265, "15.03.2024"),
             L(70, 325, "Rechnung"),
             L(70, 360, "Pos. Artikel-Nr. Position Preis netto (EUR) Menge Betrag netto (EUR) USt"),
             L(72, 375, "1"), L(100, 375, "12345"), L(150, 375, "Handytarif Business"), L(350, 375, "100,00"), L(415, 375, "1"),
             L(440, 375, "100,00"), L(512, 375, "19%"),
             L(75, 420, "Steuersatz Netto (EUR) Ust (EUR) Brutto (EUR)"),
             L(80, 435, "19%"), L(215, 435, "100,00"), L(355, 435, "19,00"), L(495, 435, "119,00"),
             L(75, 450, "Zahlbetrag"), L(495, 450, "119,00"),
             L(70, 780, "Vodafone GmbH Sitz Ratingen Ust-IdNr.: DE 813113094, HRB 12345"),
             L(70, 792, "Amtsgericht Duesseldorf")})

        AssertInvoice(data, "4711", New Date(2024, 3, 15), 119D, "Handytarif Business", 100D)
    End Sub


    <Xunit.Fact>
    Public Sub AmazonAdvertising_InvoiceIsImported()
        Dim data = Import("AmazonAdvertising", "", "amazon.pdf",
            {L(50, 40, "Rechnung Gesamtbetrag 119.00"),
             L(50, 55, "Rechnungsnummer: DE-AA-2024-1"),
             L(50, 67, "Rechnungsdatum: 15-03-2024"),
             L(50, 79, "Rechnungszeitraum: 01-02-2024 - 29-02-2024"),
             L(50, 91, "Amazon Online Germany"),
             L(50, 103, "Rechnungswährung: EUR"),
             L(50, 130, "Kampagne Kampagnentyp Klicks Durchschnittliche CPC Betrag"),
             L(50, 145, "Fruehling"), L(210, 145, "Sponsored"), L(330, 145, "200"), L(370, 145, "0.50"), L(475, 145, "100.00"),
             L(50, 160, "Kampagnengebühren insgesamt : 100.00 EUR"),
             L(50, 190, "Datum Comment Betrag"),
             L(50, 205, "01-03-2024"), L(160, 205, "Keine"), L(475, 205, "0.00"),
             L(50, 220, "Anpassungen insgesamt : 0.00 EUR"),
             L(50, 250, "Land Betrag"),
             L(50, 265, "Deutschland"), L(330, 265, "0.00"),
             L(50, 280, "Gesetzliche Anzeigengebühren gesamt : 0.00 EUR")})

        AssertInvoice(data, "DE-AA-2024-1", New Date(2024, 3, 15), 119D, "Fruehling", 100D)
        Xunit.Assert.Equal("Burger Store GmbH", data.tabAddresses.Single(Function(a) a.AddressTypeID = EM3.V2.Base.AddressTypeEnum.InvoiceAddress).AddressName)
    End Sub

    ''' <summary>An Amazon invoice whose campaign table goes on at the top of page 2 with the given rows and ends
    ''' there; its adjustment and fee tables follow below.</summary>
    Private Shared Function ImportAmazonCampaigns(fileName As String, ParamArray campaignRows As PdfTestHelper.TextLine()) As EM3.V2.Base.InvoiceDataSet
        Return Import("AmazonAdvertising", "", fileName,
            {L(50, 40, "Rechnung Gesamtbetrag 119.00"),
             L(50, 55, "Rechnungsnummer: DE-AA-2024-2"),
             L(50, 67, "Rechnungsdatum: 15-03-2024"),
             L(50, 79, "Rechnungszeitraum: 01-02-2024 - 29-02-2024"),
             L(50, 91, "Amazon Online Germany"),
             L(50, 103, "Rechnungswährung: EUR"),
             L(50, 130, "Kampagne Kampagnentyp Klicks Durchschnittliche CPC Betrag")},
            campaignRows.Concat(
            {L(50, 100, "Kampagnengebühren insgesamt : 100.00 EUR"),
             L(50, 130, "Datum Comment Betrag"),
             L(50, 145, "01-03-2024"), L(160, 145, "Keine"), L(475, 145, "0.00"),
             L(50, 160, "Anpassungen insgesamt : 0.00 EUR"),
             L(50, 190, "Land Betrag"),
             L(50, 205, "Deutschland"), L(330, 205, "0.00"),
             L(50, 220, "Gesetzliche Anzeigengebühren gesamt : 0.00 EUR")}).ToArray())
    End Function

    <Xunit.Fact>
    Public Sub AmazonAdvertising_CampaignWrappedOverTheLastRows_IsReadWhole()
        ' The values row, then the campaign's code on its own row.
        Dim data = ImportAmazonCampaigns("amazon-2rows.pdf",
            L(50, 20, "Fruehling"), L(210, 20, "Sponsored"), L(330, 20, "200"), L(370, 20, "0.50"), L(475, 20, "100.00"),
            L(50, 32, "- ab12cd34"))
        Xunit.Assert.Equal("Fruehling - ab12cd34", data.tabInvoiceItems.Single().ArticleDescription)

        ' The values row, then two rows of the campaign's name, the last ending in its code.
        data = ImportAmazonCampaigns("amazon-3rows.pdf",
            L(50, 20, "Fruehling"), L(210, 20, "Sponsored"), L(330, 20, "200"), L(370, 20, "0.50"), L(475, 20, "100.00"),
            L(50, 32, "Ostern"),
            L(50, 44, "- ab12cd34"))
        Xunit.Assert.Equal("Fruehling Ostern - ab12cd34", data.tabInvoiceItems.Single().ArticleDescription)

        ' A name row, the values row without a name, then two more name rows.
        data = ImportAmazonCampaigns("amazon-4rows.pdf",
            L(50, 20, "Fruehling"),
            L(210, 32, "Sponsored"), L(330, 32, "200"), L(370, 32, "0.50"), L(475, 32, "100.00"),
            L(50, 44, "Ostern"),
            L(50, 56, "- ab12cd34"))
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Fruehling Ostern - ab12cd34", item.ArticleDescription)
        Xunit.Assert.Equal(100D, item.TotalPriceNet)
    End Sub

End Class
