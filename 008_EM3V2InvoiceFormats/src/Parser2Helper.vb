' Shared helpers for invoice parsers. CreateTotals checks the per-rate sum rows against the
' invoice total and against the items, then appends two total rows. ParseAddress splits two to
' five address lines into name, street, postal code and city. Both helpers report bad input by
' throwing ReadInvoiceFailedException, so callers handle checksum and address errors as one
' failure type.
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base
Imports System.Linq

Public Class Parser2Helper

    ''' <summary>
    ''' Call this once per invoice, because the sums read every existing SumAmounts row and total
    ''' rows from an earlier call would be added in. Gross must match TotalAmount, and each rate's
    ''' net must match its items, both within allowedDifference; the default of 0 demands exact
    ''' equality.
    ''' </summary>
    Public Shared Sub CreateTotals(invoice As Invoice, Optional checkSums As Boolean = True, Optional allowedDifference As Decimal = 0)
        Dim net = invoice.SumAmounts.Sum(Function(e) e.Net)
        Dim vat = invoice.SumAmounts.Sum(Function(e) e.VAT)
        Dim gross = invoice.SumAmounts.Sum(Function(e) e.Gross)
        If checkSums Then
            If Math.Abs(gross - invoice.TotalAmount) > allowedDifference Then
                Throw New ReadInvoiceFailedException(My.Resources.General_CheckSumErrorMessage)
            End If
            For Each s In invoice.SumAmounts
                ' Items are matched to the sum row by equal TaxRate. A rate with no items sums to
                ' 0, so any nonzero net for that rate fails the check.
                Dim sumItems = invoice.Items.Where(Function(e) e.TaxRate = s.TaxRate).Sum(Function(e) e.TotalPriceNet)
                If Math.Abs(s.Net - sumItems) > allowedDifference Then
                    Throw New ReadInvoiceFailedException(My.Resources.General_CheckSumErrorMessage)
                End If
            Next
        End If
        ' The two total rows are identical except for ItemType, NotSet here and Invoice on the
        ' next line. Both carry TaxRate -1 instead of a real rate.
        invoice.SumAmounts.Add(New SumAmount With {.Gross = gross, .Net = net, .VAT = vat, .Level = EM3Invoice.SumAmountLevels.Total, .ItemType = EM3Invoice.SumAmountChangingItemTypes.NotSet, .TaxRate = -1, .VatType = EM3Invoice.SumAmountVATTypes.None})
        invoice.SumAmounts.Add(New SumAmount With {.Gross = gross, .Net = net, .VAT = vat, .Level = EM3Invoice.SumAmountLevels.Total, .ItemType = EM3Invoice.SumAmountChangingItemTypes.Invoice, .TaxRate = -1, .VatType = EM3Invoice.SumAmountVATTypes.None})
    End Sub

    ''' <summary>
    ''' Turns each PDF line into its text and passes the array to the string overload.
    ''' </summary>
    Public Shared Function ParseAddress(lines As List(Of PDFLine)) As (FullAddress As String, AddressName1 As String, AddressName2 As String,
    AddressStreet As String, AddressCity As String,
    AddressPostalCode As String)
        Return ParseAddress(lines.Select(Function(l) l.ToString).ToArray)
    End Function

    Public Shared Function ParseAddress(lines() As String) As (FullAddress As String, AddressName1 As String, AddressName2 As String,
    AddressStreet As String, AddressCity As String,
    AddressPostalCode As String)

        Dim fullAddress As String
        Dim name1 As String
        Dim name2 As String
        Dim strasse As String
        Dim plz As String
        Dim ort As String

        'Check for maximium lines
        If lines.Count < 2 Or lines.Count > 5 Then Throw New ReadInvoiceFailedException(My.Resources.General_AdressIncompleteMessage)

        ' Two lines become name, empty line, postal line. For example, {"Name", "12345 City"}
        ' gives street "", name2 "", postal code "12345" and city "City".
        If lines.Count = 2 Then
            lines = New String() {lines(0), "", lines(1)}
        End If
        Try
            Dim index = lines.Count - 1
            ' A trailing "deutschland" line, in any letter case, is skipped so that the line
            ' before it is read as the postal line.
            If lines(index).ToLower = "deutschland" Then index -= 1
            Dim x = lines(index).Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
            Dim pindex = 0
            ' A leading token "d" or "deu" is skipped, so "D 12345 City" gives postal code "12345"
            ' and city "City".
            If x(0).ToLower = "d" Or x(0).ToLower = "deu" Then pindex = 1
            plz = x(pindex)
            ort = String.Join(" ", x.Skip(pindex + 1))
            strasse = lines(index - 1)
            name1 = lines(0)
            name2 = ""
            If index - 2 = 1 Then
                name2 = lines(1)
            End If
            fullAddress = (name1.Trim & " " & name2.Trim).Trim

        Catch ex As Exception
            ' An empty postal line, or one holding only the prefix, makes the token lookup fail.
            ' That error is rethrown with the address message followed by the original text.
            Throw New ReadInvoiceFailedException(My.Resources.General_AdressIncompleteMessage + vbCrLf + ex.Message)
        End Try
        ' The tuple order is full address, name1, name2, street, city, then postal code.
        Return (fullAddress, name1, name2, strasse, ort, plz)
    End Function

End Class

''' <summary>
''' Address type ids under the names Metro uses, the values of AddressTypeEnum that
''' InvoiceDatasetConverter writes.
''' </summary>
Public Class Globals
    Public Enum AddressTypeIDs
        Sender = AddressTypeEnum.SenderAddress
        Delivery = AddressTypeEnum.DeliveryAddress
    End Enum
End Class
