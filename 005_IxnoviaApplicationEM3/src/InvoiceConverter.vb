' Runs the parser chosen by InvoiceIdentification.IdentifyInvoice on a file and logs a summary of
' the result. The parser is dispatched by the parser interface its type implements, and it is
' given the shared InvoiceDataSet first. Any exception during conversion or logging sends the file
' to the unknown-invoice parser with the exception message. That means a result is returned unless
' the fallback itself throws.
Imports EM3.V2.InvoiceFormats
Imports EM3.V2.Base

Public Class InvoiceConverter

    ''' <summary>
    ''' converts invoice
    ''' </summary>
    ''' <returns>ConversionResult object with information about the conversions results</returns>
    Public Shared Function ConvertInvoice(ByVal identificationResult As IdentifyInvoiceResult,
                                        ByVal fileName As String,
                                        ByVal unknownInvoiceParser As IInvoiceParser,
                                        ByVal invoiceDataSet As InvoiceDataSet,
                                        ByVal sessionLog As ILog) As ConversionResult

        ' computes the current input file 
        Dim myResult As ConversionResult = Nothing
        Dim identifiedParser As IInvoiceParser = identificationResult.IdentifiedParser

        Try
            ' parse the given invoice file
            identifiedParser.InvoiceData = invoiceDataSet

            ' The interfaces are tested in this order, so a type that implements several takes the
            ' first match. A parser matching none of them is cast to IPdfParser; if it is not one,
            ' DirectCast throws and the Catch below handles it.
            If identifiedParser.GetType().GetInterfaces().Contains(GetType(IUnknownParser)) Then
                myResult = DirectCast(identifiedParser, IUnknownParser).ConvertInvoice(fileName, identificationResult.NotIdentifiedMessage)
            ElseIf identifiedParser.GetType().GetInterfaces().Contains(GetType(IZipParser)) Then
                myResult = DirectCast(identifiedParser, IZipParser).ConvertInvoice(fileName)
            ElseIf identifiedParser.GetType().GetInterfaces().Contains(GetType(IZUGFeRDParser)) Then
                myResult = DirectCast(identifiedParser, IZUGFeRDParser).ConvertInvoice(fileName)
            Else
                ' IdentifyInvoice sets ParsedPDF when the PDF was readable, so passing it reuses
                ' that parse instead of reading the file again.
                If identificationResult.ParsedPDF IsNot Nothing Then
                    myResult = DirectCast(identifiedParser, IPdfParser).ConvertInvoice(fileName, identificationResult.ParsedPDF)
                Else
                    myResult = DirectCast(identifiedParser, IPdfParser).ConvertInvoice(fileName)
                End If
            End If

            ' An empty NotIdentifiedMessage means exactly one active parser matched. Otherwise the
            ' unknown parser was chosen, and the message explains whether none or several formats
            ' matched.
            If identificationResult.NotIdentifiedMessage.Trim() = "" Then
                sessionLog.WriteEntry(ILog.ErrorLogTypes.Information, String.Concat("Dateiname: ", fileName & vbNewLine &
                              "Erkanntes Rechnungsformat: ", identifiedParser.InvoiceTypeName & vbNewLine &
                              "Anzahl abgebildete Rechnungen: ", myResult.CountInvoices.ToString() & vbNewLine &
                              "Anzahl Positionen: ", myResult.CountItems.ToString() & vbNewLine &
                              "Gesamtsumme: ", myResult.TotalAmountEUR.ToString()))
            Else
                sessionLog.WriteEntry(ILog.ErrorLogTypes.Information, String.Concat("Dateiname: ", fileName & vbNewLine &
                              "Die Datei wird als unbekannt abgebildet." & identificationResult.NotIdentifiedMessage & vbNewLine &
                              "Anzahl abgebildete Rechnungen: ", myResult.CountInvoices.ToString()))
            End If

        Catch ex As Exception
            ' unknown error ocurred
            unknownInvoiceParser.InvoiceData = invoiceDataSet
            myResult = DirectCast(unknownInvoiceParser, IUnknownParser).ConvertInvoice(fileName, ex.Message)
            ' This is set after the fallback conversion, so whatever error count the unknown
            ' parser returned is replaced with 1.
            myResult.CountErrors = 1
            sessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, String.Concat("Dateiname: ", fileName & vbNewLine &
                          "Beim Abbilden der Datei ist ein Fehler aufgetreten. Die Datei wird als unbekannt abgebildet." & vbNewLine &
                          "Fehlermeldung: " & ex.Message))
        End Try
        Return myResult

    End Function

End Class
