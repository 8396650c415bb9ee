' Tests a rule against one sum amount of an invoice; when the invoice type matches, the expression
' is evaluated over invoice and sum fields.
Imports EM3.V2.Base

Public Class GroupSumRule
    Inherits RuleBase

    Public Function Test(invoice As Invoice, groupSum As SumAmount) As Boolean
        Dim result As Boolean
        If invoice.InvoiceTypeId <> InvoiceTypeId Then
            result = False
        Else
            Dim context As New EvaluationContext()
            context.FillFromInvoice(invoice)
            context.FillFromSumAmount(groupSum)
            result = TestExpression(context)
        End If
        Return result
    End Function
End Class
