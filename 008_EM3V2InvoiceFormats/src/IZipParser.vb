' Contract for parsers that test a file by its name and convert it into a ConversionResult.
Imports EM3.V2.Base

#Region "Interfaces"

Public Interface IZipParser
    Inherits IInvoiceParser

    Function IsInvoice(fullFileName As String) As Boolean
    Function ConvertInvoice(fullFileName As String) As ConversionResult

End Interface

#End Region
