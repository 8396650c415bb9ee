''' <summary>
''' Validation outcomes with fixed numeric values; NoError is 0, and the others name one failure
''' each.
''' </summary>
Friend Enum ValidationError
    NoError = 0
    NoStore = 1
    Doublette = 2
    AlreadyExists = 3
    WitholdingTaxIDB = 4
    AccountUnknown = 6
    TaxRuleUnknown = 7
    DatabaseNotExisting = 8
    ApplicationDataNotExisting = 9
    OperatingAccountIsEmpty = 10
    AccountHasInvalidFormat = 11
    CostCenterHasInvalidFormat = 12
    CostNumberHasInvalidFormat = 13
End Enum
