Imports Ixnovia.Formats
''' <summary>
''' A PDF can be converted from its path or from a PDF that is already parsed.
''' </summary>
Public Interface IPdfParser
    Inherits IInvoiceParser

    Function ConvertInvoice(fullFileName As String) As ConversionResult
    Function ConvertInvoice(fullFileName As String, parsedPDF As PDF.Reader.PDF) As ConversionResult

End Interface
