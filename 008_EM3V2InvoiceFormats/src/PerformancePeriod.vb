Public Class PerformancePeriod
    ''' <summary>
    ''' Der Freitextfeld der Leistungsperiode 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PerformancePeriod As String
        Get
            Return _PerformancePeriod
        End Get
    End Property
    Private _PerformancePeriod As String

    ''' <summary>
    ''' The same text as PerformancePeriod, under the name the conversion reads.
    ''' </summary>
    Public ReadOnly Property PerformancePeriodText As String
        Get
            Return _PerformancePeriod
        End Get
    End Property

    ''' <summary>
    ''' Datum, an dem die Leistungsperiode beginnt
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DeliveryDateFrom As Date
        Get
            Return _DeliveryDateFrom
        End Get
    End Property
    Private _DeliveryDateFrom As Date

    ''' <summary>
    ''' Datum, an dem die Leistungsperiode endet
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DeliveryDateTo As Date
        Get
            Return _DeliveryDateTo
        End Get
    End Property
    Private _DeliveryDateTo As Date

    ''' <summary>
    ''' Both ends are required. There is no check that the start comes before the end.
    ''' </summary>
    Public Sub New(ByVal deliveryDateFrom As Date, deliveryDateTo As Date)
        Dim EmptyDate As New Date

        ' A default Date marks a missing end of the period.
        If deliveryDateFrom = EmptyDate Then
            Throw New ApplicationException("Das Lieferdatum(von) muss angegeben werden.")
        End If
        If deliveryDateTo = EmptyDate Then
            Throw New ApplicationException("Das Lieferdatum(bis) muss angegeben werden.")
        End If

        ' The text uses Date.ToString, so it follows the current culture and includes the time
        ' of day. The same dates can therefore give different text on different machines.
        _PerformancePeriod = deliveryDateFrom.ToString & " - " & deliveryDateTo.ToString
        _DeliveryDateFrom = deliveryDateFrom
        _DeliveryDateTo = deliveryDateTo

    End Sub
End Class
