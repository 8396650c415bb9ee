''' <summary>
''' The two origins match the Global and Mandate bands of RulePriority.
''' </summary>
Public Enum RuleOrigin
    ''' <summary>
    ''' Wird für Import auf Vorlagenebene verwendet
    ''' </summary>
    GlobalRule

    ''' <summary>
    ''' Wird für Import auf Mandantenebene verwendet
    ''' </summary>
    MandateRule


End Enum
