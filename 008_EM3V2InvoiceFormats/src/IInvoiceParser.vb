Imports EM3.V2.Base

''' <summary>
''' Shared by all parsers. InvoiceData is the dataset that converted invoices are saved into.
''' </summary>
Public Interface IInvoiceParser

    Property InvoiceData As InvoiceDataSet

End Interface

Public Interface IZUGFeRDParser
    Inherits IInvoiceParser

    Function IsInvoice(fullFileName As String) As Boolean
    Function ConvertInvoice(fullFileName As String) As ConversionResult

End Interface

''' <summary>
''' Converts with extra status text passed in beside the file name.
''' </summary>
Public Interface IUnknownParser
    Inherits IInvoiceParser

    Function ConvertInvoice(fullFileName As String, additionalStatusInfo As String) As ConversionResult

End Interface
