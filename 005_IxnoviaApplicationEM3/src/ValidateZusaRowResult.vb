' Validation results for one row, with separate flags for formal and logical errors.
Imports System.Collections.Generic

Structure ValidateZusaRowResult
    Dim ValidationResults As List(Of ValidateResult)
    Dim HasFormalErrors As Boolean
    Dim HasLogicalErrors As Boolean
End Structure
