Namespace EM3.V2.Base
''' <summary>
''' A currency of CurrencyEnum with its ISO code. The stored CurrencyID is the enum value.
''' </summary>
Public Class Currency

    Public Sub New(id As CurrencyEnum, code As String)
        _ID = id
        _Code = code
    End Sub

    Public ReadOnly Property ID As CurrencyEnum
    Public ReadOnly Property Code As String

    ''' <summary>
    ''' Every currency, the entry "no currency" (ID -1, empty code) included.
    ''' </summary>
    Public Shared ReadOnly Property All As List(Of Currency)
        Get
            Return New List(Of Currency) From {
                New Currency(CurrencyEnum.None, ""),
                New Currency(CurrencyEnum.EUR, "EUR"), New Currency(CurrencyEnum.AUD, "AUD"),
                New Currency(CurrencyEnum.GBP, "GBP"), New Currency(CurrencyEnum.BGN, "BGN"),
                New Currency(CurrencyEnum.CNY, "CNY"), New Currency(CurrencyEnum.DKK, "DKK"),
                New Currency(CurrencyEnum.CAD, "CAD"), New Currency(CurrencyEnum.LVL, "LVL"),
                New Currency(CurrencyEnum.LTL, "LTL"), New Currency(CurrencyEnum.NOK, "NOK"),
                New Currency(CurrencyEnum.PLN, "PLN"), New Currency(CurrencyEnum.RUB, "RUB"),
                New Currency(CurrencyEnum.SEK, "SEK"), New Currency(CurrencyEnum.CHF, "CHF"),
                New Currency(CurrencyEnum.CZK, "CZK"), New Currency(CurrencyEnum.HUF, "HUF"),
                New Currency(CurrencyEnum.USD, "USD")
            }
        End Get
    End Property

    ''' <summary>
    ''' The ID of an ISO code (any case); -1 for Nothing, blank or an unknown code.
    ''' </summary>
    Public Shared Function IDByCode(code As String) As Integer
        If String.IsNullOrWhiteSpace(code) Then Return CurrencyEnum.None
        Dim found = All.FirstOrDefault(Function(e) String.Equals(e.Code, code.Trim, StringComparison.OrdinalIgnoreCase))
        If found Is Nothing Then Return CurrencyEnum.None
        Return found.ID
    End Function

    ''' <summary>
    ''' The ISO code of an ID; "" for -1 or an unknown ID.
    ''' </summary>
    Public Shared Function CodeByID(id As Integer) As String
        Dim found = All.FirstOrDefault(Function(e) e.ID = id)
        If found Is Nothing Then Return ""
        Return found.Code
    End Function

End Class
End Namespace
