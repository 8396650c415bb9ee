'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DataSession"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DataSession
    Inherits Global.System.Data.DataSet
    
    Private tabletabDataBaseVersion As tabDataBaseVersionDataTable
    
    Private tabletabMandateSettings As tabMandateSettingsDataTable
    
    Private tabletabFtpImportSettings As tabFtpImportSettingsDataTable
    
    Private tabletabCreditors As tabCreditorsDataTable
    
    Private tabletabMandateImports As tabMandateImportsDataTable
    
    Private tabletabMandateExports As tabMandateExportsDataTable
    
    Private tabletabDatevFormat2015Export As tabDatevFormat2015ExportDataTable
    
    Private tabletabDatevDocumentPackageExport As tabDatevDocumentPackageExportDataTable
    
    Private tabletabMandateBookingRules As tabMandateBookingRulesDataTable
    
    Private tabletabMandateBookingSubRules As tabMandateBookingSubRulesDataTable
    
    Private tabletabZUSAShadows As tabZUSAShadowsDataTable
    
    Private tabletabDatevBookingSets As tabDatevBookingSetsDataTable
    
    Private tabletabPriretroCreditorImportSettings As tabPriretroCreditorImportSettingsDataTable
    
    Private tabletabLogicalBookingSetErrors As tabLogicalBookingSetErrorsDataTable
    
    Private tabletabDirectoryImportSettings As tabDirectoryImportSettingsDataTable
    
    Private tabletabExchangeImportSettings As tabExchangeImportSettingsDataTable
    
    Private tabletabDatevFormat2018Export As tabDatevFormat2018ExportDataTable
    
    Private tabletabDatevDocumentPackage5Export As tabDatevDocumentPackage5ExportDataTable
    
    Private tabletabImapImportSettings As tabImapImportSettingsDataTable
    
    Private tabletabExportLog As tabExportLogDataTable
    
    Private tabletabInvoiceFormats As tabInvoiceFormatsDataTable
    
    Private tabletabEloExport As tabEloExportDataTable
    
    Private tabletabExchangeOnlineImportSettings As tabExchangeOnlineImportSettingsDataTable
    
    Private tabletabMappingTables As tabMappingTablesDataTable
    
    Private relationFK_tabMandateImports_tabFtpImportSettings As Global.System.Data.DataRelation
    
    Private relationFK_tabMandateExports_tabDatevFormat2015Export As Global.System.Data.DataRelation
    
    Private relationFK_tabMandateExports_tabDatevDocumentPackageExport As Global.System.Data.DataRelation
    
    Private relationFK_tabMandateBookingRules_tabMandateBookingSubRules As Global.System.Data.DataRelation
    
    Private relationFK_tabMandateImports_tabPriretroCreditorImportSettings As Global.System.Data.DataRelation
    
    Private relationFK_tabDatevBookingSets_tabLogicalBookingSetErrors As Global.System.Data.DataRelation
    
    Private relationFK_tabMandateImports_tabDirectoryImportSettings As Global.System.Data.DataRelation
    
    Private relationtabMandateImports_tabExchangeImportSettings As Global.System.Data.DataRelation
    
    Private relationFK_tabMandateExports_tabDatevFormat2018Export As Global.System.Data.DataRelation
    
    Private relationFK_tabMandateExports_tabDatevDocumentPackage5Export As Global.System.Data.DataRelation
    
    Private relationtabMandateImports_tabImapImportSettings As Global.System.Data.DataRelation
    
    Private relationFK_tabMandateExports_tabEloExport As Global.System.Data.DataRelation
    
    Private relationtabMandateImports_tabExchangeOnlineImportSettings As Global.System.Data.DataRelation
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("tabDataBaseVersion")) Is Nothing) Then
                MyBase.Tables.Add(New tabDataBaseVersionDataTable(ds.Tables("tabDataBaseVersion")))
            End If
            If (Not (ds.Tables("tabMandateSettings")) Is Nothing) Then
                MyBase.Tables.Add(New tabMandateSettingsDataTable(ds.Tables("tabMandateSettings")))
            End If
            If (Not (ds.Tables("tabFtpImportSettings")) Is Nothing) Then
                MyBase.Tables.Add(New tabFtpImportSettingsDataTable(ds.Tables("tabFtpImportSettings")))
            End If
            If (Not (ds.Tables("tabCreditors")) Is Nothing) Then
                MyBase.Tables.Add(New tabCreditorsDataTable(ds.Tables("tabCreditors")))
            End If
            If (Not (ds.Tables("tabMandateImports")) Is Nothing) Then
                MyBase.Tables.Add(New tabMandateImportsDataTable(ds.Tables("tabMandateImports")))
            End If
            If (Not (ds.Tables("tabMandateExports")) Is Nothing) Then
                MyBase.Tables.Add(New tabMandateExportsDataTable(ds.Tables("tabMandateExports")))
            End If
            If (Not (ds.Tables("tabDatevFormat2015Export")) Is Nothing) Then
                MyBase.Tables.Add(New tabDatevFormat2015ExportDataTable(ds.Tables("tabDatevFormat2015Export")))
            End If
            If (Not (ds.Tables("tabDatevDocumentPackageExport")) Is Nothing) Then
                MyBase.Tables.Add(New tabDatevDocumentPackageExportDataTable(ds.Tables("tabDatevDocumentPackageExport")))
            End If
            If (Not (ds.Tables("tabMandateBookingRules")) Is Nothing) Then
                MyBase.Tables.Add(New tabMandateBookingRulesDataTable(ds.Tables("tabMandateBookingRules")))
            End If
            If (Not (ds.Tables("tabMandateBookingSubRules")) Is Nothing) Then
                MyBase.Tables.Add(New tabMandateBookingSubRulesDataTable(ds.Tables("tabMandateBookingSubRules")))
            End If
            If (Not (ds.Tables("tabZUSAShadows")) Is Nothing) Then
                MyBase.Tables.Add(New tabZUSAShadowsDataTable(ds.Tables("tabZUSAShadows")))
            End If
            If (Not (ds.Tables("tabDatevBookingSets")) Is Nothing) Then
                MyBase.Tables.Add(New tabDatevBookingSetsDataTable(ds.Tables("tabDatevBookingSets")))
            End If
            If (Not (ds.Tables("tabPriretroCreditorImportSettings")) Is Nothing) Then
                MyBase.Tables.Add(New tabPriretroCreditorImportSettingsDataTable(ds.Tables("tabPriretroCreditorImportSettings")))
            End If
            If (Not (ds.Tables("tabLogicalBookingSetErrors")) Is Nothing) Then
                MyBase.Tables.Add(New tabLogicalBookingSetErrorsDataTable(ds.Tables("tabLogicalBookingSetErrors")))
            End If
            If (Not (ds.Tables("tabDirectoryImportSettings")) Is Nothing) Then
                MyBase.Tables.Add(New tabDirectoryImportSettingsDataTable(ds.Tables("tabDirectoryImportSettings")))
            End If
            If (Not (ds.Tables("tabExchangeImportSettings")) Is Nothing) Then
                MyBase.Tables.Add(New tabExchangeImportSettingsDataTable(ds.Tables("tabExchangeImportSettings")))
            End If
            If (Not (ds.Tables("tabDatevFormat2018Export")) Is Nothing) Then
                MyBase.Tables.Add(New tabDatevFormat2018ExportDataTable(ds.Tables("tabDatevFormat2018Export")))
            End If
            If (Not (ds.Tables("tabDatevDocumentPackage5Export")) Is Nothing) Then
                MyBase.Tables.Add(New tabDatevDocumentPackage5ExportDataTable(ds.Tables("tabDatevDocumentPackage5Export")))
            End If
            If (Not (ds.Tables("tabImapImportSettings")) Is Nothing) Then
                MyBase.Tables.Add(New tabImapImportSettingsDataTable(ds.Tables("tabImapImportSettings")))
            End If
            If (Not (ds.Tables("tabExportLog")) Is Nothing) Then
                MyBase.Tables.Add(New tabExportLogDataTable(ds.Tables("tabExportLog")))
            End If
            If (Not (ds.Tables("tabInvoiceFormats")) Is Nothing) Then
                MyBase.Tables.Add(New tabInvoiceFormatsDataTable(ds.Tables("tabInvoiceFormats")))
            End If
            If (Not (ds.Tables("tabEloExport")) Is Nothing) Then
                MyBase.Tables.Add(New tabEloExportDataTable(ds.Tables("tabEloExport")))
            End If
            If (Not (ds.Tables("tabExchangeOnlineImportSettings")) Is Nothing) Then
                MyBase.Tables.Add(New tabExchangeOnlineImportSettingsDataTable(ds.Tables("tabExchangeOnlineImportSettings")))
            End If
            If (Not (ds.Tables("tabMappingTables")) Is Nothing) Then
                MyBase.Tables.Add(New tabMappingTablesDataTable(ds.Tables("tabMappingTables")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabDataBaseVersion() As tabDataBaseVersionDataTable
        Get
            Return Me.tabletabDataBaseVersion
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabMandateSettings() As tabMandateSettingsDataTable
        Get
            Return Me.tabletabMandateSettings
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabFtpImportSettings() As tabFtpImportSettingsDataTable
        Get
            Return Me.tabletabFtpImportSettings
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabCreditors() As tabCreditorsDataTable
        Get
            Return Me.tabletabCreditors
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabMandateImports() As tabMandateImportsDataTable
        Get
            Return Me.tabletabMandateImports
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabMandateExports() As tabMandateExportsDataTable
        Get
            Return Me.tabletabMandateExports
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabDatevFormat2015Export() As tabDatevFormat2015ExportDataTable
        Get
            Return Me.tabletabDatevFormat2015Export
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabDatevDocumentPackageExport() As tabDatevDocumentPackageExportDataTable
        Get
            Return Me.tabletabDatevDocumentPackageExport
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabMandateBookingRules() As tabMandateBookingRulesDataTable
        Get
            Return Me.tabletabMandateBookingRules
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabMandateBookingSubRules() As tabMandateBookingSubRulesDataTable
        Get
            Return Me.tabletabMandateBookingSubRules
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabZUSAShadows() As tabZUSAShadowsDataTable
        Get
            Return Me.tabletabZUSAShadows
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabDatevBookingSets() As tabDatevBookingSetsDataTable
        Get
            Return Me.tabletabDatevBookingSets
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabPriretroCreditorImportSettings() As tabPriretroCreditorImportSettingsDataTable
        Get
            Return Me.tabletabPriretroCreditorImportSettings
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabLogicalBookingSetErrors() As tabLogicalBookingSetErrorsDataTable
        Get
            Return Me.tabletabLogicalBookingSetErrors
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabDirectoryImportSettings() As tabDirectoryImportSettingsDataTable
        Get
            Return Me.tabletabDirectoryImportSettings
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabExchangeImportSettings() As tabExchangeImportSettingsDataTable
        Get
            Return Me.tabletabExchangeImportSettings
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabDatevFormat2018Export() As tabDatevFormat2018ExportDataTable
        Get
            Return Me.tabletabDatevFormat2018Export
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabDatevDocumentPackage5Export() As tabDatevDocumentPackage5ExportDataTable
        Get
            Return Me.tabletabDatevDocumentPackage5Export
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabImapImportSettings() As tabImapImportSettingsDataTable
        Get
            Return Me.tabletabImapImportSettings
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabExportLog() As tabExportLogDataTable
        Get
            Return Me.tabletabExportLog
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabInvoiceFormats() As tabInvoiceFormatsDataTable
        Get
            Return Me.tabletabInvoiceFormats
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabEloExport() As tabEloExportDataTable
        Get
            Return Me.tabletabEloExport
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabExchangeOnlineImportSettings() As tabExchangeOnlineImportSettingsDataTable
        Get
            Return Me.tabletabExchangeOnlineImportSettings
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tabMappingTables() As tabMappingTablesDataTable
        Get
            Return Me.tabletabMappingTables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As DataSession = CType(MyBase.Clone,DataSession)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
End Class
