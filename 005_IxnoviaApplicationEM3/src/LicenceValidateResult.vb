' Limits from licence validation: end date, version and server date-time.
Imports System

Structure LicenceValidateResult
    Dim LimitDate As DateTime
    Dim LimitVersion As String
    Dim ServerDateDateTime As DateTime
End Structure
