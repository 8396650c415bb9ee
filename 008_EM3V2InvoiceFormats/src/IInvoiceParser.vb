Imports EM3.V2.Base

''' <summary>
''' Shared by all parsers. InvoiceData is the dataset that converted invoices are saved into.
''' </summary>
Public Interface IInvoiceParser

    Property InvoiceData As InvoiceDataSet

    ''' <summary>
    ''' The number of the invoice format (0 is Unknown); stored in tabZUSA.InvoiceTypeIxnoviaID.
    ''' </summary>
    ReadOnly Property InvoiceTypeId As Integer
    ''' <summary>
    ''' The name of the invoice format, "Unbekannt" for the one parser of unknown files.
    ''' </summary>
    ReadOnly Property InvoiceTypeName As String
    ''' <summary>
    ''' The date from which the format is offered.
    ''' </summary>
    ReadOnly Property ValidFrom As Date
    ''' <summary>
    ''' The fields this format delivers; the booking rules offer only these.
    ''' </summary>
    ReadOnly Property Mappings As List(Of EM3MappingType)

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
