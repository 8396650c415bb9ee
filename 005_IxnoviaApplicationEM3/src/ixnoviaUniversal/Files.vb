Imports System.Globalization

Namespace Global.ixnoviaUniversal

    ''' <summary>File name helpers.</summary>
    Public NotInheritable Class Files
        Private Sub New()
        End Sub

        Public Class SplitFileNameResult
            Public Property Path As String = ""
            Public Property FileName As String = ""
            Public Property Extension As String = ""
            Public ReadOnly Property FileNameWithExtension As String
                Get
                    Return If(Extension = "", FileName, FileName & "." & Extension)
                End Get
            End Property
        End Class

        ''' <summary>Splits "C:\a\b.txt" (or a/b.txt) into folder "C:\a", name "b" and extension "txt".</summary>
        Public Shared Function SplitFileName(fullName As String) As SplitFileNameResult
            Dim result As New SplitFileNameResult()
            Dim separator As Integer = fullName.LastIndexOfAny({"\"c, "/"c})
            Dim name As String = fullName.Substring(separator + 1)
            If separator >= 0 Then result.Path = fullName.Substring(0, separator)
            Dim dot As Integer = name.LastIndexOf("."c)
            If dot > 0 Then
                result.FileName = name.Substring(0, dot)
                result.Extension = name.Substring(dot + 1)
            Else
                result.FileName = name
            End If
            Return result
        End Function
    End Class

    ''' <summary>Program versions as "major.minor.build" strings.</summary>
    Public NotInheritable Class Versioning
        Private Sub New()
        End Sub

        Public Shared Function ConvertStringToVersion(text As String) As Version
            Dim parts As String() = text.Trim.Split("."c)
            Dim numbers(2) As Integer
            For index As Integer = 0 To Math.Min(parts.Length, 3) - 1
                numbers(index) = Integer.Parse(parts(index), CultureInfo.InvariantCulture)
            Next
            Return New Version(numbers(0), numbers(1), numbers(2))
        End Function

        Public Shared Function ConvertVersionToString(version As Version) As String
            Return $"{version.Major}.{version.Minor}.{Math.Max(version.Build, 0)}"
        End Function
    End Class

    ''' <summary>Text helpers.</summary>
    Public NotInheritable Class Strings
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Completes a typed date to dd.MM.yyyy: "1.2.24" gives "01.02.2024", "010224" gives "01.02.2024",
        ''' "1.2." the date in the current year. A text that is no date comes back unchanged.
        ''' </summary>
        Public Shared Function NormalizeDate(text As String) As String
            Dim value As String = text.Trim
            If value = "" Then Return text
            Dim german As CultureInfo = CultureInfo.GetCultureInfo("de-DE")
            If value.All(AddressOf Char.IsDigit) AndAlso (value.Length = 6 OrElse value.Length = 8) Then
                value = value.Substring(0, 2) & "." & value.Substring(2, 2) & "." & value.Substring(4)
            End If
            If value.EndsWith(".") Then value &= Date.Today.Year.ToString
            Dim parsed As Date
            If Date.TryParseExact(value, {"d.M.yy", "d.M.yyyy"}, german, DateTimeStyles.None, parsed) Then
                Return parsed.ToString("dd.MM.yyyy", german)
            End If
            Return text
        End Function
    End Class
End Namespace
