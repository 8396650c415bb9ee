' Describes each field of the EM3 data model as a fixed mapping entry: its enum type, a table and
' column, a .NET type name, and a rule field name and parser field name. The shared All property
' rebuilds the full entry list on every access, and both lookups scan that list.
' MappingByRuleField finds the entry for a rule field name, and MappingByType finds it by enum
' value. FormatValue uses an entry's DataType to turn a captured string into a literal: quoted
' text, German-formatted numbers, or a date between # signs.
Imports System.Globalization

Namespace EM3.V2.Base
''' <summary>
''' Each entry is set once in the constructor and exposed only through read-only properties, so the
''' list returned by All cannot be changed entry by entry.
''' </summary>
Public Class EM3Mapping

    ''' <summary>
    ''' Stores the arguments unchanged, with no checks. Many entries in All pass empty strings for
    ''' ruleFieldName and parserFieldName.
    ''' </summary>
    Public Sub New(type As EM3MappingType, tableName As String, columnName As String, dataType As String, ruleFieldName As String, parserFieldName As String)
        _Type = type
        _TableName = tableName
        _ColumnName = columnName
        _DataType = dataType
        _RuleFieldName = ruleFieldName
        _ParserFieldName = parserFieldName
    End Sub

    ''' <summary>
    ''' This enum value is what distinguishes entries, since TableName and ColumnName alone are not
    ''' unique: the DeliveryAddress_ and SenderAddress_ entries share columns of tabAddresses, and
    ''' ZUSA_SumAmountName and SumAmount_Name share tabSumAmounts.SumAmountName.
    ''' </summary>
    Public ReadOnly Property Type As EM3MappingType

    Public ReadOnly Property TableName As String

    Public ReadOnly Property ColumnName As String

    ''' <summary>
    ''' Holds a .NET type name as plain text. FormatValue compares it literally, so it must be
    ''' spelled exactly as one of the five handled names, such as "System.Decimal".
    ''' </summary>
    Public ReadOnly Property DataType As String

    ''' <summary>
    ''' Lower-case, dot-separated name with umlauts and sometimes spaces. MappingByRuleField matches
    ''' it with the = operator, so callers must pass the same spelling. It is empty for entries that
    ''' have no rule field.
    ''' </summary>
    Public ReadOnly Property RuleFieldName As String

    ''' <summary>
    ''' In every entry of All this is empty exactly when RuleFieldName is empty; otherwise it is an
    ''' underscore form using ae/oe instead of umlauts.
    ''' </summary>
    Public ReadOnly Property ParserFieldName As String

    ''' <summary>
    ''' Builds a new list with new entries on each call. Callers can alter the returned list without
    ''' affecting other callers, but every lookup pays for rebuilding it. List order matters because
    ''' MappingByType keeps the first entry with a matching type.
    ''' </summary>
    Public Shared ReadOnly Property All() As List(Of EM3Mapping)
        Get
            Return New List(Of EM3Mapping) From {
                New EM3Mapping(EM3MappingType.ZUSA_CurrencyId, "tabZUSA", "CurrencyID", "System.String", "belegebene.währung", "Belegebene_Waehrung"),
                New EM3Mapping(EM3MappingType.ZUSA_VoucherTypeId, "tabZUSA", "VoucherTypeID", "System.String", "belegebene.belegart", "Belegebene_Belegart"),
                New EM3Mapping(EM3MappingType.ZUSA_StoreNo, "tabZUSA", "StoreNo", "System.String", "belegebene.filialnummer", "Belegebene_Filialnummer"),
                New EM3Mapping(EM3MappingType.ZUSA_InvoiceNo, "tabZUSA", "InvoiceNo", "System.String", "belegebene.rechnungsnummer", "Belegebene_Rechnungsnummer"),
                New EM3Mapping(EM3MappingType.ZUSA_InvoiceDate, "tabZUSA", "InvoiceDate", "System.DateTime", "belegebene.rechnungsdatum", "Belegebene_Rechnungsdatum"),
                New EM3Mapping(EM3MappingType.ZUSA_PaymentCondition, "tabZUSA", "PaymentCondition", "System.String", "belegebene.zahlungsbedingungen", "Belegebene_Zahlungsbedingungen"),
                New EM3Mapping(EM3MappingType.ZUSA_PerformancePeriod, "tabPerformancePeriod", "PerformancePeriod", "System.String", "belegebene.leistungszeitraum", "Belegebene_Leistungszeitraum"),
                New EM3Mapping(EM3MappingType.ZUSA_TaxRate, "tabSumAmounts", "SumAmountTaxRate", "System.Decimal", "belegebene.steuersatz der summe", "Belegebene_Steuersatz"),
                New EM3Mapping(EM3MappingType.ZUSA_Gross, "tabSumAmounts", "SumAmountGross", "System.Decimal", "belegebene.brutto", "Belegebene_Brutto"),
                New EM3Mapping(EM3MappingType.ZUSA_VatType, "tabSumAmounts", "SumAmountVATType", "System.String", "belegebene.steuerart", "Belegebene_Steuerart"),
                New EM3Mapping(EM3MappingType.ZUSA_SumAmountName, "tabSumAmounts", "SumAmountName", "System.String", "belegebene.summenbezeichnung", "Belegebene_Summenbezeichnung"),
                New EM3Mapping(EM3MappingType.DeliveryAddress_Name, "tabAddresses", "AddressName", "System.String", "belegebene.empfängername", "Belegebene_Empfaengername"),
                New EM3Mapping(EM3MappingType.DeliveryAddress_AdditionalName, "tabAddresses", "AdditionalAddressName", "System.String", "belegebene.empfängeradresszusatz", "Belegebene_Empfaengeradresszusatz"),
                New EM3Mapping(EM3MappingType.DeliveryAddress_Address, "tabAddresses", "Address", "System.String", "belegebene.empfängeradresse", "Belegebene_Empfaengeradresse"),
                New EM3Mapping(EM3MappingType.DeliveryAddress_Mailbox, "tabAddresses", "Mailbox", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.DeliveryAddress_PostalCode, "tabAddresses", "PostalCode", "System.String", "belegebene.empfängerplz", "Belegebene_EmpfaengerPLZ"),
                New EM3Mapping(EM3MappingType.DeliveryAddress_City, "tabAddresses", "City", "System.String", "belegebene.empfängerort", "Belegebene_Empfaengerort"),
                New EM3Mapping(EM3MappingType.DeliveryAddress_TelephoneNo, "tabAddresses", "TelephoneNo", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.DeliveryAddress_EMailAddress, "tabAddresses", "EMailAddress", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.DeliveryAddress_Website, "tabAddresses", "Website", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.DeliveryAddress_VatId, "tabAddresses", "VATID", "System.String", "belegebene.empfängerustid", "Belegebene_EmpfaengerUStID"),
                New EM3Mapping(EM3MappingType.SenderAddress_Name, "tabAddresses", "AddressName", "System.String", "belegebene.lieferantenname", "Belegebene_Lieferantenname"),
                New EM3Mapping(EM3MappingType.SenderAddress_AdditionalName, "tabAddresses", "AdditionalAddressName", "System.String", "belegebene.lieferantenadresszusatz", "Belegebene_Lieferantenadresszusatz"),
                New EM3Mapping(EM3MappingType.SenderAddress_Address, "tabAddresses", "Address", "System.String", "belegebene.lieferantenadresse", "Belegebene_Lieferantenadresse"),
                New EM3Mapping(EM3MappingType.SenderAddress_Mailbox, "tabAddresses", "Mailbox", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.SenderAddress_PostalCode, "tabAddresses", "PostalCode", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.SenderAddress_City, "tabAddresses", "City", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.SenderAddress_TelephoneNo, "tabAddresses", "TelephoneNo", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.SenderAddress_EMailAddress, "tabAddresses", "EMailAddress", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.SenderAddress_Website, "tabAddresses", "Website", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.SenderAddress_VatId, "tabAddresses", "VATID", "System.String", "belegebene.lieferantenustid", "Belegebene_LieferantenUStID"),
                New EM3Mapping(EM3MappingType.SumAmount_Name, "tabSumAmounts", "SumAmountName", "System.String", "gruppenebene.summenbezeichnung", "Gruppenebene_Summenbezeichnung"),
                New EM3Mapping(EM3MappingType.SumAmount_TaxRate, "tabSumAmounts", "SumAmountTaxRate", "System.Decimal", "gruppenebene.steuersatz der summe", "Gruppenebene_Steuersatz"),
                New EM3Mapping(EM3MappingType.SumAmount_VatType, "tabSumAmounts", "SumAmountVATType", "System.String", "gruppenebene.steuerart", "Gruppenebene_Steuerart"),
                New EM3Mapping(EM3MappingType.SumAmount_No, "tabSumAmounts", "SumAmountNo", "System.Int32", "", ""),
                New EM3Mapping(EM3MappingType.SumAmount_Gross, "tabSumAmounts", "SumAmountGross", "System.Decimal", "gruppenebene.brutto", "Gruppenebene_Brutto"),
                New EM3Mapping(EM3MappingType.InvoiceItem_PositionNo, "tabInvoiceItems", "PositionNo", "System.Int32", "positionsebene.nummer", "Positionsebene_Nummer"),
                New EM3Mapping(EM3MappingType.InvoiceItem_GoodsGroup, "tabInvoiceItems", "GoodsGroup", "System.String", "positionsebene.warengruppe", "Positionsebene_Warengruppe"),
                New EM3Mapping(EM3MappingType.InvoiceItem_ArticleGroup, "tabInvoiceItems", "ArticleGroup", "System.String", "positionsebene.artikelgruppe", "Positionsebene_Artikelgruppe"),
                New EM3Mapping(EM3MappingType.ArticleNumberType_SenderArticleNumber, "tabArticleNumberTypes", "AbsenderArtikelnummer", "System.String", "positionsebene.artikelnummer", "Positionsebene_ArtikelNummer"),
                New EM3Mapping(EM3MappingType.InvoiceItem_ArticleDescription, "tabInvoiceItems", "ArticleDescription", "System.String", "positionsebene.artikeltext", "Positionsebene_Artikeltext"),
                New EM3Mapping(EM3MappingType.InvoiceItem_AdditionalArticleDescription, "tabInvoiceItems", "AdditionalArticleDescription", "System.String", "positionsebene.artikelzusatztext", "Positionsebene_Artikelzusatztext"),
                New EM3Mapping(EM3MappingType.InvoiceItem_EAN, "tabInvoiceItems", "EAN", "System.Int64", "positionsebene.ean", "Positionsebene_EAN"),
                New EM3Mapping(EM3MappingType.InvoiceItem_Quantity, "tabInvoiceItems", "Quantity", "System.Decimal", "positionsebene.menge", "Positionsebene_Menge"),
                New EM3Mapping(EM3MappingType.InvoiceItem_PriceUnit, "tabInvoiceItems", "PriceUnit", "System.String", "positionsebene.positions-mengeneinheit", "Positionsebene_Mengeneinheit"),
                New EM3Mapping(EM3MappingType.InvoiceItem_Discount, "tabInvoiceItems", "Discount", "System.Decimal", "positionsebene.rabatt", "Positionsebene_Rabatt"),
                New EM3Mapping(EM3MappingType.InvoiceItem_TaxRate, "tabInvoiceItems", "InvoiceItemTaxRate", "System.Decimal", "positionsebene.positions-steuersatz", "Positionsebene_Steuersatz"),
                New EM3Mapping(EM3MappingType.InvoiceItem_UnitPriceNet, "tabInvoiceItems", "UnitPriceNet", "System.Decimal", "positionsebene.einzelpreis", "Positionsebene_EinzelpreisNetto"),
                New EM3Mapping(EM3MappingType.InvoiceItem_TotalPriceNet, "tabInvoiceItems", "TotalPriceNet", "System.Decimal", "positionsebene.gesamtpreisnetto", "Positionsebene_GesamtpreisNetto"),
                New EM3Mapping(EM3MappingType.InvoiceItem_TotalPriceGross, "tabInvoiceItems", "TotalPriceGross", "System.Decimal", "positionsebene.gesamtpreisbrutto", "Positionsebene_GesamtpreisBrutto"),
                New EM3Mapping(EM3MappingType.InvoiceItem_OrderNo, "tabInvoiceItems", "OrderNo", "System.String", "positionsebene.bestellnummer", "Positionsebene_Bestellnummer"),
                New EM3Mapping(EM3MappingType.InvoiceItem_DeliveryDate, "tabInvoiceItems", "DeliveryDate", "System.DateTime", "positionsebene.lieferdatum", "Positionsebene_Lieferdatum"),
                New EM3Mapping(EM3MappingType.InvoiceItem_ShippingOrderNo, "tabInvoiceItems", "ShippingOrderNo", "System.String", "positionsebene.lieferauftragsnummer", "Positionsebene_Lieferauftragsnummer"),
                New EM3Mapping(EM3MappingType.InvoiceItem_StoreNo, "tabInvoiceItems", "InvoiceItemStoreNo", "System.String", "positionsebene.filialnummer", "Positionsebene_Filialnummer"),
                New EM3Mapping(EM3MappingType.InvoiceItem_GroupDescription, "tabInvoiceItems", "GroupDescription", "System.String", "positionsebene.gruppe", "Positionsebene_Gruppe"),
                New EM3Mapping(EM3MappingType.ArticleNumberType_ReceiverArticleNumber, "tabArticleNumberTypes", "EmpfängerArtikelnummer", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.ArticleNumberType_ManufacturerArticleNumber, "tabArticleNumberTypes", "HerstellerArtikelnummer", "System.String", "", ""),
                New EM3Mapping(EM3MappingType.InvoiceChangingItem_TaxRate, "tabInvoiceAmountChangingItems", "InvoiceAmountChangingItemTaxRate", "System.Decimal", "belegebene.steuersatz des rechnungsändernden postens", "Belegebene_SteuersatzRgPosten"),
                New EM3Mapping(EM3MappingType.InvoiceChangingItem_Gross, "tabInvoiceAmountChangingItems", "InvoiceAmountChangingItemGross", "System.Decimal", "belegebene.brutto des rechnungsändernden postens", "Belegebene_BruttoRgPosten"),
                New EM3Mapping(EM3MappingType.InvoiceChangingItem_VatType, "tabInvoiceAmountChangingItems", "InvoiceAmountChangingItemVATType", "System.String", "belegebene.steuerart des rechnungsändernden postens", "Belegebene_SteuerartRgPosten"),
                New EM3Mapping(EM3MappingType.InvoiceChangingItem_Name, "tabInvoiceAmountChangingItems", "InvoiceAmountChangingItemName", "System.String", "belegebene.bezeichnung des rechnungsändernden postens", "Belegebene_NameRgPosten"),
                New EM3Mapping(EM3MappingType.AccountAssignment_AccountNo, "tabAccountAssignments", "AccountNo", "System.Int32", "kontierposten.konto", "Kontierposten_Kontonummer"),
                New EM3Mapping(EM3MappingType.AccountAssignment_AmountGroup, "tabAccountAssignments", "AmountGroup", "System.String", "kontierposten.summengruppe", "Kontierposten_Summengruppe"),
                New EM3Mapping(EM3MappingType.AccountAssignment_AmountGross, "tabAccountAssignments", "AmountGross", "System.Decimal", "kontierposten.brutto", "Kontierposten_Brutto"),
                New EM3Mapping(EM3MappingType.AccountAssignment_AmountNet, "tabAccountAssignments", "AmountNet", "System.Decimal", "kontierposten.netto", "Kontierposten_Netto"),
                New EM3Mapping(EM3MappingType.AccountAssignment_AmountVat, "tabAccountAssignments", "AmountVAT", "System.Decimal", "kontierposten.steuerbetrag", "Kontierposten_Steuerbetrag"),
                New EM3Mapping(EM3MappingType.AccountAssignment_GoodsDescription, "tabAccountAssignments", "GoodsDescription", "System.String", "kontierposten.bezeichnung", "Kontierposten_Bezeichnung"),
                New EM3Mapping(EM3MappingType.AccountAssignment_GoodsTotalNet, "tabAccountAssignments", "GoodsTotalNet", "System.Decimal", "kontierposten.gesamtnetto", "Kontierposten_GesamtNetto"),
                New EM3Mapping(EM3MappingType.AccountAssignment_TaxRate, "tabAccountAssignments", "AccountAssignmentTaxRate", "System.Decimal", "kontierposten.steuersatz", "Kontierposten_Steuersatz")
            }
        End Get
    End Property

    ''' <summary>
    ''' Turns a captured value into a literal for the column's DataType. Only String, Decimal, Int32,
    ''' Int64 and DateTime are handled; any other DataType throws, even for valid input.
    ''' </summary>
    Public Function FormatValue(value As String) As String
        ' Nothing becomes an empty string, and each apostrophe is doubled so the value stays
        ' inside the quotes: O'Neil becomes 'O''Neil', and Nothing becomes ''.
        If Me.DataType = "System.String" Then
            Return "'" & If(value, String.Empty).Replace("'", "''") & "'"
        ElseIf (Me.DataType = "System.Decimal") Then
            ' IsNumeric and CDec read the value with the current culture, while the output always
            ' uses de-DE with a comma as decimal separator. Under a German current culture
            ' "1234,5" becomes 1234.5 and is returned as "1234,5". Nothing or a non-number falls
            ' through to the ApplicationException below.
            If IsNumeric(value) Then
                Return CDec(value).ToString(New CultureInfo("de-DE"))
            Else
                Throw New ApplicationException(String.Format("Wert {0} kann nicht in Dezimalzahl umgewandelt werden", value))
            End If
        ElseIf (Me.DataType = "System.Int32") Then
            If IsNumeric(value) Then
                ' IsNumeric accepts fractions and numbers larger than Int32. CInt rounds halves to
                ' even, so "2,5" gives "2" under a German culture. A value above Int32.MaxValue
                ' passes the check and then fails in CInt with an OverflowException rather than
                ' the ApplicationException.
                Return CInt(value).ToString(New CultureInfo("de-DE"))
            Else
                Throw New ApplicationException(String.Format("Wert {0} kann nicht in ganze Zahl umgewandelt werden", value))
            End If
        ElseIf (Me.DataType = "System.Int64") Then
            If IsNumeric(value) Then
                ' Uses Long so that 13-digit values, such as the EAN column, fit; a 13-digit
                ' number exceeds Int32.MaxValue (2147483647). The output is invariant-culture
                ' digits with no separators.
                Return CLng(value).ToString(CultureInfo.InvariantCulture)
            Else
                Throw New ApplicationException(String.Format("Wert {0} kann nicht in ganze Zahl umgewandelt werden", value))
            End If
        ElseIf (Me.DataType = "System.DateTime") Then
            ' IsDate and CDate parse with the current culture. Only the date part is kept in
            ' yyyy-MM-dd form between # signs, so any time of day in the input is dropped.
            If IsDate(value) Then
                Dim dt = CDate(value)
                Return "#" & dt.ToString("yyyy-MM-dd") & "#"
            Else
                Throw New ApplicationException(String.Format("Wert {0} kann nicht in Datum umgewandelt werden", value))
            End If
        Else
            ' Reached for any DataType other than the five exact spellings above, including the
            ' same names with different casing.
            Throw New ApplicationException(String.Format("Unbekannter Datentyp {0} im Mapping", Me.DataType))
        End If
    End Function

    ''' <summary>
    ''' Returns the entry whose RuleFieldName equals the argument. It returns Nothing when the
    ''' argument is null or blank, and also when no entry matches, so callers must check for
    ''' Nothing.
    ''' </summary>
    Public Shared Function MappingByRuleField(ruleFieldName As String) As EM3Mapping
        ' Rejecting blank input first matters: without it, an empty name would match every entry
        ' whose RuleFieldName is empty and hit the duplicate exception below.
        If String.IsNullOrWhiteSpace(ruleFieldName) Then
            Return Nothing
        Else
            Dim mapping = All.Where(Function(e) e.RuleFieldName = ruleFieldName).ToList()
            ' Two entries with the same non-empty rule field name would make the result ambiguous,
            ' so this throws instead of silently picking one.
            If mapping.Count > 1 Then
                Throw New ApplicationException(String.Format("Kein eindeutiges Mapping für Regelfeldname {0} gefunden", ruleFieldName))
            Else
                ' At this point the list holds zero or one entry, so FirstOrDefault returns either
                ' that entry or Nothing.
                Return mapping.FirstOrDefault()
            End If
        End If
    End Function

    ''' <summary>
    ''' Unlike MappingByRuleField, this lookup never returns Nothing: a type with no entry in All
    ''' throws an ApplicationException naming the enum value.
    ''' </summary>
    Private Shared Function MappingByType(type As EM3MappingType) As EM3Mapping
        ' Keeps the first entry with this Type in list order; the identity Select does not change
        ' the result.
        Dim map = All.Where(Function(e) e.Type = type).Select(Function(e) e).FirstOrDefault
        If map Is Nothing Then
            Throw New ApplicationException("Das Mapping zum Typ " & type.ToString() & " konnte nicht gefunden werden.")
        End If
        Return map
    End Function

End Class
End Namespace
