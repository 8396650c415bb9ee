Namespace EM3.V2.Base
''' <summary>
''' An address of an invoice: sender, delivery or invoice address. Street and Address are one
''' value under two names (the parsers set Address, the dataset converter reads Street).
''' </summary>
Public Class Address

    ''' <summary>
    ''' The kinds of address some parsers name; SaveNewInvoice stores each address under the slot
    ''' it is given in, so these only label the address.
    ''' </summary>
    Public Enum AddressTypes
        Unknown = Global.EM3.V2.Base.AddressTypeEnum.None
        Delivery = Global.EM3.V2.Base.AddressTypeEnum.DeliveryAddress
        Billing = Global.EM3.V2.Base.AddressTypeEnum.InvoiceAddress
    End Enum

    Public Enum AddressTypeEnum
        ''' <summary>
        ''' The invoice issuer ("Rechnungssteller").
        ''' </summary>
        REST = Global.EM3.V2.Base.AddressTypeEnum.SenderAddress
        Sender = Global.EM3.V2.Base.AddressTypeEnum.SenderAddress
        DeliveryAddress = Global.EM3.V2.Base.AddressTypeEnum.DeliveryAddress
        InvoiceAddress = Global.EM3.V2.Base.AddressTypeEnum.InvoiceAddress
        Billing = Global.EM3.V2.Base.AddressTypeEnum.InvoiceAddress
    End Enum

    Public Property Id As Integer
    Public Property AddressTypeId As Integer
    Public Property Name As String
    Public Property AdditionalName As String

    Public Property Street As String

    Public Property Address As String
        Get
            Return Street
        End Get
        Set(value As String)
            Street = value
        End Set
    End Property

    Public Property Mailbox As String
    Public Property PostalCode As String
    Public Property City As String
    Public Property TelephoneNo As String
    Public Property EMailAddress As String
    Public Property Website As String
    Public Property IBAN As String
    Public Property TaxNumber As String
    Public Property VatId As String

End Class
End Namespace
