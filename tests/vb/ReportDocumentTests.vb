''' <summary>
''' The invoice overview ("Rechnungsübersicht") as PDF: ProtocolWriter of a mandate's invoice list builds a
''' TextDocument (Ixnovia.Report.Document) that TextDocumentToPdf writes over PDFsharp; read back with PdfPig.
''' </summary>
Public Class ReportDocumentTests

    Private Shared Function NewOverview(rowCount As Integer) As Ixnovia.Report.Document.TextDocument
        Dim doc As New Ixnovia.Report.Document.TextDocument("EM3 - Rechnungsübersicht für den Zeitraum März 2024")
        doc.Header = Environment.NewLine & "Erstellt von test am 01.04.2024"
        doc.AddText("Anzahl Rechnungen:  " & rowCount)
        doc.AddText("")
        doc.AddTableHeader({"Kreditor-Nr.", "Kreditorname", "USt-ID", "Re-Nr.", "Re-Datum", "Gesamtbetrag", "BU-Periode"},
                           {1, 2, 1, 1, 1, 1, 1},
                           {"L", "L", "L", "L", "L", "R", "L"})
        For i = 1 To rowCount
            doc.AddTableRow("70001", "Müller Großhandel", "DE123456789", "RE-" & i, "05.03.2024", "1.234,50", "03/2024")
        Next
        Return doc
    End Function

    Private Shared Function SaveAndRead(doc As Ixnovia.Report.Document.TextDocument) As List(Of String)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "em3-report-" & Guid.NewGuid().ToString("N") & ".pdf")
        Try
            Ixnovia.Report.Document.Pdf.TextDocumentToPdf.SaveAsPdf(doc, file,
                New Ixnovia.Report.Document.StyleParameter With {.Orientation = "L", .PageHeaderHeightCm = 3, .StandardFontSizePoint = 8})
            Using pdf = UglyToad.PdfPig.PdfDocument.Open(file)
                Xunit.Assert.True(pdf.GetPage(1).Width > pdf.GetPage(1).Height, "landscape")
                Return pdf.GetPages().Select(Function(p) String.Join(" ", p.GetWords().Select(Function(w) w.Text))).ToList()
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Function

    <Xunit.Fact>
    Public Sub InvoiceOverviewOfAMandate_PdfHasTitleAndInvoiceRow()
        Dim pdfFile As String
        ' ProgramScenarios gives the display (Xvfb) the program's windows need; the overview runs in an AppDomain of its own.
        Using display As New ProgramScenarios()
            Dim setup As New AppDomainSetup With {.ApplicationBase = IO.Path.GetDirectoryName(GetType(ReportDocumentTests).Assembly.Location)}
            Dim domain = AppDomain.CreateDomain("EM3-report-" & Guid.NewGuid().ToString("N"), Nothing, setup)
            Try
                Dim runner = DirectCast(domain.CreateInstanceAndUnwrap(GetType(OverviewRunner).Assembly.FullName, GetType(OverviewRunner).FullName), OverviewRunner)
                pdfFile = runner.WriteOverview()
            Finally
                AppDomain.Unload(domain)
            End Try
        End Using

        Xunit.Assert.True(IO.File.Exists(pdfFile), pdfFile)
        Dim words As String
        Using pdf = UglyToad.PdfPig.PdfDocument.Open(pdfFile)
            words = String.Join(" ", pdf.GetPage(1).GetWords().Select(Function(w) w.Text))
        End Using
        IO.Directory.Delete(IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(pdfFile), "..", "..")), True)
        Xunit.Assert.StartsWith("EM3 - Rechnungsübersicht für den Zeitraum " & Format(New Date(2024, 3, 1), "MMMM yyyy") & " Erstellt von", words)
        Xunit.Assert.Contains("70001 Müller Großhandel DE123456789 RE-4711 05.03.2024 " & 1234.5D.ToString("###,###,##0.00") & " 03/2024", words)
        Xunit.Assert.DoesNotContain("RE-0815", words)
    End Sub

    ''' <summary>
    ''' Runs in an AppDomain based on the test folder, where EM3.exe and its files lie (the program reads them from its
    ''' own folder): a new data folder through the program's registry key, one mandate with a creditor and two invoices
    ''' (March and April); returns the March overview written by ProtocolWriter.
    ''' </summary>
    Public Class OverviewRunner
        Inherits MarshalByRefObject

        Public Function WriteOverview() As String
            Dim root = IO.Path.Combine(IO.Path.GetTempPath(), "em3-report-" & Guid.NewGuid().ToString("N"))
            Dim before = ProgramScenarioRunner.SetDataPath(IO.Path.Combine(root, "Daten"))
            Try
                Using converter As New Ixnovia.Application.EM3.Converter()
                    converter.Init()
                    converter.DataSet.tabMandateList.AddtabMandateListRow(1, 4711, "Filiale Nord")
                    converter.CreateNewSession(1)
                    Dim session = converter.Session
                    session.MandateSettings.MandateSettingsRow.BasePath = root
                    Dim creditor = session.DataSet.tabCreditors.AddtabCreditorsRow("Müller Großhandel", 70001, "DE123456789", 0, "")
                    For Each invoice In {("RE-4711", New Date(2024, 3, 5)), ("RE-0815", New Date(2024, 4, 2))}
                        session.InvoiceDataSet.tabZUSA.AddtabZUSARow(Guid.NewGuid().ToString(), 1, creditor.CreditorID, 1, 1, "Die Rechnung wurde importiert.",
                                                                      Date.Today, Date.MinValue, New Date(invoice.Item2.Year, invoice.Item2.Month, 1), Date.MinValue, "",
                                                                      1234.5D, "12", invoice.Item1, invoice.Item2, 1, "", "de", 1, "", 1, "", False, False, True, "", "")
                    Next
                    Return session.MandateZusa.ProtocolWriter.WriteInvoiceProtocolAsPdf(New Date(2024, 3, 1))
                End Using
            Catch ex As Exception
                Return ex.ToString()
            Finally
                ProgramScenarioRunner.SetDataPath(before)
            End Try
        End Function
    End Class

    <Xunit.Fact>
    Public Sub LongTable_RunsOntoNextPageWithTitleAndTableHeaderRepeated()
        Dim pages = SaveAndRead(NewOverview(60))

        Xunit.Assert.Equal(2, pages.Count)
        Xunit.Assert.StartsWith("EM3 - Rechnungsübersicht für den Zeitraum März 2024", pages(1))
        Xunit.Assert.Contains("Kreditor-Nr. Kreditorname USt-ID Re-Nr. Re-Datum Gesamtbetrag BU-Periode 70001", pages(1))
        Xunit.Assert.Contains("RE-60 ", pages(1))
        Xunit.Assert.EndsWith("Seite 2 von 2", pages(1))
    End Sub

End Class
