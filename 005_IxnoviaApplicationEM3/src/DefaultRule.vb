Imports EM3.V2.Base

''' <summary>
''' Matches every invoice of its InvoiceTypeId without evaluating any expression. The overloads
''' ignore their item, sum or position argument.
''' </summary>
Public Class DefaultRule
    Inherits RuleBase

    ''' <summary>
    ''' True when the invoice's InvoiceTypeId equals the rule's and False when it differs, so a rule
    ''' of type 3 gives False for an invoice of type 5; invoice must not be Nothing, since its
    ''' property is read directly.
    ''' </summary>
    Public Function Test(invoice As Invoice) As Boolean
        Dim result As Boolean
        If invoice.InvoiceTypeId <> InvoiceTypeId Then
            result = False
        Else
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' item is never read, so Nothing is accepted and the answer always equals Test(invoice).
    ''' </summary>
    Public Function Test(invoice As Invoice, item As AmountChangingItem) As Boolean
        Dim result As Boolean
        If invoice.InvoiceTypeId <> InvoiceTypeId Then
            result = False
        Else
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' groupSum is never read, so the answer always equals Test(invoice).
    ''' </summary>
    Public Function Test(invoice As Invoice, groupSum As SumAmount) As Boolean
        Dim result As Boolean
        If invoice.InvoiceTypeId <> InvoiceTypeId Then
            result = False
        Else
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' position is never read, so the answer always equals Test(invoice).
    ''' </summary>
    Public Function Test(invoice As Invoice, position As InvoiceItem) As Boolean
        Dim result As Boolean
        If invoice.InvoiceTypeId <> InvoiceTypeId Then
            result = False
        Else
            result = True
        End If
        Return result
    End Function
End Class
