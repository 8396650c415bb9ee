Partial Public Class DataSession
    Inherits Global.System.Data.DataSet
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "DataSession"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DataSession.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tabletabDataBaseVersion = New tabDataBaseVersionDataTable()
        MyBase.Tables.Add(Me.tabletabDataBaseVersion)
        Me.tabletabMandateSettings = New tabMandateSettingsDataTable()
        MyBase.Tables.Add(Me.tabletabMandateSettings)
        Me.tabletabFtpImportSettings = New tabFtpImportSettingsDataTable()
        MyBase.Tables.Add(Me.tabletabFtpImportSettings)
        Me.tabletabCreditors = New tabCreditorsDataTable()
        MyBase.Tables.Add(Me.tabletabCreditors)
        Me.tabletabMandateImports = New tabMandateImportsDataTable()
        MyBase.Tables.Add(Me.tabletabMandateImports)
        Me.tabletabMandateExports = New tabMandateExportsDataTable()
        MyBase.Tables.Add(Me.tabletabMandateExports)
        Me.tabletabDatevFormat2015Export = New tabDatevFormat2015ExportDataTable()
        MyBase.Tables.Add(Me.tabletabDatevFormat2015Export)
        Me.tabletabDatevDocumentPackageExport = New tabDatevDocumentPackageExportDataTable()
        MyBase.Tables.Add(Me.tabletabDatevDocumentPackageExport)
        Me.tabletabMandateBookingRules = New tabMandateBookingRulesDataTable()
        MyBase.Tables.Add(Me.tabletabMandateBookingRules)
        Me.tabletabMandateBookingSubRules = New tabMandateBookingSubRulesDataTable()
        MyBase.Tables.Add(Me.tabletabMandateBookingSubRules)
        Me.tabletabZUSAShadows = New tabZUSAShadowsDataTable()
        MyBase.Tables.Add(Me.tabletabZUSAShadows)
        Me.tabletabDatevBookingSets = New tabDatevBookingSetsDataTable()
        MyBase.Tables.Add(Me.tabletabDatevBookingSets)
        Me.tabletabPriretroCreditorImportSettings = New tabPriretroCreditorImportSettingsDataTable()
        MyBase.Tables.Add(Me.tabletabPriretroCreditorImportSettings)
        Me.tabletabLogicalBookingSetErrors = New tabLogicalBookingSetErrorsDataTable()
        MyBase.Tables.Add(Me.tabletabLogicalBookingSetErrors)
        Me.tabletabDirectoryImportSettings = New tabDirectoryImportSettingsDataTable()
        MyBase.Tables.Add(Me.tabletabDirectoryImportSettings)
        Me.tabletabExchangeImportSettings = New tabExchangeImportSettingsDataTable()
        MyBase.Tables.Add(Me.tabletabExchangeImportSettings)
        Me.tabletabDatevFormat2018Export = New tabDatevFormat2018ExportDataTable()
        MyBase.Tables.Add(Me.tabletabDatevFormat2018Export)
        Me.tabletabDatevDocumentPackage5Export = New tabDatevDocumentPackage5ExportDataTable()
        MyBase.Tables.Add(Me.tabletabDatevDocumentPackage5Export)
        Me.tabletabImapImportSettings = New tabImapImportSettingsDataTable()
        MyBase.Tables.Add(Me.tabletabImapImportSettings)
        Me.tabletabExportLog = New tabExportLogDataTable()
        MyBase.Tables.Add(Me.tabletabExportLog)
        Me.tabletabInvoiceFormats = New tabInvoiceFormatsDataTable()
        MyBase.Tables.Add(Me.tabletabInvoiceFormats)
        Me.tabletabEloExport = New tabEloExportDataTable()
        MyBase.Tables.Add(Me.tabletabEloExport)
        Me.tabletabExchangeOnlineImportSettings = New tabExchangeOnlineImportSettingsDataTable()
        MyBase.Tables.Add(Me.tabletabExchangeOnlineImportSettings)
        Me.tabletabMappingTables = New tabMappingTablesDataTable()
        MyBase.Tables.Add(Me.tabletabMappingTables)
        Dim fkc As Global.System.Data.ForeignKeyConstraint
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabMandateImports_tabFtpImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabFtpImportSettings.ImportIDColumn})
        Me.tabletabFtpImportSettings.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabMandateExports_tabDatevFormat2015Export", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDatevFormat2015Export.ExportIDColumn})
        Me.tabletabDatevFormat2015Export.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabMandateExports_tabDatevDocumentPackageExport", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDatevDocumentPackageExport.ExportIDColumn})
        Me.tabletabDatevDocumentPackageExport.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabMandateBookingRules_tabMandateBookingSubRules", New Global.System.Data.DataColumn() {Me.tabletabMandateBookingRules.WholeRuleIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabMandateBookingSubRules.WholeRuleIDColumn})
        Me.tabletabMandateBookingSubRules.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabMandateImports_tabPriretroCreditorImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabPriretroCreditorImportSettings.ImportIDColumn})
        Me.tabletabPriretroCreditorImportSettings.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabDatevBookingSets_tabLogicalBookingSetErrors", New Global.System.Data.DataColumn() {Me.tabletabDatevBookingSets.BookingSetIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabLogicalBookingSetErrors.BookingSetIDColumn})
        Me.tabletabLogicalBookingSetErrors.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabMandateImports_tabDirectoryImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDirectoryImportSettings.ImportIDColumn})
        Me.tabletabDirectoryImportSettings.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("tabMandateImports_tabExchangeImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabExchangeImportSettings.ImportIDColumn})
        Me.tabletabExchangeImportSettings.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabMandateExports_tabDatevFormat2018Export", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDatevFormat2018Export.ExportIDColumn})
        Me.tabletabDatevFormat2018Export.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabMandateExports_tabDatevDocumentPackage5Export", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDatevDocumentPackage5Export.ExportIDColumn})
        Me.tabletabDatevDocumentPackage5Export.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("tabMandateImports_tabImapImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabImapImportSettings.ImportIDColumn})
        Me.tabletabImapImportSettings.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_tabMandateExports_tabEloExport", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabEloExport.ExportIDColumn})
        Me.tabletabEloExport.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("tabMandateImports_tabExchangeOnlineImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabExchangeOnlineImportSettings.ImportIDColumn})
        Me.tabletabExchangeOnlineImportSettings.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        Me.relationFK_tabMandateImports_tabFtpImportSettings = New Global.System.Data.DataRelation("FK_tabMandateImports_tabFtpImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabFtpImportSettings.ImportIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabMandateImports_tabFtpImportSettings)
        Me.relationFK_tabMandateExports_tabDatevFormat2015Export = New Global.System.Data.DataRelation("FK_tabMandateExports_tabDatevFormat2015Export", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDatevFormat2015Export.ExportIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabMandateExports_tabDatevFormat2015Export)
        Me.relationFK_tabMandateExports_tabDatevDocumentPackageExport = New Global.System.Data.DataRelation("FK_tabMandateExports_tabDatevDocumentPackageExport", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDatevDocumentPackageExport.ExportIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabMandateExports_tabDatevDocumentPackageExport)
        Me.relationFK_tabMandateBookingRules_tabMandateBookingSubRules = New Global.System.Data.DataRelation("FK_tabMandateBookingRules_tabMandateBookingSubRules", New Global.System.Data.DataColumn() {Me.tabletabMandateBookingRules.WholeRuleIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabMandateBookingSubRules.WholeRuleIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabMandateBookingRules_tabMandateBookingSubRules)
        Me.relationFK_tabMandateImports_tabPriretroCreditorImportSettings = New Global.System.Data.DataRelation("FK_tabMandateImports_tabPriretroCreditorImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabPriretroCreditorImportSettings.ImportIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabMandateImports_tabPriretroCreditorImportSettings)
        Me.relationFK_tabDatevBookingSets_tabLogicalBookingSetErrors = New Global.System.Data.DataRelation("FK_tabDatevBookingSets_tabLogicalBookingSetErrors", New Global.System.Data.DataColumn() {Me.tabletabDatevBookingSets.BookingSetIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabLogicalBookingSetErrors.BookingSetIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabDatevBookingSets_tabLogicalBookingSetErrors)
        Me.relationFK_tabMandateImports_tabDirectoryImportSettings = New Global.System.Data.DataRelation("FK_tabMandateImports_tabDirectoryImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDirectoryImportSettings.ImportIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabMandateImports_tabDirectoryImportSettings)
        Me.relationtabMandateImports_tabExchangeImportSettings = New Global.System.Data.DataRelation("tabMandateImports_tabExchangeImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabExchangeImportSettings.ImportIDColumn}, false)
        Me.Relations.Add(Me.relationtabMandateImports_tabExchangeImportSettings)
        Me.relationFK_tabMandateExports_tabDatevFormat2018Export = New Global.System.Data.DataRelation("FK_tabMandateExports_tabDatevFormat2018Export", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDatevFormat2018Export.ExportIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabMandateExports_tabDatevFormat2018Export)
        Me.relationFK_tabMandateExports_tabDatevDocumentPackage5Export = New Global.System.Data.DataRelation("FK_tabMandateExports_tabDatevDocumentPackage5Export", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabDatevDocumentPackage5Export.ExportIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabMandateExports_tabDatevDocumentPackage5Export)
        Me.relationtabMandateImports_tabImapImportSettings = New Global.System.Data.DataRelation("tabMandateImports_tabImapImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabImapImportSettings.ImportIDColumn}, false)
        Me.Relations.Add(Me.relationtabMandateImports_tabImapImportSettings)
        Me.relationFK_tabMandateExports_tabEloExport = New Global.System.Data.DataRelation("FK_tabMandateExports_tabEloExport", New Global.System.Data.DataColumn() {Me.tabletabMandateExports.ExportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabEloExport.ExportIDColumn}, false)
        Me.Relations.Add(Me.relationFK_tabMandateExports_tabEloExport)
        Me.relationtabMandateImports_tabExchangeOnlineImportSettings = New Global.System.Data.DataRelation("tabMandateImports_tabExchangeOnlineImportSettings", New Global.System.Data.DataColumn() {Me.tabletabMandateImports.ImportIDColumn}, New Global.System.Data.DataColumn() {Me.tabletabExchangeOnlineImportSettings.ImportIDColumn}, false)
        Me.Relations.Add(Me.relationtabMandateImports_tabExchangeOnlineImportSettings)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabDataBaseVersion() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabMandateSettings() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabFtpImportSettings() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabCreditors() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabMandateImports() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabMandateExports() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabDatevFormat2015Export() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabDatevDocumentPackageExport() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabMandateBookingRules() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabMandateBookingSubRules() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabZUSAShadows() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabDatevBookingSets() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabPriretroCreditorImportSettings() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabLogicalBookingSetErrors() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabDirectoryImportSettings() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabExchangeImportSettings() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabDatevFormat2018Export() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabDatevDocumentPackage5Export() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabImapImportSettings() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabExportLog() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabInvoiceFormats() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabEloExport() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabExchangeOnlineImportSettings() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Function ShouldSerializetabMappingTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As DataSession = New DataSession()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class tabDataBaseVersionDataTable
        Inherits Global.System.Data.TypedTableBase(Of tabDataBaseVersionRow)
        
        Private columnVersion As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "tabDataBaseVersion"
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
        Public ReadOnly Property VersionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVersion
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
        Default Public ReadOnly Property Item(ByVal index As Integer) As tabDataBaseVersionRow
            Get
                Return CType(Me.Rows(index),tabDataBaseVersionRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Event tabDataBaseVersionRowChanging As tabDataBaseVersionRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Event tabDataBaseVersionRowChanged As tabDataBaseVersionRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Event tabDataBaseVersionRowDeleting As tabDataBaseVersionRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Event tabDataBaseVersionRowDeleted As tabDataBaseVersionRowChangeEventHandler
        
    End Class
    
End Class
