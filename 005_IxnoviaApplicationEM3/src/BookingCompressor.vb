' Turns each compressed booking into one DatevCore invoice line item with its summed amount, tax
' rate, optional currency, account and booking key. A private helper joins the first-line EUR
' amounts of all bookings into one text. That text's length decides whether it goes into the
' booking text or into the item's single additional-info entry.
Imports System.Collections.Generic
Imports DatevCore.DatevInvoice
Imports Ixnovia.Application.EM3.DataSession

Public Class BookingCompressor

    Public Shared Function CompressAllBookings(compressedBookings As List(Of CompressedBooking)) As List(Of invoice_item_list)
        Dim datevListItemList As New List(Of invoice_item_list)
        ' A missing or empty list raises an exception instead of returning an empty result.
        If compressedBookings Is Nothing OrElse compressedBookings.Count = 0 Then
            Throw New ApplicationException(My.Resources.NoBookingsMergedMessage)
        End If

        For Each currentCompressedBooking As CompressedBooking In compressedBookings

            Dim invoiceListItem As New invoice_item_list
            ' Only a booking with exactly one line keeps that line's text; two or more lines get a
            ' fixed label.
            If currentCompressedBooking.BookingSetLines.Count = 1 Then
                invoiceListItem.description_short = currentCompressedBooking.BookingSetLines(0).BookingText
            Else
                invoiceListItem.description_short = "Verdichtete Posten"
            End If

            invoiceListItem.price_line_amount = New price_line_amount With {
                .gross_price_line_amount = currentCompressedBooking.SumAmount,
                .tax = currentCompressedBooking.TaxRate
            }

            ' An empty currency leaves the model's default in place.
            If Not currentCompressedBooking.Currency = "" Then
                invoiceListItem.price_line_amount.currency = currentCompressedBooking.Currency
            End If

            ' Convert throws when the account or key is negative or too large for the unsigned
            ' field.
            invoiceListItem.accounting_info = New accounting_info With {
                .account_no = Convert.ToUInt32(currentCompressedBooking.Account),
                .bu_code = Convert.ToUInt16(currentCompressedBooking.BookingKey)
            }

            invoiceListItem.accounting_info.accounting_additional_info = {
                New accounting_additional_info
            }

            Dim amountStringisLong As Boolean = False
            ' The text is built from the whole input list, so every item receives the same amount
            ' text.
            Dim amountText = AmountString(compressedBookings)
            Dim bookingText As String = "Enthaltene Beträge:"
            If amountText = "" Then
                bookingText = "Verdichtete Positionen"
            End If

            ' The 19-character prefix plus at most 41 characters caps the booking text at 60;
            ' amounts 12.5 and 1000 give a 14-character text that is appended to the prefix.
            If amountText.Length > 41 Then
                amountStringisLong = True
                bookingText = "Verdichtete Positionen"
            Else
                bookingText += amountText
            End If

            invoiceListItem.accounting_info.booking_text = bookingText

            If amountStringisLong Then
                Dim additionalInformation = "Enthaltene Beträge:"
                ' Prefix plus up to 191 characters stays within 210; a longer text is stored
                ' without the prefix, and anything over 210 is replaced by a short fixed value.
                If amountText.Length > 191 Then
                    additionalInformation = amountText
                Else
                    additionalInformation += amountText
                End If
                If additionalInformation.Length > 210 Then
                    additionalInformation = "UV"
                End If
                invoiceListItem.accounting_info.accounting_additional_info(0).type = "Verdichtete Posten"
                invoiceListItem.accounting_info.accounting_additional_info(0).content = additionalInformation
            End If

            datevListItemList.Add(invoiceListItem)
        Next

        Return datevListItemList
    End Function

    ''' <summary>
    ''' Takes the EUR amount of each booking's first line and skips zeros, so the result is empty
    ''' when all amounts are zero. Each remaining amount is formatted with two decimals and culture
    ''' group separators, and the amounts are joined by semicolons. A booking without lines makes
    ''' First throw.
    ''' </summary>
    Private Shared Function AmountString(compressedBookings As List(Of CompressedBooking)) As String
        Dim amountText As String = ""
        Dim booking_amounts As New List(Of Decimal)
        booking_amounts = (From currentBooking As CompressedBooking
                           In compressedBookings
                           Where currentBooking.BookingSetLines.First.BookingSetAmountEUR <> 0 Select currentBooking.BookingSetLines.First.BookingSetAmountEUR).ToList()
        If booking_amounts IsNot Nothing AndAlso booking_amounts.Count > 0 Then
            For amountIndex As Integer = 0 To booking_amounts.Count - 1
                amountText += Format(booking_amounts(amountIndex), "#,##0.00")
                If amountIndex < booking_amounts.Count - 1 Then
                    amountText += ";"
                End If
            Next
        End If

        Return amountText
    End Function
End Class
