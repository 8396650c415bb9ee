''' <summary>
''' Base for ZIP parsers on InvoiceParser. GetAccountAssignments returns Nothing.
''' </summary>
Public MustInherit Class ZipParser
    Inherits InvoiceParser
    Implements IZipParser

#Region "IZipParser"

    ''' <summary>
    ''' Reached through IZipParser even though protected; each derived parser decides per file
    ''' whether it is an invoice.
    ''' </summary>
    Protected MustOverride Function IsInvoice(fullFileName As String) As Boolean Implements IZipParser.IsInvoice

    Protected MustOverride Function ConvertInvoice(fullFileName As String) As ConversionResult Implements IZipParser.ConvertInvoice

    ''' <summary>
    ''' Returns Nothing rather than an empty list, so callers must check for Nothing before
    ''' iterating.
    ''' </summary>
    Protected Overloads Overrides Function GetAccountAssignments() As List(Of AccountAssignment)
        Return Nothing
    End Function

#End Region

End Class
