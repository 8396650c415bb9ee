''' <summary>
''' The rest of InitialHygiene: the delivery addresses and positions that Init reads once and
''' GetInvoiceItems hands on.
''' </summary>
Partial Public Class InitialHygiene

    Private _deliveryAdressesAndInvoicePositions As GetAdressesAndPositionsResult

    Private Structure GetAdressesAndPositionsResult
        Public InvoiceItems As List(Of ParserInvoiceItem)
        Public DeliveryAdresses As List(Of ParserAddress)
    End Structure

End Class
