''' <summary>008 invoice formats, the PdfParser layouts Interseroh … VRPayment: per supplier one made-up invoice in its
''' layout, written as a PDF, read through PdfConverter and PDFReader (002 PdfReader), identified among all parsers that
''' LoadParsers finds (exactly one match) and converted into an InvoiceDataSet, as 005 InvoiceIdentification and
''' InvoiceConverter do. Amounts and dates are printed the German way, read under the German culture the program runs in.</summary>
Public Class InvoiceLayoutsBTests

    Private Shared Function L(x As Double, y As Double, text As String) As PdfTestHelper.TextLine
        Return PdfTestHelper.Line(x, y, text)
    End Function

    ''' <summary>One page of the given width (points, A4 height) with all words in the given size, for layouts whose
    ''' columns are narrower or wider than PdfTestHelper's A4 page in 9 points allows, or whose words carry umlauts, which
    ''' the standard fonts cannot write (then DejaVu Sans, embedded).</summary>
    Private Shared Function WritePdf(fileName As String, width As Double, fontSize As Double, umlauts As Boolean, ParamArray lines As PdfTestHelper.TextLine()) As String
        Return PdfTestHelper.WritePdf(fileName, umlauts, width, fontSize, lines)
    End Function

    ''' <summary>Identifies the parser of the PDF and converts the invoice into a new dataset.</summary>
    Private Shared Function Import(expectedParser As String, path As String) As EM3.V2.Base.InvoiceDataSet
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim manager As New EM3.V2.InvoiceFormats.InvoiceParserManager()
            manager.LoadParsers(IO.Path.GetDirectoryName(GetType(InvoiceLayoutsBTests).Assembly.Location))
            Dim read = New EM3.V2.Base.PdfReader().ReadPDF(path)
            Xunit.Assert.True(read.IsReadable)
            Dim hits = manager.AvailablePdfParsers.Where(Function(p) p.IsInvoice(read.CurrentPDF)).ToList()
            Xunit.Assert.Equal(New String() {expectedParser}, hits.Select(Function(p) p.GetType().Name).ToArray())
            Dim data As New EM3.V2.Base.InvoiceDataSet()
            hits(0).InvoiceData = data
            Dim result = hits(0).ConvertInvoice(path, read.CurrentPDF)
            Xunit.Assert.Equal(1, result.CountInvoices)
            Xunit.Assert.Equal(result.Ids(0), data.tabZUSA(0).InvoiceID)
            Return data
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Function

    <Xunit.Fact>
    Public Sub SoBo_InvoiceIsImported()
        Dim data = Import("SoBo", PdfTestHelper.WritePdf("sobo.pdf", {
            L(40, 30, "Kaffee-Service"),
            L(40, 45, "Partner der Gastronomie"),
            L(40, 60, "SoBo Deutschland GmbH KG"),
            L(40, 75, "Postfach 100"),
            L(40, 90, "Industriestr.5"), L(120, 90, "Hamburg"),
            L(40, 120, "Burger Store GmbH"), L(400, 120, "E-Mail info@sobo.example"),
            L(40, 135, "Hauptstr. 5"), L(400, 135, "Telefon 040 123456"),
            L(40, 150, "54321 Beispielstadt"), L(400, 150, "Umsatzsteuer-Id.-Nr.:"), L(510, 150, "DE111222333"),
            L(400, 170, "Sparkasse DE12 3456 7890 1234 5678 90"),
            L(300, 185, "RECHNUNG"), L(420, 185, "BEST.-DATUM"),
            L(300, 200, "20240311"), L(440, 200, "DATUM: 05.03.2024"),
            L(40, 230, "LIEF. Filiale 4711"), L(450, 230, "Lief."),
            L(40, 245, "Bahnhofstr. 9"),
            L(40, 260, "65432 Musterdorf"),
            L(40, 290, "Menge"), L(110, 290, "Art.-Nr."), L(210, 290, "Artikelbezeichnung"), L(460, 290, "Preis"), L(510, 290, "Gesamtpreis"),
            L(40, 305, "2"), L(110, 305, "A-100"), L(210, 305, "Kaffeebohnen"), L(460, 305, "25,00"), L(515, 305, "50,00"),
            L(40, 330, "Zahlungsbedingungen 30 Tage netto"),
            L(40, 350, "Warenwert"), L(400, 350, "EUR"), L(500, 350, "50,00"),
            L(40, 365, "19%"), L(420, 365, "MwSt."), L(500, 365, "9,50"),
            L(40, 380, "Gesamt"), L(400, 380, "EUR"), L(500, 380, "59,50")}))

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("20240311", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 5), head.InvoiceDate)
        Xunit.Assert.Equal(59.5D, head.TotalInvoiceAmount)
        Xunit.Assert.Equal("Kaffeebohnen", data.tabInvoiceItems(0).ArticleDescription)
        Xunit.Assert.Equal(50D, data.tabInvoiceItems(0).TotalPriceNet)
        Xunit.Assert.Equal({"SoBo Deutschland GmbH KG", "Burger Store GmbH", ""}, PdfTestHelper.BookedAddresses(data))
    End Sub

    <Xunit.Fact>
    Public Sub Telekom_InvoiceIsImported()
        Dim data = Import("Telekom", WritePdf("telekom.pdf", 595, 9, True,
            L(40, 40, "Telekom"), L(500, 40, "Seite 1"),
            L(40, 80, "Burger Store GmbH"), L(380, 80, "Haben Sie noch Fragen?"),
            L(40, 95, "Herrn Max Muster"),
            L(40, 110, "Hauptstr. 5"),
            L(40, 125, "54321 Beispielstadt"),
            L(380, 140, "www.telekom.de/kontakt"),
            L(380, 170, "Datum 15.03.2024"),
            L(380, 185, "Kundennummer 123456 Telefon 0800 3301000"),
            L(380, 200, "Rechnungsnummer 1234 5678 90"),
            L(40, 230, "Ihre Rechnung für März 2024"),
            L(40, 260, "Die Leistungen im Überblick (Summen) Beträge (Euro)"),
            L(95, 275, "Monatliche Grundpreise"), L(480, 275, "80,00"),
            L(95, 290, "Verbindungen"), L(480, 290, "20,00"),
            L(95, 305, "Summe der oben angeführten Beträge"), L(480, 305, "100,00"),
            L(95, 320, "Umsatzsteuer 19 % auf 100,00"), L(480, 320, "19,00"),
            L(95, 340, "Rechnungsbetrag"), L(480, 340, "119,00"),
            L(40, 370, "Bitte überweisen Sie den Betrag bis zum 30.03.2024."),
            L(40, 400, "Konto: DE12 3456 7890 1234 5678 90"),
            L(40, 430, "Vertragspartner Burger Store GmbH"),
            L(40, 445, "Hauptstr. 5, 54321 Beispielstadt"),
            L(40, 760, "TELEKOM DEUTSCHLAND GMBH"),
            L(40, 775, "Hausanschrift: Landgrabenweg 151, 53227 Bonn | Postanschrift: 53171 Bonn | Internet: www.telekom.de"),
            L(40, 790, "USt-IdNr.: DE123456789, WEEE-Reg.-Nr. DE 123")))

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("1234567890", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), head.InvoiceDate)
        Xunit.Assert.Equal(119D, head.TotalInvoiceAmount)
        Xunit.Assert.Equal("Monatliche Grundpreise", data.tabInvoiceItems(0).ArticleDescription)
        Xunit.Assert.Equal(80D, data.tabInvoiceItems(0).TotalPriceNet)
    End Sub

    ''' <summary>A VR Payment invoice whose table header is followed by the given lines (terminals, items, sums, footer).
    ''' The tax code column "St" is 10 points wide, so this layout is printed in 7 points.</summary>
    Private Shared Function ImportVRPayment(fileName As String, ParamArray tableAndFooter As PdfTestHelper.TextLine()) As EM3.V2.Base.InvoiceDataSet
        Return Import("VRPayment", WritePdf(fileName, 595, 7, False, New PdfTestHelper.TextLine() {
            L(40, 40, "Abrechnung"),
            L(40, 55, "Kunden-Service"),
            L(40, 70, "VR Payment GmbH, Saonestr. 3a 60528 Frankfurt 123 #:4711end_infozeile"),
            L(40, 85, "Rechnung 2018-0815"),
            L(300, 100, "Rechnungsdatum 31.07.2018"),
            L(300, 115, "Buchungsperiode 07.2018"),
            L(40, 180, "Burger Store GmbH"),
            L(40, 195, "Hauptstr. 5"),
            L(40, 210, "54321 Beispielstadt"),
            L(32, 280, "Artikel-Nr. St Artikeltext Menge ME Einzelpreis PE Nettowert/EUR")}.Concat(tableAndFooter).ToArray()))
    End Function

    <Xunit.Fact>
    Public Sub VRPayment_InvoiceIsImported()
        Dim data = ImportVRPayment("vrpayment.pdf",
            L(32, 295, "TerminalID"), L(101, 295, "1"), L(120, 295, "Filiale #4711"),
            L(32, 310, "FRP-100"), L(100, 310, "A7"), L(120, 310, "Terminalmiete"), L(320, 310, "1"), L(366, 310, "St"), L(495, 310, "11,95"),
            L(170, 340, "MWSt. Nettobetrag MwSt.Betrag Bruttobetrag"),
            L(172, 355, "A7"), L(192, 355, "19%"), L(260, 355, "11,95"), L(360, 355, "2,27"), L(480, 355, "14,22"),
            L(40, 380, "sofort zahlbar ohne Abzug"),
            L(40, 420, "USt.-ID DE 123 456 789"))

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("2018-0815", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2018, 7, 31), head.InvoiceDate)
        Xunit.Assert.Equal(14.22D, head.TotalInvoiceAmount)
        Xunit.Assert.Equal("Terminalmiete", data.tabInvoiceItems(0).ArticleDescription)
        Xunit.Assert.Equal("4711", data.tabInvoiceItems(0).InvoiceItemStoreNo)
        Xunit.Assert.Equal(11.95D, data.tabInvoiceItems(0).TotalPriceNet)
    End Sub

    <Xunit.Fact>
    Public Sub VRPayment_RepeatedTerminalRowAddsNoItem()
        ' The same terminal's starter row printed again before its next item (as on a new page) only opens the group anew.
        Dim data = ImportVRPayment("vrpayment2.pdf",
            L(32, 295, "TerminalID"), L(101, 295, "1"), L(120, 295, "Filiale #4711"),
            L(32, 310, "FRP-100"), L(100, 310, "A7"), L(120, 310, "Terminalmiete"), L(320, 310, "1"), L(366, 310, "St"), L(495, 310, "11,95"),
            L(32, 325, "TerminalID"), L(101, 325, "1"), L(120, 325, "Filiale #4711"),
            L(32, 340, "FRP-200"), L(100, 340, "A7"), L(120, 340, "Servicepauschale"), L(320, 340, "1"), L(366, 340, "St"), L(495, 340, "5,00"),
            L(170, 370, "MWSt. Nettobetrag MwSt.Betrag Bruttobetrag"),
            L(172, 385, "A7"), L(192, 385, "19%"), L(260, 385, "16,95"), L(360, 385, "3,22"), L(480, 385, "20,17"),
            L(40, 410, "sofort zahlbar ohne Abzug"),
            L(40, 450, "USt.-ID DE 123 456 789"))

        Xunit.Assert.Equal(20.17D, data.tabZUSA(0).TotalInvoiceAmount)
        Xunit.Assert.Equal({"Terminalmiete 11,95", "Servicepauschale 5,00"},
                           data.tabInvoiceItems.OrderBy(Function(i) i.PositionNo).Select(Function(i) i.ArticleDescription & " " & i.TotalPriceNet.ToString("0.00", New Globalization.CultureInfo("de-DE"))).ToArray())
    End Sub

    ''' <summary>A Lekkerland voucher under the given title. The VAT column lies right of x 607, so the page is wider than A4.</summary>
    Private Shared Function ImportLekkerland(title As String) As EM3.V2.Base.InvoiceDataSet
        Return ImportLekkerland(title, "65432 Musterdorf", {"50,00", "9,50", "59,50"},
            L(15, 215, "1"), L(65, 215, "10"), L(92, 215, "KRT"), L(238, 215, "12345"), L(280, 215, "Cola Zero"),
            L(505, 215, "5,000"), L(552, 215, "50,00"), L(610, 215, "19"))
    End Function

    ''' <summary>A Lekkerland voucher with the given delivery postcode and town, sums (net, VAT, gross) and position rows
    ''' (between y 215 and 250).</summary>
    Private Shared Function ImportLekkerland(title As String, deliveryTown As String, sums As String(), ParamArray positions As PdfTestHelper.TextLine()) As EM3.V2.Base.InvoiceDataSet
        Dim lines As New List(Of PdfTestHelper.TextLine) From {
            L(40, 60, title), L(300, 60, "Beleg-Nr. 9876543"),
            L(300, 75, "Belegdatum 15.03.2024"),
            L(300, 90, "Leistungsdatum 14.03.2024"),
            L(40, 100, "Rechnungsanschrift"), L(250, 100, "Lieferanschrift"),
            L(40, 115, "Burger Store GmbH"), L(250, 115, "Burger Store Filiale 7"), L(450, 115, "Zahlungsbedingung"),
            L(40, 130, "Hauptstr. 5"), L(250, 130, "Bahnhofstr. 9"),
            L(40, 145, "54321 Beispielstadt"), L(250, 145, deliveryTown),
            L(40, 160, "Fax: 0123 456"),
            L(15, 200, "Pos gel MEH Art.-Nr. Artikelbezeichnung mindestens UST %")}
        lines.AddRange(positions)
        lines.AddRange({
            L(15, 265, "Summe EKW"),
            L(320, 280, sums(0)), L(400, 280, sums(1)), L(480, 280, sums(2)), L(540, 280, "EUR"),
            L(40, 700, "Auslieferndes Logistikcenter"),
            L(40, 715, "Lekkerland SE * Logistikcenter Nord * Europaallee 1"),
            L(40, 730, "50226 Frechen TEL: 02234 1820"),
            L(40, 745, "USt.-IdNr. / VAT ID No.: DE123456789"),
            L(40, 760, "IBAN: DE12 3456 7890 1234 5678 90"),
            L(40, 775, "Tax No. 123/4567/890")})
        Return Import("Lekkerland", WritePdf("lekkerland.pdf", 700, 9, False, lines.ToArray()))
    End Function

    <Xunit.Fact>
    Public Sub Lekkerland_InvoiceIsImported()
        Dim data = ImportLekkerland("Rechnung")

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("9876543", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), head.InvoiceDate)
        Xunit.Assert.Equal(59.5D, head.TotalInvoiceAmount)
        Xunit.Assert.Equal("Cola Zero", data.tabInvoiceItems(0).ArticleDescription)
        Xunit.Assert.Equal(50D, data.tabInvoiceItems(0).TotalPriceNet)
    End Sub

    <Xunit.Fact>
    Public Sub Lekkerland_CorrectionVoucherIsImportedAsCreditNoteWithNegativeAmounts()
        Dim data = ImportLekkerland("Korrekturbeleg")

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal(CInt(EM3.V2.Base.VoucherTypeEnum.CreditNote), head.VoucherTypeID)
        Xunit.Assert.Equal(-59.5D, head.TotalInvoiceAmount)
        Xunit.Assert.Equal(-50D, data.tabInvoiceItems(0).TotalPriceNet)
    End Sub

    <Xunit.Fact>
    Public Sub Lekkerland_CorrectionVoucherWithCommissionAfterADroppedZeroPriceRow()
        ' A zero-price row is dropped with the description row that follows it, but the next position keeps its own. A
        ' commission ("Prov") row takes its unit price from its total, negative on a correction voucher like every
        ' amount. The delivery town carries a hyphen.
        Dim data = ImportLekkerland("Korrekturbeleg", "65432 Halle-Neustadt", {"10,00", "1,90", "11,90"},
            L(15, 215, "1"), L(65, 215, "1"), L(92, 215, "ST"), L(238, 215, "11111"), L(280, 215, "Leergut"),
            L(505, 215, "0,000"), L(552, 215, "0,00"), L(610, 215, "19"),
            L(15, 230, "2"), L(65, 230, "1"), L(92, 230, "ST"), L(238, 230, "22222"), L(280, 230, "Provision"),
            L(505, 230, "1,000"), L(552, 230, "10,00"), L(610, 230, "19"),
            L(280, 245, "Aktion Maerz"))

        Dim item = data.tabInvoiceItems.Single()
        Xunit.Assert.Equal("Provision", item.ArticleDescription)
        Xunit.Assert.Equal("Aktion Maerz", item.AdditionalArticleDescription.Trim())
        Xunit.Assert.Equal(-10D, item.UnitPriceNet)
        Xunit.Assert.Equal(-10D, item.TotalPriceNet)
        Dim delivery = data.tabAddresses.Single(Function(a) a.AddressTypeID = EM3.V2.Base.AddressTypeEnum.DeliveryAddress)
        Xunit.Assert.Equal("65432", delivery.PostalCode)
        Xunit.Assert.Equal("Halle-Neustadt", delivery.City)
    End Sub

    ''' <summary>A Rentokil invoice of two positions for one store, 238,00 EUR; the second position's value cells are given.</summary>
    Private Shared Function WriteRentokilPdf(fileName As String, ParamArray secondPositionValues As PdfTestHelper.TextLine()) As String
        Return PdfTestHelper.WritePdf(fileName, {
            L(400, 30, "Rechnung"),
            L(400, 45, "Seite 1"),
            L(40, 60, "Rentokil Initial GmbH, Mittelstr. 4, 49808 Lingen"),
            L(40, 90, "Burger Store GmbH"), L(380, 90, "Rechnungs-Datum 20.03.2024"),
            L(40, 105, "Hauptstr. 5"), L(380, 105, "Rechnungs Nummer"),
            L(380, 120, "R-2024-77"),
            L(40, 135, "54321 Beispielstadt"),
            L(40, 160, "Leistungszeitraum: 01.03.2024 - 31.03.2024"),
            L(300, 280, "Mwst. % Mwst. Betrag Nettobetrag"),
            L(40, 300, "Wartung Objektschutz"), L(385, 300, "19"), L(430, 300, "19,00"), L(510, 300, "100,00"),
            L(40, 315, "Burger Store"),
            L(40, 330, "Filiale 4711"),
            L(40, 345, "Bahnhofstr. 9"),
            L(40, 360, "65432 Musterdorf"),
            L(40, 380, "Monitoring")}.Concat(secondPositionValues).Concat({
            L(40, 392, "Burger Store"), L(40, 404, "Filiale 4711"), L(40, 416, "Bahnhofstr. 9"), L(40, 428, "65432 Musterdorf"),
            L(40, 450, "Valuta: 30 Tage netto"),
            L(300, 470, "Nettobetrag EUR 200,00"),
            L(300, 485, "Mwst. 19% EUR 38,00"),
            L(300, 500, "Rechnungsbetrag EUR 238,00"),
            L(40, 780, "UST-IdNR. DE123456789 Steuer-Nr.: 61/200/12345"),
            L(40, 795, "IBAN: DE12 3456 7890 BIC: ABCDEF")}).ToArray())
    End Function

    <Xunit.Fact>
    Public Sub Rentokil_InvoiceIsImported_EveryPositionAtItsTaxRate()
        Dim data = Import("Rentokil", WriteRentokilPdf("rentokil.pdf", L(385, 380, "19"), L(430, 380, "19,00"), L(510, 380, "100,00")))

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("R-2024-77", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 20), head.InvoiceDate)
        Xunit.Assert.Equal(238D, head.TotalInvoiceAmount)
        Dim items = data.tabInvoiceItems.OrderBy(Function(i) i.PositionNo).ToList()
        Xunit.Assert.Equal("Wartung Objektschutz", items(0).ArticleDescription)
        Xunit.Assert.Equal("Filiale 4711", items(0).InvoiceItemStoreNo)
        Xunit.Assert.Equal(New Decimal() {19D, 19D}, items.Select(Function(i) i.InvoiceItemTaxRate).ToArray())
        Xunit.Assert.Equal(100D, items(0).TotalPriceNet)
        ' Both positions serve one store: one delivery address, so the booking reads the invoice.
        Xunit.Assert.Equal({"Rentokil Initial GmbH", "Burger Store GmbH", "Burger Store"}, PdfTestHelper.BookedAddresses(data))
    End Sub

    <Xunit.Fact>
    Public Sub Rentokil_PositionRowOfUnknownShape_RejectsTheInvoice()
        ' The second position lacks its VAT rate: a row of three cells, which no position or address line has.
        Dim path = WriteRentokilPdf("rentokil-3cells.pdf", L(430, 380, "19,00"), L(510, 380, "100,00"))

        Xunit.Assert.Throws(Of EM3.V2.Base.ReadInvoiceFailedException)(Function() Import("Rentokil", path))
    End Sub

    <Xunit.Fact>
    Public Sub Interseroh_InvoiceIsImported()
        Dim data = Import("Interseroh", PdfTestHelper.WritePdf("interseroh.pdf", {
            L(60, 40, "INTERSEROH Dienstleistungs GmbH - Stollwerckstr. 9a - 51149 Koeln"),
            L(60, 70, "Burger Restaurant GmbH Store # 4711"),
            L(60, 85, "Hauptstr. 5"),
            L(60, 100, "54321 Beispielstadt"),
            L(60, 130, "Bei Zahlung bitte angeben:"),
            L(350, 145, "Beleg-Nr. 90012345"),
            L(350, 160, "Rechnungsdatum 29.02.2024"),
            L(350, 175, "Unsere USt-IdNr. DE811234567"),
            L(60, 200, "R E C H N U N G"),
            L(60, 215, "Abrechnungszeitraum: 01.02.2024 - 29.02.2024"),
            L(62, 240, "Art.-Nr. Leistung Menge Einheit Einzelpreis Gesamt"),
            L(62, 255, "100200"), L(160, 255, "Entsorgung"), L(355, 255, "1"), L(382, 255, "Stk"), L(412, 255, "100,00"), L(470, 255, "100,00"),
            L(350, 280, "Nettobetrag EUR 100,00"),
            L(350, 295, "MwSt. 19% 19,00"),
            L(350, 310, "Gesamtbetrag EUR 119,00"),
            L(60, 700, "IBAN: DE12 3456 7890 BIC: ABCDEF")}))

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("90012345", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 2, 29), head.InvoiceDate)
        Xunit.Assert.Equal(119D, head.TotalInvoiceAmount)
        Xunit.Assert.Equal("4711", head.StoreNo)
        Xunit.Assert.Equal("Entsorgung", data.tabInvoiceItems(0).ArticleDescription)
        Xunit.Assert.Equal(100D, data.tabInvoiceItems(0).TotalPriceNet)
    End Sub

    <Xunit.Fact>
    Public Sub Lieferando_InvoiceIsImported()
        Dim data = Import("Lieferando", WritePdf("lieferando.pdf", 595, 9, True,
            L(40, 40, "Rechnung"),
            L(40, 70, "Burger Store GmbH"),
            L(40, 85, "Hauptstr. 5"),
            L(40, 100, "54321 Beispielstadt"),
            L(40, 115, "Deutschland"),
            L(40, 140, "Kundennummer: 12345"),
            L(40, 155, "Rechnungsnummer: 1234567"),
            L(40, 170, "Datum: 05.04.2024"),
            L(40, 200, "Ihr Umsatz in der Zeit vom 01.03.2024 bis 31.03.2024"),
            L(40, 230, "Folgende Leistungen stellen wir Ihnen in Rechnung:"),
            L(40, 250, "Onlinebestellungen € 2,50 x 40"), L(491, 250, "€"), L(520, 250, "100,00"),
            L(20, 270, "Zwischensumme netto"), L(491, 270, "€"), L(520, 270, "100,00"),
            L(20, 285, "MwSt. (19% von 100,00)"), L(491, 285, "€"), L(520, 285, "19,00"),
            L(20, 300, "Gesamtbetrag brutto"), L(491, 300, "€"), L(520, 300, "119,00"),
            L(20, 320, "Offener Rechnungsbetrag"), L(491, 320, "€"), L(520, 320, "119,00"),
            L(20, 760, "yd.yourdelivery GmbH, Cuvrystr. 50, 10997 Berlin"),
            L(20, 775, "USt.-IdNr. DE266545123"),
            L(20, 790, "yd.yourdelivery GmbH")))

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("1234567", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 4, 5), head.InvoiceDate)
        Xunit.Assert.Equal(119D, head.TotalInvoiceAmount)
        Xunit.Assert.Equal("Onlinebestellungen € 2,50 x 40", data.tabInvoiceItems(0).ArticleDescription)
        Xunit.Assert.Equal(40D, data.tabInvoiceItems(0).Quantity)
        Xunit.Assert.Equal(100D, data.tabInvoiceItems(0).TotalPriceNet)
    End Sub

    <Xunit.Fact>
    Public Sub MeyerQS_InvoiceIsImportedAsAccountAssignments()
        Dim data = Import("MeyerQS", PdfTestHelper.WritePdf("meyerqs.pdf", {
            L(350, 40, "Rechnung"),
            L(51, 55, "Burger Store GmbH"),
            L(350, 70, "Quick Service Logistics GmbH"),
            L(350, 85, "Industriestr. 7"),
            L(350, 100, "86899 Landsberg"),
            L(350, 115, "Postfach 1234"),
            L(350, 130, "D 86891 Landsberg"),
            L(51, 145, "Hauptstr. 5"),
            L(51, 160, "54321 Beispielstadt"), L(350, 160, "tel. 08191 123"),
            L(51, 175, "Deutschland"),
            L(350, 190, "www.quick-service-logistics.de"),
            L(350, 205, "IBAN: DE12 3456 USt-IdNr. DE123456789"),
            L(350, 230, "Store-Nr."),
            L(350, 245, "4711"),
            L(350, 260, "RG-Nummer"), L(450, 260, "Rechnungsdatum"),
            L(350, 275, "1234567"), L(450, 275, "15.03.2024"),
            L(51, 295, "Lieferanschrift"),
            L(51, 310, "Burger Store Filiale 7"),
            L(51, 325, "Bahnhofstr. 9"),
            L(51, 340, "D 65432 Musterdorf"),
            L(51, 370, "Summen"),
            L(51, 385, "Summe Warenwert netto"), L(510, 385, "100,00"),
            L(51, 400, "Total Netto"), L(510, 400, "100,00"),
            L(51, 415, "MwSt."), L(510, 415, "19,00"),
            L(51, 430, "Total Euro Brutto"), L(510, 430, "119,00"),
            L(51, 445, "Zahlbar"),
            L(51, 460, "Bankverbindung"),
            L(51, 475, "Zahlbar innerhalb von 10 Tagen"),
            L(51, 490, "ohne Abzug"),
            L(51, 520, "Kontensummen Warenwert Nebenkosten"),
            L(51, 535, "Waren- DATEV- Netto"),
            L(51, 550, "bezeichnung Konto Betrag"),
            L(51, 565, "Food"), L(155, 565, "4400"), L(200, 565, "100,00"), L(250, 565, "19%"), L(285, 565, "19,00"), L(550, 565, "100,00"),
            L(51, 580, "Gesamt"), L(200, 580, "100,00"), L(285, 580, "19,00"), L(550, 580, "100,00"),
            L(51, 595, "Summe")}))

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("1234567", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 15), head.InvoiceDate)
        Xunit.Assert.Equal(119D, head.TotalInvoiceAmount)
        Dim assignment = data.tabAccountAssignments.Single()
        Xunit.Assert.Equal(4400, assignment.AccountNo)
        Xunit.Assert.Equal("Food", assignment.GoodsDescription)
        Xunit.Assert.Equal(100D, assignment.AmountNet)
    End Sub

    <Xunit.Fact>
    Public Sub TwoDirect_InvoiceIsImported()
        Dim data = Import("TwoDirect", PdfTestHelper.WritePdf("2direct.pdf", {
            L(70, 40, "2direct GmbH - Musterweg 1 - 12345 Musterstadt"),
            L(350, 60, "Id.-Nr. DE123456789"),
            L(70, 80, "Burger Store GmbH"),
            L(70, 95, "Filiale 12"),
            L(70, 110, "z.Hd. Buchhaltung"),
            L(70, 125, "Einkauf"),
            L(70, 140, "Hauptstr. 5"),
            L(70, 155, "D 54321 Beispielstadt"),
            L(70, 200, "Rechnung / invoice 4711"),
            L(350, 230, "Rechnungsdatum 12.03.2024"),
            L(350, 245, "Lieferdatum 11.03.2024"),
            L(70, 270, "P Art. Nr. Bezeichnung / Description Menge EUR/Stk. Gesamt"),
            L(70, 285, "1"), L(85, 285, "A100"), L(135, 285, "Pommes"), L(360, 285, "10"), L(430, 285, "2,50"), L(520, 285, "25,00"),
            L(70, 320, "Summe Netto"), L(520, 320, "25,00"),
            L(70, 335, "MwSt."), L(220, 335, "19%"), L(520, 335, "4,75"),
            L(70, 350, "Endsumme"), L(520, 350, "29,75"),
            L(70, 380, "Zahlungsbedingung 14 Tage netto")}))

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("4711", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 3, 12), head.InvoiceDate)
        Xunit.Assert.Equal(29.75D, head.TotalInvoiceAmount)
        Xunit.Assert.Equal("Pommes", data.tabInvoiceItems(0).ArticleDescription)
        Xunit.Assert.Equal(25D, data.tabInvoiceItems(0).TotalPriceNet)
    End Sub

    <Xunit.Fact>
    Public Sub Telekom2_InvoiceWithoutPageHeaderIsImported()
        Dim data = Import("Telekom2", WritePdf("telekom2.pdf", 595, 9, True,
            L(40, 40, "Telekom"),
            L(40, 70, "Burger Store GmbH"), L(350, 70, "Ihre Rechnung für März 2024"),
            L(40, 85, "Herrn Max Muster"),
            L(40, 100, "Hauptstr. 5"),
            L(40, 115, "54321 Beispielstadt"),
            L(40, 140, "Guten Tag"),
            L(350, 160, "Datum 05.04.2024"),
            L(350, 175, "Rechnungsnummer 1234 5678 90"),
            L(40, 200, "Summe der Beträge ohne USt. 19 % 100,00 EUR"),
            L(40, 215, "zzgl. USt. 19 % auf 100,00 EUR 19,00 EUR"),
            L(40, 240, "Den Betrag buchen wir ab heute ab."),
            L(40, 255, "Bitte beachten Sie"),
            L(40, 270, "Betrag"),
            L(40, 285, "119,00 EUR"),
            L(40, 320, "Datum / Zeitraum Nettobetrag"),
            L(40, 335, "1"), L(110, 335, "Grundpreis Mobilfunk"), L(515, 335, "80,00"),
            L(40, 350, "2"), L(110, 350, "Verbindungen"), L(515, 350, "20,00"),
            L(40, 375, "Summe Leistungen der Telekom Deutschland GmbH"),
            L(40, 760, "TELEKOM DEUTSCHLAND GMBH"),
            L(40, 775, "Hausanschrift: Landgrabenweg 151, 53227 Bonn | Postanschrift: 53171 Bonn | Internet: www.telekom.de"),
            L(40, 790, "USt-IdNr.: DE123456789, WEEE-Reg.-Nr. DE 123"),
            L(40, 805, "Konto: IBAN DE12 3456 7890 1234 5678 90")))

        Dim head = data.tabZUSA(0)
        Xunit.Assert.Equal("1234567890", head.InvoiceNo)
        Xunit.Assert.Equal(New Date(2024, 4, 5), head.InvoiceDate)
        Xunit.Assert.Equal(119D, head.TotalInvoiceAmount)
        Xunit.Assert.Equal("Grundpreis Mobilfunk", data.tabInvoiceItems(0).ArticleDescription)
        Xunit.Assert.Equal(80D, data.tabInvoiceItems(0).TotalPriceNet)
    End Sub

End Class
