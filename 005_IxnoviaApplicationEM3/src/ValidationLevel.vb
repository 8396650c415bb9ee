''' <summary>
''' Numbering starts at 1, so an unset field (0) holds no member.
''' </summary>
Enum ValidationLevel
    [Edit] = 1
    [Import] = 2
    [Booking] = 3
    [Export] = 4

End Enum
