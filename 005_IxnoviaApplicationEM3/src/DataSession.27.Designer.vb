Partial Public Class DataSession
    Inherits Global.System.Data.DataSet
    
    Partial Public Class tabDatevBookingSetsRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property InvoiceID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.InvoiceIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'InvoiceID' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.InvoiceIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property DocumentLink() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.DocumentLinkColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DocumentLink' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.DocumentLinkColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Account() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.AccountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Account' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.AccountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ContraAccount() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.ContraAccountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ContraAccount' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.ContraAccountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property BookingKey() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.BookingKeyColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BookingKey' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.BookingKeyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property CostCenter() As String
            Get
                If Me.IsCostCenterNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tabletabDatevBookingSets.CostCenterColumn),String)
                End If
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.CostCenterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property CostUnit() As String
            Get
                If Me.IsCostUnitNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tabletabDatevBookingSets.CostUnitColumn),String)
                End If
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.CostUnitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property BookingText() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.BookingTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BookingText' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.BookingTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property AdditionalBookingText() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.AdditionalBookingTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AdditionalBookingText' in table 'tabDatevBookingSets' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.AdditionalBookingTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property VoucherNo1() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.VoucherNo1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VoucherNo1' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.VoucherNo1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property VoucherNo2() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.VoucherNo2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VoucherNo2' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.VoucherNo2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property VoucherDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.VoucherDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VoucherDate' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.VoucherDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property DeliveryDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.DeliveryDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DeliveryDate' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.DeliveryDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property BookingPeriod() As Date
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.BookingPeriodColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BookingPeriod' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.BookingPeriodColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property BookingSetAmountEUR() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.BookingSetAmountEURColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BookingSetAmountEUR' in table 'tabDatevBookingSets' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.BookingSetAmountEURColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property DebitCredit() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.DebitCreditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DebitCredit' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.DebitCreditColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property TaxRate() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.TaxRateColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TaxRate' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.TaxRateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Currency() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.CurrencyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Currency' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.CurrencyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ForeignCurrencyAmount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.ForeignCurrencyAmountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ForeignCurrencyAmount' in table 'tabDatevBookingSets' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.ForeignCurrencyAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property CurrencyExchangeRate() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.CurrencyExchangeRateColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrencyExchangeRate' in table 'tabDatevBookingSets' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.CurrencyExchangeRateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property EUInfo() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.EUInfoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EUInfo' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.EUInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Datev_L_L_Code() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.Datev_L_L_CodeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Datev_L_L_Code' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.Datev_L_L_CodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property InvoiceTableName() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.InvoiceTableNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'InvoiceTableName' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.InvoiceTableNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property InvoicePrimaryKeyID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.InvoicePrimaryKeyIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'InvoicePrimaryKeyID' in table 'tabDatevBookingSets' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.InvoicePrimaryKeyIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property InvoicePosition() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.InvoicePositionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'InvoicePosition' in table 'tabDatevBookingSets' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.InvoicePositionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property IsPayable() As Boolean
            Get
                Return CType(Me(Me.tabletabDatevBookingSets.IsPayableColumn),Boolean)
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.IsPayableColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property KeepInView() As Boolean
            Get
                Return CType(Me(Me.tabletabDatevBookingSets.KeepInViewColumn),Boolean)
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.KeepInViewColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property BookingRulePrimaryKeyID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.BookingRulePrimaryKeyIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BookingRulePrimaryKeyID' in table 'tabDatevBookingSets' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.BookingRulePrimaryKeyIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property BookingRuleTableName() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevBookingSets.BookingRuleTableNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BookingRuleTableName' in table 'tabDatevBookingSets' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.BookingRuleTableNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property BookingRuleName() As String
            Get
                Return CType(Me(Me.tabletabDatevBookingSets.BookingRuleNameColumn),String)
            End Get
            Set
                Me(Me.tabletabDatevBookingSets.BookingRuleNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsInvoiceIDNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.InvoiceIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetInvoiceIDNull()
            Me(Me.tabletabDatevBookingSets.InvoiceIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsDocumentLinkNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.DocumentLinkColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetDocumentLinkNull()
            Me(Me.tabletabDatevBookingSets.DocumentLinkColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsAccountNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.AccountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetAccountNull()
            Me(Me.tabletabDatevBookingSets.AccountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsContraAccountNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.ContraAccountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetContraAccountNull()
            Me(Me.tabletabDatevBookingSets.ContraAccountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsBookingKeyNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.BookingKeyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetBookingKeyNull()
            Me(Me.tabletabDatevBookingSets.BookingKeyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsCostCenterNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.CostCenterColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetCostCenterNull()
            Me(Me.tabletabDatevBookingSets.CostCenterColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsCostUnitNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.CostUnitColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetCostUnitNull()
            Me(Me.tabletabDatevBookingSets.CostUnitColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsBookingTextNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.BookingTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetBookingTextNull()
            Me(Me.tabletabDatevBookingSets.BookingTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsAdditionalBookingTextNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.AdditionalBookingTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetAdditionalBookingTextNull()
            Me(Me.tabletabDatevBookingSets.AdditionalBookingTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsVoucherNo1Null() As Boolean
            Return Me.IsNull(Me.tabletabDatevBookingSets.VoucherNo1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetVoucherNo1Null()
            Me(Me.tabletabDatevBookingSets.VoucherNo1Column) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
