' Extends the framework's archive voucher metadata with invoice number, invoice and import dates,
' total amount and creditor name.
Imports Ixnovia.Framework.Archive

Public Class InvoiceArchiveMetadata
    Inherits ImportArchiveVoucherMetadataBase

    Public Property No As String
    Public Property InvoiceDate As Date
    Public Property ImportDate As Date
    Public Property TotalAmount As Decimal
    Public Property CreditorName As String
End Class
