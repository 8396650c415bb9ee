''' <summary>
''' Validation stages and depths, numbered 1 to 12 without gaps as stored values.
''' </summary>
Enum ValidationLevel
    [Edit] = 1
    [Import] = 2
    [Booking] = 3
    [Export] = 4
    [All] = 5
    [Basic] = 6
    [Fast] = 7
    [Exhaustive] = 8
    [Save] = 9
    [ExhaustiveAndSave] = 10
    [PreUpdate] = 11
    [PostUpdate] = 12

End Enum
