Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.ixnoviaUniversal.Validators

    ''' <summary>
    ''' What every validator shares: the caption of the field it checks, the message id shown when a
    ''' value is refused, and whether an empty value or zero is allowed.
    ''' </summary>
    Public MustInherit Class Validator
        Protected Sub New(fieldCaption As String)
            Me.FieldCaption = fieldCaption
        End Sub

        Public ReadOnly Property FieldCaption As String
        Public Property GeneralMessage As Integer = 0
        Public Property EmptyAllowed As Boolean = False
        ' Off unless a caller allows it: the program sets ZeroAllowed = True wherever zero means "not set".
        Public Property ZeroAllowed As Boolean = False
        Public Property BasicType As Type = GetType(String)

        ''' <summary>True when the value is acceptable.</summary>
        Public Function Validate(value As String) As Boolean
            If value Is Nothing OrElse value.Trim.Length = 0 Then Return EmptyAllowed
            Return ValidateValue(value.Trim)
        End Function

        Protected MustOverride Function ValidateValue(value As String) As Boolean
    End Class

    ''' <summary>A whole number between LowerBound and UpperBound.</summary>
    Public Class IntegerValidator
        Inherits Validator
        Public Sub New(fieldCaption As String)
            MyBase.New(fieldCaption)
            BasicType = GetType(Integer)
        End Sub

        Public Property LowerBound As Long = Integer.MinValue
        Public Property UpperBound As Long = Integer.MaxValue

        Protected Overrides Function ValidateValue(value As String) As Boolean
            Dim number As Long
            If Not Long.TryParse(value, NumberStyles.Integer, CultureInfo.CurrentCulture, number) Then Return False
            If BasicType Is GetType(Integer) AndAlso (number < Integer.MinValue OrElse number > Integer.MaxValue) Then Return False
            ' Zero stands for "not set": with ZeroAllowed it passes whatever the bounds (a debtor range of 0 0, DebitorNo 0).
            If number = 0 Then Return ZeroAllowed
            Return number >= LowerBound AndAlso number <= UpperBound
        End Function
    End Class

    ''' <summary>A decimal number between LowerBound and UpperBound with at most MaxDecimalPlaces places.</summary>
    Public Class DecimalValidator
        Inherits Validator
        Public Sub New(fieldCaption As String)
            MyBase.New(fieldCaption)
            BasicType = GetType(Decimal)
        End Sub

        Public Property LowerBound As Decimal = Decimal.MinValue
        Public Property UpperBound As Decimal = Decimal.MaxValue
        Public Property MaxDecimalPlaces As Integer = 28

        Protected Overrides Function ValidateValue(value As String) As Boolean
            Dim number As Decimal
            If Not Decimal.TryParse(value, NumberStyles.Number, CultureInfo.CurrentCulture, number) Then Return False
            If number = 0 AndAlso Not ZeroAllowed Then Return False
            If Decimal.Round(number, MaxDecimalPlaces) <> number Then Return False
            Return number >= LowerBound AndAlso number <= UpperBound
        End Function
    End Class

    ''' <summary>A text of at most MaxLength characters.</summary>
    Public Class StringValidator
        Inherits Validator
        Public Sub New(fieldCaption As String)
            MyBase.New(fieldCaption)
        End Sub

        Public Property MaxLength As Integer = Integer.MaxValue

        Protected Overrides Function ValidateValue(value As String) As Boolean
            If value = "0" AndAlso Not ZeroAllowed Then Return False
            Return value.Length <= MaxLength
        End Function
    End Class

    ''' <summary>The path of a folder that exists.</summary>
    Public Class PathValidator
        Inherits Validator
        Public Sub New(fieldCaption As String)
            MyBase.New(fieldCaption)
        End Sub

        Protected Overrides Function ValidateValue(value As String) As Boolean
            If value.IndexOfAny(Path.GetInvalidPathChars) >= 0 Then Return False
            Return Directory.Exists(value)
        End Function
    End Class

    ''' <summary>A VAT identification number: two letters of the country, then 2 to 13 letters or digits.</summary>
    Public Class UstIDValidator
        Inherits Validator
        Public Sub New(fieldCaption As String)
            MyBase.New(fieldCaption)
        End Sub

        Protected Overrides Function ValidateValue(value As String) As Boolean
            Return Regex.IsMatch(value.Replace(" ", "").ToUpperInvariant, "^[A-Z]{2}[0-9A-Z+*]{2,13}$")
        End Function
    End Class
End Namespace
