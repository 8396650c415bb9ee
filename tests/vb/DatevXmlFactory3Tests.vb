''' <summary>The DATEV XML document package 3.0 (004) as the program's DatevDocumentPackageWriter fills it:
''' supplier invoices of type Beleginfo, voucher types Bestellung (invoice) and Rechnungskorrektur (credit note).</summary>
Public Class DatevXmlFactory3Tests

    Private Shared ReadOnly DocNs As XNamespace = "http://xml.datev.de/bedi/tps/document/v03.0"
    Private Shared ReadOnly InvNs As XNamespace = "http://xml.datev.de/bedi/tps/invoice/v030"
    Private Shared ReadOnly XsiType As XName = XNamespace.Get("http://www.w3.org/2001/XMLSchema-instance") + "type"

    Private Shared Function NewInvoice(no As String, type As Factory3.FactoryInvoice.HeaderInfo.InvoiceType,
                                       itemGross As Decimal, totalGross As Decimal, voucher As String, Optional itemNet As Decimal = 0D,
                                       Optional quantity As Decimal = 1D, Optional compress As Boolean = False) As Factory3.FactoryInvoice
        Dim header As New Factory3.FactoryInvoice.HeaderInfo(no, New Date(2026, 6, 1), type, New Date(2026, 5, 31))
        Dim taxLine As New Factory3.FactoryInvoice.TaxLine(19D) With {.GrossAmount = totalGross}
        Dim total As New Factory3.FactoryInvoice.TotalAmount(New List(Of Factory3.FactoryInvoice.TaxLine) From {taxLine}, totalGross, "EUR")
        Dim footer As New Factory3.FactoryInvoice.FooterInfo(New List(Of Factory3.FactoryInvoice.TotalAmount) From {total})
        Dim supplier As New Factory3.FactoryInvoice.SupplierParty("Lieferant GmbH", "10115", "Berlin") With {.AccountNo = 70001, .VatID = "DE123456789"}
        Dim line As New Factory3.FactoryInvoice.PriceLineAmount(19D) With {.GrossAmount = itemGross, .NetAmount = itemNet}
        Dim item As New Factory3.FactoryInvoice.InvoiceItem("Ware", quantity, New List(Of Factory3.FactoryInvoice.PriceLineAmount) From {line})
        item.AccountingInfos = New List(Of Factory3.FactoryInvoice.AccountingInfo) From {
            New Factory3.FactoryInvoice.AccountingInfo("Wareneingang") With {.Account = 3400, .BUCode = 9}}
        Dim invoice As New Factory3.FactoryInvoice(Factory3.FactoryInvoice.InvoiceType.Beleginfo, header, footer,
                                                   New Factory3.FactoryInvoice.InvoiceParty("Filiale 1", "20095", "Hamburg"), supplier,
                                                   New List(Of Factory3.FactoryInvoice.InvoiceItem) From {item}, compress)
        invoice.Files = New List(Of Factory3.FactoryFile) From {New Factory3.FactoryFile(voucher)}
        Return invoice
    End Function

    ''' <summary>Runs a test in its own folders (vouchers, work, target) under the German culture the program
    ''' expects.</summary>
    Private Shared Sub InPackageFolders(test As Action(Of String, String, String))
        Dim root As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "em3-datev3-" & Guid.NewGuid().ToString("N"))).FullName
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            test(IO.Directory.CreateDirectory(IO.Path.Combine(root, "belege")).FullName,
                 IO.Directory.CreateDirectory(IO.Path.Combine(root, "Arbeitsverzeichnis")).FullName,
                 IO.Directory.CreateDirectory(IO.Path.Combine(root, "Zielverzeichnis")).FullName)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            IO.Directory.Delete(root, True)
        End Try
    End Sub

    Private Shared Function NewDocument() As Factory3.FactoryDocument
        Return New Factory3.FactoryDocument(New Factory3.FactoryDocument.GeneratingInfo("020150", "26.6.1"), 1234, 56)
    End Function

    <Xunit.Fact>
    Public Sub PackageHoldsInvoiceCreditNoteVouchersAndTheDocumentNamingThem()
        InPackageFolders(
            Sub(vouchers, work, target)
                Dim r1 = IO.Path.Combine(vouchers, "R1001.pdf") : IO.File.WriteAllText(r1, "%PDF invoice")
                Dim g7 = IO.Path.Combine(vouchers, "GS7.pdf") : IO.File.WriteAllText(g7, "%PDF credit note")
                Dim invoices As New List(Of Factory3.FactoryInvoice) From {
                    NewInvoice("R1001", Factory3.FactoryInvoice.HeaderInfo.InvoiceType.Bestellung, 119D, 119D, r1),
                    NewInvoice("GS7", Factory3.FactoryInvoice.HeaderInfo.InvoiceType.Rechnungskorrektur, -59.5D, -59.5D, g7)}

                Dim result = New Factory3.DatevXMLFactory(NewDocument(), invoices, work, target, "Paket.zip").CreateDatevDocumentPackage()

                Xunit.Assert.Equal(2, result.XMLInvoices)
                Xunit.Assert.Equal(59.5D, result.InvoiceBookingSetSumAmount)
                Using zip = IO.Compression.ZipFile.OpenRead(IO.Path.Combine(target, "Paket.zip"))
                    Xunit.Assert.Equal({"GS7.pdf", "R1001.pdf", "Rechnung_0.xml", "Rechnung_1.xml", "document.xml"},
                                 zip.Entries.Select(Function(e) e.FullName).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
                    Dim read = Function(name As String) XDocument.Load(zip.GetEntry(name).Open())

                    Dim archive = read("document.xml").Root
                    Xunit.Assert.Equal("3.0", archive.@version)
                    Dim documents = archive.Element(DocNs + "content").Elements(DocNs + "document").ToList()
                    Xunit.Assert.Equal(2, documents.Count)
                    Dim extensions = documents(1).Elements(DocNs + "extension").ToList()
                    Xunit.Assert.Equal("Invoice", extensions(0).Attribute(XsiType).Value)
                    Xunit.Assert.Equal("Rechnung_1.xml", extensions(0).@datafile)
                    Xunit.Assert.Equal("Incoming", extensions(0).Element(DocNs + "property").@value)
                    Xunit.Assert.Equal("File", extensions(1).Attribute(XsiType).Value)
                    Xunit.Assert.Equal("GS7.pdf", extensions(1).@name)
                    Xunit.Assert.Equal("Lieferant GmbH GS7", documents(1).Element(DocNs + "keywords").Value)

                    Dim info = Function(name As String) read(name).Root.Element(InvNs + "invoice_info")
                    Xunit.Assert.Equal("Rechnung", info("Rechnung_0.xml").@invoice_type)
                    Xunit.Assert.Equal("Gutschrift/Rechnungskorrektur", info("Rechnung_1.xml").@invoice_type)
                    Dim creditNote = read("Rechnung_1.xml").Root
                    Xunit.Assert.Equal("GS7", creditNote.Element(InvNs + "invoice_info").@invoice_id)
                    Xunit.Assert.Equal("70001", creditNote.Element(InvNs + "supplier_party").Element(InvNs + "booking_info_bp").@bp_account_no)
                    Xunit.Assert.Equal("-59.50", creditNote.Element(InvNs + "invoice_item_list").Element(InvNs + "price_line_amount").@gross_price_line_amount)
                End Using
            End Sub)
    End Sub

    Private Shared Function NewItem(gross As Decimal, ParamArray accounts As Integer()) As Factory3.FactoryInvoice.InvoiceItem
        Dim line As New Factory3.FactoryInvoice.PriceLineAmount(19D) With {.GrossAmount = gross}
        Return New Factory3.FactoryInvoice.InvoiceItem("Ware", 1D, New List(Of Factory3.FactoryInvoice.PriceLineAmount) From {line}) With {
            .AccountingInfos = accounts.Select(Function(a) New Factory3.FactoryInvoice.AccountingInfo("Wareneingang") With {.Account = a, .BUCode = 9, .ExchangeRate = 0.85D}).ToList()}
    End Function

    <Xunit.Fact>
    Public Sub ItemPartlyMatchingACompressedGroupIsExportedAndRatesAndPricesBelowOneAreTaken()
        InPackageFolders(
            Sub(vouchers, work, target)
                Dim voucher = IO.Path.Combine(vouchers, "R3.pdf") : IO.File.WriteAllText(voucher, "%PDF")
                Dim items As New List(Of Factory3.FactoryInvoice.InvoiceItem) From {NewItem(100D, 3400, 4400), NewItem(19D, 3400, 4900), NewItem(10D, 3400, 4400)}
                items(1).NetProductPrice = 0.5D
                Dim taxLine As New Factory3.FactoryInvoice.TaxLine(19D) With {.GrossAmount = 129D}
                Dim total As New Factory3.FactoryInvoice.TotalAmount(New List(Of Factory3.FactoryInvoice.TaxLine) From {taxLine}, 129D, "EUR")
                Dim invoice As New Factory3.FactoryInvoice(Factory3.FactoryInvoice.InvoiceType.Beleginfo,
                                                           New Factory3.FactoryInvoice.HeaderInfo("R3", New Date(2026, 6, 1), Factory3.FactoryInvoice.HeaderInfo.InvoiceType.Bestellung, New Date(2026, 5, 31)),
                                                           New Factory3.FactoryInvoice.FooterInfo(New List(Of Factory3.FactoryInvoice.TotalAmount) From {total}),
                                                           New Factory3.FactoryInvoice.InvoiceParty("Filiale 1", "20095", "Hamburg"),
                                                           New Factory3.FactoryInvoice.SupplierParty("Lieferant GmbH", "10115", "Berlin") With {.AccountNo = 70001, .VatID = "DE123456789"},
                                                           items, True) With {.Files = New List(Of Factory3.FactoryFile) From {New Factory3.FactoryFile(voucher)}}

                Call New Factory3.DatevXMLFactory(NewDocument(), New List(Of Factory3.FactoryInvoice) From {invoice}, work, target, "Paket.zip").CreateDatevDocumentPackage()

                Using zip = IO.Compression.ZipFile.OpenRead(IO.Path.Combine(target, "Paket.zip"))
                    Dim itemList = XDocument.Load(zip.GetEntry("Rechnung_0.xml").Open()).Root.Elements(InvNs + "invoice_item_list").ToList()
                    ' The third item has both bookings of the first and joins its group.
                    Xunit.Assert.Equal({"110.00", "19.00"}, itemList.Select(Function(i) i.Element(InvNs + "price_line_amount").@gross_price_line_amount).ToArray())
                    Xunit.Assert.Equal("0.850000", itemList(0).Element(InvNs + "accounting_info").@exchange_rate)
                End Using
            End Sub)
    End Sub

    <Xunit.Fact>
    Public Sub InvoiceWhosePriceLinesCarryOnlyNetAmountsIsWritten()
        InPackageFolders(
            Sub(vouchers, work, target)
                Dim voucher = IO.Path.Combine(vouchers, "R4.pdf") : IO.File.WriteAllText(voucher, "%PDF")
                Dim invoices As New List(Of Factory3.FactoryInvoice) From {
                    NewInvoice("R4", Factory3.FactoryInvoice.HeaderInfo.InvoiceType.Bestellung, 0D, 0D, voucher, itemNet:=100D)}

                Dim result = New Factory3.DatevXMLFactory(NewDocument(), invoices, work, target, "Paket.zip").CreateDatevDocumentPackage()

                Xunit.Assert.Equal(1, result.XMLInvoices)
                Using zip = IO.Compression.ZipFile.OpenRead(IO.Path.Combine(target, "Paket.zip"))
                    Dim line = XDocument.Load(zip.GetEntry("Rechnung_0.xml").Open()).Root.Element(InvNs + "invoice_item_list").Element(InvNs + "price_line_amount")
                    Xunit.Assert.Equal("100.00", line.@net_price_line_amount)
                    Xunit.Assert.Null(line.@gross_price_line_amount)
                End Using
            End Sub)
    End Sub

    <Xunit.Fact>
    Public Sub SumsAreCheckedAlikeUnderACultureWithDotDecimals()
        InPackageFolders(
            Sub(vouchers, work, target)
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US") ' InPackageFolders restores it
                Dim voucher = IO.Path.Combine(vouchers, "R5.pdf") : IO.File.WriteAllText(voucher, "%PDF")
                Dim invoices As New List(Of Factory3.FactoryInvoice) From {
                    NewInvoice("R5", Factory3.FactoryInvoice.HeaderInfo.InvoiceType.Bestellung, 119.01D, 119D, voucher)}

                Xunit.Assert.Equal(119.01D, New Factory3.DatevXMLFactory(NewDocument(), invoices, work, target, "Paket.zip").CreateDatevDocumentPackage().InvoiceBookingSetSumAmount)
            End Sub)
    End Sub

    <Xunit.Fact>
    Public Sub HalfAUnitIsTakenAndWrittenWithItsLeadingZeroWhenCompressed()
        InPackageFolders(
            Sub(vouchers, work, target)
                Dim voucher = IO.Path.Combine(vouchers, "R6.pdf") : IO.File.WriteAllText(voucher, "%PDF")
                Dim invoices As New List(Of Factory3.FactoryInvoice) From {
                    NewInvoice("R6", Factory3.FactoryInvoice.HeaderInfo.InvoiceType.Bestellung, 59.5D, 59.5D, voucher, quantity:=0.5D, compress:=True)}

                Call New Factory3.DatevXMLFactory(NewDocument(), invoices, work, target, "Paket.zip").CreateDatevDocumentPackage()

                Using zip = IO.Compression.ZipFile.OpenRead(IO.Path.Combine(target, "Paket.zip"))
                    Xunit.Assert.Equal("0.50", XDocument.Load(zip.GetEntry("Rechnung_0.xml").Open()).Root.Element(InvNs + "invoice_item_list").@quantity)
                End Using
            End Sub)
    End Sub

    <Xunit.Fact>
    Public Sub ValidationRefusesEmptyNumberUnknownTypeAndItemsNotMatchingTheTotal()
        InPackageFolders(
            Sub(vouchers, work, target)
                Xunit.Assert.Throws(Of Factory3.DatevXMLFactory.DatevXMLValidationFailedException)(
                    Function() New Factory3.FactoryInvoice.HeaderInfo("", Date.Today, Factory3.FactoryInvoice.HeaderInfo.InvoiceType.Bestellung, Date.Today))
                Xunit.Assert.Throws(Of Factory3.DatevXMLFactory.DatevXMLValidationFailedException)(
                    Function() New Factory3.FactoryInvoice.HeaderInfo("R1", Date.Today, Factory3.FactoryInvoice.HeaderInfo.InvoiceType.Unbekannt, Date.Today))

                Dim voucher = IO.Path.Combine(vouchers, "R2.pdf") : IO.File.WriteAllText(voucher, "%PDF")
                Dim invoices As New List(Of Factory3.FactoryInvoice) From {
                    NewInvoice("R2", Factory3.FactoryInvoice.HeaderInfo.InvoiceType.Bestellung, 100D, 119D, voucher)}
                Dim ex = Xunit.Assert.Throws(Of Factory3.DatevXMLFactory.DatevXMLValidationFailedException)(
                    Function() New Factory3.DatevXMLFactory(NewDocument(), invoices, work, target, "Paket.zip").CreateDatevDocumentPackage())
                Xunit.Assert.Contains("weicht mehr als 2 Cent", ex.Message)
                Xunit.Assert.False(IO.File.Exists(IO.Path.Combine(target, "Paket.zip")))
            End Sub)
    End Sub

End Class
