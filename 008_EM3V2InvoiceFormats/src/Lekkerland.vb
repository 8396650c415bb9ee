' Parses one issuer's invoice and credit-note PDFs into the base parser's head data, addresses,
' performance period, line items and totals. Init runs once per file and fills the shared fields
' in a fixed order: it drops trailing terms pages, takes the first page, detects the voucher type
' (which sets the sign in _amountFactor), measures the address block, reads the totals line, then
' the invoice date and the delivery dates. The overridden getters mostly read those fields, so
' they depend on Init having completed first. GetInvoiceItems extracts a coordinate-defined table
' and checks the item sum against the net total found by FindSumAmounts.
Imports EM3.V2.Base
Imports EM3.V2.Base.Extensions

Public Class Lekkerland
	Inherits PdfParser

	''' <summary>
	''' Row categories for the positions table; GetLineType only ever returns PositionStart,
	''' PositionFollower or NotNeeded.
	''' </summary>
	Private Enum RowLineType
		PositionStart
		PositionFollower
		NotNeeded
		DeliveryDateLine
		LieferscheinLine
		AuftragLine
	End Enum
	Private _currentFileName As String = ""
	Private ReadOnly _currentPDF As Ixnovia.Formats.PDF.Reader.PDF = Nothing
	Private _firstPage As Ixnovia.Formats.PDF.Reader.PDFPage = Nothing

	Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
	''' <summary>
	''' X coordinate 5 units left of the "Lieferanschrift" label; billing items must end at or
	''' before it, and delivery items must start at or after it.
	''' </summary>
	Private _splitAdressValue As Decimal = 0
	''' <summary>
	''' Right limit for delivery address items, 50 units left of the "Zahlungsbedingung" label.
	''' </summary>
	Private _splitAddresses As Decimal = 0
	''' <summary>
	''' Inclusive range of first-page line indexes that FindAdresses reads; it starts after the
	''' "Lieferanschrift" line and ends on the line holding "Fax:" or "Tel:".
	''' </summary>
	Private _adressLineStartIndex As Integer = 0
	Private _adressLineStopIndex As Integer = 0
	Private ReadOnly _storeNo As String = ""

	''' <summary>
	''' Totals from the last line ending in EUR; FindSumAmounts already multiplies them by
	''' _amountFactor, so credit notes hold negative values.
	''' </summary>
	Private _grossAmount, _vATAmount, _netAmount As Decimal
	Private _deliveryDate As Date
	''' <summary>
	''' Filled by FindDeliveryDate; start and stop are equal when only one date follows the label.
	''' </summary>
	Private _performacePeriodStart As Date
	Private _performacePeriodStop As Date
	Private _invoiceDate As Date
	''' <summary>
	''' Set by GetLineType when a start row has a unit price of "0,000"; GetInvoiceItems then turns
	''' the next follower row into NotNeeded, so its text is not attached to the previous real item.
	''' </summary>
	Private _stopFollower As Boolean
	''' <summary>
	''' -1 for credit notes and 1 otherwise, set in GetVoucherType; every amount read from the PDF
	''' is multiplied by it.
	''' </summary>
	Private _amountFactor As Decimal = 1

	''' <summary>
	''' Fixed direction arguments for the reader's searches; Backward is used for the totals line,
	''' the sender telephone and the "USt.-IdNr." check.
	''' </summary>
	Private _Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = 0
	Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
		Get
			Return _Forward
		End Get
	End Property
	Private _Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = 1
	Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
		Get
			Return _Backward
		End Get
	End Property
	Friend ReadOnly Property FirstPage As Ixnovia.Formats.PDF.Reader.PDFPage
		Get
			Return _firstPage
		End Get
	End Property
	''' <summary>
	''' The order of the steps matters: GetVoucherType must set _amountFactor before FindSumAmounts
	''' uses it, and the trailing terms pages must be gone before the first page is chosen and the
	''' table is read.
	''' </summary>
	Protected Overrides Sub Init(currentFileName As String, currentPDF As Ixnovia.Formats.PDF.Reader.PDF)
		MyBase.Init(currentFileName, currentPDF)
		_currentFileName = currentFileName
		RemoveAGBPages()
		_firstPage = CurrentInvoicePDF.Pages.First
		' GetVoucherType throws when no known voucher label exists, so an unrecognised document is
		' rejected here, before any amounts are read.
		_voucherType = GetVoucherType()
		FindBoundingValues()
		FindSumAmounts()
		' Stored so that GetHeadInformation can return it without searching again.
		_invoiceDate = FindInvoiceDate()
		FindDeliveryDate()
	End Sub

	Private _InvoiceTypeName As String = "Lekkerland"
	Protected Overrides ReadOnly Property InvoiceTypeName As String
		Get
			Return _InvoiceTypeName
		End Get
	End Property

	Private _InvoiceTypeId As Integer = 2
	Protected Overrides ReadOnly Property InvoiceTypeId As Integer
		Get
			Return _InvoiceTypeId
		End Get
	End Property

	''' <summary>
	''' Mapping types this format declares it can supply; the list is built anew on each access.
	''' </summary>
	Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
		Get
			Return New List(Of EM3MappingType) From {
				EM3MappingType.CustomerVatId,
				EM3MappingType.DeliveryNoteNumber,
				EM3MappingType.InvoiceCurrency,
				EM3MappingType.InvoiceDate,
				EM3MappingType.InvoiceType,
				EM3MappingType.SenderFormerPin,
				EM3MappingType.SenderLocalCourt,
				EM3MappingType.SenderMailAddress,
				EM3MappingType.SenderName,
				EM3MappingType.SenderPostCode,
				EM3MappingType.SenderStreet,
				EM3MappingType.SenderVatId,
				EM3MappingType.SenderCity,
				EM3MappingType.BillingContactEmail,
				EM3MappingType.BillingContactName,
				EM3MappingType.BillingFormerPin,
				EM3MappingType.BillingLocalCourt,
				EM3MappingType.BillingMailAddress,
				EM3MappingType.BillingName,
				EM3MappingType.BillingPostCode,
				EM3MappingType.BillingStreet,
				EM3MappingType.BillingVatId,
				EM3MappingType.BillingCity,
				EM3MappingType.DeliveryContactEmail,
				EM3MappingType.DeliveryContactName,
				EM3MappingType.DeliveryFormerPin,
				EM3MappingType.DeliveryLocalCourt,
				EM3MappingType.DeliveryMailAddress,
				EM3MappingType.DeliveryName,
				EM3MappingType.DeliveryPostCode,
				EM3MappingType.DeliveryStreet,
				EM3MappingType.DeliveryVatId,
				EM3MappingType.DeliveryCity,
				EM3MappingType.InvoiceItemArticleNo,
				EM3MappingType.InvoiceItemArticleDescription,
				EM3MappingType.InvoiceItemGoodsGroup,
				EM3MappingType.InvoiceItemNetAmount,
				EM3MappingType.InvoiceItemVatAmount,
				EM3MappingType.InvoiceItemVatPercent,
				EM3MappingType.InvoiceItemGrossAmount,
				EM3MappingType.InvoiceItemDescriptions,
				EM3MappingType.InvoiceSumNetAmount,
				EM3MappingType.InvoiceSumGrossAmount,
				EM3MappingType.InvoiceSumVatAmount,
				EM3MappingType.PerformancePeriodStart,
				EM3MappingType.PerformancePeriodStop,
				EM3MappingType.BillingIdentifier,
				EM3MappingType.InvoiceOrderNumber,
				EM3MappingType.InvoiceNumber,
				EM3MappingType.InvoiceItemQuantity,
				EM3MappingType.InvoiceItemUnitPrice,
				EM3MappingType.InvoiceItemPriceUnit
			}
		End Get
	End Property

	''' <summary>
	''' Returns two entries for the same file name without its directory, one as a Tif voucher and
	''' one as an Archive voucher.
	''' </summary>
	Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
		Dim VF As New List(Of VoucherFile) From {
			New VoucherFile(EM3Invoice.VoucherFileTypes.Tif, IO.Path.GetFileName(_currentFileName))
		}

		Dim lVoucherFile = New VoucherFile(EM3Invoice.VoucherFileTypes.Archive, IO.Path.GetFileName(_currentFileName))
		VF.Add(lVoucherFile)
		Return VF
	End Function

	''' <summary>
	''' Looks for the issuer name in the third to sixth line from the bottom of the first page. For
	''' a 40-line page it checks indexes 37, 36, 35 and 34. Any exception, for example on a page
	''' with fewer than six lines, is treated as "not this format".
	''' </summary>
	Protected Overrides Function IsInvoice(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
		Try
			For i = 3 To 6
				Dim line = parsedPDF.Pages(0).Lines(parsedPDF.Pages(0).Lines.Count - i).ToString()
				If line.Contains("Lekkerland") Then
					Return True
				End If
			Next
			Return False
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Finds the first page that has a line whose joined text equals the terms heading. Pages are
	''' removed only when that page's PageNo equals Pages.Count - 1, and then two list entries go.
	''' For example, with five pages and the heading on PageNo 4, RemoveRange(3, 2) drops list
	''' indexes 3 and 4. When no page matches, FirstOrDefault yields 0 and nothing is removed.
	''' </summary>
	Private Sub RemoveAGBPages()
		Dim pageToRemove = CurrentInvoicePDF.Pages.Where(Function(page) page.Lines.Any(Function(line) line.AllItemsTextToString = "AllgemeineGeschäftsbedingungenderLekkerlandSE")).Select(Function(page) page.PageNo).FirstOrDefault()
		If pageToRemove <> 0 AndAlso pageToRemove = CurrentInvoicePDF.Pages.Count - 1 Then
			CurrentInvoicePDF.Pages.RemoveRange(pageToRemove - 1, 2)
		End If
	End Sub

	''' <summary>
	''' The checks run in priority order: "Korrekturbeleg" means a credit note even if "Rechnung"
	''' also appears. "Rechnung" or "Zahlungsverpflichtung" means an invoice, and anything else
	''' throws. It also sets _amountFactor as a side effect.
	''' </summary>
	Private Function GetVoucherType() As VoucherTypeEnum
		Dim typeFound As Boolean = False
		Dim returnType As VoucherTypeEnum = VoucherTypeEnum.None

		If _firstPage.SearchFirstWordItem("Korrekturbeleg", False, Forward) IsNot Nothing Then
			typeFound = True
			returnType = VoucherTypeEnum.CreditNote
		End If

		If Not typeFound AndAlso _firstPage.SearchFirstWordItem("Rechnung", False, Forward) IsNot Nothing Then
			typeFound = True
			returnType = VoucherTypeEnum.Invoice
		End If

		If Not typeFound AndAlso _firstPage.SearchFirstWordItem("Zahlungsverpflichtung", False, Forward) IsNot Nothing Then
			typeFound = True
			returnType = VoucherTypeEnum.Invoice
		End If

		If Not typeFound Then
			Throw New ReadInvoiceFailedException(My.Resources.General_VoucherTypeNotFoundMessage)
		End If

		If returnType = VoucherTypeEnum.CreditNote Then
			_amountFactor = -1
		Else
			_amountFactor = 1
		End If
		Return returnType
	End Function
	''' <summary>
	''' The invoice number joins the trimmed items to the right of "Beleg-Nr." with no separator, so
	''' "123" and "456" give "123456". The date and voucher type come from the fields Init set.
	''' </summary>
	Protected Overrides Function GetHeadInformation() As HeadInformation
		' Rechnungsnummer als Text
		Dim invoiceNumberText As String = ""
		' Rechnungsdatum als Punktdatum
		Dim lInvoiceDate As Date = Nothing
		Dim currency As CurrencyEnum = CurrencyEnum.None
		Dim voucherType As VoucherTypeEnum = VoucherTypeEnum.None

		Dim searchResult As List(Of Ixnovia.Formats.PDF.Reader.PDFLineItem) = Nothing

		' A failed search is rethrown as a ReadInvoiceFailedException, so callers see a parse
		' failure rather than a reader exception.
		Try
			searchResult = FirstPage.GetNextPDFLineItemsRight("Beleg-Nr.")
		Catch
			Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
		End Try

		For Each pdfLineItem In searchResult
			invoiceNumberText += pdfLineItem.Text.Trim()
		Next
		lInvoiceDate = _invoiceDate
		voucherType = _voucherType

		'Währung ermitteln
		Dim currentLabel As String = "EUR"
		' This searches backward for "EUR", the same line FindSumAmounts uses for the totals. The
		' currency becomes EUR as soon as any item on that line contains "eur", ignoring case.
		Dim pdfLineItemLabel As Ixnovia.Formats.PDF.Reader.PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem(currentLabel, False, Backward)
		If pdfLineItemLabel Is Nothing Then
			Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
		End If

		Dim lineIndex As Integer = pdfLineItemLabel.PDFLine.Index
		Dim pdfLine As Ixnovia.Formats.PDF.Reader.PDFLine = pdfLineItemLabel.PDFLine.PDFPage.Lines(lineIndex)
		For Each lineItem In pdfLine.Items
			If lineItem.Text.ToLower.Contains("eur") Then
				currency = CurrencyEnum.EUR
				Exit For
			End If
		Next

		If currency = -1 Then
			Throw New ReadInvoiceFailedException(My.Resources.General_CurrencyUnexpectedMessage)
		End If

		Return New HeadInformation(invoiceNumberText, lInvoiceDate, currency, voucherType)
	End Function
	''' <summary>
	''' Returns one period. A field still at its default value yields Date.MinValue, so a missing
	''' date never raises an error here.
	''' </summary>
	Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
		Dim perfPeriod As PerformancePeriod = Nothing
		Dim PerformanceList As New List(Of PerformancePeriod)
		Dim emptyDate = New Date(1, 1, 1)
		Dim periodStart As DateTime = Nothing
		Dim periodStop As DateTime = Nothing

		If (_performacePeriodStart <> emptyDate) Then
			periodStart = _performacePeriodStart
		Else
			periodStart = Date.MinValue
		End If

		If (_performacePeriodStop <> emptyDate) Then
			periodStop = _performacePeriodStop
		Else
			periodStop = Date.MinValue
		End If

		perfPeriod = New PerformancePeriod(periodStart, periodStop)
		PerformanceList.Add(perfPeriod)

		Return PerformanceList
	End Function
	''' <summary>
	''' The sender comes from the line after the "Auslieferndes" label, which holds the company
	''' name, then a segment delimited by items containing "*", then the street. For example, with
	''' items [Foo, GmbH, *, Lager, Nord, *, Str.1, Ort], tokenStart is 2 and tokenEnd is 5. The
	''' company is "Foo GmbH ", the details are "Lager Nord ", and the street is "Str.1". Item Index
	''' values are used directly as positions in Items.
	''' </summary>
	Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As Ixnovia.Formats.PDF.Reader.PDF) As List(Of ParserAddress)
		Dim lSenderAddressLines As Ixnovia.Formats.PDF.Reader.PDFLine
		Dim senderCompanyName As String = ""
		Dim senderStreet As String
		Dim senderCity As String
		Dim senderVatId As String

		Dim lineStartIndex As Integer

		Dim lHit = FirstPage.SearchFirstWordItem("Auslieferndes", False, Forward)
		lSenderAddressLines = lHit?.PDFLine
		If lSenderAddressLines Is Nothing Then
			Throw New ReadInvoiceFailedException(My.Resources.Lekkerland_NoSenderAddressLine)
		End If
		lineStartIndex = lSenderAddressLines.Index + 1

		Dim line As Ixnovia.Formats.PDF.Reader.PDFLine = FirstPage.Lines(lineStartIndex)

		If line Is Nothing Then
			Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
		End If

		' If no item contains "*", tokenStart stays 0, so the company-name loop exits at once and
		' the name stays empty.
		Dim tokenStart As Integer
		For Each lineItem In line.Items
			If lineItem.ToString.Contains("*") Then
				tokenStart = lineItem.Index
				Exit For
			End If
		Next

		For Each lineItem In line.Items
			If lineItem.Index = tokenStart Then Exit For
			senderCompanyName += lineItem.ToString + " "
		Next

		Dim tokenEnd As Integer
		For Each lineItem In line.Items
			If lineItem.ToString.Contains("*") AndAlso lineItem.Index > tokenStart Then
				tokenEnd = lineItem.Index
				Exit For
			End If
		Next

		senderStreet = line.Items(tokenEnd + 1).ToString

		' The city is the first item of the next line unless that line starts with "TEL:". In that
		' case it is the second item after the closing "*" on the same line ("Ort" in the example
		' above).
		Dim streetIndex = FirstPage.Lines(lineStartIndex + 1)

		If streetIndex.Items(0).ToString <> "TEL:" Then
			senderCity = streetIndex.Items(0).ToString
		Else
			senderCity = line.Items(tokenEnd + 2).ToString
		End If

		' Hier wird die Umsatzsteuer-ID geparsed

		senderVatId = ""
		' When the "USt.-IdNr." label exists, the fourth item to its right is the ID. It moves to
		' the fifth item when the fourth is the "No.:" part of a two-language label. Otherwise the
		' first item after "Ust-Id.Nr.:" is used.
		If FirstPage.SearchFirstWordItem("USt.-IdNr.", False, Backward) IsNot Nothing Then
			Dim vatItems As List(Of Ixnovia.Formats.PDF.Reader.PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("USt.-IdNr.")
			If vatItems Is Nothing OrElse vatItems.Count < 4 Then
				Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
			End If

			senderVatId = vatItems.Item(3).Text
			If senderVatId = "No.:" AndAlso vatItems.Count > 4 Then
				senderVatId = vatItems.Item(4).Text
			End If
		Else
			Dim vatId As List(Of Ixnovia.Formats.PDF.Reader.PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Ust-Id.Nr.:")
			If vatId Is Nothing OrElse vatId.Count < 1 Then
				Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
			End If
			senderVatId = vatId.Item(0).Text
		End If

		' Hier wird die Finanzamt ID geparsed

		Dim pattern As New System.Text.RegularExpressions.Regex("(\d)?\d{3}\/\d{4}(\d)?\/\d{2}(\d)?\d")
		Dim senderTaxId As String = ""

		' Any failure while looking for the tax number is swallowed, so senderTaxId can stay empty
		' without stopping the parse.
		Try
			Dim senderTaxIds As List(Of Ixnovia.Formats.PDF.Reader.PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Tax")

			If senderTaxIds IsNot Nothing AndAlso senderTaxIds.Count <> 0 Then
				For Each taxItem As Ixnovia.Formats.PDF.Reader.PDFLineItem In senderTaxIds
					If pattern.IsMatch(taxItem.Text) Then
						senderTaxId += taxItem.Text
					End If
				Next
			End If

		Catch ex As Exception
			'Nach Finanzamt ID gesucht, kann sein dass die Nummer fehlt, dafür nicht kritisch
		End Try

		Dim senderAddress As New ParserAddress(AddressTypeEnum.SenderAddress, senderCompanyName, senderStreet, senderCity, senderTaxId, senderVatId)
		Dim senderAddressAdditionalDetails As String = ""
		' Only items strictly between the two "*" markers go into the address details, each
		' followed by a space.
		For Each lineItem In line.Items
			If lineItem.Index > tokenStart AndAlso lineItem.Index < tokenEnd Then
				senderAddressAdditionalDetails += lineItem.ToString + " "
			End If
		Next
		Dim iban As String = FindIBAN()
		' The first item to the right of "TEL:" becomes the telephone number, found with a
		' backward search.
		Dim tel As String = _firstPage.GetNextPDFLineItemsRight("TEL:", Backward)(0).ToString()
		senderAddress.Address = senderAddressAdditionalDetails
		senderAddress.IBAN = iban
		senderAddress.TelephoneNo = tel

		Return New List(Of ParserAddress) From {senderAddress}
	End Function
	Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
		Return FindAdresses(AddressTypeEnum.BillingAddress)
	End Function
	''' <summary>
	''' Shared by the billing and delivery getters. Both read the same line range and separate the
	''' two columns by x coordinate, using the bounds from FindBoundingValues. On each line,
	''' collection stops at an item containing "tel:" or "fax:". Text gathered before that item is
	''' still kept, because the GoTo jumps to the add step.
	''' </summary>
	Private Function FindAdresses(type As AddressTypeEnum) As List(Of ParserAddress)
		Dim addressLines As New List(Of Ixnovia.Formats.PDF.Reader.PDFLine)
		Dim result As New List(Of ParserAddress)

		For lineIndex = _adressLineStartIndex To _adressLineStopIndex
			addressLines.Add(FirstPage.Lines(lineIndex))
		Next

		Dim addressItems As New List(Of String)

		For Each addressLine In addressLines
			Dim addressBody As String = ""
			Select Case type
				Case AddressTypeEnum.SenderAddress
				Case AddressTypeEnum.BillingAddress
					For Each addressItem In addressLine.Items
						If addressItem.Text.ToLower.Contains("tel:") Then
							Exit For
						End If
						If addressItem.Text.ToLower.Contains("fax:") Then
							GoTo NextIteration
						End If
						' Billing items must end at or before the split value. Delivery items must
						' start at or after it and end at or before _splitAddresses.
						If addressItem.RightBound <= _splitAdressValue Then
							addressBody += addressItem.Text + " "
						End If
					Next
				Case AddressTypeEnum.DeliveryAddress
					For Each addressItem In addressLine.Items
						If addressItem.Text.ToLower.Contains("tel:") Then
							Exit For
						End If
						If addressItem.Text.ToLower.Contains("fax:") Then
							GoTo NextIteration
						End If
						If addressItem.LeftBound >= _splitAdressValue AndAlso addressItem.RightBound <= _splitAddresses Then
							addressBody += addressItem.Text + " "
						End If
					Next
			End Select
NextIteration:
			If addressBody <> "" Then
				addressItems.Add(addressBody)
			End If
		Next
		' At least three non-empty lines are required: the first is the company, the
		' second-to-last the street, and the last the postcode and city. With four or more lines,
		' the second becomes the additional name. With five or more, lines between the second and
		' the second-to-last are not used.
		If addressItems.Count < 3 Then
			Throw New ReadInvoiceFailedException(My.Resources.General_AdressIncompleteMessage)
		End If

		Dim zip As String = Nothing
		Dim city As String = Nothing
		' Each line ends with a trailing space from the joins. A dash in the first token means a
		' 7-character country-prefixed postcode: "D-12345 Berlin " gives zip "D-12345" and city
		' "Berlin". Otherwise 5 characters are taken: "12345 Berlin " gives "12345" and "Berlin".
		If addressItems(addressItems.Count - 1).Split(" "c)(0).Contains("-") Then
			zip = addressItems(addressItems.Count - 1).Substring(0, 7).Trim
			city = addressItems(addressItems.Count - 1).Substring(8).Trim
		Else
			zip = addressItems(addressItems.Count - 1).Substring(0, 5).Trim
			city = addressItems(addressItems.Count - 1).Substring(5).Trim
		End If

		Dim street As String = addressItems(addressItems.Count - 2).Trim
		Dim company As String = addressItems(0).Trim
		Dim [optional] As String = ""
		If addressItems.Count >= 4 Then
			[optional] = addressItems(1).Trim
		End If
		Dim pAdress As New ParserAddress(type, company, zip, city, "", "")
		pAdress.AdditionalAddressName = [optional].Trim
		pAdress.Address = street
		result.Add(pAdress)
		Return result
	End Function
	Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
		Return FindAdresses(AddressTypeEnum.DeliveryAddress)
	End Function
	''' <summary>
	''' Joins the items after "Belegdatum", replacing ":" with spaces, and converts the trimmed text
	''' with Visual Basic's implicit String-to-Date conversion, so the result depends on the current
	''' culture. A failed conversion throws with the raw text appended.
	''' </summary>
	Private Function FindInvoiceDate() As Date
		Dim date1 As Date = New Date(1, 1, 1)
		Dim dateItems As List(Of Ixnovia.Formats.PDF.Reader.PDFLineItem) = _firstPage.GetNextPDFLineItemsRight("Belegdatum")
		If dateItems Is Nothing OrElse dateItems.Count = 0 Then
			Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
		End If

		Dim result As String = ""
		For Each lineItem In dateItems
			result += lineItem.Text.Replace(":", " ")
		Next

		Try
			date1 = result.Trim
		Catch
			Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage + result)
		End Try

		Return date1
	End Function
	''' <summary>
	''' The labels are tried in order: "Leistungsdatum", then "Abrechnungszeitraum", then
	''' "Verkaufszeitraum". The dates to the right of the first match are read. With two or more
	''' dates, the first is the period start and the second is both the period stop and the delivery
	''' date. With one date, all three are set to it.
	''' </summary>
	Private Sub FindDeliveryDate()
		Dim dateItems As List(Of Ixnovia.Formats.PDF.Reader.PDFLineItem) = CurrentInvoicePDF.SearchContainingItems("Leistungsdatum", False, Forward)
		Dim termData1 As List(Of Date)

		If dateItems Is Nothing OrElse dateItems.Count = 0 Then
			dateItems = CurrentInvoicePDF.SearchContainingItems("Abrechnungszeitraum", False, Forward)
			If dateItems Is Nothing OrElse dateItems.Count = 0 Then
				dateItems = CurrentInvoicePDF.SearchContainingItems("Verkaufszeitraum", False, Forward)
				If dateItems Is Nothing OrElse dateItems.Count = 0 Then
					Throw New ReadInvoiceFailedException(My.Resources.General_DeliveryDateNotFound)
				End If
			End If
		End If

		termData1 = CurrentInvoicePDF.GetNextPDFLineItemsRight(Of Date)(dateItems(0).Text, Forward)
		If termData1.Count > 1 Then
			_deliveryDate = termData1(1)
			_performacePeriodStart = termData1(0)
			_performacePeriodStop = termData1(1)
		Else
			If termData1 Is Nothing OrElse termData1.Count = 0 Then
				Throw New ReadInvoiceFailedException(My.Resources.General_DeliveryDateNotFound)
			End If
			_deliveryDate = termData1(0)
			_performacePeriodStart = termData1(0)
			_performacePeriodStop = termData1(0)
		End If
	End Sub
	''' <summary>
	''' Tries "IBAN:" first and falls back to the bare word only when the reader reports the word as
	''' not found. The items are joined without spaces and cut at the first comma, so "AB12" and
	''' "3456,X" give "AB123456".
	''' </summary>
	Private Function FindIBAN() As String
		'Liste mit PDFLineItems um IBAN
		Dim ibanItems As List(Of Ixnovia.Formats.PDF.Reader.PDFLineItem)

		Try
			ibanItems = FirstPage.GetNextPDFLineItemsRight("IBAN:")
		Catch ex As Ixnovia.Formats.PDF.Reader.PDFWordNotFoundException
			ibanItems = FirstPage.GetNextPDFLineItemsRight("IBAN")
		End Try

		If ibanItems Is Nothing OrElse ibanItems.Count = 0 Then
			Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
		End If

		Dim result As String = ""
		For Each ibanItem In ibanItems
			result += ibanItem.Text
		Next

		'Wenn möglich alles nach "," löschen
		If result.Contains(",") Then
			result = result.Before(",")
		End If
		Return result
	End Function

	''' <summary>
	''' Must run before FindAdresses, which reads the four bounds set here. For example,
	''' "Lieferanschrift" at Left 300 gives a split of 295, and "Zahlungsbedingung" at Left 420
	''' gives a right limit of 370. The first "Fax:" line, or the first "Tel:" line if there is no
	''' fax, ends the range.
	''' </summary>
	Private Sub FindBoundingValues()
		Dim adrItem As Ixnovia.Formats.PDF.Reader.PDFLineItem

		adrItem = FirstPage.SearchFirstWordItem("Lieferanschrift", True, Forward)
		If adrItem Is Nothing Then
			Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
		End If
		_splitAdressValue = adrItem.Left - 5
		_adressLineStartIndex = adrItem.PDFLine.Index + 1

		Dim pdfLineItem As Ixnovia.Formats.PDF.Reader.PDFLineItem = FirstPage.SearchFirstWordItem("Fax:", False, Forward)
		If pdfLineItem Is Nothing Then
			pdfLineItem = FirstPage.SearchFirstWordItem("Tel:", False, Forward)
			If pdfLineItem Is Nothing Then
				Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
			End If
		End If
		_adressLineStopIndex = pdfLineItem.PDFLine.Index

		Dim adrSplitItems2 As Ixnovia.Formats.PDF.Reader.PDFLineItem
		adrSplitItems2 = FirstPage.SearchFirstWordItem("Zahlungsbedingung", True, Forward)
		If adrSplitItems2 Is Nothing Then
			Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
		End If
		_splitAddresses = adrSplitItems2.Left - 50
	End Sub
	''' <summary>
	''' Classifies a row by its cell count. One cell is a follower when it has an
	''' "Artikelbezeichnung" cell, unless its text matches footer words. Two to seven cells are
	''' ignored. Eight to eleven cells start an item, unless the unit price is "0,000". Any row
	''' mentioning "Anzahl Pakete" is ignored. A one-cell row without a description, or a row with 0
	''' or more than 11 cells, throws.
	''' </summary>
	Private Function GetLineType(tableRow As Ixnovia.Formats.PDF.Reader.PDFTable.TableRow) As RowLineType
		Dim cellCount As Integer = tableRow.TableCells.Count
		Dim result As RowLineType = RowLineType.PositionStart

		Dim foundType As Boolean = False
		Select Case cellCount
			Case 1
				If tableRow.TableCells.Item("Artikelbezeichnung") IsNot Nothing Then
					result = RowLineType.PositionFollower
					foundType = True
				End If
				If tableRow.ToString.Contains("VATIDno") OrElse tableRow.ToString.Contains("Belegdatum") OrElse tableRow.ToString.Contains("Summe") OrElse tableRow.ToString.Contains("Gesamtsumme") OrElse tableRow.ToString.Equals("der") OrElse tableRow.ToString.Equals("Gläubiger") Then
					result = RowLineType.NotNeeded
					foundType = True
				End If

			Case 2
				result = RowLineType.NotNeeded
				foundType = True
			Case 3
				result = RowLineType.NotNeeded
				foundType = True
			Case 4, 5, 6, 7
				result = RowLineType.NotNeeded
				foundType = True
			Case 8, 9, 10, 11
				result = RowLineType.PositionStart
				foundType = True
				' Besides dropping the row, this sets _stopFollower, which GetInvoiceItems reads
				' for the following row.
				If (tableRow.TableCells.Item("Einzelpreis") IsNot Nothing) AndAlso (tableRow.TableCells.Item("Einzelpreis").ToString = "0,000") Then
					result = RowLineType.NotNeeded
					foundType = True
					_stopFollower = True
				End If
		End Select

		If tableRow.TableCells.ToString().Contains("Anzahl Pakete") Then
			result = RowLineType.NotNeeded
			foundType = True
		End If

		If Not foundType Then
			Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage + ": " + tableRow.ToString)
		End If

		Return result
	End Function
	''' <summary>
	''' Each item stays pending in lastInvoiceItem until the next start row or the end of the table
	''' adds it, so follower rows can still append text to it. Every item gets the delivery date
	''' from FindDeliveryDate.
	''' </summary>
	Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
		Dim positionsTable As Ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing
		Dim InvoiceItems As New List(Of ParserInvoiceItem)

		positionsTable = FindInvoicePositionTable()
		If positionsTable Is Nothing Then
			Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
		End If

		Dim lastInvoiceItem As ParserInvoiceItem = Nothing
		Dim counter As Integer = 0
		Dim lDeliveryDate As Date = _deliveryDate
		Dim lLieferscheindNo = ""
		Dim lAuftragsNo = ""

		For Each tableRow In positionsTable.Rows
			Dim rowType As RowLineType = GetLineType(tableRow)
			' The flag is cleared when a follower row consumes it, or when a start row comes
			' first.
			If rowType = RowLineType.PositionFollower AndAlso _stopFollower Then
				rowType = RowLineType.NotNeeded
				_stopFollower = False
			ElseIf rowType = RowLineType.PositionStart Then
				_stopFollower = False
			End If

			Select Case rowType
				Case RowLineType.PositionStart
					If lastInvoiceItem IsNot Nothing Then InvoiceItems.Add(lastInvoiceItem)
					' UST holds a percent. Example: Gesamtpreis 10,00 with UST 7 gives value 0.07,
					' vatPercent 7, grossAmount 10.00 and netAmount 10.70. For a credit note,
					' _amountFactor makes these -10.00 and -10.70.
					Dim value As Decimal = CDec(tableRow.TableCells.Item("UST").CellValue) / 100
					Dim vatPercent As Decimal = value * 100
					Dim grossAmount As Decimal = CDec(tableRow.TableCells.Item("Gesamtpreis").CellValue) * _amountFactor
					Dim netAmount As Decimal = grossAmount * (1 + value)
					Dim VatAmount As Boolean = True
					counter += 1
					lastInvoiceItem = New ParserInvoiceItem(counter, vatPercent, grossAmount, netAmount, VatAmount)

					Dim articleNumber = New ArticleNumber(ArticleNumberTypeEnum.SupplierSpecific)
					articleNumber.ArticleNo = tableRow.TableCells.Item("Art-Nr.").CellValue

					Dim articleDescription As String = tableRow.TableCells.Item("Artikelbezeichnung").ToString
					Dim unitPriceNet As Decimal
					' For rows whose description contains "Prov", the unit price is the row total
					' (grossAmount here) instead of the Einzelpreis cell.
					If articleDescription.Contains("Prov") Then
						unitPriceNet = grossAmount
					Else
						unitPriceNet = CDec(tableRow.TableCells.Item("Einzelpreis").CellValue) * _amountFactor
					End If

					With lastInvoiceItem
						.Quantity = CDec(tableRow.TableCells.Item("gel").CellValue)
						.UnitPriceNet = unitPriceNet
						.PriceUnit = tableRow.TableCells.Item("MEH").CellValue
						.ArticleNumbers.Add(articleNumber)
						.ArticleDescription = articleDescription
						.GoodsGroup = If(tableRow.TableCells.Item("EKW") Is Nothing, "", tableRow.TableCells.Item("EKW").CellValue)
						.DeliveryDate = lDeliveryDate
						.ShippingOrderNo = lLieferscheindNo
						.OrderNo = lAuftragsNo
					End With
				Case RowLineType.PositionFollower
					' The first follower fills an empty description. Later followers are appended
					' to AdditionalArticleDescription, each with a trailing space.
					If lastInvoiceItem.ArticleDescription = "" Then
						lastInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Artikelbezeichnung").ToString
					Else
						With lastInvoiceItem
							.AdditionalArticleDescription += tableRow.TableCells.Item("Artikelbezeichnung").ToString + " "
						End With
					End If
				Case RowLineType.NotNeeded
				Case Else
					Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoLineTypeMessage, rowType))
			End Select
		Next
		If lastInvoiceItem IsNot Nothing Then InvoiceItems.Add(lastInvoiceItem)

		' The check uses exact Decimal equality with no tolerance: items with NetAmount 10.70 and
		' 5.35 pass only if _netAmount is exactly 16.05.
		If InvoiceItems.Select(Function(elm) elm.NetAmount).Sum <> _netAmount Then
			Throw New ReadInvoiceFailedException(My.Resources.General_CheckSumErrorMessage)
		End If

		Return InvoiceItems
	End Function
	''' <summary>
	''' Defines the positions table for the reader. Either header variant starts it, and any of the
	''' footer phrases ends it. PageLowerBoundAsTableEndAllowed is set to True so the table may also
	''' stop at the bottom of a page. The column names are the keys that GetLineType and
	''' GetInvoiceItems look up, so renaming a column needs matching changes there.
	''' </summary>
	Private Function FindInvoicePositionTable() As Ixnovia.Formats.PDF.Reader.PDFTable.Table
		Dim positionsTable As Ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing

		Dim tableDescrStartSequence As New List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableTerminationSequence)
		tableDescrStartSequence.Add(
		   CreateTableTerminationSequence(New String() {"Art.-Nr.", "100", "mindestens", "%"},
			   Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TextContains,
			   False)
		   )
		tableDescrStartSequence.Add(
		   CreateTableTerminationSequence(New String() {"Art.-Nr.", "mindestens", "%"},
			   Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TextContains,
			   False)
		   )

		Dim tableDescrTermSequence As New List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableTerminationSequence)
		tableDescrTermSequence.Add(
			CreateTableTerminationSequence(New String() {"Anzahl", "Pakete/Karton/Artikel:"},
				Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TextContains,
				False)
			)
		tableDescrTermSequence.Add(
			CreateTableTerminationSequence(New String() {"Anzahl", "Pakete/Kartons/Artikel/Pfand:"},
				Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TextContains,
				False)
			)
		tableDescrTermSequence.Add(
			CreateTableTerminationSequence(New String() {"Darstellung", "der", "Verkaufseinheiten"},
				Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TextContains,
				False)
			)
		tableDescrTermSequence.Add(
			CreateTableTerminationSequence(New String() {"Summe", "EKW"},
				Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TextContains,
				False)
			)
		tableDescrTermSequence.Add(
			CreateTableTerminationSequence(New String() {"Warenwert", "UVP", "UST-Satz"},
				Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TextContains,
				False)
			)
		tableDescrTermSequence.Add(
			CreateTableTerminationSequence(New String() {"Sie", "haben", "eine", "Reklamation?"},
				Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TextContains,
				False)
			)
		tableDescrTermSequence.Add(
			 CreateTableTerminationSequence(New String() {"Auslieferndes", "Logistikcenter"},
				Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TextContains,
				False)
			)

		' Columns are fixed horizontal ranges on the page. "Art-Nr." and "Artikelbezeichnung"
		' overlap between 269 and 270, and no column covers 443 to 500. POS, gel and UST must have
		' values.
		Dim tableDescrColumns As New List(Of Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription)
		tableDescrColumns.Add(
			New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("POS",
				12, 31, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueRequired))
		tableDescrColumns.Add(
			New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("gel",
				63, 89, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueRequired))
		tableDescrColumns.Add(
			New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("MEH",
				90, 111, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueOptional))
		tableDescrColumns.Add(
			New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("Inhalt",
				112, 140, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueOptional))
		tableDescrColumns.Add(
			New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("PAK",
				141, 230, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueOptional))
		tableDescrColumns.Add(
			New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("Art-Nr.",
				236, 270, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueOptional))
		tableDescrColumns.Add(
			 New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("Artikelbezeichnung",
				269, 412, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueOptional))
		tableDescrColumns.Add(
			 New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("EKW",
				413, 442, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueOptional))
		tableDescrColumns.Add(
			 New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("Einzelpreis",
				501, 548, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueOptional))
		tableDescrColumns.Add(
			 New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("Gesamtpreis",
				549, 606, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueOptional))
		tableDescrColumns.Add(
			 New Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription("UST",
				607, 630, Ixnovia.Formats.PDF.Reader.PDFTable.TableColumnDescription.ColumnValueRequirements.ValueRequired))

		Dim tableDescr As New Ixnovia.Formats.PDF.Reader.PDFTable.TableDescription(
			"Positionstabelle",
			tableDescrStartSequence,
			tableDescrTermSequence,
			tableDescrColumns) With {.PageLowerBoundAsTableEndAllowed = True}

		' Any reader failure is rethrown with its message and stack trace appended to the
		' parse-failure text.
		Try
			positionsTable = CurrentInvoicePDF.GetTable(tableDescr)
		Catch ex As Exception
			Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
		End Try

		Return positionsTable
	End Function
	''' <summary>
	''' Returns one invoice-level sum built from the fields FindSumAmounts filled, carrying every
	''' entry of InvoiceItems.
	''' </summary>
	Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
		Dim result As New List(Of ParserSumAmount)

		Dim Artikels As New List(Of ISumItem)
		For Each invoiceItem In InvoiceItems
			Artikels.Add(invoiceItem)
		Next

		Dim SumItem As New ParserSumAmount(EM3Invoice.SumAmountLevels.Invoice, _netAmount, _vATAmount, _grossAmount, Artikels)

		result.Add(SumItem)

		Return result
	End Function

	Protected Overrides Function GetTotalGrossAmount() As Decimal
		Return _grossAmount
	End Function

	''' <summary>
	''' Reads the last line ending in "EUR". It must have 4 to 6 items, all numeric except the final
	''' "EUR". The gross total is the item before "EUR". The net total is the item whose LeftBound
	''' lies strictly between 310 and 360.
	''' </summary>
	Private Sub FindSumAmounts()
		Dim pdfLine As Ixnovia.Formats.PDF.Reader.PDFLine = CurrentInvoicePDF.SearchFirstWordItem("EUR", False, Backward)?.PDFLine
		If pdfLine Is Nothing Then
			Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
		End If

		If pdfLine.Items.Count < 4 Or pdfLine.Items.Count > 6 Then
			Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
		End If

		For i = 0 To pdfLine.Items.Count - 2
			If Not IsNumeric(pdfLine.Items(i).Text) Then
				Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
			End If
		Next
		If (pdfLine.Items(pdfLine.Items.Count - 1).Text <> "EUR") Then
			Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
		End If

		_grossAmount = CDec(pdfLine.Items(pdfLine.Items.Count - 2).Text) * _amountFactor

		Dim netIndex As Integer = (From e In pdfLine.Items
								   Where e.LeftBound > 310 And e.LeftBound < 360
								   Select e.Index).DefaultIfEmpty(-1).First

		If netIndex = -1 Then
			Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
		End If

		_netAmount = CDec(pdfLine.Items(netIndex).Text) * _amountFactor


		' The gap between "EUR" and the net item gives the number of VAT amounts. In [x, 100,00,
		' 7,00, 107,00, EUR], net is at 1 and the gap is 3, so VAT is 7,00. In [100,00, 5,00,
		' 19,00, 124,00, EUR], net is at 0 and the gap is 4, so VAT is 5,00 + 19,00 = 24,00.
		Select Case pdfLine.Items.Last.Index - netIndex
			Case 3
				_vATAmount = CDec(pdfLine.Items(netIndex + 1).Text) * _amountFactor
			Case 4
				_vATAmount = (CDec(pdfLine.Items(netIndex + 1).Text) + CDec(pdfLine.Items(netIndex + 2).Text)) * _amountFactor
			Case Else
				Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
		End Select

	End Sub
End Class
