''' <summary>
''' Result for UpdateConfiguration of mandant
''' </summary>
Public Structure UpdateResult
    ''' <summary>
    ''' Both counters start at 0, because structure fields default to zero.
    ''' </summary>
    Dim Updated As Integer

    Dim NotUpdated As Integer


End Structure
