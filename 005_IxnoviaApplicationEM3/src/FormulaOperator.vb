''' <summary>
''' Describes one formula operator: the text shown to users, the token handed to the parser, the
''' result type name as a string, whether it is written as a function and whether it takes a
''' parameter list. All five values are set only by the constructor and are read through read-only
''' properties.
''' </summary>
Public Class FormulaOperator

    Private _OperatorForUser As String
    Private _OperatorForParser As String
    Private _DataType As String
    Private _IsFunction As Boolean
    Private _HasParameterList As Boolean

    Public Sub New(ByVal operatorForUser As String, operatorForParser As String, dataType As String, isFunction As Boolean, hasParameterList As Boolean)
        _OperatorForUser = operatorForUser
        _OperatorForParser = operatorForParser
        _DataType = dataType
        _IsFunction = isFunction
        _HasParameterList = hasParameterList
    End Sub

    Public ReadOnly Property OperatorForUser As String
        Get
            Return _OperatorForUser
        End Get
    End Property

    Public ReadOnly Property OperatorForParser As String
        Get
            Return _OperatorForParser
        End Get
    End Property

    Public ReadOnly Property DataType As String
        Get
            Return _DataType
        End Get
    End Property

    Public ReadOnly Property IsFunction As Boolean
        Get
            Return _IsFunction
        End Get
    End Property

    Public ReadOnly Property HasParameterList As Boolean
        Get
            Return _HasParameterList
        End Get
    End Property

End Class
