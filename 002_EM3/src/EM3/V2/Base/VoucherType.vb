Namespace EM3.V2.Base
''' <summary>
''' The kinds of voucher with their names, as VoucherTypeEnum stores them.
''' </summary>
Public Class VoucherType

    Private Sub New(id As VoucherTypeEnum, name As String)
        _ID = id
        _Name = name
    End Sub

    Public ReadOnly Property ID As VoucherTypeEnum
    Public ReadOnly Property Name As String

    Public Shared ReadOnly Property Rechnung As New VoucherType(VoucherTypeEnum.Rechnung, "Rechnung")
    Public Shared ReadOnly Property Gutschrift As New VoucherType(VoucherTypeEnum.Gutschrift, "Gutschrift")
    Public Shared ReadOnly Property Rechnungskorrektur As New VoucherType(VoucherTypeEnum.Rechnungskorrektur, "Rechnungskorrektur")

    Public Shared ReadOnly Property All As List(Of VoucherType)
        Get
            Return New List(Of VoucherType) From {Rechnung, Gutschrift, Rechnungskorrektur}
        End Get
    End Property

End Class

''' <summary>
''' The payment methods with their names, as PaymentMethodEnum stores them.
''' </summary>
Public Class PaymentMethod

    Private Sub New(id As PaymentMethodEnum, name As String)
        _ID = id
        _Name = name
    End Sub

    Public ReadOnly Property ID As PaymentMethodEnum
    Public ReadOnly Property Name As String

    Public Shared ReadOnly Property Bankeinzug As New PaymentMethod(PaymentMethodEnum.Bankeinzug, "Bankeinzug")
    Public Shared ReadOnly Property Bar As New PaymentMethod(PaymentMethodEnum.Bar, "Bar")
    Public Shared ReadOnly Property Kreditkarte As New PaymentMethod(PaymentMethodEnum.Kreditkarte, "Kreditkarte")
    Public Shared ReadOnly Property Ueberweisung As New PaymentMethod(PaymentMethodEnum.Ueberweisung, "Überweisung")

End Class

''' <summary>
''' The address types with their names, as AddressTypeEnum stores them.
''' </summary>
Public Class AddressType

    Private Sub New(id As AddressTypeEnum, name As String)
        _ID = id
        _Name = name
    End Sub

    Public ReadOnly Property ID As AddressTypeEnum
    Public ReadOnly Property Name As String

    Public Shared ReadOnly Property SenderAddress As New AddressType(AddressTypeEnum.SenderAddress, "Absender")
    Public Shared ReadOnly Property DeliveryAddress As New AddressType(AddressTypeEnum.DeliveryAddress, "Lieferadresse")
    Public Shared ReadOnly Property InvoiceAddress As New AddressType(AddressTypeEnum.InvoiceAddress, "Rechnungsadresse")

End Class
End Namespace
