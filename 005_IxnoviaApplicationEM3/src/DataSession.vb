' Defines a typed data set for booking rules, whose rules table `tabMandateBookingRulesDataTable`
' has a fixed 22-column layout keyed by an auto-numbered WholeRuleID, and a sub-rules table.
' Columns are created once in InitClass, and their order is the order the value array in
' AddtabMandateBookingRulesRow must follow. After cloning or deserialising, InitVars looks the
' columns up again by name so the typed column fields point into the current table. Row changes
' pass through the base table's handlers first and are then re-raised as typed events carrying the
' typed row. For XML serialisation, GetTypedTableSchema describes the table as a diffgram and
' registers the data set's schema in the caller's schema set at most once.
Partial Public Class DataSession
  Inherits DataSet
  Partial Public Class tabMandateBookingRulesDataTable
    Inherits TypedTableBase(Of tabMandateBookingRulesRow)

    ''' <summary>
    ''' Raised from OnRowChanging after the base handling, before a change is committed; handlers
    ''' receive the typed row and the DataRowAction.
    ''' </summary>
    Public Event tabMandateBookingRulesRowChanging As tabMandateBookingRulesRowChangeEventHandler

    Public Event tabMandateBookingRulesRowChanged As tabMandateBookingRulesRowChangeEventHandler

    ''' <summary>
    ''' Raised from OnRowDeleting before the row is marked deleted; the Deleted event follows from
    ''' OnRowDeleted once the row state has changed.
    ''' </summary>
    Public Event tabMandateBookingRulesRowDeleting As tabMandateBookingRulesRowChangeEventHandler

    Public Event tabMandateBookingRulesRowDeleted As tabMandateBookingRulesRowChangeEventHandler

    ''' <summary>
    ''' The row must come from NewtabMandateBookingRulesRow on this same table;
    ''' DataRowCollection.Add rejects a row that already belongs to a table.
    ''' </summary>
    Public Overloads Sub AddtabMandateBookingRulesRow(ByVal row As tabMandateBookingRulesRow)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Builds and attaches a row in one step; the 21 parameters plus the leading ID slot make 22
    ''' values, matching the 22 columns added in InitClass in the same order.
    ''' </summary>
    Public Overloads Function AddtabMandateBookingRulesRow(ByVal WholeRuleName As String, ByVal ExpenseAccount As Integer, ByVal BookingKey As Integer, ByVal CostCenter As String, ByVal BookingText As String, ByVal WholeRuleText As String, ByVal MarkInvoice As Boolean, ByVal InvoiceFormatIxnoviaID As Integer, ByVal ValidFromMonth As Integer, ByVal ValidFromYear As Integer, ByVal Datev_L_L_Code As Integer, ByVal LastUsedDate As Date, ByVal Comment As String, ByVal Priority As Integer, ByVal CostUnit As String, ByVal SkipCostCenterInfo As Boolean, ByVal SkipCostUnitInfo As Boolean, ByVal EuInfo As Integer, ByVal IsActive As Boolean, ByVal ExpenseAccount2 As String, ByVal ExpenseAccountA As String) As tabMandateBookingRulesRow
      Dim rowtabMandateBookingRulesRow As tabMandateBookingRulesRow = CType(Me.NewRow, tabMandateBookingRulesRow)
      ' The first slot is Nothing because WholeRuleID is AutoIncrement, so the number NewRow
      ' assigned is kept; moving any column in InitClass without reordering this array would put
      ' values into the wrong columns.
      Dim columnValuesArray() As Object = New Object() {Nothing, WholeRuleName, ExpenseAccount, BookingKey, CostCenter, BookingText, WholeRuleText, MarkInvoice, InvoiceFormatIxnoviaID, ValidFromMonth, ValidFromYear, Datev_L_L_Code, LastUsedDate, Comment, Priority, CostUnit, SkipCostCenterInfo, SkipCostUnitInfo, EuInfo, IsActive, ExpenseAccount2, ExpenseAccountA}
      rowtabMandateBookingRulesRow.ItemArray = columnValuesArray
      Me.Rows.Add(rowtabMandateBookingRulesRow)
      Return rowtabMandateBookingRulesRow
    End Function

    ''' <summary>
    ''' Uses the primary key set by Constraint1 in InitClass; DataRowCollection.Find returns Nothing
    ''' when no row has that ID, so callers must check for it.
    ''' </summary>
    Public Function FindByWholeRuleID(ByVal WholeRuleID As Integer) As tabMandateBookingRulesRow
      Return CType(Me.Rows.Find(New Object() {WholeRuleID}), tabMandateBookingRulesRow)
    End Function

    ''' <summary>
    ''' The base Clone copies the schema but no rows; InitVars then rebinds the typed column fields
    ''' to the clone's own columns, so the clone's accessors do not refer to the source table.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim cln As tabMandateBookingRulesDataTable = CType(MyBase.Clone, tabMandateBookingRulesDataTable)
      cln.InitVars()
      Return cln
    End Function

    ''' <summary>
    ''' Called by the base Clone and Copy so that copies are created as this typed table, which the
    ''' CType in Clone relies on.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
      Return New tabMandateBookingRulesDataTable()
    End Function

    ''' <summary>
    ''' Resolves each column field by name from the existing Columns collection instead of creating
    ''' columns; used after Clone, and a name missing from the collection leaves its field Nothing.
    ''' </summary>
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
      Me.columnEuInfo = MyBase.Columns("EuInfo")
      Me.columnIsActive = MyBase.Columns("IsActive")
      Me.columnExpenseAccount2 = MyBase.Columns("ExpenseAccount2")
      Me.columnExpenseAccountA = MyBase.Columns("ExpenseAccountA")
    End Sub

    ''' <summary>
    ''' Creates the columns in a fixed order, so their ordinals are 0 to 21 with WholeRuleID at 0;
    ''' AddtabMandateBookingRulesRow and every ItemArray use depend on this order.
    ''' </summary>
    Private Sub InitClass()
      Me.columnWholeRuleID = New DataColumn("WholeRuleID", GetType(Integer), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnWholeRuleID)
      Me.columnWholeRuleName = New DataColumn("WholeRuleName", GetType(String), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnWholeRuleName)
      Me.columnExpenseAccount = New DataColumn("ExpenseAccount", GetType(Integer), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnExpenseAccount)
      Me.columnBookingKey = New DataColumn("BookingKey", GetType(Integer), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnBookingKey)
      Me.columnCostCenter = New DataColumn("CostCenter", GetType(String), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnCostCenter)
      Me.columnBookingText = New DataColumn("BookingText", GetType(String), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnBookingText)
      Me.columnWholeRuleText = New DataColumn("WholeRuleText", GetType(String), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnWholeRuleText)
      Me.columnMarkInvoice = New DataColumn("MarkInvoice", GetType(Boolean), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnMarkInvoice)
      Me.columnInvoiceFormatIxnoviaID = New DataColumn("InvoiceFormatIxnoviaID", GetType(Integer), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnInvoiceFormatIxnoviaID)
      Me.columnValidFromMonth = New DataColumn("ValidFromMonth", GetType(Integer), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnValidFromMonth)
      Me.columnValidFromYear = New DataColumn("ValidFromYear", GetType(Integer), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnValidFromYear)
      Me.columnDatev_L_L_Code = New DataColumn("Datev_L_L_Code", GetType(Integer), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnDatev_L_L_Code)
      Me.columnLastUsedDate = New DataColumn("LastUsedDate", GetType(Date), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnLastUsedDate)
      Me.columnComment = New DataColumn("Comment", GetType(String), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnComment)
      Me.columnPriority = New DataColumn("Priority", GetType(Integer), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnPriority)
      Me.columnCostUnit = New DataColumn("CostUnit", GetType(String), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnCostUnit)
      Me.columnSkipCostCenterInfo = New DataColumn("SkipCostCenterInfo", GetType(Boolean), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnSkipCostCenterInfo)
      Me.columnSkipCostUnitInfo = New DataColumn("SkipCostUnitInfo", GetType(Boolean), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnSkipCostUnitInfo)
      Me.columnEuInfo = New DataColumn("EuInfo", GetType(Integer), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnEuInfo)
      Me.columnIsActive = New DataColumn("IsActive", GetType(Boolean), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnIsActive)
      Me.columnExpenseAccount2 = New DataColumn("ExpenseAccount2", GetType(String), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnExpenseAccount2)
      Me.columnExpenseAccountA = New DataColumn("ExpenseAccountA", GetType(String), Nothing, MappingType.Element)
      MyBase.Columns.Add(Me.columnExpenseAccountA)
      ' The final True makes this constraint the table's primary key, which is what
      ' FindByWholeRuleID searches.
      Me.Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {Me.columnWholeRuleID}, True))
      ' With the default seed 0 and step 1, rows added to an empty table get IDs 0, 1, 2 and so
      ' on, and Unique keeps these from repeating.
      Me.columnWholeRuleID.AutoIncrement = True
      Me.columnWholeRuleID.AllowDBNull = False
      Me.columnWholeRuleID.Unique = True
      Me.columnWholeRuleID.Caption = "ID"
      Me.columnValidFromMonth.Caption = "ValidFrom Month"
      ' New rows are active unless the caller sets IsActive to False, and the column never holds
      ' DBNull.
      Me.columnIsActive.AllowDBNull = False
      Me.columnIsActive.DefaultValue = CType(True, Boolean)
      ' ExpenseAccount2 refuses DBNull but defaults to an empty string, so a row that never sets
      ' it still passes; ExpenseAccountA gets the same default but may be set to DBNull.
      Me.columnExpenseAccount2.AllowDBNull = False
      Me.columnExpenseAccount2.DefaultValue = CType("", String)
      Me.columnExpenseAccountA.DefaultValue = CType("", String)
    End Sub

    ''' <summary>
    ''' Returns a detached row filled with column defaults; it joins the table only when passed to
    ''' AddtabMandateBookingRulesRow or Rows.Add.
    ''' </summary>
    Public Function NewtabMandateBookingRulesRow() As tabMandateBookingRulesRow
      Return CType(Me.NewRow, tabMandateBookingRulesRow)
    End Function

    ''' <summary>
    ''' NewRow calls this factory, which is why casting the result of NewRow to
    ''' tabMandateBookingRulesRow succeeds throughout the class.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New tabMandateBookingRulesRow(builder)
    End Function

    ''' <summary>
    ''' Tells the base table which row class NewRowFromBuilder produces, so the rows it creates are
    ''' of the typed row class.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(tabMandateBookingRulesRow)
    End Function

    ''' <summary>
    ''' The base handler runs first, and the typed event is raised only when a handler is attached,
    ''' so no event argument is built for an unobserved table.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      If (Not (Me.tabMandateBookingRulesRowChangedEvent) Is Nothing) Then
        RaiseEvent tabMandateBookingRulesRowChanged(Me, New tabMandateBookingRulesRowChangeEvent(CType(e.Row, tabMandateBookingRulesRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Same order as OnRowChanged: base handling, then the typed Changing event if anyone listens.
    ''' </summary>
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.tabMandateBookingRulesRowChangingEvent) Is Nothing) Then
        RaiseEvent tabMandateBookingRulesRowChanging(Me, New tabMandateBookingRulesRowChangeEvent(CType(e.Row, tabMandateBookingRulesRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Raised after the row is marked deleted, so handlers see the row in its Deleted state.
    ''' </summary>
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.tabMandateBookingRulesRowDeletedEvent) Is Nothing) Then
        RaiseEvent tabMandateBookingRulesRowDeleted(Me, New tabMandateBookingRulesRowChangeEvent(CType(e.Row, tabMandateBookingRulesRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Fires before deletion, while the row still holds its current values.
    ''' </summary>
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.tabMandateBookingRulesRowDeletingEvent) Is Nothing) Then
        RaiseEvent tabMandateBookingRulesRowDeleting(Me, New tabMandateBookingRulesRowChangeEvent(CType(e.Row, tabMandateBookingRulesRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Removes the row from the collection outright rather than marking it Deleted, so no pending
    ''' deletion is left for a later database update.
    ''' </summary>
    Public Sub RemovetabMandateBookingRulesRow(ByVal row As tabMandateBookingRulesRow)
      Me.Rows.Remove(row)
    End Sub

    ''' <summary>
    ''' Schema callback named by XmlSchemaProviderAttribute: returns a complex type with any number
    ''' of XML Schema elements followed by one diffgram element, plus fixed namespace and
    ''' tableTypeName attributes, and adds the data set's schema to xs unless an identical one is
    ''' already present.
    ''' </summary>
    Public Shared Function GetTypedTableSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
      Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
      Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
      ' A fresh data set supplies the namespace and serialisable schema; no rows from this table
      ' are involved.
      Dim ds As DataSession = New DataSession()
      Dim any1 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
      any1.Namespace = "http://www.w3.org/2001/XMLSchema"
      any1.MinOccurs = New Decimal(0)
      ' Decimal.MaxValue stands for an unbounded occurrence count, so any number of schema
      ' elements may appear.
      any1.MaxOccurs = Decimal.MaxValue
      any1.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
      sequence.Items.Add(any1)
      Dim any2 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
      any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
      any2.MinOccurs = New Decimal(1)
      any2.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
      sequence.Items.Add(any2)
      Dim attribute1 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
      attribute1.Name = "namespace"
      attribute1.FixedValue = ds.Namespace
      type.Attributes.Add(attribute1)
      Dim attribute2 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
      attribute2.Name = "tableTypeName"
      attribute2.FixedValue = "tabMandateBookingRulesDataTable"
      type.Attributes.Add(attribute2)
      type.Particle = sequence
      Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
      ' Only when a schema with the same target namespace is present does the code check whether
      ' it is byte-for-byte the same as this one.
      If xs.Contains(dsSchema.TargetNamespace) Then
        Dim s1 As IO.MemoryStream = New IO.MemoryStream()
        Dim s2 As IO.MemoryStream = New IO.MemoryStream()
        Try
          Dim schema As System.Xml.Schema.XmlSchema = Nothing
          ' The data set's schema is written once into s1, and each candidate schema is rewritten
          ' into s2 after truncating it, so stale bytes from an earlier candidate never remain.
          dsSchema.Write(s1)
          Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
          Do While schemas.MoveNext
            schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
            s2.SetLength(0)
            schema.Write(s2)

            ' Equal lengths are checked first as a quick filter before comparing bytes.
            If (s1.Length = s2.Length) Then
              s1.Position = 0
              s2.Position = 0

              ' Advances both streams in step and stops at the first differing byte or at the end
              ' of s1.
              Do While ((s1.Position <> s1.Length) _
                          AndAlso (s1.ReadByte = s2.ReadByte))


              Loop

              ' Reaching the end of s1 means every byte matched, so the schema is already
              ' registered and adding it again is skipped.
              If (s1.Position = s1.Length) Then
                Return type
              End If
            End If

          Loop
        Finally
          ' Runs on the early Return as well, so both memory streams are closed on every exit
          ' path.
          If (Not (s1) Is Nothing) Then
            s1.Close()
          End If
          If (Not (s2) Is Nothing) Then
            s2.Close()
          End If
        End Try
      End If
      ' Reached when the namespace is absent or no registered schema matched byte-for-byte.
      xs.Add(dsSchema)
      Return type
    End Function
  End Class

  <System.Serializable(), System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")> _
  Partial Public Class tabMandateBookingSubRulesDataTable
    Inherits TypedTableBase(Of tabMandateBookingSubRulesRow)

    ''' <summary>
    ''' TableName is set before InitClass, and BeginInit and EndInit put off the base table's
    ''' initialisation of the schema until every column exists.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public Sub New()
      MyBase.New()
      Me.TableName = "tabMandateBookingSubRules"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies only naming and capacity settings from an untyped table, not columns or rows; case
    ''' sensitivity, locale and namespace are copied only when they differ from the owning data set,
    ''' otherwise they keep inheriting it. The table must belong to a DataSet, because table.DataSet
    ''' is read directly.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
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

    ''' <summary>
    ''' The base constructor restores columns and rows from the serialised data, and InitVars then
    ''' binds the typed column fields to those restored columns by name.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    ''' <summary>
    ''' Each ...Column property returns the field that InitVars or InitClass set, so it is Nothing
    ''' if neither has bound it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property SubRuleIDColumn() As DataColumn
      Get
        Return Me.columnSubRuleID
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property WholeRuleIDColumn() As DataColumn
      Get
        Return Me.columnWholeRuleID
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property SubRuleNameColumn() As DataColumn
      Get
        Return Me.columnSubRuleName
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property PositionColumn() As DataColumn
      Get
        Return Me.columnPosition
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property ForeRunnerOperatorColumn() As DataColumn
      Get
        Return Me.columnForeRunnerOperator
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property OpenBracketsColumn() As DataColumn
      Get
        Return Me.columnOpenBrackets
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property FieldOperatorColumn() As DataColumn
      Get
        Return Me.columnFieldOperator
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property FieldValueColumn() As DataColumn
      Get
        Return Me.columnFieldValue
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property ClosingBracketsColumn() As DataColumn
      Get
        Return Me.columnClosingBrackets
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Public ReadOnly Property FieldNameColumn() As DataColumn
      Get
        Return Me.columnFieldName
      End Get
    End Property

    ''' <summary>
    ''' Counts every row in the Rows collection, including rows marked Deleted that have not yet
    ''' been accepted; Browsable(False) hides it from designer property grids.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Index-based typed access; an index outside 0 to Count minus 1 makes the DataRowCollection
    ''' indexer throw.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")> _
    Default Public ReadOnly Property Item(ByVal index As Integer) As tabMandateBookingSubRulesRow
      Get
        Return CType(Me.Rows(index), tabMandateBookingSubRulesRow)
      End Get
    End Property

  End Class

End Class
