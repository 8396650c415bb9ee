''' <summary>
''' A list prefilled with sixteen operators, each returning System.Boolean. Six are comparison
''' symbols that read the same for user and parser, and six are German text operators for starts
''' with, ends with and contains, plus their negations, whose parser tokens have no spaces or
''' umlauts. The last four are set operators that take a parameter list. GetOperator looks an entry
''' up by parser token, trimming both sides and comparing case-sensitively, and throws
''' ApplicationException unless exactly one entry matches. For example, " enthaelt " returns the
''' "enthält" entry, while "Enthaelt" throws, and so does any token added twice to the list.
''' </summary>
Public Class FormulaOperators
    Inherits System.Collections.Generic.List(Of FormulaOperator)

    Public Sub New()

        Add(New FormulaOperator("<", "<", "System.Boolean", False, False))
        Add(New FormulaOperator("<=", "<=", "System.Boolean", False, False))
        Add(New FormulaOperator("<>", "<>", "System.Boolean", False, False))
        Add(New FormulaOperator("=", "=", "System.Boolean", False, False))
        Add(New FormulaOperator(">", ">", "System.Boolean", False, False))
        Add(New FormulaOperator(">=", ">=", "System.Boolean", False, False))

        Add(New FormulaOperator("beginnt mit", "beginntMit", "System.Boolean", True, False))
        Add(New FormulaOperator("beginnt nicht mit", "beginntNichtMit", "System.Boolean", True, False))
        Add(New FormulaOperator("endet mit", "endetMit", "System.Boolean", True, False))
        Add(New FormulaOperator("endet nicht mit", "endetNichtMit", "System.Boolean", True, False))
        Add(New FormulaOperator("enthält", "enthaelt", "System.Boolean", True, False))
        Add(New FormulaOperator("enthält nicht", "enthaeltNicht", "System.Boolean", True, False))

        Add(New FormulaOperator("ist ein element aus", "isoneof", "System.Boolean", True, True))
        Add(New FormulaOperator("ist kein element aus", "isnoneof", "System.Boolean", True, True))
        Add(New FormulaOperator("enthält ein element aus", "containssomeof", "System.Boolean", True, True))
        Add(New FormulaOperator("enthält kein element aus", "containsnoneof", "System.Boolean", True, True))
    End Sub

    Public Function GetOperator(ByVal operatorForFormulaParser As String) As FormulaOperator
        Dim resultList As System.Collections.Generic.List(Of FormulaOperator) = (From currentOperator In Me
                                                                                Where currentOperator.OperatorForParser.Trim() = operatorForFormulaParser.Trim()).ToList

        If resultList Is Nothing OrElse resultList.Count <> 1 Then
            Throw New ApplicationException("Zum übergebenen Operator '" & operatorForFormulaParser & "' konnte nicht genau ein Eintrag gefunden werden.")
        End If
        Return resultList(0)
    End Function
End Class
