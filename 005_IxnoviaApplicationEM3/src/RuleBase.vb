' Holds one booking rule's settings and its compiled formula, which subclasses evaluate through
' TestExpression. Setting ParserText parses the text at once and keeps the resulting Expression in
' _expression, so a rule must receive non-empty parser text before any Test call reaches
' TestExpression. Parse and evaluation errors are all turned into ApplicationException messages
' naming the rule. Origin decides which table name the rule reports.
Imports Ixnovia.Base.FormulaParser
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice

Public Class RuleBase
    Public Property Id As Integer
    Public Property Name As String
    Public Property InvoiceTypeId As Integer
    Public Property Priority As Integer
    Public Property BookingLevel As Global.EM3.V2.Base.EM3Invoice.BookingLevels
    ''' <summary>
    ''' Defaults to GlobalRule, so TableName gives the global table unless Origin is changed.
    ''' </summary>
    Public Property Origin As RuleOrigin = RuleOrigin.GlobalRule

    Public ReadOnly Property TableName As String
        Get
            If Origin = RuleOrigin.GlobalRule Then
                Return "tabGlobalBookingRules"
            Else
                Return "tabMandateBookingRules"
            End If
        End Get
    End Property

    Public Property UserText As String

    Private _parserText As String = ""
    Public Property ParserText As String
        Get
            Return _parserText
        End Get
        Set(ByVal value As String)
            ' Assigning the current text again skips reparsing; an empty string clears both text
            ' and expression, so a later TestExpression throws "no expression".
            If value <> _parserText Then
                If value = "" Then
                    _parserText = ""
                    _expression = Nothing
                Else
                    _parserText = value
                    _expression = New Expression(value)
                    ' The new text and faulty expression are already stored when this throws, so
                    ' TestExpression will throw the same errors again if the rule is still used.
                    If _expression.Errors.Count > 0 Then
                        Dim errorText = String.Join(vbCrLf, _expression.Errors.Select(Function(e) e.Message).ToArray())
                        Throw New ApplicationException($"Error in rule {Name}: " & errorText)
                    End If
                End If
            End If
        End Set
    End Property

    Private _expression As Expression = Nothing
    Public Property ExpenseAccountA As String
    Public Property ExpenseAccount2 As String
    Public Property BookingKey As Integer
    Public Property CostCenter As String
    Public Property BookingText As String
    Public Property MarkInvoice As Boolean
    Public Property DatevLLCode As Integer
    Public Property Comment As String
    Public Property CostUnit As String
    Public Property SkipCostCenterInfo As Boolean
    Public Property SkipCostUnitInfo As Boolean
    Public Property EuInfo As Integer

    ''' <summary>
    ''' Parses ParserText into a separate Expression without touching _expression; with no errors it
    ''' returns an empty string, with errors it throws instead of returning them.
    ''' </summary>
    Public Function GetSyntaxErrors() As String
        Dim syntaxErrors As String = ""
        Dim parsedExpression = New Expression(Me.ParserText)
        If parsedExpression.Errors.Count > 0 Then
            syntaxErrors = String.Join(vbCrLf, parsedExpression.Errors.Select(Function(e) e.Message).ToArray())
            Throw New ApplicationException($"Error in rule {Name}: " & syntaxErrors)
        End If
        Return syntaxErrors
    End Function

    ''' <summary>
    ''' Precondition: ParserText set to non-empty, error-free text. Errors are checked both before
    ''' and after Eval because evaluation can add errors of its own to the same Expression.
    ''' </summary>
    Protected Function TestExpression(context As EvaluationContext) As Boolean
        If _expression Is Nothing Then
            Throw New ApplicationException($"Error in rule {Name}: no expression")
        End If
        If _expression.Errors.Count > 0 Then
            Dim errorText = String.Join(vbCrLf, _expression.Errors.Select(Function(e) e.Message).ToArray())
            Throw New ApplicationException($"Error in rule {Name}: " & errorText)
        End If

        ' CBool follows Visual Basic conversion rules: a numeric result is True when non-zero, and
        ' a value that cannot be converted raises InvalidCastException.
        Dim result As Boolean = CBool(_expression.Eval(context))
        If _expression.Errors.Count > 0 Then
            Dim errorText = String.Join(vbCrLf, _expression.Errors.Select(Function(e) e.Message).ToArray())
            Throw New ApplicationException($"Error in rule {Name}: " & errorText)
        End If
        Return result
    End Function
End Class
