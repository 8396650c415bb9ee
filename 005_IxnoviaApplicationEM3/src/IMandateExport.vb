' Mandate export contract: export type, voucher number limit, export info and validation per
' export ID.
Imports System.Collections.Generic

Interface IMandateExport
    ReadOnly Property ExportType() As MandateExportTypes
    ReadOnly Property MaxVoucherNoLength() As Integer
    Function GetExportInfo(exportId As Integer) As String
    Function Validate(exportId As Integer) As List(Of ValidateResult)
End Interface
