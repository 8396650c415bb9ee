' Holds one invoice's header data, its sender, delivery and invoice addresses, and its lists of
' sum amounts, line items, amount-changing items and account assignments, and renders that data in
' three text forms. Callers fill the properties first and then call AsFormulaFields, AsText or
' AsJson. Each of these methods only reads the properties, so they can be called in any order and
' repeatedly, and give the same result while the data is unchanged. Any list or address property
' may be Nothing, and the two hand-built renderers test each one before reading it.
' AsFormulaFields writes a selective German-keyed listing, AsText a full English-keyed dump, and
' AsJson serializes the whole object.
Imports EM3.V2.Base.EM3Invoice

Namespace EM3.V2.Base
    ''' <summary>
    ''' Represents an invoice with various properties and related details.
    ''' </summary>
    Public Class Invoice
        ''' <summary>
        ''' Gets or sets the store number associated with the invoice.
        ''' </summary>
        ''' <value>The store number.</value>
        Public Property StoreNo As String

        ''' <summary>
        ''' Gets or sets the invoice number.
        ''' </summary>
        ''' <value>The invoice number.</value>
        Public Property No As String

        ''' <summary>
        ''' Gets or sets the date of the invoice.
        ''' </summary>
        ''' <value>The date of the invoice.</value>
        Public Property [Date] As Date

        ''' <summary>
        ''' Gets or sets the sender's address associated with the invoice.
        ''' </summary>
        ''' <value>The sender's address.</value>
        Public Property SenderAddress As Address

        ''' <summary>
        ''' Gets or sets the delivery address associated with the invoice.
        ''' </summary>
        ''' <value>The delivery address.</value>
        Public Property DeliveryAddress As Address

        ''' <summary>
        ''' Gets or sets the invoice address associated with the invoice.
        ''' </summary>
        ''' <value>The invoice address.</value>
        Public Property InvoiceAddress As Address

        ''' <summary>
        ''' Gets or sets the list of sum amounts associated with the invoice.
        ''' </summary>
        ''' <value>The list of sum amounts.</value>
        Public Property SumAmounts As List(Of SumAmount)

        ''' <summary>
        ''' Gets or sets the list of invoice items associated with the invoice.
        ''' </summary>
        ''' <value>The list of invoice items.</value>
        Public Property Items As List(Of InvoiceItem)

        ''' <summary>
        ''' Gets or sets the list of amount changing items associated with the invoice.
        ''' </summary>
        ''' <value>The list of amount changing items.</value>
        Public Property AmountChangingItems As List(Of AmountChangingItem)

        ''' <summary>
        ''' Gets or sets the performance period of the invoice.
        ''' </summary>
        ''' <value>The performance period.</value>
        Public Property PerformancePeriod As String

        ''' <summary>
        ''' Gets or sets the starting date of the performance period.
        ''' </summary>
        ''' <value>The starting date of the performance period.</value>
        Public Property PerformancePeriodFrom As Date

        ''' <summary>
        ''' Gets or sets the ending date of the performance period.
        ''' </summary>
        ''' <value>The ending date of the performance period.</value>
        Public Property PerformancePeriodTo As Date

        ''' <summary>
        ''' Gets or sets the currency used for the invoice.
        ''' </summary>
        ''' <value>The currency.</value>
        Public Property Currency As String

        ''' <summary>
        ''' Gets or sets the creditor Id related to the invoice.
        ''' </summary>
        ''' <value>The creditor Id.</value>
        Public Property CreditorId As Integer

        ''' <summary>
        ''' Gets or sets the voucher type of the invoice.
        ''' </summary>
        ''' <value>The voucher type.</value>
        Public Property VoucherType As VoucherTypeEnum

        ''' <summary>
        ''' Gets or sets the ID of the invoice.
        ''' </summary>
        ''' <value>The ID.</value>
        Public Property Id As Integer

        ''' <summary>
        ''' Gets or sets the ID of the invoice type.
        ''' </summary>
        ''' <value>The invoice type ID.</value>
        Public Property InvoiceTypeId As Integer

        ''' <summary>
        ''' Gets or sets the list of account assignments associated with the invoice.
        ''' </summary>
        ''' <value>The list of account assignments.</value>
        Public Property AccountAssignments As List(Of AccountAssignment)

        ''' <summary>
        ''' Gets or sets the total amount of the invoice.
        ''' </summary>
        ''' <value>The total amount.</value>
        Public Property TotalAmount As Decimal

        ''' <summary>
        ''' Gets or sets the path to the voucher image.
        ''' </summary>
        ''' <value>The voucher path.</value>
        Public Property VoucherPath As String

        ''' <summary>
        ''' Gets or sets the filename of the voucher image.
        ''' </summary>
        ''' <value>The voucher image filename.</value>
        Public Property VoucherImageFilename As String

        ''' <summary>
        ''' Converts the invoice properties to formula field assignments.
        ''' </summary>
        ''' <returns>A string representation of the formula fields.</returns>
        Public Function AsFormulaFields() As String
            ' The output is built as "key = value" lines: header values first, then one indented
            ' block per entry, each opened by a dashed label line. Interpolated values are
            ' formatted with the current culture, so a Decimal gross of 12.5 appears as "12,5"
            ' under a German culture and "12.5" under the invariant one.
            Dim buf As New System.Text.StringBuilder

            ' The ID line is always written, even when Id is 0, and the empty line after it
            ' separates it from the invoice-level keys.
            buf.AppendLine($"ID = {Id}")
            buf.AppendLine()
            ' Text fields are written only when they hold at least one non-white-space character,
            ' so Nothing, "" and "   " all drop the whole line rather than emitting an empty
            ' value.
            If Not String.IsNullOrWhiteSpace(StoreNo) Then buf.AppendLine($"belegebene.filialnummer            = {StoreNo}")
            If Not String.IsNullOrWhiteSpace(No) Then buf.AppendLine($"belegebene.rechnungsnummer         = {No}")
            ' Nothing for a Date is its default value, midnight of the first day of year 1, so the
            ' date is written only once one has been set. The pattern gives a two-digit day and
            ' month, a four-digit year and 24-hour time, and the time is included even when it is
            ' midnight.
            If [Date] > Nothing Then buf.AppendLine($"belegebene.rechnungsdatum          = {[Date]:dd.MM.yyyy HH:mm:ss}")
            If Not String.IsNullOrWhiteSpace(PerformancePeriod) Then buf.AppendLine($"belegebene.leistungszeitraum       = {PerformancePeriod}")
            If Not String.IsNullOrWhiteSpace(Currency) Then buf.AppendLine($"belegebene.währung                 = {Currency}")
            ' The voucher type has no skip test, so this line appears even for the enum's default
            ' value. The G format writes the member name, or the number itself when the value
            ' matches no named member.
            buf.AppendLine($"belegebene.belegart                = {VoucherType:G}")

            ' Only name, additional name, street address and VAT ID are taken from the sender; its
            ' postal code, city and contact fields are not written here, and this method writes
            ' nothing from InvoiceAddress.
            If SenderAddress IsNot Nothing Then
                If Not String.IsNullOrWhiteSpace(SenderAddress.Name) Then buf.AppendLine($"belegebene.lieferantenname         = {SenderAddress.Name}")
                If Not String.IsNullOrWhiteSpace(SenderAddress.AdditionalName) Then buf.AppendLine($"belegebene.lieferantenadresszusatz = {SenderAddress.AdditionalName}")
                If Not String.IsNullOrWhiteSpace(SenderAddress.Address) Then buf.AppendLine($"belegebene.lieferantenadresse      = {SenderAddress.Address}")
                If Not String.IsNullOrWhiteSpace(SenderAddress.VatId) Then buf.AppendLine($"belegebene.lieferantenustid        = {SenderAddress.VatId}")
            End If

            ' The delivery address contributes up to six keys, including postal code and city, and
            ' each is again skipped when blank.
            If DeliveryAddress IsNot Nothing Then
                If Not String.IsNullOrWhiteSpace(DeliveryAddress.Name) Then buf.AppendLine($"belegebene.empfängername           = {DeliveryAddress.Name}")
                If Not String.IsNullOrWhiteSpace(DeliveryAddress.AdditionalName) Then buf.AppendLine($"belegebene.empfängeradresszusatz   = {DeliveryAddress.AdditionalName}")
                If Not String.IsNullOrWhiteSpace(DeliveryAddress.Address) Then buf.AppendLine($"belegebene.empfängeradresse        = {DeliveryAddress.Address}")
                If Not String.IsNullOrWhiteSpace(DeliveryAddress.PostalCode) Then buf.AppendLine($"belegebene.empfängerplz            = {DeliveryAddress.PostalCode}")
                If Not String.IsNullOrWhiteSpace(DeliveryAddress.City) Then buf.AppendLine($"belegebene.empfängerort            = {DeliveryAddress.City}")
                If Not String.IsNullOrWhiteSpace(DeliveryAddress.VatId) Then buf.AppendLine($"belegebene.empfängerustid          = {DeliveryAddress.VatId}")
            End If

            ' If(SumAmounts, New List...) substitutes an empty list when SumAmounts is Nothing, so
            ' the loop below runs zero times. Only document-level totals (Belegsumme) with
            ' ItemType None and a TaxRate of zero or more pass the filter. For example, entries on
            ' that level with TaxRate 19, 7 and -1 yield two blocks, and a document-level entry
            ' tied to an amount-changing item type is excluded.
            Dim sas = If(SumAmounts, New List(Of SumAmount)).Where(Function(e) e.Level = SumAmountLevels.Belegsumme And e.ItemType = SumAmountChangingItemTypes.None And e.TaxRate >= 0).ToList
            ' Each total that passes the filter gets its own block: gross, tax rate and VAT type
            ' are always written, and the name only when it is not blank.
            For Each sa In sas
                buf.AppendLine($"    -- Belegsumme -----------------------------------------")
                buf.AppendLine($"    belegebene.brutto                  = {sa.Gross}")
                buf.AppendLine($"    belegebene.steuersatz der summe    = {sa.TaxRate}")
                buf.AppendLine($"    belegebene.steuerart               = {sa.VatType:G}")
                If Not String.IsNullOrWhiteSpace(sa.Name) Then buf.AppendLine($"    belegebene.summenbezeichnung       = {sa.Name}")
            Next

            ' Amount-changing items are written unfiltered and in list order, after the document
            ' totals and before the group totals; a Nothing list writes nothing.
            If AmountChangingItems IsNot Nothing Then
                For Each aci In AmountChangingItems
                    buf.AppendLine($"    -- RG-ändernder Posten --------------------------------")
                    buf.AppendLine($"    belegebene.brutto des rechnungsändernden postens      = {aci.Gross}")
                    buf.AppendLine($"    belegebene.steuersatz des rechnungsändernden postens  = {aci.TaxRate}")
                    buf.AppendLine($"    belegebene.steuerart des rechnungsändernden postens   = {aci.VatType:G}")
                    If Not String.IsNullOrWhiteSpace(aci.Name) Then buf.AppendLine($"    belegebene.bezeichnung des rechnungsändernden postens = {aci.Name}")
                Next
            End If

            ' Group totals are chosen by Level alone, unlike the document totals above, so a group
            ' entry with a negative tax rate or an item type other than None is still written.
            If SumAmounts IsNot Nothing Then
                For Each gsa In SumAmounts
                    If gsa.Level = SumAmountLevels.Gruppensumme Then
                        buf.AppendLine($"    -- Gruppensumme ---------------------------------------")
                        buf.AppendLine($"    gruppenebene.brutto               = {gsa.Gross}")
                        buf.AppendLine($"    gruppenebene.steuersatz der summe = {gsa.TaxRate}")
                        buf.AppendLine($"    gruppenebene.steuerart            = {gsa.VatType:G}")
                        If Not String.IsNullOrWhiteSpace(gsa.Name) Then buf.AppendLine($"    gruppenebene.summenbezeichnung    = {gsa.Name}")
                    End If
                Next
            End If

            ' Each line item gets one block, in list order. Position number, quantity, discount,
            ' tax rate and the three prices are always written, even when zero, while the text
            ' fields are skipped when blank.
            If Items IsNot Nothing Then
                For Each i In Items
                    buf.AppendLine($"    -- Position -------------------------------------------")
                    buf.AppendLine($"    positionsebene.nummer                  = {i.PositionNo}")
                    If Not String.IsNullOrWhiteSpace(i.GoodsGroup) Then buf.AppendLine($"    positionsebene.warengruppe             = {i.GoodsGroup}")
                    If Not String.IsNullOrWhiteSpace(i.GroupDescription) Then buf.AppendLine($"    positionsebene.gruppe                  = {i.GroupDescription}")
                    If Not String.IsNullOrWhiteSpace(i.ArticleGroup) Then buf.AppendLine($"    positionsebene.artikelgruppe           = {i.ArticleGroup}")
                    If Not String.IsNullOrWhiteSpace(i.SenderArticleNumber) Then buf.AppendLine($"    positionsebene.artikelnummer           = {i.SenderArticleNumber}")
                    If Not String.IsNullOrWhiteSpace(i.ArticleDescription) Then buf.AppendLine($"    positionsebene.artikeltext             = {i.ArticleDescription}")
                    If Not String.IsNullOrWhiteSpace(i.AdditionalArticleDescription) Then buf.AppendLine($"    positionsebene.artikelzusatztext       = {i.AdditionalArticleDescription}")
                    ' The EAN line appears only for values above zero, so an item with EAN 0 has
                    ' no EAN key at all rather than "= 0".
                    If i.EAN > 0 Then buf.AppendLine($"    positionsebene.ean                     = {i.EAN}")
                    buf.AppendLine($"    positionsebene.menge                   = {i.Quantity}")
                    If Not String.IsNullOrWhiteSpace(i.PriceUnit) Then buf.AppendLine($"    positionsebene.positions-mengeneinheit = {i.PriceUnit}")
                    buf.AppendLine($"    positionsebene.rabatt                  = {i.Discount}")
                    buf.AppendLine($"    positionsebene.positions-steuersatz    = {i.TaxRate}")
                    buf.AppendLine($"    positionsebene.einzelpreis             = {i.UnitPriceNet}")
                    buf.AppendLine($"    positionsebene.gesamtpreisnetto        = {i.TotalPriceNet}")
                    buf.AppendLine($"    positionsebene.gesamtpreisbrutto       = {i.TotalPriceGross}")
                    If Not String.IsNullOrWhiteSpace(i.OrderNo) Then buf.AppendLine($"    positionsebene.bestellnummer           = {i.OrderNo}")
                    ' The delivery date uses the same default-date test and the same format as the
                    ' invoice date above.
                    If i.DeliveryDate > Nothing Then buf.AppendLine($"    positionsebene.lieferdatum             = {i.DeliveryDate:dd.MM.yyyy HH:mm:ss}")
                    If Not String.IsNullOrWhiteSpace(i.ShippingOrderNo) Then buf.AppendLine($"    positionsebene.lieferauftragsnummer    = {i.ShippingOrderNo}")
                    If Not String.IsNullOrWhiteSpace(i.InvoiceItemStoreNo) Then buf.AppendLine($"    positionsebene.filialnummer            = {i.InvoiceItemStoreNo}")
                Next
            End If

            ' Account assignments come last. All eight of their keys are written unconditionally,
            ' so a Nothing description shows as an empty value after the equals sign.
            If AccountAssignments IsNot Nothing Then
                For Each aa In AccountAssignments
                    buf.AppendLine($"    -- Kontierposten --------------------------------------")
                    buf.AppendLine($"    kontierposten.konto        = {aa.AccountNo}")
                    buf.AppendLine($"    kontierposten.summengruppe = {aa.AmountGroup}")
                    buf.AppendLine($"    kontierposten.bezeichnung  = {aa.GoodsDescription}")
                    buf.AppendLine($"    kontierposten.netto        = {aa.AmountNet}")
                    buf.AppendLine($"    kontierposten.steuerbetrag = {aa.AmountVat}")
                    buf.AppendLine($"    kontierposten.brutto       = {aa.AmountGross}")
                    buf.AppendLine($"    kontierposten.gesamtnetto  = {aa.GoodsTotalNet}")
                    buf.AppendLine($"    kontierposten.steuersatz   = {aa.TaxRate}")
                Next
            End If

            ' The result ends with a line break, because every line, including the last, is added
            ' with AppendLine.
            Return buf.ToString
        End Function

        ''' <summary>
        ''' Converts the invoice information and related items to text.
        ''' </summary>
        ''' <returns>A string containing the invoice information and related items.</returns>
        Public Function AsText() As String
            ' Unlike AsFormulaFields, this dump writes every field without skip tests. Nothing
            ' strings become empty values, and default numbers and dates appear as they are, which
            ' shows exactly what the object holds.
            Dim buf As New System.Text.StringBuilder

            ' Keys are padded with literal spaces so that the equals signs line up in a monospace
            ' view; a renamed key needs its padding adjusted by hand to keep the alignment.
            buf.AppendLine($"ID                   = {Id}")
            buf.AppendLine($"StoreNo              = {StoreNo}")
            buf.AppendLine($"No                   = {No}")
            ' Only the date part is written here, so two invoices that differ only by time of day
            ' look identical in this output.
            buf.AppendLine($"Date                 = {[Date]:dd.MM.yyyy}")
            buf.AppendLine($"PerformancePeriod    = {PerformancePeriod}")
            buf.AppendLine($"Currency             = {Currency}")
            buf.AppendLine($"CreditorID           = {CreditorId}")
            buf.AppendLine($"TotalAmount          = {TotalAmount}")
            buf.AppendLine($"InvoiceTypeId        = {InvoiceTypeId}")
            ' D gives the enum's underlying number and G its name, so a value whose number is 2
            ' prints as "2" followed by its member name, or as "2 2" if no member has that value.
            buf.AppendLine($"VoucherType          = {VoucherType:D} {VoucherType:G}")
            buf.AppendLine($"VoucherPath          = {VoucherPath}")
            buf.AppendLine($"VoucherImageFilename = {VoucherImageFilename}")

            ' Each address is dumped in the same twelve-key layout under its own heading, and an
            ' address that is Nothing produces neither a block nor a heading.
            If SenderAddress IsNot Nothing Then
                buf.AppendLine($"    --SenderAddress----------------------------------------")
                buf.AppendLine($"    ID                = {SenderAddress.Id}")
                buf.AppendLine($"    AddressTypeID     = {SenderAddress.AddressTypeId}")
                buf.AppendLine($"    Name              = {SenderAddress.Name}")
                buf.AppendLine($"    AdditionalName    = {SenderAddress.AdditionalName}")
                buf.AppendLine($"    Address           = {SenderAddress.Address}")
                buf.AppendLine($"    Mailbox           = {SenderAddress.Mailbox}")
                buf.AppendLine($"    PostalCode        = {SenderAddress.PostalCode}")
                buf.AppendLine($"    City              = {SenderAddress.City}")
                buf.AppendLine($"    TelephoneNo       = {SenderAddress.TelephoneNo}")
                buf.AppendLine($"    EMailAddress      = {SenderAddress.EMailAddress}")
                buf.AppendLine($"    Website           = {SenderAddress.Website}")
                buf.AppendLine($"    VatID             = {SenderAddress.VatId}")
            End If
            If DeliveryAddress IsNot Nothing Then
                buf.AppendLine($"    --DeliveryAddress--------------------------------------")
                buf.AppendLine($"    ID                = {DeliveryAddress.Id}")
                buf.AppendLine($"    AddressTypeID     = {DeliveryAddress.AddressTypeId}")
                buf.AppendLine($"    Name              = {DeliveryAddress.Name}")
                buf.AppendLine($"    AdditionalName    = {DeliveryAddress.AdditionalName}")
                buf.AppendLine($"    Address           = {DeliveryAddress.Address}")
                buf.AppendLine($"    Mailbox           = {DeliveryAddress.Mailbox}")
                buf.AppendLine($"    PostalCode        = {DeliveryAddress.PostalCode}")
                buf.AppendLine($"    City              = {DeliveryAddress.City}")
                buf.AppendLine($"    TelephoneNo       = {DeliveryAddress.TelephoneNo}")
                buf.AppendLine($"    EMailAddress      = {DeliveryAddress.EMailAddress}")
                buf.AppendLine($"    Website           = {DeliveryAddress.Website}")
                buf.AppendLine($"    VatID             = {DeliveryAddress.VatId}")
            End If

            ' InvoiceAddress appears in this dump even though AsFormulaFields never writes it.
            If InvoiceAddress IsNot Nothing Then
                buf.AppendLine($"    --InvoiceAddress---------------------------------------")
                buf.AppendLine($"    ID                = {InvoiceAddress.Id}")
                buf.AppendLine($"    AddressTypeID     = {InvoiceAddress.AddressTypeId}")
                buf.AppendLine($"    Name              = {InvoiceAddress.Name}")
                buf.AppendLine($"    AdditionalName    = {InvoiceAddress.AdditionalName}")
                buf.AppendLine($"    Address           = {InvoiceAddress.Address}")
                buf.AppendLine($"    Mailbox           = {InvoiceAddress.Mailbox}")
                buf.AppendLine($"    PostalCode        = {InvoiceAddress.PostalCode}")
                buf.AppendLine($"    City              = {InvoiceAddress.City}")
                buf.AppendLine($"    TelephoneNo       = {InvoiceAddress.TelephoneNo}")
                buf.AppendLine($"    EMailAddress      = {InvoiceAddress.EMailAddress}")
                buf.AppendLine($"    Website           = {InvoiceAddress.Website}")
                buf.AppendLine($"    VatID             = {InvoiceAddress.VatId}")
            End If

            ' All sum amounts are listed here, whatever their level, item type or tax rate, so
            ' entries filtered out of AsFormulaFields still appear. Their level, VAT type and item
            ' type are each written both as a number and as a name.
            If SumAmounts IsNot Nothing Then
                For Each se In SumAmounts
                    buf.AppendLine($"    --SumAmount--------------------------------------------")
                    buf.AppendLine($"    ID                = {se.Id}")
                    buf.AppendLine($"    No                = {se.No}")
                    buf.AppendLine($"    Name              = {se.Name}")
                    buf.AppendLine($"    Gross             = {se.Gross}")
                    buf.AppendLine($"    TaxRate           = {se.TaxRate}")
                    buf.AppendLine($"    Level             = {se.Level:D} {se.Level:G}")
                    buf.AppendLine($"    VatType           = {se.VatType:D} {se.VatType:G}")
                    buf.AppendLine($"    ItemType          = {se.ItemType:D} {se.ItemType:G}")
                Next
            End If

            ' Here items are written before amount-changing items, the reverse of the order in
            ' AsFormulaFields. This block also includes the item ID and the receiver and
            ' manufacturer article numbers, which the other method leaves out.
            If Items IsNot Nothing Then
                For Each i In Items
                    buf.AppendLine($"    --Item-------------------------------------------------")
                    buf.AppendLine($"    ID                           = {i.Id}")
                    buf.AppendLine($"    PositionNo                   = {i.PositionNo}")
                    buf.AppendLine($"    GoodsGroup                   = {i.GoodsGroup}")
                    buf.AppendLine($"    ArticleGroup                 = {i.ArticleGroup}")
                    buf.AppendLine($"    ArticleDescription           = {i.ArticleDescription}")
                    buf.AppendLine($"    AdditionalArticleDescription = {i.AdditionalArticleDescription}")
                    buf.AppendLine($"    EAN                          = {i.EAN}")
                    buf.AppendLine($"    Quantity                     = {i.Quantity}")
                    buf.AppendLine($"    PriceUnit                    = {i.PriceUnit}")
                    buf.AppendLine($"    Discount                     = {i.Discount}")
                    buf.AppendLine($"    TaxRate                      = {i.TaxRate}")
                    buf.AppendLine($"    UnitPriceNet                 = {i.UnitPriceNet}")
                    buf.AppendLine($"    TotalPriceNet                = {i.TotalPriceNet}")
                    buf.AppendLine($"    TotalPriceGross              = {i.TotalPriceGross}")
                    buf.AppendLine($"    OrderNo                      = {i.OrderNo}")
                    ' The delivery date shows only its date part, and an unset date prints as the
                    ' Date type's default value rather than being skipped.
                    buf.AppendLine($"    DeliveryDate                 = {i.DeliveryDate:dd.MM.yyyy}")
                    buf.AppendLine($"    ShippingOrderNo              = {i.ShippingOrderNo}")
                    buf.AppendLine($"    InvoiceItemStoreNo           = {i.InvoiceItemStoreNo}")
                    buf.AppendLine($"    SenderArticleNo              = {i.SenderArticleNumber}")
                    buf.AppendLine($"    ReceiverArticleNumber        = {i.ReceiverArticleNumber}")
                    buf.AppendLine($"    ManufacturerArticleNumber    = {i.ManufacturerArticleNumber}")
                    buf.AppendLine($"    GroupDescription             = {i.GroupDescription}")
                Next
            End If

            ' Amount-changing items show their item type here, which AsFormulaFields never writes.
            If AmountChangingItems IsNot Nothing Then
                For Each aci In AmountChangingItems
                    buf.AppendLine($"    --AmountChangingItem-----------------------------------")
                    buf.AppendLine($"    ID                = {aci.Id}")
                    buf.AppendLine($"    Gross             = {aci.Gross}")
                    buf.AppendLine($"    Name              = {aci.Name}")
                    buf.AppendLine($"    TaxRate           = {aci.TaxRate}")
                    buf.AppendLine($"    VatType           = {aci.VatType:D} {aci.VatType:G}")
                    buf.AppendLine($"    ItemType          = {aci.ItemType:D} {aci.ItemType:G}")
                Next
            End If

            ' The booking key appears only in this dump; AsFormulaFields leaves it out of its
            ' account-assignment blocks.
            If AccountAssignments IsNot Nothing Then
                For Each aa In AccountAssignments
                    buf.AppendLine($"    --AccountAssignment------------------------------------")
                    buf.AppendLine($"    ID                           = {aa.Id}")
                    buf.AppendLine($"    AccountNo                    = {aa.AccountNo}")
                    buf.AppendLine($"    BookingKey                   = {aa.BookingKey}")
                    buf.AppendLine($"    AmountGroup                  = {aa.AmountGroup}")
                    buf.AppendLine($"    GoodsDescription             = {aa.GoodsDescription}")
                    buf.AppendLine($"    AmountNet                    = {aa.AmountNet}")
                    buf.AppendLine($"    AmountVat                    = {aa.AmountVat}")
                    buf.AppendLine($"    AmountGross                  = {aa.AmountGross}")
                    buf.AppendLine($"    GoodsTotalNet                = {aa.GoodsTotalNet}")
                    buf.AppendLine($"    TaxRate                      = {aa.TaxRate}")
                Next
            End If

            ' As in AsFormulaFields, the text ends with a trailing line break.
            Return buf.ToString
        End Function

        ''' <summary>
        ''' Converts the invoice information to JSON format.
        ''' </summary>
        ''' <returns>A JSON string representing the invoice information.</returns>
        Public Function AsJson() As String
            ' The settings object is filled in before the single SerializeObject call. Serializing
            ' Me makes Json.NET walk the public properties of this instance, including the nested
            ' addresses and lists; AsText and AsFormulaFields are methods, so they play no part in
            ' the JSON.
            Dim buf As New Newtonsoft.Json.JsonSerializerSettings
            buf.Formatting = Newtonsoft.Json.Formatting.Indented
            ' Ignoring nulls drops null addresses, lists and strings from the JSON entirely
            ' instead of writing them as null, so a reader must treat a missing key as Nothing.
            ' Value-type properties such as Id, TotalAmount and the dates are never null, so they
            ' are always written, even at their defaults.
            buf.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore
            ' Indented formatting puts each property on its own line, which makes the result
            ' larger than compact JSON but easier to read in logs or files.
            Return Newtonsoft.Json.JsonConvert.SerializeObject(Me, buf)
        End Function
    End Class
End Namespace
