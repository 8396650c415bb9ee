' Converts one parsed invoice into rows of a typed invoice DataSet. Derived classes supply the raw
' pieces through the MustOverride getters, and ConvertCurrentInvoice turns them into a head row in
' tabZUSA plus child rows for voucher files, performance periods, addresses, items or account
' assignments, amount-changing items and sums, all linked by the head row's InvoiceID. The order
' of the steps matters: the head row must exist first to supply that ID, and the detail step fills
' _splittingItems, which the amount-changing step uses to split surcharges without a tax rate
' across tax rates. The sum step then reads the amount-changing rows written before it. Init must
' run before each conversion so that _splittingItems is a fresh empty list, and validation
' failures throw ApplicationException with a resource message, leaving the rows added so far in
' InvoiceData.
Imports System.Collections.Generic
Imports System.Linq
Imports EM3.V2.Base
Imports EM3.V2.Base.Extensions
Imports Ixnovia.Math

Partial Public MustInherit Class InvoiceParser
    Implements IInvoiceParser

    ''' <summary>
    ''' Holds every invoice item or account assignment of the current invoice as amount and tax rate
    ''' pairs, and stays Nothing until Init runs. ConvertInvoiceItems and ConvertAccountAssignments
    ''' add to it and throw if it already holds entries, and ConvertInvoiceAmountChangingItems reads
    ''' it to split a surcharge whose tax rate is -1.
    ''' </summary>
    Private _splittingItems As List(Of IAmountAndTaxRate) = Nothing

#Region "Abstract Methods"

    ''' <summary>
    ''' Each returned voucher file becomes one tabVoucherFiles row linked to the head row; Nothing
    ''' or an empty list adds no rows.
    ''' </summary>
    Protected MustOverride Function GetVoucherFiles() As List(Of VoucherFile)
    ''' <summary>
    ''' Feeds every field of the head row that is not fixed; AdditionalStatusInfo must not be
    ''' Nothing, since it is trimmed before the blank check.
    ''' </summary>
    Protected MustOverride Function GetHeadInformation() As HeadInformation
    ''' <summary>
    ''' Each period becomes one tabPerformancePeriod row; Nothing or an empty list is accepted and
    ''' writes nothing.
    ''' </summary>
    Protected MustOverride Function GetPerformancePeriod() As List(Of PerformancePeriod)
    ''' <summary>
    ''' Billing addresses are written first, before delivery and sender addresses, and may be
    ''' Nothing or empty.
    ''' </summary>
    Protected MustOverride Function GetBillingAddresses() As List(Of ParserAddress) 'Abrechnungsaddresse, e.g. SH-Gültigkeit
    Protected MustOverride Function GetDeliveryAddresses() As List(Of ParserAddress) 'Lieferadresse
    ''' <summary>
    ''' Must return at least one address unless the invoice type name is "unbekannt"; for that type
    ''' the sender addresses are never written, even when some are returned.
    ''' </summary>
    Protected MustOverride Function GetSenderAddresses() As List(Of ParserAddress) 'Absender-/Rechnungssteller-Adresse
    Protected MustOverride Function GetTotalGrossAmount() As Decimal
    ''' <summary>
    ''' Entries with a tax rate other than -1 are converted at that rate, while -1 makes the amount
    ''' be spread over the tax rates of the current items.
    ''' </summary>
    Protected MustOverride Function GetInvoiceAmountChangingItems() As List(Of ParserAmountChangingItem)
    ''' <summary>
    ''' Must contain at least one entry of level TotalSum, with no two TotalSum entries sharing a
    ''' No, unless the invoice type name is "unbekannt".
    ''' </summary>
    Protected MustOverride Function GetSumAmounts() As List(Of ParserSumAmount)

    ''' <summary>
    ''' Returns DateTime.MinValue unless a derived parser overrides it.
    ''' </summary>
    Protected Overridable ReadOnly Property ValidFrom As DateTime Implements IInvoiceParser.ValidFrom
        Get
            Return DateTime.MinValue
        End Get
    End Property

#End Region

#Region "Check and Init"

    ''' <summary>
    ''' Resets the per-invoice state; an override must still leave _splittingItems as a new empty
    ''' list, because the detail conversion calls Add on it and refuses a list that already has
    ''' entries.
    ''' </summary>
    Protected Overridable Sub Init(currentFilename As String)
        _splittingItems = New List(Of IAmountAndTaxRate)
    End Sub

#End Region

#Region "Conversion"

    ''' <summary>
    ''' Runs the conversion steps in a fixed order: the head row comes first because every later
    ''' step links its rows through zusaRow.InvoiceID, details come before amount-changing items
    ''' because those read _splittingItems, and sums come last because they add up the
    ''' amount-changing rows already in the table.
    ''' </summary>
    Protected Function ConvertCurrentInvoice() As ConversionResult
        'ZUSA
        Dim zusaRow As InvoiceDataSet.tabZUSARow = ConvertZUSAInformation()

        'PerformancePeriod
        ConvertPerformancePeriod(zusaRow)

        'Addresses
        ConvertAddresses(zusaRow)

        'Details
        Dim itemCount As Integer = ConvertDetails(zusaRow)

        'Amount Changing Items
        ConvertInvoiceAmountChangingItems(zusaRow)

        'SumAmounts
        ConvertSum(zusaRow)

        ' TotalAmountEUR is read after ConvertSum, which sets TotalInvoiceAmount only for a
        ' TotalSum entry with No 0; without one it keeps the 0 written with the head row.
        Return New ConversionResult() With {.Ids = New List(Of Integer) From {zusaRow.InvoiceID}, 'neue Id
                                            .CountInvoices = 1, 'ich gehe nur von einer Rechnung pro Datei bzw. Mal aus
                                            .CountItems = itemCount,
                                            .TotalAmountEUR = zusaRow.TotalInvoiceAmount}
    End Function

