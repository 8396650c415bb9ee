''' <summary>
''' Event data holding a single date, which is passed in at construction and exposed read-only as
''' TimePeriodDate.
''' </summary>
Friend Class TimePeriodChangedEventArgs
    Inherits EventArgs
    Private _TimePeriodDate As Date = Nothing

    Friend Sub New(ByVal timePeriod As Date)
        _TimePeriodDate = timePeriod
    End Sub

    Friend ReadOnly Property TimePeriodDate() As Date
        Get
            Return _TimePeriodDate
        End Get
    End Property
End Class
