Namespace Ixnovia.Math
Public Class Mathfunctions

    ''' <summary>
    ''' Splits an ancillary service amount (freight, packing, a discount) over the VAT percentages of
    ''' the items in proportion to the items' amounts (net plus VAT as given), as the VAT law splits an ancillary service
    ''' that follows the main service. Returns one entry per VAT percentage, in the order the
    ''' percentages first occur; the shares are rounded to cents and add up exactly to the amount
    ''' (the rounding remainder goes to the largest share). Items with an amount of 0 weigh nothing;
    ''' if all weigh nothing, the amount is split evenly.
    ''' </summary>
    ''' <param name="items">the items whose VAT percentages and amounts decide the split</param>
    ''' <param name="ancillaryServiceAmount">the amount to split</param>
    ''' <param name="ancillaryServiceVatAmount">VAT of the ancillary service itself, split the same way</param>
    Public Shared Function AllocateAncillaryServiceAmount(items As List(Of InvoiceItemAmount), ancillaryServiceAmount As Decimal, ancillaryServiceVatAmount As Decimal) As List(Of InvoiceItemAmount)
        Dim result As New List(Of InvoiceItemAmount)
        If items Is Nothing OrElse items.Count = 0 Then Return result

        Dim weights = items.GroupBy(Function(e) e.VATPercentage).Select(Function(g) New With {.Rate = g.Key, .Weight = g.Sum(Function(e) e.GrossAmount)}).ToList
        Dim total = weights.Sum(Function(e) e.Weight)

        Dim shares As New List(Of Decimal)
        Dim vatShares As New List(Of Decimal)
        For Each w In weights
            Dim part As Decimal = If(total = 0, 1D / weights.Count, w.Weight / total)
            shares.Add(System.Math.Round(ancillaryServiceAmount * part, 2, MidpointRounding.AwayFromZero))
            vatShares.Add(System.Math.Round(ancillaryServiceVatAmount * part, 2, MidpointRounding.AwayFromZero))
        Next

        ' The cents lost or won by rounding go to the largest share.
        Dim largest = shares.IndexOf(shares.OrderByDescending(Function(e) System.Math.Abs(e)).First)
        shares(largest) += ancillaryServiceAmount - shares.Sum
        vatShares(largest) += ancillaryServiceVatAmount - vatShares.Sum

        For i = 0 To weights.Count - 1
            result.Add(New InvoiceItemAmount(shares(i), vatShares(i), weights(i).Rate))
        Next
        Return result
    End Function

End Class
End Namespace
