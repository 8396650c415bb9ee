''' <summary>
''' Ixnovia.Report.Document as ProtocolWriter uses it for the invoice overview ("Rechnungsübersicht"
''' as PDF): a TextDocument with header, text and a table, written by TextDocumentToPdf in landscape,
''' read back with PdfPig.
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
    Public Sub InvoiceOverview_PdfHasTitleAndInvoiceRow()
        Dim pages = SaveAndRead(NewOverview(1))

        Xunit.Assert.Single(pages)
        Xunit.Assert.StartsWith("EM3 - Rechnungsübersicht für den Zeitraum März 2024 Erstellt von test am 01.04.2024", pages(0))
        Xunit.Assert.Contains("70001 Müller Großhandel DE123456789 RE-1 05.03.2024 1.234,50 03/2024", pages(0))
        Xunit.Assert.EndsWith("Seite 1 von 1", pages(0))
    End Sub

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
