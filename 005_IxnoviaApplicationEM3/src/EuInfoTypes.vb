''' <summary>
''' EU information kinds, with -1 meaning no information is given.
''' </summary>
Public Enum EuInfoTypes
    Keine_Info = -1
    EU_USt_ID = 1
End Enum
