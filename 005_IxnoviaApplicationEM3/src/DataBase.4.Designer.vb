Option Strict Off
Option Explicit On

Partial Public Class DataBase
    Inherits Global.System.Data.DataSet
    
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class tabGlobalBookingRulesDataTable
        Inherits Global.System.Data.TypedTableBase(Of tabGlobalBookingRulesRow)
        
        Private columnWholeRuleID As Global.System.Data.DataColumn
        
        Private columnWholeRuleName As Global.System.Data.DataColumn
        
        Private columnExpenseAccount As Global.System.Data.DataColumn
        
        Private columnBookingKey As Global.System.Data.DataColumn
        
        Private columnCostCenter As Global.System.Data.DataColumn
        
        Private columnBookingText As Global.System.Data.DataColumn
        
        Private columnWholeRuleText As Global.System.Data.DataColumn
        
        Private columnMarkInvoice As Global.System.Data.DataColumn
        
        Private columnInvoiceFormatIxnoviaID As Global.System.Data.DataColumn
        
        Private columnValidFromMonth As Global.System.Data.DataColumn
        
        Private columnValidFromYear As Global.System.Data.DataColumn
        
        Private columnDatev_L_L_Code As Global.System.Data.DataColumn
        
        Private columnLastUsedDate As Global.System.Data.DataColumn
        
        Private columnComment As Global.System.Data.DataColumn
        
        Private columnPriority As Global.System.Data.DataColumn
        
        Private columnCostUnit As Global.System.Data.DataColumn
        
        Private columnSkipCostCenterInfo As Global.System.Data.DataColumn
        
        Private columnSkipCostUnitInfo As Global.System.Data.DataColumn
        
        Private columnEUInfo As Global.System.Data.DataColumn
        
        Private columnIsActive As Global.System.Data.DataColumn
        
        Private columnExpenseAccount2 As Global.System.Data.DataColumn
        
        Private columnExpenseAccountA As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "tabGlobalBookingRules"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property WholeRuleIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWholeRuleID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property WholeRuleNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWholeRuleName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property ExpenseAccountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExpenseAccount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property BookingKeyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBookingKey
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property CostCenterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCostCenter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property BookingTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBookingText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property WholeRuleTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWholeRuleText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property MarkInvoiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMarkInvoice
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property InvoiceFormatIxnoviaIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoiceFormatIxnoviaID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property ValidFromMonthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValidFromMonth
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property ValidFromYearColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValidFromYear
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property Datev_L_L_CodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDatev_L_L_Code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property LastUsedDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLastUsedDate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property CommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComment
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property PriorityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriority
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property CostUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCostUnit
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property SkipCostCenterInfoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSkipCostCenterInfo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property SkipCostUnitInfoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSkipCostUnitInfo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property EUInfoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEUInfo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property IsActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsActive
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property ExpenseAccount2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnExpenseAccount2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public ReadOnly Property ExpenseAccountAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExpenseAccountA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As tabGlobalBookingRulesRow
            Get
                Return CType(Me.Rows(index),tabGlobalBookingRulesRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Event tabGlobalBookingRulesRowChanging As tabGlobalBookingRulesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Event tabGlobalBookingRulesRowChanged As tabGlobalBookingRulesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Event tabGlobalBookingRulesRowDeleting As tabGlobalBookingRulesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Event tabGlobalBookingRulesRowDeleted As tabGlobalBookingRulesRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Overloads Sub AddtabGlobalBookingRulesRow(ByVal row As tabGlobalBookingRulesRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Overloads Function AddtabGlobalBookingRulesRow( _
                    ByVal WholeRuleName As String,  _
                    ByVal ExpenseAccount As Integer,  _
                    ByVal BookingKey As Integer,  _
                    ByVal CostCenter As String,  _
                    ByVal BookingText As String,  _
                    ByVal WholeRuleText As String,  _
                    ByVal MarkInvoice As Boolean,  _
                    ByVal InvoiceFormatIxnoviaID As Integer,  _
                    ByVal ValidFromMonth As Integer,  _
                    ByVal ValidFromYear As Integer,  _
                    ByVal Datev_L_L_Code As Integer,  _
                    ByVal LastUsedDate As Date,  _
                    ByVal Comment As String,  _
                    ByVal Priority As Integer,  _
                    ByVal CostUnit As String,  _
                    ByVal SkipCostCenterInfo As Boolean,  _
                    ByVal SkipCostUnitInfo As Boolean,  _
                    ByVal EUInfo As Integer,  _
                    ByVal IsActive As Boolean,  _
                    ByVal ExpenseAccount2 As String,  _
                    ByVal ExpenseAccountA As String) As tabGlobalBookingRulesRow
            Dim rowtabGlobalBookingRulesRow As tabGlobalBookingRulesRow = CType(Me.NewRow,tabGlobalBookingRulesRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, WholeRuleName, ExpenseAccount, BookingKey, CostCenter, BookingText, WholeRuleText, MarkInvoice, InvoiceFormatIxnoviaID, ValidFromMonth, ValidFromYear, Datev_L_L_Code, LastUsedDate, Comment, Priority, CostUnit, SkipCostCenterInfo, SkipCostUnitInfo, EUInfo, IsActive, ExpenseAccount2, ExpenseAccountA}
            rowtabGlobalBookingRulesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtabGlobalBookingRulesRow)
            Return rowtabGlobalBookingRulesRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function FindByWholeRuleID(ByVal WholeRuleID As Integer) As tabGlobalBookingRulesRow
            Return CType(Me.Rows.Find(New Object() {WholeRuleID}),tabGlobalBookingRulesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As tabGlobalBookingRulesDataTable = CType(MyBase.Clone,tabGlobalBookingRulesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New tabGlobalBookingRulesDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnWholeRuleID = MyBase.Columns("WholeRuleID")
            Me.columnWholeRuleName = MyBase.Columns("WholeRuleName")
            Me.columnExpenseAccount = MyBase.Columns("ExpenseAccount")
            Me.columnBookingKey = MyBase.Columns("BookingKey")
            Me.columnCostCenter = MyBase.Columns("CostCenter")
            Me.columnBookingText = MyBase.Columns("BookingText")
            Me.columnWholeRuleText = MyBase.Columns("WholeRuleText")
            Me.columnMarkInvoice = MyBase.Columns("MarkInvoice")
            Me.columnInvoiceFormatIxnoviaID = MyBase.Columns("InvoiceFormatIxnoviaID")
            Me.columnValidFromMonth = MyBase.Columns("ValidFromMonth")
            Me.columnValidFromYear = MyBase.Columns("ValidFromYear")
            Me.columnDatev_L_L_Code = MyBase.Columns("Datev_L_L_Code")
            Me.columnLastUsedDate = MyBase.Columns("LastUsedDate")
            Me.columnComment = MyBase.Columns("Comment")
            Me.columnPriority = MyBase.Columns("Priority")
            Me.columnCostUnit = MyBase.Columns("CostUnit")
            Me.columnSkipCostCenterInfo = MyBase.Columns("SkipCostCenterInfo")
            Me.columnSkipCostUnitInfo = MyBase.Columns("SkipCostUnitInfo")
            Me.columnEUInfo = MyBase.Columns("EuInfo")
            Me.columnIsActive = MyBase.Columns("IsActive")
            Me.columnExpenseAccount2 = MyBase.Columns("ExpenseAccount2")
            Me.columnExpenseAccountA = MyBase.Columns("ExpenseAccountA")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Private Sub InitClass()
            Me.columnWholeRuleID = New Global.System.Data.DataColumn("WholeRuleID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWholeRuleID)
            Me.columnWholeRuleName = New Global.System.Data.DataColumn("WholeRuleName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWholeRuleName)
            Me.columnExpenseAccount = New Global.System.Data.DataColumn("ExpenseAccount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExpenseAccount)
            Me.columnBookingKey = New Global.System.Data.DataColumn("BookingKey", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingKey)
            Me.columnCostCenter = New Global.System.Data.DataColumn("CostCenter", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCostCenter)
            Me.columnBookingText = New Global.System.Data.DataColumn("BookingText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingText)
            Me.columnWholeRuleText = New Global.System.Data.DataColumn("WholeRuleText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWholeRuleText)
            Me.columnMarkInvoice = New Global.System.Data.DataColumn("MarkInvoice", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMarkInvoice)
            Me.columnInvoiceFormatIxnoviaID = New Global.System.Data.DataColumn("InvoiceFormatIxnoviaID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoiceFormatIxnoviaID)
            Me.columnValidFromMonth = New Global.System.Data.DataColumn("ValidFromMonth", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValidFromMonth)
            Me.columnValidFromYear = New Global.System.Data.DataColumn("ValidFromYear", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValidFromYear)
            Me.columnDatev_L_L_Code = New Global.System.Data.DataColumn("Datev_L_L_Code", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDatev_L_L_Code)
            Me.columnLastUsedDate = New Global.System.Data.DataColumn("LastUsedDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLastUsedDate)
            Me.columnComment = New Global.System.Data.DataColumn("Comment", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComment)
            Me.columnPriority = New Global.System.Data.DataColumn("Priority", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriority)
            Me.columnCostUnit = New Global.System.Data.DataColumn("CostUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCostUnit)
            Me.columnSkipCostCenterInfo = New Global.System.Data.DataColumn("SkipCostCenterInfo", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSkipCostCenterInfo)
            Me.columnSkipCostUnitInfo = New Global.System.Data.DataColumn("SkipCostUnitInfo", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSkipCostUnitInfo)
            Me.columnEUInfo = New Global.System.Data.DataColumn("EuInfo", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.columnEUInfo.ExtendedProperties.Add("Generator_ColumnPropNameInRow", "EUInfo")
            Me.columnEUInfo.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "EUInfoColumn")
            Me.columnEUInfo.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columnEUInfo")
            Me.columnEUInfo.ExtendedProperties.Add("Generator_UserColumnName", "EuInfo")
            MyBase.Columns.Add(Me.columnEUInfo)
            Me.columnIsActive = New Global.System.Data.DataColumn("IsActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsActive)
            Me.columnExpenseAccount2 = New Global.System.Data.DataColumn("ExpenseAccount2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExpenseAccount2)
            Me.columnExpenseAccountA = New Global.System.Data.DataColumn("ExpenseAccountA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExpenseAccountA)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnWholeRuleID}, true))
            Me.columnWholeRuleID.AutoIncrement = true
            Me.columnWholeRuleID.AllowDBNull = false
            Me.columnWholeRuleID.Unique = true
            Me.columnWholeRuleID.Caption = "ID"
            Me.columnValidFromMonth.Caption = "ValidFrom Month"
            Me.columnIsActive.DefaultValue = CType(true,Boolean)
            Me.columnExpenseAccount2.AllowDBNull = false
            Me.columnExpenseAccount2.DefaultValue = CType("",String)
            Me.columnExpenseAccountA.DefaultValue = CType("",String)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function NewtabGlobalBookingRulesRow() As tabGlobalBookingRulesRow
            Return CType(Me.NewRow,tabGlobalBookingRulesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New tabGlobalBookingRulesRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(tabGlobalBookingRulesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.tabGlobalBookingRulesRowChangedEvent) Is Nothing) Then
                RaiseEvent tabGlobalBookingRulesRowChanged(Me, New tabGlobalBookingRulesRowChangeEvent(CType(e.Row,tabGlobalBookingRulesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.tabGlobalBookingRulesRowChangingEvent) Is Nothing) Then
                RaiseEvent tabGlobalBookingRulesRowChanging(Me, New tabGlobalBookingRulesRowChangeEvent(CType(e.Row,tabGlobalBookingRulesRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
