' Converts an Invoice object graph into rows of a typed InvoiceDataSet and back again.
' SaveNewInvoice writes the header row first and reads back its InvoiceID. It passes that ID to
' helpers that write address, sum, item, amount-changing, performance-period and voucher-file
' rows, and each item row's InvoiceItemID in turn keys its article-number rows. Every added row
' has AcceptChanges called on it right away, which leaves it in the Unchanged state. ReadInvoice
' goes the other way: it finds the header by ID, then queries each child table by that ID, and
' throws where a lookup that allows at most one row finds several.
Namespace EM3.V2.Base
	''' <summary>
	''' Helper functions to write and read complete invoice objects
	''' </summary>
	Public Class InvoiceDatasetConverter

#Region " Save new invoice to dataset "

		''' <summary>
		''' saves the passed invoice object into the dataset
		''' </summary>
		''' <returns>the ID of the invoice</returns>
		Public Shared Function SaveNewInvoice(ds As InvoiceDataSet, inv As Invoice, originalFilename As String) As Integer
			' The header must be written first, because the InvoiceID read back from its added row
			' is the foreign key that every following helper stores.
			Dim invoiceID = SaveHeader(ds, inv)
			SaveAddress(ds, invoiceID, AddressTypeEnum.InvoiceAddress, inv.InvoiceAddress)
			SaveAddress(ds, invoiceID, AddressTypeEnum.DeliveryAddress, inv.DeliveryAddress)
			SaveAddress(ds, invoiceID, AddressTypeEnum.SenderAddress, inv.SenderAddress)
			SaveSumAmounts(ds, invoiceID, inv.SumAmounts)
			SaveItems(ds, invoiceID, inv.Items)
			SaveAmountChangingItems(ds, invoiceID, inv.AmountChangingItems)
			SavePerformancePeriod(ds, invoiceID, inv)
			' Both voucher-file rows are written without any guard, so an invoice always gets one
			' OriginalFile and one VoucherImage row, even when a filename is Nothing.
			SaveVoucherFile(ds, invoiceID, originalFilename, EM3Invoice.VoucherFileTypes.OriginalFile)
			SaveVoucherFile(ds, invoiceID, inv.VoucherImageFilename, EM3Invoice.VoucherFileTypes.VoucherImage)
			Return invoiceID
		End Function

		''' <summary>
		''' Copies the header fields of the invoice into a new tabZUSA row and fills the columns the
		''' Invoice object does not supply with fixed values (-1, "", False, status 1). It returns
		''' the row's InvoiceID, read after the row has been added to the table.
		''' </summary>
		Private Shared Function SaveHeader(ds As InvoiceDataSet, inv As Invoice) As Integer
			Dim row = ds.tabZUSA.NewtabZUSARow
			With row
				row.InvoiceGUID = Guid.NewGuid.ToString
				row.InvoiceTypeIxnoviaID = inv.InvoiceTypeId
				row.CreditorID = -1
				row.MandateID = -1
				row.Status = 1	'=imported
				row.StatusInfo = "Der Beleg wurde importiert."
				row.ImportDate = Now
				row.ExportDate = Nothing
				row.BookingPeriod = Nothing
				row.FibuEntryDate = Nothing
				row.Comment = ""
				row.TotalInvoiceAmount = inv.TotalAmount
				' Null strings from the invoice are stored as "", so a field that was Nothing
				' comes back from ReadInvoice as "" rather than Nothing.
				row.StoreNo = If(inv.StoreNo, "")
				row.InvoiceNo = If(inv.No, "")
				row.InvoiceDate = inv.Date
				' The currency code is stored as an ID here, and ReadInvoice turns it back with
				' Currency.CodeByID.
				row.CurrencyID = Currency.IDByCode(inv.Currency)
				row.PaymentCondition = ""
				row.Language = ""
				row.VoucherTypeID = inv.VoucherType
				row.Reference = ""
				row.PaymentMethodID = -1
				row.ArchivePath = ""
				row.KeepInView = False
				row.MarkInvoice = False
				row.IsPayable = False
				row.CreditorName = ""
				row.VoucherPath = If(inv.VoucherPath, "")
			End With
			ds.tabZUSA.Rows.Add(row)
			' The row is added to the table before its InvoiceID is read and returned to
			' SaveNewInvoice.
			row.AcceptChanges()
			Return row.InvoiceID
		End Function

		''' <summary>
		''' A Nothing address writes no row, and ReadAddress then returns Nothing for that address
		''' type. At most one row per type is written per call, which keeps the single-row check in
		''' ReadAddress from throwing for a freshly saved invoice.
		''' </summary>
		Private Shared Sub SaveAddress(ds As InvoiceDataSet, invoiceId As Integer, addressType As AddressTypeEnum, addr As Address)
			If addr Is Nothing Then Exit Sub
			Dim row = ds.tabAddresses.NewtabAddressesRow
			With row
				row.InvoiceID = invoiceId
				row.AddressTypeID = addressType
				.AddressName = If(addr.Name, "")
				.AdditionalAddressName = If(addr.AdditionalName, "")
				.Address = If(addr.Street, "")
				.Mailbox = If(addr.Mailbox, "")
				.PostalCode = If(addr.PostalCode, "")
				.City = If(addr.City, "")
				.TelephoneNo = If(addr.TelephoneNo, "")
				.IBAN = If(addr.IBAN, "")
				.EMailAddress = If(addr.EMailAddress, "")
				.Website = If(addr.Website, "")
				' Each address row gets a fresh GUID. This GUID, CreditorNo and ShortName are not
				' copied back by ReadAddress.
				row.GUID = Guid.NewGuid.ToString
				.Taxnumber = If(addr.TaxNumber, "")
				.VATID = If(addr.VatId, "")
				row.CreditorNo = -1
				row.ShortName = ""
			End With
			ds.tabAddresses.Rows.Add(row)
			row.AcceptChanges()
		End Sub

		Private Shared Sub SaveSumAmounts(ds As InvoiceDataSet, invoiceId As Integer, sumAmounts As List(Of SumAmount))
			' A Nothing or empty list writes no rows. On reading, both cases come back as an empty
			' list, not Nothing.
			If sumAmounts Is Nothing OrElse Not sumAmounts.Any Then Exit Sub
			For Each sa In sumAmounts
				Dim row = ds.tabSumAmounts.NewtabSumAmountsRow
				With row
					row.InvoiceID = invoiceId
					row.SumAmountLevel = sa.Level
					row.SumAmountChangingItemType = sa.ItemType
					.SumAmountName = If(sa.Name, "")
					.SumAmountNo = sa.No
					.SumAmountVATType = sa.VatType
					.SumAmountTaxRate = sa.TaxRate
					.SumAmountNet = sa.Net
					.SumAmountVAT = sa.VAT
					.SumAmountGross = sa.Gross
				End With
				ds.tabSumAmounts.Rows.Add(row)
				row.AcceptChanges()
			Next
		End Sub

		''' <summary>
		''' Each item row is added before its article numbers are saved, because those rows need the
		''' InvoiceItemID of the item row.
		''' </summary>
		Private Shared Sub SaveItems(ds As InvoiceDataSet, invoiceId As Integer, items As List(Of InvoiceItem))
			If items Is Nothing OrElse Not items.Any Then Exit Sub
			For Each it In items
				Dim row = ds.tabInvoiceItems.NewtabInvoiceItemsRow
				With row
					row.InvoiceID = invoiceId
					row.PositionNo = it.PositionNo
					.GroupDescription = If(it.GroupDescription, "")
					.GoodsGroup = If(it.GoodsGroup, "")
					.ArticleGroup = If(it.ArticleGroup, "")
					.ArticleDescription = If(it.ArticleDescription, "")
					.AdditionalArticleDescription = If(it.AdditionalArticleDescription, "")
					.EAN = it.EAN
					.Quantity = it.Quantity
					.PriceUnit = If(it.PriceUnit, "")
					.InvoiceItemTaxRate = it.TaxRate
					.Discount = it.Discount
					.UnitPriceNet = it.UnitPriceNet
					.TotalPriceNet = it.TotalPriceNet
					.TotalPriceGross = it.TotalPriceGross
					.OrderNo = If(it.OrderNo, "")
					.DeliveryDate = it.DeliveryDate
					.ShippingOrderNo = If(it.ShippingOrderNo, "")
					.InvoiceItemStoreNo = If(it.InvoiceItemStoreNo, "")
				End With
				ds.tabInvoiceItems.Rows.Add(row)
				row.AcceptChanges()
				' The InvoiceItemID is read after Rows.Add and then passed to up to three
				' SaveArticleNumber calls, one per article number type.
				Dim invoiceItemId = row.InvoiceItemID
				SaveArticleNumber(ds, invoiceItemId, ArticleNumberTypeEnum.ManufacturerArticleNumber, it.ManufacturerArticleNumber)
				SaveArticleNumber(ds, invoiceItemId, ArticleNumberTypeEnum.ReceiverArticleNumber, it.ReceiverArticleNumber)
				SaveArticleNumber(ds, invoiceItemId, ArticleNumberTypeEnum.SenderArticleNumber, it.SenderArticleNumber)
			Next
		End Sub

		''' <summary>
		''' Blank or whitespace-only article numbers write no row. ReadArticleNumber returns "" when
		''' no row exists, so such a value comes back as "".
		''' </summary>
		Private Shared Sub SaveArticleNumber(ds As InvoiceDataSet, itemId As Integer, articleNumberType As ArticleNumberTypeEnum, articleNumber As String)
			If String.IsNullOrWhiteSpace(articleNumber) Then Exit Sub
			Dim row = ds.tabArticleNumbers.NewtabArticleNumbersRow
			With row
				row.InvoiceItemID = itemId
				row.ArticleNumberTypeID = articleNumberType
				row.ArticleNo = articleNumber
			End With
			ds.tabArticleNumbers.Rows.Add(row)
			row.AcceptChanges()
		End Sub

		''' <summary>
		''' Stores one row per amount-changing item. Only the gross amount comes from the item: the
		''' net and VAT columns are always 0, and ReadAmountChangingItems does not read them.
		''' </summary>
		Private Shared Sub SaveAmountChangingItems(ds As InvoiceDataSet, invoiceId As Integer, items As List(Of AmountChangingItem))
			If items Is Nothing OrElse Not items.Any Then Exit Sub
			For Each it In items
				Dim row = ds.tabInvoiceAmountChangingItems.NewtabInvoiceAmountChangingItemsRow
				With row
					row.InvoiceID = invoiceId
					.InvoiceAmountChangingItemName = If(it.Name, "")
					' The enum values are stored as their integer values with CInt, and the reader
					' assigns the integer columns back to ItemType and VatType.
					.InvoiceAmountChangingItemType = CInt(it.ItemType)
					.InvoiceAmountChangingItemTaxRate = it.TaxRate
					.InvoiceAmountChangingItemVATType = CInt(it.VatType)
					.InvoiceAmountChangingItemAmountNet = 0			'not used
					.InvoiceAmountChangingItemAmountVAT = 0		'not used
					.InvoiceAmountChangingItemAmountGross = it.Gross
				End With
				ds.tabInvoiceAmountChangingItems.Rows.Add(row)
				row.AcceptChanges()
			Next
		End Sub

		Private Shared Sub SavePerformancePeriod(ds As InvoiceDataSet, invoiceId As Integer, inv As Invoice)
			' The test is on the PerformancePeriod text alone. If that text is blank,
			' PerformancePeriodFrom and PerformancePeriodTo are not saved either, even when they
			' are set.
			If String.IsNullOrWhiteSpace(inv.PerformancePeriod) Then Exit Sub
			Dim row = ds.tabPerformancePeriod.NewtabPerformancePeriodRow
			With row
				row.InvoiceID = invoiceId
				.DeliveryDateFrom = inv.PerformancePeriodFrom
				.DeliveryDateTo = inv.PerformancePeriodTo
				.PerformancePeriod = If(inv.PerformancePeriod, "")
			End With
			ds.tabPerformancePeriod.Rows.Add(row)
			row.AcceptChanges()
		End Sub

		''' <summary>
		''' Writes exactly one tabVoucherFiles row per call, storing the filename as given with no
		''' check for Nothing or empty.
		''' </summary>
		Private Shared Sub SaveVoucherFile(ds As InvoiceDataSet, invoiceId As Integer, filename As String, voucherType As EM3Invoice.VoucherFileTypes)
			Dim row = ds.tabVoucherFiles.NewtabVoucherFilesRow
			row.InvoiceID = invoiceId
			row.VoucherFileType = voucherType
			row.VoucherFileName = filename
			ds.tabVoucherFiles.Rows.Add(row)
			row.AcceptChanges()
		End Sub

#End Region

#Region " Read existing invoice from dataset "

		''' <summary>
		''' Rebuilds an Invoice from the header row with this ID and from the child rows that carry
		''' the same ID. It throws ApplicationException if no header row passes IsValidRow.
		''' CreditorId is read from the row, and for an invoice stored by SaveNewInvoice that value
		''' is -1.
		''' </summary>
		Public Shared Function ReadInvoice(ds As InvoiceDataSet, invoiceId As Integer) As Invoice
			' FirstOrDefault takes the first matching header, so duplicate headers are not
			' detected here, unlike the address, article number and performance period lookups.
			Dim zusaRow = (From zu As InvoiceDataSet.tabZUSARow In ds.tabZUSA Where zu.IsValidRow AndAlso zu.InvoiceID = invoiceId Select zu).FirstOrDefault
			If zusaRow Is Nothing Then Throw New ApplicationException("Invoice ID=" & invoiceId & " not found")
			Dim inv As New Invoice With {
				.Id = invoiceId,
				.InvoiceTypeId = zusaRow.InvoiceTypeIxnoviaID,
				.No = zusaRow.InvoiceNo,
				.StoreNo = zusaRow.StoreNo,
				.Date = zusaRow.InvoiceDate,
				.CreditorId = zusaRow.CreditorID,
				.TotalAmount = zusaRow.TotalInvoiceAmount,
				.InvoiceAddress = ReadAddress(ds, invoiceId, AddressTypeEnum.InvoiceAddress),
				.DeliveryAddress = ReadAddress(ds, invoiceId, AddressTypeEnum.DeliveryAddress),
				.SenderAddress = ReadAddress(ds, invoiceId, AddressTypeEnum.SenderAddress),
				.SumAmounts = ReadSumAmounts(ds, invoiceId),
				.Items = ReadInvoiceItems(ds, invoiceId),
				.AmountChangingItems = ReadAmountChangingItems(ds, invoiceId),
				.Currency = Currency.CodeByID(zusaRow.CurrencyID),
				.VoucherPath = zusaRow.VoucherPath,
				.VoucherType = GetVoucherType(zusaRow.VoucherTypeID),
				.AccountAssignments = ReadAccountAssignments(ds, invoiceId)
			}
			' The period fields are set only when a period row exists. Otherwise they keep
			' whatever values a new Invoice starts with.
			Dim periodRow = ReadPerformancePeriod(ds, invoiceId)
			If periodRow IsNot Nothing Then
				inv.PerformancePeriod = periodRow.PerformancePeriod
				inv.PerformancePeriodFrom = periodRow.DeliveryDateFrom
				inv.PerformancePeriodTo = periodRow.DeliveryDateTo
			End If
			Return inv
		End Function

		''' <summary>
		''' Returns the single valid address of the given type for the invoice, or Nothing if there
		''' is none.
		''' </summary>
		Private Shared Function ReadAddress(ds As InvoiceDataSet, invoiceId As Integer, addressType As AddressTypeEnum) As Address
			Dim addr = (
					From ad As InvoiceDataSet.tabAddressesRow In ds.tabAddresses Where ad.IsValidRow AndAlso
					ad.InvoiceID = invoiceId AndAlso ad.AddressTypeID = addressType
					Select ad
				).ToList
			' Two or more rows of one type break the one-address-per-type rule, so this throws
			' instead of picking one of them.
			If addr.Count > 1 Then Throw New ApplicationException("More than one address found for invoice ID=" & invoiceId & ", address type=" & addressType.ToString)
			If addr.Count = 0 Then Return Nothing
			Return New Address With {
				.Id = addr.Item(0).AddressID,
				.AddressTypeId = addr.Item(0).AddressTypeID,
				.AdditionalName = addr.Item(0).AdditionalAddressName,
				.Street = addr.Item(0).Address,
				.City = addr.Item(0).City,
				.EMailAddress = addr.Item(0).EMailAddress,
				.Mailbox = addr.Item(0).Mailbox,
				.Name = addr.Item(0).AddressName,
				.PostalCode = addr.Item(0).PostalCode,
				.TelephoneNo = addr.Item(0).TelephoneNo,
				.VatId = addr.Item(0).VATID,
				.Website = addr.Item(0).Website,
				.IBAN = addr.Item(0).IBAN,
				.TaxNumber = addr.Item(0).Taxnumber
			}
		End Function

		''' <summary>
		''' Maps every valid sum row of the invoice to a SumAmount, in the order the rows appear in
		''' the table. The Id is filled from SumAmountID, which SaveSumAmounts never sets itself.
		''' </summary>
		Private Shared Function ReadSumAmounts(ds As InvoiceDataSet, invoiceId As Integer) As List(Of SumAmount)
			Dim sumAmounts = (
						From sa As InvoiceDataSet.tabSumAmountsRow In ds.tabSumAmounts Where sa.IsValidRow AndAlso
						sa.InvoiceID = invoiceId Select sa
					).ToList
			Dim result As New List(Of SumAmount)
			For Each sumAmount In sumAmounts
				result.Add(New SumAmount With {
					.Level = sumAmount.SumAmountLevel,
					.Id = sumAmount.SumAmountID,
					.Gross = sumAmount.SumAmountGross,
					.Net = sumAmount.SumAmountNet,
					.VAT = sumAmount.SumAmountVAT,
					.Name = sumAmount.SumAmountName,
					.No = sumAmount.SumAmountNo,
					.TaxRate = sumAmount.SumAmountTaxRate,
					.VatType = sumAmount.SumAmountVATType,
					.ItemType = sumAmount.SumAmountChangingItemType
				})
			Next
			Return result
		End Function

		''' <summary>
		''' Maps each valid item row to an InvoiceItem. The three article numbers are looked up per
		''' item by InvoiceItemID, which means three scans of tabArticleNumbers for every item.
		''' </summary>
		Private Shared Function ReadInvoiceItems(ds As InvoiceDataSet, invoiceId As Integer) As List(Of InvoiceItem)
			Dim tableItems = (
						From ii As InvoiceDataSet.tabInvoiceItemsRow In ds.tabInvoiceItems Where ii.IsValidRow AndAlso
						ii.InvoiceID = invoiceId Select ii
					).ToList
			Dim result As New List(Of InvoiceItem)
			For Each row In tableItems
				result.Add(New InvoiceItem With {
					.Id = row.InvoiceItemID,
					.AdditionalArticleDescription = row.AdditionalArticleDescription,
					.ArticleDescription = row.ArticleDescription,
					.ArticleGroup = row.ArticleGroup,
					.DeliveryDate = row.DeliveryDate,
					.Discount = row.Discount,
					.EAN = row.EAN,
					.GoodsGroup = row.GoodsGroup,
					.InvoiceItemStoreNo = row.InvoiceItemStoreNo,
					.OrderNo = row.OrderNo,
					.PositionNo = row.PositionNo,
					.PriceUnit = row.PriceUnit,
					.Quantity = row.Quantity,
					.ShippingOrderNo = row.ShippingOrderNo,
					.TaxRate = row.InvoiceItemTaxRate,
					.TotalPriceGross = row.TotalPriceGross,
					.TotalPriceNet = row.TotalPriceNet,
					.UnitPriceNet = row.UnitPriceNet,
					.ManufacturerArticleNumber = ReadArticleNumber(ds, row.InvoiceItemID, ArticleNumberTypeEnum.ManufacturerArticleNumber),
					.ReceiverArticleNumber = ReadArticleNumber(ds, row.InvoiceItemID, ArticleNumberTypeEnum.ReceiverArticleNumber),
					.SenderArticleNumber = ReadArticleNumber(ds, row.InvoiceItemID, ArticleNumberTypeEnum.SenderArticleNumber),
					.GroupDescription = row.GroupDescription
				})
			Next
			Return result
		End Function

		''' <summary>
		''' Returns the article number of one type for one item: "" when none exists, and an
		''' exception when more than one exists.
		''' </summary>
		Private Shared Function ReadArticleNumber(ds As InvoiceDataSet, invoiceItemId As Integer, articleNumberType As ArticleNumberTypeEnum) As String
			Dim articleNumbers = (
						From an As InvoiceDataSet.tabArticleNumbersRow In ds.tabArticleNumbers Where an.IsValidRow AndAlso
						an.InvoiceItemID = invoiceItemId AndAlso an.ArticleNumberTypeID = articleNumberType
						Select an
					).ToList
			If articleNumbers.Count > 1 Then Throw New ApplicationException("More than one article number found for invoice item ID=" & invoiceItemId & ", article number type=" & articleNumberType.ToString)
			If articleNumbers.Count = 0 Then Return ""
			Return articleNumbers.Item(0).ArticleNo
		End Function

		Private Shared Function ReadAmountChangingItems(ds As InvoiceDataSet, invoiceId As Integer) As List(Of AmountChangingItem)
			Dim items = (
						From cai As InvoiceDataSet.tabInvoiceAmountChangingItemsRow In ds.tabInvoiceAmountChangingItems Where cai.IsValidRow AndAlso
						cai.InvoiceID = invoiceId Select cai
					).ToList
			Dim result As New List(Of AmountChangingItem)
			For Each row In items
				result.Add(New AmountChangingItem With {
					.Id = row.InvoiceAmountChangingItemID,
					.Gross = row.InvoiceAmountChangingItemAmountGross,
					.Name = row.InvoiceAmountChangingItemName,
					.TaxRate = row.InvoiceAmountChangingItemTaxRate,
					.VatType = row.InvoiceAmountChangingItemVATType,
					.ItemType = row.InvoiceAmountChangingItemType
				})
			Next
			Return result
		End Function

		''' <summary>
		''' Returns the raw period row, not a model object. Here validity is checked through
		''' RowState instead of IsValidRow, so only Deleted and Detached rows are excluded. With And
		''' instead of AndAlso, all three conditions are evaluated for every row.
		''' </summary>
		Private Shared Function ReadPerformancePeriod(ds As InvoiceDataSet, invoiceId As Integer) As InvoiceDataSet.tabPerformancePeriodRow
			Dim periods = (
						From p As InvoiceDataSet.tabPerformancePeriodRow In ds.tabPerformancePeriod Where p.InvoiceID = invoiceId And p.RowState <> DataRowState.Deleted And p.RowState <> DataRowState.Detached
						Select p
					).ToList
			' Because ReadInvoice calls this, two period rows for one invoice make the whole read
			' fail.
			If periods.Count > 1 Then Throw New ApplicationException("More than one performance period found for invoice ID=" & invoiceId)
			If periods.Count = 0 Then Return Nothing
			Return periods.Item(0)
		End Function

		''' <summary>
		''' Maps every valid account assignment row of the invoice to an AccountAssignment, taking
		''' the tax rate from AccountAssignmentTaxRate.
		''' </summary>
		Private Shared Function ReadAccountAssignments(ds As InvoiceDataSet, invoiceId As Integer) As List(Of AccountAssignment)
			Dim assignments = (
						From aa As InvoiceDataSet.tabAccountAssignmentsRow In ds.tabAccountAssignments Where aa.IsValidRow AndAlso
						aa.InvoiceID = invoiceId Select aa
					).ToList
			Dim result As New List(Of AccountAssignment)
			For Each iAssignment In assignments
				result.Add(New AccountAssignment With {
					.Id = iAssignment.AccountAssignmentID,
					.AccountNo = iAssignment.AccountNo,
					.AmountGross = iAssignment.AmountGross,
					.AmountGroup = iAssignment.AmountGroup,
					.AmountNet = iAssignment.AmountNet,
					.AmountVat = iAssignment.AmountVAT,
					.BookingKey = iAssignment.BookingKey,
					.GoodsDescription = iAssignment.GoodsDescription,
					.GoodsTotalNet = iAssignment.GoodsTotalNet,
					.TaxRate = iAssignment.AccountAssignmentTaxRate
				})
			Next
			Return result
		End Function

		''' <summary>
		''' Maps a stored voucher type ID to the enum, for example 1 to Gutschrift and 2 to
		''' Rechnungskorrektur.
		''' </summary>
		Private Shared Function GetVoucherType(invoiceDataType As Integer) As VoucherTypeEnum
			Select Case invoiceDataType
				Case 0
					Return VoucherTypeEnum.Rechnung
				Case 1
					Return VoucherTypeEnum.Gutschrift
				Case 2
					Return VoucherTypeEnum.Rechnungskorrektur
			End Select
			' Any ID other than 0, 1 or 2 falls through to here. Returning Nothing from an
			' enum-typed function gives the enum's zero value, so an unknown ID raises no error.
			Return Nothing
		End Function

#End Region

	End Class

End Namespace
