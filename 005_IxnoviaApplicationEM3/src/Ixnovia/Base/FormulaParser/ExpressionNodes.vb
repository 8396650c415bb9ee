Namespace Global.Ixnovia.Base.FormulaParser

    ''' <summary>A node of a parsed formula.</summary>
    Friend MustInherit Class ExpressionNode

        Protected Sub New(position As Integer)
            Me.Position = position
        End Sub

        Friend ReadOnly Property Position As Integer

        Friend MustOverride Function Evaluate(scope As EvaluationScope) As Object

    End Class

    Friend Class ConstantNode
        Inherits ExpressionNode

        Private ReadOnly _value As Object

        Friend Sub New(position As Integer, value As Object)
            MyBase.New(position)
            _value = value
        End Sub

        Friend Overrides Function Evaluate(scope As EvaluationScope) As Object
            Return _value
        End Function
    End Class

    Friend Class FieldNode
        Inherits ExpressionNode

        Private ReadOnly _name As String

        Friend Sub New(position As Integer, name As String)
            MyBase.New(position)
            _name = name
        End Sub

        Friend Overrides Function Evaluate(scope As EvaluationScope) As Object
            Return scope.GetField(_name, Position)
        End Function
    End Class

    ''' <summary>und / oder; the right side is evaluated only when it decides.</summary>
    Friend Class LogicNode
        Inherits ExpressionNode

        Private ReadOnly _isAnd As Boolean
        Private ReadOnly _left, _right As ExpressionNode

        Friend Sub New(position As Integer, isAnd As Boolean, left As ExpressionNode, right As ExpressionNode)
            MyBase.New(position)
            _isAnd = isAnd
            _left = left
            _right = right
        End Sub

        Friend Overrides Function Evaluate(scope As EvaluationScope) As Object
            Dim left = ToBoolean(_left.Evaluate(scope), _left.Position)
            If _isAnd AndAlso Not left Then Return False
            If Not _isAnd AndAlso left Then Return True
            Return ToBoolean(_right.Evaluate(scope), _right.Position)
        End Function
    End Class

    Friend Class NotNode
        Inherits ExpressionNode

        Private ReadOnly _operand As ExpressionNode

        Friend Sub New(position As Integer, operand As ExpressionNode)
            MyBase.New(position)
            _operand = operand
        End Sub

        Friend Overrides Function Evaluate(scope As EvaluationScope) As Object
            Return Not ToBoolean(_operand.Evaluate(scope), _operand.Position)
        End Function
    End Class

    Friend Class ComparisonNode
        Inherits ExpressionNode

        Private ReadOnly _operator As String
        Private ReadOnly _left, _right As ExpressionNode

        Friend Sub New(position As Integer, [operator] As String, left As ExpressionNode, right As ExpressionNode)
            MyBase.New(position)
            _operator = [operator]
            _left = left
            _right = right
        End Sub

        Friend Overrides Function Evaluate(scope As EvaluationScope) As Object
            Dim result = Compare(_left.Evaluate(scope), _right.Evaluate(scope))
            Select Case _operator
                Case "=" : Return result = 0
                Case "<>" : Return result <> 0
                Case "<" : Return result < 0
                Case "<=" : Return result <= 0
                Case ">" : Return result > 0
                Case Else : Return result >= 0
            End Select
        End Function
    End Class

    ''' <summary>+ - * / on numbers; + and &amp; join texts.</summary>
    Friend Class ArithmeticNode
        Inherits ExpressionNode

        Private ReadOnly _operator As String
        Private ReadOnly _left, _right As ExpressionNode

        Friend Sub New(position As Integer, [operator] As String, left As ExpressionNode, right As ExpressionNode)
            MyBase.New(position)
            _operator = [operator]
            _left = left
            _right = right
        End Sub

        Friend Overrides Function Evaluate(scope As EvaluationScope) As Object
            Dim left = _left.Evaluate(scope)
            Dim right = _right.Evaluate(scope)
            If _operator = "&" Then Return AsText(left) & AsText(right)

            Dim leftNumber, rightNumber As Decimal
            If TryNumber(left, leftNumber) AndAlso TryNumber(right, rightNumber) Then
                Select Case _operator
                    Case "+" : Return leftNumber + rightNumber
                    Case "-" : Return leftNumber - rightNumber
                    Case "*" : Return leftNumber * rightNumber
                    Case Else
                        If rightNumber = 0D Then Throw New FormulaEvaluationException($"Division durch 0 an Position {Position}.", Position)
                        Return leftNumber / rightNumber
                End Select
            End If
            If _operator = "+" AndAlso (TypeOf left Is String OrElse TypeOf right Is String) Then Return AsText(left) & AsText(right)
            Throw New FormulaEvaluationException($"Der Operator '{_operator}' an Position {Position} rechnet nur mit Zahlen, nicht mit '{AsText(left)}' und '{AsText(right)}'.", Position)
        End Function
    End Class

    ''' <summary>
    ''' The functions of the rule operators (FormulaOperators, and the older leer/NichtLeer).
    ''' The first argument is the field, the others the values it is tested against.
    ''' </summary>
    Friend Class FunctionNode
        Inherits ExpressionNode

        Friend Class Definition
            Friend Name As String
            Friend MinArguments As Integer
            Friend MaxArguments As Integer
            Friend Test As Func(Of Object, List(Of Object), Boolean)
        End Class

        Private Shared ReadOnly _definitions As New List(Of Definition) From {
            Define("beginntMit", 2, 2, Function(f, v) Text(f).StartsWith(Text(v(0)), StringComparison.OrdinalIgnoreCase)),
            Define("beginntNichtMit", 2, 2, Function(f, v) Not Text(f).StartsWith(Text(v(0)), StringComparison.OrdinalIgnoreCase)),
            Define("endetMit", 2, 2, Function(f, v) Text(f).EndsWith(Text(v(0)), StringComparison.OrdinalIgnoreCase)),
            Define("endetNichtMit", 2, 2, Function(f, v) Not Text(f).EndsWith(Text(v(0)), StringComparison.OrdinalIgnoreCase)),
            Define("enthaelt", 2, 2, Function(f, v) Contains(f, v(0))),
            Define("enthaeltNicht", 2, 2, Function(f, v) Not Contains(f, v(0))),
            Define("isoneof", 1, Integer.MaxValue, Function(f, v) v.Any(Function(x) Compare(f, x) = 0)),
            Define("isnoneof", 1, Integer.MaxValue, Function(f, v) Not v.Any(Function(x) Compare(f, x) = 0)),
            Define("containssomeof", 1, Integer.MaxValue, Function(f, v) v.Any(Function(x) Contains(f, x))),
            Define("containsnoneof", 1, Integer.MaxValue, Function(f, v) Not v.Any(Function(x) Contains(f, x))),
            Define("leer", 1, 1, Function(f, v) Text(f).Trim() = ""),
            Define("NichtLeer", 1, 1, Function(f, v) Text(f).Trim() <> "")
        }

        Private Shared Function Define(name As String, min As Integer, max As Integer, test As Func(Of Object, List(Of Object), Boolean)) As Definition
            Return New Definition With {.Name = name, .MinArguments = min, .MaxArguments = max, .Test = test}
        End Function

        Private Shared Function Text(value As Object) As String
            Return AsText(value)
        End Function

        Private Shared Function Contains(field As Object, part As Object) As Boolean
            Return AsText(field).IndexOf(AsText(part), StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        Friend Shared Function Find(name As String) As Definition
            Return _definitions.FirstOrDefault(Function(d) String.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Private ReadOnly _definition As Definition
        Private ReadOnly _arguments As List(Of ExpressionNode)

        Friend Sub New(position As Integer, definition As Definition, arguments As List(Of ExpressionNode))
            MyBase.New(position)
            _definition = definition
            _arguments = arguments
        End Sub

        Friend Overrides Function Evaluate(scope As EvaluationScope) As Object
            Dim field = _arguments(0).Evaluate(scope)
            Dim values = _arguments.Skip(1).Select(Function(a) a.Evaluate(scope)).ToList()
            Return _definition.Test(field, values)
        End Function
    End Class

End Namespace
