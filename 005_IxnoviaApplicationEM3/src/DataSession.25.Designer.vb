Option Strict Off
Option Explicit On

Partial Public Class DataSession
    Inherits Global.System.Data.DataSet
    
    Partial Public Class tabDatevFormat2015ExportRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetAdjustDeliveryDateNull()
            Me(Me.tabletabDatevFormat2015Export.AdjustDeliveryDateColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class tabDatevDocumentPackageExportRow
        Inherits Global.System.Data.DataRow
        
        Private tabletabDatevDocumentPackageExport As tabDatevDocumentPackageExportDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletabDatevDocumentPackageExport = CType(Me.Table,tabDatevDocumentPackageExportDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property DatevDocumentPackageExportID() As Integer
            Get
                Return CType(Me(Me.tabletabDatevDocumentPackageExport.DatevDocumentPackageExportIDColumn),Integer)
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackageExport.DatevDocumentPackageExportIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExportID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackageExport.ExportIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExportID' in table 'tabDatevDocumentPackageExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackageExport.ExportIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExportPath() As String
            Get
                Return CType(Me(Me.tabletabDatevDocumentPackageExport.ExportPathColumn),String)
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackageExport.ExportPathColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property AddressName() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackageExport.AddressNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AddressName' in table 'tabDatevDocumentPackageExport' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackageExport.AddressNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Address() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackageExport.AddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Address' in table 'tabDatevDocumentPackageExport' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackageExport.AddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property PostalCode() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackageExport.PostalCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PostalCode' in table 'tabDatevDocumentPackageExport' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackageExport.PostalCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property City() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackageExport.CityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'City' in table 'tabDatevDocumentPackageExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackageExport.CityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property UseDeliveryDate() As Boolean
            Get
                Return CType(Me(Me.tabletabDatevDocumentPackageExport.UseDeliveryDateColumn),Boolean)
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackageExport.UseDeliveryDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property AdjustDeliveryDate() As Boolean
            Get
                Return CType(Me(Me.tabletabDatevDocumentPackageExport.AdjustDeliveryDateColumn),Boolean)
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackageExport.AdjustDeliveryDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property tabMandateExportsRow() As tabMandateExportsRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_tabMandateExports_tabDatevDocumentPackageExport")),tabMandateExportsRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_tabMandateExports_tabDatevDocumentPackageExport"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsExportIDNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevDocumentPackageExport.ExportIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetExportIDNull()
            Me(Me.tabletabDatevDocumentPackageExport.ExportIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsAddressNameNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevDocumentPackageExport.AddressNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetAddressNameNull()
            Me(Me.tabletabDatevDocumentPackageExport.AddressNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsAddressNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevDocumentPackageExport.AddressColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetAddressNull()
            Me(Me.tabletabDatevDocumentPackageExport.AddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsPostalCodeNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevDocumentPackageExport.PostalCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetPostalCodeNull()
            Me(Me.tabletabDatevDocumentPackageExport.PostalCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsCityNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevDocumentPackageExport.CityColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetCityNull()
            Me(Me.tabletabDatevDocumentPackageExport.CityColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class tabMandateBookingRulesRow
        Inherits Global.System.Data.DataRow
        
        Private tabletabMandateBookingRules As tabMandateBookingRulesDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletabMandateBookingRules = CType(Me.Table,tabMandateBookingRulesDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property WholeRuleID() As Integer
            Get
                Return CType(Me(Me.tabletabMandateBookingRules.WholeRuleIDColumn),Integer)
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.WholeRuleIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property WholeRuleName() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.WholeRuleNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WholeRuleName' in table 'tabMandateBookingRules' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.WholeRuleNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExpenseAccount() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.ExpenseAccountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExpenseAccount' in table 'tabMandateBookingRules' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.ExpenseAccountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property BookingKey() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.BookingKeyColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BookingKey' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.BookingKeyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property CostCenter() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.CostCenterColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CostCenter' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.CostCenterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property BookingText() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.BookingTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BookingText' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.BookingTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property WholeRuleText() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.WholeRuleTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WholeRuleText' in table 'tabMandateBookingRules' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.WholeRuleTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property MarkInvoice() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.MarkInvoiceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MarkInvoice' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.MarkInvoiceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property InvoiceFormatIxnoviaID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.InvoiceFormatIxnoviaIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'InvoiceFormatIxnoviaID' in table 'tabMandateBookingRules' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.InvoiceFormatIxnoviaIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ValidFromMonth() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.ValidFromMonthColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValidFromMonth' in table 'tabMandateBookingRules' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.ValidFromMonthColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ValidFromYear() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.ValidFromYearColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValidFromYear' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.ValidFromYearColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Datev_L_L_Code() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.Datev_L_L_CodeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Datev_L_L_Code' in table 'tabMandateBookingRules' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.Datev_L_L_CodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property LastUsedDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.LastUsedDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LastUsedDate' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.LastUsedDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Comment() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.CommentColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Comment' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.CommentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Priority() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.PriorityColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Priority' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.PriorityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property CostUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.CostUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CostUnit' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.CostUnitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property SkipCostCenterInfo() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.SkipCostCenterInfoColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SkipCostCenterInfo' in table 'tabMandateBookingRules' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.SkipCostCenterInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property SkipCostUnitInfo() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.SkipCostUnitInfoColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SkipCostUnitInfo' in table 'tabMandateBookingRules' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.SkipCostUnitInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property EuInfo() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.EuInfoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EuInfo' in table 'tabMandateBookingRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.EuInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property IsActive() As Boolean
            Get
                Return CType(Me(Me.tabletabMandateBookingRules.IsActiveColumn),Boolean)
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.IsActiveColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExpenseAccount2() As String
            Get
                Return CType(Me(Me.tabletabMandateBookingRules.ExpenseAccount2Column),String)
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.ExpenseAccount2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExpenseAccountA() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabMandateBookingRules.ExpenseAccountAColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExpenseAccountA' in table 'tabMandateBookingRules' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabMandateBookingRules.ExpenseAccountAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsWholeRuleNameNull() As Boolean
            Return Me.IsNull(Me.tabletabMandateBookingRules.WholeRuleNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetWholeRuleNameNull()
            Me(Me.tabletabMandateBookingRules.WholeRuleNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsExpenseAccountNull() As Boolean
            Return Me.IsNull(Me.tabletabMandateBookingRules.ExpenseAccountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetExpenseAccountNull()
            Me(Me.tabletabMandateBookingRules.ExpenseAccountColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
