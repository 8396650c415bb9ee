''' <summary>
''' Priority bounds: 0 to 99 for global rules, 100 to 199 for mandate rules.
''' </summary>
Public Enum RulePriority
    LowestGlobal = 0
    HighestGlobal = 99
    LowestMandate = 100
    HighestMandate = 199
End Enum
