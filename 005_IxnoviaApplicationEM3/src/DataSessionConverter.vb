' Turns a mandate booking rule stored in DataSession tables into one or more RuleBase objects.
' ReadBookingRule finds the header row and its sub-rule rows, ordered by Position. From the
' sub-rules it builds two strings: a readable text through GetUserText and a parser expression
' through GetParserText. Keywords in the readable text decide which rule types are created. Each
' created rule then receives the header row's fields and both strings.
Imports ixnovia.Strings
Imports EM3.V2.Base
Imports EM3.V2.InvoiceFormats

Public Class SessionDatasetConverter

#Region "Read methods"

    ''' <summary>
    ''' Throws when no valid header row has this ID; when several match, the first one found is
    ''' used.
    ''' </summary>
    Public Shared Function ReadBookingRule(ds As DataSession, ruleId As Integer) As List(Of RuleBase)
        Dim br = ds.tabMandateBookingRules.Where(Function(e) e.IsValidRow AndAlso e.WholeRuleID = ruleId).
            Select(Function(e) e).FirstOrDefault()
        If br Is Nothing Then
            Throw New ApplicationException($"MandateBookingRule ID={ruleId} not found")
        End If

        ' Only sub-rules with Position 1 or higher take part, in ascending Position order.
        Dim cc = ds.tabMandateBookingSubRules.Where(Function(sr) sr.IsValidRow AndAlso sr.WholeRuleID = ruleId AndAlso sr.Position >= 1).
            OrderBy(Function(sr) sr.Position).
            Select(Function(sr) sr).ToList()

        Dim changeInfo = ""
        Dim parserText = ""

        ' With no sub-rules the parser text becomes the literal true and changeInfo stays empty,
        ' which leads to a DefaultRule below.
        If cc Is Nothing OrElse cc.Count = 0 Then
            parserText = "true"
        End If

        ' Any error while building either text, such as a field name without a mapping, is
        ' rethrown with the rule's ID and name, and the original is kept as the inner exception.
        Try
            For Each r In cc
                ' Each fragment is preceded by a space and also ends with one, so two sub-rules A
                ' and B give " A  B ".
                changeInfo &= " " & GetUserText(r)
                parserText &= " " & GetParserText(r)
            Next

        Catch ex As Exception

            Throw New ApplicationException($"Fehler beim Parsen: MandateBookingRule ID={ruleId}, Name={br.WholeRuleName}, Fehler={ex.Message}", ex)
        End Try

        'Rule auf die entsprechenden Ebenen aufteilen
        Dim rules As New List(Of RuleBase)
        Dim rule As RuleBase
        ' The level comes from field names in the readable text. A text containing both
        ' "kontierposten." and "gruppenebene." yields two rules, an AccountAssignmentRule and a
        ' GroupSumRule. Contains compares case-sensitively, so these prefixes must appear in
        ' lowercase.
        If changeInfo.Contains("kontierposten.") Then
            rule = New AccountAssignmentRule
            rule.BookingLevel = BookingLevels.Kontierposten
            rules.Add(rule)
        End If

        If changeInfo.Contains("positionsebene.") Then
            rule = New PositionRule
            rule.BookingLevel = BookingLevels.Positionsebene
            rules.Add(rule)
        End If

        If changeInfo.Contains("gruppenebene.") Then
            rule = New GroupSumRule
            rule.BookingLevel = BookingLevels.Gruppenebene
            rules.Add(rule)
        End If

        ' This match adds a rule with BookingLevel None beside any level rules already found.
        If changeInfo.Contains("des rechnungsändernden postens") Then
            rule = New AmountChangingItemRule
            rule.BookingLevel = BookingLevels.None
            rules.Add(rule)
        End If

        ' Belegebene is considered only when none of the four checks above matched. An empty text
        ' gives a DefaultRule for all levels. Any other text without a known keyword throws.
        If rules.Any() = False Then
            If changeInfo.Contains("belegebene.") Then
                rule = New VoucherRule
                rule.BookingLevel = BookingLevels.Belegebene
                rules.Add(rule)
            Else
                If String.IsNullOrWhiteSpace(changeInfo) Then
                    rule = New DefaultRule
                    rule.BookingLevel = BookingLevels.All
                    rules.Add(rule)
                Else
                    Throw New ApplicationException($"Fehler bei der Regelerstellung: MandateBookingRule ID={ruleId}, Name={br.WholeRuleName}")
                End If
            End If
        End If

        ' Every produced rule gets the same header values and the same two texts, so split rules
        ' differ only in their type and BookingLevel.
        For Each rule In rules
            rule.Id = br.WholeRuleID
            rule.Name = br.WholeRuleName
            rule.InvoiceTypeId = br.InvoiceFormatIxnoviaID
            rule.Priority = br.Priority
            rule.Origin = RuleOrigin.MandateRule
            rule.ExpenseAccountA = br.ExpenseAccountA
            rule.ExpenseAccount2 = br.ExpenseAccount2
            rule.BookingKey = br.BookingKey
            ' Nullable text columns are stored as "" rather than Nothing.
            rule.CostCenter = If(br.IsCostCenterNull(), "", br.CostCenter)
            rule.BookingText = If(br.IsBookingTextNull(), "", br.BookingText)
            rule.MarkInvoice = br.MarkInvoice
            rule.DatevLLCode = br.Datev_L_L_Code
            rule.Comment = If(br.IsCommentNull(), "", br.Comment)
            rule.CostUnit = If(br.IsCostUnitNull(), "", br.CostUnit)
            rule.SkipCostCenterInfo = br.SkipCostCenterInfo
            rule.SkipCostUnitInfo = br.SkipCostUnitInfo
            rule.EuInfo = br.EuInfo
            rule.UserText = changeInfo
            rule.ParserText = parserText
        Next


        Return rules
    End Function

    ''' <summary>
    ''' Builds the readable form of one sub-rule. A blank value, or "kein" / "keine" in any case,
    ''' means no leading operator or bracket. Example: operator "und", opening "(", field X,
    ''' operator "=", value "5" and closing "keine" give "und (X = '5' ".
    ''' </summary>
    Private Shared Function GetUserText(subRule As DataSession.tabMandateBookingSubRulesRow) As String
        Dim text = New Text.StringBuilder
        text.Append(If(String.IsNullOrWhiteSpace(subRule.ForeRunnerOperator) OrElse subRule.ForeRunnerOperator.ToLower = "kein", "", subRule.ForeRunnerOperator & " "))
        text.Append(If(String.IsNullOrWhiteSpace(subRule.OpenBrackets) OrElse subRule.OpenBrackets.ToLower = "keine", "", subRule.OpenBrackets))
        text.Append(subRule.FieldName & " ")
        text.Append(subRule.FieldOperator & " '")
        text.Append(subRule.FieldValue & "'")
        text.Append(If(String.IsNullOrWhiteSpace(subRule.ClosingBrackets) OrElse subRule.ClosingBrackets.ToLower = "keine", "", subRule.ClosingBrackets))
        text.Append(" ")

        Return text.ToString
    End Function

    ''' <summary>
    ''' Builds the parser form of one sub-rule. The mapping for its field name supplies the parser
    ''' field name and formats each value. Throws when no mapping exists.
    ''' </summary>
    Private Shared Function GetParserText(subRule As DataSession.tabMandateBookingSubRulesRow) As String
        Dim mapping = Global.EM3.V2.Base.EM3Mapping.MappingByRuleField(subRule.FieldName)
        If mapping Is Nothing Then
            Throw New ApplicationException($"Kein Mapping für Regelfeldname {subRule.FieldName} gefunden")
        End If

        Dim functions = New FormulaOperators
        ' The operator, read by column name, decides between a function call and an infix
        ' comparison.
        Dim isFunction = functions.GetOperator(subRule("FieldOperator").ToString).IsFunction
        Dim hasParameterList = functions.GetOperator(subRule("FieldOperator").ToString).HasParameterList


        Dim parserText = New Text.StringBuilder

        parserText.Append(If(String.IsNullOrWhiteSpace(subRule.ForeRunnerOperator) OrElse subRule.ForeRunnerOperator.ToLower = "kein", "", subRule.ForeRunnerOperator & " "))
        parserText.Append(If(String.IsNullOrWhiteSpace(subRule.OpenBrackets) OrElse subRule.OpenBrackets.ToLower = "keine", "", subRule.OpenBrackets))
        If isFunction Then
            parserText.Append(subRule.FieldOperator & "(")
            parserText.Append(mapping.ParserFieldName)

            If hasParameterList Then
                ' For a function with a parameter list, the value is split at "|" and empty parts
                ' are dropped. With operator F, "a||b" gives "F(name; a'; b')", where a' and b'
                ' are the formatted values. A value made only of pipes gives "F(name)".
                Dim fieldValues = subRule.FieldValue.Trim.Split({"|"}, StringSplitOptions.RemoveEmptyEntries)
                For Each fieldValue In fieldValues
                    parserText.Append("; ")
                    parserText.Append(mapping.FormatValue(fieldValue))
                Next
                parserText.Append(")")
            Else
                ' A function without a parameter list takes the whole value as its single second
                ' argument.
                parserText.Append("; ")
                parserText.Append(mapping.FormatValue(subRule.FieldValue) & ")")
            End If
        Else
            ' Non-function operators come out infix as "name op value".
            parserText.Append(mapping.ParserFieldName & " ")
            parserText.Append(subRule.FieldOperator & " ")
            parserText.Append(mapping.FormatValue(subRule.FieldValue))
        End If
        parserText.Append(If(String.IsNullOrWhiteSpace(subRule.ClosingBrackets) OrElse subRule.ClosingBrackets.ToLower = "keine", "", subRule.ClosingBrackets))
        parserText.Append(" ")

        Return parserText.ToString
    End Function

#End Region

End Class

Public Class SubRuleData
    Public Property Name As String
    Public Property Position As Integer
    Public Property ForeRunnerOperator As String
    Public Property OpenBrackets As String
    Public Property FieldOperator As String
    Public Property FieldValue As String
    Public Property FieldName As String
    Public Property ClosingBrackets As String

End Class
