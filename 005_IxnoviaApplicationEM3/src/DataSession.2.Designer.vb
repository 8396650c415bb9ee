Partial Public Class DataSession
    Inherits Global.System.Data.DataSet
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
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
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tabletabDataBaseVersion = CType(MyBase.Tables("tabDataBaseVersion"), tabDataBaseVersionDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabDataBaseVersion) Is Nothing) Then
                Me.tabletabDataBaseVersion.InitVars
            End If
        End If
        Me.tabletabMandateSettings = CType(MyBase.Tables("tabMandateSettings"), tabMandateSettingsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabMandateSettings) Is Nothing) Then
                Me.tabletabMandateSettings.InitVars
            End If
        End If
        Me.tabletabFtpImportSettings = CType(MyBase.Tables("tabFtpImportSettings"), tabFtpImportSettingsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabFtpImportSettings) Is Nothing) Then
                Me.tabletabFtpImportSettings.InitVars
            End If
        End If
        Me.tabletabCreditors = CType(MyBase.Tables("tabCreditors"), tabCreditorsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabCreditors) Is Nothing) Then
                Me.tabletabCreditors.InitVars
            End If
        End If
        Me.tabletabMandateImports = CType(MyBase.Tables("tabMandateImports"), tabMandateImportsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabMandateImports) Is Nothing) Then
                Me.tabletabMandateImports.InitVars
            End If
        End If
        Me.tabletabMandateExports = CType(MyBase.Tables("tabMandateExports"), tabMandateExportsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabMandateExports) Is Nothing) Then
                Me.tabletabMandateExports.InitVars
            End If
        End If
        Me.tabletabDatevFormat2015Export = CType(MyBase.Tables("tabDatevFormat2015Export"), tabDatevFormat2015ExportDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabDatevFormat2015Export) Is Nothing) Then
                Me.tabletabDatevFormat2015Export.InitVars
            End If
        End If
        Me.tabletabDatevDocumentPackageExport = CType(MyBase.Tables("tabDatevDocumentPackageExport"), tabDatevDocumentPackageExportDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabDatevDocumentPackageExport) Is Nothing) Then
                Me.tabletabDatevDocumentPackageExport.InitVars
            End If
        End If
        Me.tabletabMandateBookingRules = CType(MyBase.Tables("tabMandateBookingRules"), tabMandateBookingRulesDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabMandateBookingRules) Is Nothing) Then
                Me.tabletabMandateBookingRules.InitVars
            End If
        End If
        Me.tabletabMandateBookingSubRules = CType(MyBase.Tables("tabMandateBookingSubRules"), tabMandateBookingSubRulesDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabMandateBookingSubRules) Is Nothing) Then
                Me.tabletabMandateBookingSubRules.InitVars
            End If
        End If
        Me.tabletabZUSAShadows = CType(MyBase.Tables("tabZUSAShadows"), tabZUSAShadowsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabZUSAShadows) Is Nothing) Then
                Me.tabletabZUSAShadows.InitVars
            End If
        End If
        Me.tabletabDatevBookingSets = CType(MyBase.Tables("tabDatevBookingSets"), tabDatevBookingSetsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabDatevBookingSets) Is Nothing) Then
                Me.tabletabDatevBookingSets.InitVars
            End If
        End If
        Me.tabletabPriretroCreditorImportSettings = CType(MyBase.Tables("tabPriretroCreditorImportSettings"), tabPriretroCreditorImportSettingsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabPriretroCreditorImportSettings) Is Nothing) Then
                Me.tabletabPriretroCreditorImportSettings.InitVars
            End If
        End If
        Me.tabletabLogicalBookingSetErrors = CType(MyBase.Tables("tabLogicalBookingSetErrors"), tabLogicalBookingSetErrorsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabLogicalBookingSetErrors) Is Nothing) Then
                Me.tabletabLogicalBookingSetErrors.InitVars
            End If
        End If
        Me.tabletabDirectoryImportSettings = CType(MyBase.Tables("tabDirectoryImportSettings"), tabDirectoryImportSettingsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabDirectoryImportSettings) Is Nothing) Then
                Me.tabletabDirectoryImportSettings.InitVars
            End If
        End If
        Me.tabletabExchangeImportSettings = CType(MyBase.Tables("tabExchangeImportSettings"), tabExchangeImportSettingsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabExchangeImportSettings) Is Nothing) Then
                Me.tabletabExchangeImportSettings.InitVars
            End If
        End If
        Me.tabletabDatevFormat2018Export = CType(MyBase.Tables("tabDatevFormat2018Export"), tabDatevFormat2018ExportDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabDatevFormat2018Export) Is Nothing) Then
                Me.tabletabDatevFormat2018Export.InitVars
            End If
        End If
        Me.tabletabDatevDocumentPackage5Export = CType(MyBase.Tables("tabDatevDocumentPackage5Export"), tabDatevDocumentPackage5ExportDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabDatevDocumentPackage5Export) Is Nothing) Then
                Me.tabletabDatevDocumentPackage5Export.InitVars
            End If
        End If
        Me.tabletabImapImportSettings = CType(MyBase.Tables("tabImapImportSettings"), tabImapImportSettingsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabImapImportSettings) Is Nothing) Then
                Me.tabletabImapImportSettings.InitVars
            End If
        End If
        Me.tabletabExportLog = CType(MyBase.Tables("tabExportLog"), tabExportLogDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabExportLog) Is Nothing) Then
                Me.tabletabExportLog.InitVars
            End If
        End If
        Me.tabletabInvoiceFormats = CType(MyBase.Tables("tabInvoiceFormats"), tabInvoiceFormatsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabInvoiceFormats) Is Nothing) Then
                Me.tabletabInvoiceFormats.InitVars
            End If
        End If
        Me.tabletabEloExport = CType(MyBase.Tables("tabEloExport"), tabEloExportDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabEloExport) Is Nothing) Then
                Me.tabletabEloExport.InitVars
            End If
        End If
        Me.tabletabExchangeOnlineImportSettings = CType(MyBase.Tables("tabExchangeOnlineImportSettings"), tabExchangeOnlineImportSettingsDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabExchangeOnlineImportSettings) Is Nothing) Then
                Me.tabletabExchangeOnlineImportSettings.InitVars
            End If
        End If
        Me.tabletabMappingTables = CType(MyBase.Tables("tabMappingTables"), tabMappingTablesDataTable)
        If (initTable = True) Then
            If (Not (Me.tabletabMappingTables) Is Nothing) Then
                Me.tabletabMappingTables.InitVars
            End If
        End If
        Me.relationFK_tabMandateImports_tabFtpImportSettings = Me.Relations("FK_tabMandateImports_tabFtpImportSettings")
        Me.relationFK_tabMandateExports_tabDatevFormat2015Export = Me.Relations("FK_tabMandateExports_tabDatevFormat2015Export")
        Me.relationFK_tabMandateExports_tabDatevDocumentPackageExport = Me.Relations("FK_tabMandateExports_tabDatevDocumentPackageExport")
        Me.relationFK_tabMandateBookingRules_tabMandateBookingSubRules = Me.Relations("FK_tabMandateBookingRules_tabMandateBookingSubRules")
        Me.relationFK_tabMandateImports_tabPriretroCreditorImportSettings = Me.Relations("FK_tabMandateImports_tabPriretroCreditorImportSettings")
        Me.relationFK_tabDatevBookingSets_tabLogicalBookingSetErrors = Me.Relations("FK_tabDatevBookingSets_tabLogicalBookingSetErrors")
        Me.relationFK_tabMandateImports_tabDirectoryImportSettings = Me.Relations("FK_tabMandateImports_tabDirectoryImportSettings")
        Me.relationtabMandateImports_tabExchangeImportSettings = Me.Relations("tabMandateImports_tabExchangeImportSettings")
        Me.relationFK_tabMandateExports_tabDatevFormat2018Export = Me.Relations("FK_tabMandateExports_tabDatevFormat2018Export")
        Me.relationFK_tabMandateExports_tabDatevDocumentPackage5Export = Me.Relations("FK_tabMandateExports_tabDatevDocumentPackage5Export")
        Me.relationtabMandateImports_tabImapImportSettings = Me.Relations("tabMandateImports_tabImapImportSettings")
        Me.relationFK_tabMandateExports_tabEloExport = Me.Relations("FK_tabMandateExports_tabEloExport")
        Me.relationtabMandateImports_tabExchangeOnlineImportSettings = Me.Relations("tabMandateImports_tabExchangeOnlineImportSettings")
    End Sub
    
End Class
