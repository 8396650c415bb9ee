' Holds one export-and-billing log record and turns it into a single text line and back. Serialize
' joins the twelve counters with '#' in a fixed order and passes the text through Encrypt.
' Deserialize reverses this with Decrypt, a split and parsing by position. Both methods must keep
' the same field order, since values are matched by index only.
Option Strict On
Option Explicit On
Imports Ixnovia.Universal

Public Class BillingLogEntry
    ''' <summary>
    ''' Defaults to 0, which Deserialize also uses when the stored text has only eleven fields.
    ''' </summary>
    Public Property CustomerNo As Integer = 0
    
    Public Property ExportedInvoices As Integer
    Public Property ExportedBookings As Integer
    Public Property ExportedMergedBookings As Integer
    Public Property PayableInvoices As Integer
    Public Property PayableBookings As Integer
    Public Property PayableStores As Integer

    Public Property InvoicingPeriodMonth As Integer
    Public Property InvoicingPeriodYear As Integer
    Public Property PayableInvoicesInPeriod As Integer
    Public Property PayableBookingsInPeriod As Integer
    Public Property PayableStoresInPeriod As Integer

    Public Function Serialize() As String
        ' The argument order here fixes each value's index in Deserialize; CustomerNo comes last,
        ' at index 11.
        Dim billingText As String = String.Format("{0}#{1}#{2}#{3}#{4}#{5}#{6}#{7}#{8}#{9}#{10}#{11}",
                                                  ExportedInvoices,
                                                  ExportedBookings,
                                                  ExportedMergedBookings,
                                                  PayableInvoices,
                                                  PayableBookings,
                                                  PayableStores,
                                                  InvoicingPeriodMonth,
                                                  InvoicingPeriodYear,
                                                  PayableInvoicesInPeriod,
                                                  PayableBookingsInPeriod,
                                                  PayableStoresInPeriod,
                                                  CustomerNo)
        Return Encrypt(billingText)
    End Function

    Public Shared Function Deserialize(data As String) As BillingLogEntry
        Dim text As String
        Dim parts() As String
        Dim result As BillingLogEntry
        Try
            text = Decrypt(data)
            ' A text with fewer than eleven parts makes the index access below throw, and that
            ' error is wrapped at the Catch.
            parts = text.Split(CChar("#"))
            ' Example: "3#5#0#..." gives ExportedInvoices 3 and ExportedBookings 5; a twelfth part
            ' fills CustomerNo, otherwise it stays 0.
            result = New BillingLogEntry With
                {
                .ExportedInvoices = Integer.Parse(parts(0)),
                .ExportedBookings = Integer.Parse(parts(1)),
                .ExportedMergedBookings = Integer.Parse(parts(2)),
                .PayableInvoices = Integer.Parse(parts(3)),
                .PayableBookings = Integer.Parse(parts(4)),
                .PayableStores = Integer.Parse(parts(5)),
                .InvoicingPeriodMonth = Integer.Parse(parts(6)),
                .InvoicingPeriodYear = Integer.Parse(parts(7)),
                .PayableInvoicesInPeriod = Integer.Parse(parts(8)),
                .PayableBookingsInPeriod = Integer.Parse(parts(9)),
                .PayableStoresInPeriod = Integer.Parse(parts(10)),
                .CustomerNo = If(parts.Length > 11, Integer.Parse(parts(11)), 0)
                }
        Catch ex As Exception
            ' Any failure in decrypting, splitting or parsing ends up as this one exception, with
            ' the cause as its inner exception. ReadBillingDataFromTable does not catch it, so a
            ' single unreadable row stops the whole month's summary.
            Throw New ApplicationException("BillingLogEntry konnte nicht interpretiert werden.", ex)
        End Try
        Return result
    End Function
End Class
