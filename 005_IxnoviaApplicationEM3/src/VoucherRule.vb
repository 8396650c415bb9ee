' Tests a rule against the invoice as a whole: only invoice fields fill the evaluation context,
' and a different invoice type returns False unevaluated.
Imports EM3.V2.Base

Public Class VoucherRule
    Inherits RuleBase

    Public Function Test(invoice As Invoice) As Boolean
        Dim result As Boolean
        If invoice.InvoiceTypeId <> InvoiceTypeId Then
            result = False
        Else
            Dim context As New EvaluationContext()
            context.FillFromInvoice(invoice)
            result = TestExpression(context)
        End If
        Return result
    End Function
End Class
