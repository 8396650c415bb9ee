' Recognises one supplier's PDF invoices and credit notes and turns them into the EM3 invoice
' model by finding fixed label words and reading text at set line offsets and x-positions. Init
' must run first. It caches the first page, classifies the voucher, and stores address line
' ranges, the address column boundary, the footer totals and the invoice date in fields that the
' later Get overrides only read. Addresses are cut from first-page line ranges, head data from the
' lines below label words, and positions from a table bounded by header and footer word sequences.
' Table rows are classified by cell count and text, and a shared follower flag lets at most one
' single-cell row after a position extend that position's description.
Imports Ixnovia.Formats.PDF.Reader
Imports Ixnovia.Formats.PDF.Reader.PDFTable
Imports EM3.V2.Base
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' When a required label word is not found, the methods throw ReadInvoiceFailedException with a
''' resource message instead of returning partial data.
''' </summary>
Public Class Deutz
    Inherits PdfParser
    ' ReSharper disable once InconsistentNaming
    Private _currentFileName As String = ""
    ' ReSharper disable once InconsistentNaming
    Private ReadOnly _currentPDF As PDF = Nothing
    ' ReSharper disable once InconsistentNaming
    Private _firstPage As PDFPage = Nothing
    ' ReSharper disable once InconsistentNaming
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    ' ReSharper disable once InconsistentNaming
    Private _splitAdressValue As Decimal = 0
    ' ReSharper disable once InconsistentNaming
    Private ReadOnly _splitAddresses As Decimal = 0

    ''' <summary>
    ''' First-page line indexes of the delivery and billing address blocks, set by
    ''' FindBoundingValues; FindAdresses treats the start as inclusive and the stop, the line
    ''' holding the country word, as exclusive.
    ''' </summary>
    Private _deliveryAdressLineStartIndex As Integer = 0
    Private _invoiceAdressLineStartIndex As Integer = 0
    Private _deliveryAdressLineStopIndex As Integer = 0
    Private _invoiceAdressLineStopIndex As Integer = 0

    ''' <summary>
    ''' Horizontal limit 50 units left of the NUMMER label, computed by FindBoundingValues.
    ''' </summary>
    Private _splitNumbers As Decimal = 0
    ''' <summary>
    ''' Footer totals filled once by FindSumAmounts during Init; each stays 0 when no item fits its
    ''' search window.
    ''' </summary>
    Private _grossAmount As Decimal = 0
    Private _vATAmount As Decimal = 0
    Private _netAmount As Decimal = 0
    ''' <summary>
    ''' These dates are only assigned in Init, each to the parsed invoice date.
    ''' </summary>
    Private _deliveryDate As Date = Nothing
    Private _performacePeriodStart As Date = Nothing
    Private _performacePeriodStop As Date = Nothing
    Private _invoiceDate As Date = Nothing

    ''' <summary>
    ''' True means a single-cell table row is skipped. It is cleared at each position start and set
    ''' again after one follower row, and as a field it keeps its value between calls.
    ''' </summary>
    Private _stopFollower As Boolean = True

    ''' <summary>
    ''' Shorthands for the reader's search directions; one label word can then locate either its
    ''' first or its last occurrence, as with the two Deutschland lines in FindBoundingValues.
    ''' </summary>
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward
    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return _firstPage
        End Get
    End Property

    ''' <summary>
    ''' Order matters here: _firstPage must be set before the helpers that search it, and
    ''' _invoiceDate is computed here because GetHeadInformation and GetPerformancePeriod only read
    ''' the stored value. A missing label makes one of the helpers throw and aborts Init.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName

        _firstPage = CurrentInvoicePDF.Pages.First

        ' Throws if neither voucher word appears on the first page.
        _voucherType = GetVoucherType()

        FindBoundingValues()
        FindSumAmounts()
        _invoiceDate = FindInvoiceDate()
        _deliveryDate = _invoiceDate
        _performacePeriodStart = _invoiceDate
        _performacePeriodStop = _invoiceDate
    End Sub

    Protected Overrides ReadOnly Property InvoiceTypeName As String = "Deutz"
    Protected Overrides ReadOnly Property InvoiceTypeId As Integer = 7

    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From
            {
                EM3MappingType.VoucherNo,
                EM3MappingType.InvoiceDate,
                EM3MappingType.PerformancePeriodStartDate,
                EM3MappingType.PerformancePeriodEndDate,
                EM3MappingType.DueDate,
                EM3MappingType.DeliveryNoteDate,
                EM3MappingType.SenderAddressName,
                EM3MappingType.SenderAddressName2,
                EM3MappingType.SenderAddressName3,
                EM3MappingType.SenderAddressName4,
                EM3MappingType.SenderAddressAddress1,
                EM3MappingType.SenderAddressStreet,
                EM3MappingType.SenderAddressZipCode,
                EM3MappingType.SenderAddressCity,
                EM3MappingType.SenderAddressCountryCode,
                EM3MappingType.SenderAddressVATIdentificationNumber,
                EM3MappingType.SenderAddressTaxCode,
                EM3MappingType.BillingAddressName,
                EM3MappingType.BillingAddressName2,
                EM3MappingType.BillingAddressName3,
                EM3MappingType.BillingAddressName4,
                EM3MappingType.BillingAddressAddress1,
                EM3MappingType.BillingAddressStreet,
                EM3MappingType.BillingAddressZipCode,
                EM3MappingType.BillingAddressCity,
                EM3MappingType.BillingAddressEmailAddress,
                EM3MappingType.BillingAddressCountryCode,
                EM3MappingType.BillingAddressIBAN,
                EM3MappingType.BillingAddressBIC,
                EM3MappingType.BillingAddressVATIdentificationNumber,
                EM3MappingType.PaymentConditions,
                EM3MappingType.PaymentConditionsCashDiscountDays,
                EM3MappingType.PaymentConditionsCashDiscountPercent
            }
        End Get
    End Property

    ''' <summary>
    ''' Registers the same file twice, once as the original and once as an original part;
    ''' Path.GetFileName drops the directory, so only the bare name is stored.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Return New List(Of VoucherFile) From
               {
                   New VoucherFile(EM3Invoice.VoucherFileTypes.Original,
                       Path.GetFileName(_currentFileName)),
                   New VoucherFile(EM3Invoice.VoucherFileTypes.Original_Part,
                       Path.GetFileName(_currentFileName))
               }
    End Function

    ''' <summary>
    ''' Recognition rests only on the first line of the first page. That line needs at least four
    ''' items, with the first reading "same" and the second "deutz-fahr", both compared trimmed and
    ''' lower-cased. Any exception, such as First throwing on a PDF without pages or lines, becomes
    ''' False.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            Dim items = parsedPDF.Pages.First.Lines.First.Items

            If items Is Nothing OrElse
               items.Count < 4 Then Return False

            If items(0).Text.Trim.ToLower <> "same" Then Return False
            If items(1).Text.Trim.ToLower <> "deutz-fahr" Then Return False
        Catch ex As Exception
            Return False
        End Try


        Return True
    End Function

    ''' <summary>
    ''' Row classes for the position table: GetInvoiceItems builds items from PositionStart rows,
    ''' appends PositionFollower rows to the open item and skips NotNeeded rows.
    ''' </summary>
    Private Enum RowLineType
        PositionStart
        PositionFollower
        NotNeeded
        DeliveryDateLine
        LieferscheinLine
        AuftragLine
    End Enum


    ''' <summary>
    ''' "Rechnung" is checked first, so a first page containing both words is classified as an
    ''' invoice, and a credit note is recognised only when "Rechnung" is absent.
    ''' </summary>
    Private Function GetVoucherType() As VoucherTypeEnum
        Dim foundVoucherType = False
        Dim retval = VoucherTypeEnum.None
        If _firstPage.SearchFirstWordItem("Rechnung", False, Forward) IsNot Nothing Then
            foundVoucherType = True
            retval = VoucherTypeEnum.Invoice
        End If
        If Not foundVoucherType Then
            If _firstPage.SearchFirstWordItem("Gutschrift", False, Forward) IsNot Nothing Then
                foundVoucherType = True
                retval = VoucherTypeEnum.CreditNote
            End If
        End If

        If Not foundVoucherType Then Throw New ReadInvoiceFailedException(My.Resources.General_VoucherTypeNotFoundMessage)

        Return retval
    End Function

    ''' <summary>
    ''' The invoice number is read from the line directly below the NUMMER label. Items that start
    ''' at or right of NUMMER's left edge and end before a point 5 units left of DATUM are joined
    ''' without spaces; for example, items "12" and "345" in that window give "12345".
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim retval As HeadInformation = Nothing
        Dim invoiceNo = ""
        Dim invoiceDate As New Date
        Dim currency = CurrencyEnum.None

        Dim searchDateLine = FirstPage.SearchFirstWordItem("DATUM", True, Forward)
        If searchDateLine Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        Dim searchDateLeft = searchDateLine.Left - 5

        Dim searchNumberLine = FirstPage.SearchFirstWordItem("NUMMER", True, Forward)
        If searchNumberLine Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        Dim searchNumberLeft = searchNumberLine.Left
        ' The label was found on the first page, so its line index is applied to Pages(0).
        Dim numberLineIndex = searchNumberLine.PDFLine.Index + 1
        Dim numberLineItems = CurrentInvoicePDF.Pages(0).Lines(numberLineIndex).Items
        For Each lineItem In numberLineItems
            If lineItem.LeftBound >= searchNumberLeft AndAlso lineItem.RightBound < searchDateLeft Then invoiceNo += lineItem.Text
        Next

        ' Uses the date parsed during Init rather than reading it again.
        invoiceDate = _invoiceDate

        ' The search runs backward over the whole PDF, so the last CURRENCY label is used; the
        ' currency is read from the line two below it on that label's page.
        Dim footerSearchLine = CurrentInvoicePDF.SearchFirstWordItem("CURRENCY", False, Backward)
        If footerSearchLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
        Dim currencyLineIndex = footerSearchLine.PDFLine.Index + 2
        Dim currencyLine = footerSearchLine.PDFLine.PDFPage.Lines(currencyLineIndex)
        For Each lineItem In currencyLine.Items
            ' The first item containing "eur" in any case sets Euro; if none matches, currency
            ' stays None.
            If lineItem.Text.ToLower.Contains("eur") Then
                currency = CurrencyEnum.Euro
                Exit For
            End If
        Next

        If currency = -1 Then Throw New ReadInvoiceFailedException(My.Resources.General_CurrencyUnexpectedMessage)
        retval = New HeadInformation(invoiceNo, invoiceDate, currency, _voucherType)

        Dim paymentConditionsText = ""
        ' Payment conditions are the whole line below the first ZAHLUNGSBEDINGUNG label, with
        ' items joined by single spaces and a trailing space left in place; a missing label fails
        ' with the sums message.
        Dim footerSearchZahlungsbedingungLine = CurrentInvoicePDF.SearchFirstWordItem("ZAHLUNGSBEDINGUNG", False, Forward)
        If footerSearchZahlungsbedingungLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)

        Dim footerZahlungsbedingungLineIndex = footerSearchZahlungsbedingungLine.PDFLine.Index + 1
        Dim footerZahlungsbedingungLine = footerSearchZahlungsbedingungLine.PDFLine.PDFPage.Lines(footerZahlungsbedingungLineIndex)

        For Each paymentCondItem In footerZahlungsbedingungLine.Items
            paymentConditionsText += paymentCondItem.Text + " "
        Next

        retval.PaymentCondition = paymentConditionsText

        Return retval
    End Function

    ''' <summary>
    ''' Returns a single period built from the start and stop fields, which Init sets to the invoice
    ''' date. Date(1,1,1) equals Date.MinValue, so the comparisons keep MinValue only for dates that
    ''' were never set.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim performancePeriods As List(Of PerformancePeriod)
        Dim performancePeriod As PerformancePeriod = Nothing
        performancePeriods = New List(Of PerformancePeriod)
        Dim fromDate As Date = Date.MinValue
        Dim toDate As Date = Date.MinValue
        Dim currentDate As Date = Date.MinValue
        Dim fromToMinDate As New Date(1, 1, 1)
        If _performacePeriodStart <> fromToMinDate Then fromDate = _performacePeriodStart
        If _performacePeriodStop <> fromToMinDate Then toDate = _performacePeriodStop
        performancePeriod = New PerformancePeriod(fromDate, toDate)
        performancePeriods.Add(performancePeriod)
        Return performancePeriods
    End Function

    ''' <summary>
    ''' Sender data comes from the first page. The line holding "SAME" supplies the name as its full
    ''' text. The line after it is split at the first item reading "-": items before it form the
    ''' street part, and items after it, up to "Telefon:", form postcode and city.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDF) As List(Of ParserAddress)
        Dim firstLineText As String = ""
        Dim firstLine = _firstPage.SearchFirstWordItem("SAME", False, Forward)?.PDFLine
        If firstLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.Deutz_NoSenderAddressLine)
        firstLineText = firstLine.ToString
        Dim senderNameLineindex = firstLine.Index + 1
        Dim senderNameLine = _firstPage.Lines(senderNameLineindex)
        If senderNameLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSenderAddressMessage)
        ' When no item reads "-", splitIndex keeps its default 0, and both loops below split at
        ' item index 0.
        Dim splitIndex As Integer
        For Each lineItem In senderNameLine.Items
            If lineItem.Text = "-" Then
                splitIndex = lineItem.Index
                Exit For
            End If
        Next
        Dim completeString = ""
        For Each lineItem In senderNameLine.Items
            If lineItem.Text = "Telefon:" Then
                Exit For
            Else
                If lineItem.Index > splitIndex Then completeString += lineItem.ToString + " "
            End If
        Next

        ' A "D-" prefix selects a seven-character postcode such as "D-12345"; otherwise five
        ' characters are taken. The city is the remainder minus its last three characters, which
        ' include the trailing space added by the loop above, and a string shorter than these cuts
        ' makes Substring throw.
        Dim taxNoNotationCount As Integer
        If completeString.Contains("D-") Then
            taxNoNotationCount = 7
        Else
            taxNoNotationCount = 5
        End If
        Dim postCode = completeString.Substring(0, taxNoNotationCount)
        Dim city = completeString.Substring(taxNoNotationCount, completeString.Length - taxNoNotationCount - 3)

        ' The VAT ID is built from the items right of the "Ust-Id.-Nr." label, each trimmed and
        ' joined, until an item reading "." ends the run.
        Dim ustIdLines = _firstPage.GetNextPDFLineItemsRight("Ust-Id.-Nr.")

        If ustIdLines Is Nothing OrElse ustIdLines.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
        Dim VATIdentificationNumber = ""
        For Each ustItem In ustIdLines
            If ustItem.Text = "." Then Exit For
            VATIdentificationNumber += ustItem.Text.Trim
        Next


        Dim taxCodeLines = _firstPage.GetNextPDFLineItemsRight("Steuer-Nr.")
        ' The pattern accepts three slash-separated digit groups of three or four digits each,
        ' such as 123/456/7890. Only matching items are appended, so the tax code can end up empty
        ' without an error.
        Dim taxRege = New Regex("(\d)?\d{3}\/\d{3}(\d)?\/\d{2}(\d)?\d")
        If taxCodeLines Is Nothing OrElse taxCodeLines.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_NoTaxGivenMessage)
        Dim taxCode = ""
        For Each taxCodeItem In taxCodeLines
            If taxRege.IsMatch(taxCodeItem.Text) Then taxCode += taxCodeItem.Text
        Next
        Dim senderAddress = New ParserAddress(AddressTypeEnum.Sender, firstLineText, postCode, city, taxCode, VATIdentificationNumber)
        Dim completeAddressString = ""
        For Each nameLineItem In senderNameLine.Items
            If nameLineItem.Index = splitIndex Then Exit For
            completeAddressString += nameLineItem.ToString + " "
        Next
        ' IBAN and telephone are set after construction. The telephone search runs backward and
        ' collects the items right of "Telefon:" until an item reading "." appears.
        Dim iban = FindIBAN()
        Dim telephoneNumbers = _firstPage.GetNextPDFLineItemsRight("Telefon:", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward)

        Dim telephoneNumberString As String = ""
        For Each telElement In telephoneNumbers
            If telElement.Text = "." Then Exit For
            telephoneNumberString += telElement.ToString
        Next
        senderAddress.Address = completeAddressString
        senderAddress.IBAN = iban
        senderAddress.TelephoneNo = telephoneNumberString
        Dim retval = New List(Of ParserAddress) From {senderAddress}

        Return retval
    End Function

    ''' <summary>
    ''' Billing and delivery addresses share FindAdresses and differ only in the line range it
    ''' chooses.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Return FindAdresses(AddressTypeEnum.BillingAddress)
    End Function

    ''' <summary>
    ''' Builds one address from a first-page line range. Only items whose right bound lies at or
    ''' left of _splitAdressValue are kept, which drops text from the column to the right of the
    ''' address block, and lines left empty by that filter are skipped.
    ''' </summary>
    Private Function FindAdresses(type As AddressTypeEnum) As List(Of ParserAddress)
        Dim completeAdress As New List(Of PDFLine)
        Dim retvalList As New List(Of ParserAddress)
        Dim adressBuilder As New List(Of String)
        Dim adressStartIndex As Integer = 0
        Dim adressStopIndex As Integer = 0

        If type = AddressTypeEnum.BillingAddress Then
            adressStartIndex = _invoiceAdressLineStartIndex
            adressStopIndex = _invoiceAdressLineStopIndex
            ' For credit notes the billing block starts one line above the offset set in
            ' FindBoundingValues.
            If _voucherType = VoucherTypeEnum.CreditNote Then
                adressStartIndex -= 1
            End If
        Else
            adressStartIndex = _deliveryAdressLineStartIndex
            adressStopIndex = _deliveryAdressLineStopIndex
        End If

        ' The stop index is exclusive, so the line holding the country word is not part of the
        ' address.
        For currentIndex = adressStartIndex To adressStopIndex - 1
            completeAdress.Add(_firstPage.Lines(currentIndex))
        Next
        For Each partLine In completeAdress
            Dim currentLine = ""
            For Each partItem In partLine.Items
                If partItem.RightBound <= _splitAdressValue Then
                    currentLine += partItem.Text + " "
                End If
            Next
            If currentLine <> "" Then
                adressBuilder.Add(currentLine)
            End If
        Next

        ' At least three kept lines are needed: name first, street second to last, and postcode
        ' with city last. With four or more lines the second becomes the additional name, and with
        ' five the third line is not used.
        If adressBuilder.Count < 3 Then Throw New ReadInvoiceFailedException(My.Resources.General_AdressIncompleteMessage)

        Dim postcode As String = Nothing
        ' The last line holds postcode and city, and a hyphen in its first word selects the prefixed
        ' form. "D-12345 Musterstadt" gives postcode "D-12345" and city "Musterstadt" (text from
        ' index 8); "12345 Musterstadt" gives "12345" and "Musterstadt". A line shorter than the
        ' cut makes Substring throw.
        If adressBuilder(adressBuilder.Count - 1).Split(" "c)(0).Contains("-") Then
            postcode = adressBuilder(adressBuilder.Count - 1).Substring(0, 7).Trim
            adressBuilder(adressBuilder.Count - 1) = adressBuilder(adressBuilder.Count - 1).Substring(8).Trim
        Else
            postcode = adressBuilder(adressBuilder.Count - 1).Substring(0, 5).Trim
            adressBuilder(adressBuilder.Count - 1) = adressBuilder(adressBuilder.Count - 1).Substring(5).Trim
        End If
        Dim street = adressBuilder(adressBuilder.Count - 2).Trim
        Dim name = adressBuilder(0).Trim
        Dim additionalName = ""
        If adressBuilder.Count >= 4 Then
            additionalName = adressBuilder(1).Trim
        End If

        ' Tax code and VAT ID are passed as empty strings for billing and delivery addresses.
        Dim retval = New ParserAddress(type, name, postcode, adressBuilder(adressBuilder.Count - 1), "", "")
        retval.AdditionalAddressName = additionalName.Trim
        retval.Address = street
        retvalList.Add(retval)

        Return retvalList
    End Function


    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Return FindAdresses(AddressTypeEnum.DeliveryAddress)
    End Function

    ''' <summary>
    ''' The date text comes from the line below the DATUM label. It is built from items that start
    ''' more than 10 units left of DATUM and end before the SEITE label, joined without spaces.
    ''' CDate parses it with current-culture rules, and a failure is rethrown with the raw text
    ''' appended.
    ''' </summary>
    Private Function FindInvoiceDate() As Date
        Dim invoiceDate As New Date(1, 1, 1)
        Dim searchDateLine = FirstPage.SearchFirstWordItem("DATUM", True, Forward)
        If searchDateLine Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        Dim searchDateLeft = searchDateLine.Left - 10

        Dim nextPageLine = FirstPage.SearchFirstWordItem("SEITE", True, Forward)
        If nextPageLine Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        Dim nextPageRight = nextPageLine.Left
        Dim dateLineIndex = searchDateLine.PDFLine.Index + 1
        Dim dateLineItems = CurrentInvoicePDF.Pages.First.Lines(dateLineIndex).Items
        Dim dateString = ""
        For Each lineItem In dateLineItems
            If lineItem.LeftBound > searchDateLeft AndAlso lineItem.RightBound < nextPageRight Then dateString += lineItem.Text
        Next
        Try
            invoiceDate = CDate(dateString.Trim)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage + dateString)
        End Try

        Return invoiceDate
    End Function

    ''' <summary>
    ''' All items right of the IBAN label are joined without separators, so grouped characters
    ''' become one continuous string.
    ''' </summary>
    Private Function FindIBAN() As String
        Dim ibanElements = FirstPage.GetNextPDFLineItemsRight("IBAN")
        If ibanElements Is Nothing OrElse ibanElements.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
        Dim iban = ""
        For Each ibanElement In ibanElements
            iban += ibanElement.Text
        Next

        Return iban
    End Function

    ''' <summary>
    ''' Derives the address geometry from label words on the first page. The split value lies 5
    ''' units left of DOKUMENTENTYP. The delivery block starts two lines below LIEFERANSCHRIFT and
    ''' the billing block six lines below RECHNUNGSANSCHRIFT. Both blocks end at a "Deutschland"
    ''' line: the one found forward closes delivery and the one found backward closes billing, so a
    ''' page with a single such line gives both the same stop.
    ''' </summary>
    Private Sub FindBoundingValues()
        Dim searchLine = _firstPage.SearchFirstWordItem("DOKUMENTENTYP", True, Forward)
        If searchLine Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        _splitAdressValue = searchLine.Left - 5

        Dim deliveryAddressFirstLine = _firstPage.SearchFirstWordItem("LIEFERANSCHRIFT", True, Forward)
        If deliveryAddressFirstLine Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        _deliveryAdressLineStartIndex = deliveryAddressFirstLine.PDFLine.Index + 2

        Dim billingAddressFirstLine = _firstPage.SearchFirstWordItem("RECHNUNGSANSCHRIFT", True, Forward)
        If billingAddressFirstLine Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        _invoiceAdressLineStartIndex = billingAddressFirstLine.PDFLine.Index + 6

        Dim deliveryAddressLastLine = _firstPage.SearchFirstWordItem("Deutschland", False, Forward)
        If deliveryAddressLastLine Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        _deliveryAdressLineStopIndex = deliveryAddressLastLine.PDFLine.Index

        Dim billingAddressLastLine = _firstPage.SearchFirstWordItem("Deutschland", False, Backward)
        If billingAddressLastLine Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))
        _invoiceAdressLineStopIndex = billingAddressLastLine.PDFLine.Index

        Dim splitNumberLine = _firstPage.SearchFirstWordItem("NUMMER", True, Forward)
        _splitNumbers = splitNumberLine.Left - 50
    End Sub

    ''' <summary>
    ''' Classifies a row by its cell count. A one-cell row containing "Geschäftsführer" is skipped;
    ''' other one-cell rows are followers only while _stopFollower is False. Two to seven cells make
    ''' a position start unless the row contains "Endbetrag" or "WAREN:". Any other count throws
    ''' with the row text.
    ''' </summary>
    Private Function GetLineType(tableRow As PDFTable.TableRow) As RowLineType
        Dim cellCount = tableRow.TableCells.Count

        Dim retval = RowLineType.PositionStart
        Dim foundRowType = False

        Select Case cellCount
            Case 1
                If tableRow.ToString.Contains("Geschäftsführer") Then
                    retval = RowLineType.NotNeeded
                    foundRowType = True
                    Exit Select
                End If

                If _stopFollower Then
                    retval = RowLineType.NotNeeded
                    foundRowType = True
                Else
                    retval = RowLineType.PositionFollower
                    foundRowType = True
                End If
            Case 2, 3, 4, 5, 6, 7
                If tableRow.ToString.Contains("Endbetrag") Then
                    retval = RowLineType.NotNeeded
                    foundRowType = True
                Else
                    retval = RowLineType.PositionStart
                    foundRowType = True
                End If
                ' This check runs after the Endbetrag branch and overrides a PositionStart result.
                If tableRow.ToString.Contains("WAREN:") Then
                    retval = RowLineType.NotNeeded
                    foundRowType = True
                End If
        End Select

        If Not foundRowType Then Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage + tableRow.ToString)

        Return retval
    End Function

    ''' <summary>
    ''' Walks the position table with one open item. A PositionStart row closes the previous item
    ''' and opens a new one, a follower row extends the open item's description, and the last open
    ''' item is added after the loop. Positions are numbered 1, 2, 3 in the order their start rows
    ''' appear.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim currenInvoicePositionTable As Table = Nothing
        Dim tableRowLineType As RowLineType

        Dim invoiceItems = New List(Of ParserInvoiceItem)
        Dim currentInvoiceItem As ParserInvoiceItem = Nothing
        Dim currentPos = 0

        currenInvoicePositionTable = FindInvoicePositionTable()

        If currenInvoicePositionTable Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)

        ' Every item gets the invoice date as its delivery date, because Init copies it into
        ' _deliveryDate.
        Dim currentDeliveryNoteDate As Date = _deliveryDate

        For Each tableRow In currenInvoicePositionTable.Rows
            tableRowLineType = GetLineType(tableRow)

            If tableRowLineType = RowLineType.PositionFollower AndAlso _stopFollower Then
                tableRowLineType = RowLineType.NotNeeded
                _stopFollower = False
            End If


            Select Case tableRowLineType
                Case RowLineType.PositionStart
                    If currentInvoiceItem IsNot Nothing Then invoiceItems.Add(currentInvoiceItem)

                    Dim mwst = ""
                    If tableRow.TableCells.Item("MWST") IsNot Nothing AndAlso
                       tableRow.TableCells.Item("MWST").CellValue <> "" Then mwst = tableRow.TableCells.Item("MWST").CellValue
                    Dim taxKey As Decimal
                    Dim taxValue As Decimal
                    ' Only the code "V2" yields a rate: taxValue 0.19 and taxKey 19. Any other
                    ' code leaves both at 0, so gross equals net. For example, Gesamtpreis 100.00
                    ' with V2 gives a gross of 100.00 × 1.19 = 119.00.
                    If mwst = "V2" Then
                        taxValue = CType(19, Decimal) / 100
                        taxKey = taxValue * 100
                    End If
                    ' Gesamtpreis is converted unconditionally, so every position start row must
                    ' carry a numeric total; CDec parses it with current-culture separators.
                    Dim totalPriceNet = CDec(tableRow.TableCells.Item("Gesamtpreis").CellValue)
                    Dim totalPriceGross = totalPriceNet * (1 + taxValue)
                    Dim isActivated = True
                    currentPos += 1

                    currentInvoiceItem = New ParserInvoiceItem(currentPos, taxKey, totalPriceNet, totalPriceGross, isActivated)

                    If tableRow.TableCells.Item("Einheit") IsNot Nothing AndAlso tableRow.TableCells.Item("Einheit").CellValue <> "" Then currentInvoiceItem.PriceUnit = tableRow.TableCells.Item("Einheit").CellValue
                    If tableRow.TableCells.Item("Menge") IsNot Nothing AndAlso tableRow.TableCells.Item("Menge").CellValue <> "" Then currentInvoiceItem.Quantity = CDec(tableRow.TableCells.Item("Menge").CellValue)
                    If tableRow.TableCells.Item("Einzelpreis") IsNot Nothing AndAlso tableRow.TableCells.Item("Einzelpreis").CellValue <> "" Then currentInvoiceItem.UnitPriceNet = CDec(tableRow.TableCells.Item("Einzelpreis").CellValue)

                    currentInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Beschreibung").ToString
                    currentInvoiceItem.DeliveryDate = currentDeliveryNoteDate

                    ' Clearing the flag lets the next single-cell row count as a follower of this
                    ' item.
                    _stopFollower = False
                Case RowLineType.PositionFollower
                    ' The first follower fills an empty description; otherwise its text is
                    ' appended to the additional description without a separator. Setting
                    ' _stopFollower afterwards makes further single-cell rows NotNeeded until the
                    ' next position start.
                    If currentInvoiceItem.ArticleDescription = "" Then
                        currentInvoiceItem.ArticleDescription = tableRow.TableCells.Item("Beschreibung").ToString
                    Else
                        currentInvoiceItem.AdditionalArticleDescription += tableRow.TableCells.Item("Beschreibung").ToString
                    End If

                    _stopFollower = True
                Case RowLineType.DeliveryDateLine
                    Continue For
                Case RowLineType.NotNeeded
                    Continue For
                Case Else
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoLineTypeMessage, tableRowLineType))
            End Select
        Next

        If currentInvoiceItem IsNot Nothing Then invoiceItems.Add(currentInvoiceItem)


        Return invoiceItems
    End Function

    ''' <summary>
    ''' Describes the position table to the reader. The table begins after the English header word
    ''' sequence and can end at any of three footer word sequences, and the page's lower bound is
    ''' also allowed as a table end.
    ''' </summary>
    Private Function FindInvoicePositionTable() As PDFTable.Table
        Dim retval As PDFTable.Table = Nothing

        Dim headerline = New List(Of String)
        headerline.Add("MAT.")
        headerline.Add("CODE")
        headerline.Add("DESCRIPTION")
        headerline.Add("QUANTITY")
        headerline.Add("U.M.")
        headerline.Add("UNIT")
        headerline.Add("PRICE")
        headerline.Add("DISC")
        headerline.Add("%")
        headerline.Add("TOTAL")
        headerline.Add("PRICE")
        headerline.Add("VAT")
        headerline.Add("ID")

        Dim headerlineSearchLine1 = New PDFTable.TableSequenceLine(headerline, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TableEndLine)
        Dim headerlineSearchLine1Items = New List(Of PDFTable.TableSequenceLine) From {headerlineSearchLine1}

        Dim headerTerminationSequence = New PDFTable.TableTerminationSequence(headerlineSearchLine1Items, False)
        Dim headerTerminationSequenceList = New List(Of PDFTable.TableTerminationSequence) From {
            headerTerminationSequence
        }

        Dim footerLine1 = New List(Of String)
        footerLine1.Add("WERT")
        footerLine1.Add("DER")
        footerLine1.Add("WAREN:")
        Dim footerSearchLine1 = New PDFTable.TableSequenceLine(footerLine1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TableEndLine)
        Dim footerSearchLine1Items = New List(Of PDFTable.TableSequenceLine) From {footerSearchLine1}

        Dim footerTerminationSequence = New PDFTable.TableTerminationSequence(footerSearchLine1Items, False)

        Dim footerLine2 = New List(Of String)
        footerLine2.Add("UST.")
        footerLine2.Add("/")
        footerLine2.Add("NETTOBETRAG")

        Dim footerSearchLine2 = New PDFTable.TableSequenceLine(footerLine2, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TableEndLine)
        Dim footerSearchLine2Items = New List(Of PDFTable.TableSequenceLine) From {footerSearchLine2}

        Dim footerTerminationSequence2 = New PDFTable.TableTerminationSequence(footerSearchLine2Items, False)

        Dim testfooterList2 = New List(Of PDFTable.TableTerminationSequence)

        Dim footerLine3 = New List(Of String)
        footerLine3.Add("ZUSAMMENFASSUNG")
        footerLine3.Add("DES")
        footerLine3.Add("GEWICHTS:")
        Dim footerSearchLine3 = New PDFTable.TableSequenceLine(footerLine3, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.TableEndLine)
        Dim footerSearchLine3Items = New List(Of PDFTable.TableSequenceLine) From {footerSearchLine3}
        Dim footerTerminationSequence3 = New PDFTable.TableTerminationSequence(footerSearchLine3Items, False)


        testfooterList2.Add(footerTerminationSequence3)
        testfooterList2.Add(footerTerminationSequence2)
        testfooterList2.Add(footerTerminationSequence)

        ' Columns are fixed horizontal ranges in page units, and GetInvoiceItems looks cells up by
        ' these names. Only Beschreibung is required to hold a value.
        Dim columnSet = New List(Of PDFTable.TableColumnDescription)

        columnSet.Add(New PDFTable.TableColumnDescription("Beschreibung", 8, 250, PDFTable.TableColumnDescription.ColumnValueRequirements.MustContainValues))
        columnSet.Add(New PDFTable.TableColumnDescription("Menge", 251, 290, PDFTable.TableColumnDescription.ColumnValueRequirements.MayContainValues))
        columnSet.Add(New PDFTable.TableColumnDescription("Einheit", 291, 329, PDFTable.TableColumnDescription.ColumnValueRequirements.MayContainValues))
        columnSet.Add(New PDFTable.TableColumnDescription("Einzelpreis", 330, 402, PDFTable.TableColumnDescription.ColumnValueRequirements.MayContainValues))
        columnSet.Add(New PDFTable.TableColumnDescription("Rabatt", 403, 457, PDFTable.TableColumnDescription.ColumnValueRequirements.MayContainValues))
        columnSet.Add(New PDFTable.TableColumnDescription("Gesamtpreis", 458, 521, PDFTable.TableColumnDescription.ColumnValueRequirements.MayContainValues))
        columnSet.Add(New PDFTable.TableColumnDescription("MWST", 522, 558, PDFTable.TableColumnDescription.ColumnValueRequirements.MayContainValues))

        Dim invoiceTableDescription = New PDFTable.TableDescription("Positionstabelle", headerTerminationSequenceList, testfooterList2, columnSet)
        invoiceTableDescription.PageLowerBoundAsTableEndAllowed = True

        Try
            retval = CurrentInvoicePDF.GetTable(invoiceTableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage + vbNewLine + ex.Message + vbNewLine +
                                                  ex.StackTrace)
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Produces one Total-level sum from the footer amounts read during Init, with each item in
    ''' InvoiceItems attached as a sum item; the amounts are not recomputed from the items.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim sumAmounts = New List(Of ParserSumAmount)
        Dim sumItems As New List(Of ISumItem)
        For Each invoiceItem As ParserInvoiceItem In InvoiceItems
            sumItems.Add(invoiceItem)
        Next

        Dim sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Total, _netAmount, _vATAmount, _grossAmount, sumItems)

        sumAmounts.Add(sumAmount)

        Return sumAmounts
    End Function

    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Return _grossAmount
    End Function

    ''' <summary>
    ''' Reads the footer totals relative to the last ENDBETRAG label in the PDF: net and VAT come
    ''' from the line two below it and gross from the line three below it, on the same page. Column
    ''' windows come from four label items found backward across the PDF, and a missing label fails
    ''' with the table-structure message.
    ''' </summary>
    Private Sub FindSumAmounts()
        Dim totalAmountSearchItem = CurrentInvoicePDF.SearchFirstWordItem("ENDBETRAG", False, Backward)
        If totalAmountSearchItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        Dim totalAmountLine = totalAmountSearchItem.PDFLine
        Dim totalAmountLineIndex = totalAmountLine.Index
        ' Converts the label page's PageNo to the Pages index by subtracting one.
        Dim page = totalAmountLine.PDFPage.PageNo - 1
        Dim totalNetLine = CurrentInvoicePDF.Pages(page).Lines(totalAmountLineIndex + 2)
        Dim totalVatLine = CurrentInvoicePDF.Pages(page).Lines(totalAmountLineIndex + 3)

        Dim vatSearchItem = CurrentInvoicePDF.SearchFirstWordItem("UST", False, Backward)
        If vatSearchItem Is Nothing OrElse
           (vatSearchItem.PDFLine.PDFPage IsNot totalAmountLine.PDFPage AndAlso vatSearchItem.Index <> totalAmountLineIndex) Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        Dim netSearchItem = CurrentInvoicePDF.SearchFirstWordItem("MWST-BETRAG", False, Backward)
        If netSearchItem Is Nothing OrElse
           (netSearchItem.PDFLine.PDFPage IsNot totalAmountLine.PDFPage AndAlso netSearchItem.Index <> totalAmountLineIndex) Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        Dim netNetCountItem = CurrentInvoicePDF.SearchFirstWordItem("UST.", False, Backward)
        If netNetCountItem Is Nothing OrElse
           (netNetCountItem.PDFLine.PDFPage IsNot totalAmountLine.PDFPage AndAlso netNetCountItem.Index <> totalAmountLineIndex) Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        Dim currencySearchItem = CurrentInvoicePDF.SearchFirstWordItem("WÄHRUNG", False, Backward)
        If currencySearchItem Is Nothing OrElse
           (currencySearchItem.PDFLine.PDFPage IsNot totalAmountLine.PDFPage AndAlso currencySearchItem.Index <> totalAmountLineIndex) Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        Dim grossAmount As Decimal = Nothing
        ' Gross is the first item on the lower line that starts at or right of the WÄHRUNG label's
        ' right edge.
        For Each lineItem In totalVatLine.Items
            If lineItem.Left >= currencySearchItem.RightBound Then
                grossAmount = CDec(lineItem.Text)
                Exit For
            End If
        Next

        Dim vatAmount As Decimal = Nothing
        ' VAT is the first item on the upper line that lies between the UST label's right edge and
        ' the WÄHRUNG label's left edge.
        For Each lineItem In totalNetLine.Items
            If lineItem.Left >= vatSearchItem.RightBound AndAlso
                    lineItem.RightBound <= currencySearchItem.LeftBound Then
                vatAmount = CDec(lineItem.Text)
                Exit For
            End If
        Next

        Dim netAmount As Decimal = Nothing

        ' Net uses the window from the "UST." label's right edge to 3 units before the UST label's
        ' left edge. If no item fits a window, that amount stays 0, since Nothing for Decimal is
        ' 0.
        For Each lineItem In totalNetLine.Items
            If lineItem.Left >= netNetCountItem.RightBound AndAlso
                    lineItem.RightBound <= vatSearchItem.LeftBound - 3 Then
                netAmount = CDec(lineItem.Text)
                Exit For
            End If
        Next

        _grossAmount = grossAmount
        _vATAmount = vatAmount
        _netAmount = netAmount
    End Sub
End Class
