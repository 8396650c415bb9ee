''' <summary>
''' The other part of InvoiceParser: what every v1 parser tells about its format and delivers
''' beside the members in InvoiceParser.vb. A parser delivers either invoice items or account
''' assignments; the other one returns Nothing.
''' </summary>
Partial Public MustInherit Class InvoiceParser

    Protected MustOverride ReadOnly Property InvoiceTypeId As Integer Implements IInvoiceParser.InvoiceTypeId

    Protected MustOverride ReadOnly Property InvoiceTypeName As String Implements IInvoiceParser.InvoiceTypeName

    Protected MustOverride ReadOnly Property Mappings As List(Of EM3MappingType) Implements IInvoiceParser.Mappings

    Protected MustOverride Function GetInvoiceItems() As List(Of ParserInvoiceItem)

    Protected MustOverride Function GetAccountAssignments() As List(Of AccountAssignment)

End Class
