Option Strict Off
Option Explicit On


' DATEV document (archive) format 3.0, the document.xml of a document package. Written after
' the 5.0 classes of the C# factory (006 archive.cs), with the 3.0 namespace and only the
' members FactoryDocument uses.
Namespace DatevCore.DatevDocument
    
    ''' <summary>
    ''' Root of document.xml: the header and one document per invoice or cash ledger of the package.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0", IsNullable:=false)>  _
    Public Class archive
        
        Private headerField As header
        
        Private contentField As document()
        
        Private versionField As String
        
        Private generatingSystemField As String
        
        '''<remarks/>
        Public Property header() As header
            Get
                Return Me.headerField
            End Get
            Set
                Me.headerField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("document", IsNullable:=false)>  _
        Public Property content() As document()
            Get
                Return Me.contentField
            End Get
            Set
                Me.contentField = value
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
        Public Property generatingSystem() As String
            Get
                Return Me.generatingSystemField
            End Get
            Set
                Me.generatingSystemField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0")>  _
    Public Class header
        
        Private dateField As Date
        
        Private descriptionField As String
        
        Private consultantNumberField As UInt32
        
        Private consultantNumberSpecifiedField As Boolean
        
        Private clientNumberField As UInt32
        
        Private clientNumberSpecifiedField As Boolean
        
        Private clientNameField As String
        
        Private repositoryField As level()
        
        '''<remarks/>
        Public Property [date]() As Date
            Get
                Return Me.dateField
            End Get
            Set
                Me.dateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property consultantNumber() As UInt32
            Get
                Return Me.consultantNumberField
            End Get
            Set
                Me.consultantNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property consultantNumberSpecified() As Boolean
            Get
                Return Me.consultantNumberSpecifiedField
            End Get
            Set
                Me.consultantNumberSpecifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property clientNumber() As UInt32
            Get
                Return Me.clientNumberField
            End Get
            Set
                Me.clientNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property clientNumberSpecified() As Boolean
            Get
                Return Me.clientNumberSpecifiedField
            End Get
            Set
                Me.clientNumberSpecifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property clientName() As String
            Get
                Return Me.clientNameField
            End Get
            Set
                Me.clientNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("level", IsNullable:=false)>  _
        Public Property repository() As level()
            Get
                Return Me.repositoryField
            End Get
            Set
                Me.repositoryField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One filing level of the repository (id 1 to 99, the deeper the higher).
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0")>  _
    Public Class level
        
        Private idField As SByte
        
        Private nameField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property id() As SByte
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0")>  _
    Public Class document
        
        Private descriptionField As String
        
        Private keywordsField As String
        
        Private extensionField As extension()
        
        Private repositoryField As level()
        
        Private typeField As SByte
        
        Private typeSpecifiedField As Boolean
        
        Private processIDField As SByte
        
        Private processIDSpecifiedField As Boolean
        
        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property keywords() As String
            Get
                Return Me.keywordsField
            End Get
            Set
                Me.keywordsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("extension")>  _
        Public Property extension() As extension()
            Get
                Return Me.extensionField
            End Get
            Set
                Me.extensionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("level", IsNullable:=false)>  _
        Public Property repository() As level()
            Get
                Return Me.repositoryField
            End Get
            Set
                Me.repositoryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [type]() As SByte
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property typeSpecified() As Boolean
            Get
                Return Me.typeSpecifiedField
            End Get
            Set
                Me.typeSpecifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property processID() As SByte
            Get
                Return Me.processIDField
            End Get
            Set
                Me.processIDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property processIDSpecified() As Boolean
            Get
                Return Me.processIDSpecifiedField
            End Get
            Set
                Me.processIDSpecifiedField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Written with xsi:type naming the concrete kind: Invoice, cashLedger or File.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(cashLedger)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(File)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Invoice))>  _
    Public MustInherit Class extension
    End Class
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0")>  _
    Public Class Invoice
        Inherits extension
        
        Private propertyField As InvoiceProperty
        
        Private datafileField As String
        
        '''<remarks/>
        Public Property [property]() As InvoiceProperty
            Get
                Return Me.propertyField
            End Get
            Set
                Me.propertyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property datafile() As String
            Get
                Return Me.datafileField
            End Get
            Set
                Me.datafileField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0")>  _
    Public Class InvoiceProperty
        
        Private keyField As String
        
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0")>  _
    Public Class cashLedger
        Inherits extension
        
        Private propertyField As cashLedgerProperty()
        
        Private datafileField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("property")>  _
        Public Property [property]() As cashLedgerProperty()
            Get
                Return Me.propertyField
            End Get
            Set
                Me.propertyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property datafile() As String
            Get
                Return Me.datafileField
            End Get
            Set
                Me.datafileField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' key 1: period (yyyy-MM), 2: cash account, 3: name of the cash ledger.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0")>  _
    Public Class cashLedgerProperty
        
        Private keyField As SByte
        
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property key() As SByte
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0")>  _
    Public Class File
        Inherits extension
        
        Private propertyField As FileProperty()
        
        Private nameField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("property")>  _
        Public Property [property]() As FileProperty()
            Get
                Return Me.propertyField
            End Get
            Set
                Me.propertyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://xml.datev.de/bedi/tps/document/v03.0")>  _
    Public Class FileProperty
        
        Private keyField As String
        
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    End Namespace
