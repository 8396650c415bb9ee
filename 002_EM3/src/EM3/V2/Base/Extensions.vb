Namespace EM3.V2.Base
Public Module Extensions
    ' Gibt den String bis zum Trennungszeichen zurück.
    <System.Runtime.CompilerServices.Extension()>
    Public Function Before(ByVal s As String, ByVal delimiter As String) As String
        Dim Res As String
        Dim Pos As Integer

        ' Without a match the whole string comes back, and a Nothing string throws here.
        Pos = s.IndexOf(delimiter)
        If Pos = -1 Then
            Res = s
        Else
            Res = s.Substring(0, Pos)
        End If

        Return Res
    End Function

    ' Gibt den String nach dem Trennungszeichen zurück.    
    <System.Runtime.CompilerServices.Extension()>
    Public Function After(ByVal s As String, ByVal delimiter As String) As String
        Dim Res As String
        Dim Pos As Integer

        ' Only the first occurrence counts: "a:b:c" with ":" gives "b:c".
        Pos = s.IndexOf(delimiter)

        If Pos = -1 Then
            Res = ""
        Else

            If Pos + delimiter.Length >= s.Length Then
                Res = ""
            Else
                Res = s.Substring(Pos + delimiter.Length)
            End If

        End If

        Return Res
    End Function

    ''' <summary>
    ''' Überprüfen, ob Zeile noch gültig ist
    ''' </summary>
    ''' <param name="dr">Zeile des DataSets</param>
    ''' <returns>Liefert false, wenn Zeile Status gelöscht oder losgelöst hat</returns>
    <System.Runtime.CompilerServices.Extension()>
    Public Function IsValidRow(dr As System.Data.DataRow) As Boolean

        ' Field values of a Deleted row cannot be read, so check this before accessing columns.
        If dr.RowState = DataRowState.Deleted OrElse _
                dr.RowState = DataRowState.Detached Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Rounds halves away from zero: 2.345 gives 2.35. Adding 0.00D makes the scale at least two,
    ''' so 5 becomes 5.00.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Normalize(ByVal d As Decimal) As Decimal
        Return Decimal.Round(d, 2, MidpointRounding.AwayFromZero) + 0.00D
    End Function
End Module
End Namespace
