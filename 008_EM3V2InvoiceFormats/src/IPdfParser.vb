Imports Ixnovia.Formats
''' <summary>
''' A PDF can be converted from its path or from a PDF that is already parsed.
''' </summary>
Public Interface IPdfParser
    Inherits IInvoiceParser

    Function ConvertInvoice(fullFileName As String) As ConversionResult
    Function ConvertInvoice(fullFileName As String, parsedPDF As PDF.Reader.PDF) As ConversionResult
    ''' <summary>
    ''' Whether the already parsed PDF is an invoice of this format.
    ''' </summary>
    Function IsInvoice(parsedPDF As PDF.Reader.PDF) As Boolean

End Interface
