Namespace EM3.V2.Base
''' <summary>
''' None is -1, so an unset field of this type holds 0, which is Rechnung, not None.
''' </summary>
Public Enum VoucherTypeEnum
    None = -1
    Rechnung = 0
    Gutschrift = 1
    Rechnungskorrektur = 2
End Enum

Public Enum AddressTypeEnum
    None = -1
    SenderAddress = 0
    DeliveryAddress = 1
    InvoiceAddress = 2
End Enum

''' <summary>
''' An unset currency field holds 0, which is EUR, not None.
''' </summary>
Public Enum CurrencyEnum
    None = -1
    EUR = 0
    AUD = 1
    GBP = 2
    BGN = 3
    CNY = 4
    DKK = 5
    CAD = 6
    LVL = 7
    LTL = 8
    NOK = 9
    PLN = 10
    RUB = 11
    SEK = 12
    CHF = 13
    CZK = 14
    HUF = 15
    USD = 16
End Enum

Public Enum ArticleNumberTypeEnum
    None = -1
    SenderArticleNumber = 0
    ReceiverArticleNumber = 1
    ManufacturerArticleNumber = 2
End Enum
''' <summary>
''' An unset field holds 0, which is Bankeinzug, not None.
''' </summary>
Public Enum PaymentMethodEnum
    None = -1
    Bankeinzug = 0
    Bar = 1
    Kreditkarte = 2
    Ueberweisung = 3
End Enum

'Mapping (Scripting)....  konkrete Namen-Liste gehört zusammen mit der Funktion GetVbScript(mapping As clsMappingTable)
'          ... clsMappingTable/Private Function GetVbScript(mapping As clsMappingTable) As String
'
Public Enum EM3MappingType
    None = -1
    'Der Enumerator versetzt die Namen in den Script-Aufruf

    ZUSA_PaymentCondition       '0 
    ''' <summary>
    ''' Each group starts at a multiple of 100 and the following members count up by one, so
    ''' ZUSA_Gross is 101. Inserting a member shifts every later implicit value in its group.
    ''' </summary>
    ZUSA_CurrencyId = 100
    ZUSA_Gross
    ZUSA_InvoiceDate
    ZUSA_InvoiceNo
    ZUSA_PerformancePeriod
    ZUSA_StoreNo
    ZUSA_SumAmountName
    ZUSA_TaxRate
    ZUSA_VatType
    ZUSA_VoucherTypeId

    AccountAssignment_AccountNo = 200
    AccountAssignment_AmountGroup
    AccountAssignment_AmountGross
    AccountAssignment_AmountNet
    AccountAssignment_AmountVat
    ''' <summary>
    ''' Set explicitly, so 205 is unused and GoodsTotalNet becomes 207.
    ''' </summary>
    AccountAssignment_GoodsDescription = 206
    AccountAssignment_GoodsTotalNet
    AccountAssignment_TaxRate

    SenderAddress_AdditionalName = 300
    SenderAddress_Address
    SenderAddress_City
    SenderAddress_EMailAddress
    SenderAddress_Mailbox
    SenderAddress_Name
    SenderAddress_PostalCode
    SenderAddress_TelephoneNo
    SenderAddress_VatId
    SenderAddress_Website

    DeliveryAddress_AdditionalName = 400
    DeliveryAddress_Address
    DeliveryAddress_City
    DeliveryAddress_EMailAddress
    DeliveryAddress_Mailbox
    DeliveryAddress_Name
    DeliveryAddress_PostalCode
    DeliveryAddress_TelephoneNo
    DeliveryAddress_VatId
    DeliveryAddress_Website

    ArticleNumberType_ManufacturerArticleNumber = 500
    ArticleNumberType_ReceiverArticleNumber
    ArticleNumberType_SenderArticleNumber

    InvoiceChangingItem_Gross = 600
    InvoiceChangingItem_Name
    InvoiceChangingItem_TaxRate
    InvoiceChangingItem_VatType

    InvoiceItem_AdditionalArticleDescription = 700
    InvoiceItem_ArticleDescription
    InvoiceItem_ArticleGroup
    InvoiceItem_DeliveryDate
    InvoiceItem_Discount
    InvoiceItem_EAN
    InvoiceItem_GoodsGroup
    InvoiceItem_OrderNo
    InvoiceItem_PositionNo
    InvoiceItem_PriceUnit
    InvoiceItem_Quantity
    InvoiceItem_ShippingOrderNo
    InvoiceItem_StoreNo
    InvoiceItem_TaxRate
    InvoiceItem_TotalPriceGross
    InvoiceItem_TotalPriceNet
    InvoiceItem_UnitPriceNet
    InvoiceItem_GroupDescription

    SumAmount_Gross = 800
    SumAmount_Name
    SumAmount_No
    SumAmount_TaxRate
    SumAmount_VatType

End Enum
End Namespace
