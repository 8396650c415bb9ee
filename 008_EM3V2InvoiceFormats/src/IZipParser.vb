Imports EM3.V2.Base

#Region "Interfaces"

''' <summary>
''' Adds no members. It only marks a parser as a ZIP parser.
''' </summary>
Public Interface IZipParser
    Inherits IInvoiceParser

End Interface

#End Region
