Option Strict Off
Option Explicit On

Partial Public Class DataSession
    Inherits Global.System.Data.DataSet
    
    Partial Public Class tabDirectoryImportSettingsRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ImportID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDirectoryImportSettings.ImportIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ImportID' in table 'tabDirectoryImportSettings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDirectoryImportSettings.ImportIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ImportDirectory() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDirectoryImportSettings.ImportDirectoryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ImportDirectory' in table 'tabDirectoryImportSettings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDirectoryImportSettings.ImportDirectoryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property tabMandateImportsRow() As tabMandateImportsRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_tabMandateImports_tabDirectoryImportSettings")),tabMandateImportsRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_tabMandateImports_tabDirectoryImportSettings"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsImportIDNull() As Boolean
            Return Me.IsNull(Me.tabletabDirectoryImportSettings.ImportIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetImportIDNull()
            Me(Me.tabletabDirectoryImportSettings.ImportIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsImportDirectoryNull() As Boolean
            Return Me.IsNull(Me.tabletabDirectoryImportSettings.ImportDirectoryColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetImportDirectoryNull()
            Me(Me.tabletabDirectoryImportSettings.ImportDirectoryColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class tabExchangeImportSettingsRow
        Inherits Global.System.Data.DataRow
        
        Private tabletabExchangeImportSettings As tabExchangeImportSettingsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletabExchangeImportSettings = CType(Me.Table,tabExchangeImportSettingsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExchangeServerImportID() As Integer
            Get
                Return CType(Me(Me.tabletabExchangeImportSettings.ExchangeServerImportIDColumn),Integer)
            End Get
            Set
                Me(Me.tabletabExchangeImportSettings.ExchangeServerImportIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ImportID() As Integer
            Get
                Return CType(Me(Me.tabletabExchangeImportSettings.ImportIDColumn),Integer)
            End Get
            Set
                Me(Me.tabletabExchangeImportSettings.ImportIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExchangeServerVersion() As Integer
            Get
                Return CType(Me(Me.tabletabExchangeImportSettings.ExchangeServerVersionColumn),Integer)
            End Get
            Set
                Me(Me.tabletabExchangeImportSettings.ExchangeServerVersionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property EMailAdress() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabExchangeImportSettings.EMailAdressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMailAdress' in table 'tabExchangeImportSettings' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabExchangeImportSettings.EMailAdressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property UserName() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabExchangeImportSettings.UserNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UserName' in table 'tabExchangeImportSettings' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tabletabExchangeImportSettings.UserNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Password() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabExchangeImportSettings.PasswordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Password' in table 'tabExchangeImportSettings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabExchangeImportSettings.PasswordColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Domain() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabExchangeImportSettings.DomainColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Domain' in table 'tabExchangeImportSettings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabExchangeImportSettings.DomainColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExchangeServerURL() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabExchangeImportSettings.ExchangeServerURLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExchangeServerURL' in table 'tabExchangeImportSettings' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabExchangeImportSettings.ExchangeServerURLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property tabMandateImportsRow() As tabMandateImportsRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("tabMandateImports_tabExchangeImportSettings")),tabMandateImportsRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("tabMandateImports_tabExchangeImportSettings"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsEMailAdressNull() As Boolean
            Return Me.IsNull(Me.tabletabExchangeImportSettings.EMailAdressColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetEMailAdressNull()
            Me(Me.tabletabExchangeImportSettings.EMailAdressColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsUserNameNull() As Boolean
            Return Me.IsNull(Me.tabletabExchangeImportSettings.UserNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetUserNameNull()
            Me(Me.tabletabExchangeImportSettings.UserNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsPasswordNull() As Boolean
            Return Me.IsNull(Me.tabletabExchangeImportSettings.PasswordColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetPasswordNull()
            Me(Me.tabletabExchangeImportSettings.PasswordColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsDomainNull() As Boolean
            Return Me.IsNull(Me.tabletabExchangeImportSettings.DomainColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetDomainNull()
            Me(Me.tabletabExchangeImportSettings.DomainColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsExchangeServerURLNull() As Boolean
            Return Me.IsNull(Me.tabletabExchangeImportSettings.ExchangeServerURLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetExchangeServerURLNull()
            Me(Me.tabletabExchangeImportSettings.ExchangeServerURLColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class tabDatevFormat2018ExportRow
        Inherits Global.System.Data.DataRow
        
        Private tabletabDatevFormat2018Export As tabDatevFormat2018ExportDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletabDatevFormat2018Export = CType(Me.Table,tabDatevFormat2018ExportDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property DatevFormat2018ExportID() As Integer
            Get
                Return CType(Me(Me.tabletabDatevFormat2018Export.DatevFormat2018ExportIDColumn),Integer)
            End Get
            Set
                Me(Me.tabletabDatevFormat2018Export.DatevFormat2018ExportIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExportID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevFormat2018Export.ExportIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExportID' in table 'tabDatevFormat2018Export' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevFormat2018Export.ExportIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property DocumentLink() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevFormat2018Export.DocumentLinkColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DocumentLink' in table 'tabDatevFormat2018Export' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevFormat2018Export.DocumentLinkColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExportModeID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevFormat2018Export.ExportModeIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExportModeID' in table 'tabDatevFormat2018Export' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevFormat2018Export.ExportModeIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExportPath() As String
            Get
                Return CType(Me(Me.tabletabDatevFormat2018Export.ExportPathColumn),String)
            End Get
            Set
                Me(Me.tabletabDatevFormat2018Export.ExportPathColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property UseDeliveryDate() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevFormat2018Export.UseDeliveryDateColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UseDeliveryDate' in table 'tabDatevFormat2018Export' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevFormat2018Export.UseDeliveryDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property AdjustDeliveryDate() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevFormat2018Export.AdjustDeliveryDateColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AdjustDeliveryDate' in table 'tabDatevFormat2018Export' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevFormat2018Export.AdjustDeliveryDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property tabMandateExportsRow() As tabMandateExportsRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_tabMandateExports_tabDatevFormat2018Export")),tabMandateExportsRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_tabMandateExports_tabDatevFormat2018Export"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsExportIDNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevFormat2018Export.ExportIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetExportIDNull()
            Me(Me.tabletabDatevFormat2018Export.ExportIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsDocumentLinkNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevFormat2018Export.DocumentLinkColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetDocumentLinkNull()
            Me(Me.tabletabDatevFormat2018Export.DocumentLinkColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsExportModeIDNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevFormat2018Export.ExportModeIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetExportModeIDNull()
            Me(Me.tabletabDatevFormat2018Export.ExportModeIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsUseDeliveryDateNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevFormat2018Export.UseDeliveryDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetUseDeliveryDateNull()
            Me(Me.tabletabDatevFormat2018Export.UseDeliveryDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsAdjustDeliveryDateNull() As Boolean
            Return Me.IsNull(Me.tabletabDatevFormat2018Export.AdjustDeliveryDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetAdjustDeliveryDateNull()
            Me(Me.tabletabDatevFormat2018Export.AdjustDeliveryDateColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class tabDatevDocumentPackage5ExportRow
        Inherits Global.System.Data.DataRow
        
        Private tabletabDatevDocumentPackage5Export As tabDatevDocumentPackage5ExportDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletabDatevDocumentPackage5Export = CType(Me.Table,tabDatevDocumentPackage5ExportDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property DatevDocumentPackage5ExportID() As Integer
            Get
                Return CType(Me(Me.tabletabDatevDocumentPackage5Export.DatevDocumentPackage5ExportIDColumn),Integer)
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackage5Export.DatevDocumentPackage5ExportIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExportID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackage5Export.ExportIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExportID' in table 'tabDatevDocumentPackage5Export' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackage5Export.ExportIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ExportPath() As String
            Get
                Return CType(Me(Me.tabletabDatevDocumentPackage5Export.ExportPathColumn),String)
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackage5Export.ExportPathColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property AddressName() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackage5Export.AddressNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AddressName' in table 'tabDatevDocumentPackage5Export' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackage5Export.AddressNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Address() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackage5Export.AddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Address' in table 'tabDatevDocumentPackage5Export' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackage5Export.AddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property PostalCode() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackage5Export.PostalCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PostalCode' in table 'tabDatevDocumentPackage5Export' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackage5Export.PostalCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property City() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatevDocumentPackage5Export.CityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'City' in table 'tabDatevDocumentPackage5Export' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackage5Export.CityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property UseDeliveryDate() As Boolean
            Get
                Return CType(Me(Me.tabletabDatevDocumentPackage5Export.UseDeliveryDateColumn),Boolean)
            End Get
            Set
                Me(Me.tabletabDatevDocumentPackage5Export.UseDeliveryDateColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
