''' <summary>
''' Booking levels in steps of ten, with None as zero.
''' </summary>
Public Enum BookingLevels
    None = 0
    [All] = 10
    Belegebene = 20
    Gruppenebene = 30
    Positionsebene = 40
    Kontierposten = 50


End Enum
