Option Strict Off
Option Explicit On


' DATEV cash ledger (ledger import) format 3.0, as FactoryLedger writes it. Written after the
' 5.0 classes of the C# factory (006 LedgerObjects.cs), with the 3.0 namespace and only the
' members FactoryLedger uses.
Namespace DatevCore.DatevCashLedger
    
    ''' <summary>
    ''' Root of a cash ledger file (Kassenbuch_N.xml): one cashLedger element per cash book entry.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://xml.datev.de/bedi/tps/ledger/v030"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://xml.datev.de/bedi/tps/ledger/v030", IsNullable:=false)>  _
    Public Class LedgerImport
        
        Private ItemsField As Base()
        
        Private versionField As String
        
        Private generator_infoField As String
        
        Private generating_systemField As String
        
        Private xml_dataField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("cashLedger", GetType(cashLedger))>  _
        Public Property Items() As Base()
            Get
                Return Me.ItemsField
            End Get
            Set
                Me.ItemsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property generator_info() As String
            Get
                Return Me.generator_infoField
            End Get
            Set
                Me.generator_infoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property generating_system() As String
            Get
                Return Me.generating_systemField
            End Get
            Set
                Me.generating_systemField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property xml_data() As String
            Get
                Return Me.xml_dataField
            End Get
            Set
                Me.xml_dataField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Fields every ledger entry shares; the amounts are written as strings with two decimals and a point.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="base", [Namespace]:="http://xml.datev.de/bedi/tps/ledger/v030"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(cashLedger))>  _
    Public MustInherit Class Base
        
        Private dateField As Date
        
        Private amountField As String
        
        Private discountAmountField As String
        
        Private accountNoField As UInt32
        
        Private accountNoSpecifiedField As Boolean
        
        Private buCodeField As Byte
        
        Private buCodeSpecifiedField As Boolean
        
        Private costAmountField As Decimal
        
        Private costAmountSpecifiedField As Boolean
        
        Private costCategoryIdField As String
        
        Private costCategoryId2Field As String
        
        Private taxField As Decimal
        
        Private taxSpecifiedField As Boolean
        
        Private informationField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property [date]() As Date
            Get
                Return Me.dateField
            End Get
            Set
                Me.dateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amount() As String
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property discountAmount() As String
            Get
                Return Me.discountAmountField
            End Get
            Set
                Me.discountAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accountNo() As UInt32
            Get
                Return Me.accountNoField
            End Get
            Set
                Me.accountNoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accountNoSpecified() As Boolean
            Get
                Return Me.accountNoSpecifiedField
            End Get
            Set
                Me.accountNoSpecifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property buCode() As Byte
            Get
                Return Me.buCodeField
            End Get
            Set
                Me.buCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property buCodeSpecified() As Boolean
            Get
                Return Me.buCodeSpecifiedField
            End Get
            Set
                Me.buCodeSpecifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property costAmount() As Decimal
            Get
                Return Me.costAmountField
            End Get
            Set
                Me.costAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property costAmountSpecified() As Boolean
            Get
                Return Me.costAmountSpecifiedField
            End Get
            Set
                Me.costAmountSpecifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property costCategoryId() As String
            Get
                Return Me.costCategoryIdField
            End Get
            Set
                Me.costCategoryIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property costCategoryId2() As String
            Get
                Return Me.costCategoryId2Field
            End Get
            Set
                Me.costCategoryId2Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tax() As Decimal
            Get
                Return Me.taxField
            End Get
            Set
                Me.taxField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxSpecified() As Boolean
            Get
                Return Me.taxSpecifiedField
            End Get
            Set
                Me.taxSpecifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property information() As String
            Get
                Return Me.informationField
            End Get
            Set
                Me.informationField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/ledger/v030")>  _
    Public Class cashLedger
        Inherits Base
        
        Private currencyCodeField As String
        
        Private invoiceIdField As String
        
        Private bookingTextField As String
        
        '''<remarks/>
        Public Property currencyCode() As String
            Get
                Return Me.currencyCodeField
            End Get
            Set
                Me.currencyCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property invoiceId() As String
            Get
                Return Me.invoiceIdField
            End Get
            Set
                Me.invoiceIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bookingText() As String
            Get
                Return Me.bookingTextField
            End Get
            Set
                Me.bookingTextField = value
            End Set
        End Property
    End Class
    End Namespace
