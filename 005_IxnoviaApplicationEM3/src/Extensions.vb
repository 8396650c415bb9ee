Imports System.Runtime.CompilerServices

Public Module Extensions

    ''' <summary>
    ''' returns the before part from a string
    ''' </summary>
    <Extension()> _
    Public Function Before(ByVal s As String, ByVal delimiter As String) As String
        Dim result As String
        ' No match returns the whole string, e.g. "abc-def".Before("-") gives "abc" and
        ' "abc".Before("-") gives "abc".
        Dim i As Integer = s.IndexOf(delimiter)
        If i = -1 Then
            result = s
        Else
            result = s.Substring(0, i)
        End If
        Return result
    End Function

    ''' <summary>
    ''' returns the after part from a string
    ''' </summary>
    <Extension()> _
    Public Function After(ByVal s As String, ByVal delimiter As String) As String
        Dim result As String
        Dim i As Integer = s.IndexOf(delimiter)
        ' No match or a delimiter at the very end gives "", e.g. "abc-".After("-") is "" and
        ' "abc-def".After("-") is "def".
        If i = -1 Then
            result = ""
        ElseIf i + delimiter.Length >= s.Length Then 'prevent overflow
            result = ""
        Else
            result = s.Substring(i + delimiter.Length)
        End If
        Return result
    End Function

    ''' <summary>
    ''' checks if a datarow can be used or if it is blank
    ''' </summary>
    <Extension()>
    Public Function IsValidRow(ByVal dr As DataRow) As Boolean

        ' Fields of a Deleted row cannot be read, and a Detached row belongs to no table, so both
        ' are skipped.
        If dr.RowState = DataRowState.Deleted OrElse dr.RowState = DataRowState.Detached Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' adds the validate results of a key; results of a key already present are appended to its list
    ''' </summary>
    <Extension()>
    Public Sub AddValidateResults(ByVal validateResults As Dictionary(Of String, List(Of ValidateResult)), ByVal key As String, ByVal keyResults As List(Of ValidateResult))
        If validateResults.ContainsKey(key) Then
            validateResults(key).AddRange(keyResults)
        Else
            validateResults.Add(key, keyResults)
        End If
    End Sub
End Module
