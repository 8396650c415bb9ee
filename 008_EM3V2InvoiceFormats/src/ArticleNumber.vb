''' <summary>
''' Holds one article number together with its kind. The kind is fixed at construction and
''' read-only, while the number text stays settable. The constructor rejects a kind of -1 and starts
''' the number as an empty string, so ArticleNo is never Nothing unless a caller later sets it so.
''' </summary>
Public Class ArticleNumber
    ''' <summary>
    ''' Die Art der Nummer.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ArticleNumberTypeID As Base.ArticleNumberTypeEnum
        Get
            Return _ArticleNumberTypeID
        End Get
    End Property
    Private _ArticleNumberTypeID As Base.ArticleNumberTypeEnum

    ''' <summary>
    ''' Die eigentliche Artikelnummer 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ArticleNo As String
        Get
            Return _ArticleNo
        End Get
        Set(value As String)
            _ArticleNo = value
        End Set
    End Property
    Private _ArticleNo As String

    Public Sub New(ByVal articleNumberTypeID As Base.ArticleNumberTypeEnum)

        ' A kind of -1 marks a missing value; every other value passes, even one the enum does not
        ' name.
        If articleNumberTypeID = -1 Then
            Throw New ApplicationException("Die Art der Artikelnummer muss angegeben werden.")
        End If

        _ArticleNumberTypeID = articleNumberTypeID
        Me.ArticleNo = ""

    End Sub


End Class
