''' <summary>
''' Which end of a voucher number is trimmed: end is 0, start is 1.
''' </summary>
Enum VoucherNoTrimMode
    TrimEnd = 0
    TrimStart = 1
End Enum