#Region "ConvertInvoiceHead"

    ''' <summary>
    ''' Builds and adds the single head row from GetHeadInformation, then adds one voucher file row
    ''' per returned file, and returns the head row so the later steps can link to its InvoiceID.
    ''' </summary>
    Private Function ConvertZUSAInformation() As InvoiceDataSet.tabZUSARow
        Dim retValue As Integer = -1

        Dim headInfo As HeadInformation = GetHeadInformation()

        Dim statusInfo As String = Nothing

        ' With VoucherTypeID 1 this gives "Die Gutschrift wurde importiert."; a non-blank
        ' AdditionalStatusInfo is placed on its own line above that text.
        statusInfo = "Die " & GetVoucherNameByID(headInfo.VoucherTypeID) & " wurde importiert."
        If headInfo.AdditionalStatusInfo.Trim() <> "" Then
            statusInfo = headInfo.AdditionalStatusInfo & vbNewLine & statusInfo
        End If

        ' Fields without a source in the head information start as fixed defaults: -1 for
        ' CreditorID and MandateID, empty strings, False flags and a TotalInvoiceAmount of 0 that
        ' ConvertSum may later overwrite.
        Dim zusaRow As InvoiceDataSet.tabZUSARow = InvoiceData.tabZUSA.NewtabZUSARow()
        With zusaRow
            .InvoiceGUID = Guid.NewGuid.ToString()
            .InvoiceTypeIxnoviaID = InvoiceTypeId                                'Rechnungstyp
            .CreditorID = -1                                                    'Creditor (SH)
            .MandateID = -1                                                     'Vertrag (SH)
            .Status = CInt(headInfo.Status)                                     'Einleserdetails (SH)
            .StatusInfo = statusInfo
            .ImportDate = Now                                                   'Einleserdatum (SH)
            .ExportDate = Nothing                                               'Exportdatum (SH)
            .BookingPeriod = Nothing                                            'Buchungsperiode (SH)
            .FibuEntryDate = Nothing                                            'Fibu-Eingabedatum (SH)
            .Comment = ""                                                       'Bemerkung (SH/IH/IP)
            .TotalInvoiceAmount = 0                                             'Rechnungsbetrag (SH)
            .StoreNo = headInfo.StoreNo                                         'Storenummer
            .InvoiceNo = headInfo.InvoiceNo                                     'Rechnungsnummer (SH)
            .InvoiceDate = headInfo.InvoiceDate                                 'Rechnungsdatum (SH)
            .CurrencyID = CInt(headInfo.CurrencyID)                             'Währung (IH)
            .PaymentCondition = headInfo.PaymentCondition                       'Kondition (SH)
            .Language = headInfo.Language                                       'Sprache (SH)
            .VoucherTypeID = headInfo.VoucherTypeID                             'Belegtyp
            .Reference = headInfo.Reference                                     'Verwendungszweck (IH)
            .PaymentMethodID = CInt(headInfo.PaymentMethodID)                   'Zahlart (IH)
            .ArchivePath = ""                                                   'Archivierungspfad (SH)
            .KeepInView = False                                                 'Merken (SH/IH/IP)
            .MarkInvoice = False                                                'Markieren (SH/IH/IP)
            .IsPayable = False                                                  'Zahlbar-Flag (SH/IH/IP)
            .CreditorName = ""                                                  'Namens-Creditor (SH)
            .VoucherPath = ""
        End With
        ' AcceptChanges right after adding marks the row as Unchanged, which each converter here
        ' does for every row it adds.
        InvoiceData.tabZUSA.Rows.Add(zusaRow)
        zusaRow.AcceptChanges()

        ' The ID is taken only after the row is in the table, and every voucher file row below is
        ' tied to it.
        retValue = zusaRow.InvoiceID

        Dim voucherFiles As List(Of VoucherFile) = GetVoucherFiles()
        If voucherFiles IsNot Nothing AndAlso voucherFiles.Count > 0 Then
            For Each cSummary As VoucherFile In voucherFiles
                Dim voucherFilesRow = InvoiceData.tabVoucherFiles.NewtabVoucherFilesRow
                voucherFilesRow.InvoiceID = retValue
                voucherFilesRow.VoucherFileType = CInt(cSummary.VoucherFileType)
                voucherFilesRow.VoucherFileName = cSummary.VoucherFileName
                InvoiceData.tabVoucherFiles.Rows.Add(voucherFilesRow)
                voucherFilesRow.AcceptChanges()
            Next
        End If
        Return zusaRow
    End Function

    ''' <summary>
    ''' Maps 0, 1 and 2 to their German document names; any other ID falls back to "Datei", so the
    ''' status text still reads as a full sentence.
    ''' </summary>
    Private Shared Function GetVoucherNameByID(voucherTypeID As Integer) As String
        Dim retValue As String = "Datei"

        Select Case voucherTypeID
            Case 0 'Invoice
                retValue = "Rechnung"
            Case 1 'CreditNote
                retValue = "Gutschrift"
            Case 2 'Invoice Correction
                retValue = "Rechnungskorrektur"
        End Select

        Return retValue
    End Function

#End Region

#Region "ConvertPerformancePeriod"

    ''' <summary>
    ''' Writes one row per returned period, linked to the head row; an empty or missing list leaves
    ''' the table unchanged.
    ''' </summary>
    Private Sub ConvertPerformancePeriod(zusaRow As InvoiceDataSet.tabZUSARow)
        Dim performancePeriods As List(Of PerformancePeriod) = GetPerformancePeriod()
        If performancePeriods IsNot Nothing AndAlso performancePeriods.Count > 0 Then
            For Each cPeriod As PerformancePeriod In performancePeriods
                Dim performancePeriodRow As InvoiceDataSet.tabPerformancePeriodRow = InvoiceData.tabPerformancePeriod.NewtabPerformancePeriodRow
                performancePeriodRow.InvoiceID = zusaRow.InvoiceID
                performancePeriodRow.DeliveryDateFrom = cPeriod.DeliveryDateFrom
                performancePeriodRow.DeliveryDateTo = cPeriod.DeliveryDateTo
                ' Removes a midnight time part so that a period text holding date and time keeps
                ' only the date.
                performancePeriodRow.PerformancePeriod = cPeriod.PerformancePeriodText.Replace(" 00:00:00", "")
                InvoiceData.tabPerformancePeriod.Rows.Add(performancePeriodRow)
                performancePeriodRow.AcceptChanges()
            Next
        End If
    End Sub

