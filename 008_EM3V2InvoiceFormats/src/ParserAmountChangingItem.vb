''' <summary>
''' A surcharge or discount that changes the invoice amount, either as a net or a gross value.
''' </summary>
Public Class ParserAmountChangingItem
    ''' <summary>
    ''' Betrag des Postens
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Amount As Decimal
        Get
            Return _Amount
        End Get
    End Property
    Private _Amount As Decimal

    ''' <summary>
    ''' Art der Zu-oder Abschläge
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property InvoiceAmountChangingItemType As EM3.V2.Base.EM3Invoice.InvoiceAmountChangingItemTypes
        Get
            Return _InvoiceAmountChangingItemType
        End Get
    End Property
    Private _InvoiceAmountChangingItemType As EM3.V2.Base.EM3Invoice.InvoiceAmountChangingItemTypes

    ''' <summary>
    ''' Gibt an, ob der Zu-oder Abschlag als Brutto-oder Nettobetrag vorliegt.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsGrossAmount As Boolean
        Get
            Return _IsGrossAmount
        End Get
    End Property
    Private _IsGrossAmount As Boolean

    ''' <summary>
    ''' Name, der angegeben werden kann
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Name As String
    ''' <summary>
    ''' Steuersatz(wenn angegeben), belegt mit -1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TaxRate As Decimal

    Public Sub New(ByVal invoiceAmountChangingItemType As EM3.V2.Base.EM3Invoice.InvoiceAmountChangingItemTypes, ByVal amount As Decimal, ByVal isGrossAmount As Boolean)

        ' Unknown is the only rejected type. This throws an ArgumentException, not the
        ' ApplicationException thrown by the other constructors.
        If invoiceAmountChangingItemType = EM3.V2.Base.EM3Invoice.InvoiceAmountChangingItemTypes.Unknown Then
            Throw New ArgumentException("Die Art des rechnungsbetragsändernden Postens muss angegeben werden.")
        End If

        _InvoiceAmountChangingItemType = invoiceAmountChangingItemType
        ' Rounded to cents with midpoints away from zero: 2.345 becomes 2.35 and -2.345
        ' becomes -2.35. The default Math.Round would give 2.34.
        _Amount = Math.Round(amount, 2, MidpointRounding.AwayFromZero)
        _IsGrossAmount = isGrossAmount
        Me.Name = ""
        ' -1 means no tax rate was given; 0 is a real rate.
        Me.TaxRate = -1
    End Sub

End Class
