''' <summary>
''' The rest of Rentokil: the service addresses and positions that Init reads once from the
''' position table and GetDeliveryAddresses and GetInvoiceItems hand on.
''' </summary>
Partial Public Class Rentokil

    Private _deliveryAdressesAndInvoicePositions As GetAdressesAndPositionsResult

    Private Structure GetAdressesAndPositionsResult
        Public InvoiceItems As List(Of ParserInvoiceItem)
        Public DeliveryAdresses As List(Of ParserAddress)
    End Structure

End Class
