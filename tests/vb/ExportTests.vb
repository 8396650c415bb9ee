Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports Xunit

''' <summary>
''' 005 exports: the writers of every export kind called as ExportBookings calls them (MandateExports.*Export.Export),
''' that is before the billing check, on a mandate with two booked made-up invoices; the full ExportBookings, where ELO runs
''' through (it has no billing) and a DATEV export meets the refused licence, which removes its files.
''' </summary>
Public Class ExportTests

    Private Shared ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)

    ''' <summary>Runs one export scenario in the program's AppDomain; returns the mandate's base folder and what it saw.</summary>
    Private Shared Function Export(scenario As String) As (Root As String, Outcome As String)
        Using scenarios As New ProgramScenarios()
            Dim result As String() = scenarios.CreateRunner(Of ExportRunner)().Run(scenario)
            Return (result(0), result(1))
        End Using
    End Function

    Private Shared Function Only(folder As String, pattern As String) As String
        Return Assert.Single(Directory.GetFiles(folder, pattern))
    End Function

    Private Shared Function ZipEntries(package As String) As String()
        Using zip = ZipFile.OpenRead(package)
            Return zip.Entries.Select(Function(e) e.FullName).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
        End Using
    End Function

    Private Shared Function ZipXml(package As String, entry As String) As XElement
        Using zip = ZipFile.OpenRead(package)
            Using stream = zip.GetEntry(entry).Open()
                Return XDocument.Load(stream).Root
            End Using
        End Using
    End Function

    <Fact>
    Public Sub Datev2015_FilesHoldHeaderAndOneRowPerBookingAndTheCreditor()
        Dim run = Export("Datev2015Files")
        Try
            Assert.Equal("status=2,2", run.Outcome)
            Dim folder = Path.Combine(run.Root, "Export")
            Dim bookings = File.ReadAllLines(Only(folder, "EXTF_4711_01032024_31032024_*.csv"), Ansi)
            Assert.StartsWith("""EXTF"";700;21;""Buchungsstapel"";9;", bookings(0))
            Assert.Contains(";1234;4711;20240101;4;20240301;20240331;""EM3_ER_01032024_31032024"";", bookings(0))
            Assert.StartsWith("Umsatz (ohne Soll/Haben-Kz);Soll/Haben-Kennzeichen;WKZ Umsatz;", bookings(1))
            Assert.Equal(4, bookings.Length)
            Assert.StartsWith("119,00;""H"";""EUR"";;;"""";70001;3400;""9"";0503;""RE-4711"";"""";;""Müller Großhandel RE-4711"";", bookings(2))
            Assert.Contains(";""BEDI """"", bookings(2))
            Assert.Contains("""Info - Originalbeleg"";""RE-4711.pdf""", bookings(2))
            Assert.Contains(";""100"";", bookings(2))
            Assert.StartsWith("53,50;""H"";""EUR"";;;"""";70001;3300;""8"";1203;""RE-4712"";", bookings(3))
            Dim creditors = File.ReadAllLines(Only(folder, "EXTF_Kreditorenstammdaten_4711_20240101_*.csv"), Ansi)
            Assert.StartsWith("""EXTF"";700;16;""Debitoren/Kreditoren"";5;", creditors(0))
            Assert.Equal(3, creditors.Length)
            Assert.StartsWith("70001;""Müller Großhandel"";"""";"""";"""";"""";"""";""Müller Großhand"";""DE"";""123456789"";", creditors(2))
            Assert.Equal(2, Directory.GetFiles(Path.Combine(run.Root, "Archiv", "Datev_Rewe_Exportdateien")).Length)
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub Datev2015_BookingsOfAFormatThatDoesNotMergeCarryTheChosenDocumentLink()
        Dim run = Export("Datev2015Unmerged")
        Try
            Dim guids = run.Outcome.Split("|"c)
            Assert.Equal("status=2,2", guids(0))
            Dim bookings = File.ReadAllLines(Only(Path.Combine(run.Root, "Export"), "EXTF_4711_*.csv"), Ansi)
            Assert.Contains(";""BEDI """"" & guids(1) & """"""";", bookings(2))
            Assert.Contains(";""BEDI """"" & guids(2) & """"""";", bookings(3))
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub Datev2015_UploadStartsKrStapVFromTheDatevFolderWithEveryFile()
        ' Both folders hold a space, as under a standard program files folder.
        Dim run = Export("Datev2015Upload")
        Try
            Assert.Equal("status=2,2;fibu=2", run.Outcome)
            Dim folder = Path.Combine(run.Root, "Export Dateien")
            Dim bookingFile = Path.GetFileName(Only(folder, "EXTF_4711_*.csv"))
            Dim creditorFile = Path.GetFileName(Only(folder, "EXTF_Kreditorenstammdaten_*.csv"))
            Dim log = File.ReadAllText(Path.Combine(run.Root, "DATEV Programme", "KrStapV.log"))
            Assert.Contains("files (-d): " & creditorFile, log)
            Assert.Contains("files (-d): " & bookingFile, log)
            Assert.Contains("export folder (-p): " & folder, log)
            Assert.Contains("protocol folder (-l): " & folder & Environment.NewLine, log)
            Dim protocol = File.ReadAllText(Path.Combine(folder, "KRSVPROT.HTM"), Ansi)
            Assert.Contains(bookingFile & "</td></tr>" & Environment.NewLine & "<tr><td>wurde verarbeitet", protocol)
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Theory>
    <InlineData("Datev2018Zip")>
    <InlineData("Datev2015ZipAgain")>
    <InlineData("Datev2018ZipAgain")>
    Public Sub Datev_ZipHoldsBookingAndCreditorFilesAndReplacesTheZipOfAnEarlierExportOfTheSamePeriods(scenario As String)
        Dim run = Export(scenario)
        Try
            Assert.Equal("status=2,2", run.Outcome)
            Dim folder = Path.Combine(run.Root, "Export")
            Dim bookingFile = Path.GetFileName(Only(folder, "EXTF_4711_01032024_31032024_*.csv"))
            Dim creditorFile = Path.GetFileName(Only(folder, "EXTF_Kreditorenstammdaten_*.csv"))
            Assert.Equal({bookingFile, creditorFile}, ZipEntries(Path.Combine(folder, "4711_032024_032024.zip")))
            Assert.StartsWith("119,00;""H"";""EUR"";;;"""";70001;3400;", File.ReadAllLines(Path.Combine(folder, bookingFile), Ansi)(2))
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub DocumentPackage3_ZipHoldsInvoiceXmlsVouchersAndDocument()
        Dim run = Export("DocumentPackage3")
        Try
            Assert.Equal("status=2,2", run.Outcome)
            Dim package = Only(Path.Combine(run.Root, "Export", "Zielverzeichnis"), "DatevDocumentPackage_4711_05032024_12032024_*.zip")
            Assert.Equal({"RE-4711.pdf", "RE-4712.pdf", "Rechnung_0.xml", "Rechnung_1.xml", "document.xml"}, ZipEntries(package))
            Dim doc As XNamespace = "http://xml.datev.de/bedi/tps/document/v03.0"
            Dim archive = ZipXml(package, "document.xml")
            Assert.Equal("3.0", archive.Attribute("version").Value)
            Assert.Equal("4711", archive.Element(doc + "header").Element(doc + "clientNumber").Value)
            Dim inv As XNamespace = "http://xml.datev.de/bedi/tps/invoice/v030"
            Dim invoice = ZipXml(package, "Rechnung_0.xml")
            Assert.Equal("RE-4711", invoice.Element(inv + "invoice_info").Attribute("invoice_id").Value)
            Assert.Equal("70001", invoice.Element(inv + "supplier_party").Element(inv + "booking_info_bp").Attribute("bp_account_no").Value)
            Assert.Equal("3400", invoice.Element(inv + "invoice_item_list").Element(inv + "accounting_info").Attribute("account_no").Value)
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub DocumentPackage5_ZipHoldsIncomingInvoicesVouchersAndDocument()
        Dim run = Export("DocumentPackage5")
        Try
            Assert.Equal("status=2,2", run.Outcome)
            Dim package = Only(Path.Combine(run.Root, "Export", "Zielverzeichnis"), "DatevDocumentPackage5_4711_05032024_12032024_*.zip")
            Assert.Equal({"RE-4711.pdf", "RE-4712.pdf", "Rechnung_0.xml", "Rechnung_1.xml", "document.xml"}, ZipEntries(package))
            Dim doc As XNamespace = "http://xml.datev.de/bedi/tps/document/v05.0"
            Dim archive = ZipXml(package, "document.xml")
            Assert.Equal("5.0", archive.Attribute("version").Value)
            Dim invoiceExtension = archive.Element(doc + "content").Elements(doc + "document").First().Elements(doc + "extension").First()
            Assert.Equal("Incoming", invoiceExtension.Element(doc + "property").Attribute("value").Value)
            Dim inv As XNamespace = "http://xml.datev.de/bedi/tps/invoice/v050"
            Dim invoice = ZipXml(package, "Rechnung_1.xml")
            Assert.Equal("RE-4712", invoice.Element(inv + "invoice_info").Attribute("invoice_id").Value)
            Assert.Equal("53.50", invoice.Element(inv + "total_amount").Attribute("total_gross_amount_excluding_third-party_collection").Value)
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub DocumentPackages_OfAPdfLayoutInvoiceHoldItsTaxLine()
        ' A PDF layout's (008 InvoiceParser) total row without a tax rate must not be taken as a tax line (message 259).
        Dim run = Export("PdfLayoutPackages")
        Try
            Assert.Equal("status=2", run.Outcome)
            For Each version In {("DatevDocumentPackage_", "v030"), ("DatevDocumentPackage5_", "v050")}
                Dim inv As XNamespace = "http://xml.datev.de/bedi/tps/invoice/" & version.Item2
                Dim taxLine = Assert.Single(ZipXml(Only(Path.Combine(run.Root, "Export", "Zielverzeichnis"), version.Item1 & "4711_*.zip"), "Rechnung_0.xml").Descendants(inv + "tax_line"))
                Assert.Equal({"19.00", "119.00"}, {taxLine.Attribute("tax").Value, taxLine.Attribute("gross_price_line_amount").Value})
            Next
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub Elo_RunsThroughExportBookingsWithVoucherAndIndexXml()
        Dim run = Export("EloThroughExportBookings")
        Try
            Assert.Equal("exported=2;billing=0", run.Outcome)
            Dim folder = Path.Combine(run.Root, "ELO")
            Dim pdf = Only(folder, "RE-4711_*.pdf")
            Assert.Equal("%PDF RE-4711", File.ReadAllText(pdf))
            Dim index = XDocument.Parse(File.ReadAllText(Path.ChangeExtension(pdf, ".xml"), Encoding.GetEncoding("iso-8859-1"))).Root.Element("obj")
            Assert.Equal("Rechnung Müller Großhandel - RE-4711", index.Element("desc").Attribute("value").Value)
            Dim indexValue = Function(name As String) index.Element("indexlist").Elements("index").Single(Function(e) e.Attribute("name").Value = name).Attribute("value").Value
            Assert.Equal("4711", indexValue("COMPANY_CODE"))
            Assert.Equal("119,00", indexValue("ACCOUNTING_TOTAL_AMOUNT"))
            Assert.Equal("70001", indexValue("VENDOR_NO"))
            Assert.Equal({"100", "119,00"}, index.Element("map").Elements("data").Select(Function(e) e.Attribute("value").Value).ToArray())
            Assert.Equal("[¶Eingangsrechnungen¶2024¶03¶05]", index.Element("destlist").Element("destination").Attribute("value").Value)
            Assert.Equal(Path.GetFileName(pdf), index.Element("docfile").Attribute("name").Value)
            Assert.Single(Directory.GetFiles(folder, "RE-4712_*.xml"))
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub Datev2018_ForeignCurrencyBookingKeepsItsEuroAmountAsBaseAmount()
        Dim run = Export("Datev2018ForeignCurrency")
        Try
            Assert.Equal("status=2,2", run.Outcome)
            Dim bookings = File.ReadAllLines(Only(Path.Combine(run.Root, "Export"), "EXTF_4711_*.csv"), Ansi)
            Assert.StartsWith("130,00;""H"";""USD"";1,092437;119,00;""EUR"";70001;3400;", bookings(2))
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub Elo_IndexXmlHoldsNamesWithAmpersandAndBrackets()
        Dim run = Export("EloSpecialCharacters")
        Try
            Assert.Equal("exported=2", run.Outcome)
            Dim folder = Path.Combine(run.Root, "ELO")
            Dim pdf = Only(folder, "RE-4711 & Co_*.pdf")
            Dim index = XDocument.Parse(File.ReadAllText(Path.ChangeExtension(pdf, ".xml"), Encoding.GetEncoding("iso-8859-1"))).Root.Element("obj")
            Assert.Equal("Rechnung Müller & Söhne - RE<4711>", index.Element("desc").Attribute("value").Value)
            Assert.Equal("RE<4711>", index.Element("indexlist").Elements("index").Single(Function(e) e.Attribute("name").Value = "ACCOUNTING_NUMBER").Attribute("value").Value)
            Assert.Equal("K&M", index.Element("map").Elements("data").First().Attribute("value").Value)
            Assert.Equal("[¶Rechnungen & Gutschriften¶2024¶03¶05]", index.Element("destlist").Element("destination").Attribute("value").Value)
            Assert.Equal(Path.GetFileName(pdf), index.Element("docfile").Attribute("name").Value)
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub ExportBookings_LicenceRefusedByBillingRemovesTheBookingFilesAndTheirZip()
        Dim run = Export("RefusedLicence")
        Try
            Assert.Equal("NoLicInfoAvailableException;billing=0", run.Outcome)
            Assert.Empty(Directory.GetFiles(Path.Combine(run.Root, "Export"), "EXTF_4711_*.csv"))
            Assert.Empty(Directory.GetFiles(Path.Combine(run.Root, "Export"), "*.zip"))
        Finally
            Directory.Delete(run.Root, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs in an AppDomain based on the test folder (the program reads its files from its own folder) under the German
    ''' culture the program runs with: a new data folder through the program's registry key, mandate 4711 with creditor
    ''' 70001 and two booked invoices of March 2024 (RE-4711 119,00 at 19 %, RE-4712 53,50 at 7 %) with their voucher PDFs
    ''' and addresses, and the export the scenario names. Returns the mandate's base folder and a short outcome.
    ''' </summary>
    Public Class ExportRunner
        Inherits MarshalByRefObject

        Public Function Run(scenario As String) As String()
            Dim root = Path.Combine(Path.GetTempPath(), "em3-export-" & Guid.NewGuid().ToString("N"))
            Dim before = ProgramScenarioRunner.SetDataPath(Path.Combine(root, "Daten"))
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                Using converter As New EM3App.Converter()
                    converter.Init()
                    Dim session = NewMandate(converter, root)
                    Dim invoices = session.InvoiceDataSet.tabZUSA.ToList()
                    Dim sum = invoices.Sum(Function(i) i.TotalInvoiceAmount)
                    Dim exports = session.MandateExports
                    Dim exportFolder = Path.Combine(root, "Export")
                    Select Case scenario
                        Case "Datev2015Files"
                            exports.DatevFormat2015Export.Export(AddDatev2015(session, 0, exportFolder), invoices, sum)
                        Case "Datev2015Unmerged"
                            ' The invoices' format writes each booking as it is, without merging.
                            converter.DataSet.tabInvoiceFormats.Single(Function(f) f.InvoiceFormatIxnoviaID = invoices(0).InvoiceTypeIxnoviaID).MergeBookings = False
                            exports.DatevFormat2015Export.Export(AddDatev2015(session, 0, exportFolder), invoices, sum)
                            Return {root, Status(invoices) & "|" & invoices(0).InvoiceGUID & "|" & invoices(1).InvoiceGUID}
                        Case "Datev2015Upload"
                            Dim datevFolder = Directory.CreateDirectory(Path.Combine(root, "DATEV Programme")).FullName
                            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "KrStapV.exe"), Path.Combine(datevFolder, "KrStapV.exe"))
                            converter.GeneralSettings.GeneralSettingsRow.DatevAutoImportProgrammPath = datevFolder
                            exports.DatevFormat2015Export.Export(AddDatev2015(session, 1, Path.Combine(root, "Export Dateien")), invoices, sum)
                            Return {root, Status(invoices) & ";fibu=" & invoices.Where(Function(i) i.FibuEntryDate > Date.MinValue).Count()}
                        Case "Datev2018Zip"
                            exports.DatevFormat2018Export.Export(AddDatev2018(session, 2, exportFolder), invoices, sum)
                        Case "Datev2015ZipAgain", "Datev2018ZipAgain"
                            ' A zip of an earlier export of March 2024 lies in the export folder.
                            Dim exportID = If(scenario.StartsWith("Datev2015"), AddDatev2015(session, 2, exportFolder), AddDatev2018(session, 2, exportFolder))
                            File.WriteAllText(Path.Combine(exportFolder, "4711_032024_032024.zip"), "")
                            If scenario.StartsWith("Datev2015") Then
                                exports.DatevFormat2015Export.Export(exportID, invoices, sum)
                            Else
                                exports.DatevFormat2018Export.Export(exportID, invoices, sum)
                            End If
                        Case "DocumentPackage3"
                            Dim export = session.DataSet.tabMandateExports.AddtabMandateExportsRow("DATEV Unternehmen online", 1, "", True)
                            session.DataSet.tabDatevDocumentPackageExport.AddtabDatevDocumentPackageExportRow(export, exportFolder, "Filiale Nord", "Hauptstr. 1", "20095", "Hamburg", False, False)
                            exports.DatevDocumentPackageExport.Export(export.ExportID, invoices, sum)
                        Case "DocumentPackage5"
                            Dim export = session.DataSet.tabMandateExports.AddtabMandateExportsRow("DATEV Unternehmen online 5", 4, "", True)
                            session.DataSet.tabDatevDocumentPackage5Export.AddtabDatevDocumentPackage5ExportRow(export, exportFolder, "Filiale Nord", "Hauptstr. 1", "20095", "Hamburg", False, False)
                            exports.DatevDocumentPackage5Export.Export(export.ExportID, invoices, sum)
                        Case "PdfLayoutPackages"
                            ' A Burger King invoice (PDF layout) from a folder import, booked by the format's default rule.
                            Dim inbox = Directory.CreateDirectory(Path.Combine(root, "Eingang")).FullName
                            ImportScenarioRunner.WriteInvoice(inbox, "RE-4713")
                            Directory.CreateDirectory(session.MandateSettings.WorkPath)
                            session.DataSet.tabDirectoryImportSettings.AddtabDirectoryImportSettingsRow(session.DataSet.tabMandateImports.AddtabMandateImportsRow("Eingang", 2, "", True), inbox)
                            session.DataSet.tabCreditors.AddtabCreditorsRow("Burger King Europe GmbH", 70002, "", 0, "")
                            session.MandateZusa.ExecuteAllImports()
                            Dim burgerKing = session.InvoiceDataSet.tabZUSA.Where(Function(i) i.InvoiceNo = "RE-4713").ToList()
                            converter.DataSet.tabGlobalBookingRules.AddtabGlobalBookingRulesRow("Standard", 0, 0, "", "<Kreditorname>", "", False, burgerKing(0).InvoiceTypeIxnoviaID, 1, 2024,
                                                                                                0, Date.Today, "", 1, "", True, True, -1, True, "<Kreditornummer>", "3400")
                            Dim export3 = session.DataSet.tabMandateExports.AddtabMandateExportsRow("DATEV Unternehmen online", 1, "", True)
                            session.DataSet.tabDatevDocumentPackageExport.AddtabDatevDocumentPackageExportRow(export3, exportFolder, "Filiale Nord", "Hauptstr. 1", "20095", "Hamburg", False, False)
                            Dim export5 = session.DataSet.tabMandateExports.AddtabMandateExportsRow("DATEV Unternehmen online 5", 4, "", True)
                            session.DataSet.tabDatevDocumentPackage5Export.AddtabDatevDocumentPackage5ExportRow(export5, exportFolder, "Filiale Nord", "Hauptstr. 1", "20095", "Hamburg", False, False)
                            session.MandateZusa.BookInvoices({burgerKing(0).InvoiceID}.ToList())
                            exports.DatevDocumentPackageExport.Export(export3.ExportID, burgerKing, 119D)
                            exports.DatevDocumentPackage5Export.Export(export5.ExportID, burgerKing, 119D)
                            Return {root, Status(burgerKing)}
                        Case "EloThroughExportBookings"
                            Dim export = session.DataSet.tabMandateExports.AddtabMandateExportsRow("ELO", 5, "", True)
                            session.DataSet.tabEloExport.AddtabEloExportRow(export, Path.Combine(root, "ELO"), "¶Eingangsrechnungen¶")
                            Dim result = session.MandateZusa.ExportBookings(invoices.Select(Function(i) i.InvoiceID).ToList())
                            Return {root, "exported=" & result.ExportedInvoiceCount & ";billing=" & session.DataSet.tabExportLog.Count}
                        Case "Datev2018ForeignCurrency"
                            ' RE-4711's booking edited to 130,00 USD at 1,092437, its euro amount kept at 119,00.
                            With session.DataSet.tabDatevBookingSets.Single(Function(b) b.InvoiceID = invoices(0).InvoiceID)
                                .Currency = "USD"
                                .ForeignCurrencyAmount = 130D
                                .CurrencyExchangeRate = 1.092437D
                            End With
                            exports.DatevFormat2018Export.Export(AddDatev2018(session, 2, exportFolder), invoices, sum)
                        Case "EloSpecialCharacters"
                            Dim export = session.DataSet.tabMandateExports.AddtabMandateExportsRow("ELO", 5, "", True)
                            session.DataSet.tabEloExport.AddtabEloExportRow(export, Path.Combine(root, "ELO"), "¶Rechnungen & Gutschriften¶")
                            invoices(0).CreditorName = "Müller & Söhne"
                            invoices(0).InvoiceNo = "RE<4711>"
                            session.DataSet.tabDatevBookingSets.Single(Function(b) b.InvoiceID = invoices(0).InvoiceID).CostCenter = "K&M"
                            Dim vouchers = Path.Combine(session.MandateSettings.ArchivePath, "Vouchers", "2024-03")
                            File.Move(Path.Combine(vouchers, "RE-4711.pdf"), Path.Combine(vouchers, "RE-4711 & Co.pdf"))
                            For Each voucher In session.InvoiceDataSet.tabVoucherFiles.Where(Function(v) v.InvoiceID = invoices(0).InvoiceID)
                                voucher.VoucherFileName = "RE-4711 & Co.pdf"
                            Next
                            Return {root, "exported=" & exports.EloExport.Export(export.ExportID, invoices).ExportedInvoiceCount}
                        Case "RefusedLicence"
                            AddDatev2018(session, 2, exportFolder)
                            Try
                                session.MandateZusa.ExportBookings(invoices.Select(Function(i) i.InvoiceID).ToList())
                                Return {root, "exported"}
                            Catch ex As Exception
                                Return {root, ex.GetType().Name & ";billing=" & session.DataSet.tabExportLog.Count}
                            End Try
                    End Select
                    Return {root, Status(invoices)}
                End Using
            Catch ex As Exception
                Return {root, ex.ToString()}
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
                ProgramScenarioRunner.SetDataPath(before)
            End Try
        End Function

        Private Shared Function Status(invoices As List(Of Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow)) As String
            Return "status=" & String.Join(",", invoices.Select(Function(i) i.Status))
        End Function

        Private Shared Function AddDatev2015(session As EM3App.Session, mode As Integer, folder As String) As Integer
            Dim export = session.DataSet.tabMandateExports.AddtabMandateExportsRow("DATEV 2015", 0, "", True)
            session.DataSet.tabDatevFormat2015Export.AddtabDatevFormat2015ExportRow(export, EM3App.DatevDocumentLinkTypes.Als_Beleglink, mode, folder, False, False)
            Directory.CreateDirectory(folder)
            Return export.ExportID
        End Function

        Private Shared Function AddDatev2018(session As EM3App.Session, mode As Integer, folder As String) As Integer
            Dim export = session.DataSet.tabMandateExports.AddtabMandateExportsRow("DATEV 2018", 2, "", True)
            session.DataSet.tabDatevFormat2018Export.AddtabDatevFormat2018ExportRow(export, EM3App.DatevDocumentLinkTypes.Nicht_übernehmen, mode, folder, False, False)
            Directory.CreateDirectory(folder)
            Return export.ExportID
        End Function

        ''' <summary>Mandate 4711 with creditor 70001 and two invoices as the import and the booking leave them.</summary>
        Friend Shared Function NewMandate(converter As EM3App.Converter, root As String) As EM3App.Session
            converter.DataSet.tabMandateList.AddtabMandateListRow(1, 4711, "Filiale Nord")
            converter.CreateNewSession(1)
            Dim session = converter.Session
            With session.MandateSettings.MandateSettingsRow
                .BasePath = root
                .MandateNo = 4711
                .DatevAdviserNo = 1234
                .ImpersonalAccountsLength = 4
                .FiscalYearMonth = 1
                .FiscalYearDay = 1
            End With
            Dim formatID = converter.DataSet.tabInvoiceFormats.GroupBy(Function(f) f.InvoiceFormatIxnoviaID).First(Function(g) g.Count() = 1).Key
            Dim creditor = session.DataSet.tabCreditors.AddtabCreditorsRow("Müller Großhandel", 70001, "DE123456789", 10001, "")
            Dim voucherFolder = Directory.CreateDirectory(Path.Combine(session.MandateSettings.ArchivePath, "Vouchers", "2024-03")).FullName
            For Each item In {("RE-4711", New Date(2024, 3, 5), 119.00D, 3400, 9, 19D, "100"), ("RE-4712", New Date(2024, 3, 12), 53.5D, 3300, 8, 7D, "")}
                Dim invoice = session.InvoiceDataSet.tabZUSA.AddtabZUSARow(Guid.NewGuid().ToString(), formatID, creditor.CreditorID, 1, 1,
                                                                         "Die Rechnung wurde korrekt verbucht." & vbCrLf & "Die verbuchte Rechnung wurde noch nicht exportiert.",
                                                                         Date.Today, Date.MinValue, New Date(2024, 3, 1), Date.MinValue, "", item.Item3, "12", item.Item1, item.Item2,
                                                                         1, "", "de", Global.EM3.V2.Base.VoucherType.Rechnung.ID, "", 1, "", False, False, True, "Müller Großhandel", "2024-03")
                File.WriteAllText(Path.Combine(voucherFolder, item.Item1 & ".pdf"), "%PDF " & item.Item1)
                session.InvoiceDataSet.tabVoucherFiles.AddtabVoucherFilesRow(invoice, 0, item.Item1 & ".pdf")
                session.InvoiceDataSet.tabVoucherFiles.AddtabVoucherFilesRow(invoice, 1, item.Item1 & ".pdf")
                session.InvoiceDataSet.tabAddresses.AddtabAddressesRow(invoice, Global.EM3.V2.Base.AddressType.InvoiceAddress.ID, "Filiale Nord", "", "Hauptstr. 1", "", "20095", "Hamburg", "", "", "", "", "", "", "", 0, "")
                session.InvoiceDataSet.tabAddresses.AddtabAddressesRow(invoice, Global.EM3.V2.Base.AddressType.SenderAddress.ID, "Müller Großhandel", "", "Lagerweg 2", "", "10115", "Berlin", "", "", "", "", "", "", "DE123456789", 70001, "")
                Dim total = session.InvoiceDataSet.tabSumAmounts.AddtabSumAmountsRow(invoice, 0, 1, "Summe " & item.Item6 & " %", 1, 1, item.Item6,
                                                                                   System.Math.Round(item.Item3 / (1 + item.Item6 / 100), 2), item.Item3 - System.Math.Round(item.Item3 / (1 + item.Item6 / 100), 2), item.Item3)
                ' The booking set as BookingSetWriter writes it for the invoice's total at one tax rate: creditor account,
                ' expense account, amount without sign and H.
                session.DataSet.tabDatevBookingSets.AddtabDatevBookingSetsRow(invoice.InvoiceID, "", 70001, item.Item4, item.Item5, item.Item7, "", "Müller Großhandel " & item.Item1, "",
                                                                              item.Item1, "", item.Item2, Nothing, New Date(2024, 3, 1), item.Item3, "H", item.Item6, "EUR", 0D, 0D, "", 0,
                                                                              "tabSumAmounts", total.SumAmountID, 1, True, False, -1, "", "")
            Next
            Return session
        End Function
    End Class

End Class
