''' <summary>
''' Ways a document link is taken over; stored values are 0, 1 and 3.
''' </summary>
Enum DatevDocumentLinkTypes
    Nicht_übernehmen = 0
    Als_Beleglink = 1
    Als_Beleglink_für_DDMS = 3
End Enum
