''' <summary>
''' One part of a split booking: account, account name, amount, key, text.
''' </summary>
Structure SplitBooking

    Public SplitAccountName As String
    Public Amount As Decimal
    Public SplitAccount As Integer
    Public BookingKEy As Integer
    Public BookingText As String


End Structure
