' Decides whether a rule matches one account assignment of an invoice: a different invoice type
' gives False without evaluation, otherwise the rule's expression is evaluated over invoice and
' assignment fields.
Imports EM3.V2.Base
Imports EM3.V2.Base.AccountAssignment

Public Class AccountAssignmentRule
    Inherits RuleBase

    Public Function Test(invoice As Invoice, accAssignment As AccountAssignment) As Boolean
        Dim result As Boolean
        If invoice.InvoiceTypeId <> InvoiceTypeId Then
            result = False
        Else
            Dim context As New EvaluationContext()
            context.FillFromInvoice(invoice)
            context.FillFromAccountAssignment(accAssignment)
            result = TestExpression(context)
        End If
        Return result
    End Function
End Class
