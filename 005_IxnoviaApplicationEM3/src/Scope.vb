''' <summary>
''' Scopes with explicit values; -1 means none and 1 is not assigned.
''' </summary>
Enum Scope
    None = -1
    Einstellungen = 0
    Mandant = 2

End Enum
