''' <summary>
''' Field names produced by a replacement together with their resulting data type.
''' </summary>
Public Structure ReplaceFieldNamesResult
    Public ReplacedFieldNames As List(Of String)
    Public DataType As Type


End Structure
