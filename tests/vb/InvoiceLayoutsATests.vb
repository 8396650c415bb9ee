''' <summary>
''' 008 PdfParser layouts, part A: per supplier one made-up invoice in its layout, written as a PDF, read through
''' PdfConverter and PDFReader, identified among all loaded parsers and converted into an InvoiceDataSet, as an import
''' of the program does it.
''' </summary>
Public Class InvoiceLayoutsATests

    ''' <summary>
    ''' Reads the PDF with 002's PdfReader, asks every parser that LoadParsers finds beside the tests whether the PDF is
    ''' its invoice (exactly one must say yes, else the program takes it as unknown) and converts it with that parser.
    ''' The parsers read dates and amounts in the German culture the program runs in.
    ''' </summary>
    Private Shared Function Import(pdfPath As String, expectedParser As String) As EM3.V2.Base.InvoiceDataSet
        Dim thread = Threading.Thread.CurrentThread
        Dim culture = thread.CurrentCulture
        thread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("de-DE")
        Try
            Dim read = New EM3.V2.Base.PdfReader().ReadPDF(pdfPath)
            Xunit.Assert.True(read.IsReadable)

            Dim manager As New EM3.V2.InvoiceFormats.InvoiceParserManager()
            manager.LoadParsers(IO.Path.GetDirectoryName(GetType(InvoiceLayoutsATests).Assembly.Location))
            Dim matches = manager.AvailablePdfParsers.Where(Function(p) p.IsInvoice(read.CurrentPDF)).ToList()
            Xunit.Assert.Equal({expectedParser}, matches.Select(Function(p) p.GetType().Name).ToArray())

            Dim invoiceData As New EM3.V2.Base.InvoiceDataSet()
            matches(0).InvoiceData = invoiceData
            Dim result = matches(0).ConvertInvoice(pdfPath, read.CurrentPDF)
            Xunit.Assert.Equal(1, result.CountInvoices)
            Return invoiceData
        Finally
            thread.CurrentCulture = culture
        End Try
    End Function

    Private Shared Function Line(x As Double, y As Double, text As String) As PdfTestHelper.TextLine
        Return PdfTestHelper.Line(x, y, text)
    End Function

    ''' <summary>
    ''' PdfTestHelper.WritePdf for invoices with German letters or "€", which its standard font cannot write: the same
    ''' page, in DejaVu Sans (Debian fonts-dejavu-core).
    ''' </summary>
    Private Shared Function WriteGermanPdf(fileName As String, ParamArray pages As PdfTestHelper.TextLine()()) As String
        Return PdfTestHelper.WritePdf(fileName, True, 0, 9, pages)
    End Function

    <Xunit.Fact>
    Public Sub BurgerKing_InvoiceIsImported()
        Dim pdf = PdfTestHelper.WritePdf("burgerking.pdf", {
            Line(30, 40, "Burger King Europe GmbH"),
            Line(30, 54, "Lindenstrasse 1"),
            Line(30, 68, "12345 Hannover"),
            Line(30, 100, "Restaurant Muster GmbH"),
            Line(30, 114, "Hauptstrasse 7"),
            Line(30, 128, "30159 Hannover"),
            Line(30, 160, "Rechnung"),
            Line(30, 180, "Konto"), Line(60, 180, "Nr."), Line(120, 180, "Rechnungsdatum"), Line(220, 180, "Beleg"), Line(250, 180, "Nr."), Line(320, 180, "Seite"),
            Line(30, 194, "100200"), Line(120, 194, "15.03.2024"), Line(220, 194, "RE-4711"), Line(320, 194, "1"),
            Line(30, 230, "Beschreibung"), Line(350, 230, "Betrag"), Line(460, 230, "MwSt."),
            Line(30, 244, "Royalty Restaurant 4711"), Line(350, 244, "100,00"), Line(460, 244, "V1"),
            Line(30, 280, "Nettobetrag"), Line(350, 280, "100,00"), Line(400, 280, "EUR"),
            Line(30, 294, "Steuer"), Line(350, 294, "19,00"), Line(400, 294, "EUR"),
            Line(30, 308, "Bruttobetrag"), Line(350, 308, "119,00"), Line(400, 308, "EUR"),
            Line(100, 340, "MwSt"), Line(170, 340, "%"), Line(270, 340, "Betrag"), Line(440, 340, "Steuer"),
            Line(100, 354, "V1"), Line(170, 354, "19.00%"), Line(270, 354, "100,00"), Line(440, 354, "19,00"),
            Line(100, 368, "TOTAL"), Line(270, 368, "100,00"), Line(440, 368, "19,00"),
            Line(30, 400, "IBAN: DE02100100100006820101")})

        Dim data = Import(pdf, "BurgerKing")

        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("RE-4711", invoice.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(119D, invoice.TotalInvoiceAmount)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Royalty Restaurant 4711", item.ArticleDescription)
        Xunit.Assert.Equal(19D, item.InvoiceItemTaxRate)
        Xunit.Assert.Equal(119D, item.TotalPriceGross)
    End Sub

    ''' <summary>A Deutz invoice whose first line, the sender header, is the given one.</summary>
    Private Shared Function WriteDeutzPdf(fileName As String, header As String) As String
        Return WriteGermanPdf(fileName, {
            Line(30, 30, header),
            Line(30, 44, "Deutz-Fahr-Strasse 1 - 89415 Lauingen Telefon: 09072 9970"),
            Line(30, 70, "LIEFERANSCHRIFT"), Line(300, 70, "DOKUMENTENTYP"),
            Line(300, 84, "Rechnung"),
            Line(30, 98, "Muster Landtechnik GmbH"),
            Line(30, 112, "Feldweg 3"),
            Line(30, 126, "30159 Hannover"),
            Line(30, 140, "Deutschland"),
            Line(30, 166, "RECHNUNGSANSCHRIFT"),
            Line(300, 180, "NUMMER"), Line(380, 180, "DATUM"), Line(460, 180, "SEITE"),
            Line(300, 194, "RE-2024-4711"), Line(380, 194, "15.03.2024"), Line(460, 194, "1"),
            Line(300, 208, "Ust-Id.-Nr."), Line(380, 208, "DE123456789"),
            Line(300, 222, "Steuer-Nr."), Line(380, 222, "123/456/7890"),
            Line(300, 236, "IBAN"), Line(340, 236, "DE02100100100006820101"),
            Line(30, 250, "Muster Landtechnik GmbH"),
            Line(30, 264, "Feldweg 3"),
            Line(30, 278, "30159 Hannover"),
            Line(30, 292, "Deutschland"),
            Line(30, 320, "MAT. CODE DESCRIPTION QUANTITY U.M. UNIT PRICE DISC % TOTAL PRICE VAT ID"),
            Line(30, 334, "Ersatzteil Filter"), Line(260, 334, "2"), Line(300, 334, "ST"), Line(340, 334, "50,00"), Line(465, 334, "100,00"), Line(530, 334, "V2"),
            Line(410, 360, "ENDBETRAG"),
            Line(30, 374, "UST."), Line(60, 374, "/"), Line(70, 374, "NETTOBETRAG"), Line(250, 374, "UST"), Line(280, 374, "MWST-BETRAG"), Line(400, 374, "WÄHRUNG"), Line(470, 374, "CURRENCY"),
            Line(150, 388, "100,00"), Line(300, 388, "19,00"),
            Line(30, 402, "EUR"), Line(480, 402, "119,00"),
            Line(30, 430, "ZAHLUNGSBEDINGUNG"),
            Line(30, 444, "30 Tage netto")})
    End Function

    <Xunit.Fact>
    Public Sub Deutz_InvoiceIsImported()
        Dim data = Import(WriteDeutzPdf("deutz.pdf", "SAME DEUTZ-FAHR Vertrieb GmbH"), "Deutz")

        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("RE-2024-4711", invoice.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(119D, invoice.TotalInvoiceAmount)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Ersatzteil Filter", item.ArticleDescription)
        Xunit.Assert.Equal(19D, item.InvoiceItemTaxRate)
        Xunit.Assert.Equal(119D, item.TotalPriceGross)
    End Sub

    <Xunit.Fact>
    Public Sub Deutz_FirstPageWithoutTheSenderHeaderWord_IsRejectedForTheMissingSenderLine()
        ' The format knows the header in any case, the sender address looks for "SAME" as written.
        Dim pdf = WriteDeutzPdf("deutz-same.pdf", "Same DEUTZ-FAHR Vertrieb GmbH")

        Dim ex = Xunit.Assert.Throws(Of EM3.V2.Base.ReadInvoiceFailedException)(Function() Import(pdf, "Deutz"))
        Xunit.Assert.Equal("Die Zeile mit der Absenderadresse wurde nicht gefunden.", ex.Message)
    End Sub

    <Xunit.Fact>
    Public Sub BurgerKingDeutschland_InvoiceIsImported()
        Dim pdf = WriteGermanPdf("bkd.pdf", {
            Line(30, 30, "Burger King Deutschland GmbH"),
            Line(30, 44, "Postfach 10 01 00, 30001 Hannover"),
            Line(30, 70, "Muster Restaurant GmbH"),
            Line(30, 84, "Hauptstrasse 7"),
            Line(30, 98, "30159 Hannover"),
            Line(30, 126, "Rechnung"),
            Line(30, 146, "Konto"), Line(62, 146, "Nr"), Line(120, 146, "Rechnungsdatum"), Line(220, 146, "Beleg"), Line(250, 146, "Nr"), Line(320, 146, "Seite"),
            Line(30, 160, "100200"), Line(120, 160, "15.03.2024"), Line(220, 160, "RE-4711"), Line(320, 160, "1"),
            Line(30, 190, "Beschreibung"), Line(400, 190, "Betrag"), Line(470, 190, "MwSt."),
            Line(30, 204, "Royalty 4711 Maerz"), Line(405, 204, "100,00"), Line(475, 204, "V1"),
            Line(30, 230, "Nettobetrag"), Line(405, 230, "100,00"), Line(440, 230, "EUR"),
            Line(30, 244, "Fälligkeitsdatum"), Line(150, 244, "15.04.2024"), Line(300, 244, "Steuer"), Line(405, 244, "19,00"),
            Line(30, 258, "Bruttobetrag"), Line(405, 258, "119,00"), Line(440, 258, "EUR"),
            Line(80, 290, "MwSt"), Line(212, 290, "%"), Line(300, 290, "Betrag"), Line(430, 290, "Steuer"),
            Line(80, 304, "V1"), Line(212, 304, "19.00"), Line(300, 304, "100,00"), Line(430, 304, "19,00"),
            Line(80, 318, "TOTAL"), Line(300, 318, "100,00"), Line(430, 318, "19,00"), Line(470, 318, "EUR"),
            Line(40, 350, "Restaurant"), Line(90, 350, "Name"), Line(155, 350, "BK"), Line(170, 350, "No."), Line(205, 350, "Nettobetrag"), Line(285, 350, "Ertragsart"), Line(355, 350, "Betrag"), Line(455, 350, "%"), Line(500, 350, "Schätzung"),
            Line(40, 364, "Muster Hannover"), Line(155, 364, "4711"), Line(205, 364, "1.000,00"), Line(285, 364, "Royalty"), Line(355, 364, "100,00"), Line(455, 364, "10,00"),
            Line(30, 780, "BURGER KING DEUTSCHLAND GMBH"),
            Line(30, 794, "Sitz der Gesellschaft: Schanzenstrasse 1, 30159 Hannover"),
            Line(30, 808, "Telefon: 0511 123456"),
            Line(30, 822, "UST-ID.: DE 123 456 789")})

        Dim data = Import(pdf, "BurgerKingDeutschland")

        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("RE-4711", invoice.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(119D, invoice.TotalInvoiceAmount)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("4711", item.InvoiceItemStoreNo)
        Xunit.Assert.Equal(19D, item.InvoiceItemTaxRate)
        Xunit.Assert.Equal(119D, item.TotalPriceGross)
    End Sub

    <Xunit.Fact>
    Public Sub DeliveryHero_InvoiceIsImported()
        Dim pdf = WriteGermanPdf("deliveryhero.pdf", {
            Line(30, 30, "Delivery Hero Germany GmbH - Oranienburger Str. 70 - 10117 Berlin"),
            Line(30, 60, "Muster Restaurant GmbH"),
            Line(30, 74, "Hauptstrasse 7"),
            Line(30, 88, "30159 Hannover"),
            Line(30, 120, "Rechnung Nr.: DH-4711"), Line(300, 120, "Rechnungsdatum: 15.03.2024"),
            Line(80, 150, "Beschreibung"), Line(300, 150, "Menge"), Line(350, 150, "Umsatz/Preis"), Line(480, 150, "Gesamtbetrag"),
            Line(80, 164, "Lieferungen Maerz"), Line(300, 164, "1"), Line(350, 164, "100,00"), Line(480, 164, "100,00"), Line(535, 164, "€"),
            Line(30, 184, "Rechnungssumme"), Line(480, 184, "119,00"), Line(535, 184, "€"),
            Line(30, 210, "Umsatzsteuer 19 %"),
            Line(30, 240, "USt-IdNr.: DE123456789")})

        Dim data = Import(pdf, "DeliveryHero")

        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("DH-4711", invoice.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(119D, invoice.TotalInvoiceAmount)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Lieferungen Maerz", item.ArticleDescription)
        Xunit.Assert.Equal(19D, item.InvoiceItemTaxRate)
        Xunit.Assert.Equal(119D, item.TotalPriceGross)
        Xunit.Assert.Equal({"Delivery Hero Germany GmbH", "Muster Restaurant GmbH", "Muster Restaurant GmbH"}, PdfTestHelper.BookedAddresses(data))
    End Sub

    <Xunit.Fact>
    Public Sub FrankeFoodservice_InvoiceIsImported()
        Dim pdf = WriteGermanPdf("franke.pdf", {
            Line(40, 30, "Franke Foodservice Systems GmbH"),
            Line(40, 40.5, "Abteilung Service"),
            Line(40, 51, "Industriestrasse 10"),
            Line(40, 61.5, "12345 Musterstadt"),
            Line(40, 72, "Telefon: 0123 4567"),
            Line(40, 82.5, "Email: info@franke.example"),
            Line(40, 93, "Fax: 0123 4568"),
            Line(40, 103.5, "www.franke.example"),
            Line(40, 130, "Rechnungsadresse"), Line(300, 130, "Anlieferadresse"),
            Line(40, 144, "Muster Restaurant GmbH"), Line(300, 144, "Muster Restaurant GmbH"),
            Line(40, 158, "Hauptstrasse 7"), Line(300, 158, "Bahnhofstrasse 1"),
            Line(40, 172, "30159 Hannover"), Line(300, 172, "30159 Hannover"),
            Line(40, 205, "Rechnung"),
            Line(40, 220, "Rechnungsnr.:"), Line(120, 220, "FR-4711"),
            Line(40, 234, "Rechnungsdatum:"), Line(130, 234, "15.03.2024"),
            Line(40, 248, "Auslieferdatum:"), Line(130, 248, "14.03.2024"),
            Line(40, 262, "KundenStore#:"), Line(120, 262, "1234"),
            Line(40, 276, "Zahlungsbed.:"), Line(120, 276, "14 Tage netto"),
            Line(470, 300, "Einzelpreis"), Line(520, 300, "Gesamtpreis"),
            Line(40, 314, "Position"), Line(80, 314, "Artikel"), Line(120, 314, "#"), Line(200, 314, "Position"), Line(250, 314, "Beschreibung"), Line(390, 314, "Menge"), Line(475, 314, "EUR"), Line(540, 314, "EUR"),
            Line(45, 330, "10"), Line(80, 330, "A-100"), Line(200, 330, "Spuelmaschine Service"), Line(400, 330, "2"), Line(475, 330, "50,00"), Line(525, 330, "100,00"),
            Line(40, 360, "Wert Total:"), Line(525, 360, "100,00"),
            Line(40, 374, "19%"), Line(65, 374, "Mwst.:"), Line(525, 374, "19,00"),
            Line(40, 388, "Gesamt inkl. Mwst.:"), Line(525, 388, "119,00"),
            Line(40, 420, "IBAN DE0210010010 0006820101")})

        Dim data = Import(pdf, "FrankeFoodservice")

        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("FR-4711", invoice.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(119D, invoice.TotalInvoiceAmount)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Spuelmaschine Service", item.ArticleDescription)
        Xunit.Assert.Equal(19D, item.InvoiceItemTaxRate)
        Xunit.Assert.Equal(119D, item.TotalPriceGross)
    End Sub

    ''' <summary>Lines of an Initial Hygieneservice invoice; the two layouts differ in a few labels and the footer.</summary>
    Private Shared Function InitialHygieneLines(numberLabel As String, weekLabel As String, totalLabel As String, footer As String) As PdfTestHelper.TextLine()
        Return {
            Line(30, 30, "Waschraumhygiene Service"),
            Line(30, 44, "Kundenservice"),
            Line(30, 62, "Initial Hygieneservice GmbH, Musterweg 1, 12345 Musterstadt"),
            Line(30, 90, "Muster Restaurant GmbH"), Line(330, 90, "Abrechnungszeiträume:"), Line(440, 90, "03/2024"),
            Line(30, 104, "Hauptstrasse 7"), Line(330, 104, "Beleg-Datum:"), Line(440, 104, "15.03.2024"),
            Line(30, 118, "30159 Hannover"), Line(330, 118, "Leistungsdatum:"), Line(440, 118, "14.03.2024"),
            Line(330, 132, numberLabel), Line(440, 132, "4711"),
            Line(330, 146, "Ust-IdNr.:"), Line(440, 146, "DE123456789"),
            Line(30, 180, "Rechnung 4711"),
            Line(30, 194, "Seite 1 von 1"),
            Line(30, 214, "Kostenstelle 100: Restaurant Hannover"),
            Line(30, 228, "Store Nummer 1234"),
            Line(30, 242, "Waschraum"),
            Line(30, 262, "Art.-Nr."), Line(100, 262, "Artikel"), Line(250, 262, weekLabel), Line(330, 262, "Menge"), Line(400, 262, "Preis"), Line(470, 262, totalLabel),
            Line(30, 276, "A-100"), Line(100, 276, "Handtuchspender"), Line(340, 276, "2"), Line(395, 276, "10,00"), Line(475, 276, "20,00"),
            Line(100, 296, "Zwischensumme"), Line(475, 296, "20,00"),
            Line(330, 320, "Netto-Summe:"), Line(440, 320, "20,00"), Line(480, 320, "€"),
            Line(330, 334, "MwSt:"), Line(440, 334, "3,80"), Line(480, 334, "€"), Line(500, 334, "19%"),
            Line(330, 348, "Brutto-Summe:"), Line(440, 348, "23,80"), Line(480, 348, "€"),
            Line(30, 780, footer),
            Line(30, 794, "Geschäftsführer: Max Muster"),
            Line(30, 808, "Amtsgericht Musterstadt HRB 1"),
            Line(30, 822, "IBAN DE02100100100006820101")}
    End Function

    Private Shared Sub AssertInitialHygieneInvoice(data As EM3.V2.Base.InvoiceDataSet)
        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("4711", invoice.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(23.8D, invoice.TotalInvoiceAmount)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Handtuchspender", item.ArticleDescription.Trim())
        Xunit.Assert.Equal("1234", item.InvoiceItemStoreNo)
        Xunit.Assert.Equal(2D, item.Quantity)
        Xunit.Assert.Equal(23.8D, item.TotalPriceGross)
        Xunit.Assert.Equal({"Initial Hygieneservice GmbH", "Muster Restaurant GmbH", "Muster Restaurant GmbH"}, PdfTestHelper.BookedAddresses(data))
    End Sub

    <Xunit.Fact>
    Public Sub InitialHygiene2_InvoiceIsImported()
        Dim pdf = WriteGermanPdf("initialhygiene2.pdf", InitialHygieneLines("Beleg-Nr:", "Woche", "Gesamt", "Initial Hygieneservice GmbH ist Joint Venture Partner von CWS-boco"))

        AssertInitialHygieneInvoice(Import(pdf, "InitialHygiene2"))
    End Sub

    <Xunit.Fact>
    Public Sub Carbo_InvoiceIsImported()
        Dim pdf = WriteGermanPdf("carbo.pdf", {
            Line(30, 30, "CARBO Kohlensaeurewerke GmbH & Co. KG"),
            Line(30, 44, "Kohlensaeurewerk. Industriestr 1. 53498 Bad Breisig"),
            Line(30, 58, "USt-IdNr. DE123456789"), Line(300, 58, "Steuer-Nr.: 12/345/67890"),
            Line(30, 72, "E-Mail info@carbo.example"), Line(300, 72, "IBAN DE02100100100006820101"),
            Line(300, 90, "Rechnungsdatum"), Line(400, 90, "15.03.2024"),
            Line(300, 110, "Warenempfänger"),
            Line(30, 124, "Muster Restaurant GmbH"), Line(300, 124, "Muster Restaurant GmbH"),
            Line(30, 138, "Hauptstrasse 7"), Line(300, 138, "Filiale Bahnhof"),
            Line(30, 152, "30159 Hannover"), Line(300, 152, "30159 Hannover"),
            Line(30, 172, "RECHNUNG"), Line(300, 172, "RE-Nr."), Line(360, 172, "4711"),
            Line(60, 192, "Menge"), Line(92, 192, "Einh"), Line(115, 192, "Artikel"), Line(260, 192, "Preis"), Line(340, 192, "Einh"), Line(440, 192, "%"), Line(450, 192, "USt"), Line(490, 192, "Betrag"),
            Line(60, 206, "2"), Line(92, 206, "ST"), Line(115, 206, "CO2-10KG"), Line(260, 206, "25,00"), Line(340, 206, "ST"), Line(450, 206, "19"), Line(490, 206, "50,00"),
            Line(30, 240, "Waren"), Line(90, 240, "Kosten"), Line(150, 240, "Sonstige"), Line(210, 240, "Summe"), Line(270, 240, "Netto"), Line(330, 240, "USt-Summe"), Line(420, 240, "Summe"),
            Line(30, 254, "EUR"), Line(250, 254, "50,00"), Line(340, 254, "9,50"), Line(425, 254, "59,50"),
            Line(30, 280, "Zahlungshinweis"), Line(110, 280, ":"), Line(120, 280, "14 Tage netto")})

        Dim data = Import(pdf, "Carbo")

        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("4711", invoice.InvoiceNo.Trim())
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(59.5D, invoice.TotalInvoiceAmount)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal(2D, item.Quantity)
        Xunit.Assert.Equal(19D, item.InvoiceItemTaxRate)
        Xunit.Assert.Equal(59.5D, item.TotalPriceGross)
        Xunit.Assert.Equal({"CARBO Kohlensaeurewerke GmbH & Co. KG", "Muster Restaurant GmbH", "Muster Restaurant GmbH"}, PdfTestHelper.BookedAddresses(data))
    End Sub

    <Xunit.Fact>
    Public Sub InitialHygiene_InvoiceIsImported()
        Dim pdf = WriteGermanPdf("initialhygiene.pdf", InitialHygieneLines("Beleg-Nr.:", "Woche:", "Gesamtpreis", "Initial Hygieneservice GmbH, Sitz Musterstadt"))

        AssertInitialHygieneInvoice(Import(pdf, "InitialHygiene"))
    End Sub

    <Xunit.Fact>
    Public Sub Facebook_InvoiceIsImported()
        Dim pdf = WriteGermanPdf("facebook.pdf", {
            Line(30, 40, "Quittung"),
            Line(30, 54, "Rechnungsnummer"), Line(150, 54, "FBADS-4711"),
            Line(30, 68, "Rechnungsdatum"),
            Line(30, 82, "15.03.2024"),
            Line(30, 96, "Betrag:"), Line(80, 96, "100,00"), Line(115, 96, "€"), Line(125, 96, "(EUR)"),
            Line(30, 110, "Bezahlt:"), Line(80, 110, "100,00"),
            Line(30, 124, "Zahlungsmethode:"), Line(130, 124, "Lastschrift"),
            Line(30, 138, "Konto"),
            Line(30, 152, "Produktart"),
            Line(30, 166, "Meta ads"),
            Line(60, 190, "Kampagnen"), Line(510, 190, "Betrag"),
            Line(60, 204, "Kampagne Fruehling"),
            Line(60, 218, "Von 01.03.2024 00:00 bis 14.03.2024 23:59"),
            Line(510, 232, "100,00"),
            Line(30, 274, "Summe"), Line(480, 274, "100,00"), Line(515, 274, "€"),
            Line(30, 300, "Meta Platforms Ireland Limited"), Line(330, 300, "Muster Restaurant GmbH"),
            Line(30, 314, "Merrion Road"), Line(330, 314, "Hauptstrasse 7"),
            Line(30, 328, "Dublin 4, D04 X2K5"), Line(330, 328, "30159 Hannover"),
            Line(30, 342, "VAT Reg. No. IE9692928F"),
            Line(30, 370, "Originalrechnung"), Line(330, 370, "Registrierungsnummer: 12345"),
            Line(330, 384, "USt"), Line(360, 384, "DE123456789")})

        Dim data = Import(pdf, "Facebook")

        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("FBADS-4711", invoice.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(100D, invoice.TotalInvoiceAmount)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Kampagne Fruehling", item.ArticleDescription)
        Xunit.Assert.Equal(100D, item.TotalPriceGross)
        Xunit.Assert.Equal({"Meta Platforms Ireland Limited", "Muster Restaurant GmbH", "Muster Restaurant GmbH"}, PdfTestHelper.BookedAddresses(data))
    End Sub

    <Xunit.Fact>
    Public Sub AirLiquide_InvoiceIsImported()
        Dim pdf = WriteGermanPdf("airliquide.pdf", {
            Line(30, 30, "Rechnung"), Line(80, 30, ":"), Line(90, 30, "4711"), Line(150, 30, "Datum"), Line(190, 30, ":"), Line(200, 30, "15.03.2024"),
            Line(30, 44, "Währung"), Line(80, 44, ":"), Line(90, 44, "EUR"),
            Line(30, 58, "Auftraggeber"), Line(330, 58, "AIR LIQUIDE Deutschland GmbH"),
            Line(30, 72, "AIR LIQUIDE Deutschland GmbH Postfach 1 40001 Duesseldorf"), Line(330, 72, "Hans-Guenther-Sohl-Str. 5"),
            Line(30, 86, "Muster Restaurant GmbH"), Line(330, 86, "40235 Duesseldorf"),
            Line(30, 100, "Hauptstrasse 7"), Line(330, 100, "betreut durch Frau Muster"),
            Line(30, 114, "30159 Hannover"),
            Line(30, 128, "_____________________"),
            Line(30, 150, "AIR LIQUIDE Deutschland GmbH"), Line(330, 150, "USt-ID-Nr"), Line(390, 150, "DE123456789"),
            Line(30, 170, "Warenempfänger Nr. 4711 Muster Restaurant Store Nr.: 1234"),
            Line(30, 184, "Hauptstrasse 7 - 30159 Hannover"),
            Line(20, 210, "Bezeichnung Verrechnungsart Menge Preis Netto Preis Netto MwSt Indizes"),
            Line(20, 224, "Material wert Preis*"),
            Line(20, 240, "Sauerstoff 10 l"),
            Line(20, 254, "100200"), Line(130, 254, "Miete"), Line(220, 254, "2"), Line(275, 254, "ST"), Line(315, 254, "5,00"), Line(485, 254, "10,00"), Line(530, 254, "1"),
            Line(195, 280, "MwSt % Nettobetrag MwSt Betrag Gesamtsumme"),
            Line(195, 294, "1"), Line(235, 294, "19,00"), Line(300, 294, "10,00"), Line(390, 294, "1,90"), Line(480, 294, "11,90"),
            Line(235, 308, "Summe"), Line(300, 308, "10,00"), Line(390, 308, "1,90"), Line(480, 308, "11,90"),
            Line(30, 330, "Zahlungsbedingungen : 30 Tage netto"),
            Line(30, 344, "Regulierer"), Line(100, 344, "Muster Restaurant GmbH"),
            Line(30, 380, "Zeitraum"),
            Line(30, 394, "vom 01.03.2024 bis 14.03.2024"),
            Line(30, 780, "AIR LIQUIDE Deutschland GmbH www.airliquide.de Bankverbindung Musterbank IBAN DE02100100100006820101"),
            Line(30, 794, "Firmensitz: Duesseldorf"),
            Line(30, 808, "USt-ID-Nr. DE 123 456 789")})

        Dim data = Import(pdf, "AirLiquide")

        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("4711", invoice.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(11.9D, invoice.TotalInvoiceAmount)
        Xunit.Assert.Equal("1234", invoice.StoreNo)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Sauerstoff 10 l", item.ArticleDescription)
        Xunit.Assert.Equal(19D, item.InvoiceItemTaxRate)
        Xunit.Assert.Equal(11.9D, item.TotalPriceGross)
    End Sub

    <Xunit.Fact>
    Public Sub AirLiquide_DiscountRow_KeepsThePositionBeforeIt()
        Dim pdf = WriteGermanPdf("airliquide-discount.pdf", {
            Line(30, 30, "Rechnung"), Line(80, 30, ":"), Line(90, 30, "4712"), Line(150, 30, "Datum"), Line(190, 30, ":"), Line(200, 30, "15.03.2024"),
            Line(30, 44, "Währung"), Line(80, 44, ":"), Line(90, 44, "EUR"),
            Line(30, 58, "Auftraggeber"), Line(330, 58, "AIR LIQUIDE Deutschland GmbH"),
            Line(30, 72, "AIR LIQUIDE Deutschland GmbH Postfach 1 40001 Duesseldorf"), Line(330, 72, "Hans-Guenther-Sohl-Str. 5"),
            Line(30, 86, "Muster Restaurant GmbH"), Line(330, 86, "40235 Duesseldorf"),
            Line(30, 100, "Hauptstrasse 7"), Line(330, 100, "betreut durch Frau Muster"),
            Line(30, 114, "30159 Hannover"),
            Line(30, 128, "_____________________"),
            Line(30, 150, "AIR LIQUIDE Deutschland GmbH"), Line(330, 150, "USt-ID-Nr"), Line(390, 150, "DE123456789"),
            Line(30, 170, "Warenempfänger Nr. 4711 Muster Restaurant Store Nr.: 1234"),
            Line(30, 184, "Hauptstrasse 7 - 30159 Hannover"),
            Line(20, 210, "Bezeichnung Verrechnungsart Menge Preis Netto Preis Netto MwSt Indizes"),
            Line(20, 224, "Material wert Preis*"),
            Line(20, 240, "Sauerstoff 10 l"),
            Line(20, 254, "100200"), Line(130, 254, "Miete"), Line(220, 254, "2"), Line(275, 254, "ST"), Line(315, 254, "5,00"), Line(485, 254, "10,00"), Line(530, 254, "1"),
            Line(20, 268, "100200"), Line(130, 268, "Rabatt"), Line(220, 268, "2"), Line(275, 268, "ST"), Line(315, 268, "5,00"), Line(360, 268, "1,00"), Line(410, 268, "4,00"), Line(530, 268, "1"),
            Line(195, 290, "MwSt % Nettobetrag MwSt Betrag Gesamtsumme"),
            Line(195, 304, "1"), Line(235, 304, "19,00"), Line(300, 304, "10,00"), Line(390, 304, "1,90"), Line(480, 304, "11,90"),
            Line(235, 318, "Summe"), Line(300, 318, "10,00"), Line(390, 318, "1,90"), Line(480, 318, "11,90"),
            Line(30, 340, "Zahlungsbedingungen : 30 Tage netto"),
            Line(30, 354, "Regulierer"), Line(100, 354, "Muster Restaurant GmbH"),
            Line(30, 390, "Zeitraum"),
            Line(30, 404, "vom 01.03.2024 bis 14.03.2024"),
            Line(30, 780, "AIR LIQUIDE Deutschland GmbH www.airliquide.de Bankverbindung Musterbank IBAN DE02100100100006820101"),
            Line(30, 794, "Firmensitz: Duesseldorf"),
            Line(30, 808, "USt-ID-Nr. DE 123 456 789")})

        Dim data = Import(pdf, "AirLiquide")

        Xunit.Assert.Equal({10D, 0D}, data.tabInvoiceItems.Select(Function(i) i.TotalPriceNet).ToArray())
        Xunit.Assert.Equal(11.9D, data.tabZUSA.Single().TotalInvoiceAmount)
    End Sub

    ''' <summary>A Burgerware invoice from the given town with one position of 100,00 EUR net.</summary>
    Private Shared Function ImportBurgerware(fileName As String, senderTown As String, number As String, article As String, quantity As String) As EM3.V2.Base.InvoiceDataSet
        Dim pdf = PdfTestHelper.WritePdf(fileName, {
            Line(30, 30, "BURGERWARE GmbH - Musterweg 1 - " & senderTown),
            Line(30, 60, "Muster Restaurant GmbH"),
            Line(30, 74, "Hauptstrasse 7"),
            Line(30, 88, "30159 Hannover"),
            Line(30, 102, "Store #1234"),
            Line(30, 130, "Rechnung"), Line(300, 130, "RG-Nr."), Line(360, 130, number),
            Line(360, 144, "15.03.2024"),
            Line(80, 170, "#"), Line(110, 170, "Position"), Line(370, 170, "Menge"), Line(410, 170, "Einheit"), Line(488, 170, "Preis"),
            Line(80, 184, "1"), Line(110, 184, article), Line(370, 184, quantity), Line(410, 184, "Karton"), Line(486, 184, "100,00"),
            Line(370, 220, "Summe"), Line(486, 220, "100,00"),
            Line(370, 234, "zzgl. 19% USt."), Line(486, 234, "19,00"),
            Line(370, 248, "Gesamtbetrag"), Line(486, 248, "119,00"), Line(530, 248, "EUR"),
            Line(370, 262, "Endbetrag:"), Line(486, 262, "119,00"),
            Line(30, 290, "USt.-IdNr.:"), Line(100, 290, "DE123456789")})
        Return Import(pdf, "Burgerware")
    End Function

    <Xunit.Fact>
    Public Sub Burgerware_CityOfTwoWordsAndFractionalQuantity_AreReadWhole()
        Dim data = ImportBurgerware("burgerware-bad.pdf", "61348 Bad Homburg", "RE-4712", "Servietten", "1,5")

        Xunit.Assert.Equal(1.5D, data.tabInvoiceItems.Single().Quantity)
        Dim sender = data.tabAddresses.First(Function(a) a.AddressName = "BURGERWARE GmbH")
        Xunit.Assert.Equal("61348", sender.PostalCode)
        Xunit.Assert.Equal("Bad Homburg", sender.City)
    End Sub

    <Xunit.Fact>
    Public Sub Burgerware_InvoiceIsImported()
        Dim data = ImportBurgerware("burgerware.pdf", "12345 Musterstadt", "RE-4711", "Burger Boxen", "1")

        Dim invoice = data.tabZUSA.Single()
        Xunit.Assert.Equal("RE-4711", invoice.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), invoice.InvoiceDate)
        Xunit.Assert.Equal(119D, invoice.TotalInvoiceAmount)
        Xunit.Assert.Equal("1234", invoice.StoreNo)
        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Burger Boxen", item.ArticleDescription)
        Xunit.Assert.Equal(119D, item.TotalPriceGross)
        Xunit.Assert.Equal({"BURGERWARE GmbH", "Muster Restaurant GmbH", "Muster Restaurant GmbH"}, PdfTestHelper.BookedAddresses(data))
    End Sub

End Class
