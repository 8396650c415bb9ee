''' <summary>
''' Event data carrying a mandate's number and name, fixed when constructed and exposed only through
''' read-only properties.
''' </summary>
Friend Class MandateChangedEventArgs
    Inherits EventArgs

    Private _No As Integer = 0
    Private _Name As String = ""

    Friend Sub New(no As Integer, name As String)
        Me._No = no
        Me._Name = name
    End Sub

    Friend ReadOnly Property No As Integer
        Get
            Return Me._No
        End Get
    End Property

    Friend ReadOnly Property Name As String
        Get
            Return Me._Name
        End Get
    End Property

End Class