#End Region

#Region "ConvertAdresses"

    ''' <summary>
    ''' Gathers billing, delivery and sender addresses in that order into one list and writes one
    ''' tabAddresses row per entry, so the rows keep that order.
    ''' </summary>
    Private Sub ConvertAddresses(zusaRow As InvoiceDataSet.tabZUSARow)
        'Zahlungsweg-Adressen
        Dim addressInfoList As New List(Of ParserAddress)

        'Abrechnungsadresse
        Dim addrBilling As List(Of ParserAddress) = GetBillingAddresses()
        If addrBilling IsNot Nothing AndAlso addrBilling.Count > 0 Then
            addressInfoList.AddRange(addrBilling)
        End If

        'Lieferadresse(n)
        Dim addrDelivery As List(Of ParserAddress) = GetDeliveryAddresses()
        If addrDelivery IsNot Nothing AndAlso addrDelivery.Count > 0 Then
            addressInfoList.AddRange(addrDelivery)
        End If

        'Absenderadresse(n)
        Dim addrSender As List(Of ParserAddress) = GetSenderAddresses()
        ' The check compares the lower-cased type name, so any casing of "unbekannt" skips both
        ' the sender requirement and the sender rows.
        If InvoiceTypeName.ToLower() <> "unbekannt" Then
            If addrSender Is Nothing OrElse addrSender.Count = 0 Then
                Throw New ApplicationException(My.Resources.Resources.InvoiceParser_NoSenderAddressFoundMessage)
            Else
                addressInfoList.AddRange(addrSender)
            End If
        End If

        ' Every text field except TelephoneNo is trimmed, so none of these fields may be Nothing.
        For Each cAdressInfo As ParserAddress In addressInfoList
            Dim addressesRow As InvoiceDataSet.tabAddressesRow = InvoiceData.tabAddresses.NewtabAddressesRow
            addressesRow.InvoiceID = zusaRow.InvoiceID
            addressesRow.AddressTypeID = cAdressInfo.AddressTypeID
            addressesRow.AddressName = cAdressInfo.AddressName.Trim
            addressesRow.AdditionalAddressName = cAdressInfo.AdditionalAddressName.Trim
            addressesRow.Address = cAdressInfo.Address.Trim
            addressesRow.Mailbox = cAdressInfo.Mailbox.Trim
            addressesRow.PostalCode = cAdressInfo.PostalCode.Trim
            addressesRow.City = cAdressInfo.City.Trim
            addressesRow.TelephoneNo = cAdressInfo.TelephoneNo
            addressesRow.IBAN = cAdressInfo.IBAN.Trim
            addressesRow.EMailAddress = cAdressInfo.Email.Trim
            addressesRow.Website = cAdressInfo.Website.Trim
            addressesRow.GUID = cAdressInfo.GUID.Trim
            addressesRow.Taxnumber = cAdressInfo.TaxNumber.Trim
            addressesRow.VATID = cAdressInfo.VATID.Trim
            ' CreditorNo and ShortName have no source in the parsed address and start as -1 and an
            ' empty string.
            addressesRow.CreditorNo = -1
            addressesRow.ShortName = ""

            InvoiceData.tabAddresses.Rows.Add(addressesRow)
            addressesRow.AcceptChanges()
        Next cAdressInfo

    End Sub

#End Region


