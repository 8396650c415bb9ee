''' <summary>
''' One sum at a given level: net, VAT and gross, plus the items it adds up.
''' </summary>
Public Class ParserSumAmount
    ''' <summary>
    ''' Die Summenebene. PosItems, PosSums, GroupItems, Document uvm.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Level As EM3.V2.Base.EM3Invoice.SumAmountLevels
        Get
            Return _Level
        End Get
    End Property
    Private _Level As EM3.V2.Base.EM3Invoice.SumAmountLevels

    ''' <summary>
    ''' Der Nettobetrag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Net As Decimal
        Get
            Return _Net
        End Get
    End Property
    Private _Net As Decimal

    ''' <summary>
    ''' Der Steuerbetrag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VAT As Decimal
        Get
            Return _VAT
        End Get
    End Property
    Private _VAT As Decimal

    ''' <summary>
    ''' Der Bruttobetrag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Gross As Decimal
        Get
            Return _Gross
        End Get
    End Property
    Private _Gross As Decimal

    ''' <summary>
    ''' Alle Posten, die bei dieser Summe zusammengezählt werden.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SumItems As List(Of ISumItem)
        Get
            Return _SumItems
        End Get
    End Property
    Private _SumItems As List(Of ISumItem)

    Public Property Name As String
    Public Property No As Integer

    ''' <summary>
    ''' Erstellt die Werte, die alle Summenbeträge betreffen.
    ''' </summary>
    ''' <param name="level"></param>
    ''' <param name="net"></param>
    ''' <param name="vat"></param>
    ''' <param name="gross"></param>
    ''' <remarks></remarks>
    Sub New(ByVal level As EM3.V2.Base.EM3Invoice.SumAmountLevels, ByVal net As Decimal,
            ByVal vat As Decimal, ByVal gross As Decimal, ByVal sumItems As List(Of ISumItem))

        ' -1 marks a missing level.
        If level = -1 Then
            Throw New ApplicationException("Die Summenebene muss angegeben werden.")
        Else
            ' A group sum needs either items to sum up or its own amounts. Only all three
            ' amounts being zero with no items throws; net 10, VAT 0, gross 0 is accepted.
            ' Other levels accept zero amounts and Nothing items.
            If level = EM3.V2.Base.EM3Invoice.SumAmountLevels.GroupSum Then
                If sumItems Is Nothing OrElse sumItems.Count = 0 Then
                    If net = 0 AndAlso vat = 0 AndAlso gross = 0 Then
                        Throw New ApplicationException("Für Gruppensummen müssen Posten übergeben werden, aus denen die Gruppensumme berechnet werden kann oder die
                                                Gruppensumme selbst als Netto-, Brutto- und Steuerbetrag.")
                    End If
                End If
            End If
        End If

        ' Amounts are stored as given; there is no rounding and no check that net plus VAT
        ' equals gross.
        _Level = level
        _Net = net
        _VAT = vat
        _Gross = gross
        ' The list is stored by reference, so later changes to it show in SumItems. It may be
        ' Nothing outside group sums.
        _SumItems = sumItems

        ' Name and No are not constructor arguments; they start as "" and 0.
        Me.Name = ""
        Me.No = 0
    End Sub

End Class
