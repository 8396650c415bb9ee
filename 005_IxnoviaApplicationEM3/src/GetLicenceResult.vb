''' <summary>
''' Licence check result: validity, file name tried, message text and ID.
''' </summary>
Structure GetLicenceResult
    Dim LicenceIsValid As Boolean
    Dim TriedLicenceFileName As String
    Dim MessageToShow As String
    Dim MessageID As Integer
End Structure
