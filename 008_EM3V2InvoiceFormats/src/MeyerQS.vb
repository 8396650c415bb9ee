' Reads one supplier's PDF invoice layout into the invoice base model: head data, billing,
' delivery and sender addresses, a performance period, booking lines and sum amounts. Init finds
' the sum table once and keeps it in _sumTable. Later methods take the booking-table end markers,
' the currency, the payment terms and every total from it, so they assume Init has run.
' FindVoucherTypeID records which of the first two lines holds the document type in
' _voucherTypeLine, and that line's first item anchors the address readers. GetBillingAddresses
' then sets _billingAddressHas5Lines, which moves where the sender lines are sought. Booking lines
' come from three side-by-side tables that are read separately, checked to align row by row and
' cross-checked against each row's net amount.
Imports Ixnovia.Formats.PDF
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base


''' <summary>
''' Supplies the PdfParser overrides for one fixed page layout. The horizontal column ranges in the
''' table readers and the line offsets in the address readers all assume that layout, so a layout
''' change has to be matched in both places.
''' </summary>
Public Class MeyerQS
    Inherits PdfParser

    ''' <summary>
    ''' Sum table found in Init. Its row count minus three sets how many "Summe" lines end each
    ''' booking table. Its last three rows are read as net, tax and gross totals, and its last row
    ''' also supplies the currency word and the anchor for the payment terms.
    ''' </summary>
    Private _sumTable As Reader.PDFTable.Table = Nothing
    ''' <summary>
    ''' Set only by GetBillingAddresses, when exactly five address lines were found. The two sender
    ''' readers then start three lines below the heading instead of two; before the billing address
    ''' is read, the default False applies.
    ''' </summary>
    Private _billingAddressHas5Lines As Boolean = False
    ''' <summary>
    ''' Full path passed to Init; only its file-name part is used, for both voucher file entries.
    ''' </summary>
    Private _currentFileName As String = ""
    Private _pdfFileName As String = ""

    'Hat sich die erste Zeile geändert? Normalerweise steht in der ersten Zeile die Dokumentenart (Rechnung/Gutschrift) 
    Private _voucherTypeLine As Integer = 0
    ''' <summary>
    ''' The fixed type name and id below are returned unchanged by the read-only overrides; nothing
    ''' in the class assigns them again.
    ''' </summary>
    Private _InvoiceTypeName As String = "MeyerQSAllgemein"
    Private _InvoiceTypeId As Integer = 1

    ''' <summary>
    ''' The base Init is called first because GetSumTable searches CurrentInvoicePDF rather than the
    ''' currentPDF argument. A missing sum table throws ReadInvoiceFailedException from here, so
    ''' such a document fails before any field is read.
    ''' </summary>
    Protected Overrides Sub Init(ByVal currentFileName As String, ByVal currentPDF As Reader.PDF)
        MyBase.Init(currentFileName, currentPDF)

        _pdfFileName = currentPDF.ToString
        _currentFileName = currentFileName

        _sumTable = GetSumTable()

    End Sub

    Protected Overrides ReadOnly Property InvoiceTypeName() As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeId() As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on every read, naming the fields this parser declares it fills: currency,
    ''' head data, performance periods, postal, delivery and sender address parts, booking-line
    ''' parts, sum amounts and the gross total.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings() As List(Of EM3MappingType)
        Get
            Dim result As New List(Of EM3MappingType)

            result.Add(EM3MappingType.CurrencyID)
            result.Add(EM3MappingType.DeliveryAddress_AdditionalName)
            result.Add(EM3MappingType.DeliveryAddress_Address)
            result.Add(EM3MappingType.DeliveryAddress_Name)
            result.Add(EM3MappingType.DeliveryAddress_PostalCodeAndCity)
            result.Add(EM3MappingType.HeadInformation_InvoiceNo)
            result.Add(EM3MappingType.HeadInformation_InvoiceDate)
            result.Add(EM3MappingType.HeadInformation_VoucherTypeID)
            result.Add(EM3MappingType.HeadInformation_PaymentCondition)
            result.Add(EM3MappingType.HeadInformation_Reference)
            result.Add(EM3MappingType.HeadInformation_StoreNo)
            result.Add(EM3MappingType.HeadInformation_Language)
            result.Add(EM3MappingType.PerformancePeriods)
            result.Add(EM3MappingType.PostalAddress_Mailbox)
            result.Add(EM3MappingType.PostalAddress_Name)
            result.Add(EM3MappingType.PostalAddress_Address)
            result.Add(EM3MappingType.PostalAddress_PostalCodeAndCity)
            result.Add(EM3MappingType.SenderAddress_Address)
            result.Add(EM3MappingType.SenderAddress_AdditionalName)
            result.Add(EM3MappingType.SenderAddress_Name)
            result.Add(EM3MappingType.SenderAddress_PostalCodeAndCity)
            result.Add(EM3MappingType.SenderAddress_TelephoneNo)
            result.Add(EM3MappingType.SenderAddress_IBAN)
            result.Add(EM3MappingType.SenderAddress_Email)
            result.Add(EM3MappingType.AccountAssignments)
            result.Add(EM3MappingType.AccountAssignments_GrossAmount)
            result.Add(EM3MappingType.AccountAssignments_GoodsDescription)
            result.Add(EM3MappingType.AccountAssignments_Description_OrderNo)
            result.Add(EM3MappingType.AccountAssignments_TaxRate)
            result.Add(EM3MappingType.AccountAssignments_TaxAmount)
            result.Add(EM3MappingType.AccountAssignments_VoucherNo)
            result.Add(EM3MappingType.AccountAssignments_TaxAccountNumber)
            result.Add(EM3MappingType.AccountAssignments_NetAmount)
            result.Add(EM3MappingType.AccountAssignments_TaxReportNo)
            result.Add(EM3MappingType.SumAmounts)
            result.Add(EM3MappingType.SumAmountItems_GrossAmount)
            result.Add(EM3MappingType.SumAmountItems_NetAmount)
            result.Add(EM3MappingType.SumAmountItems_TaxAmount)
            result.Add(EM3MappingType.SumAmountItems_TaxRate)
            result.Add(EM3MappingType.TotalGrossAmount)

            Return result
        End Get
    End Property

    'Für das Dokument, für das gerade die Posteingänge angelegt werden, können mehrere Dateien angehängt werden 
    'Rechnung einscannen - bei Druck auf posteingang über Cursor ändern wählen, welche datei man als posteingang verwendet möcht für die anlage des posteinganges 
    'Hier wird diese Liste aus dem Dateinamen erzeugt (als PDF- und als Excel-Datei) 
    Protected Overrides Function GetVoucherFiles() As System.Collections.Generic.List(Of VoucherFile)
        ' Both entries carry the same file name without its directory, one typed PDF and one typed
        ' Excel. The name is not altered for the Excel entry.
        Dim result As New List(Of VoucherFile)

        result.Add(New VoucherFile(EM3.V2.Base.EM3Invoice.VoucherFileTypes.PDF, IO.Path.GetFileName(_currentFileName)))
        Dim currentFile As New VoucherFile(EM3.V2.Base.EM3Invoice.VoucherFileTypes.Excel, IO.Path.GetFileName(_currentFileName))
        result.Add(currentFile)

        Return result
    End Function

    'Prüft, ob es sich um eine Rechnung dieses Lieferanten handelt 
    'Kriterium: In Zeile 11 oder 12 der ersten Seite steht die Webadresse des Lieferanten 
    Protected Overrides Function IsInvoice(ByVal parsedPDF As Reader.PDF) As Boolean

        Try
            ' Joins and lowercases the items of the first page's lines at indices 10 and 11 and
            ' looks for the supplier's web address. A document with fewer lines or no page makes
            ' the indexing throw inside the Try; the empty Catch swallows that, so the answer is
            ' then False rather than an error.
            If parsedPDF.Pages(0).Lines(10).AllItemsTextToString.ToLower.Contains("www.quick-service-logistics.de") Or parsedPDF.Pages(0).Lines(11).AllItemsTextToString.ToLower.Contains("www.quick-service-logistics.de") Then
                Return True
            End If
        Catch ex As Exception

        End Try

        Return False

    End Function

    'Rechnungskopf - alle Informationen der Rechnung 
    Protected Overrides Function GetHeadInformation() As HeadInformation

        'Rechnungskopfdaten
        Dim CurrencyID As CurrencyEnum = FindCurrencyID()
        ' FindVoucherTypeID is the call that sets _voucherTypeLine, which the address readers use
        ' for their anchor item. The other Find calls read fixed labels or _sumTable, and each
        ' throws ReadInvoiceFailedException when its value is missing, which aborts the whole
        ' head.
        Dim VoucherTypeID As VoucherTypeEnum = FindVoucherTypeID()
        ' No payment method is read from the document. -1 is stored as is, and Visual Basic does
        ' not check that it is a defined member of the enum.
        Dim PaymentMethodID As PaymentMethodEnum = -1
        Dim StoreNo As String = FindStoreNo()
        Dim InvoiceNo As String = FindInvoiceNo()
        Dim InvoiceDate As Date = FindInvoiceDate()
        Dim PaymentCondition As String = FindPaymentCondition()
        ' Language and reference are fixed values, not read from the PDF.
        Dim Language As String = "Deutsch"
        Dim Reference As String = ""

        Dim result As New HeadInformation(InvoiceNo, InvoiceDate, CurrencyID, VoucherTypeID)

        result.StoreNo = StoreNo
        result.PaymentCondition = PaymentCondition
        result.Language = Language
        result.Reference = Reference
        result.PaymentMethodID = PaymentMethodID

        Return result

    End Function

    'Leistungsperiode ermitteln oder Lieferdatum 
    'Seite 1 > unten Zeile Lieferung vom DATUM ERMITTELN
    Protected Overrides Function GetPerformancePeriod() As System.Collections.Generic.List(Of PerformancePeriod)
        ' Collects every date printed after "vom" on lines containing "Lieferung vom", across all
        ' pages, and turns them into one period. The first fallback is a "Zeitraum:" date, and the
        ' second is the invoice date.
        Dim result As New List(Of PerformancePeriod)

        Dim deliveryDates As New List(Of Date)
        Dim dataComponentLineItems As New List(Of PDFLine)

        Dim pageContainsData As Boolean = True

        ' Each page is checked in turn. Pages with no items, or with no matching line, are skipped
        ' by clearing pageContainsData instead of leaving the loop.
        For Each CurrentPage As Ixnovia.Formats.PDF.Reader.PDFPage In CurrentInvoicePDF.Pages
            pageContainsData = True

            If CurrentPage.AllItems.Count = 0 Then
                pageContainsData = False
            End If

            If pageContainsData Then
                ' The search text has no space, so a line matches only if its joined, lowercased
                ' text contains the two words with no separator between them.
                dataComponentLineItems = CurrentPage.Lines.Where(Function(CurrentLine) CurrentLine.AllItemsTextToString.ToLower.Contains("lieferungvom")).ToList
                If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
                    pageContainsData = False
                End If
            End If

            If pageContainsData Then
                ' One page can have several matching lines, and one line can yield several dates;
                ' all are gathered into deliveryDates.
                For Each CurrentLineItem As Ixnovia.Formats.PDF.Reader.PDFLine In dataComponentLineItems
                    Dim foundDates As List(Of Date) = Nothing

                    Try
                        ' Dates right of "vom:" are tried first. Only when the reader reports the
                        ' word as missing is the bare "vom" tried, and any other exception
                        ' propagates. Example: "Lieferung vom: <date>" is read on the first
                        ' attempt, and "Lieferung vom <date>" on the second.
                        foundDates = CurrentLineItem.GetNextPDFLineItemsRight(Of Date)("vom:")
                    Catch ex As Exception
                        If TypeOf ex Is PDFWordNotFoundException Then
                            foundDates = CurrentLineItem.GetNextPDFLineItemsRight(Of Date)("vom")
                        Else
                            Throw
                        End If
                    End Try

                    If Not foundDates Is Nothing AndAlso foundDates.Count > 0 Then
                        deliveryDates.AddRange(foundDates)
                    End If
                Next
            End If
        Next

        ' Only when no page gave a delivery date is the whole document searched upward for dates
        ' after "Zeitraum:". A missing label is caught and ignored, so the invoice-date fallback
        ' below still runs.
        If deliveryDates.Count = 0 Then
            'Liefertermin / Leistungszeitraum woanders möglich? 
            Try
                Dim foundDeliveyDates As List(Of Date) = CurrentInvoicePDF.GetNextPDFLineItemsRight(Of Date)("Zeitraum:", Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Up)
                If Not foundDeliveyDates Is Nothing AndAlso foundDeliveyDates.Count > 0 Then
                    deliveryDates.AddRange(foundDeliveyDates)
                End If
            Catch ex As Reader.PDFWordNotFoundException
                'Keine Aktion - kein Lieferdatum gefunden, dann wird das Rechnungsdatum herangezogen 
            End Try
        End If

        ' FindInvoiceDate is called again here rather than reusing the head value. It throws
        ' ReadInvoiceFailedException when no single invoice date can be read.
        If Not deliveryDates.Any Then
            'Kein Lieferdatum gefunden - dann Rechnungsdatum heranziehen 
            deliveryDates.Add(FindInvoiceDate)
        End If

        If Not deliveryDates.Any Then
            'Weder Lieferdatum, noch Rechnungsdatum gefunden 
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_DeliveryDateNotFoundMessage)
        Else
            ' The period runs from the earliest to the latest date found, whatever their page
            ' order. Example: one line giving the 3rd and another giving the 20th of a month yield
            ' a period from the 3rd to the 20th; a single date gives a period that starts and ends
            ' on that day.
            Dim minDeliveryDate As Date = deliveryDates.Min
            Dim maxDeliveryDate As Date = deliveryDates.Max

            If minDeliveryDate = maxDeliveryDate Then
                'Normales Lieferdatum 
                Dim performancePeriodText As String = Format(deliveryDates(0), "MM.yyyy")
            Else
                'Von-Bis-Datum (Lieferdatum) 
                Dim performancePeriodText As String = "vom " & Format(deliveryDates(0), "MM.yyyy") & " bis " & Format(deliveryDates(deliveryDates.Count - 1), "MM.yyyy")
            End If

            ' At most one period is returned, however many dates were found.
            Dim newPerformancePeriod As New PerformancePeriod(minDeliveryDate, maxDeliveryDate)
            result.Add(newPerformancePeriod)

        End If

        Return result

    End Function

    'Erstellt Adressinformationen zur Rechnungsadresse 
    Protected Overrides Function GetBillingAddresses() As System.Collections.Generic.List(Of ParserAddress)

        Dim result As New List(Of ParserAddress)

        Dim FinishedSuccessful As Boolean = True
        Dim addressType As AddressTypeEnum = AddressTypeEnum.SenderAddress
        Dim name As String = ""
        Dim additionalName As String = ""
        Dim address As String = ""
        Dim postalCode As String = ""
        Dim city As String = ""
        Dim componentLines As New List(Of PDFLine)

        Dim firstCellIndex As Integer = 0
        Dim lastCellIndex As Integer = 0

        addressType = AddressTypeEnum.BillingAddress

        ' First item of the document-type line, which is index 0 or 1 per _voucherTypeLine
        ' (default 0). Its Left value is the right edge of the address column, because only items
        ' left of it are taken below.
        Dim nameStartLineItem As PDFLineItem = CurrentInvoicePDF.Pages(0).Lines(_voucherTypeLine).Items(0)

        ' The first "store-nr." item on the first page, searched downward case-insensitively,
        ' marks the line just below the billing block; every address line must lie above it.
        Dim billingadressEndLineItem As PDFLineItem = CurrentInvoicePDF.Pages(0).SearchFirstWordItem("store-nr.", True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        Dim billingAddressEndLine As PDFLine = billingadressEndLineItem.PDFLine

        If billingAddressEndLine Is Nothing Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_RowStoreNoNotFoundMessage)
        End If

        If FinishedSuccessful Then
            ' Address lines are those above the store-number line whose first item starts left of
            ' the heading item, sorted top to bottom. Lines in the right-hand column start further
            ' right and are excluded.
            componentLines = CurrentInvoicePDF.Pages(0).Lines.Where(Function(CurrentLine) CurrentLine.Index < billingAddressEndLine.Index And CurrentLine.Items(0).Left < nameStartLineItem.Left).OrderBy(Function(CurrentLine) CurrentLine.Top).ToList
            If componentLines Is Nothing OrElse componentLines.Count < 4 Then
                FinishedSuccessful = False
                Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_NotFourRowsMessage)
            End If
        End If

        If FinishedSuccessful Then
            ' Within each chosen line only items left of the heading item are kept, so
            ' right-column text on the same baseline is dropped. Every item adds a trailing space,
            ' so the values end with a space.
            For Each CurrentItem As PDFLineItem In componentLines(0).Items
                If CurrentItem.Left < nameStartLineItem.Left Then
                    name &= CurrentItem.Text & " "
                End If
            Next

            ' This is the only place _billingAddressHas5Lines becomes True. GetSenderAddress and
            ' GetSenderPostalAddress read it afterwards to pick their starting row.
            If componentLines.Count = 5 Then
                _billingAddressHas5Lines = True
                firstCellIndex = 2
                lastCellIndex = 3

                For Each CurrentItem As PDFLineItem In componentLines(1).Items
                    If CurrentItem.Left < nameStartLineItem.Left Then
                        additionalName &= CurrentItem.Text & " "
                    End If
                Next
            Else
                _billingAddressHas5Lines = False
                firstCellIndex = 1
                lastCellIndex = 2
            End If

            ' Street line: index 2 in the five-line case and index 1 otherwise, set through
            ' firstCellIndex just above.
            For Each CurrentItem As PDFLineItem In componentLines(firstCellIndex).Items
                If CurrentItem.Left < nameStartLineItem.Left Then
                    address &= CurrentItem.Text & " "
                End If
            Next

            ' Postal code and city are split by CheckPostalCodeAndCity from the left-hand items of
            ' the postal line, passing 0 as the second argument, whereas the delivery and
            ' postal-address readers pass 1.
            Dim dataComponentLineItemList As List(Of PDFLineItem) = componentLines(lastCellIndex).Items.Where(Function(CurrentItem) CurrentItem.Left < nameStartLineItem.Left).ToList()
            Dim checkPostalCodeAndCityResult As CheckPostalCodeAndCityResult = CheckPostalCodeAndCity(dataComponentLineItemList, 0)

            postalCode = checkPostalCodeAndCityResult.PostalCode
            city = checkPostalCodeAndCityResult.City
        End If

        ' The last two constructor arguments are empty here. The sender postal address puts its
        ' VAT ID in the last one, so the billing address carries no VAT ID.
        Dim resultItem As New ParserAddress(addressType, name, postalCode, city, "", "")
        resultItem.AdditionalAddressName = additionalName
        resultItem.Address = address
        result.Add(resultItem)
        Return result

    End Function

    'Erstellt Adressinformationen zur Lieferadresse 
    Protected Overrides Function GetDeliveryAddresses() As System.Collections.Generic.List(Of ParserAddress)

        Dim result As New List(Of ParserAddress)

        Dim FinishedSuccessful As Boolean = True
        Dim addressType As AddressTypeEnum = AddressTypeEnum.SenderAddress
        Dim name As String = ""
        Dim additionalName As String = ""
        Dim postalCode As String = ""
        Dim city As String = ""
        Dim dataComponentLineItems As New List(Of PDFLineItem)
        Dim additionalDataComponentLineItems As New List(Of PDFLineItem)

        addressType = AddressTypeEnum.DeliveryAddress

        ' Same anchor item as in the billing reader. Here it only filters the items appended from
        ' the right, because the rows themselves are found relative to the "lieferanschrift"
        ' label.
        Dim nameStartLineItem As PDFLineItem = CurrentInvoicePDF.Pages(0).Lines(_voucherTypeLine).Items(0)
        '<< Name 
        dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow("lieferanschrift", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 1, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow("lieferanschrift:", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 1, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        End If

        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_DeliveryAddressNotFoundMessage)
        Else
            ' Extends the found items with those the reader returns right of the last found item's
            ' text on its line, searching upward. Only the extra items left of the heading item
            ' are kept, so values from the right-hand column are not appended.
            additionalDataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Up)
            If Not additionalDataComponentLineItems Is Nothing AndAlso additionalDataComponentLineItems.Count > 0 Then
                additionalDataComponentLineItems = additionalDataComponentLineItems.Where(Function(CurrentItem) CurrentItem.Left < nameStartLineItem.Left).ToList
                dataComponentLineItems.AddRange(additionalDataComponentLineItems)
            End If
            ' The name is the found items joined with trailing spaces, in the order the reader
            ' returned them followed by the appended ones.
            For Each CurrentItem As PDFLineItem In dataComponentLineItems
                name &= CurrentItem.Text & " "
            Next
        End If

        '<< Name-Zusatz 1 
        dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow("lieferanschrift", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 2, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow("lieferanschrift:", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 2, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        End If

        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_AddressNotFoundMessage)
        Else
            additionalDataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Up)
            If Not additionalDataComponentLineItems Is Nothing AndAlso additionalDataComponentLineItems.Count > 0 Then
                additionalDataComponentLineItems = additionalDataComponentLineItems.Where(Function(CurrentItem) CurrentItem.Left < nameStartLineItem.Left).ToList
                dataComponentLineItems.AddRange(additionalDataComponentLineItems)
            End If
            For Each CurrentItem As PDFLineItem In dataComponentLineItems
                additionalName &= CurrentItem.Text & " "
            Next
        End If

        '<< PLZ und Ort 
        dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow("lieferanschrift", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 3, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow("lieferanschrift:", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 3, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        End If

        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_PostalCodeAndCityNotFoundMessage)
        Else

            additionalDataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Up)
            If Not additionalDataComponentLineItems Is Nothing AndAlso additionalDataComponentLineItems.Count > 0 Then
                additionalDataComponentLineItems = additionalDataComponentLineItems.Where(Function(CurrentItem) CurrentItem.Left < nameStartLineItem.Left).ToList
                dataComponentLineItems.AddRange(additionalDataComponentLineItems)
            End If
            Dim checkPostalCodeAndCityResult As CheckPostalCodeAndCityResult = CheckPostalCodeAndCity(dataComponentLineItems, 1)
            postalCode = checkPostalCodeAndCityResult.PostalCode
            city = checkPostalCodeAndCityResult.City
        End If

        Dim resultItem As New ParserAddress(addressType, name, postalCode, city, "", "")
        ' The delivery address gets no AdditionalAddressName; the second label line becomes its
        ' Address.
        resultItem.Address = additionalName
        result.Add(resultItem)
        Return result

    End Function


    ''' <summary>
    ''' The full sender block is read here only for its VAT ID, which is then attached to the postal
    ''' address. The returned list holds only that postal address, so the street, telephone, IBAN
    ''' and website gathered by GetSenderAddress do not reach the result.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(ByVal currentInvoicePDF As PDF) As System.Collections.Generic.List(Of ParserAddress)

        Dim result As New List(Of ParserAddress)
        Dim currentSenderAddress As ParserAddress = GetSenderAddress(currentInvoicePDF)

        result.Add(GetSenderPostalAddress(currentInvoicePDF, currentSenderAddress.VATID))
        Return result

    End Function

    'Postanschrift des Absenders (Letzter Teil der Absenderinformationen) 
    Private Function GetSenderPostalAddress(ByVal currentPDF As PDF, ByVal vATID As String) As ParserAddress

        Dim FinishedSuccessful As Boolean = True
        Dim lineIndex As Integer = 1
        Dim addressType As AddressTypeEnum = AddressTypeEnum.SenderAddress
        Dim name As String = ""
        Dim mailbox As String = ""
        Dim postalCode As String = ""
        Dim city As String = ""
        Dim mailboxLineItem As PDFLineItem = Nothing
        Dim dataComponentLineItems As New List(Of PDFLineItem)
        Dim additionalDataComponentLineItems As New List(Of PDFLineItem)

        ' The search starts two rows below the heading text, or three when the billing block had
        ' five lines. For five-line documents GetBillingAddresses must therefore already have run,
        ' or the default of two rows applies.
        If _billingAddressHas5Lines Then lineIndex = 3 Else lineIndex = 2

        addressType = AddressTypeEnum.SenderAddress
        Dim nameStartLineItem As PDFLineItem = currentPDF.Pages(0).Lines(_voucherTypeLine).Items(0)

        'Seiteneinblendung > PostAdr. des Absenders 
        '<< PostAdr. des Absenders (Firma und Rechtlicher Zusatz) ==> Name 
        dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(nameStartLineItem.Text, Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, lineIndex, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_PostalAddressNotFoundMessage)
        Else
            additionalDataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
            If Not additionalDataComponentLineItems Is Nothing AndAlso additionalDataComponentLineItems.Count > 0 Then
                dataComponentLineItems.AddRange(additionalDataComponentLineItems)
            End If
            For Each CurrentItem As PDFLineItem In dataComponentLineItems
                name &= CurrentItem.Text & " "
            Next
        End If
        '<< Postfach 
        mailboxLineItem = CurrentInvoicePDF.Pages(0).SearchFirstWordItem("postfach", True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        ' Only the first item right of the mailbox word is kept as the mailbox value. Example:
        ' "Postfach 1234" gives "1234", but "Postfach 12 34" gives only "12".
        additionalDataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(mailboxLineItem.PDFLine.Index).GetNextPDFLineItemsRight(mailboxLineItem.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)

        If additionalDataComponentLineItems Is Nothing OrElse additionalDataComponentLineItems.Count = 0 Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_PostOfficeBoxNotFoundMessage)
        Else
            mailbox = additionalDataComponentLineItems(0).Text
        End If

        '<< PLZ und Ort 
        If FinishedSuccessful Then
            '+1 Zeile: Postfach 
            dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(mailboxLineItem.Text, Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 1, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)

            If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
                FinishedSuccessful = False
                Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_PostalCodeAndCityOfPostalAddressNotFoundMessage)
            End If
        End If

        If FinishedSuccessful Then
            additionalDataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
            If Not additionalDataComponentLineItems Is Nothing AndAlso additionalDataComponentLineItems.Count > 0 Then
                dataComponentLineItems.AddRange(additionalDataComponentLineItems)
            End If
            Dim checkPostalCodeAndCityResult As CheckPostalCodeAndCityResult = CheckPostalCodeAndCity(dataComponentLineItems, 1)

            postalCode = checkPostalCodeAndCityResult.PostalCode
            city = checkPostalCodeAndCityResult.City
        End If

        ' The VAT ID passed in from GetSenderAddress is attached here. This address carries a
        ' name, postal code, city and mailbox, but no street.
        Dim resultItem As New ParserAddress(addressType, name, postalCode, city, "", vATID)
        resultItem.Mailbox = mailbox
        Return resultItem

    End Function

    'Absenderinformationen 
    Private Function GetSenderAddress(ByVal currentPDF As PDF) As ParserAddress

        Dim FinishedSuccessful As Boolean = True
        Dim lineIndex As Integer = 1
        Dim addressType As AddressTypeEnum = AddressTypeEnum.SenderAddress
        Dim name As String = ""
        Dim additionalName As String = ""
        Dim address As String = ""
        Dim postalCode As String = ""
        Dim city As String = ""
        Dim telephoneNo As String = ""
        Dim iBAN As String = ""
        Dim vATID As String = ""
        Dim Website As String = ""

        Dim dataComponentLineItems As New List(Of PDFLineItem)
        Dim additional_dataComponentLineItems As New List(Of PDFLineItem)

        Dim tmpVatIDItems As New List(Of PDFLineItem)
        Dim tmpVatIDLineItems As New List(Of PDFLineItem)
        Dim vatIdLabelItems As New List(Of PDFLineItem)


        ' Same starting row as in GetSenderPostalAddress: two rows below the heading, or three
        ' after a five-line billing block.
        If _billingAddressHas5Lines Then lineIndex = 3 Else lineIndex = 2

        addressType = AddressTypeEnum.SenderAddress
        Dim nameStartLineItem As PDFLineItem = currentPDF.Pages(0).Lines(_voucherTypeLine).Items(0)

        'Seiteneinblendung > PostAdr. des Absenders 
        '<< PostAdr. des Absenders (Firma und Rechtlicher Zusatz) ==> Name 
        dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(nameStartLineItem.Text, Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, lineIndex, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_SenderAddressNameNotFoundMessage)
        Else
            ' Each row is extended with the items the reader returns to its right, searching
            ' downward, without any column filter.
            additional_dataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
            If Not additional_dataComponentLineItems Is Nothing AndAlso additional_dataComponentLineItems.Count > 0 Then
                dataComponentLineItems.AddRange(additional_dataComponentLineItems)
            End If
            For Each CurrentItem As PDFLineItem In dataComponentLineItems
                name &= CurrentItem.Text & " "
            Next
        End If

        '<< PostAdr. des Absenders (Straße) ==> Address 
        dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(nameStartLineItem.Text, Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, lineIndex + 1, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_SenderAddressNotFoundMessage)
        Else
            additional_dataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
            If Not additional_dataComponentLineItems Is Nothing AndAlso additional_dataComponentLineItems.Count > 0 Then
                dataComponentLineItems.AddRange(additional_dataComponentLineItems)
            End If
            For Each CurrentItem As PDFLineItem In dataComponentLineItems
                address &= CurrentItem.Text & " "
            Next
        End If

        '<< PostAdr. des Absenders (PLZ und Ort) 
        dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(nameStartLineItem.Text, Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, lineIndex + 2, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
        If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_SenderAddressPostalCodeAndCityNotFoundMessage)
        Else
            additional_dataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
            If Not additional_dataComponentLineItems Is Nothing AndAlso additional_dataComponentLineItems.Count > 0 Then
                dataComponentLineItems.AddRange(additional_dataComponentLineItems)
            End If
        End If

        '<< PostAdr. des Absenders (optionale Zeile) ==> Name-Zusatz 1 
        If FinishedSuccessful Then
            ' Postal code and city are split from the postal row before the optional row is read,
            ' because dataComponentLineItems is reused for that row.
            Dim checkPostalCodeAndCityResult As CheckPostalCodeAndCityResult = CheckPostalCodeAndCity(dataComponentLineItems, 0)
            postalCode = checkPostalCodeAndCityResult.PostalCode
            city = checkPostalCodeAndCityResult.City

            ' The row after the postal row counts as an additional name only when its first item,
            ' lowercased, is not "postfach". A mailbox line directly after the postal row
            ' therefore does not become an additional name.
            dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(nameStartLineItem.Text, Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, lineIndex + 3, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
            'No error need to be handled; this line is optional
            If Not dataComponentLineItems Is Nothing AndAlso dataComponentLineItems.Count > 0 AndAlso dataComponentLineItems(0).Text.ToLower <> "postfach" Then
                additional_dataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
                If Not additional_dataComponentLineItems Is Nothing AndAlso additional_dataComponentLineItems.Count > 0 Then
                    dataComponentLineItems.AddRange(additional_dataComponentLineItems)
                End If
                For Each CurrentItem As PDFLineItem In dataComponentLineItems
                    additionalName &= CurrentItem.Text & " "
                Next
            End If

            '<< Telefonnummer 
            dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsRight("tel.", 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
            If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
                FinishedSuccessful = False
                Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_TelephoneNoNotFoundMessage)
            Else
                For Each CurrentItem As PDFLineItem In dataComponentLineItems
                    telephoneNo &= CurrentItem.Text & " "
                Next
            End If

        End If

        If FinishedSuccessful Then
            ' The website comes from the second row below "tel.", extended rightward. Its items
            ' are joined with no separator, unlike every other field here.
            dataComponentLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow("tel.", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 2, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
            If dataComponentLineItems Is Nothing OrElse dataComponentLineItems.Count = 0 Then
                FinishedSuccessful = False
                Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_WebsiteNotFoundMessage)
            Else
                additional_dataComponentLineItems = CurrentInvoicePDF.Pages(0).Lines(dataComponentLineItems.Last.PDFLine.Index).GetNextPDFLineItemsRight(dataComponentLineItems.Last.Text, 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)
                If Not additional_dataComponentLineItems Is Nothing AndAlso additional_dataComponentLineItems.Count > 0 Then
                    dataComponentLineItems.AddRange(additional_dataComponentLineItems)
                End If
                For Each CurrentItem As PDFLineItem In dataComponentLineItems
                    Website &= CurrentItem.Text
                Next
            End If
        End If

        '<< IBAN & VAT-ID 
        If FinishedSuccessful Then
            ' The IBAN row is taken as the items right of "iban:", searching upward. That same row
            ' must also hold the VAT ID label and value, which are split off below.
            tmpVatIDLineItems = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsRight("iban:", 0.01, 0.01, True, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Up)
            If tmpVatIDLineItems Is Nothing OrElse tmpVatIDLineItems.Count = 0 Then
                FinishedSuccessful = False
                Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_IBANAndVATIdNotFoundMessage)
            End If
        End If

        If FinishedSuccessful Then
            ' Exactly one item on that row must read "ust-idnr." after trimming and lowercasing.
            ' None or more than one raises ApplicationException, not ReadInvoiceFailedException.
            vatIdLabelItems = tmpVatIDLineItems.Where(Function(CurrentItem) CurrentItem.Text.ToLower.Trim = "ust-idnr.").Select(Function(CurrentItem) CurrentItem).ToList
            If vatIdLabelItems Is Nothing OrElse vatIdLabelItems.Count <> 1 Then
                FinishedSuccessful = False
                Throw New ApplicationException(My.Resources.General_VatIdNotFoundMessage)
            End If
        End If

        If FinishedSuccessful Then
            ' Items whose Left is beyond the label's Left form the VAT ID; if there are none,
            ' parsing stops.
            tmpVatIDItems = tmpVatIDLineItems.Where(Function(CurrentItem) CurrentItem.Left > vatIdLabelItems(0).Left).ToList
            If tmpVatIDItems Is Nothing OrElse tmpVatIDItems.Count = 0 Then
                FinishedSuccessful = False
                Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
            End If
        End If

        If FinishedSuccessful Then

            For Each vATIDDataComponentLineItem As PDFLineItem In tmpVatIDItems
                vATID &= vATIDDataComponentLineItem.Text & " "
            Next

            ' The label and the VAT ID items are removed from the row, and whatever remains is the
            ' IBAN. Example: items "A", "B", "Ust-IdNr.", "C" give VAT ID "C " and IBAN "A B ". A
            ' row with nothing left of the label throws.
            tmpVatIDLineItems.Remove(vatIdLabelItems(0))
            For Each vATIDDataComponentLineItem As PDFLineItem In tmpVatIDItems
                tmpVatIDLineItems.Remove(vATIDDataComponentLineItem)
            Next
            If tmpVatIDLineItems Is Nothing OrElse tmpVatIDLineItems.Count = 0 Then
                FinishedSuccessful = False
                Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
            End If
        End If

        If FinishedSuccessful Then

            For Each vATIDDataComponentLineItem As PDFLineItem In tmpVatIDLineItems
                iBAN &= vATIDDataComponentLineItem.Text & " "
            Next
        End If

        Dim result As New ParserAddress(addressType, name, postalCode, city, "", vATID)
        result.AdditionalAddressName = additionalName
        result.Address = address
        result.TelephoneNo = telephoneNo
        result.IBAN = iBAN
        result.Website = Website

        Return result

    End Function

    'Kontierungszeilen 
    Protected Overrides Function GetAccountAssignments() As System.Collections.Generic.List(Of AccountAssignment)

        Dim FinishedSuccessful As Boolean = True
        ' Tolerance for the per-row checksum below. A row passes when its goods net plus its
        ' surcharge net differs from the row's net amount by at most 0.02.
        Dim PositionsSumDifference As Decimal = 0.02
        Dim result As New List(Of AccountAssignment)

        Dim currentItem As AccountAssignment

        Dim GetTablesResult As GetTablesResult = GetTables()

        ' Rows of the three tables are paired by index, so the tables must have equal row counts
        ' and rows at the same height; otherwise parsing stops with ApplicationException.
        If Not CheckTableRows(GetTablesResult) Then
            FinishedSuccessful = False
            Throw New ApplicationException(My.Resources.MeyerQS_TablesDifferentMessage)
        End If


        If FinishedSuccessful Then

            ' Counting to Rows.Count - 2 leaves out each table's last row, which GetSums reads as
            ' that group's total. Example: five rows give indices 0 to 3.
            For Index As Integer = 0 To GetTablesResult.TableNebenkosten.Rows.Count - 2

                Dim bookingItemWarenwert As String = ""
                Dim release As String = ""
                Dim taxRate As String = ""
                Dim taxSign As String = ""
                Dim bookingItemNebenKosten As String = ""
                Dim releaseNebenKosten As String = ""
                Dim taxKeyNebenKosten As String = ""
                Dim taxSignNebenkosten As String = ""

                ' The net amount and description come from the net-sum table. These CheckValue
                ' calls sit outside the Try blocks, so a non-decimal amount or a purely numeric
                ' description aborts parsing.
                Dim itemSumNetto As String = CheckValue(GetTablesResult.TableNetSum.Rows(Index).TableCells.Item("Nettobetrag").CellValue, GetTablesResult.TableNetSum.Rows(Index).TableCells.Item("Nettobetrag").Column.Name)
                Dim surchargeText As String = CheckValue(GetTablesResult.TableNetSum.Rows(Index).TableCells.Item("WarenBezeichnung").CellValue, GetTablesResult.TableNetSum.Rows(Index).TableCells.Item("WarenBezeichnung").Column.Name)

                'Tabelle 1 
                'Kontierung im Warenwert 
                Try

                    ' A failure on any of the four goods cells, whether the cell is missing or
                    ' CheckValue rejects it, is caught and only resets the goods net to "0".
                    ' Values read before the failing cell are kept, and a booking line is built
                    ' below whenever the account was read.
                    bookingItemWarenwert = CheckValue(GetTablesResult.TableWarenwert.Rows(Index).TableCells.Item("DatevKonto").CellValue, GetTablesResult.TableWarenwert.Rows(Index).TableCells.Item("DatevKonto").Column.Name)
                    release = CheckValue(GetTablesResult.TableWarenwert.Rows(Index).TableCells.Item("EinzelpreisNetto").CellValue, GetTablesResult.TableWarenwert.Rows(Index).TableCells.Item("EinzelpreisNetto").Column.Name)
                    taxRate = CheckValue(GetTablesResult.TableWarenwert.Rows(Index).TableCells.Item("Steuersatz").CellValue, GetTablesResult.TableWarenwert.Rows(Index).TableCells.Item("Steuersatz").Column.Name)
                    taxSign = CheckValue(GetTablesResult.TableWarenwert.Rows(Index).TableCells.Item("MWSTBetrag").CellValue, GetTablesResult.TableWarenwert.Rows(Index).TableCells.Item("MWSTBetrag").Column.Name)

                Catch ex As Exception
                    release = "0"
                End Try

                'Kontierung der Nebenkosten 
                Try
                    ' Same pattern for the surcharge columns of the same row index; a failure
                    ' resets only the surcharge net to "0".
                    bookingItemNebenKosten = CheckValue(GetTablesResult.TableNebenkosten.Rows(Index).TableCells.Item("DatevKonto").CellValue, GetTablesResult.TableNebenkosten.Rows(Index).TableCells.Item("DatevKonto").Column.Name)
                    releaseNebenKosten = CheckValue(GetTablesResult.TableNebenkosten.Rows(Index).TableCells.Item("EinzelpreisNetto").CellValue, GetTablesResult.TableNebenkosten.Rows(Index).TableCells.Item("EinzelpreisNetto").Column.Name)
                    taxKeyNebenKosten = CheckValue(GetTablesResult.TableNebenkosten.Rows(Index).TableCells.Item("Steuersatz").CellValue, GetTablesResult.TableNebenkosten.Rows(Index).TableCells.Item("Steuersatz").Column.Name)
                    taxSignNebenkosten = CheckValue(GetTablesResult.TableNebenkosten.Rows(Index).TableCells.Item("MWSTBetrag").CellValue, GetTablesResult.TableNebenkosten.Rows(Index).TableCells.Item("MWSTBetrag").Column.Name)

                Catch ex As Exception
                    releaseNebenKosten = "0"
                End Try

                'Prüfsumme kontrollieren 
                If Math.Abs((CDec(releaseNebenKosten) + CDec(release)) - CDec(itemSumNetto)) > PositionsSumDifference Then
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.MeyerQS_GrossSumWrongMessage, release, releaseNebenKosten, itemSumNetto))
                End If

                ' One booking line is built per non-empty account, so a row can yield a goods
                ' line, a surcharge line, both or neither. Both lines carry the row index, the
                ' row's net amount and the description from the net-sum table.
                If bookingItemWarenwert <> "" Then
                    ' Gross is net plus tax, rounded half away from zero to two places. Example:
                    ' 10.005 plus 1.90 is 11.905, which becomes 11.91. The account text was
                    ' checked as an integer, so CInt converts it directly.
                    currentItem = New AccountAssignment(Index, CInt(bookingItemWarenwert), 0, CDec(taxRate), CDec(release), CDec(taxSign), Math.Round(CDec(release) + CDec(taxSign), 2, MidpointRounding.AwayFromZero), CDec(itemSumNetto), False)
                    currentItem.AmountGroup = "Warenwert"
                    currentItem.GoodsDescription = surchargeText

                    result.Add(currentItem)
                End If

                If bookingItemNebenKosten <> "" Then
                    ' The surcharge line is built the same way from the surcharge columns and is
                    ' tagged "Nebenkosten" so GetSums can group it.
                    currentItem = New AccountAssignment(Index, CInt(bookingItemNebenKosten), 0, CDec(taxKeyNebenKosten), CDec(releaseNebenKosten), CDec(taxSignNebenkosten), Math.Round(CDec(releaseNebenKosten) + CDec(taxSignNebenkosten), 2, MidpointRounding.AwayFromZero), CDec(itemSumNetto), False)
                    currentItem.AmountGroup = "Nebenkosten"
                    currentItem.GoodsDescription = surchargeText

                    result.Add(currentItem)
                End If

            Next
        End If
        Return result

    End Function


    'Gesamtbetrag Rechnung 
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        ' The last sum-table row holds the gross total. CDec converts the text using the current
        ' culture's number format.
        Return CDec(_sumTable.Rows(_sumTable.Rows.Count - 1).TableCells.Item("Summenbetrag").CellValue)
    End Function


    ''' <summary>
    ''' Copies the result of GetSums into a new list; nothing else is added.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As System.Collections.Generic.List(Of ParserSumAmount)

        Dim result As New List(Of ParserSumAmount)
        result.AddRange(GetSums)
        Return result

    End Function

    'Summenwerte auslesen - siehe Summentabelle 
    Private Function GetSums() As List(Of ParserSumAmount)

        Dim result As New List(Of ParserSumAmount)
        Dim sumAmount As ParserSumAmount
        Dim sumItems As List(Of ISumItem)

        ' The loop runs up to and including Rows.Count - 3. Example: with seven rows it visits 0
        ' to 4, and row 4 is also the first of the three total rows used below; it adds a sum
        ' amount only if its label matches one of the cases.
        For Index As Integer = 0 To _sumTable.Rows.Count - 3

            Dim sumNet As Decimal = CDec(_sumTable.Rows(Index).TableCells.Item("Summenbetrag").CellValue)

            ' Every category uses the highest distinct tax rate among all booking lines, rounded
            ' to two places. Example: lines at 7 and 19 give 19 for every category. At least one
            ' booking line is required, because Last throws on an empty list.
            Dim taxRate As Decimal = Math.Round(Me.AccountAssignments.OrderBy(Function(CurrentAccountAssignment) CurrentAccountAssignment.TaxRate).Select(Function(CurrentAccountAssignment) CurrentAccountAssignment.TaxRate).Distinct.ToList.Last, 2, MidpointRounding.AwayFromZero)
            ' Example: sumNet 100.00 at rate 19 gives sumGross 119.00 and sumVat 19.00. Both
            ' feed the fallback booking line and the sum amount.
            Dim sumGross As Decimal = Math.Round(sumNet * (1 + (taxRate / 100)), 2, MidpointRounding.AwayFromZero)
            Dim sumVat As Decimal = Math.Round((sumGross - sumNet), 2, MidpointRounding.AwayFromZero)

            ' The category label is lowercased and its spaces removed before matching. Example:
            ' "Summe Warenwert netto" matches "summewarenwertnetto"; rows with any other label are
            ' skipped.
            Select Case _sumTable.Rows(Index).TableCells.Item("Summenart").CellValue.ToLower.Replace(" ", "")
                Case "summewarenwertnetto"
                    ' Goods-value lines are all lines with non-zero gross whose description,
                    ' normalised the same way, is none of the five surcharge names. Each later
                    ' case picks only the lines whose description equals its own name.
                    sumItems = Me.AccountAssignments.Where(Function(CurrentItem) CurrentItem.GrossAmount <> 0 AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") <> "upskosten" AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") <> "distributionskosten" AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") <> "sonstigezuschläge" AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") <> "versandkosten" AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") <> "pfand").Select(Function(CurrentItem) CType(CurrentItem, ISumItem)).ToList
                    ' A category is reported when it has matching lines or a non-zero sum. With no
                    ' lines, one synthetic booking line (last constructor argument True) carries
                    ' the computed net, tax and gross, so the sum amount never has an empty item
                    ' list.
                    If (Not sumItems Is Nothing AndAlso sumItems.Count > 0) OrElse sumNet <> 0 Then
                        If sumItems Is Nothing OrElse sumItems.Count = 0 Then
                            sumItems = New List(Of ISumItem)
                            sumItems.Add(New AccountAssignment(1, 0, 0, taxRate, sumNet, sumVat, sumGross, 0, True))
                        End If

                        ' Category sums are at Item level and keep the label exactly as printed,
                        ' not the normalised form.
                        sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Item, sumNet, sumVat, sumGross, sumItems)
                        sumAmount.Name = _sumTable.Rows(Index).TableCells.Item("Summenart").CellValue
                        result.Add(sumAmount)
                    End If
                ' The remaining cases repeat the pattern above, each for one surcharge description
                ' compared after the same lowercasing and space removal.
                Case "summedistributionskosten"
                    sumItems = Me.AccountAssignments.Where(Function(CurrentItem) CurrentItem.GrossAmount <> 0 AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") = "distributionskosten").Select(Function(CurrentItem) CType(CurrentItem, ISumItem)).ToList
                    If (Not sumItems Is Nothing AndAlso sumItems.Count > 0) OrElse sumNet <> 0 Then
                        If sumItems Is Nothing OrElse sumItems.Count = 0 Then
                            sumItems = New List(Of ISumItem)
                            sumItems.Add(New AccountAssignment(1, 0, 0, taxRate, sumNet, sumVat, sumGross, 0, True))
                        End If

                        sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Item, sumNet, sumVat, sumGross, sumItems)
                        sumAmount.Name = _sumTable.Rows(Index).TableCells.Item("Summenart").CellValue
                        result.Add(sumAmount)
                    End If
                Case "summesonstigezuschläge"
                    sumItems = Me.AccountAssignments.Where(Function(CurrentItem) CurrentItem.GrossAmount <> 0 AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") = "sonstigezuschläge").Select(Function(CurrentItem) CType(CurrentItem, ISumItem)).ToList
                    If (Not sumItems Is Nothing AndAlso sumItems.Count > 0) OrElse sumNet <> 0 Then
                        If sumItems Is Nothing OrElse sumItems.Count = 0 Then
                            sumItems = New List(Of ISumItem)
                            sumItems.Add(New AccountAssignment(1, 0, 0, taxRate, sumNet, sumVat, sumGross, 0, True))
                        End If

                        sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Item, sumNet, sumVat, sumGross, sumItems)
                        sumAmount.Name = _sumTable.Rows(Index).TableCells.Item("Summenart").CellValue
                        result.Add(sumAmount)
                    End If
                Case "summeupskosten"
                    sumItems = Me.AccountAssignments.Where(Function(CurrentItem) CurrentItem.GrossAmount <> 0 AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") = "upskosten").Select(Function(CurrentItem) CType(CurrentItem, ISumItem)).ToList
                    If (Not sumItems Is Nothing AndAlso sumItems.Count > 0) OrElse sumNet <> 0 Then
                        If sumItems Is Nothing OrElse sumItems.Count = 0 Then
                            sumItems = New List(Of ISumItem)
                            sumItems.Add(New AccountAssignment(1, 0, 0, taxRate, sumNet, sumVat, sumGross, 0, True))
                        End If

                        sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Item, sumNet, sumVat, sumGross, sumItems)
                        sumAmount.Name = _sumTable.Rows(Index).TableCells.Item("Summenart").CellValue
                        result.Add(sumAmount)
                    End If
                Case "summeversandkosten"
                    sumItems = Me.AccountAssignments.Where(Function(CurrentItem) CurrentItem.GrossAmount <> 0 AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") = "versandkosten").Select(Function(CurrentItem) CType(CurrentItem, ISumItem)).ToList
                    If (Not sumItems Is Nothing AndAlso sumItems.Count > 0) OrElse sumNet <> 0 Then
                        If sumItems Is Nothing OrElse sumItems.Count = 0 Then
                            sumItems = New List(Of ISumItem)
                            sumItems.Add(New AccountAssignment(1, 0, 0, taxRate, sumNet, sumVat, sumGross, 0, True))
                        End If

                        sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Item, sumNet, sumVat, sumGross, sumItems)
                        sumAmount.Name = _sumTable.Rows(Index).TableCells.Item("Summenart").CellValue
                        result.Add(sumAmount)
                    End If
                Case "summepfand"
                    sumItems = Me.AccountAssignments.Where(Function(CurrentItem) CurrentItem.GrossAmount <> 0 AndAlso CurrentItem.GoodsDescription.ToLower.Replace(" ", "") = "pfand").Select(Function(CurrentItem) CType(CurrentItem, ISumItem)).ToList
                    If (Not sumItems Is Nothing AndAlso sumItems.Count > 0) OrElse sumNet <> 0 Then
                        If sumItems Is Nothing OrElse sumItems.Count = 0 Then
                            sumItems = New List(Of ISumItem)
                            sumItems.Add(New AccountAssignment(1, 0, 0, taxRate, sumNet, sumVat, sumGross, 0, True))
                        End If

                        sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Item, sumNet, sumVat, sumGross, sumItems)
                        sumAmount.Name = _sumTable.Rows(Index).TableCells.Item("Summenart").CellValue
                        result.Add(sumAmount)
                    End If
                ' Labels not listed above, including the total rows, produce nothing.
                Case Else
                    Continue For
            End Select

        Next

        'Zuerst Euroteil 
        sumItems = AccountAssignments.Where(Function(CurrentAccountAssignment) CurrentAccountAssignment.GrossAmount <> 0).Select(Function(CurrentAccountAssignment) CType(CurrentAccountAssignment, ISumItem)).ToList
        ' Net, tax and gross are taken from the third-last, second-last and last sum-table rows.
        ' Example: with seven rows these are rows 4, 5 and 6.
        sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Total, CDec(_sumTable.Rows(_sumTable.Rows.Count - 3).TableCells.Item("Summenbetrag").CellValue), CDec(_sumTable.Rows(_sumTable.Rows.Count - 2).TableCells.Item("Summenbetrag").CellValue), CDec(_sumTable.Rows(_sumTable.Rows.Count - 1).TableCells.Item("Summenbetrag").CellValue), sumItems)
        sumAmount.Name = "Total Euro"
        result.Add(sumAmount)

        'Warenwert 

        Dim tablesResult As GetTablesResult = GetTables()
        ' GetTables is run again here, so all three tables are read a second time. The last row of
        ' each booking table is its group total.
        Dim tableWarenwertTotalRow As Reader.PDFTable.TableRow = tablesResult.TableWarenwert.Rows(tablesResult.TableWarenwert.Rows.Count - 1)

        Dim einzelPreisNetto As Decimal = 0
        ' A missing cell counts as zero; a present but non-numeric cell makes CDec throw.
        If Not tableWarenwertTotalRow.TableCells.Item("EinzelpreisNetto") Is Nothing Then
            einzelPreisNetto = CDec(tableWarenwertTotalRow.TableCells.Item("EinzelpreisNetto").CellValue)
        End If

        Dim mWSTBetrag As Decimal = 0
        If Not tableWarenwertTotalRow.TableCells.Item("MWSTBetrag") Is Nothing Then
            mWSTBetrag = CDec(tableWarenwertTotalRow.TableCells.Item("MWSTBetrag").CellValue)
        End If

        ' Gross for the goods group. Example: net 200.00 plus tax 38.00 gives 238.00.
        Dim mWSTRechenBetrag As Decimal = Math.Round(einzelPreisNetto + mWSTBetrag, 2, MidpointRounding.AwayFromZero)

        'Nebenkosten 

        Dim tableNebenkostenTotalRow As Reader.PDFTable.TableRow = tablesResult.TableNebenkosten.Rows(tablesResult.TableNebenkosten.Rows.Count - 1)

        Dim einzelPreisNebenNetto As Decimal = 0
        If Not tableNebenkostenTotalRow.TableCells.Item("EinzelpreisNetto") Is Nothing Then
            einzelPreisNebenNetto = CDec(tableNebenkostenTotalRow.TableCells.Item("EinzelpreisNetto").CellValue)
        End If

        Dim mWSTNebenBetrag As Decimal = 0
        If Not tableNebenkostenTotalRow.TableCells.Item("MWSTBetrag") Is Nothing Then
            mWSTNebenBetrag = CDec(tableNebenkostenTotalRow.TableCells.Item("MWSTBetrag").CellValue)
        End If

        Dim mWSTNebenRechenBetrag As Decimal = Math.Round(einzelPreisNebenNetto + mWSTNebenBetrag, 2, MidpointRounding.AwayFromZero)

        ' A group sum is added only when at least one non-zero booking line carries that
        ' AmountGroup, compared case-insensitively; otherwise the group is left out.
        sumItems = AccountAssignments.Where(Function(CurrentAccountAssignment) CurrentAccountAssignment.GrossAmount <> 0 AndAlso CurrentAccountAssignment.AmountGroup.ToLower = "warenwert").Select(Function(CurrentAccountAssignment) CType(CurrentAccountAssignment, ISumItem)).ToList
        If Not sumItems Is Nothing AndAlso sumItems.Count > 0 Then
            sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Item, einzelPreisNetto, mWSTBetrag, mWSTRechenBetrag, sumItems)
            sumAmount.Name = "Warenwert"
            result.Add(sumAmount)
        Else
            'Nichts tun 
        End If


        sumItems = AccountAssignments.Where(Function(CurrentAccountAssignment) CurrentAccountAssignment.GrossAmount <> 0 AndAlso CurrentAccountAssignment.AmountGroup.ToLower = "nebenkosten").Select(Function(CurrentAccountAssignment) CType(CurrentAccountAssignment, ISumItem)).ToList
        If Not sumItems Is Nothing AndAlso sumItems.Count > 0 Then
            sumAmount = New ParserSumAmount(EM3Invoice.SumAmountLevels.Item, einzelPreisNebenNetto, mWSTNebenBetrag, mWSTNebenRechenBetrag, sumItems)
            sumAmount.Name = "Nebenkosten"
            result.Add(sumAmount)
        Else
            'Nichts tun 
        End If

        Return result

    End Function

    'Ermittelt CurrencyID 
    Private Function FindCurrencyID() As CurrencyEnum

        Dim result As CurrencyEnum = CurrencyEnum.Euro
        Dim currency As String = ""
        Dim CostCentreIDs As New List(Of Integer)
        Dim FinishedSuccessful As Boolean = True

        'currency können auch in der summary liegen 
        currency = _sumTable.Rows(_sumTable.Rows.Count - 1).TableCells.Item("Summenart").Items(1).Text
        If currency = "" Then
            FinishedSuccessful = False
            Throw New ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)
        End If

        If FinishedSuccessful Then
            ' Only "euro", in any letter case, is accepted. Any other word raises
            ' ApplicationException with the word appended to the message text.
            Select Case currency.ToLower
                Case "euro"
                    result = CurrencyEnum.Euro
                Case Else
                    Throw New ApplicationException(String.Format(My.Resources.General_CurrencyNotFoundMessage & currency))
            End Select
        End If
        Return result

    End Function

    'Erstellt die Belegart-ID zum Rechnungskopf 
    Private Function FindVoucherTypeID() As VoucherTypeEnum

        'Rechnung oder Gutschrift 
        Dim result As VoucherTypeEnum

        Dim FirstRowID As String = CurrentInvoicePDF.Pages(0).Lines(0).Items(0).Text.ToLower
        Dim SecondRowID As String = CurrentInvoicePDF.Pages(0).Lines(1).Items(0).Text.ToLower

        If FirstRowID = "rechnung" Then
            _voucherTypeLine = 0
            result = VoucherTypeEnum.Invoice
        ElseIf FirstRowID = "gutschrift" Then
            _voucherTypeLine = 0
            result = VoucherTypeEnum.CreditEntry
        ElseIf SecondRowID = "rechnung" Then
            _voucherTypeLine = 1
            result = VoucherTypeEnum.Invoice
        ElseIf SecondRowID = "gutschrift" Then
            _voucherTypeLine = 1
            result = VoucherTypeEnum.CreditEntry
        Else
            Throw New ApplicationException(String.Format(My.Resources.MeyerQS_VoucherTypeUnknownMessage))
        End If

        Return result

    End Function

    'StoreNo ermitteln 
    Private Function FindStoreNo() As String

        Dim result As String = ""
        ' Reads integers from the line below "Store-Nr." and requires exactly one; zero or several
        ' values leave result empty, which then throws. The value passes through Integer, so
        ' leading zeros are lost: "0042" becomes "42".
        Dim componentData As List(Of Integer) = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(Of Integer)("Store-Nr.", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 1, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)

        If Not componentData Is Nothing AndAlso componentData.Count = 1 Then
            result = componentData(0).ToString
        End If

        If result = "" Then
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_StoreNoNotFoundMessage)
        End If

        Return result

    End Function

    'Rechnungsnummer ermitteln 
    Private Function FindInvoiceNo() As String

        Dim result As String = ""
        ' Same rule for the invoice number below "RG-Nummer": exactly one integer value, returned
        ' as text.
        Dim componentData As List(Of Integer) = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(Of Integer)("RG-Nummer", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 1, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)

        If Not componentData Is Nothing AndAlso componentData.Count = 1 Then
            result = componentData(0).ToString
        End If

        If result = "" Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End If
        Return result

    End Function

    'Rechnungsdatum ermitteln 
    Private Function FindInvoiceDate() As Date

        Dim invoiceDate As Nullable(Of Date)
        ' Exactly one date below "Rechnungsdatum" is required. .Date drops any time part, and the
        ' Nullable is converted back to Date on return.
        Dim componentData As List(Of Date) = CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(Of Date)("Rechnungsdatum", Ixnovia.Formats.PDF.Reader.PDFReader.GetNextPDFLineItemsBelowSearchOption.UseAll, True, 1, Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Down)

        If componentData Is Nothing OrElse componentData.Count <> 1 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)
        Else
            invoiceDate = componentData(0).Date
        End If

        Return invoiceDate

    End Function

    'Zahlungsbedingungen ermitteln 
    Private Function FindPaymentCondition() As String

        Dim result As String = ""
        ' Anchors on the first item of the last sum row's first cell, and on the page holding it.
        Dim summaryTableHeaderLineItem As PDFLineItem = _sumTable.Rows(_sumTable.Rows.Count - 1).TableCells(0).Items(0)
        Dim sumPage As PDFPage = summaryTableHeaderLineItem.PDFLine.PDFPage
        'Die Zahlungsbedingungen stehen in der dritten und vierten Zeile unter der letzten Summenzeile 
        For Index As Integer = summaryTableHeaderLineItem.PDFLine.Index + 3 To summaryTableHeaderLineItem.PDFLine.Index + 4
            For Each CurrentLineItem As PDFLineItem In sumPage.Lines(Index).Items
                result &= CurrentLineItem.Text & " "
            Next
        Next

        If result = "" Then
            Throw New ReadInvoiceFailedException(My.Resources.MeyerQS_PaymentConditionsNotFoundMessage)
        End If

        Return result

    End Function


    'Ermittelt die Tabellen 
    Private Function GetTables() As GetTablesResult

        ' Each of the three tables is read independently from its own three-line header and ends
        ' after as many "Summe" lines as the sum table has category rows. They should therefore
        ' cover the same rows, which CheckTableRows verifies.
        Dim tablesResult As GetTablesResult

        tablesResult.TableNebenkosten = Nothing
        tablesResult.TableWarenwert = Nothing
        tablesResult.TableNetSum = Nothing

        Dim dataComponentTable_Warenwert As Reader.PDFTable.Table = Nothing
        Dim dataComponentTable_Nebenkosten As Reader.PDFTable.Table = Nothing
        Dim dataComponentTable_NetSum As Reader.PDFTable.Table = Nothing

        'Kontierungen im Warenwert 
        dataComponentTable_Warenwert = GetTableWarenwert()
        'Kontierung der Nebenkosten 
        dataComponentTable_Nebenkosten = GetTableNebenkosten()

        'Nettobeträge - Kontrolle, ob gleich lang wie Kontierung im Warenwert und Nebenkosten 
        dataComponentTable_NetSum = GetTableNetSum()

        tablesResult.TableWarenwert = dataComponentTable_Warenwert
        tablesResult.TableNebenkosten = dataComponentTable_Nebenkosten
        tablesResult.TableNetSum = dataComponentTable_NetSum


        Return tablesResult
    End Function


    Private Function GetTableWarenwert() As Reader.PDFTable.Table

        Dim dataComponentTable_Warenwert As Reader.PDFTable.Table = Nothing
        Dim startSpecificSearchStrings1 As New List(Of String)
        Dim startSpecificSearchStrings2 As New List(Of String)
        Dim startSpecificSearchStrings3 As New List(Of String)

        startSpecificSearchStrings1.Add("Kontensummen")
        startSpecificSearchStrings1.Add("Warenwert")
        ' The header is three lines. The first must contain "Kontensummen" or "Warenwert", the
        ' second "Waren-" or "DATEV-", and the third "bezeichnung" or "Konto".
        Dim startSequenceItem1 As New PDFTable.TableSequenceLine(startSpecificSearchStrings1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        startSpecificSearchStrings2.Add("Waren-")
        startSpecificSearchStrings2.Add("DATEV-")
        Dim startSequenceItem2 As New PDFTable.TableSequenceLine(startSpecificSearchStrings2, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        startSpecificSearchStrings3.Add("bezeichnung")
        startSpecificSearchStrings3.Add("Konto")
        Dim startSequenceItem3 As New PDFTable.TableSequenceLine(startSpecificSearchStrings3, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        Dim startSequenceLines As New List(Of Reader.PDFTable.TableSequenceLine) From {startSequenceItem1, startSequenceItem2, startSequenceItem3}
        Dim startSequence As New PDFTable.TableTerminationSequence(startSequenceLines, False)
        Dim startSequences As New List(Of Reader.PDFTable.TableTerminationSequence) From {startSequence}

        'Die Tabelle endet nach so vielen "Summe"-Zeilen, wie die Summentabelle Positionen hat 
        Dim endSearchStrings1 As New List(Of String)

        endSearchStrings1.Add("Summe")
        Dim endSequenceItem1 As New PDFTable.TableSequenceLine(endSearchStrings1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        '- 3 ohne die drei Gesamtzeilen der Summentabelle 
        Dim tableRowCount As Integer = _sumTable.Rows.Count - 3
        Dim endSequenceSearchItemList As New List(Of Reader.PDFTable.TableSequenceLine)
        For Index As Integer = 0 To tableRowCount - 1
            endSequenceSearchItemList.Add(endSequenceItem1)
        Next

        Dim endSequence As New PDFTable.TableTerminationSequence(endSequenceSearchItemList, False)
        Dim endSquences As New List(Of PDFTable.TableTerminationSequence) From {endSequence}

        Dim columnDescriptions As New List(Of PDFTable.TableColumnDescription)
        ' Columns are horizontal coordinate ranges. The goods columns lie between 153 and 340,
        ' left of the surcharge columns read by GetTableNebenkosten, and all three tables share
        ' the description range 51 to 145.
        columnDescriptions.Add(New PDFTable.TableColumnDescription("WarenBezeichnung", 51, 145, PDFTable.TableColumnDescription.ColumnValueRequirements.NoNumber))
        columnDescriptions.Add(New PDFTable.TableColumnDescription("DatevKonto", 153, 194, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptions.Add(New PDFTable.TableColumnDescription("EinzelpreisNetto", 195, 247, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptions.Add(New PDFTable.TableColumnDescription("Steuersatz", 249, 278, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptions.Add(New PDFTable.TableColumnDescription("MWSTBetrag", 280, 340, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        Dim tabledescription_Warenwert As New PDFTable.TableDescription("Kontiertabelle_Warenwert", startSequences, endSquences, columnDescriptions)

        Try
            ' Any reader exception is rethrown as ReadInvoiceFailedException, with the original
            ' message and stack trace inserted as text.
            dataComponentTable_Warenwert = CurrentInvoicePDF.GetTable(tabledescription_Warenwert)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_TableFatalErrorMessage, ex.Message, ex.StackTrace))
        End Try


        Return dataComponentTable_Warenwert

    End Function

    Private Function GetTableNebenkosten() As Reader.PDFTable.Table

        Dim dataComponentTable_Nebenkosten As Reader.PDFTable.Table = Nothing
        Dim startSpecificSearchStrings1 As New List(Of String)
        Dim startSpecificSearchStrings2 As New List(Of String)
        Dim startSpecificSearchStrings3 As New List(Of String)

        ' Same header as the goods table, except that the first line must contain "Kontensummen"
        ' or "Nebenkosten". Either word is enough, so both tables can start on the same header
        ' line.
        startSpecificSearchStrings1.Add("Kontensummen")
        startSpecificSearchStrings1.Add("Nebenkosten")
        Dim startSequenceItem1 As New PDFTable.TableSequenceLine(startSpecificSearchStrings1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        startSpecificSearchStrings2.Add("Waren-")
        startSpecificSearchStrings2.Add("DATEV-")
        Dim startSequenceItem2 As New PDFTable.TableSequenceLine(startSpecificSearchStrings2, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        startSpecificSearchStrings3.Add("bezeichnung")
        startSpecificSearchStrings3.Add("Konto")
        Dim startSequenceItem3 As New PDFTable.TableSequenceLine(startSpecificSearchStrings3, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        Dim startSequenceLines As New List(Of Reader.PDFTable.TableSequenceLine) From {startSequenceItem1, startSequenceItem2, startSequenceItem3}
        Dim startSequence As New PDFTable.TableTerminationSequence(startSequenceLines, False)
        Dim startSequences As New List(Of Reader.PDFTable.TableTerminationSequence) From {startSequence}

        'Die Tabelle endet nach so vielen "Summe"-Zeilen, wie die Summentabelle Positionen hat 
        Dim endSearchStrings1 As New List(Of String)

        endSearchStrings1.Add("Summe")
        Dim endSequenceItem1 As New PDFTable.TableSequenceLine(endSearchStrings1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        '- 3 ohne die drei Gesamtzeilen der Summentabelle 
        Dim tableRowCount As Integer = _sumTable.Rows.Count - 3
        Dim endSequenceSearchItemList As New List(Of Reader.PDFTable.TableSequenceLine)
        For Index As Integer = 0 To tableRowCount - 1
            endSequenceSearchItemList.Add(endSequenceItem1)
        Next

        Dim endSequence As New PDFTable.TableTerminationSequence(endSequenceSearchItemList, False)
        Dim endSquences As New List(Of PDFTable.TableTerminationSequence) From {endSequence}

        Dim columnDescriptions As New List(Of PDFTable.TableColumnDescription)
        columnDescriptions.Add(New PDFTable.TableColumnDescription("WarenBezeichnung", 51, 145, PDFTable.TableColumnDescription.ColumnValueRequirements.NoNumber))
        ' The surcharge account, net, rate and tax columns lie between 350 and 545, to the right
        ' of the goods columns on the same rows.
        columnDescriptions.Add(New PDFTable.TableColumnDescription("DatevKonto", 350, 384, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptions.Add(New PDFTable.TableColumnDescription("EinzelpreisNetto", 385, 445, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptions.Add(New PDFTable.TableColumnDescription("Steuersatz", 445, 469, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        columnDescriptions.Add(New PDFTable.TableColumnDescription("MWSTBetrag", 470, 545, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        Dim tableDescriptionNebenkosten As New PDFTable.TableDescription("Kontiertabelle_Nebenkosten", startSequences, endSquences, columnDescriptions)

        Try
            dataComponentTable_Nebenkosten = CurrentInvoicePDF.GetTable(tableDescriptionNebenkosten)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_TableFatalErrorMessage, ex.Message, ex.StackTrace))
        End Try


        Return dataComponentTable_Nebenkosten

    End Function

    Private Function GetTableNetSum() As Reader.PDFTable.Table

        Dim dataComponentTable_NetSum As Reader.PDFTable.Table = Nothing
        Dim startSpecificSearchStrings1 As New List(Of String)
        Dim startSpecificSearchStrings2 As New List(Of String)
        Dim startSpecificSearchStrings3 As New List(Of String)

        startSpecificSearchStrings1.Add("Kontensummen")
        startSpecificSearchStrings1.Add("Warenwert")
        startSpecificSearchStrings1.Add("Nebenkosten")
        ' Here the first header line must contain all three words, which is stricter than the
        ' other two tables.
        Dim startSequenceItem1 As New PDFTable.TableSequenceLine(startSpecificSearchStrings1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAllTexts)

        startSpecificSearchStrings2.Add("Waren-")
        startSpecificSearchStrings2.Add("DATEV-")
        Dim startSequenceItem2 As New PDFTable.TableSequenceLine(startSpecificSearchStrings2, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        startSpecificSearchStrings3.Add("bezeichnung")
        startSpecificSearchStrings3.Add("Konto")
        Dim startSequenceItem3 As New PDFTable.TableSequenceLine(startSpecificSearchStrings3, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        Dim startSequenceLines As New List(Of Reader.PDFTable.TableSequenceLine) From {startSequenceItem1, startSequenceItem2, startSequenceItem3}
        Dim startSequence As New PDFTable.TableTerminationSequence(startSequenceLines, False)
        Dim startSequences As New List(Of Reader.PDFTable.TableTerminationSequence) From {startSequence}

        'Die Tabelle endet nach so vielen "Summe"-Zeilen, wie die Summentabelle Positionen hat 
        Dim endSearchStrings1 As New List(Of String)

        endSearchStrings1.Add("Summe")
        Dim endSequenceItem1 As New PDFTable.TableSequenceLine(endSearchStrings1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)

        '- 3 ohne die drei Gesamtzeilen der Summentabelle 
        Dim tableRowCount As Integer = _sumTable.Rows.Count - 3
        Dim endSequenceSearchItemList As New List(Of Reader.PDFTable.TableSequenceLine)
        For Index As Integer = 0 To tableRowCount - 1
            endSequenceSearchItemList.Add(endSequenceItem1)
        Next

        Dim endSequence As New PDFTable.TableTerminationSequence(endSequenceSearchItemList, False)
        Dim endSquences As New List(Of PDFTable.TableTerminationSequence) From {endSequence}

        Dim columnDescriptions As New List(Of PDFTable.TableColumnDescription)
        columnDescriptions.Add(New PDFTable.TableColumnDescription("WarenBezeichnung", 51, 145, PDFTable.TableColumnDescription.ColumnValueRequirements.NoNumber))
        ' Only the description and the net amount are read; the net column spans 510 to 595, at
        ' the right edge of the rows.
        columnDescriptions.Add(New PDFTable.TableColumnDescription("Nettobetrag", 510, 595, PDFTable.TableColumnDescription.ColumnValueRequirements.None))


        Dim tabledescription_NetSum As New PDFTable.TableDescription("Kontiertabelle_Nettobetrag", startSequences, endSquences, columnDescriptions)

        Try
            dataComponentTable_NetSum = CurrentInvoicePDF.GetTable(tabledescription_NetSum)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_TableFatalErrorMessage, ex.Message, ex.StackTrace))
        End Try

        Return dataComponentTable_NetSum

    End Function


    'Prüft, ob die Tabellen gleich viele Zeilen haben und die Zeilen auf gleicher Höhe liegen 
    Private Function CheckTableRows(ByVal tables As GetTablesResult) As Boolean

        Dim result As Boolean = True

        'Länge aller Tabellen gleich? 
        If tables.TableWarenwert.Rows.Count <> tables.TableNebenkosten.Rows.Count OrElse tables.TableWarenwert.Rows.Count <> tables.TableNetSum.Rows.Count OrElse tables.TableNebenkosten.Rows.Count <> tables.TableNetSum.Rows.Count Then
            result = False
        End If

        'Liegen die Zeilen auf gleicher Höhe? 
        If result Then
            For Index As Integer = 0 To tables.TableWarenwert.Rows.Count - 1
                ' Compares the Top of the first item in each row's first cell. A difference above
                ' 0.01 in any pair fails the check and ends the loop. Example: tops 412.00 and
                ' 412.02 fail, while 412.00 and 412.01 pass.
                Dim warenWerttop As Decimal = tables.TableWarenwert.Rows(Index).TableCells.Item(0).Items(0).Top
                Dim nebenkostentop As Decimal = tables.TableNebenkosten.Rows(Index).TableCells.Item(0).Items(0).Top
                Dim netSumTop As Decimal = tables.TableNetSum.Rows(Index).TableCells.Item(0).Items(0).Top
                Dim diferences As Decimal = 0.01

                If Math.Abs(warenWerttop - nebenkostentop) > diferences OrElse Math.Abs(warenWerttop - netSumTop) > diferences OrElse Math.Abs(nebenkostentop - netSumTop) > diferences Then
                    result = False
                    Exit For
                End If

            Next
        End If

        Return result

    End Function


    ''' <summary>
    ''' Validates a cell text by its column name and returns it, with "%" removed for Steuersatz.
    ''' Example: "19%" returns "19", and other columns return the text unchanged. TryParse uses the
    ''' current culture, so the accepted decimal separator follows it.
    ''' </summary>
    Private Function CheckValue(ByVal itemText As String, ByVal columnName As String) As String

        Dim number As Integer = 0
        Dim decimalnumber As Decimal = 0

        Select Case columnName
            ' A description that parses as a whole number is rejected. Example: "123" fails, while
            ' "Pfand" or "12.5" pass.
            Case "WarenBezeichnung" 'Warenbezeichnung darf keine Zahl sein 
                If Integer.TryParse(itemText, number) Then
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.MeyerQS_ArticleDescriptionNoStringMessage, itemText))
                End If
            Case "DatevKonto" 'Int Konto 
                If Not Integer.TryParse(itemText, number) Then
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.MeyerQS_BankAccountNoNoStringMessage, itemText))
                End If
            Case "EinzelpreisNetto", "MWSTBetrag", "Nettobetrag" 'Decimal Einzelpreis Netto, Betrag Mehrwertsteuer, Nettobetrag 
                If Not Decimal.TryParse(itemText, decimalnumber) Then
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.MeyerQS_AmountNoDecimalMessage, itemText))
                End If
            ' Only whole-number rates pass after the percent sign is removed, so a fractional rate
            ' such as "7,5%" is rejected.
            Case "Steuersatz" 'MWST muss Integer sein > z.B. 19%  
                itemText = itemText.Replace("%", "")
                If Not Integer.TryParse(itemText, number) Then
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.MeyerQS_VATNoIntegerMessage, itemText))
                End If
            ' An unknown column name raises ApplicationException rather than
            ' ReadInvoiceFailedException.
            Case Else
                Throw New ApplicationException(String.Format(My.Resources.MeyerQS_ColumnNameUnknownMessage, columnName))
        End Select

        Return itemText

    End Function

    'Findet die Summentabelle 
    Private Function GetSumTable() As Ixnovia.Formats.PDF.Reader.PDFTable.Table

        Dim startPhrases As New List(Of String)
        Dim endSearchPhrases1 As New List(Of String)
        Dim endSearchPhrases2 As New List(Of String)

        Dim table As Ixnovia.Formats.PDF.Reader.PDFTable.Table = Nothing

        ' The table starts at the first line containing "Summen".
        startPhrases.Add("Summen")
        Dim startSequenceLine As New PDFTable.TableSequenceLine(startPhrases, Ixnovia.Formats.PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)
        Dim startSequenceLines As New List(Of PDFTable.TableSequenceLine) From {startSequenceLine}
        Dim startSequence As New PDFTable.TableTerminationSequence(startSequenceLines, False)
        Dim startSequences As New List(Of PDFTable.TableTerminationSequence) From {startSequence}

        ' There are two alternative end sequences: a line with "gelieferten" or
        ' "Serviceverpackungen", or a line with "Total", "Euro" or "Brutto". Only the second is
        ' built with True as its second argument.
        endSearchPhrases1.Add("gelieferten")
        endSearchPhrases1.Add("Serviceverpackungen")
        Dim endSequenceLine1 As New PDFTable.TableSequenceLine(endSearchPhrases1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)
        Dim endSequenceLines1 As New List(Of PDFTable.TableSequenceLine) From {endSequenceLine1}
        Dim endSequence1 As New PDFTable.TableTerminationSequence(endSequenceLines1, False)

        'TermineSequence: Suche nach Total Euro Brutto ist notwendig, weil sich 
        'sonst nicht alle Spalten finden lassen 

        endSearchPhrases2.Add("Total")
        endSearchPhrases2.Add("Euro")
        endSearchPhrases2.Add("Brutto")
        Dim endSequenceLine2 As New PDFTable.TableSequenceLine(endSearchPhrases2, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.ContainsAtLeastOneText)
        Dim endSequenceLines2 As New List(Of PDFTable.TableSequenceLine) From {endSequenceLine2}
        Dim endSequence2 As New PDFTable.TableTerminationSequence(endSequenceLines2, True)

        Dim endSequences As New List(Of PDFTable.TableTerminationSequence) From {endSequence1, endSequence2}
        Dim columnDescriptions As New List(Of PDFTable.TableColumnDescription)

        ' Label column 51 to 195 and amount column 500 to 585. The last three rows are read
        ' elsewhere as net, tax and gross totals, and the rows before them as categories.
        columnDescriptions.Add(New PDFTable.TableColumnDescription("Summenart", 51, 195, PDFTable.TableColumnDescription.ColumnValueRequirements.NoNumber))
        columnDescriptions.Add(New PDFTable.TableColumnDescription("Summenbetrag", 500, 585, PDFTable.TableColumnDescription.ColumnValueRequirements.None))

        Dim tabledescription As New Ixnovia.Formats.PDF.Reader.PDFTable.TableDescription("Summentabelle", startSequences, endSequences, columnDescriptions)

        Try
            table = CurrentInvoicePDF.GetTable(tabledescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_TableFatalErrorMessage, ex.Message, ex.StackTrace))
        End Try

        ' A search that returns no table is also turned into ReadInvoiceFailedException, with
        ' empty message and stack-trace text.
        If table Is Nothing Then
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_TableFatalErrorMessage, "", ""))
        End If

        Return table

    End Function

    ''' <summary>
    ''' No item lines are produced; callers get Nothing, not an empty list.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Return Nothing
    End Function

#Region "Hilfsklassen"

    ''' <summary>
    ''' Holds the three booking tables read by GetTables. Rows at the same index in each table
    ''' belong to the same booking row.
    ''' </summary>
    Friend Structure GetTablesResult
        Public TableNebenkosten As Ixnovia.Formats.PDF.Reader.PDFTable.Table
        Public TableWarenwert As Ixnovia.Formats.PDF.Reader.PDFTable.Table
        Public TableNetSum As Ixnovia.Formats.PDF.Reader.PDFTable.Table
    End Structure

    Friend Structure FindDeliveryAndPeriodResult
        Public DeliveryDateFrom As DateTime
        Public DeliveryDateTo As DateTime
        Public PerformancePeriod As String
    End Structure

#End Region

End Class
