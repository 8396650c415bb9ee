''' <summary>
''' Carries two filter values, an errors-only flag and a text, which the constructor sets to False
''' and an empty string. Both are plain read-write properties with no checks.
''' </summary>
Friend Class MandateZusaFilter
    ' Datenobjekt, das die Filterinformationen für die Zusammenstellungen-Abfrage enthält
    Private _ErrorsOnly As Boolean
    Private _Text As String

    Public Sub New()
        ErrorsOnly = False
        Text = ""
    End Sub

    Friend Property ErrorsOnly As Boolean
        Get
            Return _ErrorsOnly
        End Get
        Set(value As Boolean)
            _ErrorsOnly = value
        End Set
    End Property

    Friend Property Text As String
        Get
            Return _Text
        End Get
        Set(value As String)
            _Text = value
        End Set
    End Property

End Class
