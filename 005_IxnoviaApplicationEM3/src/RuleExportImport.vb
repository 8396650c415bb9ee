' Moves booking rules between the DataSet's rule tables and a JSON file of RuleData objects.
' Export reads one rule row and its sub-rule rows by WholeRuleId into a RuleData. Import finds any
' existing rule with the same name and invoice format, deletes it with its sub-rules, inserts
' fresh rows and returns the new id. Global and mandate rules share one row mapping; they differ
' only in the table pair the public wrappers pick and in the priority band AdjustPriority applies.
Imports System.Data
Imports System.IO


Public Class RuleExportImport

    ''' <summary>
    ''' Writes the whole list as indented JSON and replaces anything already in the file.
    ''' </summary>
    Public Shared Sub SaveRules(filePath As String, rds As List(Of RuleData))
        Dim json = Newtonsoft.Json.JsonConvert.SerializeObject(rds, Newtonsoft.Json.Formatting.Indented)
        IO.File.WriteAllText(filePath, json)
    End Sub


    ''' <summary>
    ''' Inverse of SaveRules. A file holding the JSON literal null yields Nothing rather than an
    ''' empty list.
    ''' </summary>
    Public Shared Function LoadRules(filePath As String) As List(Of RuleData)
        Dim json = IO.File.ReadAllText(filePath)
        Dim rules = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of RuleData))(json)
        Return rules
    End Function

    ''' <summary>
    ''' Both tables must exist, or an ApplicationException names the missing one. The result is
    ''' Nothing when ruleId does not match exactly one rule row.
    ''' </summary>
    Public Shared Function GlobalBookingRuleToRuleData(ds As DataSet, ruleId As Integer) As RuleData

        Dim dtRules = ds.Tables("tabGlobalBookingRules")
        If dtRules Is Nothing Then
            Throw New ApplicationException("tabGlobalBookingRules not found")
        End If

        Dim dtSubRules = ds.Tables("tabBookingSubRules")
        If dtSubRules Is Nothing Then
            Throw New ApplicationException("tabBookingSubRules not found")
        End If

        Return BookingRuleToRuleData(dtRules, dtSubRules, ruleId)

    End Function

    ''' <summary>
    ''' Same as the global variant, but reads the mandate table pair, which must have the column
    ''' layout BookingRuleToRuleData expects.
    ''' </summary>
    Public Shared Function MandateBookingRuleToRuleData(ds As DataSet, ruleId As Integer) As RuleData

        Dim dtRules = ds.Tables("tabMandateBookingRules")
        If dtRules Is Nothing Then
            Throw New ApplicationException("tabMandateBookingRules not found")
        End If

        Dim dtSubRules = ds.Tables("tabMandateBookingSubRules")
        If dtSubRules Is Nothing Then
            Throw New ApplicationException("tabMandateBookingSubRules not found")
        End If

        Return BookingRuleToRuleData(dtRules, dtSubRules, ruleId)

    End Function

    ''' <summary>
    ''' Imports rd into the global tables with the global priority adjustment and returns the
    ''' WholeRuleId of the inserted row.
    ''' </summary>
    Public Shared Function GlobalBookingRuleFromRuleData(ds As DataSet, rd As RuleData) As Integer
        Dim dtRules = ds.Tables("tabGlobalBookingRules")
        If dtRules Is Nothing Then
            Throw New ApplicationException("tabGlobalBookingRules not found")
        End If

        Dim dtSubRules = ds.Tables("tabBookingSubRules")
        If dtSubRules Is Nothing Then
            Throw New ApplicationException("tabBookingSubRules not found")
        End If
        Return BookingRuleFromRuleData(dtRules, dtSubRules, rd, True)
    End Function
    ''' <summary>
    ''' Mandate counterpart, using the mandate tables and the mandate priority adjustment.
    ''' </summary>
    Public Shared Function MandateBookingRuleFromRuleData(ds As DataSet, rd As RuleData) As Integer
        Dim dtRules = ds.Tables("tabMandateBookingRules")
        If dtRules Is Nothing Then
            Throw New ApplicationException("tabMandateBookingRules not found")
        End If

        Dim dtSubRules = ds.Tables("tabMandateBookingSubRules")
        If dtSubRules Is Nothing Then
            Throw New ApplicationException("tabMandateBookingSubRules not found")
        End If
        Return BookingRuleFromRuleData(dtRules, dtSubRules, rd, False)
    End Function

    ''' <summary>
    ''' A rule is identified by name plus InvoiceFormatIxnoviaID. An existing match is replaced,
    ''' with all its sub-rules, rather than updated. Returns the new WholeRuleId.
    ''' </summary>
    Private Shared Function BookingRuleFromRuleData(dtRules As DataTable, dtSubRules As DataTable, rd As RuleData, isGlobal As Boolean) As Integer

        ' Doubling single quotes keeps a name like "Shop's rule" from breaking the Select filter
        ' expression. A Nothing name is matched as empty.
        Dim filterName = If(rd.Name, "").Replace("'", "''")
        Dim foundRows = dtRules.Select($"WholeRuleName = '{filterName}' And InvoiceFormatIxnoviaID = '{rd.InvoiceFormatIxnoviaID}'")
        ' Exactly one match is replaced by deleting it and its sub-rules first. Two or more
        ' matches stop the import before any row is changed.
        If foundRows.Count = 1 Then
            Dim ruleId = CInt(foundRows(0)("WholeRuleId"))
            DeleteBookingRule(dtRules, dtSubRules, ruleId)
        ElseIf foundRows.Count <> 0 Then
            Throw New ApplicationException("Datenbank inkonsistent - Buchungsregel ")
        End If

        Dim rrNew = dtRules.NewRow
        ' The id is read from the new row before Add, so WholeRuleId must already hold a value at
        ' NewRow time (for example through auto-increment). The sub-rules below are linked by this
        ' value.
        Dim wholeRuleId = CInt(rrNew("WholeRuleId"))
        rrNew("WholeRuleName") = rd.Name
        rrNew("ExpenseAccountA") = rd.ExpenseAccountA
        rrNew("ExpenseAccount2") = rd.ExpenseAccount2
        rrNew("BookingKey") = rd.BookingKey
        rrNew("BookingText") = rd.BookingText
        rrNew("MarkInvoice") = rd.MarkInvoice
        rrNew("InvoiceFormatIxnoviaID") = rd.InvoiceFormatIxnoviaID

        rrNew("ValidFromMonth") = rd.ValidFromMonth  'Monat
        rrNew("ValidFromYear") = rd.ValidFromYear    'Jahr
        rrNew("Datev_L_L_Code") = rd.Datev_L_L_Code
        rrNew("Comment") = rd.Comment
        ' Example: a global import with priority 150 stores 50, and a mandate import with 20
        ' stores 120.
        rrNew("Priority") = AdjustPriority(rd.Priority, isGlobal)
        rrNew("CostCenter") = rd.CostCenter
        rrNew("CostUnit") = rd.CostUnit
        rrNew("SkipCostCenterInfo") = rd.SkipCostCenterInfo
        rrNew("SkipCostUnitInfo") = rd.SkipCostUnitInfo
        rrNew("EuInfo") = rd.EuInfo
        rrNew("IsActive") = rd.IsActive
        ' MinValue marks the imported rule as not yet used.
        rrNew("LastUsedDate") = DateTime.MinValue
        dtRules.Rows.Add(rrNew)
        dtRules.AcceptChanges()

        ' Sub-rules are added in list order with Position copied as-is. Nothing here renumbers or
        ' sorts them.
        For Each rdSub In rd.SubRules
            Dim rr = dtSubRules.NewRow
            rr("WholeRuleID") = wholeRuleId
            rr("SubRuleName") = rdSub.Name
            rr("Position") = rdSub.Position
            rr("ForeRunnerOperator") = rdSub.ForeRunnerOperator
            rr("OpenBrackets") = rdSub.OpenBrackets
            rr("FieldOperator") = rdSub.FieldOperator
            rr("FieldValue") = rdSub.FieldValue
            rr("FieldName") = rdSub.FieldName
            rr("ClosingBrackets") = rdSub.ClosingBrackets
            dtSubRules.Rows.Add(rr)
        Next
        dtSubRules.AcceptChanges()
        Return wholeRuleId
    End Function


    ''' <summary>
    ''' Sub-rule rows are removed before the rule row. After Delete, AcceptChanges drops the rows
    ''' from the table instead of leaving them flagged as deleted. An id with no rows changes
    ''' nothing.
    ''' </summary>
    Private Shared Sub DeleteBookingRule(dtRules As DataTable, dtSubRules As DataTable, ruleId As Integer)

        Dim frSubRules = dtSubRules.Select($"WholeRuleId = '{ruleId}'")
        If frSubRules.Any Then
            For Each row In frSubRules
                row.Delete()
            Next
            dtSubRules.AcceptChanges()
        End If

        Dim frRules = dtRules.Select($"WholeRuleId = '{ruleId}'")
        If frRules.Any Then
            For Each row In frRules
                row.Delete()
            Next
            dtRules.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Every mapped column must hold a non-null value of the target type, since CStr, CInt and
    ''' CBool reject DBNull. Sub-rules come back in the order Select yields them, each keeping its
    ''' stored Position.
    ''' </summary>
    Private Shared Function BookingRuleToRuleData(dtRules As DataTable, dtSubRules As DataTable, ruleId As Integer) As RuleData

        Dim rd As RuleData = Nothing
        Dim ruleRows = dtRules.Select($"WholeRuleID = '{ruleId}'")
        If ruleRows.Count <> 1 Then
            Return Nothing
        End If
        Dim rr1 = ruleRows(0)
        rd = New RuleData
        rd.Name = CStr(rr1("WholeRuleName"))
        rd.ExpenseAccountA = CStr(rr1("ExpenseAccountA"))
        rd.ExpenseAccount2 = CStr(rr1("ExpenseAccount2"))
        rd.BookingKey = CInt(rr1("BookingKey"))
        rd.BookingText = CStr(rr1("BookingText"))
        rd.MarkInvoice = CBool(rr1("MarkInvoice"))
        rd.InvoiceFormatIxnoviaID = CInt(rr1("InvoiceFormatIxnoviaID"))
        rd.ValidFromMonth = CInt(rr1("ValidFromMonth"))
        rd.ValidFromYear = CInt(rr1("ValidFromYear"))
        rd.Datev_L_L_Code = CInt(rr1("Datev_L_L_Code"))
        rd.Comment = CStr(rr1("Comment"))
        rd.Priority = CInt(rr1("Priority"))
        rd.CostCenter = CStr(rr1("CostCenter"))
        rd.CostUnit = CStr(rr1("CostUnit"))
        rd.SkipCostCenterInfo = CBool(rr1("SkipCostCenterInfo"))
        rd.SkipCostUnitInfo = CBool(rr1("SkipCostUnitInfo"))
        rd.EuInfo = CInt(rr1("EuInfo"))
        rd.IsActive = CBool(rr1("IsActive"))
        rd.SubRules = New List(Of SubRuleData)
        Dim filterSubRules = $"WholeRuleID = '{ruleId}'"
        Dim foundSubRuleRows = dtSubRules.Select(filterSubRules)
        For Each trow In foundSubRuleRows
            Dim sr As New SubRuleData
            sr.Name = CStr(trow("SubRuleName"))
            sr.Position = CInt(trow("Position"))
            sr.ForeRunnerOperator = CStr(trow("ForeRunnerOperator"))
            sr.OpenBrackets = CStr(trow("OpenBrackets"))
            sr.FieldOperator = CStr(trow("FieldOperator"))
            sr.FieldValue = CStr(trow("FieldValue"))
            sr.FieldName = CStr(trow("FieldName"))
            sr.ClosingBrackets = CStr(trow("ClosingBrackets"))
            rd.SubRules.Add(sr)
        Next
        Return rd
    End Function

    ''' <summary>
    ''' A global priority of 100 or more has 100 subtracted once, and a mandate priority below 100
    ''' has 100 added once. Other values pass through, e.g. global 42 stays 42 while mandate 42
    ''' becomes 142.
    ''' </summary>
    Private Shared Function AdjustPriority(priority As Integer, isGlobal As Boolean) As Integer
        If isGlobal And priority > 99 Then
            Return priority - 100
        ElseIf Not isGlobal And priority < 100 Then
            Return priority + 100
        Else
            Return priority
        End If
    End Function


End Class