#Region "ConvertDetails"

    ''' <summary>
    ''' Keeps the list fetched by ConvertDetails, so it stays available to derived classes after the
    ''' conversion.
    ''' </summary>
    Protected Property InvoiceItems As List(Of ParserInvoiceItem)

    ''' <summary>
    ''' Keeps the account assignments fetched by ConvertDetails for the same purpose as
    ''' InvoiceItems.
    ''' </summary>
    Protected Property AccountAssignments As List(Of AccountAssignment)

    ''' <summary>
    ''' Returns the number of converted detail rows for ConversionResult.CountItems; when both lists
    ''' hold entries the assignment count would replace the item count, but
    ''' ConvertAccountAssignments then throws because ConvertInvoiceItems has already filled
    ''' _splittingItems.
    ''' </summary>
    Private Function ConvertDetails(zusaRow As InvoiceDataSet.tabZUSARow) As Integer
        Dim retValue As Integer = 0

        InvoiceItems = GetInvoiceItems()
        If InvoiceItems IsNot Nothing AndAlso InvoiceItems.Count > 0 Then
            ConvertInvoiceItems(zusaRow, InvoiceItems)
            retValue = InvoiceItems.Count
        End If

        AccountAssignments = GetAccountAssignments()
        If AccountAssignments IsNot Nothing AndAlso AccountAssignments.Count > 0 Then
            ConvertAccountAssignments(zusaRow, AccountAssignments)
            retValue = AccountAssignments.Count
        End If

        Return retValue
    End Function

    ''' <summary>
    ''' Returns False without writing anything for an empty or missing list; otherwise writes one
    ''' item row per entry plus its article number rows, and records each item in _splittingItems.
    ''' </summary>
    Private Function ConvertInvoiceItems(zusaRow As InvoiceDataSet.tabZUSARow, invoiceItems As List(Of ParserInvoiceItem)) As Boolean
        Dim retValue As Boolean = True

        If invoiceItems Is Nothing OrElse invoiceItems.Count = 0 Then
            retValue = False
        End If

        If retValue Then
            ' A non-empty list here means items of an earlier conversion were never cleared by
            ' Init, and mixing them in would distort the later tax rate split.
            If _splittingItems IsNot Nothing AndAlso _splittingItems.Count > 0 Then
                Throw New ApplicationException(My.Resources.Resources.General_ItemsListNotEmptyMessage)
            End If

            Dim currentStoreNo = ""

            ' The head store number is only derived from the items when the head information gave
            ' none; the first item's store number is the candidate.
            If zusaRow.StoreNo = "" Then
                currentStoreNo = invoiceItems(0).InvoiceItemStoreNo
            End If

            For Each cItem As ParserInvoiceItem In invoiceItems

                ' Once one item differs from the candidate, the candidate becomes empty and stays
                ' empty, because the check requires a non-empty candidate: items with A, A set the
                ' head to A, while A, B leave it empty.
                If zusaRow.StoreNo = "" AndAlso currentStoreNo <> "" AndAlso cItem.InvoiceItemStoreNo <> currentStoreNo Then
                    currentStoreNo = ""
                End If

                ' Each item counts for the later split of surcharges by its Amount and TaxRate
                ' through the IAmountAndTaxRate interface.
                _splittingItems.Add(cItem)

                Dim invoiceItemsRow As InvoiceDataSet.tabInvoiceItemsRow = InvoiceData.tabInvoiceItems.NewtabInvoiceItemsRow
                invoiceItemsRow.InvoiceID = zusaRow.InvoiceID
                invoiceItemsRow.PositionNo = cItem.PositionNo
                invoiceItemsRow.GroupDescription = cItem.GroupDescription
                invoiceItemsRow.GoodsGroup = cItem.GoodsGroup
                invoiceItemsRow.ArticleGroup = cItem.ArticleGroup
                invoiceItemsRow.ArticleDescription = cItem.ArticleDescription
                invoiceItemsRow.AdditionalArticleDescription = cItem.AdditionalArticleDescription
                invoiceItemsRow.EAN = cItem.EAN
                invoiceItemsRow.Quantity = cItem.Quantity
                invoiceItemsRow.PriceUnit = cItem.PriceUnit
                invoiceItemsRow.InvoiceItemTaxRate = cItem.TaxRate
                invoiceItemsRow.Discount = cItem.Discount
                invoiceItemsRow.UnitPriceNet = cItem.UnitPriceNet
                invoiceItemsRow.TotalPriceNet = cItem.NetAmount
                invoiceItemsRow.TotalPriceGross = cItem.GrossAmount
                invoiceItemsRow.OrderNo = cItem.OrderNo
                invoiceItemsRow.DeliveryDate = cItem.DeliveryDate
                invoiceItemsRow.ShippingOrderNo = cItem.ShippingOrderNo
                invoiceItemsRow.InvoiceItemStoreNo = cItem.InvoiceItemStoreNo
                InvoiceData.tabInvoiceItems.Rows.Add(invoiceItemsRow)
                invoiceItemsRow.AcceptChanges()

                ' Article number rows link to the item row's InvoiceItemID, read after the item
                ' row has been added; an item whose ArticleNumbers is Nothing gets none.
                If cItem.ArticleNumbers IsNot Nothing Then
                    For Each cArticleNumber As ArticleNumber In cItem.ArticleNumbers
                        Dim articleNoRow As InvoiceDataSet.tabArticleNumbersRow = InvoiceData.tabArticleNumbers.NewtabArticleNumbersRow
                        articleNoRow.InvoiceItemID = invoiceItemsRow.InvoiceItemID
                        articleNoRow.ArticleNumberTypeID = cArticleNumber.ArticleNumberTypeID
                        articleNoRow.ArticleNo = cArticleNumber.ArticleNo
                        InvoiceData.tabArticleNumbers.Rows.Add(articleNoRow)
                        articleNoRow.AcceptChanges()
                    Next
                End If
            Next

            ' Only written when the head had no store number and all items agreed on a non-empty
            ' one.
            If currentStoreNo <> "" Then
                zusaRow.StoreNo = currentStoreNo
            End If
        End If

        Return retValue
    End Function

    ''' <summary>
    ''' Same contract as ConvertInvoiceItems for account assignments: False for an empty list, an
    ''' exception if _splittingItems already has entries, and otherwise one row per assignment, each
    ''' recorded for the surcharge split.
    ''' </summary>
    Private Function ConvertAccountAssignments(zusaRow As InvoiceDataSet.tabZUSARow, accountAssignments As List(Of AccountAssignment)) As Boolean
        Dim retValue As Boolean = True

        If accountAssignments Is Nothing OrElse accountAssignments.Count = 0 Then
            retValue = False
        End If

        If retValue Then
            If _splittingItems IsNot Nothing AndAlso _splittingItems.Count > 0 Then
                Throw New ApplicationException(My.Resources.Resources.General_ItemsListNotEmptyMessage)
            End If

            For Each cAccountAssignment As AccountAssignment In accountAssignments

                _splittingItems.Add(cAccountAssignment)

                Dim accountAssignmentsRow = InvoiceData.tabAccountAssignments.NewtabAccountAssignmentsRow
                accountAssignmentsRow.InvoiceID = zusaRow.InvoiceID
                accountAssignmentsRow.ImportLine = cAccountAssignment.ImportLine
                accountAssignmentsRow.AmountGroup = cAccountAssignment.AmountGroup
                accountAssignmentsRow.GoodsDescription = cAccountAssignment.GoodsDescription
                accountAssignmentsRow.AccountNo = cAccountAssignment.AccountNo
                accountAssignmentsRow.BookingKey = cAccountAssignment.BookingKey
                accountAssignmentsRow.AccountAssignmentTaxRate = cAccountAssignment.TaxRate
                ' Every assignment row gets the Taxable18Or20 VAT type whatever its TaxRate holds;
                ' the rate itself is stored in AccountAssignmentTaxRate.
                accountAssignmentsRow.AccountAssignmentVATType = VATTypeEnum.Taxable18Or20
                accountAssignmentsRow.AmountNet = cAccountAssignment.NetAmount
                accountAssignmentsRow.AmountVAT = cAccountAssignment.VatAmount
                accountAssignmentsRow.AmountGross = cAccountAssignment.GrossAmount
                accountAssignmentsRow.GoodsTotalNet = cAccountAssignment.GoodsTotalNet
                InvoiceData.tabAccountAssignments.Rows.Add(accountAssignmentsRow)
                accountAssignmentsRow.AcceptChanges()
            Next
        End If

        Return retValue
    End Function

#End Region

#Region "ConvertAmountChangingItems"

    ''' <summary>
    ''' For each amount-changing item, writes either one row at its given tax rate or, for tax rate
    ''' -1, one row per tax rate found among the current items, and then always a totals row with
    ''' tax rate -1 and NullRate VAT type. ConvertSum later adds up exactly those NullRate totals
    ''' rows.
    ''' </summary>
    Private Sub ConvertInvoiceAmountChangingItems(zusaRow As InvoiceDataSet.tabZUSARow)
        Dim addInvoiceAmountChangingItemToEveryItem As Boolean = True

        Dim amountChangingItems As List(Of ParserAmountChangingItem) = GetInvoiceAmountChangingItems()
        If amountChangingItems IsNot Nothing AndAlso amountChangingItems.Count > 0 Then
            For Each cSummary In amountChangingItems
                Dim invoiceAmountNet As Decimal = 0
                Dim invoiceAmountVAT As Decimal = 0
                Dim invoiceAmountGross As Decimal = 0
                ' The given amount fills either the gross or the net side; the other side and the
                ' VAT are derived below, or summed up from the split rows.
                If cSummary.IsGrossAmount Then
                    invoiceAmountGross = cSummary.Amount
                Else
                    invoiceAmountNet = cSummary.Amount
                End If

                ' A real tax rate derives the other side rounded to two places away from zero,
                ' with VAT as the difference: gross 119.00 at 19 gives net 100.00 and VAT 19.00,
                ' gross 10.00 at 19 gives 8.4033… and so net 8.40 and VAT 1.60, and net 10.00 at 7
                ' gives gross 10.70 and VAT 0.70.
                If cSummary.TaxRate <> -1 Then
                    Select Case cSummary.IsGrossAmount
                        Case True
                            invoiceAmountNet = Math.Round(invoiceAmountGross / (1 + (cSummary.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)
                            invoiceAmountVAT = invoiceAmountGross - invoiceAmountNet
                        Case False
                            invoiceAmountGross = Math.Round(invoiceAmountNet * (1 + (cSummary.TaxRate / 100)), 2, MidpointRounding.AwayFromZero)
                            invoiceAmountVAT = invoiceAmountGross - invoiceAmountNet
                    End Select

                    Dim invoiceAmountChangingItemsRow = InvoiceData.tabInvoiceAmountChangingItems.NewtabInvoiceAmountChangingItemsRow
                    invoiceAmountChangingItemsRow.InvoiceID = zusaRow.InvoiceID
                    invoiceAmountChangingItemsRow.InvoiceAmountChangingItemName = cSummary.Name
                    invoiceAmountChangingItemsRow.InvoiceAmountChangingItemType = cSummary.InvoiceAmountChangingItemType
                    invoiceAmountChangingItemsRow.InvoiceAmountChangingItemTaxRate = cSummary.TaxRate
                    invoiceAmountChangingItemsRow.InvoiceAmountChangingItemVATType = VATTypeEnum.Taxable18Or20
                    invoiceAmountChangingItemsRow.InvoiceAmountChangingItemAmountNet = invoiceAmountNet
                    invoiceAmountChangingItemsRow.InvoiceAmountChangingItemAmountVAT = invoiceAmountVAT
                    invoiceAmountChangingItemsRow.InvoiceAmountChangingItemAmountGross = invoiceAmountGross
                    InvoiceData.tabInvoiceAmountChangingItems.Rows.Add(invoiceAmountChangingItemsRow)
                    invoiceAmountChangingItemsRow.AcceptChanges()
                Else
                    'Bei "nicht gesplittetem" Servicegebühr (models V1 and V2):

                    If _splittingItems IsNot Nothing AndAlso _splittingItems.Count > 0 Then
                        ' Tax rate -1 means the amount has no rate of its own; with no recorded
                        ' items, nothing is split, so a net amount keeps a gross of 0 and triggers
                        ' the exception below.
                        Dim itemsNotSplitted = _splittingItems.Where(Function(currentItem) currentItem.Amount = 0).Count
                        Dim countItemsTotal = _splittingItems.Count

                        'Hole alle (gesplitteten) Hauptmehrwertsteuersätze inklusive dem jeweiligen ungerundeten Netto- und Bruttowert
                        Dim vatRateWithRoundedNet As Dictionary(Of Decimal, Decimal) = Mathfunctions.AllocateAncillaryServiceAmount(_splittingItems.Select(Function(e) New InvoiceItemAmount(e.Amount, 0, e.TaxRate)).ToList, cSummary.Amount, 0).ToDictionary(Function(e) e.VATPercentage, Function(e) e.GrossAmount)
                        ' The allocation receives each item's amount and tax rate together with
                        ' the surcharge amount, and its results are keyed by VATPercentage;
                        ' ToDictionary throws if two results share a rate.
                        For Each kvCurrentValues In vatRateWithRoundedNet

                            Dim invoiceAmountNetTemp As Decimal = 0
                            Dim invoiceAmountVatTemp As Decimal = 0
                            Dim invoiceAmountGrossTemp As Decimal = 0

                            ' Each allocated value is taken as gross when the surcharge is gross
                            ' and as net otherwise. If a gross 10.00 were allocated as 6.00 at 19
                            ' and 4.00 at 7, the rows would get net 5.04 and VAT 0.96, then net
                            ' 3.74 and VAT 0.26, giving totals of net 8.78, VAT 1.22 and gross
                            ' 10.00.
                            Select Case cSummary.IsGrossAmount
                                Case True
                                    invoiceAmountGrossTemp = kvCurrentValues.Value
                                    invoiceAmountNetTemp = Math.Round(invoiceAmountGrossTemp / (1 + (kvCurrentValues.Key / 100)), 2, MidpointRounding.AwayFromZero)
                                    invoiceAmountVatTemp = invoiceAmountGrossTemp - invoiceAmountNetTemp

                                    ' Only net and VAT are summed here, because the gross total
                                    ' already holds the original surcharge amount.
                                    invoiceAmountNet += invoiceAmountNetTemp
                                    invoiceAmountVAT += invoiceAmountVatTemp
                                Case False
                                    invoiceAmountNetTemp = kvCurrentValues.Value
                                    invoiceAmountGrossTemp = Math.Round(invoiceAmountNetTemp * (1 + (kvCurrentValues.Key / 100)), 2, MidpointRounding.AwayFromZero)
                                    invoiceAmountVatTemp = invoiceAmountGrossTemp - invoiceAmountNetTemp

                                    ' In the net case the net total keeps the original amount, and
                                    ' gross and VAT are summed from the per-rate rows.
                                    invoiceAmountGross += invoiceAmountGrossTemp
                                    invoiceAmountVAT += invoiceAmountVatTemp
                            End Select

                            Dim invoiceAmountChangingItemsRow = InvoiceData.tabInvoiceAmountChangingItems.NewtabInvoiceAmountChangingItemsRow
                            invoiceAmountChangingItemsRow.InvoiceID = zusaRow.InvoiceID
                            invoiceAmountChangingItemsRow.InvoiceAmountChangingItemName = cSummary.Name
                            invoiceAmountChangingItemsRow.InvoiceAmountChangingItemType = cSummary.InvoiceAmountChangingItemType
                            ' The per-rate rows carry the Taxable18Or20 VAT type, which keeps them
                            ' out of the NullRate totals that ConvertSum adds up, so a split
                            ' surcharge is counted only once.
                            invoiceAmountChangingItemsRow.InvoiceAmountChangingItemTaxRate = kvCurrentValues.Key
                            invoiceAmountChangingItemsRow.InvoiceAmountChangingItemVATType = VATTypeEnum.Taxable18Or20
                            invoiceAmountChangingItemsRow.InvoiceAmountChangingItemAmountNet = invoiceAmountNetTemp
                            invoiceAmountChangingItemsRow.InvoiceAmountChangingItemAmountVAT = invoiceAmountVatTemp
                            invoiceAmountChangingItemsRow.InvoiceAmountChangingItemAmountGross = invoiceAmountGrossTemp
                            InvoiceData.tabInvoiceAmountChangingItems.Rows.Add(invoiceAmountChangingItemsRow)
                            invoiceAmountChangingItemsRow.AcceptChanges()
                        Next
                    End If
                End If

                ' Stops the conversion when a surcharge ends up without a gross amount, for
                ' example an amount of 0 or a net amount with tax rate -1 and no items to split
                ' over.
                If invoiceAmountGross = 0 Then
                    Throw New ApplicationException(My.Resources.Resources.InvoiceParser_NoGrossSumMessage)
                End If

                'Gesamtzuschlag/-abschlag
                Dim invoiceAmountChangingItemsGrosssumRow = InvoiceData.tabInvoiceAmountChangingItems.NewtabInvoiceAmountChangingItemsRow
                invoiceAmountChangingItemsGrosssumRow.InvoiceID = zusaRow.InvoiceID
                invoiceAmountChangingItemsGrosssumRow.InvoiceAmountChangingItemName = cSummary.Name
                invoiceAmountChangingItemsGrosssumRow.InvoiceAmountChangingItemType = cSummary.InvoiceAmountChangingItemType
                ' Tax rate -1 with NullRate marks this as the totals row of the surcharge;
                ' ConvertSum selects rows by this VAT type.
                invoiceAmountChangingItemsGrosssumRow.InvoiceAmountChangingItemTaxRate = -1
                invoiceAmountChangingItemsGrosssumRow.InvoiceAmountChangingItemVATType = VATTypeEnum.NullRate
                invoiceAmountChangingItemsGrosssumRow.InvoiceAmountChangingItemAmountNet = invoiceAmountNet
                invoiceAmountChangingItemsGrosssumRow.InvoiceAmountChangingItemAmountVAT = invoiceAmountVAT
                invoiceAmountChangingItemsGrosssumRow.InvoiceAmountChangingItemAmountGross = invoiceAmountGross
                InvoiceData.tabInvoiceAmountChangingItems.Rows.Add(invoiceAmountChangingItemsGrosssumRow)
                invoiceAmountChangingItemsGrosssumRow.AcceptChanges()
            Next
        End If
    End Sub

#End Region

#Region "ConvertSumAmounts"

    ''' <summary>
    ''' Checks the parsed sums, writes per-rate rows for sums that have items, and writes level rows
    ''' for TotalSum and InvoiceSum entries. The TotalSum with No 0 also gets a row that adds the
    ''' surcharge totals, and its gross becomes the head row's TotalInvoiceAmount.
    ''' </summary>
    Private Function ConvertSum(zusaRow As InvoiceDataSet.tabZUSARow) As Decimal
        Dim retValue As Decimal = 0

        Dim hasInvoiceSums As Boolean = True

        Dim sumAmounts As List(Of ParserSumAmount) = GetSumAmounts()
        ' Missing sums are only accepted for the type name "unbekannt"; the conversion then writes
        ' no sum rows and TotalInvoiceAmount stays 0.
        If sumAmounts Is Nothing OrElse sumAmounts.Count = 0 Then
            hasInvoiceSums = False
            If InvoiceTypeName.ToLower() <> "unbekannt" Then
                Throw New ApplicationException(My.Resources.Resources.InvoiceParser_NoInvoiceSumMessage)
            End If
        End If

        If hasInvoiceSums Then
            ' At least one TotalSum entry is required even when other levels are present.
            Dim hasTotalSums = sumAmounts.Where(Function(currentSum) currentSum.Level = EM3Invoice.SumAmountLevels.TotalSum).ToList
            If hasTotalSums Is Nothing OrElse hasTotalSums.Count = 0 Then
                Throw New ApplicationException(My.Resources.Resources.InvoiceParser_NoInvoiceSumMessage)
            Else
                ' Flags every TotalSum entry whose No appears on another TotalSum entry as well:
                ' two TotalSum entries with No 0 throw, while No 0 and No 1 pass.
                Dim hasTotalSumDuplicateNumbers = sumAmounts.Where(Function(currentSum) currentSum.Level = EM3Invoice.SumAmountLevels.TotalSum AndAlso sumAmounts.Where(Function(currentInnerSum) currentInnerSum.Level = EM3Invoice.SumAmountLevels.TotalSum AndAlso currentInnerSum.No = currentSum.No).Count > 1).ToList
                If hasTotalSumDuplicateNumbers IsNot Nothing AndAlso hasTotalSumDuplicateNumbers.Count > 0 Then
                    Throw New ApplicationException(My.Resources.Resources.General_InvoiceSumSameNumberMessage)
                End If
            End If

            ' Every entry is processed in list order, whatever its level, so entries of other
            ' levels still get their per-rate rows but no level row.
            For Each cSumAmount As ParserSumAmount In sumAmounts

                Dim invoiceAmountNetSum As Decimal = 0
                Dim invoiceAmountGrossSum As Decimal = 0
                Dim invoiceAmountVatSum As Decimal = 0

                Dim listOfVatRates As List(Of Decimal) = New List(Of Decimal)
                ' The distinct tax rates of the sum items decide how many per-rate rows are
                ' written; a sum without items uses its own Net, Gross and VAT as totals instead.
                If cSumAmount.SumItems IsNot Nothing AndAlso cSumAmount.SumItems.Count > 0 Then
                    listOfVatRates = cSumAmount.SumItems.Select(Function(currentItem) currentItem.TaxRate).Distinct().ToList()
                End If

                If listOfVatRates IsNot Nothing AndAlso listOfVatRates.Count > 0 Then
                    For Each kvVatRate As Decimal In listOfVatRates
                        Dim foundItems = cSumAmount.SumItems.Where(Function(currentItem) currentItem.TaxRate = kvVatRate).ToList
                        If foundItems Is Nothing OrElse foundItems.Count = 0 Then
                            Throw New ApplicationException(String.Format(My.Resources.Resources.InvoiceParser_NoItemsForVatRateMessage, kvVatRate.ToString()))
                        End If
                        ' Each side is summed over all items of the rate and rounded to two places
                        ' away from zero, separately, so the VAT row value need not equal gross
                        ' minus net.
                        Dim invoiceAmountNet As Decimal = Math.Round(foundItems.Sum(Function(CurrentItem) CurrentItem.NetAmount), 2, MidpointRounding.AwayFromZero)
                        Dim invoiceAmountGross As Decimal = Math.Round(foundItems.Sum(Function(CurrentItem) CurrentItem.GrossAmount), 2, MidpointRounding.AwayFromZero)
                        Dim invoiceAmountVat As Decimal = Math.Round(foundItems.Sum(Function(CurrentItem) CurrentItem.VatAmount), 2, MidpointRounding.AwayFromZero)

                        Dim invoiceSumRowGross = InvoiceData.tabSumAmounts.NewtabSumAmountsRow
                        invoiceSumRowGross.InvoiceID = zusaRow.InvoiceID
                        invoiceSumRowGross.SumAmountLevel = cSumAmount.Level
                        invoiceSumRowGross.SumAmountChangingItemType = EM3Invoice.SumAmountChangingItemTypes.SumAmount
                        ' The rate is appended to the name, so a sum named "Summe" gets a row
                        ' "Summe 19" for its 19 rate items.
                        invoiceSumRowGross.SumAmountName = $"{cSumAmount.Name} {kvVatRate.ToString()}"
                        invoiceSumRowGross.SumAmountNo = cSumAmount.No
                        invoiceSumRowGross.SumAmountVATType = VATTypeEnum.Taxable18Or20
                        invoiceSumRowGross.SumAmountTaxRate = kvVatRate
                        invoiceSumRowGross.SumAmountNet = invoiceAmountNet
                        invoiceSumRowGross.SumAmountVAT = invoiceAmountVat
                        invoiceSumRowGross.SumAmountGross = invoiceAmountGross
                        InvoiceData.tabSumAmounts.Rows.Add(invoiceSumRowGross)
                        invoiceSumRowGross.AcceptChanges()

                        invoiceAmountNetSum += invoiceAmountNet
                        invoiceAmountGrossSum += invoiceAmountGross
                        invoiceAmountVatSum += invoiceAmountVat
                    Next
                Else
                    invoiceAmountNetSum = cSumAmount.Net
                    invoiceAmountGrossSum = cSumAmount.Gross
                    invoiceAmountVatSum = cSumAmount.VAT
                End If

                ' The TotalSum row stores the entry's own values, while the InvoiceSum row stores
                ' the totals built above from per-rate rows or from the entry's own values.
                Select Case cSumAmount.Level
                    Case EM3Invoice.SumAmountLevels.TotalSum

                        Dim invoiceSumRow = InvoiceData.tabSumAmounts.NewtabSumAmountsRow
                        invoiceSumRow.InvoiceID = zusaRow.InvoiceID
                        invoiceSumRow.SumAmountLevel = cSumAmount.Level
                        invoiceSumRow.SumAmountChangingItemType = EM3Invoice.SumAmountChangingItemTypes.BasicSum
                        invoiceSumRow.SumAmountName = cSumAmount.Name
                        invoiceSumRow.SumAmountNo = cSumAmount.No
                        invoiceSumRow.SumAmountVATType = VATTypeEnum.NullRate
                        invoiceSumRow.SumAmountTaxRate = -1
                        invoiceSumRow.SumAmountNet = cSumAmount.Net
                        invoiceSumRow.SumAmountVAT = cSumAmount.VAT
                        invoiceSumRow.SumAmountGross = cSumAmount.Gross
                        InvoiceData.tabSumAmounts.Rows.Add(invoiceSumRow)
                        invoiceSumRow.AcceptChanges()

                        'Wichtig! Summen sind bereits inklusive Sonderzahlungen!
                        If cSumAmount.No = 0 Then
                            Dim invoiceAmountChangingItemsNetSum As Decimal = 0
                            Dim invoiceAmountChangingItemsGrossSum As Decimal = 0
                            Dim invoiceAmountChangingItemsVatSum As Decimal = 0

                            ' Only the surcharge totals rows of this invoice are picked,
                            ' identified by their NullRate VAT type, and the per-rate rows are
                            ' skipped so no surcharge counts twice; the rows must already exist,
                            ' which is why ConvertSum runs after
                            ' ConvertInvoiceAmountChangingItems.
                            Dim invoiceAmountChangingItemsTotal = InvoiceData.tabInvoiceAmountChangingItems.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.InvoiceID = zusaRow.InvoiceID AndAlso currentRow.InvoiceAmountChangingItemType <> EM3Invoice.InvoiceAmountChangingItemTypes.InvoiceItem AndAlso currentRow.InvoiceAmountChangingItemVATType = VATTypeEnum.NullRate).ToList
                            If invoiceAmountChangingItemsTotal IsNot Nothing AndAlso invoiceAmountChangingItemsTotal.Count > 0 Then

                                invoiceAmountChangingItemsNetSum = Math.Round(invoiceAmountChangingItemsTotal.Sum(Function(currentChangingItem) currentChangingItem.InvoiceAmountChangingItemAmountNet), 2, MidpointRounding.AwayFromZero)
                                invoiceAmountChangingItemsVatSum = Math.Round(invoiceAmountChangingItemsTotal.Sum(Function(currentChangingItem) currentChangingItem.InvoiceAmountChangingItemAmountVAT), 2, MidpointRounding.AwayFromZero)
                                invoiceAmountChangingItemsGrossSum = Math.Round(invoiceAmountChangingItemsTotal.Sum(Function(currentChangingItem) currentChangingItem.InvoiceAmountChangingItemAmountGross), 2, MidpointRounding.AwayFromZero)
                            End If

                            Dim invoiceSumAmountsWithChangingItemsRow = InvoiceData.tabSumAmounts.NewtabSumAmountsRow
                            invoiceSumAmountsWithChangingItemsRow.InvoiceID = zusaRow.InvoiceID
                            invoiceSumAmountsWithChangingItemsRow.SumAmountLevel = cSumAmount.Level
                            invoiceSumAmountsWithChangingItemsRow.SumAmountChangingItemType = EM3Invoice.SumAmountChangingItemTypes.SumAmountIncludingChangingItems
                            invoiceSumAmountsWithChangingItemsRow.SumAmountName = cSumAmount.Name
                            invoiceSumAmountsWithChangingItemsRow.SumAmountNo = cSumAmount.No
                            invoiceSumAmountsWithChangingItemsRow.SumAmountVATType = VATTypeEnum.NullRate
                            invoiceSumAmountsWithChangingItemsRow.SumAmountTaxRate = -1
                            ' Adds the surcharge totals to the entry's own values and rounds
                            ' again: a total gross of 100.00 with surcharge totals of 10.00 gives
                            ' 110.00.
                            invoiceSumAmountsWithChangingItemsRow.SumAmountNet = Math.Round(cSumAmount.Net + invoiceAmountChangingItemsNetSum, 2, MidpointRounding.AwayFromZero)
                            invoiceSumAmountsWithChangingItemsRow.SumAmountVAT = Math.Round(cSumAmount.VAT + invoiceAmountChangingItemsVatSum, 2, MidpointRounding.AwayFromZero)
                            invoiceSumAmountsWithChangingItemsRow.SumAmountGross = Math.Round(cSumAmount.Gross + invoiceAmountChangingItemsGrossSum, 2, MidpointRounding.AwayFromZero)
                            InvoiceData.tabSumAmounts.Rows.Add(invoiceSumAmountsWithChangingItemsRow)
                            invoiceSumAmountsWithChangingItemsRow.AcceptChanges()

                            ' This gross becomes the invoice amount that ConvertCurrentInvoice
                            ' reports as TotalAmountEUR; without a TotalSum entry with No 0 it is
                            ' never set.
                            zusaRow.TotalInvoiceAmount = invoiceSumAmountsWithChangingItemsRow.SumAmountGross
                            zusaRow.AcceptChanges()
                        End If

                    ' Uses the totals from the per-rate loop, or the entry's own values when it
                    ' has no sum items, with tax rate -1 and NullRate as a single overall row.
                    Case EM3Invoice.SumAmountLevels.InvoiceSum
                        'Summe (= Total Sum + Zuschläge (= Invoice Changing Items))
                        Dim invoiceSumInvoiceRow = InvoiceData.tabSumAmounts.NewtabSumAmountsRow
                        invoiceSumInvoiceRow.InvoiceID = zusaRow.InvoiceID
                        invoiceSumInvoiceRow.SumAmountLevel = cSumAmount.Level
                        invoiceSumInvoiceRow.SumAmountChangingItemType = EM3Invoice.SumAmountChangingItemTypes.SumAmount
                        invoiceSumInvoiceRow.SumAmountName = cSumAmount.Name
                        invoiceSumInvoiceRow.SumAmountNo = cSumAmount.No
                        invoiceSumInvoiceRow.SumAmountVATType = VATTypeEnum.NullRate
                        invoiceSumInvoiceRow.SumAmountTaxRate = -1
                        invoiceSumInvoiceRow.SumAmountNet = invoiceAmountNetSum
                        invoiceSumInvoiceRow.SumAmountVAT = invoiceAmountVatSum
                        invoiceSumInvoiceRow.SumAmountGross = invoiceAmountGrossSum
                        InvoiceData.tabSumAmounts.Rows.Add(invoiceSumInvoiceRow)
                        invoiceSumInvoiceRow.AcceptChanges()
                End Select
            Next
        End If
        Return retValue
    End Function
#End Region

#End Region

#Region "Lookups"

    ''' <summary>
    ''' Looks the code up in Currency.All, ignoring case by upper-casing both sides, so "eur" and
    ''' "EUR" match the same entry; an unknown code gives CurrencyEnum.None instead of an exception.
    ''' </summary>
    Protected Function FindCurrencyCode(shortCurrency As String) As CurrencyEnum
        Dim foundCurrency As Currency = (From e In Currency.All.Where(Function(e) e.Code.ToUpper() = shortCurrency.ToUpper())
                                         Select e).FirstOrDefault()
        If foundCurrency IsNot Nothing Then
            Return foundCurrency.ID
        End If
        Return CurrencyEnum.None
    End Function

#End Region

    Private _InvoiceData As InvoiceDataSet

    ''' <summary>
    ''' The dataset that receives every row of the conversion; it must be assigned before
    ''' ConvertCurrentInvoice runs, since every step adds rows to its tables.
    ''' </summary>
    Public Property InvoiceData As InvoiceDataSet Implements IInvoiceParser.InvoiceData
        Get
            Return _InvoiceData
        End Get
        Set(value As InvoiceDataSet)
            _InvoiceData = value
        End Set
    End Property

End Class
