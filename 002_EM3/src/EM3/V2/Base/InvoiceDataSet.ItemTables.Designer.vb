Option Strict Off
Option Explicit On

Namespace EM3.V2.Base
Partial Public Class InvoiceDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class tabInvoiceItemsDataTable
        Inherits Global.System.Data.TypedTableBase(Of tabInvoiceItemsRow)
        
        Private columnInvoiceItemID As Global.System.Data.DataColumn
        
        Private columnInvoiceID As Global.System.Data.DataColumn
        
        Private columnPositionNo As Global.System.Data.DataColumn
        
        Private columnGroupDescription As Global.System.Data.DataColumn
        
        Private columnGoodsGroup As Global.System.Data.DataColumn
        
        Private columnArticleGroup As Global.System.Data.DataColumn
        
        Private columnArticleDescription As Global.System.Data.DataColumn
        
        Private columnAdditionalArticleDescription As Global.System.Data.DataColumn
        
        Private columnEAN As Global.System.Data.DataColumn
        
        Private columnQuantity As Global.System.Data.DataColumn
        
        Private columnInvoiceItemTaxRate As Global.System.Data.DataColumn
        
        Private columnDiscount As Global.System.Data.DataColumn
        
        Private columnUnitPriceNet As Global.System.Data.DataColumn
        
        Private columnTotalPriceNet As Global.System.Data.DataColumn
        
        Private columnTotalPriceGross As Global.System.Data.DataColumn
        
        Private columnOrderNo As Global.System.Data.DataColumn
        
        Private columnDeliveryDate As Global.System.Data.DataColumn
        
        Private columnShippingOrderNo As Global.System.Data.DataColumn
        
        Private columnInvoiceItemStoreNo As Global.System.Data.DataColumn
        
        Private columnPriceUnit As Global.System.Data.DataColumn
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event tabInvoiceItemsRowDeleting As tabInvoiceItemsRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event tabInvoiceItemsRowDeleted As tabInvoiceItemsRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AddtabInvoiceItemsRow(ByVal row As tabInvoiceItemsRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddtabInvoiceItemsRow(ByVal parenttabZUSARowByFK_tabZUSA_tabInvoiceItems As tabZUSARow, ByVal PositionNo As Integer, ByVal GroupDescription As String, ByVal GoodsGroup As String, ByVal ArticleGroup As String, ByVal ArticleDescription As String, ByVal AdditionalArticleDescription As String, ByVal EAN As Long, ByVal Quantity As Decimal, ByVal InvoiceItemTaxRate As Decimal, ByVal Discount As Decimal, ByVal UnitPriceNet As Decimal, ByVal TotalPriceNet As Decimal, ByVal TotalPriceGross As Decimal, ByVal OrderNo As String, ByVal DeliveryDate As Date, ByVal ShippingOrderNo As String, ByVal InvoiceItemStoreNo As String, ByVal PriceUnit As String) As tabInvoiceItemsRow
            Dim rowtabInvoiceItemsRow As tabInvoiceItemsRow = CType(Me.NewRow,tabInvoiceItemsRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Nothing, PositionNo, GroupDescription, GoodsGroup, ArticleGroup, ArticleDescription, AdditionalArticleDescription, EAN, Quantity, InvoiceItemTaxRate, Discount, UnitPriceNet, TotalPriceNet, TotalPriceGross, OrderNo, DeliveryDate, ShippingOrderNo, InvoiceItemStoreNo, PriceUnit}
            If (Not (parenttabZUSARowByFK_tabZUSA_tabInvoiceItems) Is Nothing) Then
                columnValuesArray(1) = parenttabZUSARowByFK_tabZUSA_tabInvoiceItems(0)
            End If
            rowtabInvoiceItemsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtabInvoiceItemsRow)
            Return rowtabInvoiceItemsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByInvoiceItemID(ByVal InvoiceItemID As Integer) As tabInvoiceItemsRow
            Return CType(Me.Rows.Find(New Object() {InvoiceItemID}),tabInvoiceItemsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As tabInvoiceItemsDataTable = CType(MyBase.Clone,tabInvoiceItemsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New tabInvoiceItemsDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnInvoiceItemID = MyBase.Columns("InvoiceItemID")
            Me.columnInvoiceID = MyBase.Columns("InvoiceID")
            Me.columnPositionNo = MyBase.Columns("PositionNo")
            Me.columnGroupDescription = MyBase.Columns("GroupDescription")
            Me.columnGoodsGroup = MyBase.Columns("GoodsGroup")
            Me.columnArticleGroup = MyBase.Columns("ArticleGroup")
            Me.columnArticleDescription = MyBase.Columns("ArticleDescription")
            Me.columnAdditionalArticleDescription = MyBase.Columns("AdditionalArticleDescription")
            Me.columnEAN = MyBase.Columns("EAN")
            Me.columnQuantity = MyBase.Columns("Quantity")
            Me.columnInvoiceItemTaxRate = MyBase.Columns("InvoiceItemTaxRate")
            Me.columnDiscount = MyBase.Columns("Discount")
            Me.columnUnitPriceNet = MyBase.Columns("UnitPriceNet")
            Me.columnTotalPriceNet = MyBase.Columns("TotalPriceNet")
            Me.columnTotalPriceGross = MyBase.Columns("TotalPriceGross")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnDeliveryDate = MyBase.Columns("DeliveryDate")
            Me.columnShippingOrderNo = MyBase.Columns("ShippingOrderNo")
            Me.columnInvoiceItemStoreNo = MyBase.Columns("InvoiceItemStoreNo")
            Me.columnPriceUnit = MyBase.Columns("PriceUnit")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnInvoiceItemID = New Global.System.Data.DataColumn("InvoiceItemID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoiceItemID)
            Me.columnInvoiceID = New Global.System.Data.DataColumn("InvoiceID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoiceID)
            Me.columnPositionNo = New Global.System.Data.DataColumn("PositionNo", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPositionNo)
            Me.columnGroupDescription = New Global.System.Data.DataColumn("GroupDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGroupDescription)
            Me.columnGoodsGroup = New Global.System.Data.DataColumn("GoodsGroup", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGoodsGroup)
            Me.columnArticleGroup = New Global.System.Data.DataColumn("ArticleGroup", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnArticleGroup)
            Me.columnArticleDescription = New Global.System.Data.DataColumn("ArticleDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnArticleDescription)
            Me.columnAdditionalArticleDescription = New Global.System.Data.DataColumn("AdditionalArticleDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdditionalArticleDescription)
            Me.columnEAN = New Global.System.Data.DataColumn("EAN", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEAN)
            Me.columnQuantity = New Global.System.Data.DataColumn("Quantity", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQuantity)
            Me.columnInvoiceItemTaxRate = New Global.System.Data.DataColumn("InvoiceItemTaxRate", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoiceItemTaxRate)
            Me.columnDiscount = New Global.System.Data.DataColumn("Discount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDiscount)
            Me.columnUnitPriceNet = New Global.System.Data.DataColumn("UnitPriceNet", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUnitPriceNet)
            Me.columnTotalPriceNet = New Global.System.Data.DataColumn("TotalPriceNet", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalPriceNet)
            Me.columnTotalPriceGross = New Global.System.Data.DataColumn("TotalPriceGross", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalPriceGross)
            Me.columnOrderNo = New Global.System.Data.DataColumn("OrderNo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderNo)
            Me.columnDeliveryDate = New Global.System.Data.DataColumn("DeliveryDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryDate)
            Me.columnShippingOrderNo = New Global.System.Data.DataColumn("ShippingOrderNo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShippingOrderNo)
            Me.columnInvoiceItemStoreNo = New Global.System.Data.DataColumn("InvoiceItemStoreNo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoiceItemStoreNo)
            Me.columnPriceUnit = New Global.System.Data.DataColumn("PriceUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriceUnit)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnInvoiceItemID}, true))
            Me.columnInvoiceItemID.AutoIncrement = true
            Me.columnInvoiceItemID.AllowDBNull = false
            Me.columnInvoiceItemID.Unique = true
            Me.columnUnitPriceNet.Caption = "UnitPrice"
            Me.columnPriceUnit.AllowDBNull = false
            Me.columnPriceUnit.DefaultValue = CType("",String)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewtabInvoiceItemsRow() As tabInvoiceItemsRow
            Return CType(Me.NewRow,tabInvoiceItemsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New tabInvoiceItemsRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(tabInvoiceItemsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.tabInvoiceItemsRowChangedEvent) Is Nothing) Then
                RaiseEvent tabInvoiceItemsRowChanged(Me, New tabInvoiceItemsRowChangeEvent(CType(e.Row,tabInvoiceItemsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.tabInvoiceItemsRowChangingEvent) Is Nothing) Then
                RaiseEvent tabInvoiceItemsRowChanging(Me, New tabInvoiceItemsRowChangeEvent(CType(e.Row,tabInvoiceItemsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.tabInvoiceItemsRowDeletedEvent) Is Nothing) Then
                RaiseEvent tabInvoiceItemsRowDeleted(Me, New tabInvoiceItemsRowChangeEvent(CType(e.Row,tabInvoiceItemsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.tabInvoiceItemsRowDeletingEvent) Is Nothing) Then
                RaiseEvent tabInvoiceItemsRowDeleting(Me, New tabInvoiceItemsRowChangeEvent(CType(e.Row,tabInvoiceItemsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemovetabInvoiceItemsRow(ByVal row As tabInvoiceItemsRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As InvoiceDataSet = New InvoiceDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "tabInvoiceItemsDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class tabArticleNumbersDataTable
        Inherits Global.System.Data.TypedTableBase(Of tabArticleNumbersRow)
        
        Private columnArticleNumberID As Global.System.Data.DataColumn
        
        Private columnInvoiceItemID As Global.System.Data.DataColumn
        
        Private columnArticleNumberTypeID As Global.System.Data.DataColumn
        
        Private columnArticleNo As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "tabArticleNumbers"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property ArticleNumberIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnArticleNumberID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property InvoiceItemIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoiceItemID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property ArticleNumberTypeIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnArticleNumberTypeID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property ArticleNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnArticleNo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As tabArticleNumbersRow
            Get
                Return CType(Me.Rows(index),tabArticleNumbersRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event tabArticleNumbersRowChanging As tabArticleNumbersRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event tabArticleNumbersRowChanged As tabArticleNumbersRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event tabArticleNumbersRowDeleting As tabArticleNumbersRowChangeEventHandler
        
    End Class
    
End Class
End Namespace
