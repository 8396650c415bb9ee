Namespace EM3.V2.Base
''' <summary>
''' None is -1, so an unset field of this type holds 0, which is Rechnung, not None.
''' </summary>
Public Enum VoucherTypeEnum
    ''' <summary>
    ''' -1 is shared by None, Undefined and NotSet, so any of these names parses to the same value
    ''' and a test against None catches all three. None differs from the 0 a fresh field holds.
    ''' </summary>
    None = -1
    ''' <summary>
    ''' The three base values are 0, 1 and 2. Every alias further down resolves to one of them, so
    ''' Select Case or equality on Rechnung also matches Invoice, Standard, DebitMemo and the other
    ''' invoice aliases.
    ''' </summary>
    Rechnung = 0
    Gutschrift = 1
    Rechnungskorrektur = 2
    ' The names the parsers use for the same three kinds of voucher.
    Invoice = Rechnung
    ''' <summary>
    ''' The aliases share a value, so ToString or Enum.GetName on 0 returns one of the names with
    ''' value 0, and .NET does not fix which one. Code that needs the text "Rechnung" must not
    ''' derive it from the value.
    ''' </summary>
    Standard = Rechnung
    Voucher = Rechnung
    PartialInvoice = Rechnung
    DebitMemo = Rechnung
    VoucherType_Invoice = Rechnung
    ''' <summary>
    ''' Gutschrift_is_Invoice is 0, the value of Rechnung, not 1. A voucher arriving under this name
    ''' is treated exactly like an invoice, and nothing in the value keeps the credit-note wording.
    ''' </summary>
    Gutschrift_is_Invoice = Rechnung
    ''' <summary>
    ''' The credit aliases from here to VoucherType_CreditNote all resolve to 1. After parsing,
    ''' Refund or CreditMemo, for example, cannot be told apart from Gutschrift.
    ''' </summary>
    CreditNote = Gutschrift
    Credit = Gutschrift
    CreditMemo = Gutschrift
    CreditVoucher = Gutschrift
    CreditEntry = Gutschrift
    Refund = Gutschrift
    VoucherType_CreditNote = Gutschrift
    ''' <summary>
    ''' The correction names resolve to 2.
    ''' </summary>
    Correction = Rechnungskorrektur
    CorrectionInvoice = Rechnungskorrektur
    InvoiceCorrection = Rechnungskorrektur
    CorrectionVoucher = Rechnungskorrektur
    ''' <summary>
    ''' InvoiceCreditNote is among the correction names, so it lands on Rechnungskorrektur (2), not
    ''' on Gutschrift (1) as the words "CreditNote" might suggest.
    ''' </summary>
    InvoiceCreditNote = Rechnungskorrektur
    ' A voucher whose kind the supplier's layout does not say (e.g. a receipt): a voucher of its own kind.
    Unknown = 3
    ''' <summary>
    ''' Undefined and NotSet are -1 like None, whereas Unknown is 3. The three words that look alike
    ''' give two different values.
    ''' </summary>
    Undefined = None
    NotSet = None
End Enum

''' <summary>
''' Follows the layout of VoucherTypeEnum: -1 for no address, 0 to 2 for the three kinds, and
''' aliases sharing those values. An unset field holds 0, which is SenderAddress, not None.
''' </summary>
Public Enum AddressTypeEnum
    None = -1
    SenderAddress = 0
    DeliveryAddress = 1
    InvoiceAddress = 2
    ' The names the parsers use: the issuer of the invoice is the sender, the receiving store the
    ' delivery address ("Empfänger"), the party billed the invoice address. Each name has the value of
    ' the address its layouts give under it, as the booking reads one address of each type per invoice:
    ' Carbo's "rechnungssteller" and Rentokil's "Receiver" are the party billed, SoBo's
    ' "Liefereinkaufsstelle" and Burgerware's "VendeeAddress" the sender.
    Sender = SenderAddress
    ''' <summary>
    ''' VB source ignores case in names, but Enum.Parse without ignoreCase compares exactly. From
    ''' text, only the lower-case spelling matches this member, and the same holds for empfaenger
    ''' and rechnungssteller.
    ''' </summary>
    absender = SenderAddress
    Seller = SenderAddress
    Supplier = SenderAddress
    SupplierAddress = SenderAddress
    Issuer = SenderAddress
    Originator = SenderAddress
    Consignor = SenderAddress
    Creditor = SenderAddress
    Correspondence = SenderAddress
    PostalAddress = SenderAddress
    Liefereinkaufsstelle = SenderAddress
    VendeeAddress = SenderAddress
    ''' <summary>
    ''' Every delivery alias resolves to 1. Recipient and RecipientAddress are among them, so a
    ''' recipient fills the delivery slot rather than the invoice-address slot.
    ''' </summary>
    Delivery = DeliveryAddress
    DeliverAddress = DeliveryAddress
    DeliveredTo = DeliveryAddress
    Consignee = DeliveryAddress
    Lieferadresse = DeliveryAddress
    Recipient = DeliveryAddress
    RecipientAddress = DeliveryAddress
    empfaenger = DeliveryAddress
    ''' <summary>
    ''' The invoice-address aliases resolve to 2. Buyer, Debitor and CustomerAddress therefore land
    ''' on the invoice address, while Recipient above goes to delivery.
    ''' </summary>
    Invoice = InvoiceAddress
    Billing = InvoiceAddress
    BillingAddress = InvoiceAddress
    BillTo = InvoiceAddress
    Buyer = InvoiceAddress
    Rechnungsadresse = InvoiceAddress
    Debitor = InvoiceAddress
    CustomerAddress = InvoiceAddress
    Receiver = InvoiceAddress
    rechnungssteller = InvoiceAddress
End Enum

''' <summary>
''' An unset currency field holds 0, which is EUR, not None.
''' </summary>
Public Enum CurrencyEnum
    ''' <summary>
    ''' Unknown, Undefined, NotSet and Autodetect below all share -1 with None. Once a value is
    ''' stored in this type, a request to autodetect cannot be told apart from a missing currency.
    ''' </summary>
    None = -1
    ''' <summary>
    ''' The numbers are positions in this list, not ISO 4217 numeric codes. Each value is written
    ''' out, so a new currency needs a number not yet used; reusing one would merge two currencies
    ''' into one value.
    ''' </summary>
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
    ''' <summary>
    ''' Euro and EuroCent are both 0, the value of EUR. The enum carries no factor of 100, so
    ''' nothing of a cent unit survives in a value of this type.
    ''' </summary>
    Euro = EUR
    EuroCent = EUR
    Unknown = None
    Undefined = None
    NotSet = None
    Autodetect = None
End Enum

''' <summary>
''' The default 0 here is SenderArticleNumber, and -1 is None as in the other enums.
''' </summary>
Public Enum ArticleNumberTypeEnum
    None = -1
    SenderArticleNumber = 0
    ReceiverArticleNumber = 1
    ''' <summary>
    ''' ManufacturerArticleNumber (2) has no alias, so only its own name parses to it.
    ''' </summary>
    ManufacturerArticleNumber = 2
    Standard = SenderArticleNumber
    Supplier = SenderArticleNumber
    SupplierInventory = SenderArticleNumber
    SupplierSpecific = SenderArticleNumber
    Lieferanten_Nr = SenderArticleNumber
    SellerProductNo = SenderArticleNumber
    VendorItemNo = SenderArticleNumber
    VendorNumber = SenderArticleNumber
    ''' <summary>
    ''' BuyerArticleNo and ClientInventory are the only aliases that give ReceiverArticleNumber (1).
    ''' </summary>
    BuyerArticleNo = ReceiverArticleNumber
    ClientInventory = ReceiverArticleNumber
    ''' <summary>
    ''' Other, Undefined and Unknown resolve to SenderArticleNumber (0), not to None. An article
    ''' number of unstated kind is taken as the sender's, and only the name None yields -1.
    ''' </summary>
    Other = SenderArticleNumber
    Undefined = SenderArticleNumber
    Unknown = SenderArticleNumber
