Option Strict Off
Option Explicit On

Partial Public Class DataBase
    Inherits Global.System.Data.DataSet
    
    Partial Public Class tabBookingSubRulesRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Position() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabBookingSubRules.PositionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Position' in table 'tabBookingSubRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabBookingSubRules.PositionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ForeRunnerOperator() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabBookingSubRules.ForeRunnerOperatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ForeRunnerOperator' in table 'tabBookingSubRules' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabBookingSubRules.ForeRunnerOperatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property OpenBrackets() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabBookingSubRules.OpenBracketsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OpenBrackets' in table 'tabBookingSubRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabBookingSubRules.OpenBracketsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property FieldOperator() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabBookingSubRules.FieldOperatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FieldOperator' in table 'tabBookingSubRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabBookingSubRules.FieldOperatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property FieldValue() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabBookingSubRules.FieldValueColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FieldValue' in table 'tabBookingSubRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabBookingSubRules.FieldValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ClosingBrackets() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabBookingSubRules.ClosingBracketsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClosingBrackets' in table 'tabBookingSubRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabBookingSubRules.ClosingBracketsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property FieldName() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabBookingSubRules.FieldNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FieldName' in table 'tabBookingSubRules' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabBookingSubRules.FieldNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property tabGlobalBookingRulesRow() As tabGlobalBookingRulesRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_tabGlobalBookingRules_tabBookingSubRules")),tabGlobalBookingRulesRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_tabGlobalBookingRules_tabBookingSubRules"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsWholeRuleIDNull() As Boolean
            Return Me.IsNull(Me.tabletabBookingSubRules.WholeRuleIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetWholeRuleIDNull()
            Me(Me.tabletabBookingSubRules.WholeRuleIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsSubRuleNameNull() As Boolean
            Return Me.IsNull(Me.tabletabBookingSubRules.SubRuleNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetSubRuleNameNull()
            Me(Me.tabletabBookingSubRules.SubRuleNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsPositionNull() As Boolean
            Return Me.IsNull(Me.tabletabBookingSubRules.PositionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetPositionNull()
            Me(Me.tabletabBookingSubRules.PositionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsForeRunnerOperatorNull() As Boolean
            Return Me.IsNull(Me.tabletabBookingSubRules.ForeRunnerOperatorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetForeRunnerOperatorNull()
            Me(Me.tabletabBookingSubRules.ForeRunnerOperatorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsOpenBracketsNull() As Boolean
            Return Me.IsNull(Me.tabletabBookingSubRules.OpenBracketsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetOpenBracketsNull()
            Me(Me.tabletabBookingSubRules.OpenBracketsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsFieldOperatorNull() As Boolean
            Return Me.IsNull(Me.tabletabBookingSubRules.FieldOperatorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetFieldOperatorNull()
            Me(Me.tabletabBookingSubRules.FieldOperatorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsFieldValueNull() As Boolean
            Return Me.IsNull(Me.tabletabBookingSubRules.FieldValueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetFieldValueNull()
            Me(Me.tabletabBookingSubRules.FieldValueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsClosingBracketsNull() As Boolean
            Return Me.IsNull(Me.tabletabBookingSubRules.ClosingBracketsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetClosingBracketsNull()
            Me(Me.tabletabBookingSubRules.ClosingBracketsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsFieldNameNull() As Boolean
            Return Me.IsNull(Me.tabletabBookingSubRules.FieldNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetFieldNameNull()
            Me(Me.tabletabBookingSubRules.FieldNameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class tabDatev_L_L_CodesRow
        Inherits Global.System.Data.DataRow
        
        Private tabletabDatev_L_L_Codes As tabDatev_L_L_CodesDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletabDatev_L_L_Codes = CType(Me.Table,tabDatev_L_L_CodesDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Datev_L_L_No() As Integer
            Get
                Return CType(Me(Me.tabletabDatev_L_L_Codes.Datev_L_L_NoColumn),Integer)
            End Get
            Set
                Me(Me.tabletabDatev_L_L_Codes.Datev_L_L_NoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ValidFrom() As Date
            Get
                Try 
                    Return CType(Me(Me.tabletabDatev_L_L_Codes.ValidFromColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValidFrom' in table 'tabDatev_L_L_Codes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatev_L_L_Codes.ValidFromColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property Datev_L_L_Description() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabDatev_L_L_Codes.Datev_L_L_DescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Datev_L_L_Description' in table 'tabDatev_L_L_Codes' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabDatev_L_L_Codes.Datev_L_L_DescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsValidFromNull() As Boolean
            Return Me.IsNull(Me.tabletabDatev_L_L_Codes.ValidFromColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetValidFromNull()
            Me(Me.tabletabDatev_L_L_Codes.ValidFromColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsDatev_L_L_DescriptionNull() As Boolean
            Return Me.IsNull(Me.tabletabDatev_L_L_Codes.Datev_L_L_DescriptionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetDatev_L_L_DescriptionNull()
            Me(Me.tabletabDatev_L_L_Codes.Datev_L_L_DescriptionColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class tabGeneralSettingsRow
        Inherits Global.System.Data.DataRow
        
        Private tabletabGeneralSettings As tabGeneralSettingsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletabGeneralSettings = CType(Me.Table,tabGeneralSettingsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property DatevAutoImportProgrammPath() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabGeneralSettings.DatevAutoImportProgrammPathColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DatevAutoImportProgrammPath' in table 'tabGeneralSettings' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabGeneralSettings.DatevAutoImportProgrammPathColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ProxyIP() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabGeneralSettings.ProxyIPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProxyIP' in table 'tabGeneralSettings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabGeneralSettings.ProxyIPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ProxyPort() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabGeneralSettings.ProxyPortColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProxyPort' in table 'tabGeneralSettings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabGeneralSettings.ProxyPortColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ProxyUsername() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabGeneralSettings.ProxyUsernameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProxyUsername' in table 'tabGeneralSettings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabGeneralSettings.ProxyUsernameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ProxyPassword() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabGeneralSettings.ProxyPasswordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProxyPassword' in table 'tabGeneralSettings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabGeneralSettings.ProxyPasswordColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property IxnoviaWebServicesTimeOut() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabletabGeneralSettings.IxnoviaWebServicesTimeOutColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IxnoviaWebServicesTimeOut' in table 'tabGeneralSettings' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabGeneralSettings.IxnoviaWebServicesTimeOutColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property DataRetentionMonths() As Integer
            Get
                Return CType(Me(Me.tabletabGeneralSettings.DataRetentionMonthsColumn),Integer)
            End Get
            Set
                Me(Me.tabletabGeneralSettings.DataRetentionMonthsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsDatevAutoImportProgrammPathNull() As Boolean
            Return Me.IsNull(Me.tabletabGeneralSettings.DatevAutoImportProgrammPathColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetDatevAutoImportProgrammPathNull()
            Me(Me.tabletabGeneralSettings.DatevAutoImportProgrammPathColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsProxyIPNull() As Boolean
            Return Me.IsNull(Me.tabletabGeneralSettings.ProxyIPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetProxyIPNull()
            Me(Me.tabletabGeneralSettings.ProxyIPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsProxyPortNull() As Boolean
            Return Me.IsNull(Me.tabletabGeneralSettings.ProxyPortColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetProxyPortNull()
            Me(Me.tabletabGeneralSettings.ProxyPortColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsProxyUsernameNull() As Boolean
            Return Me.IsNull(Me.tabletabGeneralSettings.ProxyUsernameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetProxyUsernameNull()
            Me(Me.tabletabGeneralSettings.ProxyUsernameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsProxyPasswordNull() As Boolean
            Return Me.IsNull(Me.tabletabGeneralSettings.ProxyPasswordColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetProxyPasswordNull()
            Me(Me.tabletabGeneralSettings.ProxyPasswordColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsIxnoviaWebServicesTimeOutNull() As Boolean
            Return Me.IsNull(Me.tabletabGeneralSettings.IxnoviaWebServicesTimeOutColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetIxnoviaWebServicesTimeOutNull()
            Me(Me.tabletabGeneralSettings.IxnoviaWebServicesTimeOutColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class tabScopeListRow
        Inherits Global.System.Data.DataRow
        
        Private tabletabScopeList As tabScopeListDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletabScopeList = CType(Me.Table,tabScopeListDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ScopeID() As Integer
            Get
                Return CType(Me(Me.tabletabScopeList.ScopeIDColumn),Integer)
            End Get
            Set
                Me(Me.tabletabScopeList.ScopeIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Property ScopeName() As String
            Get
                Try 
                    Return CType(Me(Me.tabletabScopeList.ScopeNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ScopeName' in table 'tabScopeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletabScopeList.ScopeNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Function IsScopeNameNull() As Boolean
            Return Me.IsNull(Me.tabletabScopeList.ScopeNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub SetScopeNameNull()
            Me(Me.tabletabScopeList.ScopeNameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
    Partial Public Class tabDataBaseVersionRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As tabDataBaseVersionRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "18.0.0.0")>  _
        Public Sub New(ByVal row As tabDataBaseVersionRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
    End Class
    
End Class
