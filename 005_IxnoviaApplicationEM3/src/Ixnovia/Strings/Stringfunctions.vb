Imports System.Text.RegularExpressions

Namespace Global.Ixnovia.Strings

    ''' <summary>Text functions of the maker's library.</summary>
    Public NotInheritable Class Stringfunctions
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Would decode a licence bridging code issued by ixnovia. The coding of these codes is not
        ''' available, and no licence may be let through: every code is rejected.
        ''' </summary>
        Public Shared Function DecryptStringSimple(code As String) As String
            Throw New ArgumentException("Der Überbrückungscode kann nicht gelesen werden.")
        End Function
    End Class

    ''' <summary>Search helpers.</summary>
    Public NotInheritable Class Functions
        Private Sub New()
        End Sub

        ''' <summary>
        ''' One regular expression for each file search pattern (* any characters, ? one character, case
        ''' ignored, the whole name must match), e.g. "*.tmp" gives ^.*\.tmp$. Empty patterns are skipped.
        ''' The prefix is put before each pattern.
        ''' </summary>
        Public Shared Function SearchPatternToRegex(patterns As String(), prefix As String) As Regex()
            Dim expressions As New List(Of Regex)
            For Each pattern As String In patterns
                If pattern Is Nothing OrElse pattern.Trim = "" Then Continue For
                Dim expression As String = Regex.Escape(If(prefix, "") & pattern.Trim).Replace("\*", ".*").Replace("\?", ".")
                expressions.Add(New Regex("^" & expression & "$", RegexOptions.IgnoreCase))
            Next
            Return expressions.ToArray
        End Function
    End Class
End Namespace

Namespace Global.Ixnovia.Messenger

    ''' <summary>The program modules that report exceptions.</summary>
    Public Enum ModuleNumbers
        mnEM3 = 1
    End Enum

    ''' <summary>Kinds of exceptions shown by Messenger.ShowException.</summary>
    Public Enum EnumException
        DataBindIssue = 1
    End Enum
End Namespace
