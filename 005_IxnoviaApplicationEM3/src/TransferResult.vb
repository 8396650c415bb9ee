''' <summary>
''' Used as Return for the processing of transferring data to export tables
''' </summary>
Structure TransferResult
    ''' <summary>
    ''' When processing is completed. Invoice can be transferred.
    ''' Not transfer invoice, when some data were missing or faulty
    ''' </summary>
    Public Transferred As Boolean

    ''' <summary>
    ''' Only set when not transferred. ID of Text for message text from EM3_Fehlernummer
    ''' </summary>
    Public MessageID As Integer

    ''' <summary>
    ''' Only set when not transferred. Message text build from system text or error description for user
    ''' </summary>
    Public Message As String

    ''' <summary>
    ''' Number of additional transferred rows because of splitting bookings
    ''' Is 0 when no splitting took place
    ''' </summary>
    Public TransferredSplittingBookings As Integer


End Structure
