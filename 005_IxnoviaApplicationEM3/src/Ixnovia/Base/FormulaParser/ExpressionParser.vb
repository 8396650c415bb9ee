Imports System.Globalization
Imports System.Text

Namespace Global.Ixnovia.Base.FormulaParser

    Friend Enum TokenKind
        [End]
        Number
        Text
        [Date]
        Name
        [Operator]
        OpenBracket
        CloseBracket
        Separator
    End Enum

    Friend Class Token
        Friend Kind As TokenKind
        Friend Text As String
        Friend Value As Object
        Friend Position As Integer

        Friend Function Describe() As String
            Return If(Kind = TokenKind.End, "das Ende der Formel", "'" & Text & "'")
        End Function
    End Class

    ''' <summary>
    ''' Reads a formula text into a tree. Precedence, lowest first: oder, und, nicht, the
    ''' comparisons, + - &amp;, * /, the sign.
    ''' </summary>
    Friend Class ExpressionParser

        Private ReadOnly _tokens As New List(Of Token)
        Private _index As Integer

        Friend Sub New(text As String)
            Tokenize(text)
        End Sub

        Friend Function ParseAll() As ExpressionNode
            If Current.Kind = TokenKind.End Then Throw SyntaxError(Current, "Die Formel ist leer.")
            Dim node = ParseOr()
            If Current.Kind <> TokenKind.End Then Throw SyntaxError(Current, $"Operator oder Ende der Formel erwartet, aber {Current.Describe()} gefunden.")
            Return node
        End Function

        Private ReadOnly Property Current As Token
            Get
                Return _tokens(_index)
            End Get
        End Property

        Private Function IsWord(token As Token, ParamArray words() As String) As Boolean
            Return token.Kind = TokenKind.Name AndAlso words.Any(Function(w) String.Equals(w, token.Text, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function IsOperator(token As Token, ParamArray ops() As String) As Boolean
            Return token.Kind = TokenKind.Operator AndAlso ops.Contains(token.Text)
        End Function

        Private Shared Function SyntaxError(token As Token, detail As String) As FormulaSyntaxException
            Return New FormulaSyntaxException($"Syntaxfehler an Position {token.Position}: {detail}", token.Position)
        End Function

        Private Function ParseOr() As ExpressionNode
            Dim node = ParseAnd()
            While IsWord(Current, "oder", "or")
                Dim op = Current
                _index += 1
                node = New LogicNode(op.Position, False, node, ParseAnd())
            End While
            Return node
        End Function

        Private Function ParseAnd() As ExpressionNode
            Dim node = ParseNot()
            While IsWord(Current, "und", "and")
                Dim op = Current
                _index += 1
                node = New LogicNode(op.Position, True, node, ParseNot())
            End While
            Return node
        End Function

        Private Function ParseNot() As ExpressionNode
            If IsWord(Current, "nicht", "not") Then
                Dim op = Current
                _index += 1
                Return New NotNode(op.Position, ParseNot())
            End If
            Return ParseComparison()
        End Function

        Private Function ParseComparison() As ExpressionNode
            Dim node = ParseAdditive()
            If IsOperator(Current, "=", "<>", "<", "<=", ">", ">=") Then
                Dim op = Current
                _index += 1
                node = New ComparisonNode(op.Position, op.Text, node, ParseAdditive())
                If IsOperator(Current, "=", "<>", "<", "<=", ">", ">=") Then
                    Throw SyntaxError(Current, $"Zwei Vergleiche hintereinander; verbinden Sie sie mit 'und' oder 'oder'.")
                End If
            End If
            Return node
        End Function

        Private Function ParseAdditive() As ExpressionNode
            Dim node = ParseTerm()
            While IsOperator(Current, "+", "-", "&")
                Dim op = Current
                _index += 1
                node = New ArithmeticNode(op.Position, op.Text, node, ParseTerm())
            End While
            Return node
        End Function

        Private Function ParseTerm() As ExpressionNode
            Dim node = ParseUnary()
            While IsOperator(Current, "*", "/")
                Dim op = Current
                _index += 1
                node = New ArithmeticNode(op.Position, op.Text, node, ParseUnary())
            End While
            Return node
        End Function

        Private Function ParseUnary() As ExpressionNode
            If IsOperator(Current, "-", "+") Then
                Dim op = Current
                _index += 1
                Dim operand = ParseUnary()
                If op.Text = "+" Then Return operand
                Return New ArithmeticNode(op.Position, "-", New ConstantNode(op.Position, 0D), operand)
            End If
            Return ParsePrimary()
        End Function

        Private Function ParsePrimary() As ExpressionNode
            Dim token = Current
            Select Case token.Kind
                Case TokenKind.Number, TokenKind.Text, TokenKind.Date
                    _index += 1
                    Return New ConstantNode(token.Position, token.Value)

                Case TokenKind.OpenBracket
                    _index += 1
                    Dim inner = ParseOr()
                    If Current.Kind <> TokenKind.CloseBracket Then Throw SyntaxError(Current, $"')' erwartet, aber {Current.Describe()} gefunden.")
                    _index += 1
                    Return inner

                Case TokenKind.Name
                    If IsWord(token, "und", "and", "oder", "or", "nicht", "not") Then
                        Throw SyntaxError(token, $"Wert erwartet, aber {token.Describe()} gefunden.")
                    End If
                    _index += 1
                    If IsWord(token, "true", "wahr") Then Return New ConstantNode(token.Position, True)
                    If IsWord(token, "false", "falsch") Then Return New ConstantNode(token.Position, False)
                    If Current.Kind = TokenKind.OpenBracket Then Return ParseFunction(token)
                    Return New FieldNode(token.Position, token.Text)
            End Select
            Throw SyntaxError(token, $"Wert erwartet, aber {token.Describe()} gefunden.")
        End Function

        Private Function ParseFunction(nameToken As Token) As ExpressionNode
            Dim definition = FunctionNode.Find(nameToken.Text)
            If definition Is Nothing Then Throw SyntaxError(nameToken, $"Unbekannte Funktion '{nameToken.Text}'.")
            _index += 1 ' (
            Dim arguments As New List(Of ExpressionNode)
            If Current.Kind <> TokenKind.CloseBracket Then
                arguments.Add(ParseOr())
                While Current.Kind = TokenKind.Separator
                    _index += 1
                    arguments.Add(ParseOr())
                End While
            End If
            If Current.Kind <> TokenKind.CloseBracket Then Throw SyntaxError(Current, $"';' oder ')' erwartet, aber {Current.Describe()} gefunden.")
            _index += 1
            If arguments.Count < definition.MinArguments OrElse arguments.Count > definition.MaxArguments Then
                Dim expected = If(definition.MaxArguments = Integer.MaxValue, $"mindestens {definition.MinArguments}", definition.MinArguments.ToString())
                Throw SyntaxError(nameToken, $"Die Funktion '{nameToken.Text}' erwartet {expected} Argumente, nicht {arguments.Count}.")
            End If
            Return New FunctionNode(nameToken.Position, definition, arguments)
        End Function

        Private Sub Tokenize(text As String)
            Dim pos = 0
            While pos < text.Length
                Dim c = text(pos)
                Dim token As New Token With {.Position = pos + 1}
                If Char.IsWhiteSpace(c) Then
                    pos += 1
                    Continue While
                ElseIf Char.IsDigit(c) Then
                    Dim start = pos
                    While pos < text.Length AndAlso Char.IsDigit(text(pos))
                        pos += 1
                    End While
                    If pos + 1 < text.Length AndAlso (text(pos) = ","c OrElse text(pos) = "."c) AndAlso Char.IsDigit(text(pos + 1)) Then
                        pos += 1
                        While pos < text.Length AndAlso Char.IsDigit(text(pos))
                            pos += 1
                        End While
                    End If
                    token.Kind = TokenKind.Number
                    token.Text = text.Substring(start, pos - start)
                    token.Value = Decimal.Parse(token.Text.Replace(","c, "."c), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture)
                ElseIf c = "'"c Then
                    Dim value As New StringBuilder
                    pos += 1
                    Dim closed = False
                    While pos < text.Length
                        If text(pos) = "'"c Then
                            If pos + 1 < text.Length AndAlso text(pos + 1) = "'"c Then
                                value.Append("'"c)
                                pos += 2
                                Continue While
                            End If
                            pos += 1
                            closed = True
                            Exit While
                        End If
                        value.Append(text(pos))
                        pos += 1
                    End While
                    If Not closed Then Throw New FormulaSyntaxException($"Syntaxfehler an Position {token.Position}: Der Text ist nicht mit ' abgeschlossen.", token.Position)
                    token.Kind = TokenKind.Text
                    token.Text = text.Substring(token.Position - 1, pos - token.Position + 1)
                    token.Value = value.ToString()
                ElseIf c = "#"c Then
                    Dim closing = text.IndexOf("#"c, pos + 1)
                    If closing < 0 Then Throw New FormulaSyntaxException($"Syntaxfehler an Position {token.Position}: Das Datum ist nicht mit # abgeschlossen.", token.Position)
                    Dim inner = text.Substring(pos + 1, closing - pos - 1).Trim()
                    Dim dateValue As Date
                    If Not Date.TryParseExact(inner, {"yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "dd.MM.yyyy", "M/d/yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, dateValue) Then
                        Throw New FormulaSyntaxException($"Syntaxfehler an Position {token.Position}: '{inner}' ist kein Datum (erwartet #jjjj-MM-tt#).", token.Position)
                    End If
                    token.Kind = TokenKind.Date
                    token.Text = text.Substring(pos, closing - pos + 1)
                    token.Value = dateValue
                    pos = closing + 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim start = pos
                    While pos < text.Length AndAlso (Char.IsLetterOrDigit(text(pos)) OrElse text(pos) = "_"c)
                        pos += 1
                    End While
                    token.Kind = TokenKind.Name
                    token.Text = text.Substring(start, pos - start)
                ElseIf c = "("c Then
                    token.Kind = TokenKind.OpenBracket
                    token.Text = "("
                    pos += 1
                ElseIf c = ")"c Then
                    token.Kind = TokenKind.CloseBracket
                    token.Text = ")"
                    pos += 1
                ElseIf c = ";"c Then
                    token.Kind = TokenKind.Separator
                    token.Text = ";"
                    pos += 1
                Else
                    Dim two = If(pos + 1 < text.Length, text.Substring(pos, 2), "")
                    If two = "<>" OrElse two = "<=" OrElse two = ">=" Then
                        token.Text = two
                    ElseIf "=<>+-*/&".IndexOf(c) >= 0 Then
                        token.Text = c.ToString()
                    Else
                        Throw New FormulaSyntaxException($"Syntaxfehler an Position {token.Position}: Unerwartetes Zeichen '{c}'.", token.Position)
                    End If
                    token.Kind = TokenKind.Operator
                    pos += token.Text.Length
                End If
                _tokens.Add(token)
            End While
            _tokens.Add(New Token With {.Kind = TokenKind.End, .Text = "", .Position = text.Length + 1})
        End Sub

    End Class

End Namespace
