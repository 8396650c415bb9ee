''' <summary>
''' Typed DataSet of the session log (Log): table tabLogs with ErrorType (0 information, 1 warning,
''' 2 error), DateOfEntry and Message.
''' </summary>
<Serializable()>
Partial Public Class LogDataSet
    Inherits DataSet

    Private ReadOnly _tabLogs As tabLogsDataTable

    Public Sub New()
        MyBase.New("LogDataSet")
        _tabLogs = New tabLogsDataTable()
        Me.Tables.Add(_tabLogs)
    End Sub

    Public ReadOnly Property tabLogs As tabLogsDataTable
        Get
            Return _tabLogs
        End Get
    End Property

    Partial Public Class tabLogsDataTable
        Inherits TypedTableBase(Of tabLogsRow)

        Public Sub New()
            Me.TableName = "tabLogs"
            Me.Columns.Add("ErrorType", GetType(Integer))
            Me.Columns.Add("DateOfEntry", GetType(Date))
            Me.Columns.Add("Message", GetType(String))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Function NewtabLogsRow() As tabLogsRow
            Return CType(Me.NewRow(), tabLogsRow)
        End Function

        Public Sub AddtabLogsRow(row As tabLogsRow)
            Me.Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New tabLogsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(tabLogsRow)
        End Function
    End Class

    Partial Public Class tabLogsRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property ErrorType As Integer
            Get
                Return CType(Me("ErrorType"), Integer)
            End Get
            Set(value As Integer)
                Me("ErrorType") = value
            End Set
        End Property

        Public Property DateOfEntry As Date
            Get
                Return CType(Me("DateOfEntry"), Date)
            End Get
            Set(value As Date)
                Me("DateOfEntry") = value
            End Set
        End Property

        Public Property Message As String
            Get
                Return CType(Me("Message"), String)
            End Get
            Set(value As String)
                Me("Message") = value
            End Set
        End Property
    End Class
End Class
