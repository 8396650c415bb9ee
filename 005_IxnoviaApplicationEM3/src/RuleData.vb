' Carries a rule's booking settings with validity month and year, active flag and sub-rules as
' plain properties with no behaviour; ValidFromMonth and ValidFromYear start at 0.
Imports EM3.V2.Base

Public Class RuleData
    Public Property Name As String
    Public Property ExpenseAccountA As String
    Public Property ExpenseAccount2 As String
    Public Property BookingKey As Integer
    Public Property BookingText As String
    Public Property MarkInvoice As Boolean
    Public Property InvoiceFormatIxnoviaID As Integer
    Public Property ValidFromMonth As Integer = 0
    Public Property ValidFromYear As Integer = 0
    Public Property Datev_L_L_Code As Integer
    Public Property Comment As String
    Public Property Priority As Integer
    Public Property CostCenter As String
    Public Property CostUnit As String
    Public Property SkipCostCenterInfo As Boolean
    Public Property SkipCostUnitInfo As Boolean
    Public Property EuInfo As Integer
    Public Property IsActive As Boolean
    ''' <summary>
    ''' Not initialised here, so it is Nothing until assigned.
    ''' </summary>
    Public Property SubRules As List(Of SubRuleData)
End Class
