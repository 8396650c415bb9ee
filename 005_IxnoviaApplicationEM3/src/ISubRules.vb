' Contract for editing the sub-rules of a rule. It supplies DataViews for the ForeRunner, bracket
' and operator choices. It also moves, deletes and saves field names of sub-rules by ID or row,
' and it assembles the whole rule as text.
Imports System.Collections.Generic
Imports System.Data

Public Interface ISubRules

    ReadOnly Property ForeRunnerView(position As Integer) As DataView
    ReadOnly Property OpenBracketsView() As DataView
    Function GetSubRuleFieldName(subRuleID As Integer) As String
    Sub SaveFieldName(subRuleID As Integer, fieldName As FieldNameTreeView.FieldNameNodeTagInfo)
    Sub PositionDownRule(position As Integer, subRule As DataRow)
    Sub PositionUpRule(position As Integer, subRule As DataRow)
    Sub DeleteSubRule(subRuleID As Integer)

    ReadOnly Property FieldNameView(invoiceFormatIxnoviaID As Integer) As Dictionary(Of FieldNameTreeView.FieldNameNodeTagInfo, List(Of FieldNameTreeView.FieldNameNodeTagInfo))
    ReadOnly Property FieldOperatorView() As DataView
    ReadOnly Property ClosingBracketsView(subRule As DataRow) As DataView
    ''' <summary>
    ''' Returns user and parser text together, so both renderings come from one call.
    ''' </summary>
    ReadOnly Property WholeRuleText(ruleID As Integer, validate As Boolean) As RuleTextResult
    ''' <summary>
    ''' As the default property, it lets callers index the object directly with sub-rule, rule and
    ''' format IDs.
    ''' </summary>
    Default ReadOnly Property SubRuleRow(subRuleID As Integer, ruleID As Integer, invoiceFormatIxnoviaID As Integer) As DataRow


End Interface
