' Defines XML-serializable data holders for the price, allowance or charge, tax, delivery and
' settlement parts of a cross-industry invoice, all placed in one XML namespace through
' XmlTypeAttribute. None of the classes computes anything: each property only reads or writes its
' private backing field, and System.Xml.Serialization.XmlSerializer moves the object graph to and
' from XML. The types nest: a settlement holds payment means, taxes and allowances or charges, an
' allowance or charge holds its own category taxes, and a price holds applied allowances or
' charges, so TradeAllowanceChargeType and TradeTaxType each sit under more than one parent. No
' constructor fills any field, so every property starts as Nothing until a caller or the
' deserializer sets it.
Imports System.ComponentModel
Imports System.Xml.Serialization

	
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _ 
System.SerializableAttribute(),  _ 
System.Diagnostics.DebuggerStepThroughAttribute(),  _ 
System.ComponentModel.DesignerCategoryAttribute("code"),  _ 
System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:"& _ 
	"12")>  _ 
Partial Public Class TradePriceType
	
	''' <summary>
	''' Because the property carries XmlElementAttribute, each array entry is written as its own
	''' ChargeAmount element directly under the price, with no wrapper element; an array of two
	''' AmountType values gives two consecutive ChargeAmount elements. A field left as Nothing
	''' writes no ChargeAmount element.
	''' </summary>
	Private chargeAmountField() As AmountType
	
	''' <summary>
	''' No attribute is applied, so the serializer writes one element named after the property;
	''' leaving it Nothing omits the element entirely.
	''' </summary>
	Private basisQuantityField As QuantityType
	
	''' <summary>
	''' Holds the same TradeAllowanceChargeType that the settlement uses for document-level
	''' allowances and charges, so any change to that class changes both places in the XML.
	''' </summary>
	Private appliedTradeAllowanceChargeField() As TradeAllowanceChargeType
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("ChargeAmount")>  _ 
	Public Property ChargeAmount() As AmountType()
		Get
			Return Me.chargeAmountField
		End Get
		Set
			' The setter stores the caller's array reference and makes no copy, so later changes
			' to that array's entries show up in what this object serializes.
			Me.chargeAmountField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property BasisQuantity() As QuantityType
		Get
			Return Me.basisQuantityField
		End Get
		Set
			Me.basisQuantityField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("AppliedTradeAllowanceCharge")>  _ 
	Public Property AppliedTradeAllowanceCharge() As TradeAllowanceChargeType()
		Get
			Return Me.appliedTradeAllowanceChargeField
		End Get
		Set
			Me.appliedTradeAllowanceChargeField = value
		End Set
	End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _ 
System.SerializableAttribute(),  _ 
System.Diagnostics.DebuggerStepThroughAttribute(),  _ 
System.ComponentModel.DesignerCategoryAttribute("code"),  _ 
System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:"& _ 
	"12")>  _ 
Partial Public Class TradeAllowanceChargeType
	
	''' <summary>
	''' Typed as IndicatorType rather than Boolean, so an unset indicator stays Nothing and is left
	''' out of the output instead of defaulting to False.
	''' </summary>
	Private chargeIndicatorField As IndicatorType
	
	''' <summary>
	''' A single value; nothing in this class checks that sequence numbers are unique or ordered
	''' across sibling allowances and charges.
	''' </summary>
	Private sequenceNumericField As NumericType
	
	''' <summary>
	''' CalculationPercent, BasisAmount and BasisQuantity are stored independently of ActualAmount;
	''' nothing here derives one from the others, so a caller that sets a percent and a basis must
	''' also set the resulting amount itself.
	''' </summary>
	Private calculationPercentField As PercentType
	
	Private basisAmountField As AmountType
	
	Private basisQuantityField As QuantityType
	
	''' <summary>
	''' Unlike BasisAmount, this is an array written as repeated ActualAmount elements, one per
	''' entry.
	''' </summary>
	Private actualAmountField() As AmountType
	
	''' <summary>
	''' ReasonCode and Reason are independent fields, and this class does not require either one or
	''' enforce that they match.
	''' </summary>
	Private reasonCodeField As AllowanceChargeReasonCodeType
	
	Private reasonField As TextType
	
	''' <summary>
	''' Reuses TradeTaxType, the same class the settlement uses for its ApplicableTradeTax list,
	''' written as repeated CategoryTradeTax elements.
	''' </summary>
	Private categoryTradeTaxField() As TradeTaxType
	
	'''<remarks/>
	Public Property ChargeIndicator() As IndicatorType
		Get
			Return Me.chargeIndicatorField
		End Get
		Set
			Me.chargeIndicatorField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property SequenceNumeric() As NumericType
		Get
			Return Me.sequenceNumericField
		End Get
		Set
			Me.sequenceNumericField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property CalculationPercent() As PercentType
		Get
			Return Me.calculationPercentField
		End Get
		Set
			Me.calculationPercentField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property BasisAmount() As AmountType
		Get
			Return Me.basisAmountField
		End Get
		Set
			Me.basisAmountField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property BasisQuantity() As QuantityType
		Get
			Return Me.basisQuantityField
		End Get
		Set
			Me.basisQuantityField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("ActualAmount")>  _ 
	Public Property ActualAmount() As AmountType()
		Get
			Return Me.actualAmountField
		End Get
		Set
			Me.actualAmountField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property ReasonCode() As AllowanceChargeReasonCodeType
		Get
			Return Me.reasonCodeField
		End Get
		Set
			Me.reasonCodeField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property Reason() As TextType
		Get
			Return Me.reasonField
		End Get
		Set
			Me.reasonField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("CategoryTradeTax")>  _ 
	Public Property CategoryTradeTax() As TradeTaxType()
		Get
			Return Me.categoryTradeTaxField
		End Get
		Set
			Me.categoryTradeTaxField = value
		End Set
	End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _ 
