Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("EM3.V2.InvoiceFormats.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AirLiquide_IBANHalfMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_IBANHalfMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_LogisticAttachmentUnknownMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_LogisticAttachmentUnknownMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_NoPerformancePeriodMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_NoPerformancePeriodMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_NoStoreNoIdentifiedMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_NoStoreNoIdentifiedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_PaymentConditionsNotOnOnePageMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_PaymentConditionsNotOnOnePageMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_PDFStructureInvoiceNoChangedMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_PDFStructureInvoiceNoChangedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_PeriodsNoPerformancePeriodMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_PeriodsNoPerformancePeriodMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_PostcodeAndCityNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_PostcodeAndCityNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_QuantityUnitUnknownMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_QuantityUnitUnknownMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_RecipientNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_RecipientNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_SenderAddressNotLocalizedMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_SenderAddressNotLocalizedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_StoreNoNotIntegerMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_StoreNoNotIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_SumLineErrorMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_SumLineErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AirLiquide_UnknownDateStructureMessage() As String
            Get
                Return ResourceManager.GetString("AirLiquide_UnknownDateStructureMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AmazonAdvertising_CheckSumError() As String
            Get
                Return ResourceManager.GetString("AmazonAdvertising_CheckSumError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Baeko_NoBAEKOMessage() As String
            Get
                Return ResourceManager.GetString("Baeko_NoBAEKOMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_GrossAmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_GrossAmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_GrossAmountNotIdentifiedMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_GrossAmountNotIdentifiedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_NetAmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_NetAmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_NetAmountNotIdentifiedMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_NetAmountNotIdentifiedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_NetSumNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_NetSumNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_NoRuleForKeyMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_NoRuleForKeyMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_NoStorePositionFoundMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_NoStorePositionFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_SumDifferenceMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_SumDifferenceMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_VatAmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_VatAmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKing_VatAmountNotIdentifiedMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKing_VatAmountNotIdentifiedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKingDeutschland_InvoiceInvalidFormatMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKingDeutschland_InvoiceInvalidFormatMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKingDeutschland_SearchStringReturnTypeNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKingDeutschland_SearchStringReturnTypeNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKingDeutschland_SearchStringTOTALNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKingDeutschland_SearchStringTOTALNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKingDeutschland_SenderAddressMissingMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKingDeutschland_SenderAddressMissingMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BurgerKingDeutschland_VatAmountNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("BurgerKingDeutschland_VatAmountNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Burgerware_InvoiceIsNegativeMessage() As String
            Get
                Return ResourceManager.GetString("Burgerware_InvoiceIsNegativeMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Burgerware_InvoiceItemsTableNotFilledMessage() As String
            Get
                Return ResourceManager.GetString("Burgerware_InvoiceItemsTableNotFilledMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Burgerware_NoAddressLinesFoundMessage() As String
            Get
                Return ResourceManager.GetString("Burgerware_NoAddressLinesFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Burgerware_NoInformationForInvoiceID() As String
            Get
                Return ResourceManager.GetString("Burgerware_NoInformationForInvoiceID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Burgerware_PerformancePeriodInvalidMessage() As String
            Get
                Return ResourceManager.GetString("Burgerware_PerformancePeriodInvalidMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Burgerware_PerformancePeriodMultipleMessage() As String
            Get
                Return ResourceManager.GetString("Burgerware_PerformancePeriodMultipleMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Burgerware_VatRateMultipleMessage() As String
            Get
                Return ResourceManager.GetString("Burgerware_VatRateMultipleMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Carbo_InvoiceDateWrongMessage() As String
            Get
                Return ResourceManager.GetString("Carbo_InvoiceDateWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Carbo_NoCARBOMessage() As String
            Get
                Return ResourceManager.GetString("Carbo_NoCARBOMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Carbo_NoIDFoundMessage() As String
            Get
                Return ResourceManager.GetString("Carbo_NoIDFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Carbo_NumberIBANsUnexpectedMessage() As String
            Get
                Return ResourceManager.GetString("Carbo_NumberIBANsUnexpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Carbo_VoucherTypeNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Carbo_VoucherTypeNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ControlInfoWrongMessage() As String
            Get
                Return ResourceManager.GetString("ControlInfoWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_ErrorInSumLineMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_ErrorInSumLineMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_InvoiceStructureNotExpectedMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_InvoiceStructureNotExpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_NoTableAreaFoundMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_NoTableAreaFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_OpenPostsStructureNotExpectedMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_OpenPostsStructureNotExpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_ProvisionLineInSecondTableAreaMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_ProvisionLineInSecondTableAreaMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_SenderAdressNotAboveAddressMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_SenderAdressNotAboveAddressMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_StructurePositionTableNotExpectedMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_StructurePositionTableNotExpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_StructureSenderAddressNotExpectedMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_StructureSenderAddressNotExpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_TooManyDateSpecificationsMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_TooManyDateSpecificationsMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_ValueInvalidTaxRateMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_ValueInvalidTaxRateMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeliveryHero_WordVatNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("DeliveryHero_WordVatNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Deutz_NoSenderAddressLine() As String
            Get
                Return ResourceManager.GetString("Deutz_NoSenderAddressLine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Facebook_SearchStringLimitedNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Facebook_SearchStringLimitedNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrankeFoodservice_DeliveryAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("FrankeFoodservice_DeliveryAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrankeFoodservice_FatalErrorMessage() As String
            Get
                Return ResourceManager.GetString("FrankeFoodservice_FatalErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrankeFoodservice_InvoiceCorrectionNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("FrankeFoodservice_InvoiceCorrectionNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrankeFoodservice_NoDeliveryDateAndNoPerformancePeriodFoundMessage() As String
            Get
                Return ResourceManager.GetString("FrankeFoodservice_NoDeliveryDateAndNoPerformancePeriodFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrankeFoodservice_NoStartSequenceForVoucherTypeMessage() As String
            Get
                Return ResourceManager.GetString("FrankeFoodservice_NoStartSequenceForVoucherTypeMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrankeFoodservice_SearchStringInvoiceNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("FrankeFoodservice_SearchStringInvoiceNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrankeFoodservice_SenderAddresssNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("FrankeFoodservice_SenderAddresssNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrankeFoodservice_StructureChangedMessage() As String
            Get
                Return ResourceManager.GetString("FrankeFoodservice_StructureChangedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FrankeFoodservice_TaxRateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("FrankeFoodservice_TaxRateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_AdressIncompleteMessage() As String
            Get
                Return ResourceManager.GetString("General_AdressIncompleteMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_CheckSumErrorMessage() As String
            Get
                Return ResourceManager.GetString("General_CheckSumErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_ConversionToDateWrongMessage() As String
            Get
                Return ResourceManager.GetString("General_ConversionToDateWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_CurrencyNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_CurrencyNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_CurrencyUnexpectedMessage() As String
            Get
                Return ResourceManager.GetString("General_CurrencyUnexpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_DeliveryAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_DeliveryAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_DeliveryDateNotFound() As String
            Get
                Return ResourceManager.GetString("General_DeliveryDateNotFound", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_FatalErrorGrossAmountMessage() As String
            Get
                Return ResourceManager.GetString("General_FatalErrorGrossAmountMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_FirstPageFatalErrorMessage() As String
            Get
                Return ResourceManager.GetString("General_FirstPageFatalErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_GrossAmountNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_GrossAmountNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_HeadChangedMessage() As String
            Get
                Return ResourceManager.GetString("General_HeadChangedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_IBANWrongMessage() As String
            Get
                Return ResourceManager.GetString("General_IBANWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InterruptionWhileLocatingVatIdMessage() As String
            Get
                Return ResourceManager.GetString("General_InterruptionWhileLocatingVatIdMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceAddressNotDividedMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceAddressNotDividedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceDateInvalidMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceDateInvalidMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceDateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceDateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceItemsNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceItemsNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceItemsTableNotCorrectMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceItemsTableNotCorrectMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceItemsTableStructureWrongMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceItemsTableStructureWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceItemsTableWrongMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceItemsTableWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceNoStringNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceNoStringNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceSumSameNumberMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceSumSameNumberMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceTypeNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceTypeNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_InvoiceTypeUnknownMessage() As String
            Get
                Return ResourceManager.GetString("General_InvoiceTypeUnknownMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_ItemsListNotEmptyMessage() As String
            Get
                Return ResourceManager.GetString("General_ItemsListNotEmptyMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_LineTypeUnknownMessage() As String
            Get
                Return ResourceManager.GetString("General_LineTypeUnknownMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_NoAddressItemsMessage() As String
            Get
                Return ResourceManager.GetString("General_NoAddressItemsMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_NoIBANMessage() As String
            Get
                Return ResourceManager.GetString("General_NoIBANMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_NoLineTypeMessage() As String
            Get
                Return ResourceManager.GetString("General_NoLineTypeMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_NoSenderAddressMessage() As String
            Get
                Return ResourceManager.GetString("General_NoSenderAddressMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_NoSumsMessage() As String
            Get
                Return ResourceManager.GetString("General_NoSumsMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_NoTaxGivenMessage() As String
            Get
                Return ResourceManager.GetString("General_NoTaxGivenMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_NoVatRatesFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_NoVatRatesFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_PDFNotReadableMessage() As String
            Get
                Return ResourceManager.GetString("General_PDFNotReadableMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_PerformancePeriodInvalidMessage() As String
            Get
                Return ResourceManager.GetString("General_PerformancePeriodInvalidMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_SearchStringAmountsNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_SearchStringAmountsNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_SearchStringInvoiceNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_SearchStringInvoiceNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_SumItemsTableWrongMessage() As String
            Get
                Return ResourceManager.GetString("General_SumItemsTableWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_TableFatalErrorMessage() As String
            Get
                Return ResourceManager.GetString("General_TableFatalErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_TaxRateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_TaxRateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_TechnicalErrorMessage() As String
            Get
                Return ResourceManager.GetString("General_TechnicalErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_VatIdNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_VatIdNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_VatRateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_VatRateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_VoucherTypeNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("General_VoucherTypeNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property General_XMLNotDeserializedMessage() As String
            Get
                Return ResourceManager.GetString("General_XMLNotDeserializedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_AmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_AmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_InvalidDateMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_InvalidDateMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_InvoiceAddressNotEnoughDataMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_InvoiceAddressNotEnoughDataMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_InvoiceNumberSingleMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_InvoiceNumberSingleMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_NetSumAmountUnexpectedMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_NetSumAmountUnexpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_NetSumNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_NetSumNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_PerformancePeriodMissingMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_PerformancePeriodMissingMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_PriceNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_PriceNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_SearchStringForDateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_SearchStringForDateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_SearchStringGrossAmountNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_SearchStringGrossAmountNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_SearchStringPriceNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_SearchStringPriceNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_SearchStringQuantityNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_SearchStringQuantityNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_SearchStringTotalAmountNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_SearchStringTotalAmountNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_SearchStringVatIdNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_SearchStringVatIdNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_SenderAddressNotEnoughDataMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_SenderAddressNotEnoughDataMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_SumAmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_SumAmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_VatSumAmountUnexpectedMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_VatSumAmountUnexpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialHygiene_VatSumNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("InitialHygiene_VatSumNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_GrossAmountNotIntegerMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_GrossAmountNotIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_InvoiceAddressTooLittleInformationMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_InvoiceAddressTooLittleInformationMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_NetAmountLineStructureUnexpectedMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_NetAmountLineStructureUnexpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_NetAmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_NetAmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_NoGrossAmountMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_NoGrossAmountMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_NoSumTotalMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_NoSumTotalMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_PDFStructureChangedMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_PDFStructureChangedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_PriceUnitNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_PriceUnitNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_PriceUnitUnknownMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_PriceUnitUnknownMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_SearchStringVatNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_SearchStringVatNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_SenderAddressInvalidMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_SenderAddressInvalidMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_SenderAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_SenderAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_StoreNoUnexpectedMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_StoreNoUnexpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_TableRowTypeUnknownMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_TableRowTypeUnknownMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_TaxRateInvalidMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_TaxRateInvalidMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_TextNoDateMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_TextNoDateMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_VatAmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_VatAmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_VatAmountStructureUnexpectedMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_VatAmountStructureUnexpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Interseroh_VoucherTypeItemsTableNotImplementedMessage() As String
            Get
                Return ResourceManager.GetString("Interseroh_VoucherTypeItemsTableNotImplementedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Priretro_FileHeadNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Priretro_FileHeadNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Priretro_FileNameNumericPartNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Priretro_FileNameNumericPartNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Priretro_ZipFileMessage() As String
            Get
                Return ResourceManager.GetString("Priretro_ZipFileMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InvoiceParser_NoGrossSumMessage() As String
            Get
                Return ResourceManager.GetString("InvoiceParser_NoGrossSumMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InvoiceParser_NoInvoiceSumMessage() As String
            Get
                Return ResourceManager.GetString("InvoiceParser_NoInvoiceSumMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InvoiceParser_NoItemsForVatRateMessage() As String
            Get
                Return ResourceManager.GetString("InvoiceParser_NoItemsForVatRateMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InvoiceParser_NoPostalCodeFoundMessage() As String
            Get
                Return ResourceManager.GetString("InvoiceParser_NoPostalCodeFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InvoiceParser_NoSenderAddressFoundMessage() As String
            Get
                Return ResourceManager.GetString("InvoiceParser_NoSenderAddressFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lekkerland_NoSenderAddressLine() As String
            Get
                Return ResourceManager.GetString("Lekkerland_NoSenderAddressLine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_EmailAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_EmailAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_FaxNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_FaxNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_LineStructureUnknownMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_LineStructureUnknownMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_MoreThanOneVatMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_MoreThanOneVatMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_NetSumWrongMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_NetSumWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_PostcodeAndCityNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_PostcodeAndCityNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_ReadErrorMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_ReadErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_SearchStringDateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_SearchStringDateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_SearchStringSalesMissingMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_SearchStringSalesMissingMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_SearchStringVatNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_SearchStringVatNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_SenderAddressFormatNotExpectedMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_SenderAddressFormatNotExpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_SenderAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_SenderAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_StoreNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_StoreNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_TableLineNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_TableLineNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lieferando_TooManyDatesMessage() As String
            Get
                Return ResourceManager.GetString("Lieferando_TooManyDatesMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_AddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_AddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_AmountNoDecimalMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_AmountNoDecimalMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_ArticleDescriptionNoStringMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_ArticleDescriptionNoStringMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_BankAccountNoNoStringMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_BankAccountNoNoStringMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_ColumnNameUnknownMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_ColumnNameUnknownMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_DeliveryAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_DeliveryAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_DeliveryDateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_DeliveryDateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_GrossSumWrongMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_GrossSumWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_IBANAndVATIdNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_IBANAndVATIdNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_NotFourRowsMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_NotFourRowsMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_PaymentConditionsNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_PaymentConditionsNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_PostalAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_PostalAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_PostalCodeAndCityNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_PostalCodeAndCityNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_PostalCodeAndCityOfPostalAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_PostalCodeAndCityOfPostalAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_PostOfficeBoxNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_PostOfficeBoxNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_RowStoreNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_RowStoreNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_SenderAddressNameNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_SenderAddressNameNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_SenderAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_SenderAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_SenderAddressPostalCodeAndCityNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_SenderAddressPostalCodeAndCityNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_StoreNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_StoreNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_TablesDifferentMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_TablesDifferentMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_TelephoneNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_TelephoneNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_VATNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_VATNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_VoucherTypeUnknownMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_VoucherTypeUnknownMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MeyerQS_WebsiteNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("MeyerQS_WebsiteNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Nivona_NoSenderAddressLine() As String
            Get
                Return ResourceManager.GetString("Nivona_NoSenderAddressLine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_ArticleNumberNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_ArticleNumberNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_HeaderNotReadableMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_HeaderNotReadableMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_ItemsNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_ItemsNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_NoObjectsFoundMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_NoObjectsFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_NoPDFFoundMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_NoPDFFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_PDFNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_PDFNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_SenderAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_SenderAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_SumAmountsNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_SumAmountsNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_TaxRateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_TaxRateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_TooManyPDFFilesMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_TooManyPDFFilesMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenTrans_XMLNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("OpenTrans_XMLNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_AdressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_AdressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_CurrencyIdNotFoundMessage1() As String
            Get
                Return ResourceManager.GetString("Rentokil_CurrencyIdNotFoundMessage1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_NetAmountNotIntegerMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_NetAmountNotIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_PerformancePeriodNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_PerformancePeriodNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SearchStringPerformancePeriodNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SearchStringPerformancePeriodNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SearchStringSumAmountGrossNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SearchStringSumAmountGrossNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SearchStringTaxNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SearchStringTaxNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SenderAddressStructureWrongMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SenderAddressStructureWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SumAmountGrossNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SumAmountGrossNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SumAmountGrossWrongMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SumAmountGrossWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SumAmountNetNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SumAmountNetNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SumAmountNetWrongMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SumAmountNetWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SumAmountVatNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SumAmountVatNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_SumAmountVatWrongMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_SumAmountVatWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_TaxNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_TaxNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rentokil_VatAmountNotIntegerMessage() As String
            Get
                Return ResourceManager.GetString("Rentokil_VatAmountNotIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SoBo_NoSenderAddressLine() As String
            Get
                Return ResourceManager.GetString("SoBo_NoSenderAddressLine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_DeliveryAddressLinesNumberUnexpectedMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_DeliveryAddressLinesNumberUnexpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_GrossAmountNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_GrossAmountNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_InterruptionWhileLocatingAccountMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_InterruptionWhileLocatingAccountMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_InvoiceItemsNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_InvoiceItemsNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_MonthInvalidMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_MonthInvalidMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_PerformancePeriodTechnicallyIneptMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_PerformancePeriodTechnicallyIneptMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_SearchStringAccountNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_SearchStringAccountNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_SearchStringAmountsNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_SearchStringAmountsNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_SearchStringPartnerNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_SearchStringPartnerNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_SearchStringTELEKOMNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_SearchStringTELEKOMNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_SearchStringVatNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_SearchStringVatNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom_SenderAddressStructureUnexpectedMessage() As String
            Get
                Return ResourceManager.GetString("Telekom_SenderAddressStructureUnexpectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom2_InvoiceNumberNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom2_InvoiceNumberNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom2_SearchStringNameNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom2_SearchStringNameNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Telekom2_VatRateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("Telekom2_VatRateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TwoDirect_DeliveryDateNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("TwoDirect_DeliveryDateNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TwoDirect_InvoiceAddressWrongMessage() As String
            Get
                Return ResourceManager.GetString("TwoDirect_InvoiceAddressWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TwoDirect_PaymentConditionNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("TwoDirect_PaymentConditionNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TwoDirect_ReferenceNoNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("TwoDirect_ReferenceNoNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TwoDirect_SenderNameWrongMessage() As String
            Get
                Return ResourceManager.GetString("TwoDirect_SenderNameWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TwoDirect_VoucherTypeWrongMessage() As String
            Get
                Return ResourceManager.GetString("TwoDirect_VoucherTypeWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_ColumnTypeWrongMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_ColumnTypeWrongMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_GrossAmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_GrossAmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_InterpretationOfTableLineFailedMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_InterpretationOfTableLineFailedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_InvalidDateFormat() As String
            Get
                Return ResourceManager.GetString("VRPayment_InvalidDateFormat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_InvalidMonthNameMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_InvalidMonthNameMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_InvalidYearMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_InvalidYearMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_InvoiceAddressNotEnoughItemsMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_InvoiceAddressNotEnoughItemsMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_InvoiceItemLineTypeNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_InvoiceItemLineTypeNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_InvoiceItemsTableNotCorrectMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_InvoiceItemsTableNotCorrectMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_LastTerminalNotCorrectMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_LastTerminalNotCorrectMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_NetAmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_NetAmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_NetAmountNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_NetAmountNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_PerformancePeriodNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_PerformancePeriodNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_PeriodInvalidMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_PeriodInvalidMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_POSNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_POSNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_PostalAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_PostalAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_SearchStringGrossAmountNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_SearchStringGrossAmountNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_SearchStringInvoiceAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_SearchStringInvoiceAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_SearchStringSumNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_SearchStringSumNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_SearchStringVatNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_SearchStringVatNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_SenderAddressFormatChangedMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_SenderAddressFormatChangedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_SenderAddressNotEnoughItemsMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_SenderAddressNotEnoughItemsMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_SenderAddressNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_SenderAddressNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_SumTableNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_SumTableNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_TotalGrossAmountNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_TotalGrossAmountNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_VatAccountingErrorMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_VatAccountingErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_VatAmountNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_VatAmountNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_VatNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_VatNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_VatNotFoundOnLastPageMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_VatNotFoundOnLastPageMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VRPayment_VoucherTypeNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("VRPayment_VoucherTypeNotFoundMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ZUGFeRD_DeliveryDateNoDateMessage() As String
            Get
                Return ResourceManager.GetString("ZUGFeRD_DeliveryDateNoDateMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ZUGFeRD_EANNoIntegerMessage() As String
            Get
                Return ResourceManager.GetString("ZUGFeRD_EANNoIntegerMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ZUGFeRD_StringNoDateMessage() As String
            Get
                Return ResourceManager.GetString("ZUGFeRD_StringNoDateMessage", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
