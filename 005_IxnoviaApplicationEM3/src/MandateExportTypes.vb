''' <summary>
''' Mandate export targets; explicit values 0, 2, 1, 4, 5 differ from declaration order.
''' </summary>
Public Enum MandateExportTypes
    Datev_Format_2015 = 0
    Datev_Format_2018 = 2
    Datev_Unternehmen_Online = 1
    Datev_Unternehmen_Online_5 = 4
    ELO_Archiv = 5
End Enum