System.SerializableAttribute(),  _ 
System.Diagnostics.DebuggerStepThroughAttribute(),  _ 
System.ComponentModel.DesignerCategoryAttribute("code"),  _ 
System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:"& _ 
	"12")>  _ 
Partial Public Class TradeTaxType
	
	''' <summary>
	''' CalculatedAmount, BasisAmount, LineTotalBasisAmount and AllowanceChargeBasisAmount are four
	''' separate arrays. Each one maps to its own repeated element name, so on reading the element
	''' name decides which array an amount lands in.
	''' </summary>
	Private calculatedAmountField() As AmountType
	
	''' <summary>
	''' TypeCode and CategoryCode hold different code types and are serialized as separate elements;
	''' nothing here checks that they are set together.
	''' </summary>
	Private typeCodeField As TaxTypeCodeType
	
	Private exemptionReasonField As TextType
	
	''' <summary>
	''' Both an empty array and Nothing write no BasisAmount elements, so the XML cannot tell those
	''' two states apart.
	''' </summary>
	Private basisAmountField() As AmountType
	
	Private lineTotalBasisAmountField() As AmountType
	
	Private allowanceChargeBasisAmountField() As AmountType
	
	Private categoryCodeField As TaxCategoryCodeType
	
	''' <summary>
	''' A single percent per tax entry; the amounts above are stored as given and are not recomputed
	''' from it.
	''' </summary>
	Private applicablePercentField As PercentType
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("CalculatedAmount")>  _ 
	Public Property CalculatedAmount() As AmountType()
		Get
			Return Me.calculatedAmountField
		End Get
		Set
			Me.calculatedAmountField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property TypeCode() As TaxTypeCodeType
		Get
			Return Me.typeCodeField
		End Get
		Set
			Me.typeCodeField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property ExemptionReason() As TextType
		Get
			Return Me.exemptionReasonField
		End Get
		Set
			Me.exemptionReasonField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("BasisAmount")>  _ 
	Public Property BasisAmount() As AmountType()
		Get
			Return Me.basisAmountField
		End Get
		Set
			Me.basisAmountField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("LineTotalBasisAmount")>  _ 
	Public Property LineTotalBasisAmount() As AmountType()
		Get
			Return Me.lineTotalBasisAmountField
		End Get
		Set
			Me.lineTotalBasisAmountField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("AllowanceChargeBasisAmount")>  _ 
	Public Property AllowanceChargeBasisAmount() As AmountType()
		Get
			Return Me.allowanceChargeBasisAmountField
		End Get
		Set
			Me.allowanceChargeBasisAmountField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property CategoryCode() As TaxCategoryCodeType
		Get
			Return Me.categoryCodeField
		End Get
		Set
			Me.categoryCodeField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property ApplicablePercent() As PercentType
		Get
			Return Me.applicablePercentField
		End Get
		Set
			Me.applicablePercentField = value
		End Set
	End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _ 
System.SerializableAttribute(),  _ 
System.Diagnostics.DebuggerStepThroughAttribute(),  _ 
System.ComponentModel.DesignerCategoryAttribute("code"),  _ 
System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:"& _ 
	"12")>  _ 
Partial Public Class SupplyChainTradeDeliveryType
	
	''' <summary>
	''' BilledQuantity, ChargeFreeQuantity and PackageQuantity are separate single elements; nothing
	''' here relates one to another.
	''' </summary>
	Private billedQuantityField As QuantityType
	
	Private chargeFreeQuantityField As QuantityType
	
	Private packageQuantityField As QuantityType
	
	''' <summary>
	''' Paired with XmlArrayItemAttribute, this array is written as one
	''' RelatedSupplyChainConsignment wrapper element containing a
	''' SpecifiedLogisticsTransportMovement element per entry; three movements give one wrapper
	''' holding three items.
	''' </summary>
	Private relatedSupplyChainConsignmentField() As LogisticsTransportMovementType
	
	''' <summary>
	''' ShipTo, UltimateShipTo and ShipFrom all use TradePartyType and are told apart in the XML
	''' only by their element names.
	''' </summary>
	Private shipToTradePartyField As TradePartyType
	
	Private ultimateShipToTradePartyField As TradePartyType
	
	Private shipFromTradePartyField As TradePartyType
	
	''' <summary>
	''' Uses the same wrapper layout as RelatedSupplyChainConsignment: one
	''' ActualDeliverySupplyChainEvent element whose children are OccurrenceDateTime items, one per
	''' array entry.
	''' </summary>
	Private actualDeliverySupplyChainEventField() As DateTimeType
	
	''' <summary>
	''' DespatchAdvice and DeliveryNote references are single objects, while ReceivingAdvice below
	''' is an array written as repeated elements.
	''' </summary>
	Private despatchAdviceReferencedDocumentField As ReferencedDocumentType
	
	Private receivingAdviceReferencedDocumentField() As ReferencedDocumentType
	
	Private deliveryNoteReferencedDocumentField As ReferencedDocumentType
	
	'''<remarks/>
	Public Property BilledQuantity() As QuantityType
		Get
			Return Me.billedQuantityField
		End Get
		Set
			Me.billedQuantityField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property ChargeFreeQuantity() As QuantityType
		Get
			Return Me.chargeFreeQuantityField
		End Get
		Set
			Me.chargeFreeQuantityField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property PackageQuantity() As QuantityType
		Get
			Return Me.packageQuantityField
		End Get
		Set
			Me.packageQuantityField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlArrayItemAttribute("SpecifiedLogisticsTransportMovement", GetType(LogisticsTransportMovementType), IsNullable:=false)>  _ 
	Public Property RelatedSupplyChainConsignment() As LogisticsTransportMovementType()
		Get
			Return Me.relatedSupplyChainConsignmentField
		End Get
		Set
			Me.relatedSupplyChainConsignmentField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property ShipToTradeParty() As TradePartyType
		Get
			Return Me.shipToTradePartyField
		End Get
		Set
			Me.shipToTradePartyField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property UltimateShipToTradeParty() As TradePartyType
		Get
			Return Me.ultimateShipToTradePartyField
		End Get
		Set
			Me.ultimateShipToTradePartyField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property ShipFromTradeParty() As TradePartyType
		Get
			Return Me.shipFromTradePartyField
		End Get
		Set
			Me.shipFromTradePartyField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlArrayItemAttribute("OccurrenceDateTime", GetType(DateTimeType), IsNullable:=false)>  _ 
	Public Property ActualDeliverySupplyChainEvent() As DateTimeType()
		Get
			Return Me.actualDeliverySupplyChainEventField
		End Get
		Set
			Me.actualDeliverySupplyChainEventField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property DespatchAdviceReferencedDocument() As ReferencedDocumentType
		Get
			Return Me.despatchAdviceReferencedDocumentField
		End Get
		Set
			Me.despatchAdviceReferencedDocumentField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("ReceivingAdviceReferencedDocument")>  _ 
	Public Property ReceivingAdviceReferencedDocument() As ReferencedDocumentType()
		Get
			Return Me.receivingAdviceReferencedDocumentField
		End Get
		Set
			Me.receivingAdviceReferencedDocumentField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property DeliveryNoteReferencedDocument() As ReferencedDocumentType
		Get
			Return Me.deliveryNoteReferencedDocumentField
		End Get
		Set
			Me.deliveryNoteReferencedDocumentField = value
		End Set
	End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _ 
System.SerializableAttribute(),  _ 
System.Diagnostics.DebuggerStepThroughAttribute(),  _ 
System.ComponentModel.DesignerCategoryAttribute("code"),  _ 
System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:"& _ 
	"12")>  _ 
Partial Public Class SupplyChainTradeSettlementType
	
	''' <summary>
	''' Written as repeated PaymentReference elements, one per entry, in array order.
	''' </summary>
	Private paymentReferenceField() As TextType
	
	''' <summary>
	''' A single CodeType; this class does not check it against any currency carried by the
	''' AmountType values elsewhere in the graph.
	''' </summary>
	Private invoiceCurrencyCodeField As CodeType
	
	''' <summary>
	''' The invoicee is a single party, while the payee below is an array that can hold several
	''' parties.
	''' </summary>
	Private invoiceeTradePartyField As TradePartyType
	
	Private payeeTradePartyField() As TradePartyType
	
	Private specifiedTradeSettlementPaymentMeansField() As TradeSettlementPaymentMeansType
	
	''' <summary>
	''' Holds the document-level tax breakdown with the same TradeTaxType used inside each allowance
	''' or charge.
	''' </summary>
	Private applicableTradeTaxField() As TradeTaxType
	
	Private billingSpecifiedPeriodField() As SpecifiedPeriodType
	
	''' <summary>
	''' Document-level allowances and charges, separate from those nested under a price; both use
	''' TradeAllowanceChargeType.
	''' </summary>
	Private specifiedTradeAllowanceChargeField() As TradeAllowanceChargeType
	
	Private specifiedLogisticsServiceChargeField() As LogisticsServiceChargeType
	
	Private specifiedTradePaymentTermsField() As TradePaymentTermsType
	
	''' <summary>
	''' SpecifiedTradeAccountingAccount and ReceivableSpecifiedTradeAccountingAccount share one
	''' element type, so only the element name decides which array a read account goes into.
	''' </summary>
	Private specifiedTradeAccountingAccountField() As TradeAccountingAccountType
	
	''' <summary>
	''' A single summation object whose totals are kept exactly as set; nothing here sums line or
	''' tax amounts to fill it.
	''' </summary>
	Private specifiedTradeSettlementMonetarySummationField As TradeSettlementMonetarySummationType
	
	Private receivableSpecifiedTradeAccountingAccountField() As TradeAccountingAccountType
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("PaymentReference")>  _ 
	Public Property PaymentReference() As TextType()
		Get
			Return Me.paymentReferenceField
		End Get
		Set
			Me.paymentReferenceField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property InvoiceCurrencyCode() As CodeType
		Get
			Return Me.invoiceCurrencyCodeField
		End Get
		Set
			Me.invoiceCurrencyCodeField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property InvoiceeTradeParty() As TradePartyType
		Get
			Return Me.invoiceeTradePartyField
		End Get
		Set
			Me.invoiceeTradePartyField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("PayeeTradeParty")>  _ 
	Public Property PayeeTradeParty() As TradePartyType()
		Get
			Return Me.payeeTradePartyField
		End Get
		Set
			Me.payeeTradePartyField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("SpecifiedTradeSettlementPaymentMeans")>  _ 
	Public Property SpecifiedTradeSettlementPaymentMeans() As TradeSettlementPaymentMeansType()
		Get
			Return Me.specifiedTradeSettlementPaymentMeansField
		End Get
		Set
			Me.specifiedTradeSettlementPaymentMeansField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("ApplicableTradeTax")>  _ 
	Public Property ApplicableTradeTax() As TradeTaxType()
		Get
			Return Me.applicableTradeTaxField
		End Get
		Set
			Me.applicableTradeTaxField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("BillingSpecifiedPeriod")>  _ 
	Public Property BillingSpecifiedPeriod() As SpecifiedPeriodType()
		Get
			Return Me.billingSpecifiedPeriodField
		End Get
		Set
			Me.billingSpecifiedPeriodField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("SpecifiedTradeAllowanceCharge")>  _ 
	Public Property SpecifiedTradeAllowanceCharge() As TradeAllowanceChargeType()
		Get
			Return Me.specifiedTradeAllowanceChargeField
		End Get
		Set
			Me.specifiedTradeAllowanceChargeField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("SpecifiedLogisticsServiceCharge")>  _ 
	Public Property SpecifiedLogisticsServiceCharge() As LogisticsServiceChargeType()
		Get
			Return Me.specifiedLogisticsServiceChargeField
		End Get
		Set
			Me.specifiedLogisticsServiceChargeField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("SpecifiedTradePaymentTerms")>  _ 
	Public Property SpecifiedTradePaymentTerms() As TradePaymentTermsType()
		Get
			Return Me.specifiedTradePaymentTermsField
		End Get
		Set
			Me.specifiedTradePaymentTermsField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("SpecifiedTradeAccountingAccount")>  _ 
	Public Property SpecifiedTradeAccountingAccount() As TradeAccountingAccountType()
		Get
			Return Me.specifiedTradeAccountingAccountField
		End Get
		Set
			Me.specifiedTradeAccountingAccountField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property SpecifiedTradeSettlementMonetarySummation() As TradeSettlementMonetarySummationType
		Get
			Return Me.specifiedTradeSettlementMonetarySummationField
		End Get
		Set
			Me.specifiedTradeSettlementMonetarySummationField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("ReceivableSpecifiedTradeAccountingAccount")>  _ 
	Public Property ReceivableSpecifiedTradeAccountingAccount() As TradeAccountingAccountType()
		Get
			Return Me.receivableSpecifiedTradeAccountingAccountField
		End Get
		Set
			Me.receivableSpecifiedTradeAccountingAccountField = value
		End Set
	End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _ 
