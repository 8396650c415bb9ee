Imports System.Globalization

Namespace Global.Ixnovia.Base.FormulaParser

    ''' <summary>
    ''' A formula of the booking rules, parsed once and evaluated against a context object.
    ''' The language: field names (properties of the context, e.g. Belegebene_Brutto, or keys of
    ''' a dictionary), numbers (1,5 or 1.5), strings in single quotes ('' for a quote), dates as
    ''' #yyyy-MM-dd#, true/false, the comparisons = &lt;&gt; &lt; &lt;= &gt; &gt;=, + - * / and
    ''' &amp; (text), the logic words und/oder/nicht (and/or/not), brackets and the functions of
    ''' the operator list, e.g. enthaelt(field; 'text') or isoneof(field; 'a'; 'b'). Arguments
    ''' are separated by ";". Words are not case-sensitive, texts compare without case.
    ''' Syntax errors land in Errors when the expression is made; errors while evaluating land
    ''' there too, and Eval then returns Nothing.
    ''' </summary>
    Public Class Expression

        Private ReadOnly _text As String
        Private ReadOnly _root As ExpressionNode
        Private ReadOnly _parseErrors As New List(Of ParseError)
        Private ReadOnly _errors As New List(Of ParseError)

        Public Sub New(text As String)
            _text = If(text, "")
            Try
                Dim parser As New ExpressionParser(_text)
                _root = parser.ParseAll()
            Catch ex As FormulaSyntaxException
                _parseErrors.Add(New ParseError(ex.Message, ex.Position))
                _root = Nothing
            End Try
            _errors.AddRange(_parseErrors)
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return _text
            End Get
        End Property

        ''' <summary>The syntax errors, and the errors of the last Eval.</summary>
        Public ReadOnly Property Errors As List(Of ParseError)
            Get
                Return _errors
            End Get
        End Property

        ''' <summary>
        ''' Evaluates the formula with the fields of context. Returns Boolean, Decimal, String
        ''' or Date; Nothing when the formula has errors.
        ''' </summary>
        Public Function Eval(context As Object) As Object
            _errors.Clear()
            _errors.AddRange(_parseErrors)
            If _root Is Nothing Then Return Nothing
            Try
                Return _root.Evaluate(New EvaluationScope(context))
            Catch ex As FormulaEvaluationException
                _errors.Add(New ParseError(ex.Message, ex.Position))
                Return Nothing
            End Try
        End Function

        Public Overrides Function ToString() As String
            Return _text
        End Function

    End Class

    ''' <summary>Reads the fields of the context an expression is evaluated against.</summary>
    Friend Class EvaluationScope

        Private ReadOnly _context As Object

        Friend Sub New(context As Object)
            _context = context
        End Sub

        Friend Function GetField(name As String, position As Integer) As Object
            If _context Is Nothing Then
                Throw New FormulaEvaluationException($"Unbekanntes Feld '{name}': es gibt keine Werte zum Auswerten.", position)
            End If

            Dim dictionary = TryCast(_context, IDictionary(Of String, Object))
            If dictionary IsNot Nothing Then
                For Each entry In dictionary
                    If String.Equals(entry.Key, name, StringComparison.OrdinalIgnoreCase) Then Return Values.Normalize(entry.Value)
                Next
                Throw New FormulaEvaluationException($"Unbekanntes Feld '{name}'.", position)
            End If

            Dim member = _context.GetType().GetProperty(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            If member Is Nothing OrElse member.GetIndexParameters().Length > 0 Then
                Throw New FormulaEvaluationException($"Unbekanntes Feld '{name}'.", position)
            End If
            Return Values.Normalize(member.GetValue(_context, Nothing))
        End Function

    End Class

    ''' <summary>Conversions and comparisons of the values a formula works with.</summary>
    Friend Module Values

        Friend ReadOnly German As CultureInfo = New CultureInfo("de-DE")

        ''' <summary>Numbers become Decimal, DBNull becomes Nothing, enums their name.</summary>
        Friend Function Normalize(value As Object) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Nothing
            If TypeOf value Is [Enum] Then Return value.ToString()
            Select Case Type.GetTypeCode(value.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return Convert.ToDecimal(value, CultureInfo.InvariantCulture)
                Case TypeCode.Char
                    Return value.ToString()
            End Select
            Return value
        End Function

        Friend Function AsText(value As Object) As String
            If value Is Nothing Then Return ""
            If TypeOf value Is Decimal Then Return DirectCast(value, Decimal).ToString(German)
            If TypeOf value Is Date Then
                Dim d = DirectCast(value, Date)
                Return If(d.TimeOfDay = TimeSpan.Zero, d.ToString("dd.MM.yyyy", German), d.ToString("dd.MM.yyyy HH:mm:ss", German))
            End If
            If TypeOf value Is Boolean Then Return If(DirectCast(value, Boolean), "true", "false")
            Return value.ToString()
        End Function

        Friend Function TryNumber(value As Object, ByRef number As Decimal) As Boolean
            If TypeOf value Is Decimal Then
                number = DirectCast(value, Decimal)
                Return True
            End If
            Dim text = TryCast(value, String)
            If text Is Nothing Then Return False
            text = text.Trim()
            If text = "" Then Return False
            ' A comma is the decimal separator of the rule texts (1,5); a point is taken as one
            ' when there is no comma (1.5).
            If text.Contains(",") Then
                Return Decimal.TryParse(text, NumberStyles.Number, German, number)
            End If
            Return Decimal.TryParse(text, NumberStyles.Number, CultureInfo.InvariantCulture, number)
        End Function

        Friend Function TryDate(value As Object, ByRef result As Date) As Boolean
            If TypeOf value Is Date Then
                result = DirectCast(value, Date)
                Return True
            End If
            Dim text = TryCast(value, String)
            If text Is Nothing Then Return False
            Dim formats = {"yyyy-MM-dd", "dd.MM.yyyy", "dd.MM.yyyy HH:mm:ss", "yyyy-MM-dd HH:mm:ss"}
            Return Date.TryParseExact(text.Trim(), formats, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function

        Friend Function ToBoolean(value As Object, position As Integer) As Boolean
            If TypeOf value Is Boolean Then Return DirectCast(value, Boolean)
            If TypeOf value Is Decimal Then Return DirectCast(value, Decimal) <> 0D
            Dim text = TryCast(value, String)
            If text IsNot Nothing Then
                Select Case text.Trim().ToLowerInvariant()
                    Case "true", "wahr" : Return True
                    Case "false", "falsch", "" : Return False
                End Select
            End If
            Throw New FormulaEvaluationException($"Der Wert '{AsText(value)}' ist kein Wahrheitswert.", position)
        End Function

        ''' <summary>
        ''' Compares two values: as numbers when both are numbers (or texts that read as numbers
        ''' beside a number), as dates when one is a date, as truth values when one is one,
        ''' otherwise as texts without case. Nothing counts as the empty text.
        ''' </summary>
        Friend Function Compare(left As Object, right As Object) As Integer
            Dim leftNumber, rightNumber As Decimal
            If (TypeOf left Is Decimal OrElse TypeOf right Is Decimal) AndAlso TryNumber(left, leftNumber) AndAlso TryNumber(right, rightNumber) Then
                Return leftNumber.CompareTo(rightNumber)
            End If
            Dim leftDate, rightDate As Date
            If (TypeOf left Is Date OrElse TypeOf right Is Date) AndAlso TryDate(left, leftDate) AndAlso TryDate(right, rightDate) Then
                Return leftDate.CompareTo(rightDate)
            End If
            If TypeOf left Is Boolean AndAlso TypeOf right Is Boolean Then
                Return DirectCast(left, Boolean).CompareTo(DirectCast(right, Boolean))
            End If
            Return String.Compare(AsText(left), AsText(right), StringComparison.OrdinalIgnoreCase)
        End Function

    End Module

    ''' <summary>A syntax error; the message names the place and what was expected.</summary>
    Friend Class FormulaSyntaxException
        Inherits Exception

        Friend Sub New(message As String, position As Integer)
            MyBase.New(message)
            Me.Position = position
        End Sub

        Friend ReadOnly Property Position As Integer
    End Class

    ''' <summary>An error while evaluating, e.g. an unknown field or a text in arithmetic.</summary>
    Friend Class FormulaEvaluationException
        Inherits Exception

        Friend Sub New(message As String, position As Integer)
            MyBase.New(message)
            Me.Position = position
        End Sub

        Friend ReadOnly Property Position As Integer
    End Class

End Namespace
