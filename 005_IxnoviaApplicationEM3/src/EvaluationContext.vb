''' <summary>
''' Holds the values a rule can read while one invoice is being evaluated, as flat properties
''' grouped by prefix into invoice level, group level, position level and account-assignment level.
''' Each Fill method copies one source object into only its own group of properties and leaves every
''' other group untouched. A caller can therefore fill the invoice level once and then refill the
''' group, position or assignment fields for each element it walks, with earlier values staying
''' readable. Fields that no call has set keep their defaults: empty text, zero, Date.MinValue, or
''' -1 for tax rates.
''' </summary>
Public Class EvaluationContext
    ''' <summary>
    ''' Invoice-level fields are written only by FillFromInvoice, except the RgPosten fields further
    ''' down, which FillFromAmountChangingItem writes.
    ''' </summary>
    Public Property Belegebene_Belegart As String = ""
    Public Property Belegebene_Brutto As Decimal = 0D
    Public Property Belegebene_Filialnummer As String = ""
    Public Property Belegebene_Leistungszeitraum As String = ""
    Public Property Belegebene_Empfaengername As String = ""
    Public Property Belegebene_EmpfaengerPLZ As String = ""
    Public Property Belegebene_Empfaengerort As String = ""
    Public Property Belegebene_Empfaengeradresse As String = ""
    Public Property Belegebene_Empfaengeradresszusatz As String = ""
    Public Property Belegebene_EmpfaengerUStID As String = ""
    Public Property Belegebene_Lieferantenname As String = ""
    Public Property Belegebene_Lieferantenadresse As String = ""
    Public Property Belegebene_Lieferantenadresszusatz As String = ""
    Public Property Belegebene_LieferantenUStID As String = ""
    Public Property Belegebene_Rechnungsdatum As Date = Date.MinValue
    Public Property Belegebene_Rechnungsnummer As String = ""
    Public Property Belegebene_Steuerart As String = ""
    ''' <summary>
    ''' The -1 default keeps "no rate found" apart from a genuine 0 % rate. It stays -1 when
    ''' FillFromInvoice finds no unique invoice-level sum.
    ''' </summary>
    Public Property Belegebene_Steuersatz As Decimal = -1D
    Public Property Belegebene_Summenbezeichnung As String = ""
    Public Property Belegebene_Waehrung As String = ""
    ' Offered by EM3Mapping (belegebene.zahlungsbedingungen); the invoice model carries no payment
    ' condition (tabZUSA.PaymentCondition is saved empty), so a rule reads it as empty text.
    Public Property Belegebene_Zahlungsbedingungen As String = ""
    ''' <summary>
    ''' These fields describe one amount-changing item and are replaced on each
    ''' FillFromAmountChangingItem call.
    ''' </summary>
    Public Property Belegebene_BruttoRgPosten As Decimal = 0D
    Public Property Belegebene_NameRgPosten As String = ""
    Public Property Belegebene_SteuerartRgPosten As String = ""
    Public Property Belegebene_SteuersatzRgPosten As Decimal = -1D

    ''' <summary>
    ''' FillFromSumAmount writes these fields only for group-level sums. Any other sum leaves the
    ''' previous group's values in place.
    ''' </summary>
    Public Property Gruppenebene_Brutto As Decimal = 0D
    Public Property Gruppenebene_Steuerart As String = ""
    Public Property Gruppenebene_Steuersatz As Decimal = -1D
    Public Property Gruppenebene_Summenbezeichnung As String = ""

    ''' <summary>
    ''' All fields in this group are overwritten together on each FillFromPosition call, so nothing
    ''' carries over from the previous position.
    ''' </summary>
    Public Property Positionsebene_Artikelgruppe As String = ""
    Public Property Positionsebene_ArtikelNummer As String = ""
    Public Property Positionsebene_Artikeltext As String = ""
    Public Property Positionsebene_Artikelzusatztext As String = ""
    Public Property Positionsebene_Bestellnummer As String = ""
    ''' <summary>
    ''' The EAN is held as a number, so a rule compares it numerically and any leading zeros are not
    ''' kept.
    ''' </summary>
    Public Property Positionsebene_EAN As Decimal = 0D
    Public Property Positionsebene_EinzelpreisNetto As Decimal = 0D
    Public Property Positionsebene_Filialnummer As String = ""
    Public Property Positionsebene_GesamtpreisBrutto As Decimal = 0D
    Public Property Positionsebene_GesamtpreisNetto As Decimal = 0D
    Public Property Positionsebene_Gruppe As String = ""
    Public Property Positionsebene_Lieferauftragsnummer As String = ""
    Public Property Positionsebene_Lieferdatum As Date = Date.MinValue
    Public Property Positionsebene_Menge As Decimal = 0D
    Public Property Positionsebene_Mengeneinheit As String = ""
    Public Property Positionsebene_Nummer As Decimal = 0D
    Public Property Positionsebene_Rabatt As Decimal = 0D
    Public Property Positionsebene_Steuersatz As Decimal = -1D
    Public Property Positionsebene_Warengruppe As String = ""

    ''' <summary>
    ''' All eight assignment fields are replaced together by FillFromAccountAssignment.
    ''' </summary>
    Public Property Kontierposten_Kontonummer As Decimal = 0D
    Public Property Kontierposten_Summengruppe As String = ""
    Public Property Kontierposten_Brutto As Decimal = 0D
    Public Property Kontierposten_Netto As Decimal = 0D
    Public Property Kontierposten_Steuerbetrag As Decimal = 0D
    Public Property Kontierposten_Bezeichnung As String = ""
    Public Property Kontierposten_GesamtNetto As Decimal = 0D
    Public Property Kontierposten_Steuersatz As Decimal = -1D

    ''' <summary>
    ''' Copies header data, the single qualifying invoice total and both addresses. Fields whose
    ''' source is skipped keep whatever they held before.
    ''' </summary>
    Public Sub FillFromInvoice(invoice As Global.EM3.V2.Base.Invoice)
        Me.Belegebene_Belegart = invoice.VoucherType.ToString
        Me.Belegebene_Filialnummer = invoice.StoreNo
        Me.Belegebene_Rechnungsnummer = invoice.No
        Me.Belegebene_Rechnungsdatum = invoice.Date
        Me.Belegebene_Leistungszeitraum = invoice.PerformancePeriod
        Me.Belegebene_Waehrung = invoice.Currency

        ' A sum qualifies only if all three tests hold: invoice level, no amount-changing item
        ' type, and a non-negative tax rate. This filter drops totals that belong to surcharges or
        ' discounts, as well as totals without a usable rate.
        Dim sumAmounts = invoice.SumAmounts.Where(Function(e) e.Level = Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.InvoiceLevel And e.ItemType = Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.None And e.TaxRate >= 0).ToList
        ' The total is taken only when exactly one sum qualifies. For example, invoice-level sums
        ' at 19 % and 7 % give a count of 2, so Brutto stays 0 and Steuersatz stays -1. Sums at 19
        ' % and -1 leave only the 19 % entry, which is then used.
        If sumAmounts IsNot Nothing AndAlso sumAmounts.Count = 1 Then
            Me.Belegebene_Brutto = sumAmounts(0).Gross
            Me.Belegebene_Steuerart = sumAmounts(0).VatType.ToString
            Me.Belegebene_Steuersatz = sumAmounts(0).TaxRate
            Me.Belegebene_Summenbezeichnung = sumAmounts(0).Name
        End If

        ' With no sender address, the supplier fields keep their previous values, which are empty
        ' text on a fresh context.
        If invoice.SenderAddress IsNot Nothing Then
            Me.Belegebene_Lieferantenname = invoice.SenderAddress.Name
            Me.Belegebene_Lieferantenadresse = invoice.SenderAddress.Address
            Me.Belegebene_Lieferantenadresszusatz = invoice.SenderAddress.AdditionalName
            Me.Belegebene_LieferantenUStID = invoice.SenderAddress.VatId
        End If

        ' The recipient fields are filled from the delivery address, not from any billing address,
        ' and stay unchanged when it is missing.
        If invoice.DeliveryAddress IsNot Nothing Then
            Me.Belegebene_Empfaengername = invoice.DeliveryAddress.Name
            Me.Belegebene_Empfaengerort = invoice.DeliveryAddress.City
            Me.Belegebene_EmpfaengerPLZ = invoice.DeliveryAddress.PostalCode
            Me.Belegebene_Empfaengeradresse = invoice.DeliveryAddress.Address
            Me.Belegebene_Empfaengeradresszusatz = invoice.DeliveryAddress.AdditionalName
            Me.Belegebene_EmpfaengerUStID = invoice.DeliveryAddress.VatId
        End If
    End Sub

    ''' <summary>
    ''' VatType is stored as its ToString text, so rules compare it as a string rather than as a
    ''' typed value.
    ''' </summary>
    Public Sub FillFromAmountChangingItem(item As Global.EM3.V2.Base.AmountChangingItem)
        Me.Belegebene_BruttoRgPosten = item.Gross
        Me.Belegebene_NameRgPosten = item.Name
        Me.Belegebene_SteuerartRgPosten = item.VatType.ToString
        Me.Belegebene_SteuersatzRgPosten = item.TaxRate
    End Sub

    ''' <summary>
    ''' The level check lets a caller pass every sum amount without filtering it first. Only
    ''' group-level sums change any state here.
    ''' </summary>
    Public Sub FillFromSumAmount(sum As Global.EM3.V2.Base.SumAmount)
        If sum.Level = Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.GroupLevel Then
            Me.Gruppenebene_Brutto = sum.Gross
            Me.Gruppenebene_Steuerart = sum.VatType.ToString
            Me.Gruppenebene_Steuersatz = sum.TaxRate
            Me.Gruppenebene_Summenbezeichnung = sum.Name
        End If
    End Sub

    ''' <summary>
    ''' Maps one invoice item onto the position fields. SenderArticleNumber becomes the article
    ''' number, and PriceUnit becomes the unit of quantity.
    ''' </summary>
    Public Sub FillFromPosition(position As Global.EM3.V2.Base.InvoiceItem)
        Me.Positionsebene_Artikelgruppe = position.ArticleGroup
        Me.Positionsebene_ArtikelNummer = position.SenderArticleNumber
        Me.Positionsebene_Artikeltext = position.ArticleDescription
        Me.Positionsebene_Artikelzusatztext = position.AdditionalArticleDescription
        Me.Positionsebene_Bestellnummer = position.OrderNo
        Me.Positionsebene_EAN = position.EAN
        Me.Positionsebene_EinzelpreisNetto = position.UnitPriceNet
        Me.Positionsebene_Filialnummer = position.InvoiceItemStoreNo
        Me.Positionsebene_GesamtpreisBrutto = position.TotalPriceGross
        Me.Positionsebene_GesamtpreisNetto = position.TotalPriceNet
        Me.Positionsebene_Gruppe = position.GroupDescription
        Me.Positionsebene_Lieferauftragsnummer = position.ShippingOrderNo
        Me.Positionsebene_Lieferdatum = position.DeliveryDate
        Me.Positionsebene_Menge = position.Quantity
        Me.Positionsebene_Mengeneinheit = position.PriceUnit
        Me.Positionsebene_Nummer = position.PositionNo
        Me.Positionsebene_Rabatt = position.Discount
        Me.Positionsebene_Steuersatz = position.TaxRate
        Me.Positionsebene_Warengruppe = position.GoodsGroup
    End Sub

    ''' <summary>
    ''' Maps one account assignment onto the Kontierposten fields, including its tax rate, which
    ''' replaces the -1 default.
    ''' </summary>
    Public Sub FillFromAccountAssignment(accAssignment As Global.EM3.V2.Base.AccountAssignment)
        Me.Kontierposten_Kontonummer = accAssignment.AccountNo
        Me.Kontierposten_Summengruppe = accAssignment.AmountGroup
        Me.Kontierposten_Brutto = accAssignment.AmountGross
        Me.Kontierposten_Netto = accAssignment.AmountNet
        Me.Kontierposten_Steuerbetrag = accAssignment.AmountVat
        Me.Kontierposten_Bezeichnung = accAssignment.GoodsDescription
        Me.Kontierposten_GesamtNetto = accAssignment.GoodsTotalNet
        Me.Kontierposten_Steuersatz = accAssignment.TaxRate
    End Sub

End Class
