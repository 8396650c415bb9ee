' Outcome of a combined import: success, invoice and creditor counts, invoice date range.
Imports System

Public Structure AllImportsResult
    Dim Success As Boolean
    Dim InvoicesImported As Integer
    Dim CreditorsImported As Integer
    Dim InvoiceDateFrom As Date
    Dim InvoiceDateTo As Date
End Structure
