' Outcome of one import: success flag, imported count and invoice date range.
Imports System

Public Structure ImportResult
    Dim Success As Boolean
    Dim ImportedCount As Integer
    Dim InvoiceDateFrom As Date
    Dim InvoiceDateTo As Date
End Structure
