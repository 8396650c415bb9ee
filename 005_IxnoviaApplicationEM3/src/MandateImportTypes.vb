''' <summary>
''' Mandate import sources with explicit stored values; 4 is not assigned.
''' </summary>
Enum MandateImportTypes
    VouchersFromFtp = 0
    CreditorsFromPriretro = 1
    VouchersFromDirectory = 2
    VouchersFromExchange = 3
    VouchersFromImap = 5
    VouchersFromExchangeOnline = 6

End Enum
