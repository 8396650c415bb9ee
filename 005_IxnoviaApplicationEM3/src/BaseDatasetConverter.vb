' Builds rule objects from one global booking rule and its ordered sub-rules held in a DataBase
' dataset. ReadBookingRule finds the header row and renders each sub-rule twice: as readable text
' through GetUserText and as parser syntax through GetParserText. It then picks rule kinds by
' searching the readable text for level keywords. Every picked rule gets the same header fields
' and both texts, and errors while rendering are rethrown with the rule id and name.
Imports Ixnovia.Data.Extensions
Imports EM3.V2.Base

Public Class BaseDatasetConverter

#Region "GlobalBookingRules, Einlesen"

  ''' <summary>
  ''' Returns one rule per level keyword found, so several keywords give several rules that share
  ''' the same header data. Throws if the header row is missing or no rule kind fits.
  ''' </summary>
  Public Shared Function ReadBookingRule(ByVal ds As DataBase, ByVal ruleId As Integer) As List(Of RuleBase)
    Dim brc = (From e In ds.tabGlobalBookingRules Where e.IsValidRow AndAlso e.WholeRuleID = ruleId Select e).FirstOrDefault()
    If brc Is Nothing Then Throw New ApplicationException($"GlobalBookingRule ID={ruleId} not found")

    ' Only positions 1 and up are used, in ascending order. With no sub-rules the parser text
    ' starts as "true", so an empty rule always matches.
    Dim brsc = (From sr In ds.tabBookingSubRules Where sr.IsValidRow AndAlso sr.WholeRuleID = ruleId AndAlso sr.Position >= 1).OrderBy(Function(sr) sr.Position).ToList
    Dim userText As String = ""
    Dim parserText As String = ""

    If brsc Is Nothing OrElse brsc.Count = 0 Then
      parserText = "true"
    End If
    Try
      For Each sr In brsc
        ' Each fragment is prefixed with a space and also ends with one, so two fragments give " X
        ' Y ".
        userText = $"{userText} {GetUserText(sr)}"
        parserText = $"{parserText} {GetParserText(sr)}"
      Next
    Catch ex As Exception
      Throw New ApplicationException($"Fehler beim Parsen: GlobalBookingRule ID={ruleId}, Name={brc.WholeRuleName}, Fehler={ex.Message}", ex)
    End Try

    Dim rules As New List(Of RuleBase)
    Dim r As RuleBase

    ' The level checks are independent: text naming both "kontierposten." and "gruppenebene."
    ' yields two rules.
    If userText.Contains("kontierposten.") Then
      r = New AccountAssignmentRule
      r.BookingLevel = BookingLevels.Kontierposten
      rules.Add(r)
    End If

    If userText.Contains("positionsebene.") Then
      r = New PositionRule
      r.BookingLevel = BookingLevels.Positionsebene
      rules.Add(r)
    End If

    If userText.Contains("gruppenebene.") Then
      r = New GroupSumRule
      r.BookingLevel = BookingLevels.Gruppenebene
      rules.Add(r)
    End If

    If userText.Contains("des rechnungsändernden postens") Then
      r = New AmountChangingItemRule
      r.BookingLevel = BookingLevels.None
      rules.Add(r)
    End If

    ' Voucher and default rules are considered only when no other level matched. Whitespace-only
    ' text, which happens when there are no sub-rules, gives a DefaultRule for all levels, and any
    ' other unmatched text is an error.
    If Not rules.Any Then

      If userText.Contains("belegebene.") Then
        r = New VoucherRule
        r.BookingLevel = BookingLevels.Belegebene
        rules.Add(r)
      ElseIf String.IsNullOrWhiteSpace(userText) Then
        r = New DefaultRule
        r.BookingLevel = BookingLevels.All
        rules.Add(r)
      Else
        Throw New ApplicationException($"Fehler bei der Regelerstellung: GlobalBookingRule ID={ruleId}, Name={brc.WholeRuleName}")
      End If

    End If

    For Each r In rules
      r.Id = brc.WholeRuleID
      r.Name = brc.WholeRuleName
      r.InvoiceTypeId = brc.InvoiceFormatIxnoviaID
      r.Priority = brc.Priority
      r.Origin = RuleOrigin.GlobalRule

      r.ExpenseAccountA = brc.ExpenseAccountA
      r.ExpenseAccount2 = brc.ExpenseAccount2

      r.BookingKey = brc.BookingKey
      ' Null columns become empty strings rather than Nothing.
      r.CostCenter = If(brc.IsCostCenterNull, "", brc.CostCenter)
      r.BookingText = If(brc.IsBookingTextNull, "", brc.BookingText)

      r.MarkInvoice = brc.MarkInvoice
      r.DatevLLCode = brc.Datev_L_L_Code
      r.Comment = If(brc.IsCommentNull, "", brc.Comment)
      r.CostUnit = If(brc.IsCostUnitNull, "", brc.CostUnit)

      r.SkipCostCenterInfo = brc.SkipCostCenterInfo
      r.SkipCostUnitInfo = brc.SkipCostUnitInfo
      r.EuInfo = brc.EUInfo

      'origin
      r.UserText = userText
      r.ParserText = parserText
    Next

    Return rules
  End Function

  Private Shared Function GetUserText(ByVal subRule As DataBase.tabBookingSubRulesRow) As String
    Dim builder As New System.Text.StringBuilder
    ' "kein" and "keine" are compared case-insensitively and mean no operator or bracket, so
    ' nothing is emitted. For example, "AND", "(", F, "=", 5, ")" renders as "AND (F = '5') ".
    builder.Append(If(String.IsNullOrWhiteSpace(subRule.ForeRunnerOperator) OrElse subRule.ForeRunnerOperator.ToLower = "kein", "", $"{subRule.ForeRunnerOperator} "))
    builder.Append(If(String.IsNullOrWhiteSpace(subRule.OpenBrackets) OrElse subRule.OpenBrackets.ToLower = "keine", "", $"{subRule.OpenBrackets}"))
    builder.Append($"{subRule.FieldName} ")
    builder.Append($"{subRule.FieldOperator} '")
    builder.Append($"{subRule.FieldValue}'")
    builder.Append(If(String.IsNullOrWhiteSpace(subRule.ClosingBrackets) OrElse subRule.ClosingBrackets.ToLower = "keine", "", $"{subRule.ClosingBrackets}"))
    builder.Append(" ")
    Return builder.ToString
  End Function

  Private Shared Function GetParserText(ByVal subRule As DataBase.tabBookingSubRulesRow) As String
    ' The field must have an EM3Mapping, whose parser field name and FormatValue replace the
    ' user-facing name and the raw value.
    Dim r As EM3Mapping = EM3Mapping.MappingByRuleField(subRule.FieldName)
    If r Is Nothing Then Throw New ApplicationException($"Kein Mapping für Regelfeldname {subRule.FieldName} gefunden")
    Dim operators As New FormulaOperators
    ' Function operators render as a call, op(field; value). With a parameter list, the value is
    ' split on "|" and empty entries are dropped, so "a||b" becomes op(field; a; b), with each
    ' item formatted.
    Dim isFunction = operators.GetOperator(subRule("FieldOperator").ToString).IsFunction
    Dim hasParameterList = operators.GetOperator(subRule("FieldOperator").ToString).HasParameterList
    Dim builder As New System.Text.StringBuilder
    builder.Append(If(String.IsNullOrWhiteSpace(subRule.ForeRunnerOperator) OrElse subRule.ForeRunnerOperator.ToLower = "kein", "", $"{subRule.ForeRunnerOperator} "))
    builder.Append(If(String.IsNullOrWhiteSpace(subRule.OpenBrackets) OrElse subRule.OpenBrackets.ToLower = "keine", "", $"{subRule.OpenBrackets}"))

    If isFunction Then
      builder.Append($"{subRule.FieldOperator}(")
      builder.Append($"{r.ParserFieldName}")
      If hasParameterList Then
        Dim listValues = subRule.FieldValue.Trim().Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries)
        For Each l In listValues
          builder.Append("; ")
          builder.Append(r.FormatValue(l))
        Next
        builder.Append(")")
      Else
        builder.Append($"; ")
        builder.Append(r.FormatValue(subRule.FieldValue) & ")")
      End If
    Else
      ' Non-function operators render infix as field, operator, value.
      builder.Append($"{r.ParserFieldName} ")
      builder.Append($"{subRule.FieldOperator} ")
      builder.Append($"{r.FormatValue(subRule.FieldValue)}")
    End If

    ' The trailing space keeps fragments apart once ReadBookingRule concatenates them.
    builder.Append(If(String.IsNullOrWhiteSpace(subRule.ClosingBrackets) OrElse subRule.ClosingBrackets.ToLower = "keine", "", $"{subRule.ClosingBrackets}"))
    builder.Append(" ")
    Return builder.ToString
  End Function

#End Region

End Class
