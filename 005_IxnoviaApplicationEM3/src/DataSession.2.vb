' Defines strongly typed tables nested in the DataSession DataSet: one table holds a single
' accounting booking line per row, keyed by an auto-numbered BookingSetID, and the other exposes
' typed access to creditor import settings. The booking table builds its columns once in
' InitClass. InitVars re-binds those column fields by name after cloning, and the positional
' ItemArray fill in AddtabDatevBookingSetsRow depends on that column order. Row notifications pass
' through the base DataTable first, and the On... overrides then re-raise each one as a typed
' event when a handler is attached. GetTypedTableSchema describes the table for XML serialization
' and registers the DataSession schema in the caller's schema set unless a matching copy is
' already there.
Partial Public Class DataSession
    Inherits DataSet

    Partial Public Class tabDatevBookingSetsDataTable
        Inherits TypedTableBase(Of tabDatevBookingSetsRow)

        ''' <summary>
        ''' Raised by OnRowDeleting below after the base DataTable has handled the notification,
        ''' carrying the row cast to the typed row class and the original action.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Event tabDatevBookingSetsRowDeleting As tabDatevBookingSetsRowChangeEventHandler

        ''' <summary>
        ''' Raised by OnRowDeleted below once the base class has processed the deletion, with the
        ''' same typed row and action as the untyped notification.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Event tabDatevBookingSetsRowDeleted As tabDatevBookingSetsRowChangeEventHandler

        ''' <summary>
        ''' Adds a row that the caller already built, usually with NewtabDatevBookingSetsRow and
        ''' then filled. The row must belong to this table and not yet be attached. Otherwise
        ''' Rows.Add throws, as it does when the row breaks the BookingSetID unique constraint or a
        ''' non-null column rule.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Overloads Sub AddtabDatevBookingSetsRow(ByVal row As tabDatevBookingSetsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and attaches a row in one call and returns it so the caller can read the
        ''' assigned BookingSetID. The parameters cover every column except the key, in the same
        ''' order that InitClass adds the columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Overloads Function AddtabDatevBookingSetsRow(ByVal InvoiceID As Integer, ByVal DocumentLink As String, ByVal Account As Integer, ByVal ContraAccount As Integer, ByVal BookingKey As Integer, ByVal CostCenter As String, ByVal CostUnit As String, ByVal BookingText As String, ByVal AdditionalBookingText As String, ByVal VoucherNo1 As String, ByVal VoucherNo2 As String, ByVal VoucherDate As Date, ByVal DeliveryDate As Date, ByVal BookingPeriod As Date, ByVal BookingSetAmountEUR As Decimal, ByVal DebitCredit As String, ByVal TaxRate As Decimal, ByVal Currency As String, ByVal ForeignCurrencyAmount As Decimal, ByVal CurrencyExchangeRate As Decimal, ByVal EUInfo As String, ByVal Datev_L_L_Code As Integer, ByVal InvoiceTableName As String, ByVal InvoicePrimaryKeyID As Integer, ByVal InvoicePosition As Integer, ByVal IsPayable As Boolean, ByVal KeepInView As Boolean, ByVal BookingRulePrimaryKeyID As Integer, ByVal BookingRuleTableName As String, ByVal BookingRuleName As String) As tabDatevBookingSetsRow
            ' NewRow goes through NewRowFromBuilder, so the cast to the typed row class cannot
            ' fail. The row starts detached, with IsPayable and KeepInView already at their
            ' default of False.
            Dim rowtabDatevBookingSetsRow As tabDatevBookingSetsRow = CType(Me.NewRow, tabDatevBookingSetsRow)
            ' Array positions must match column positions exactly: index 0 is BookingSetID, index
            ' 1 is InvoiceID, and so on up to index 30, BookingRuleName. That gives 31 slots in
            ' total. Nothing in the first slot means no value is supplied, so the auto-increment
            ' column provides the key.
            Dim columnValuesArray() As Object = New Object() {Nothing, InvoiceID, DocumentLink, Account, ContraAccount, BookingKey, CostCenter, CostUnit, BookingText, AdditionalBookingText, VoucherNo1, VoucherNo2, VoucherDate, DeliveryDate, BookingPeriod, BookingSetAmountEUR, DebitCredit, TaxRate, Currency, ForeignCurrencyAmount, CurrencyExchangeRate, EUInfo, Datev_L_L_Code, InvoiceTableName, InvoicePrimaryKeyID, InvoicePosition, IsPayable, KeepInView, BookingRulePrimaryKeyID, BookingRuleTableName, BookingRuleName}
            ' Assigning ItemArray writes every column at once, and each value is converted to that
            ' column's type. A value that cannot be converted or a null for a non-null column
            ' makes the assignment throw before the row is added.
            rowtabDatevBookingSetsRow.ItemArray = columnValuesArray
            ' Adding the row fires the changing and changed notifications, and through
            ' OnRowChanging and OnRowChanged the typed events too.
            Me.Rows.Add(rowtabDatevBookingSetsRow)
            Return rowtabDatevBookingSetsRow
        End Function

        ''' <summary>
        ''' Looks up a row by primary key. This works because InitClass registers Constraint1 on
        ''' BookingSetID as the primary key. Returns Nothing when no row has that ID, so callers
        ''' must check before using the result.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Function FindByBookingSetID(ByVal BookingSetID As Integer) As tabDatevBookingSetsRow
            Return CType(Me.Rows.Find(New Object() {BookingSetID}), tabDatevBookingSetsRow)
        End Function

        ''' <summary>
        ''' Copies the table's schema into a new typed instance and returns it as a plain DataTable.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Overrides Function Clone() As DataTable
            ' The base Clone obtains its new table from CreateInstance, so the result is always
            ' this typed class and the cast holds.
            Dim cln As tabDatevBookingSetsDataTable = CType(MyBase.Clone, tabDatevBookingSetsDataTable)
            ' Re-points the typed column fields to the clone's own columns by name, so typed
            ' accessors on the copy do not refer to columns of the source table.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Called by the base class whenever it needs an empty instance, as in Clone. Returning the
        ''' typed class keeps copies typed.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Protected Overrides Function CreateInstance() As DataTable
            Return New tabDatevBookingSetsDataTable()
        End Function

        ''' <summary>
        ''' Binds each column field to the column of the same name already present in the Columns
        ''' collection. It is used after Clone and after deserialization, when the columns exist but
        ''' the fields have not been set. A name that is absent leaves its field as Nothing, because
        ''' the collection's string indexer returns Nothing rather than throwing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Friend Sub InitVars()
            Me.columnBookingSetID = MyBase.Columns("BookingSetID")
            Me.columnInvoiceID = MyBase.Columns("InvoiceID")
            Me.columnDocumentLink = MyBase.Columns("DocumentLink")
            Me.columnAccount = MyBase.Columns("Account")
            Me.columnContraAccount = MyBase.Columns("ContraAccount")
            Me.columnBookingKey = MyBase.Columns("BookingKey")
            Me.columnCostCenter = MyBase.Columns("CostCenter")
            Me.columnCostUnit = MyBase.Columns("CostUnit")
            Me.columnBookingText = MyBase.Columns("BookingText")
            Me.columnAdditionalBookingText = MyBase.Columns("AdditionalBookingText")
            Me.columnVoucherNo1 = MyBase.Columns("VoucherNo1")
            Me.columnVoucherNo2 = MyBase.Columns("VoucherNo2")
            Me.columnVoucherDate = MyBase.Columns("VoucherDate")
            Me.columnDeliveryDate = MyBase.Columns("DeliveryDate")
            Me.columnBookingPeriod = MyBase.Columns("BookingPeriod")
            Me.columnBookingSetAmountEUR = MyBase.Columns("BookingSetAmountEUR")
            Me.columnDebitCredit = MyBase.Columns("DebitCredit")
            Me.columnTaxRate = MyBase.Columns("TaxRate")
            Me.columnCurrency = MyBase.Columns("Currency")
            Me.columnForeignCurrencyAmount = MyBase.Columns("ForeignCurrencyAmount")
            Me.columnCurrencyExchangeRate = MyBase.Columns("CurrencyExchangeRate")
            Me.columnEUInfo = MyBase.Columns("EUInfo")
            Me.columnDatev_L_L_Code = MyBase.Columns("Datev_L_L_Code")
            Me.columnInvoiceTableName = MyBase.Columns("InvoiceTableName")
            Me.columnInvoicePrimaryKeyID = MyBase.Columns("InvoicePrimaryKeyID")
            Me.columnInvoicePosition = MyBase.Columns("InvoicePosition")
            Me.columnIsPayable = MyBase.Columns("IsPayable")
            Me.columnKeepInView = MyBase.Columns("KeepInView")
            Me.columnBookingRulePrimaryKeyID = MyBase.Columns("BookingRulePrimaryKeyID")
            Me.columnBookingRuleTableName = MyBase.Columns("BookingRuleTableName")
            Me.columnBookingRuleName = MyBase.Columns("BookingRuleName")
        End Sub

        ''' <summary>
        ''' Creates every column in a fixed order that the positional ItemArray fill above relies
        ''' on. Adding, removing or reordering a column here requires the same change to the array
        ''' in AddtabDatevBookingSetsRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Private Sub InitClass()
            Me.columnBookingSetID = New DataColumn("BookingSetID", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingSetID)
            Me.columnInvoiceID = New DataColumn("InvoiceID", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoiceID)
            Me.columnDocumentLink = New DataColumn("DocumentLink", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDocumentLink)
            Me.columnAccount = New DataColumn("Account", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAccount)
            Me.columnContraAccount = New DataColumn("ContraAccount", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnContraAccount)
            Me.columnBookingKey = New DataColumn("BookingKey", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingKey)
            Me.columnCostCenter = New DataColumn("CostCenter", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCostCenter)
            Me.columnCostUnit = New DataColumn("CostUnit", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCostUnit)
            Me.columnBookingText = New DataColumn("BookingText", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingText)
            Me.columnAdditionalBookingText = New DataColumn("AdditionalBookingText", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdditionalBookingText)
            Me.columnVoucherNo1 = New DataColumn("VoucherNo1", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVoucherNo1)
            Me.columnVoucherNo2 = New DataColumn("VoucherNo2", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVoucherNo2)
            Me.columnVoucherDate = New DataColumn("VoucherDate", GetType(Date), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVoucherDate)
            Me.columnDeliveryDate = New DataColumn("DeliveryDate", GetType(Date), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryDate)
            Me.columnBookingPeriod = New DataColumn("BookingPeriod", GetType(Date), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingPeriod)
            Me.columnBookingSetAmountEUR = New DataColumn("BookingSetAmountEUR", GetType(Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingSetAmountEUR)
            Me.columnDebitCredit = New DataColumn("DebitCredit", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDebitCredit)
            Me.columnTaxRate = New DataColumn("TaxRate", GetType(Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTaxRate)
            Me.columnCurrency = New DataColumn("Currency", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrency)
            Me.columnForeignCurrencyAmount = New DataColumn("ForeignCurrencyAmount", GetType(Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnForeignCurrencyAmount)
            Me.columnCurrencyExchangeRate = New DataColumn("CurrencyExchangeRate", GetType(Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrencyExchangeRate)
            Me.columnEUInfo = New DataColumn("EUInfo", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEUInfo)
            Me.columnDatev_L_L_Code = New DataColumn("Datev_L_L_Code", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDatev_L_L_Code)
            Me.columnInvoiceTableName = New DataColumn("InvoiceTableName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoiceTableName)
            Me.columnInvoicePrimaryKeyID = New DataColumn("InvoicePrimaryKeyID", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoicePrimaryKeyID)
            Me.columnInvoicePosition = New DataColumn("InvoicePosition", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoicePosition)
            Me.columnIsPayable = New DataColumn("IsPayable", GetType(Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsPayable)
            Me.columnKeepInView = New DataColumn("KeepInView", GetType(Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKeepInView)
            Me.columnBookingRulePrimaryKeyID = New DataColumn("BookingRulePrimaryKeyID", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingRulePrimaryKeyID)
            Me.columnBookingRuleTableName = New DataColumn("BookingRuleTableName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingRuleTableName)
            Me.columnBookingRuleName = New DataColumn("BookingRuleName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookingRuleName)
            ' The final True makes this constraint the table's primary key, which is what
            ' Rows.Find in FindByBookingSetID needs. A second row with an existing BookingSetID is
            ' rejected on add.
            Me.Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {Me.columnBookingSetID}, True))
            ' New rows receive the next number from the column's auto-increment counter. This is
            ' why AddtabDatevBookingSetsRow can pass Nothing for the key.
            Me.columnBookingSetID.AutoIncrement = True
            Me.columnBookingSetID.AllowDBNull = False
            Me.columnBookingSetID.Unique = True
            ' IsPayable, KeepInView and BookingRuleName may not hold DBNull. Their default values
            ' below fill them when a row is created, so rows built with NewRow pass validation
            ' even if these columns are never set.
            Me.columnIsPayable.AllowDBNull = False
            Me.columnIsPayable.DefaultValue = CType(False, Boolean)
            Me.columnKeepInView.AllowDBNull = False
            Me.columnKeepInView.DefaultValue = CType(False, Boolean)
            Me.columnBookingRuleName.AllowDBNull = False
            Me.columnBookingRuleName.DefaultValue = CType(CType("""""", String), String)
        End Sub

        ''' <summary>
        ''' Returns a detached row with defaults applied. The row is not part of the table until it
        ''' is passed to AddtabDatevBookingSetsRow or Rows.Add.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Function NewtabDatevBookingSetsRow() As tabDatevBookingSetsRow
            Return CType(Me.NewRow, tabDatevBookingSetsRow)
        End Function

        ''' <summary>
        ''' The base NewRow calls this factory, which guarantees that every row in this table is a
        ''' tabDatevBookingSetsRow and makes the casts elsewhere in this class safe.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New tabDatevBookingSetsRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type this table holds, for example when it creates row
        ''' arrays internally.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(tabDatevBookingSetsRow)
        End Function

        ''' <summary>
        ''' Runs the base handling first so the untyped RowChanged event fires before the typed one.
        ''' The hidden event field is Nothing when no handler is attached, and in that case no
        ''' wrapper object is created.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.tabDatevBookingSetsRowChangedEvent) Is Nothing) Then
                RaiseEvent tabDatevBookingSetsRowChanged(Me, New tabDatevBookingSetsRowChangeEvent(CType(e.Row, tabDatevBookingSetsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as OnRowChanged, but fires before the change is committed. An exception
        ''' thrown by a handler of the typed event therefore propagates out of the change.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.tabDatevBookingSetsRowChangingEvent) Is Nothing) Then
                RaiseEvent tabDatevBookingSetsRowChanging(Me, New tabDatevBookingSetsRowChangeEvent(CType(e.Row, tabDatevBookingSetsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires after a row has been marked deleted. The wrapped row may be in the Deleted state
        ''' at this point, so reading its current values through typed properties can throw.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.tabDatevBookingSetsRowDeletedEvent) Is Nothing) Then
                RaiseEvent tabDatevBookingSetsRowDeleted(Me, New tabDatevBookingSetsRowChangeEvent(CType(e.Row, tabDatevBookingSetsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before deletion, while the row's values are still readable, so a handler can
        ''' inspect the row or stop the deletion by throwing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.tabDatevBookingSetsRowDeletingEvent) Is Nothing) Then
                RaiseEvent tabDatevBookingSetsRowDeleting(Me, New tabDatevBookingSetsRowChangeEvent(CType(e.Row, tabDatevBookingSetsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted. A later database
        ''' update will not see it as a deletion; calling Delete on the row is the way to record
        ''' one.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Sub RemovetabDatevBookingSetsRow(ByVal row As tabDatevBookingSetsRow)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Describes this table to XML serialization as a sequence of any content plus fixed
        ''' namespace and table-name attributes. It also makes sure the DataSession schema is
        ''' present in the caller's schema set.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' A fresh DataSession is created only to read its namespace and serializable schema.
            ' Its data is never used.
            Dim ds As DataSession = New DataSession()
            ' The first wildcard admits any number of elements from the XML Schema namespace,
            ' including zero, with lax validation. This leaves room for an inline schema.
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            ' The second wildcard requires at least one element from the diffgram namespace, in
            ' which DataSet row data is written.
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            ' Both attributes carry fixed values, which lets a reader match the serialized content
            ' to this DataSession namespace and this typed table class.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "tabDatevBookingSetsDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' Only when the set already holds schemas for the same target namespace is there a
            ' possible duplicate to check for. Otherwise the schema is added directly below.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    ' The DataSession schema is written once to s1 and then compared with each
                    ' candidate, which is written to s2.
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                        ' SetLength(0) clears s2 before each candidate is written, so bytes from
                        ' an earlier, longer schema do not linger.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Equal lengths are required before any byte comparison. A schema of
                        ' different length is skipped without reading it.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            ' Reads both streams in step while the bytes match. If s1 reaches its
                            ' end, every byte compared equal and the schema counts as already
                            ' registered.
                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))


                            Loop
                            If (s1.Position = s1.Length) Then
                                ' Returning here skips xs.Add, so the same schema is not added to
                                ' the set twice when this method is called for several tables.
                                Return type
                            End If
                        End If

                    Loop
                Finally
                    ' The Finally block closes both memory streams on every exit path, including
                    ' the early Return inside the loop.
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
                    End If
                End Try
            End If
            ' Reached when the namespace was absent or no existing schema matched byte for byte,
            ' so the DataSession schema joins the set before the type is returned.
            xs.Add(dsSchema)
            Return type
        End Function
    End Class

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(), Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>
    Partial Public Class tabPriretroCreditorImportSettingsDataTable
        Inherits Global.System.Data.TypedTableBase(Of tabPriretroCreditorImportSettingsRow)

        ''' <summary>
        ''' Sets the table name and builds the columns between BeginInit and EndInit, so column and
        ''' constraint setup is completed as one initialization.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Sub New()
            MyBase.New()
            Me.TableName = "tabPriretroCreditorImportSettings"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies the settings of an existing table. It reads table.DataSet, so the source table
        ''' must belong to a DataSet or these comparisons throw a NullReferenceException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrides
            ' its DataSet's value. A table that merely inherits them keeps inheriting from
            ' whichever DataSet it joins.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied every time, without a comparison.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Used during binary deserialization. The base constructor restores the columns and rows,
        ''' and InitVars then binds the typed column fields to them.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Each column property returns the field set by InitVars. It returns Nothing if that
        ''' binding has not happened or the named column was absent.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public ReadOnly Property PriretroCreditorImportIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriretroCreditorImportID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public ReadOnly Property ImportIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnImportID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public ReadOnly Property PriretroUserNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriretroUserName
            End Get
        End Property

        ''' <summary>
        ''' Gives access to the column object for the stored password field in the same way as the
        ''' other column properties. It does not read or change any row's value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public ReadOnly Property PriretroPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriretroPassword
            End Get
        End Property

        ''' <summary>
        ''' Returns the number of rows in the collection, including rows marked Deleted that have
        ''' not yet been accepted. Browsable(False) hides it from designer property grids.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"), Global.System.ComponentModel.Browsable(False)>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes into Rows and casts to the typed row class. An index outside 0 to Count minus 1
        ''' throws from the Rows indexer.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Default ReadOnly Property Item(ByVal index As Integer) As tabPriretroCreditorImportSettingsRow
            Get
                Return CType(Me.Rows(index), tabPriretroCreditorImportSettingsRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed notification delivered before a change to a row of this table is committed.
        ''' Handlers receive the typed row and the action.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>
        Public Event tabPriretroCreditorImportSettingsRowChanging As tabPriretroCreditorImportSettingsRowChangeEventHandler

    End Class

End Class
