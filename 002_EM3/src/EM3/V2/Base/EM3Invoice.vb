Namespace EM3.V2.Base
''' <summary>
''' Holds the enums that SumAmount uses together with the status and message constants.
''' </summary>
Public Class EM3Invoice

    'Invoice
    Public Enum InvoiceStatus
        ''' <summary>
        ''' Unknown is 0, the value of a status that was never set.
        ''' </summary>
        Unknown = 0
        Working = 1
        Complete = 2
        HasError = 3
        ' The program writes the status in other words too; they name these four values.
        ' 1: imported, creditor assigned or booked without error; 2: done (exported, in FIBU,
        ' set by hand); 3: booked with errors or not readable.
        Open = Working
        Warning = Working
        Erfasst = Working
        Pruefbeleg = Working
        Rated = Working
        No_Errors = Working
        booked = Working
        Finished = Complete
        Fertig = Complete
        exportiert = Complete
        exported = Complete
        bookingvoucherExported = Complete
        FibuExport = Complete
        in_FIBU = Complete
        [Error] = HasError
        ParsingError = HasError
        Rating_Required = HasError
        booked_err = HasError
    End Enum

    Public Enum InvoiceAmountChangingItemTypes
        None = 0
        Bonus = 1
        Discount = 2
        Rebate = 3
        OtherIncreasingItem = 4
        OtherDecreasingItem = 5
        ''' <summary>
        ''' An item whose amount is already part of the invoice total: it is not added to the
        ''' total and gets no booking of its own.
        ''' </summary>
        AmountInvisibleForVoucherTotal = 6
        InvoiceItem = AmountInvisibleForVoucherTotal
        Unknown = None
        DiscountIsForImport = Discount
        FreeChangeIsForImport = OtherIncreasingItem
        Customer_Other_Debit = OtherIncreasingItem
        Customer_Other_Credit = OtherDecreasingItem
    End Enum

    Public Enum SumAmountChangingItemTypes
        None = 0
        WithOutChangingPositionAmount = 1
        WithChangingPositionAmount = 2
        ' Per-rate sums of the items (a document sum with ItemType None is the one the rules read).
        SumAmount = None
        PositionRelevantItems = None
        NotSet = None
        All = None
        Undefined = None
        saci_None = None
        GOOD = None
        Charge = None
        Discount = None
        InvoiceTotals = None
        Invoice_Total = None
        ' The total without the amount changing items (tax rate -1), a total like Parser2Helper's NotSet row: the
        ' document package writers take rows of type 1 as tax lines.
        BasicSum = None
        ' The total with the amount changing items, the one the booking takes.
        SumAmountIncludingChangingItems = WithChangingPositionAmount
        DocumentAmountChangingItems = WithChangingPositionAmount
        Invoice = WithChangingPositionAmount
    End Enum

    ''' <summary>
    ''' UnKnown (0) is the unset value, and it is separate from None (7).
    ''' </summary>
    Public Enum SumAmountVATTypes
        UnKnown = 0
        VeryReduced = 1
        Reduced1 = 2
        Reduced2 = 3
        Normal = 4
        Intermediate = 5
        All = 6
        None = 7
        ' Amounts with a tax rate.
        Standard = Normal
        FullOrReduced = Normal
        FullTax = Normal
        SpecifiedVAT = Normal
        ALLGEMEINER_STEUERSATZ = Normal
        VatType_Taxable = Normal
        delivery = Normal
        notAllowedForNonUstBusiness = Normal
        ' Totals over all rates.
        AmountInternal = None
    End Enum

    Public Enum SumAmountLevels
        None = -1
        Belegsumme = 0
        Gruppensumme = 1
        ''' <summary>
        ''' The invoice sum of a v1 parser: the per-rate sums of its items plus the amount
        ''' changing items. It must differ from TotalSum, which the conversion treats apart.
        ''' </summary>
        InvoiceSum = 2
        ''' <summary>
        ''' Sums over single items or parts of the item list, below the group level.
        ''' </summary>
        Positionssumme = 3
        ' Document level.
        Document = Belegsumme
        Invoice = Belegsumme
        InvoiceLevel = Belegsumme
        Total = Belegsumme
        TotalSum = Belegsumme
        TotalNet = Belegsumme
        Voucher = Belegsumme
        Header = Belegsumme
        Root = Belegsumme
        All = Belegsumme
        PerWholeVoucher = Belegsumme
        sal_DocumentLevel = Belegsumme
        SumUpTo_Tax_level_Total = Belegsumme
        STANDARD = Belegsumme
        NetLevel = Belegsumme
        InvoiceDetail = Belegsumme
        Undefined = Belegsumme
        AllInvoiceItems = Belegsumme
        ' Group level.
        Group = Gruppensumme
        GroupLevel = Gruppensumme
        GroupSum = Gruppensumme
        GoodsGroup = Gruppensumme
        GoodGroup = Gruppensumme
        AmountGroup = Gruppensumme
        PerGoodsGroup = Gruppensumme
        TerminalGroup = Gruppensumme
        SubSum = Gruppensumme
        ' Item level.
        Item = Positionssumme
        Position = Positionssumme

    End Enum

    'VoucherFile
    Public Enum VoucherFileTypes
        None = -1
        OriginalFile = 0
        VoucherImage = 1
        InvoiceDataFile = 2
        OtherVoucherFile = 3
        InvoiceDataSet = 4
        LogFile = 5
        ExportFile = 6
        ' The parsers list two rows for the file they read: the first (original) and the second
        ' (the voucher image that is shown and exported); a ZIP parser the archive, the invoice
        ' file (PDF) as voucher image, and its data files (XML, ASC) and attachments.
        Original = OriginalFile
        VoucherOriginal = OriginalFile
        Voucher = OriginalFile
        Invoice = OriginalFile
        Document = OriginalFile
        Main = OriginalFile
        Meta = OriginalFile
        Belegbild = OriginalFile
        UnstructuredData = OriginalFile
        Tif = OriginalFile
        PDF = OriginalFile
        InvoicePdf = OriginalFile
        dtnRechnung = OriginalFile
        ZipPackage = OriginalFile
        ZipFile = OriginalFile
        Original_Part = VoucherImage
        SummaryPage = VoucherImage
        AdditionalPDF = VoucherImage
        ConcatenationMain = VoucherImage
        PrimaryContent = VoucherImage
        Attachment = VoucherImage
        ProcessedFile = VoucherImage
        StructuredData = VoucherImage
        DeliveryNote = VoucherImage
        Barcode = VoucherImage
        Visual = VoucherImage
        Visualization = VoucherImage
        Archive = VoucherImage
        TradeInvoice = VoucherImage
        Excel = VoucherImage
        ImageFile = VoucherImage
        Basic = VoucherImage
        Additional = VoucherImage
        Other = VoucherImage
        Appendix = VoucherImage
        ConvertedEM3Invoice = VoucherImage
        AccountingPdf = VoucherImage
        dtnAnlage = VoucherImage
        XMLFile = InvoiceDataFile
        PDFFile = VoucherImage
        InvoiceFile = VoucherImage
        DataFile = InvoiceDataFile
        AttachmentFile = OtherVoucherFile
    End Enum

    ''' <summary>
    ''' The level a booking rule works on (the same values as the program's BookingLevels).
    ''' </summary>
    Public Enum BookingLevels
        None = 0
        [All] = 10
        Belegebene = 20
        Gruppenebene = 30
        Positionsebene = 40
        Kontierposten = 50
    End Enum

    Public Enum RuleOriginTypes
        [Global] = 0
    End Enum

    ''' <summary>
    ''' Field names a parser lists as its mappings, as the EM3MappingType they stand for.
    ''' </summary>
    Public Enum Mappings
        InvoiceNumber = EM3MappingType.ZUSA_InvoiceNo
        InvoiceDate = EM3MappingType.ZUSA_InvoiceDate
        InvoiceType = EM3MappingType.ZUSA_VoucherTypeId
        InvoiceTotalAmount = EM3MappingType.ZUSA_Gross
        InvoiceCurrency = EM3MappingType.ZUSA_CurrencyId
        PerformancePeriod = EM3MappingType.ZUSA_PerformancePeriod
        StoreNumber = EM3MappingType.ZUSA_StoreNo
        SenderVatId = EM3MappingType.SenderAddress_VatId
        SenderAdditionalAddressInfo = EM3MappingType.SenderAddress_AdditionalName
        InvoiceRecipientVATIDNumber = EM3MappingType.DeliveryAddress_VatId
        InvoicePositionArticleDescription = EM3MappingType.InvoiceItem_ArticleDescription
        InvoicePositionQuantity = EM3MappingType.InvoiceItem_Quantity
        InvoicePositionPriceNet = EM3MappingType.InvoiceItem_UnitPriceNet
        InvoicePositionTaxRate = EM3MappingType.InvoiceItem_TaxRate
        InvoicePositionTotalAmount = EM3MappingType.InvoiceItem_TotalPriceNet
        PerformancePeriodFrom = EM3MappingType.PerformancePeriodFrom
        PerformancePeriodTo = EM3MappingType.PerformancePeriodTo
        InvoiceTotalAmountVAT = EM3MappingType.InvoiceTotalAmountVAT
        InvoicePositionTaxAmount = EM3MappingType.InvoicePositionTaxAmount
        SAPCostCenter = EM3MappingType.SAPCostCenter
        SenderIBAN = EM3MappingType.SenderIBAN
    End Enum

    ''' <summary>
    ''' Public Const values are copied into calling assemblies at compile time, so rebuild every
    ''' project that uses one after changing it.
    ''' </summary>
    Public Const INVOICETYPEUNKNOWN As Integer = 0      'Rechnungsart: noch unklar
    ''' <summary>
    ''' The two unknown markers differ, 0 here and -1 there, so compare against these constants and
    ''' not against a literal.
    ''' </summary>
    Public Const CREDITORIDUNKNOWN As Integer = -1      'Kreditor: noch kein Kreditor zugeordnet

    Public Const UNKNOWNINVOICE As String = "Das Rechnungsformat konnte nicht erkannt werden."

    'Anmerkungen und Fehlermeldungen, die im Grid angezeigt werden
    Public Const IMPORTED As String = "wurde importiert."            'Rechnungs-Datei wurde importiert.
    Public Const NOTMATCHEDCREDITOR As String = "wurde noch keinem Kreditor zugeordnet."
    Public Const MATCHEDCREDITOR As String = "wurde einem Kreditor zugeordnet."        'Kreditor wurde zugeordnet.
    Public Const NOTBOOKED As String = "wurde noch nicht verbucht."
    Public Const BOOKEDCORRECT As String = "wurde korrekt verbucht."
    Public Const BOOKEDWITHERROR As String = "wurde verbucht, ist aber fehlerhaft."    'Buchungssätze korrekt, aber VAT-Summe weicht ab. 
    Public Const NOTEXPORTED As String = "wurde noch nicht exportiert."
    Public Const EXPORTED As String = "wurde exportiert."
    Public Const NOTINFIBU As String = "wurde noch nicht in die FIBU eingespielt."
    Public Const COMPLETE As String = "wurde in die FIBU eingespielt."    'Status wird beim Einspielen gesetzt
    Public Const DUPLICATE As String = "DUPLIKAT: Der Beleg befindet sich mehrfach in der EM3."


End Class
End Namespace