End Enum
''' <summary>
''' An unset field holds 0, which is Bankeinzug, not None.
''' </summary>
Public Enum PaymentMethodEnum
    ''' <summary>
    ''' As in the other enums, None and its aliases NotDefined, NotSet and Unknown are -1, and the
    ''' values 0 to 3 are the four methods. An unset field reads as Bankeinzug.
    ''' </summary>
    None = -1
    Bankeinzug = 0
    ''' <summary>
    ''' Bar (1) has no alias, so a parser's name for cash must be Bar itself.
    ''' </summary>
    Bar = 1
    Kreditkarte = 2
    Ueberweisung = 3
    Abbuchung = Bankeinzug
    Autocollect_Lastschriftverfahren = Bankeinzug
    DebitMandate = Bankeinzug
    DirectDebit = Bankeinzug
    PayPerDebitNote = Bankeinzug
    ''' <summary>
    ''' PayPerCreditCard is the only alias of Kreditkarte (2).
    ''' </summary>
    PayPerCreditCard = Kreditkarte
    Banktransfer = Ueberweisung
    ''' <summary>
    ''' Invoice resolves to Ueberweisung (3), so payment "on invoice" is recorded as a bank
    ''' transfer.
    ''' </summary>
    Invoice = Ueberweisung
    NotDefined = None
    NotSet = None
    Unknown = None
End Enum

'Mapping (Scripting)....  konkrete Namen-Liste gehört zusammen mit der Funktion GetVbScript(mapping As clsMappingTable)
'          ... clsMappingTable/Private Function GetVbScript(mapping As clsMappingTable) As String
'
Public Enum EM3MappingType
    ''' <summary>
    ''' Because None is -1, ZUSA_PaymentCondition, which has no value of its own, becomes None + 1 =
    ''' 0. It stays alone below 100 because ZUSA_CurrencyId restarts the count. 0 is also what an
    ''' unset field of this type holds, so an unset mapping type reads as ZUSA_PaymentCondition, as
    ''' do General_PaymentCondition, HeadInformation_PaymentCondition and PaymentCondition further
    ''' down.
    ''' </summary>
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
    ''' <summary>
    ''' Counting on from ZUSA_CurrencyId = 100 gives InvoiceDate 102, InvoiceNo 103,
    ''' PerformancePeriod 104, StoreNo 105, SumAmountName 106, TaxRate 107, VatType 108, and this
    ''' member 109.
    ''' </summary>
    ZUSA_VoucherTypeId

    ''' <summary>
    ''' The account-assignment fields run AccountNo 200, AmountGroup 201, AmountGross 202, AmountNet
    ''' 203 and AmountVat 204.
    ''' </summary>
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
    ''' <summary>
    ''' TaxRate follows GoodsTotalNet (207) and is 208.
    ''' </summary>
    AccountAssignment_TaxRate

    ''' <summary>
    ''' The sender fields count from 300 in this order: AdditionalName 300, Address 301, City 302,
    ''' EMailAddress 303, Mailbox 304, Name 305, PostalCode 306, TelephoneNo 307, VatId 308, Website
    ''' 309.
    ''' </summary>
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

    ''' <summary>
    ''' The delivery list repeats the sender list in the same order from 400, so each delivery field
    ''' is its sender field plus 100 (City 302 and 402, VatId 308 and 408). This holds only while
    ''' both lists keep the same members in the same order.
    ''' </summary>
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

    ''' <summary>
    ''' These members are in alphabetical order: Manufacturer 500, Receiver 501, Sender 502. That is
    ''' the reverse of ArticleNumberTypeEnum (Sender 0, Receiver 1, Manufacturer 2), so subtracting
    ''' 500 does not give the ArticleNumberTypeEnum value.
    ''' </summary>
    ArticleNumberType_ManufacturerArticleNumber = 500
    ArticleNumberType_ReceiverArticleNumber
    ArticleNumberType_SenderArticleNumber

    ''' <summary>
    ''' These count 600 to 603: Gross, Name, TaxRate, VatType.
    ''' </summary>
    InvoiceChangingItem_Gross = 600
    InvoiceChangingItem_Name
    InvoiceChangingItem_TaxRate
    InvoiceChangingItem_VatType

    ''' <summary>
    ''' The item fields count from 700, for example ArticleDescription 701, Quantity 710, TaxRate
    ''' 713, TotalPriceNet 715 and UnitPriceNet 716.
    ''' </summary>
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
    ''' <summary>
    ''' GroupDescription stands after the alphabetical run and takes 717. The values 700 to 716
    ''' before it are left as they are.
    ''' </summary>
    InvoiceItem_GroupDescription

    ''' <summary>
    ''' These count 800 to 804: Gross, Name, No, TaxRate, VatType.
    ''' </summary>
    SumAmount_Gross = 800
    SumAmount_Name
    SumAmount_No
    SumAmount_TaxRate
    SumAmount_VatType

    ''' <summary>
    ''' The parsers name the fields they deliver in their own words. Names that stand for no field of
    ''' EM3Mapping.All have values of their own from 10000 on; the others (further down) share the
    ''' value of the field they stand for.
    ''' </summary>
    AbsenderAdresszeileZwei = 10000
    ''' <summary>
    ''' The block has no further explicit value. It runs from AbsenderAdresszeileZwei at 10000 to
    ''' Rechnungsempfänger_Vorname at 10707, 708 names in all. Inserting a name anywhere in it
    ''' raises the value of every name after it by one.
    ''' </summary>
    AbsenderAnsprechpartner
    AbsenderLand
    AbsenderUstId
    AccountAssignments
    AccountAssignments_Description_OrderNo
    AccountAssignments_TaxAccountNumber
    AccountAssignments_TaxReportNo
    AccountAssignments_VoucherNo
    AccountingSuggestion1
    AdditionalArticle
    AddressAdditionalInfo
    AddressBillingAddress
    addressCity
    addresscontactEmail
    addresscontactFirstname
    addresscontactFunction
    addresscontactLastname
    addresscontactPhone
    addressCountry
    AddressIBAN
    AddressName
    addressName1
    addressName2
    AddressPlz
    addressPostalcode
    addressStreet
    AddressVatId
    AddressWebsite
    Address_Delivery_Address_PostalCode
    Address_Delivery_Name
    Address_Recipient_CountryCode
    Address_Recipient_CustomerNo
    Address_Recipient_PostalCode
    Address_Recipient_StateCode
    Address_Recipient_UStID
    Address_Sender_Address_PostalCode
    Address_Sender_CountryCode
    Address_Sender_PostalCode
    Address_Sender_StateCode
    Address_Sender_VATID
    Article
    ArticleDescriptionIsPNOTXT1
    ArticleDescriptionIsPNOTXT2
    ArticleDescriptionIsPNOTXT3
    ArticleDescriptionIsPNOTXT4
    BankDetails
    Base64
    BaseValue
    BillingAdditionalAddressName
    BillingAddress
    BillingAddressAddon
    BillingAddressAddress1
    BillingAddressAddressName
    BillingAddressAddressNameAdditional
    BillingAddressBIC
    BillingAddressCity
    BillingAddressCountryCode
    BillingAddressCustomerNumber
    BillingAddressEMail
    BillingAddressEmailAddress
    BillingAddresses
    BillingAddressIBAN
    BillingAddressName
    BillingAddressName1
    BillingAddressName2
    BillingAddressName3
    BillingAddressName4
    BillingAddressPlace
    BillingAddressPostalCode
    BillingAddressStreet
    BillingAddressTaxNumber
    BillingAddressVATID
    BillingAddressVATIdentificationNumber
    BillingAddressZipCode
    BillingCity
    BillingContactEmail
    BillingContactName
    BillingCustomerNoEM3
    BillingFormerPin
    BillingIdentifier
    BillingLocalCourt
    BillingMailAddress
    BillingName
    BillingName1
    BillingPostalCode
    BillingPostCode
    BillingStreet
    BillingVatId
    Billing_BillingDate
    Billing_BillingMonth
    Billing_BillingYear
    Billing_CustomerNo
    Billing_DueDate
    Billing_FreeAlphaField
    Billing_Incoterms_City
    Billing_Incoterms_Clause
    Billing_Incoterms_Location
    Billing_Incoterms_ResponisibleParty
    Billing_PerformancePeriodFromDate
    Billing_PerformancePeriodFromMonth
    Billing_PerformancePeriodFromYear
    Billing_PerformancePeriodToDate
    Billing_PerformancePeriodToMonth
    Billing_PerformancePeriodToYear
    BuyerAdditionalName
    BuyerAddress
    BuyerCity
    BuyerCompanyName
    BuyerProductDescription
    BuyerStateOrRegion
    BuyerTaxNumber
    BuyerVatNumber
    BuyerVatNumberCountry
    BuyerZip
    CashDiscountPercent1
    CashDiscountPercent2
    ChargeExpiryDate
    ChargeStartDate
    ClearingExpirydate
    ClientBillToCity
    ClientBillToCountry
    ClientBillToName1
    ClientBillToNameAdditional
    ClientBillToPostCode
    ClientBillToStoreNo
    ClientBillToStreet
    ClientRecipientContact
    ClientRecipientCountry
    ClientRecipientCustomerNumber
    ClientRecipientPostcode
    ClientRecipientStoreNo
    ClientSenderContact
    ClientSenderCountry
    ClientSenderCustomerNumber
    ClientSenderPostcode
    CollectiveCopyMark
    CompanyAccountingCompanyId
    CompanyAccountingExternalStoreNo
    CompanyAccountingMatchCode
    CompanyAccountingStoreNo
    CompanyAccountingStoreNoAlt
    CompanyBankAccountHolder
    CompanyBankAccountNumber
    CompanyBankBIC
    CompanyBankBLZ
    CompanyBankIBAN
    CompanyCode
    CompanyDeliveryCompanyId
    CompanyDeliveryExternalStoreNo
    CompanyDeliveryMatchCode
    CompanyDeliveryStoreNo
    CompanyDeliveryStoreNoAlt
    CompanyInvoiceCompanyId
    CompanyInvoiceExternalStoreNo
    CompanyInvoiceMatchCode
    CompanyInvoiceStoreNo
    CompanyInvoiceStoreNoAlt
    CompanyVatNo
    CompleteDelivery
    ConsigneeTaxNumber
    ConsigneeVatNumberCountry
    ConsignorTaxNumber
    ConsignorVatNumberCountry
    CreditDays
    creditorCountry
    creditorFax
    creditorTaxId
    creditorVatId
    creditorZipcode
    CustomerInvoiceExternalCompanyId
    CustomerInvoiceExternalStoreNo
    CustomerInvoiceMatchCode
    CustomerInvoiceStoreNo
    CustomerInvoiceStoreNoAlt
    customerNo
    CustomerVatId
    ''' <summary>
    ''' Date is a VB keyword, so the member is written [Date]. Its name is Date, and it takes the
    ''' next value in the count like any other member.
    ''' </summary>
    [Date]
    dateof
    debitorCity
    debitorName
    debitorStreet
    debitorVatId
    debitorZipcode
    DeliveryAddressCustomerNumber
    DeliveryAddresses
    deliveryaddressPostalcode
    DeliveryAddressTaxNumber
    DeliveryAddressVATID
    DeliveryContactEmail
    DeliveryContactName
    DeliveryFormerPin
    DeliveryLocalCourt
    DeliveryMarkDateReceipt
    DeliveryNoteDate
    DeliveryPositionNo
    DeliveryPostalCode
    DeliveryPostCode
    DeliveryVatId
    Delivery_AddressCountryName
    DestinationDepartment
    DestinationDepartmentNo
    DestinationLocation
    DestinationLocationNo
    DestinationProject
    DestinationProjectNo
    DocumentNo
    DueDate
    EF121
    EF122
    EF123
    EF124
    EF125
    EF126
    EF127
    EF128
    EF130
    EF131
    EF132
    EF133
    EF134
    EF135
    EF136
    EF137
    EF138
    EF139
    EF175
    EF176
    EF177
    EF336
    EKP1
    EKP2
    EKP3
    EKP4
    EKP5
    EKP7
    Emailadresse
    EmpfaengerAnsprechpartner
    EmpfaengerLand
    EmploeeCode
    EmploeeName
    EndOfCashDiscountPeriod
    Ersteller
    ExporterContact
    ExporterCountry
    ExporterCustomerNumber
    ExporterPostcode
    ExternalReference
    Ext_InvoiceReferences_invoicereference_cdb_partner_id
    Ext_InvoiceReferences_invoicereference_cost_center
    Ext_InvoiceReferences_invoicereference_debitor_nr
    Ext_InvoiceReferences_invoicereference_kreditor_nr
    Ext_InvoiceReferences_invoicereference_lieferanten_nr
    Ext_InvoiceReferences_invoicereference_mandants_nr
    Ext_InvoiceReferences_invoicereference_supplier_id
    Ext_InvoiceReferences_sender_customer_no
    Ext_TransportVoucher_cdb_partner_id
    Ext_TransportVoucher_invoicereference_cost_center
    Ext_TransportVoucher_invoicereference_debitor_nr
    Ext_TransportVoucher_invoicereference_kreditor_nr
    Ext_TransportVoucher_invoicereference_lieferanten_nr
    Ext_TransportVoucher_invoicereference_mandants_nr
    Ext_TransportVoucher_invoicereference_supplier_id
    Ext_TransportVoucher_sender_account_bic
    Ext_TransportVoucher_sender_account_iban
    Ext_TransportVoucher_sender_customer_no
    Ext_TransportVoucher_sender_ustid
    Ext_TransportVoucher_status_importprofile_name
    Ext_VoucherInfo_additional_info
    Ext_VoucherInfo_amount_invoice_net
    Ext_VoucherInfo_original_invoice_no
    Ext_VoucherInfo_sender_invoicetype_additional_info
    Ext_VoucherInfo_sender_invoicetype_name
    Ext_VoucherInfo_voucher_external_no
    Ext_VoucherInfo_voucher_internal_no
    fileLogicalname
    FileName
    filetype
    FinalPaymentMark
    FIN_DUE_DATE
    FIN_PAYMENT_METHOD
    General_InvoiceFileName
    General_InvoiceTypeID
    General_LanguageID
    General_PaymentMethodID
    General_PerformancePeriodFrom
    General_PerformancePeriodTo
    General_SenderSubsidiaryExternalKey
    General_Summary_GrossAmount
    General_Summary_NetAmount
    General_Summary_RoundingAmount
    General_Summary_VatAmount
    General_Summary_VatRate
    General_VoucherType
    Greenpoint
    grossAmount
    GrossAmount_1
    GrossAmount_Invoice
    GrossLineTotal
    GrossUnitPriceAmount
    GrossUnitPriceVAT
    GrossWeightKg
    HauptzahlungskonditionenSkonto
    HauptzahlungskonditionenZahlungsfrist
    HauptzahlungskonditionenZahlungskondition
    Header
    HeadInformation
    HeadInformationLanguage
    HeadInformation_Language
    HeadInformation_Reference
    HeadInformation_StoreNo
    HeadInformation_VoucherTypeID
    Herkunft
    IdentifierEAN
    IdentifierGLN
    IdentifierNAD
    importversion
    INF_INVOICE_CURRENCY
    INF_INVOICE_DATE
    INF_INVOICE_NO
    INF_INVOICE_SUM_TOTAL
    INF_INVOICE_TOTAL
    INF_INVOICE_TYPE
    INF_ORIGINATOR_NO
    INF_ORIGINATOR_TAX_ID
    INF_RECIPIENT_NO
    INF_RECIPIENT_TAX_ID
    INF_RETURN_MEMO
    INVOFICE_FOOTER_PAYMENT_PERIOD
    INVOFICE_HEADER_RANGE_FROM
    INVOFICE_HEADER_RANGE_TO
    INVOFICE_HEADER_RECIPIENT_ERP_NO
    InvoiceAdditionalDocumentType
    InvoiceAdressFaxNr
    InvoiceAdressLand
    InvoiceAmountChangingItemsChangingAmountName
    InvoiceAmountChangingItemsNetValue
    InvoiceAmountChangingItemsTaxRate
    InvoiceCity
    InvoiceDocumentsVoucherFiles
    InvoiceDocumentsZipFile
    InvoiceDueDate
    InvoiceItemArticleNo
    InvoiceItemCode
    InvoiceItemDescriptions
    InvoiceItemGrossAmount
    InvoiceItemNetAmount
    InvoiceItemPriceUnit
    InvoiceItemProductDescription
    InvoiceItems
    InvoiceItemUnitPrice
    InvoiceItemVatAmount
    InvoiceItemVatPercent
    InvoiceItemVATRate
    InvoiceItem_AlternatePosNr
    InvoiceItem_Amount
    InvoiceItem_Description
    InvoiceItem_GrossAmount
    InvoiceItem_NetAmount
    InvoiceItem_PosNr
    InvoiceItem_QuantityX
    InvoiceItem_UnitPrice
    InvoiceItem_VatAmount
    InvoiceItem_VatID
    InvoiceItem_VatRate
    invoiceLanguage
    InvoiceLineID
    InvoiceMwst
    InvoiceName
    InvoiceNetto
    InvoiceNr
    InvoiceOrderNumber
    InvoicePaymentMethod
    InvoicePostalCode
    InvoiceQuantity
    InvoiceRecipientNumber
    InvoiceReference
    InvoiceStoreNo
    InvoiceStreet
    InvoiceSubTotalAmount
    InvoiceSubTotalWithTaxAmount
    InvoiceSumGrossAmount
    InvoiceSumNetAmount
    InvoiceSumVatAmount
    InvoiceTaxRate
    InvoiceTotalTax
    InvoiceType
    InvoiceTypeId
    InvoiceTypeID_104
    InvoiceTypeName
    invoiceVoucheramount
    invoiceVoucherdate
    invoiceVouchertype
    INVOICE_BILLING_ADDRESS
    INVOICE_BILLING_CITY
    INVOICE_BILLING_NAME
    INVOICE_BILLING_ZIP
    Invoice_CashAllowPercent
    Invoice_Currency
    Invoice_CustomerNo
    Invoice_Date
    INVOICE_DELIVERY_CITY
    INVOICE_DELIVERY_CUSTOMER_NO
    INVOICE_DELIVERY_NAME
    INVOICE_DELIVERY_ZIP
    Invoice_DueDate
    Invoice_ExternalInvoiceNo
    INVOICE_FOOTER_PAYMENT_DISCOUNT_PERCENT
    INVOICE_FOOTER_PAYMENT_DUE_DATE
    INVOICE_FOOTER_PAYMENT_TYPE
    INVOICE_HEADER_RECIPIENT_CUSTOMER_NO
    INVOICE_HEADER_RECIPIENT_IBAN
    INVOICE_HEADER_VOUCHER_DATE
    INVOICE_HEADER_VOUCHER_FORMAT
    INVOICE_HEADER_VOUCHER_NO
    INVOICE_HEADER_VOUCHER_TYPE
    Invoice_PerformancePeriodFrom
    Invoice_PerformancePeriodTo
    INVOICE_PERIOD_End
    INVOICE_PERIOD_Start
    Invoice_RecipientVatId
    Invoice_SenderVatId
    INVOICE_SENDER_BIC
    INVOICE_SENDER_IBAN
    INVOICE_SENDER_UST_ID
    Invoice_StoreNo
    INVOICE_SUMMARY_TOTAL_AMOUNT
    INVOICE_SUMMARY_TOTAL_GROSS
    INVOICE_SUMMARY_TOTAL_NET
    INVOICE_SUMMARY_VAT
    INVOICE_SUMMARY_VAT_RATE
    Invoice_Total
    Invoice_TotalAmount
    Invoice_VoucherType
    Invoice_VoucherTypeId
    IsInvoice
    itemGrossamount
    itemInvoiceItemStoreNo
    itemNetamount
    ItemNumber
    itemPosition
    ITM_ITEM_DESCRIPTION
    ITM_ITEM_PRICE_GROSS
    ITM_ITEM_PRICE_NET
    ITM_ITEM_PRICE_TYPE
    ITM_ITEM_STORE_NO
    ITM_ITEM_TAX_RATE
    KontierungSatz
    Kostenstelle
    KreditorEM3
    language
    Leistungsbeginn
    Leistungsende
    LF2
    LineItemAmount
    LineItemAmountWithTax
    LineItem_DeliveryDate
    LineItem_Description
    LineItem_EAN
    LineItem_GoodsGroup
    LineItem_OrderQuantity
    LineItem_PriceUnit
    LineItem_SenderArticleNumber
    LineItem_Tax
    LineItem_TotalPriceNet
    LineItem_TotalPriceNet_PerUnit
    LineItem_UnitPrice
    MAMERArticleID
    MANDANT
    MANDANTENID
    ManufactoredByWholesaler
    MwStBetrag
    MwStSatz
    NetAmount_1
    NetAmount_x_Rate_1
    OrderReference
    OriginalFileType
    OriginalInvoice
    OTH_ORIGINATOR_IBAN
    OTH_PERFORMANCE_PERIOD
    PaymentConditions
    PaymentConditionsCashDiscountDays
    PaymentConditionsCashDiscountPercent
    PCR
    PerformancePeriodEnd
    PerformancePeriodEndDate
    PerformancePeriodEndTime
    PerformancePeriods
    PerformancePeriodStart
    PerformancePeriodStartDate
    PerformancePeriodStartTime
    PerformancePeriodStop
    PerformancePeriodType
    PiecePrice
    Positioncode
    PositionDescription
    Positionsart
    Positionsartwechsel
    Positionsbruttobetrag
    Positionsmenge
    Positionsnettobetrag
    Positionsnummer
    Positionssatz
    Positionstext
    Positionswaehrung
    Positionszahlungskondition
    Positionszusatztext
    PostalAddress_Address
    PostalAddress_Mailbox
    PostalAddress_Name
    ''' <summary>
    ''' PostalAddress_PostalCodeAndCity has a value of its own in this block.
    ''' DeliveryAddress_PostalCodeAndCity and SenderAddress_PostalCodeAndCity further down instead
    ''' share the City field's value.
    ''' </summary>
    PostalAddress_PostalCodeAndCity
    Pos_ArtikelNr_701
    Pos_Artikel_Name_710
    Pos_Mwstsatz_716
    Pos_Mwst_715
    Pos_Preis_Brutto_714
    Pos_Preis_Netto_713
    PriceAmount_Net
    Program
    Provider
    PurchaserAccountNo
    QuantityTypeUnit
    QuantityValue
    Quittungsart
    ReceiverAddressGLN
    ReceiverAddressSupplierNumber
    ReceiverAlternateAddress_ExternalNumber
    ReceiversVoucherNo
    Receiver_AddressDescription
    Receiver_CountryID
    Receiver_PostalCode
    RechnungsBetrag_105
    RechnungsdatumMonat
    RechnungsdatumTag
    RechnungsDatum_101
    ''' <summary>
    ''' A number in names such as RechnungsNummer_100, StoreNo_102 or Pos_ArtikelNr_701 is only part
    ''' of the name. RechnungsNummer_100 takes its place in the count, 10535, so it does not equal
    ''' ZUSA_CurrencyId (100).
    ''' </summary>
    RechnungsNummer_100
    Rechnung_Absender_Land_306
    Rechnung_Absender_Name_305
    ReferenceArrivalNumber
    ReferenceDate
    ReferenceInvoiceVoucherNo
    ReferenceNo
    ReferenceOrderNo
    Releaser
    Satzart
    SelfBillingMark
    SellerTaxNumber
    SellerVatNumberCountry
    SenderAddressCountryCode
    SenderAddresses
    SenderAddressName3
    SenderAddressName4
    SenderAddressTaxCode
    SenderAddressZipCode
    SenderAddress_IBAN
    SenderFormerPin
    SenderGln
    SenderLocalCourt
    SenderPostalCode
    SenderPostCode
    SenderReference
    SenderVatId
    Sender_Abteilung_1
    Sender_Abteilung_2
    Sender_AccountNumber
    Sender_AddressDescription
    Sender_BIC
    Sender_BLZ
    Sender_CountryID
    Sender_Herr_Frau
    Sender_IBAN
    Sender_PostalCode
    Sender_TaxNumber
    Sender_VATRegistrationNo
    Sender_Vorname
    ServiceProviderCustomerNo
    ShipTo_AddressDescription
    ShipTo_CountryID
    ShipTo_PostalCode
    SingleFormattedTaxAmount
    SingleFormattedTaxRate
    SingleFormattedTotalValueConstantAverageTaxRate
    SingleUnFormattedConstantTaxRate
    SingleUnFormattedGrossAmount
    SingleUnFormattedNetAmount
    SingleUnFormattedVatAmount
    STB2Subtype
    STB2Type
    STB2_AdditionaInformation
    STB2_BookingMonth
    STB2_BookingYear
    STB2_UsageType
    STB3SubType
    STB3_BookingYear
    STB3_Type
    STB3_UsageType
    StockEntryMonth
    StoredAtCustomerMark
    StoreNo_102
    SU1_INFO_SUM_TAX_RATE
    SU1_INFO_SUM_VALUE_GROSS
    SU1_INFO_SUM_VALUE_NET
    SU1_INFO_SUM_VALUE_VAT
    SumAmountGross
    sumAmountGrossamount
    SumAmountGrossItemSum
    SumAmountItems_GrossAmount
    SumAmountItems_NetAmount
    SumAmountItems_TaxAmount
    SumAmountItems_TaxRate
    SumAmountNet
    SumAmounts
    SumAmounts_Gross
    SumAmounts_ItemType
    SumAmounts_Level
    SumAmounts_Net
    SumAmounts_TaxRate
    SumAmounts_TaxType
    SumAmounts_VAT
    SumAmount_GrossAmount
    SumAmount_Level
    SumAmount_NetAmount
    SumAmount_Positions_TaxRate
    SumAmount_Total_TaxRate
    SumAmount_VatAmount
    SumAmount_VatID
    Summenart
    Summensatz
    sumNetAmount
    sumNetAmountTaxFree
    sumTaxAmount
    TableDescription1
    TableDescription2
    TableDescription3
    TableDescription4
    TableDescription5
    TableGrossAmount
    TableGroupingDescription
    TableMeasureUnit
    TableMultiPartNumber1
    TableMultiPartNumber2
    TableMultiPartNumber3
    TableMultiPartNumber4
    TableMultiPartNumber5
    TableNetAmount
    TableQuantity
    TableShipToPartyNumber
    TableTaxRate
    TableVatAmount
    TaxBaseValue
    taxcode
    Tax_1
    Text
    TextFreitextAdresse
    TotalGrossAmount
    TotalNetAmount
    TotalNetAmountExcludingTax
    TotalPriceNet
    TotalVAT
    TotalVatAmount
    unit
    UserDefinedField1
    UserDefinedField2
    UserDefinedField3
    UserDefinedField4
    UserDefinedField5
    UserDefinedField6
    UserDefinedField7
    UserDefinedField8
    ValuationMark
    Variantennummer
    VAT
    VatAmount
    vatrate
    VatRatePercent
    VAT_Category
    Verpackung
    VoucherDate
    VoucherFiles
    VoucherNo
    VoucherType_103
    VOUCHER_ItemArticleGroup
    ZI103
    ZI104
    ZI105
    ZI107
    ZI1101
    ZI111
    ZI112
    ZI113
    ZI114
    ZI120
    ZI1206
    ZI1209
    ZI1210
    ZI129
    ZI145
    ''' <summary>
    ''' PerformancePeriodFrom and PerformancePeriodTo stand after ZI145 rather than in alphabetical
    ''' place, so they take 10697 and 10698 and leave the earlier values unchanged. Unlike
    ''' PerformancePeriod and Invoice_PerformancePeriod below, neither shares ZUSA_PerformancePeriod
    ''' (104).
    ''' </summary>
    PerformancePeriodFrom
    PerformancePeriodTo
    InvoiceTotalAmountVAT
    InvoicePositionTaxAmount
    SAPCostCenter
    SenderIBAN
    ''' <summary>
    ''' Names with ä are valid VB identifiers, and text must carry the same character for Enum.Parse
    ''' to find them. Rechnung_Empfänger_Name_803 has a value of its own (10703), while
    ''' Rechnung_Empfänger_Strasse_800 further down shares DeliveryAddress_Address.
    ''' </summary>
    Rechnung_Empfänger_Name_803
    Rechnungsempfänger_Abteilung_1
    Rechnungsempfänger_Abteilung_2
    Rechnungsempfänger_Herr_Frau
    Rechnungsempfänger_Vorname

    ' Names of the parsers that stand for a field of EM3Mapping.All: the same value, so the rules offer
    ' that field for the format.
    AbsenderEinrichtung = SenderAddress_Name
    AbsenderOrt = SenderAddress_City
    AbsenderPLZ = SenderAddress_PostalCode
    AbsenderStrasse = SenderAddress_Address
    AbsenderTelefon = SenderAddress_TelephoneNo
    AccountAssignments_GoodsDescription = AccountAssignment_GoodsDescription
    AccountAssignments_GrossAmount = AccountAssignment_AmountGross
    AccountAssignments_NetAmount = AccountAssignment_AmountNet
    AccountAssignments_TaxAmount = AccountAssignment_AmountVat
    AccountAssignments_TaxRate = AccountAssignment_TaxRate
    AddressDeliveryAddress = DeliveryAddress_Address
    addressVatnoSender = SenderAddress_VatId
    Address_Delivery_Address = DeliveryAddress_Address
    Address_Delivery_Address_AdditionalName = DeliveryAddress_AdditionalName
    Address_Delivery_Address_City = DeliveryAddress_City
    Address_Recipient_AdditionalAddressName = DeliveryAddress_AdditionalName
    Address_Recipient_AddressName = DeliveryAddress_Name
    Address_Recipient_City = DeliveryAddress_City
    Address_Recipient_Street = DeliveryAddress_Address
    Address_Sender_AdditionalAddressName = SenderAddress_AdditionalName
    Address_Sender_Address = SenderAddress_Address
    Address_Sender_AddressName = SenderAddress_Name
    Address_Sender_Address_AdditionalName = SenderAddress_AdditionalName
    Address_Sender_Address_City = SenderAddress_City
    Address_Sender_City = SenderAddress_City
    Address_Sender_Name = SenderAddress_Name
    Address_Sender_Street = SenderAddress_Address
    ''' <summary>
    ''' amountTotal, Bruttobetrag, InvoiceGross, InvoiceTotalAmount, sumGrossAmount and TotalAmount
    ''' all give ZUSA_Gross (101), the header gross.
    ''' </summary>
    amountTotal = ZUSA_Gross
    Anlieferort = DeliveryAddress_City
    ArticleDescription = InvoiceItem_ArticleDescription
    Artikelbeschreibung = InvoiceItem_ArticleDescription
    ''' <summary>
    ''' Artikelnummer, itemNo and Lieferantenartikelnummer give 502, the sender article number. This
    ''' matches ArticleNumberTypeEnum, where a number of unstated kind is the sender's.
    ''' </summary>
    Artikelnummer = ArticleNumberType_SenderArticleNumber
    Belegdatum = ZUSA_InvoiceDate
    BelegNummer = ZUSA_InvoiceNo
    Belegtyp = ZUSA_VoucherTypeId
    BelegWaehrung = ZUSA_CurrencyId
    Billing_CurrencyID = ZUSA_CurrencyId
    Billing_PerformancePeriodString = ZUSA_PerformancePeriod
    Bruttobetrag = ZUSA_Gross
    ClientRecipientCity = DeliveryAddress_City
    ClientRecipientName1 = DeliveryAddress_Name
    ClientRecipientNameAdditional = DeliveryAddress_AdditionalName
    ClientRecipientStreet = DeliveryAddress_Address
    ClientSenderCity = SenderAddress_City
    ClientSenderName1 = SenderAddress_Name
    ClientSenderNameAdditional = SenderAddress_AdditionalName
    ClientSenderStreet = SenderAddress_Address
    ConsigneeAdditionalName = DeliveryAddress_AdditionalName
    ConsigneeAddress = DeliveryAddress_Address
    ConsigneeCity = DeliveryAddress_City
    ConsigneeCompanyName = DeliveryAddress_Name
    ConsigneeVatNumber = DeliveryAddress_VatId
    ConsigneeZip = DeliveryAddress_PostalCode
    ConsignorAddress = SenderAddress_Address
    ConsignorCity = SenderAddress_City
    ConsignorCompanyName = SenderAddress_Name
    ConsignorVatNumber = SenderAddress_VatId
    ConsignorZip = SenderAddress_PostalCode
    creditorCity = SenderAddress_City
    creditorEmail = SenderAddress_EMailAddress
    creditorName = SenderAddress_Name
    creditorPhone = SenderAddress_TelephoneNo
    creditorStreet = SenderAddress_Address
    ''' <summary>
    ''' The currency names here and below all give ZUSA_CurrencyId (100). The suffix of Currency_109
    ''' is part of its name, not its value.
    ''' </summary>
    currency = ZUSA_CurrencyId
    CurrencyCode = ZUSA_CurrencyId
    CurrencyID = ZUSA_CurrencyId
    Currency_109 = ZUSA_CurrencyId
    dateOfShipping = InvoiceItem_DeliveryDate
    DeliverNoteNo = InvoiceItem_ShippingOrderNo
    DeliveryAdditionalAddressName = DeliveryAddress_AdditionalName
    DeliveryAddressAddressName = DeliveryAddress_Name
    DeliveryAddressAddressNameAdditional = DeliveryAddress_AdditionalName
    deliveryaddressCity = DeliveryAddress_City
    deliveryaddressName1 = DeliveryAddress_Name
    deliveryaddressStreet = DeliveryAddress_Address
    ''' <summary>
    ''' A combined postal code and city goes to the City field (402). DeliveryAddress_PostalCode
    ''' (406) is not reached through this name, and SenderAddress_PostalCodeAndCity likewise gives
    ''' 302.
    ''' </summary>
    DeliveryAddress_PostalCodeAndCity = DeliveryAddress_City
    DeliveryAdressEMail = DeliveryAddress_EMailAddress
    DeliveryAdressKundenName1 = DeliveryAddress_Name
    DeliveryAdressName2 = DeliveryAddress_AdditionalName
    ''' <summary>
    ''' DeliveryAdressName2Strasse goes to AdditionalName (400), not to Address (401), despite the
    ''' street in its name.
    ''' </summary>
    DeliveryAdressName2Strasse = DeliveryAddress_AdditionalName
    DeliveryAdressPLZ = DeliveryAddress_PostalCode
    DeliveryAdressTelefonnummer = DeliveryAddress_TelephoneNo
    DeliveryCity = DeliveryAddress_City
    DeliveryDate = InvoiceItem_DeliveryDate
    DeliveryMailAddress = DeliveryAddress_EMailAddress
    DeliveryName = DeliveryAddress_Name
    DeliveryName1 = DeliveryAddress_Name
    DeliveryNoteNo = InvoiceItem_ShippingOrderNo
    DeliveryNoteNumber = InvoiceItem_ShippingOrderNo
    DeliveryStreet = DeliveryAddress_Address
    Delivery_Address_AddOn = DeliveryAddress_AdditionalName
    Delivery_Address_Name = DeliveryAddress_Name
    Delivery_Address_Street = DeliveryAddress_Address
    EmpfaengerAdresszeileZwei = DeliveryAddress_AdditionalName
    EmpfaengerEinrichtung = DeliveryAddress_Name
    EmpfaengerOrt = DeliveryAddress_City
    EmpfaengerPLZ = DeliveryAddress_PostalCode
    EmpfaengerStrasse = DeliveryAddress_Address
    ExporterCity = SenderAddress_City
    ExporterName1 = SenderAddress_Name
    ExporterNameAdditional = SenderAddress_AdditionalName
    ExporterStreet = SenderAddress_Address
    Ext_InvoiceReferences_sender_name = SenderAddress_Name
    Ext_TransportVoucher_sender_name = SenderAddress_Name
    Ext_TransportVoucher_sender_website = SenderAddress_Website
    Ext_VoucherInfo_amount_invoice_gross = ZUSA_Gross
    Filiale = ZUSA_StoreNo
    General_CurrencyID = ZUSA_CurrencyId
    General_InvoiceCurrencyID = ZUSA_CurrencyId
    General_InvoiceDate = ZUSA_InvoiceDate
    General_InvoiceNo = ZUSA_InvoiceNo
    General_PaymentCondition = ZUSA_PaymentCondition
    General_StoreNo = ZUSA_StoreNo
    HeadInformationCurrency = ZUSA_CurrencyId
    HeadInformationInvoiceDate = ZUSA_InvoiceDate
    HeadInformationInvoiceNumber = ZUSA_InvoiceNo
    HeadInformationVoucherType = ZUSA_VoucherTypeId
    HeadInformation_InvoiceDate = ZUSA_InvoiceDate
    HeadInformation_InvoiceNo = ZUSA_InvoiceNo
    HeadInformation_PaymentCondition = ZUSA_PaymentCondition
    INF_ORIGINATOR_CITY = SenderAddress_City
    INF_ORIGINATOR_NAME = SenderAddress_Name
    INF_ORIGINATOR_ZIP = SenderAddress_PostalCode
    INF_RECIPIENT_CITY = DeliveryAddress_City
    INF_RECIPIENT_NAME = DeliveryAddress_Name
    INF_RECIPIENT_ZIP = DeliveryAddress_PostalCode
    InvoiceCurrency = ZUSA_CurrencyId
    InvoiceDate = ZUSA_InvoiceDate
    InvoiceGross = ZUSA_Gross
    InvoiceItemArticleDescription = InvoiceItem_ArticleDescription
    InvoiceItemGoodsGroup = InvoiceItem_GoodsGroup
    InvoiceItemQuantity = InvoiceItem_Quantity
    InvoiceItemUnitPriceNet = InvoiceItem_UnitPriceNet
    invoiceNo = ZUSA_InvoiceNo
    InvoiceNumber = ZUSA_InvoiceNo
    InvoiceTotalAmount = ZUSA_Gross
    invoiceVoucherno = ZUSA_InvoiceNo
    Invoice_CurrencyCode = ZUSA_CurrencyId
    INVOICE_DELIVERY_ADDRESS = DeliveryAddress_Address
    Invoice_No = ZUSA_InvoiceNo
    Invoice_PerformancePeriod = ZUSA_PerformancePeriod
    ''' <summary>
    ''' Recipient email and phone go to the delivery fields 403 and 407, just as Recipient is
    ''' DeliveryAddress in AddressTypeEnum.
    ''' </summary>
    Invoice_RecipientEmail = DeliveryAddress_EMailAddress
    Invoice_RecipientPhoneNo = DeliveryAddress_TelephoneNo
    Invoice_SenderEmail = SenderAddress_EMailAddress
    Invoice_SenderPhoneNo = SenderAddress_TelephoneNo
    INVOICE_SENDER_ADDRESS = SenderAddress_Address
    INVOICE_SENDER_CITY = SenderAddress_City
    INVOICE_SENDER_EMAIL = SenderAddress_EMailAddress
    INVOICE_SENDER_NAME = SenderAddress_Name
    INVOICE_SENDER_ZIP = SenderAddress_PostalCode
    itemAdditionalArticleDescription = InvoiceItem_AdditionalArticleDescription
    itemDescription = InvoiceItem_ArticleDescription
    itemNo = ArticleNumberType_SenderArticleNumber
    itemQuantity = InvoiceItem_Quantity
    itemTaxrate = InvoiceItem_TaxRate
    itemUnitPriceNet = InvoiceItem_UnitPriceNet
    Lieferantenartikelnummer = ArticleNumberType_SenderArticleNumber
    ''' <summary>
    ''' Mehrwertsteuer, like taxRate and itemTaxrate, gives the item tax rate InvoiceItem_TaxRate
    ''' (713), not the header ZUSA_TaxRate (107).
    ''' </summary>
    Mehrwertsteuer = InvoiceItem_TaxRate
    Mengeneinheit = InvoiceItem_PriceUnit
    ''' <summary>
    ''' Both net names land on the item total InvoiceItem_TotalPriceNet (715), while the gross names
    ''' above land on the header total (101). A net amount delivered under netAmount therefore fills
    ''' an item field, never a header field.
    ''' </summary>
    netAmount = InvoiceItem_TotalPriceNet
    Nettobetrag = InvoiceItem_TotalPriceNet
    orderNo = InvoiceItem_OrderNo
    OTH_ORIGINATOR_EMAIL = SenderAddress_EMailAddress
    OTH_ORIGINATOR_PHONE = SenderAddress_TelephoneNo
    PaymentCondition = ZUSA_PaymentCondition
    PerformancePeriod = ZUSA_PerformancePeriod
    quantity = InvoiceItem_Quantity
    ReceiverAlternateAddress_Name = DeliveryAddress_Name
    Receiver_Address = DeliveryAddress_Address
    Receiver_Name = DeliveryAddress_Name
    Receiver_Townname = DeliveryAddress_City
    Rechnung_Absender_Ort_308 = SenderAddress_City
    Rechnung_Absender_PLZ_302 = SenderAddress_PostalCode
    Rechnung_Absender_Strasse_301 = SenderAddress_Address
    SellerAdditionalName = SenderAddress_AdditionalName
    SellerAddress = SenderAddress_Address
    SellerCity = SenderAddress_City
    SellerCompanyName = SenderAddress_Name
    SellerPhoneNumber = SenderAddress_TelephoneNo
    SellerVatNumber = SenderAddress_VatId
    SellerZip = SenderAddress_PostalCode
    SenderAdditionalAddressName = SenderAddress_AdditionalName
    SenderAddress = SenderAddress_Address
    SenderAddressAddress1 = SenderAddress_Address
    SenderAddressCity = SenderAddress_City
    SenderAddressName = SenderAddress_Name
    SenderAddressName2 = SenderAddress_AdditionalName
    SenderAddressStreet = SenderAddress_Address
    SenderAddressVATIdentificationNumber = SenderAddress_VatId
    SenderAddress_Email = SenderAddress_EMailAddress
    SenderAddress_PostalCodeAndCity = SenderAddress_City
    SenderCity = SenderAddress_City
    SenderMailAddress = SenderAddress_EMailAddress
    SenderName = SenderAddress_Name
    SenderName1 = SenderAddress_Name
    SenderStreet = SenderAddress_Address
    SenderVatNo = SenderAddress_VatId
    Sender_Address = SenderAddress_Address
    Sender_Name = SenderAddress_Name
    Sender_Ort = SenderAddress_City
    Sender_PLZ = SenderAddress_PostalCode
    Sender_Strasse = SenderAddress_Address
    Sender_TownName = SenderAddress_City
    shippingOrderNo = InvoiceItem_ShippingOrderNo
    ShipTo_Address = DeliveryAddress_Address
    ShipTo_Name = DeliveryAddress_Name
    ShipTo_TownName = DeliveryAddress_City
    storeNo = ZUSA_StoreNo
    sumGrossAmount = ZUSA_Gross
    TableUnitPriceNet = InvoiceItem_UnitPriceNet
    taxRate = InvoiceItem_TaxRate
    TotalAmount = ZUSA_Gross
    UnitPrice = InvoiceItem_UnitPriceNet
    UnitPriceNet = InvoiceItem_UnitPriceNet
    voucherType = ZUSA_VoucherTypeId
    VOUCHER_ItemGoodsGroup = InvoiceItem_GoodsGroup
    ''' <summary>
    ''' This enum has no group for an invoice address. The Rechnungsempfänger names here therefore
    ''' land on delivery-address fields (401, 402 and 406).
    ''' </summary>
    Rechnung_Empfänger_Strasse_800 = DeliveryAddress_Address
    Rechnungsempfänger_Abteilung_Strasse = DeliveryAddress_Address
    Rechnungsempfänger_Ort = DeliveryAddress_City
    Rechnungsempfänger_PLZ = DeliveryAddress_PostalCode

End Enum

''' <summary>
''' The VAT type written into the rows of the v1 parsers: Taxable18Or20 for amounts with a tax rate,
''' NullRate for totals over all rates (SumAmountVATTypes.AmountInternal).
''' </summary>
Public Enum VATTypeEnum
    ''' <summary>
    ''' Both values are taken from EM3Invoice.SumAmountVATTypes, so their numbers follow that enum
    ''' and change whenever it does.
    ''' </summary>
    Taxable18Or20 = EM3Invoice.SumAmountVATTypes.Normal
    NullRate = EM3Invoice.SumAmountVATTypes.None
End Enum

''' <summary>
''' Invoice type IDs that a parser takes from here instead of writing the number.
''' </summary>
Public Enum InvoiceTypeEnumeration
    ''' <summary>
    ''' The value is the invoice type ID itself, 112, not a position in a list. CInt on the member
    ''' gives the number a parser would otherwise write.
    ''' </summary>
    AmazonAdvertising = 112
End Enum
End Namespace
