Imports EM3.V2.InvoiceFormats
Imports EM3.V2.Base

''' <summary>
''' Picks the invoice parser for a file. Only a single matching active parser is used; no match or
''' several matches select the unknown parser.
''' </summary>
Public Class InvoiceIdentification

    ''' <summary>
    ''' identifies the invoice format of the current given file
    ''' </summary>
    ''' <param name="fileName">filename to identify</param>
    ''' <param name="activeParsers">list with the active parser ids</param>
    ''' <returns>
    ''' NULL if nothing could found (or only with unknown parser). The parser object if the given invoice type identified
    ''' </returns>
    Public Shared Function IdentifyInvoice(ByVal parserManager As InvoiceParserManager, ByVal fileName As String, ByVal activeParsers As List(Of Integer)) As IdentifyInvoiceResult
        ' Assigning members without New only works for a value type. Each field is set so the
        ' result never carries a stale parser or message.
        Dim identificationResult As IdentifyInvoiceResult
        identificationResult.IdentifiedParser = Nothing
        identificationResult.NotIdentifiedMessage = ""
        identificationResult.ParsedPDF = Nothing

        ' Every matching active parser is collected, because ambiguity is detected by the count
        ' below.
        Dim parserList As New List(Of IInvoiceParser)

        ' zu prüfende Dateiendung
        Dim extension As String = IO.Path.GetExtension(fileName).ToLower()

        ' Test auf ZIP-Rechnungen
        If extension = ".zip" Then
            ' 1. ZIP-Rechnungen
            For Each zipInvoice In parserManager.AvailableZipParsers.Where(Function(x) activeParsers.Contains(x.InvoiceTypeId))
                ' Only parsers whose InvoiceTypeId is in activeParsers are tried. The extension is
                ' lowercased, so ".ZIP" counts; other extensions leave the list empty.
                If zipInvoice.IsInvoice(fileName) Then parserList.Add(zipInvoice)
            Next

        ElseIf extension = ".pdf" Then
            ' pdf reader
            Dim reader As PdfReader = New PdfReader()
            ' An unreadable PDF leaves the list empty, so the file goes to the unknown parser.
            Dim readResult As PdfReader.ReadPDFResult = reader.ReadPDF(fileName)

            ' read pdf -> if readable any identifications can looking for
            If readResult.IsReadable Then
                ' Kept even when a ZUGFeRD parser matches, so the converter can reuse it. ZUGFeRD
                ' is checked before ZUGFeRD 2.0, and the first hit ends the search.
                identificationResult.ParsedPDF = readResult.CurrentPDF

                ' Test auf ZUGFeRD-Rechnungen
                If activeParsers.Contains(parserManager.ZUGFeRDParser.InvoiceTypeId) AndAlso parserManager.ZUGFeRDParser.IsInvoice(fileName) Then
                    ' stop searching for other invoice types -> XML-parsen
                    parserList.Add(parserManager.ZUGFeRDParser)

                    ' Test auf ZUGFeRD 2.0-Rechnungen
                ElseIf activeParsers.Contains(parserManager.ZUGFeRD2Parser.InvoiceTypeId) AndAlso parserManager.ZUGFeRD2Parser.IsInvoice(fileName) Then
                    ' stop searching for other invoice types -> XML-parsen
                    parserList.Add(parserManager.ZUGFeRD2Parser)

                Else
                    ' 1. normale PDF-Rechnungen als Text
                    For Each pdfInvoice In parserManager.AvailablePdfParsers.Where(Function(x) activeParsers.Contains(x.InvoiceTypeId))
                        If pdfInvoice.IsInvoice(identificationResult.ParsedPDF) Then parserList.Add(pdfInvoice)
                    Next

                End If
            End If
        End If

        ' eingegebene Datei prüfen
        Select Case parserList.Count
            Case 1
                ' genau eine passende Rechnung gefunden -> dieses Rechnungsformat verwenden
                identificationResult.IdentifiedParser = parserList(0)

            ' Several matches are treated like none. For example, two matches produce a message
            ' with two type names appended, one per line.
            Case Is > 1
                ' mehr als eine passende Rechnung gefunden -> unbekanntes Rechnungsformat verwenden
                Dim currentMessage As String = "Das Rechnungsformat konnte nicht erkannt werden." & vbNewLine &
                                        "Es wurden mehrere Rechnungsformate erkannt:"
                For Each identInvoice As IInvoiceParser In parserList
                    currentMessage += vbNewLine & String.Concat(identInvoice.InvoiceTypeName)
                Next

                identificationResult.IdentifiedParser = parserManager.UnknownParser
                identificationResult.NotIdentifiedMessage = currentMessage
                Return identificationResult

            Case Else ' Count = 0
                ' keine Rechnung gefunden -> unbekanntes Rechnungsformat verwenden
                identificationResult.IdentifiedParser = parserManager.UnknownParser
                identificationResult.NotIdentifiedMessage = "Das Rechnungsformat konnte nicht erkannt werden." & vbNewLine &
                                        "Die Datei passt zu keinem der vorhandenen und aktiven Rechnungsformate."
                Return identificationResult

        End Select

        ' Reached only for exactly one match. NotIdentifiedMessage stays "", which the converter
        ' reads as "identified".
        Return identificationResult

    End Function

End Class
