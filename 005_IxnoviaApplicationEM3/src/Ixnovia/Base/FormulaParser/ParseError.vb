Namespace Global.Ixnovia.Base.FormulaParser

    ''' <summary>
    ''' One error of a formula: a syntax error found while parsing, or an error met while
    ''' evaluating (unknown field, wrong operand). Position is the 1-based character position in
    ''' the formula text, 0 when the error has no place in the text.
    ''' </summary>
    Public Class ParseError

        Public Sub New(message As String, position As Integer)
            _Message = message
            _Position = position
        End Sub

        Public ReadOnly Property Message As String

        Public ReadOnly Property Position As Integer

        Public Overrides Function ToString() As String
            Return Message
        End Function

    End Class

End Namespace
