' Tests a rule against a single invoice position; when the invoice type matches, the expression is
' evaluated over invoice and position fields, otherwise False.
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice

Public Class PositionRule
    Inherits RuleBase

    Public Function Test(invoice As Invoice, position As InvoiceItem) As Boolean
        Dim result As Boolean
        If invoice.InvoiceTypeId <> InvoiceTypeId Then
            result = False
        Else
            Dim context As New EvaluationContext()
            context.FillFromInvoice(invoice)
            context.FillFromPosition(position)
            result = TestExpression(context)
        End If
        Return result
    End Function
End Class
