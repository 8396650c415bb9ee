Partial Public Class DataSession
    Inherits Global.System.Data.DataSet
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabImapImportSettingsRowChangeEventHandler(ByVal sender As Object, ByVal e As tabImapImportSettingsRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabPriretroCreditorImportSettingsRowChangeEventHandler(ByVal sender As Object, ByVal e As tabPriretroCreditorImportSettingsRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabInvoiceFormatsRowChangeEventHandler(ByVal sender As Object, ByVal e As tabInvoiceFormatsRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabLogicalBookingSetErrorsRowChangeEventHandler(ByVal sender As Object, ByVal e As tabLogicalBookingSetErrorsRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabMandateBookingRulesRowChangeEventHandler(ByVal sender As Object, ByVal e As tabMandateBookingRulesRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabMandateBookingSubRulesRowChangeEventHandler(ByVal sender As Object, ByVal e As tabMandateBookingSubRulesRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabMandateExportsRowChangeEventHandler(ByVal sender As Object, ByVal e As tabMandateExportsRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabMandateImportsRowChangeEventHandler(ByVal sender As Object, ByVal e As tabMandateImportsRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabMandateSettingsRowChangeEventHandler(ByVal sender As Object, ByVal e As tabMandateSettingsRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabMappingTablesRowChangeEventHandler(ByVal sender As Object, ByVal e As tabMappingTablesRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Public Delegate Sub tabZUSAShadowsRowChangeEventHandler(ByVal sender As Object, ByVal e As tabZUSAShadowsRowChangeEvent)
    
End Class