System.SerializableAttribute(),  _ 
System.Diagnostics.DebuggerStepThroughAttribute(),  _ 
System.ComponentModel.DesignerCategoryAttribute("code"),  _ 
System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:"& _ 
	"12")>  _ 
Partial Public Class TradeSettlementPaymentMeansType
	
	''' <summary>
	''' One type code per payment means entry; a settlement with several means holds several
	''' TradeSettlementPaymentMeansType objects in its array.
	''' </summary>
	Private typeCodeField As PaymentMeansCodeType
	
	''' <summary>
	''' Written as repeated Information elements, one per entry.
	''' </summary>
	Private informationField() As TextType
	
	''' <summary>
	''' An array of IDType written as repeated ID elements, so one payment means can carry several
	''' identifiers.
	''' </summary>
	Private idField() As IDType
	
	''' <summary>
	''' The payer and payee accounts and institutions are four separate properties of four distinct
	''' types. Whichever ones do not apply stay Nothing and are left out of the XML.
	''' </summary>
	Private payerPartyDebtorFinancialAccountField As DebtorFinancialAccountType
	
	Private payeePartyCreditorFinancialAccountField As CreditorFinancialAccountType
	
	Private payerSpecifiedDebtorFinancialInstitutionField As DebtorFinancialInstitutionType
	
	''' <summary>
	''' Together with PayeePartyCreditorFinancialAccount, this describes where the payee is paid;
	''' this class does not require either one to be set.
	''' </summary>
	Private payeeSpecifiedCreditorFinancialInstitutionField As CreditorFinancialInstitutionType
	
	'''<remarks/>
	Public Property TypeCode() As PaymentMeansCodeType
		Get
			Return Me.typeCodeField
		End Get
		Set
			Me.typeCodeField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("Information")>  _ 
	Public Property Information() As TextType()
		Get
			Return Me.informationField
		End Get
		Set
			Me.informationField = value
		End Set
	End Property
	
	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute("ID")>  _ 
	Public Property ID() As IDType()
		Get
			Return Me.idField
		End Get
		Set
			Me.idField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property PayerPartyDebtorFinancialAccount() As DebtorFinancialAccountType
		Get
			Return Me.payerPartyDebtorFinancialAccountField
		End Get
		Set
			Me.payerPartyDebtorFinancialAccountField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property PayeePartyCreditorFinancialAccount() As CreditorFinancialAccountType
		Get
			Return Me.payeePartyCreditorFinancialAccountField
		End Get
		Set
			Me.payeePartyCreditorFinancialAccountField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property PayerSpecifiedDebtorFinancialInstitution() As DebtorFinancialInstitutionType
		Get
			Return Me.payerSpecifiedDebtorFinancialInstitutionField
		End Get
		Set
			Me.payerSpecifiedDebtorFinancialInstitutionField = value
		End Set
	End Property
	
	'''<remarks/>
	Public Property PayeeSpecifiedCreditorFinancialInstitution() As CreditorFinancialInstitutionType
		Get
			Return Me.payeeSpecifiedCreditorFinancialInstitutionField
		End Get
		Set
			Me.payeeSpecifiedCreditorFinancialInstitutionField = value
		End Set
	End Property
End Class
