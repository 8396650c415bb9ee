' Tests a rule against an invoice by its concrete type: voucher rules check the invoice once,
' item, group-sum, position and account-assignment rules check each matching element until one
' passes, and a default rule always matches. A rule of any other type gives False.
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice
Imports Ixnovia.Base.FormulaParser

Public Class RuleEngine

    Public Shared Function TestRule(rule As RuleBase, invoice As Invoice) As Boolean
        Dim result As Boolean = False
        ' Each rule type is handled by exactly one branch; a subclass of these types would be
        ' caught by its base type's branch.
        If TypeOf rule Is VoucherRule Then
            result = DirectCast(rule, VoucherRule).Test(invoice)
        ElseIf TypeOf rule Is AmountChangingItemRule Then
            Dim itemRule As AmountChangingItemRule = DirectCast(rule, AmountChangingItemRule)
            ' The loop stops at the first match: with three items where the second matches, the
            ' third is never evaluated. An empty collection leaves result False.
            For Each item As AmountChangingItem In invoice.AmountChangingItems
                result = itemRule.Test(invoice, item)
                If result Then Exit For
            Next
        ElseIf TypeOf rule Is GroupSumRule Then
            Dim groupRule As GroupSumRule = DirectCast(rule, GroupSumRule)
            For Each groupSum As SumAmount In invoice.SumAmounts
                ' Only sums at group level are tested; sums at other levels are skipped and cannot
                ' make the rule match.
                If groupSum.Level = SumAmountLevels.Group Then
                    result = groupRule.Test(invoice, groupSum)
                    If result Then Exit For
                End If
            Next
        ElseIf TypeOf rule Is PositionRule Then
            Dim posRule As PositionRule = DirectCast(rule, PositionRule)
            For Each position As InvoiceItem In invoice.Items
                result = posRule.Test(invoice, position)
                If result Then Exit For
            Next
        ElseIf TypeOf rule Is AccountAssignmentRule Then
            Dim accRule As AccountAssignmentRule = DirectCast(rule, AccountAssignmentRule)
            For Each accAssignment As AccountAssignment In invoice.AccountAssignments
                result = accRule.Test(invoice, accAssignment)
                If result Then Exit For
            Next
        ElseIf TypeOf rule Is DefaultRule Then
            ' Needs no expression and ignores InvoiceTypeId.
            result = True
        End If
        Return result
    End Function
End Class
