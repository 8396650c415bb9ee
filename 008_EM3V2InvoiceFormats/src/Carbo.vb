' Reads one supplier's PDF invoices into the EM3 invoice model by overriding the PdfParser hooks.
' IsInvoice decides from the first words of page one whether a PDF fits. Init then fills shared
' fields in a fixed order: first page, voucher type, address block bounds, document totals,
' invoice date, and delivery or performance dates. The later Get… overrides read those fields
' instead of searching again, so FindBoundingValues must run before FindAdresses, and
' FindInvoiceDate must run before FindDeliveryDate, which can fall back to the invoice date.
' Positions come from a column table whose rows are classified by how many cells they fill, and
' label rows set the order number, delivery note and delivery date for the positions after them.
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice

Public Class Carbo
    Inherits PdfParser

    ''' <summary>
    ''' Set in Init; GetVoucherFiles uses only the file-name part of it.
    ''' </summary>
    Private _currentFileName As String = ""
    Private ReadOnly _currentPDF As PDF = Nothing
    Private _firstPage As PDFPage = Nothing

    ''' <summary>
    ''' Determined once in Init by GetVoucherType and passed into HeadInformation; it cannot stay
    ''' Undefined after a successful Init, because GetVoucherType throws instead of returning
    ''' Undefined.
    ''' </summary>
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.Undefined
    ''' <summary>
    ''' X coordinate that divides the address block. Items ending at or left of it belong to the
    ''' billing address, and items starting at or right of it belong to the delivery address.
    ''' FindBoundingValues sets it to the left edge of 'Warenempfänger' minus 5.
    ''' </summary>
    Private _splitAdressValue As Decimal = 0
    ''' <summary>
    ''' Inclusive first-page line range of the address block: from the line after 'Warenempfänger'
    ''' to two lines above the first 'Menge'.
    ''' </summary>
    Private _adressLineStartIndex As Integer = 0
    Private _adressLineStopIndex As Integer = 0

    Private ReadOnly _storeNo As String = "" 'It seems that all the positions have the same storeNo


    ''' <summary>
    ''' Document totals set by FindSumAmounts during Init. GetSumAmounts and GetTotalGrossAmount
    ''' return them as read from the page, not recomputed from the positions.
    ''' </summary>
    Private _grossAmount As Decimal = 0
    Private _vATAmount As Decimal = 0
    Private _netAmount As Decimal = 0

    ''' <summary>
    ''' Starts at the DateTime default. FindDeliveryDate sets it for a single 'Lieferdatum' or when
    ''' it falls back to the invoice date, and GetInvoiceItems starts each run with it as the
    ''' current delivery date.
    ''' </summary>
    Private _deliveryDate As New DateTime
    ''' <summary>
    ''' Start and end of the performance period, filled by FindDeliveryDate and read by
    ''' GetPerformancePeriod.
    ''' </summary>
    Private _performacePeriodStart As New DateTime
    Private _performacePeriodStop As New DateTime

    Private _invoiceDate As New DateTime

    ''' <summary>
    ''' Search directions for the library lookups, reached in this class through the Forward and
    ''' Backward properties.
    ''' </summary>
    Private _Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward

    Private _Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward

    Private _InvoiceTypeName As String = "Carbo"

    Private _InvoiceTypeId As Integer = 5

    ''' <summary>
    ''' Order matters here. _firstPage must be set before GetVoucherType and FindBoundingValues read
    ''' it, and _invoiceDate must be set before FindDeliveryDate, which copies it when no delivery
    ''' or period date is found. If a step throws, the steps after it do not run and their fields
    ''' keep their defaults.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName

        ' Lookups made through FirstPage search only this page, while those made on
        ' CurrentInvoicePDF search the whole document.
        _firstPage = CurrentInvoicePDF.Pages.First
        _voucherType = GetVoucherType()

        FindBoundingValues()
        FindSumAmounts()
        _invoiceDate = FindInvoiceDate()
        FindDeliveryDate()
    End Sub

    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return _Forward
        End Get

    End Property

    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection
        Get
            Return _Backward
        End Get
    End Property

    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return _firstPage
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' A new list is built on each call, so a caller that changes the returned list does not affect
    ''' later calls.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {
                EM3MappingType.AbsenderAdresszeileZwei,
                EM3MappingType.AbsenderAnsprechpartner,
                EM3MappingType.AbsenderEinrichtung,
                EM3MappingType.AbsenderLand,
                EM3MappingType.AbsenderOrt,
                EM3MappingType.AbsenderPLZ,
                EM3MappingType.AbsenderStrasse,
                EM3MappingType.AbsenderTelefon,
                EM3MappingType.AbsenderUstId,
                EM3MappingType.Belegtyp,
                EM3MappingType.BelegWaehrung,
                EM3MappingType.Belegdatum,
                EM3MappingType.BelegNummer,
                EM3MappingType.Bruttobetrag,
                EM3MappingType.EmpfaengerAdresszeileZwei,
                EM3MappingType.EmpfaengerAnsprechpartner,
                EM3MappingType.EmpfaengerEinrichtung,
                EM3MappingType.EmpfaengerLand,
                EM3MappingType.EmpfaengerOrt,
                EM3MappingType.EmpfaengerPLZ,
                EM3MappingType.EmpfaengerStrasse,
                EM3MappingType.Ersteller,
                EM3MappingType.Filiale,
                EM3MappingType.Kostenstelle,
                EM3MappingType.MwStBetrag,
                EM3MappingType.MwStSatz,
                EM3MappingType.Leistungsbeginn,
                EM3MappingType.Leistungsende,
                EM3MappingType.Nettobetrag,
                EM3MappingType.Positionsnummer,
                EM3MappingType.Positionsnettobetrag,
                EM3MappingType.Positionsbruttobetrag,
                EM3MappingType.Positionsmenge,
                EM3MappingType.Positionstext,
                EM3MappingType.Positionswaehrung,
                EM3MappingType.Positionszusatztext,
                EM3MappingType.Positionszahlungskondition,
                EM3MappingType.Releaser,
                EM3MappingType.HauptzahlungskonditionenZahlungskondition,
                EM3MappingType.HauptzahlungskonditionenZahlungsfrist,
                EM3MappingType.HauptzahlungskonditionenSkonto,
                EM3MappingType.Emailadresse}
        End Get


    End Property

    ''' <summary>
    ''' Lists the same PDF file name twice, once as the Meta entry and once as the primary content.
    ''' Only the name part of the path is kept, so a path ending in \in\a.pdf gives a.pdf.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim result As New List(Of VoucherFile) From {
             New VoucherFile(EM3Invoice.VoucherFileTypes.Meta, IO.Path.GetFileName(_currentFileName))
        }

        Dim invoiceFile As New VoucherFile(EM3Invoice.VoucherFileTypes.PrimaryContent, IO.Path.GetFileName(_currentFileName))

        result.Add(invoiceFile)

        Return result
    End Function

    Protected Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            Dim currentLineItems As List(Of PDFLineItem) = parsedPDF.Pages(0).Lines(0).Items

            If currentLineItems Is Nothing OrElse currentLineItems.Count < 2 Then Return False
            If currentLineItems(0).Text.Trim.ToLower = "carbo" Then
                Return True
            Else

                currentLineItems = parsedPDF.Pages(0).Lines(1).Items
                If currentLineItems Is Nothing OrElse currentLineItems.Count < 2 Then Return False
                If currentLineItems(0).Text.Trim.ToLower = "carbo" Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Checks the first page in a fixed order. 'RECHNUNG' makes an Invoice. Only if that word is
    ''' absent do the correction headings count, and either of the two spellings makes a Refund. If
    ''' none of them is found, the file is rejected.
    ''' </summary>
    Private Function GetVoucherType() As VoucherTypeEnum
        Dim allOK As Boolean = False
        Dim voucher As VoucherTypeEnum = VoucherTypeEnum.Undefined

        'Check for a commonly used InvoiceType.
        Dim dummyFirstPageFound As PDFLineItem = Nothing

        dummyFirstPageFound = _firstPage.SearchFirstWordItem("RECHNUNG", False, Forward)
        If dummyFirstPageFound IsNot Nothing Then
            allOK = True
            voucher = VoucherTypeEnum.Invoice
        End If

        If Not allOK Then
            dummyFirstPageFound = _firstPage.SearchFirstWordItem("Rechungskorrektur/Gutschrift", False, Forward)
            If dummyFirstPageFound IsNot Nothing Then
                allOK = True
                voucher = VoucherTypeEnum.Refund
            End If

        End If

        If Not allOK Then
            dummyFirstPageFound = _firstPage.SearchFirstWordItem("Rechnungskorrektur/Gutschrift", False, Forward)
            If dummyFirstPageFound IsNot Nothing Then
                allOK = True
                voucher = VoucherTypeEnum.Refund
            End If

        End If


        If Not allOK Then
            Throw New ReadInvoiceFailedException(My.Resources.General_VoucherTypeNotFoundMessage)
        End If
        Return voucher
    End Function


    ''' <summary>
    ''' Builds the head record from the invoice number, the date found in Init, the currency and the
    ''' voucher type, then adds the store number and payment text. The invoice number and currency
    ''' are required and throw when missing; the store number and payment text are optional and stay
    ''' empty strings when not found.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim result As HeadInformation = Nothing
        Dim invoiceNo As String = ""
        Dim invoiceDate As New DateTime
        Dim currency As CurrencyEnum = CurrencyEnum.Undefined
        Dim accountingRefNo As Integer = 0

        Dim invoiceCandidateItems As List(Of PDFLineItem) = Nothing
        Dim paymentCondition As String = ""

        ' Each label variant is tried only if the previous lookup threw. A lookup that returns
        ' Nothing or an empty list does not move on to the next variant; the check below catches
        ' that case instead. For the 'RE-Nr.:ARA' form, every '/' in the first item becomes 'ARA /
        ' '.
        Try
            invoiceCandidateItems = FirstPage.GetNextPDFLineItemsRight("RE-Nr.")
        Catch e As Exception
            Try
                invoiceCandidateItems = FirstPage.GetNextPDFLineItemsRight("RE-Nr.:")
            Catch ex As Exception
                Try
                    invoiceCandidateItems = FirstPage.GetNextPDFLineItemsRight("RE-Nr.:ARA")
                    invoiceCandidateItems(0).Text = invoiceCandidateItems(0).Text.Replace("/", "ARA / ")
                Catch ex1 As Exception
                    invoiceCandidateItems = FirstPage.GetNextPDFLineItemsRight("RE-Nr")
                End Try
            End Try

        End Try

        ' This check runs whichever lookup gave the result.
        If invoiceCandidateItems Is Nothing OrElse invoiceCandidateItems.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End If

        ' Joins the items up to the order-number label, stripping colons and dots from each and
        ' adding a space after each. For example, items '12.34' and 'Best.Nr.' give '1234 ',
        ' trailing space included.
        For Each item As PDFLineItem In invoiceCandidateItems
            If item.Text.Contains("Best.Nr.") Then Exit For
            If item.Text.Contains("Best.Nr") Then Exit For

            invoiceNo &= item.Text.Replace(":", "").Replace(".", "").Trim & " "
        Next item


        invoiceDate = _invoiceDate

        'Find currency. Does not seem present but add checking in case it is.
        'Look for a cell containing "Summe" and directly below it it must be the Brutto Summe
        'This must be changed if another Currency is used.
        Dim checkItem As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Summe", False, Backward)

        If checkItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)

        ' Searching backward finds the last 'Summe' in the document, which is the sums heading.
        ' The line directly after it on the same page must hold an item containing 'eur' in any
        ' letter case; otherwise the currency is rejected, because EUR is the only currency
        ' recognised.
        Dim checkLineIndex As Integer = checkItem.PDFLine.Index + 1
        Dim checkLine As PDFLine = checkItem.PDFLine.PDFPage.Lines(checkLineIndex)
        For Each item As PDFLineItem In checkLine.Items
            If item.Text.ToLower.Contains("eur") Then
                currency = CurrencyEnum.EUR
                Exit For
            End If

        Next item
        If currency = CurrencyEnum.Undefined Then Throw New ReadInvoiceFailedException(My.Resources.General_CurrencyUnexpectedMessage)

        result = New HeadInformation(invoiceNo, invoiceDate, currency, _voucherType)

        'Find the StoreNo. Cam be present in several locations
        Dim storeNoAvailable As Boolean = True

        Dim storeNo As String = ""

        Try
            ' The store number is optional. A failed or empty lookup leaves it empty. Only '#' is
            ' stripped from the first item, so '#12' becomes '12'.
            Dim storeNoCandidateItems As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("Store", 1, 1, True, Forward)
            If storeNoCandidateItems Is Nothing OrElse storeNoCandidateItems.Count = 0 Then storeNoAvailable = False

            If storeNoAvailable Then
                storeNo = storeNoCandidateItems(0).Text.Replace("#", "")

            End If

        Catch ex As Exception
            ' Do nothing
        End Try

        'Look for the PaymentCondition. Add a list of of different starter candidates
        Dim foundPosition As Boolean = True
        Dim dummyPaymentText As String = ""
        Dim dummyPaymentConditionItemsCandidate As New List(Of PDFLineItem)

        ' Tries 'Zahlungshinweis', searching forward over the whole document, and only if that
        ' throws tries the shorter 'Zahlung', searching backward. The found items are joined with
        ' single spaces, skipping items that are exactly ':'. If nothing is found,
        ' PaymentCondition stays empty.
        Try
            dummyPaymentConditionItemsCandidate = CurrentInvoicePDF.GetNextPDFLineItemsRight("Zahlungshinweis", 1, 1, False, Forward)
        Catch ex As Exception
            dummyPaymentConditionItemsCandidate = CurrentInvoicePDF.GetNextPDFLineItemsRight("Zahlung", 1, 1, False, Backward)
        End Try

        If dummyPaymentConditionItemsCandidate Is Nothing OrElse dummyPaymentConditionItemsCandidate.Count = 0 Then foundPosition = False

        If foundPosition Then
            For Each paymentItem As PDFLineItem In dummyPaymentConditionItemsCandidate
                If paymentItem.Text <> ":" Then dummyPaymentText &= paymentItem.Text.Trim & " "
            Next
        End If



        result.PaymentCondition = dummyPaymentText
        result.StoreNo = storeNo
        Return result
    End Function


    ''' <summary>
    ''' Always returns exactly one period. A field still at the DateTime default is replaced by
    ''' Date.MinValue, which is the same value, so the period carries the fields exactly as
    ''' FindDeliveryDate left them.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim result As PerformancePeriod = Nothing
        Dim resultList As New List(Of PerformancePeriod)
        Dim invoicePeriodStart As New Date
        Dim performancePeriodStart As Date = Date.MinValue
        Dim performancePeriodStop As Date = Date.MinValue
        Dim dummyDefaultValue As New Date(1, 1, 1)

        'Find PerformanceStart and PerformanceStop
        If Not _performacePeriodStart = dummyDefaultValue Then performancePeriodStart = _performacePeriodStart
        If Not _performacePeriodStop = dummyDefaultValue Then performancePeriodStop = _performacePeriodStop


        result = New PerformancePeriod(performancePeriodStart, performancePeriodStop)
        resultList.Add(result)

        Return resultList
    End Function

    ''' <summary>
    ''' Reads the sender from the first page. The whole line holding the first 'CARBO' item becomes
    ''' the name, the next line supplies contact, postal code and city, and labelled fields add VAT
    ''' id, tax number, email, IBAN, phone and website. VAT id, tax number and IBAN are required and
    ''' throw when missing; email, phone and website fall back to empty strings.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDF) As List(Of ParserAddress)
        Dim additionalSenderAdressName As String = ""

        'Select first adress
        Dim addressItem As PDFLineItem = FirstPage.SearchFirstWordItem("CARBO", False, Forward)
        Dim addressLine As PDFLine = If(addressItem Is Nothing, Nothing, addressItem.PDFLine)
        If addressLine Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.Carbo_NoCARBOMessage)

        additionalSenderAdressName = addressLine.ToString

        'Get first address - right column
        'This should be the Departement name
        Dim adressStartIndex As Integer = addressLine.Index + 1
        ' The line after the name line is split on '.'. Its last segment must be 'postal code
        ' city', and the segment before it is the contact, so the line needs at least two
        ' segments. For example, 'A. B. 12345 Town' gives the segments 'A', ' B' and ' 12345
        ' Town', which yield postal code '12345', city 'Town' and contact ' B'.
        Dim adressLineThree As PDFLine = FirstPage.Lines(adressStartIndex)

        'Get first Address right column
        Dim senderAdressWords As List(Of String) = FindAdressWords(adressLineThree)
        Dim senderStreet As String = senderAdressWords(senderAdressWords.Count - 1).Trim
        Dim senderPostalCode As String = senderStreet.Split(" "c)(0)
        Dim senderCity As String = senderStreet.Remove(0, senderPostalCode.Length).Trim

        'Get the VatType
        Dim dummyVatTypeItems As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("USt-IdNr.")
        If dummyVatTypeItems Is Nothing OrElse dummyVatTypeItems.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
        End If
        Dim taxRegisterEntry = ""
        For Each item As PDFLineItem In dummyVatTypeItems
            taxRegisterEntry &= item.Text.Replace(":", " ").Trim
        Next item

        Dim dummyVatTaxNoItems As List(Of PDFLineItem)
        ' 'Steuer-Nr.:' is tried first, and 'Steuer-Nr.' is used only when that lookup throws.
        ' Only the fallback result is checked for being empty. The items are joined without
        ' separators, and colons are removed afterwards.
        Try
            dummyVatTaxNoItems = FirstPage.GetNextPDFLineItemsRight("Steuer-Nr.:")
        Catch ex As Exception
            dummyVatTaxNoItems = FirstPage.GetNextPDFLineItemsRight("Steuer-Nr.")
            If dummyVatTaxNoItems Is Nothing OrElse dummyVatTaxNoItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_NoTaxGivenMessage)
            End If
        End Try

        Dim taxNumber = ""
        For Each item As PDFLineItem In dummyVatTaxNoItems
            taxNumber &= item.Text
        Next item
        taxNumber = taxNumber.Replace(":", "")

        ' The tax number is passed before the VAT id, following the constructor's argument order.
        Dim result As New ParserAddress(AddressTypeEnum.absender, additionalSenderAdressName, senderPostalCode, senderCity, taxNumber, taxRegisterEntry)

        Dim contact As String = senderAdressWords(senderAdressWords.Count - 2)

        'EmailAdress 

        Dim emailAddress = ""
        Dim dummyEmailAdressItems As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("E-Mail")
        If dummyEmailAdressItems IsNot Nothing AndAlso dummyEmailAdressItems.Count <> 0 Then
            For Each cLineItem As PDFLineItem In dummyEmailAdressItems
                emailAddress &= cLineItem.Text.Replace(":", " ")
            Next cLineItem

            emailAddress = emailAddress.Trim()

        End If

        'Find IBAN.
        Dim iban As String = FindIBAN()


        Dim telNo As String = ""
        ' Phone digits come from the line holding the first 'Zentrale' item. Items after an item
        ' that is exactly 'FON' are appended without spaces, until an item containing 'USt-IdNr'
        ' or 'E-Mail' appears. The stop check runs before appending and the 'FON' check runs after
        ' it, so neither marker ends up in the number: 'Zentrale FON 0 12 E-Mail' gives '012'. A
        ' later 'FON' on the same line would start collecting again.
        Dim telItems As List(Of PDFLineItem) = FirstPage.SearchContainingItems("Zentrale", False, Forward)
        If telItems IsNot Nothing AndAlso telItems.Count <> 0 Then
            Dim telLine As PDFLine = telItems(0).PDFLine
            Dim stop1 As Boolean = False
            For Each t As PDFLineItem In telLine.Items
                If t.Text.Contains("USt-IdNr") OrElse t.Text.Contains("E-Mail") Then stop1 = False
                If stop1 Then telNo &= t.Text

                If t.Text = "FON" Then stop1 = True

            Next
        End If

        Dim webAddress As String = ""
        Dim webAddresItems As List(Of PDFLineItem) = FirstPage.SearchContainingItems("www.", False, Forward)

        If webAddresItems IsNot Nothing AndAlso webAddresItems.Count <> 0 Then
            webAddress = webAddresItems(0).Text.Replace(":", " ").Trim
        End If


        result.Address = contact
        result.Email = emailAddress
        result.IBAN = iban
        result.TelephoneNo = telNo
        result.Website = webAddress

        Return New List(Of ParserAddress) From {result}

    End Function

    ''' <summary>
    ''' The billing address is the left column of the address block rows; FindAdresses selects it
    ''' through the rechnungssteller type.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Return FindAdresses(AddressTypeEnum.rechnungssteller)
    End Function
    ''' <summary>
    ''' Reads the address block rows fixed in Init and keeps, in each row, only the items on one
    ''' side of _splitAdressValue. For the delivery address it keeps items starting at or right of
    ''' that value, and it stops reading the row at a contact, phone or print-date label. For the
    ''' billing address it keeps items ending at or left of it. An item that crosses the split value
    ''' belongs to neither side, and rows with no kept items are dropped.
    ''' </summary>
    Private Function FindAdresses(type As AddressTypeEnum) As List(Of ParserAddress)
        Dim allAddressLines As New List(Of PDFLine)
        Dim results As New List(Of ParserAddress)

        For lineIndex As Integer = _adressLineStartIndex To _adressLineStopIndex
            allAddressLines.Add(FirstPage.Lines(lineIndex))
        Next lineIndex

        'Check the lines for readability


        Dim readAdressLines As New List(Of String)

        For Each adressLine As PDFLine In allAddressLines
            Dim adressLineString As String = ""

            Select Case type
                Case AddressTypeEnum.empfaenger
                    For Each item As PDFLineItem In adressLine.Items
                        If item.Text.ToLower.Contains("ansprechpartner") OrElse item.Text.ToLower.Contains("telefon") Then
                            Exit For
                        End If

                        If item.Text.ToLower.Contains("druckdatum") Then
                            Exit For
                        End If
                        If item.LeftBound >= _splitAdressValue Then
                            adressLineString &= item.Text & " "
                        End If
                    Next item

                Case AddressTypeEnum.rechnungssteller
                    For Each cItem As PDFLineItem In adressLine.Items
                        If cItem.RightBound <= _splitAdressValue Then adressLineString &= cItem.Text & " "
                    Next cItem
            End Select

            If adressLineString <> "" Then
                readAdressLines.Add(adressLineString)
            End If

        Next adressLine

        ' At least three rows are needed. The first row is the contact, the second-to-last is the
        ' street and the last is the postal line; any rows between the contact and the street
        ' become the additional name. For rows 'Name ', 'Dept ', 'Road 1 ' and '12345 Town ', the
        ' result is contact 'Name', additional name 'Dept', street 'Road 1', postal code '12345'
        ' and city 'Town'.
        If readAdressLines.Count < 3 Then Throw New ReadInvoiceFailedException(My.Resources.General_AdressIncompleteMessage)

        'Find the zip/city-line
        Dim zipcode As String = readAdressLines(readAdressLines.Count - 1).Substring(0, 5).Trim
        ' The postal code is the first five characters of the last row, so that row must be at
        ' least five characters long; the remaining text is the city.
        Dim city As String = readAdressLines(readAdressLines.Count - 1).Substring(5).Trim

        Dim street As String = readAdressLines(readAdressLines.Count - 2).Trim

        Dim contactPerson As String = readAdressLines(0).Trim

        Dim additionalAddress As String = ""
        If readAdressLines.Count >= 4 Then
            For lineIndex As Integer = 1 To readAdressLines.Count - 3
                additionalAddress &= readAdressLines(lineIndex) & " "
            Next lineIndex
        End If

        Dim resultAddress As New ParserAddress(type, contactPerson, zipcode, city, "", "") With {
            .AdditionalAddressName = additionalAddress.Trim,
            .Address = street
        }

        results.Add(resultAddress)

        Return results

    End Function


    ''' <summary>
    ''' The delivery address is the right column of the same address block rows.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Return FindAdresses(AddressTypeEnum.empfaenger)

    End Function

    ''' <summary>
    ''' Turns colons into spaces in the items right of 'Rechnungsdatum', joins them, and converts
    ''' the trimmed text with CType, which parses according to the current culture. A missing label
    ''' or unparsable text throws, and the raw joined text is appended to the error message.
    ''' </summary>
    Private Function FindInvoiceDate() As DateTime
        Dim result As New DateTime(1, 1, 1)

        Dim invoiceDateItems As List(Of PDFLineItem) = _firstPage.GetNextPDFLineItemsRight("Rechnungsdatum")
        If invoiceDateItems Is Nothing OrElse invoiceDateItems.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoStringNotFoundMessage)
        End If
        Dim invoiceDate As String = ""
        'Assemble the incoming data
        For Each invoiceDateItem As PDFLineItem In invoiceDateItems
            invoiceDate &= invoiceDateItem.Text.Replace(":", " ")
        Next

        Try
            result = CType(invoiceDate.Trim, Date)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage & invoiceDate)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Sets the performance period from the whole document, and in some cases the delivery date as
    ''' well, depending on how many 'Lieferdatum' items exist: none, exactly one or several. With
    ''' none, lines holding 'zeitraum' are scanned for dates. If there are no such lines either, the
    ''' delivery date and both period ends become the invoice date.
    ''' </summary>
    Private Sub FindDeliveryDate()
        Dim singleDeliveryDate As Boolean = True

        Dim deliveryDate As New Date(1, 1, 1)

        'Find DeliveryDate
        Dim deliveryDateLines As List(Of PDFLineItem) = CurrentInvoicePDF.SearchContainingItems("Lieferdatum", False, Forward)

        If deliveryDateLines Is Nothing OrElse deliveryDateLines.Count = 0 Then
            singleDeliveryDate = False

        End If
        If singleDeliveryDate Then
            ' With exactly one hit, the typed lookup returns the dates to the right of the label.
            ' The first of them becomes the delivery date and also both ends of the period.
            If deliveryDateLines.Count = 1 Then
                Dim deliveryDateCandidates As List(Of Date) = CurrentInvoicePDF.GetNextPDFLineItemsRight(Of Date)("Lieferdatum", Forward)
                If deliveryDateCandidates Is Nothing OrElse deliveryDateCandidates.Count = 0 Then
                    Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage)
                End If
                _deliveryDate = deliveryDateCandidates(0)

                'Set the Performance Start to the Delivery Date
                _performacePeriodStart = deliveryDateCandidates(0)
                _performacePeriodStop = deliveryDateCandidates(0)

            Else
                Dim deliveryDateLineItems As List(Of PDFLineItem) = CurrentInvoicePDF.SearchContainingItems("Lieferdatum", False, Forward)

                If deliveryDateLineItems Is Nothing OrElse deliveryDateLineItems.Count = 0 Then

                    Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage)
                End If

                ' Start begins at the latest possible date and stop at the earliest, so the first
                ' parsed date replaces both. Every item on a hit's line, apart from the label and
                ' items containing a colon, must parse with CDate; otherwise the exception
                ' propagates out of Init. Two lines with dates A and B, where A is earlier, give
                ' start A and stop B. This branch sets only the period, not _deliveryDate.
                Dim foundDeliveryStartDate As Date = New Date(9999, 12, 31)
                Dim foundDeliveryStopDate As Date = New Date(1, 1, 1)

                For Each deliveryItem As PDFLineItem In deliveryDateLineItems
                    ' PageNo is converted to the 0-based Pages index by subtracting one, and the
                    ' line is then looked up again by its index.
                    Dim pageNo As Integer = deliveryItem.PDFLine.PDFPage.PageNo - 1
                    Dim lineNo As Integer = deliveryItem.PDFLine.Index

                    For Each pdfItemCandidate As PDFLineItem In CurrentInvoicePDF.Pages(pageNo).Lines(lineNo).Items
                        If Not pdfItemCandidate.Text.Contains("Lieferdatum") AndAlso Not pdfItemCandidate.Text.Contains(":") Then

                            Dim tr As New DateTime
                            tr = CDate(pdfItemCandidate.Text)
                            Dim deliveryDateCandidate As Date = tr

                            If deliveryDateCandidate > foundDeliveryStopDate Then foundDeliveryStopDate = deliveryDateCandidate
                            If deliveryDateCandidate < foundDeliveryStartDate Then foundDeliveryStartDate = deliveryDateCandidate
                        End If
                    Next pdfItemCandidate
                Next deliveryItem

                'Set the Performance Start to the Delivery Date
                _performacePeriodStart = foundDeliveryStartDate
                _performacePeriodStop = foundDeliveryStopDate
            End If

        End If

        'Search for a period
        'This has to be improved. There are many variations possible

        If Not singleDeliveryDate Then


            Dim couldWork As Boolean = True

            'Search for  a date prefixed by "Zeitraum"
            Dim dateLineCandidates As List(Of PDFLineItem) = CurrentInvoicePDF.SearchContainingItems("zeitraum", True, Forward)

            ' With no 'zeitraum' line, the delivery date and the period fall back to the invoice
            ' date set earlier in Init.
            If dateLineCandidates Is Nothing OrElse dateLineCandidates.Count = 0 Then
                _deliveryDate = _invoiceDate
                _performacePeriodStart = _invoiceDate
                _performacePeriodStop = _invoiceDate
                couldWork = False
            End If

            If couldWork Then
                ' Unlike in the 'Lieferdatum' branch, items that do not parse as dates are skipped
                ' here. If the found lines hold no parsable date at all, the start stays at the
                ' latest possible date and the stop at the earliest.
                Dim foundDeliveryStartDate As Date = New Date(9999, 12, 31)
                Dim foundDeliveryStopDate As Date = New Date(1, 1, 1)

                For Each deliveryItem As PDFLineItem In dateLineCandidates
                    Dim pageNo As Integer = deliveryItem.PDFLine.PDFPage.PageNo - 1
                    Dim lineNo As Integer = deliveryItem.PDFLine.Index

                    For Each pdfItemCandidate As PDFLineItem In CurrentInvoicePDF.Pages(pageNo).Lines(lineNo).Items
                        Try
                            Dim deliveryDateCandidate As Date = CDate(pdfItemCandidate.Text)

                            If deliveryDateCandidate > foundDeliveryStopDate Then foundDeliveryStopDate = deliveryDateCandidate
                            If deliveryDateCandidate < foundDeliveryStartDate Then foundDeliveryStartDate = deliveryDateCandidate

                        Catch ex As Exception
                            'Do nothing
                        End Try

                    Next pdfItemCandidate
                Next deliveryItem


                'Set the Performance Start to the Delivery Date
                _performacePeriodStart = foundDeliveryStartDate
                _performacePeriodStop = foundDeliveryStopDate
            End If

        End If
    End Sub

    ''' <summary>
    ''' The number of first-page items containing 'IBAN' chooses the layout. With one, the items
    ''' right of 'IBAN' are joined, colons are removed, and the first 22 characters are kept, so the
    ''' joined text must be at least that long. With three, the items right of 'IBAN:' are joined up
    ''' to the next item that contains 'IBAN'. Any other count, zero included, throws with the count
    ''' in the message.
    ''' </summary>
    Private Function FindIBAN() As String
        'Look for the IBAN. If the numberds of found "IBAN"s = 1, then that item is placed later after "IBAN"-Line
        'else it is placed directly in line underneath "IBAN"
        Dim numberOfIBANPhrases = FirstPage.SearchContainingItems("IBAN", False, Forward).Count

        Dim iban As String = ""

        Select Case numberOfIBANPhrases
            Case 1
                Dim ibanCandidateItems As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("IBAN")
                If ibanCandidateItems Is Nothing OrElse ibanCandidateItems.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
                Dim somethingElse As String = ""
                For Each ibanItem As PDFLineItem In ibanCandidateItems
                    somethingElse &= ibanItem.Text

                Next ibanItem
                somethingElse = somethingElse.Replace(":", "").Trim
                iban = somethingElse.Substring(0, 22)

            Case 3
                Dim ibanCandidateItems As List(Of PDFLineItem) = FirstPage.GetNextPDFLineItemsRight("IBAN:")
                If ibanCandidateItems Is Nothing OrElse ibanCandidateItems.Count = 0 Then Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)

                Dim ibanString As String = ""
                For Each ibanItem As PDFLineItem In ibanCandidateItems
                    If ibanItem.Text.Contains("IBAN") Then Exit For

                    ibanString &= ibanItem.Text
                Next
                iban = ibanString

            Case Else
                Throw New ReadInvoiceFailedException(My.Resources.Carbo_NumberIBANsUnexpectedMessage & numberOfIBANPhrases.ToString)
        End Select

        Return iban

    End Function

    Private Sub FindBoundingValues()
        'Find SplitAddressValue 
        'SplitAdressValue will be found by looking on first page for "Warenempfänger", which is placed on the left side
        'of the recipient address block.

        Dim searchItem As String = "Warenempfänger"


        Dim ownItem As PDFLineItem = FirstPage.SearchFirstWordItem(searchItem, True, Forward)

        If ownItem Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))

        _splitAdressValue = ownItem.Left - 5
        _adressLineStartIndex = ownItem.PDFLine.Index + 1

        'Now find the end of the block. Look for "Menge". First found.
        'Adresses - if any - will be present between these two Y-Lines
        searchItem = "Menge"
        ownItem = FirstPage.SearchFirstWordItem(searchItem, False, Forward)
        If ownItem Is Nothing Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbNewLine))

        ' FindAdresses treats this stop index as inclusive, so the row directly above 'Menge' is
        ' excluded.
        _adressLineStopIndex = ownItem.PDFLine.Index - 2
    End Sub

    ''' <summary>
    ''' Splits the line's text on '.' and keeps empty segments, so 'A..B' gives 'A', '' and 'B'.
    ''' GetPdfSenderAddresses relies on segment positions counted from the end.
    ''' </summary>
    Private Function FindAdressWords(adressLine As PDFLine) As List(Of String)
        Dim lineItems As String() = adressLine.ToString.Split(New String() {"."}, StringSplitOptions.None)
        Dim lineWords As New List(Of String)

        For Each arrayItem As String In lineItems
            lineWords.Add(arrayItem)
        Next arrayItem

        Return lineWords

    End Function

    ''' <summary>
    ''' Row categories that GetLineType assigns to the rows of the position table; GetInvoiceItems
    ''' handles each category differently.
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
    ''' Classifies a row by how many of the seven defined columns it fills. Seven cells mark a
    ''' position start. A single cell is an article text continuation if it sits in 'Artikel', or
    ''' filler if it sits in 'Betrag'. Two cells in 'Menge' and 'Artikel' form a label row; other
    ''' two-cell rows, and rows with three to six cells, are ignored. Zero cells, more than seven,
    ''' or a single cell in any other column throws.
    ''' </summary>
    Private Function GetLineType(tableRow As PDFTable.TableRow) As RowLineType
        Dim numberOfCells As Integer = tableRow.TableCells.Count
        'Find the type of line we are currently dealing with

        Dim result As RowLineType = Nothing
        Dim allOK As Boolean = False

        Select Case numberOfCells
            Case 1
                'Anticipate the interesting one.
                Dim dummyItem As PDFTable.TableCell = tableRow.TableCells.Item("Artikel")
                If dummyItem IsNot Nothing Then
                    result = RowLineType.PositionFollower
                    allOK = True
                End If

                dummyItem = tableRow.TableCells.Item("Betrag")
                'Check if it is a "filler line
                If Not allOK AndAlso dummyItem IsNot Nothing Then
                    result = RowLineType.NotNeeded
                    allOK = True
                End If

            Case 2
                Dim dummyFound As Boolean = False
                If tableRow.TableCells.Item("Artikel") Is Nothing OrElse tableRow.TableCells.Item("Menge") Is Nothing Then
                    dummyFound = True
                    result = RowLineType.NotNeeded
                    allOK = True
                End If

                If Not dummyFound Then

                    ' The label sits in the 'Menge' column and its value in 'Artikel'. Only
                    ' 'Auftrag', 'Lieferdatum' and 'Lieferschein' are recognised, and they must
                    ' match exactly.
                    Select Case tableRow.TableCells.Item("Menge").CellValue
                        Case "Auftrag"
                            result = RowLineType.AuftragLine
                            dummyFound = True
                            allOK = True

                        Case "Lieferdatum"
                            result = RowLineType.DeliveryDateLine
                            dummyFound = True
                            allOK = True

                        Case "Lieferschein"
                            result = RowLineType.LieferscheinLine
                            dummyFound = True
                            allOK = True

                        Case Else
                            dummyFound = True
                            result = RowLineType.NotNeeded
                            allOK = True

                    End Select
                End If

            Case 3
                result = RowLineType.NotNeeded
                allOK = True

            Case 7
                result = RowLineType.PositionStart
                allOK = True

            Case 4, 5, 6

                result = RowLineType.NotNeeded
                allOK = True
        End Select

        If Not allOK Then Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & tableRow.ToString)

        Return result
    End Function

    ''' <summary>
    ''' Walks the table rows once and carries state from row to row. The order number, delivery note
    ''' number and delivery date taken from label rows apply to every position started after them,
    ''' until the next label of the same kind. A position is added only when the next position
    ''' starts or the rows end, so its continuation rows can still extend it.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)

        Dim ownTable As PDFTable.Table = Nothing
        Dim items As New List(Of ParserInvoiceItem)


        'Prepare the Table
        'We need to find the columns wor the table. 
        ownTable = FindInvoicePositionTable()
        If ownTable Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)

        Dim currentInvoiceposition As ParserInvoiceItem = Nothing
        Dim invoicePositionNo As Integer = 0

        ' Starts from the delivery date found in Init; a 'Lieferdatum' row replaces it for the
        ' positions that follow.
        Dim currentDeliveryDate As DateTime = _deliveryDate
        Dim currentDeliveryDateNo As String = ""
        Dim currentSalesOrderNo As String = ""

        For Each tableRow As PDFTable.TableRow In ownTable.Rows

            Select Case GetLineType(tableRow)
                Case RowLineType.AuftragLine
                    'The order number will be hidden in the Article section
                    currentSalesOrderNo = tableRow.TableCells.Item("Artikel").CellValue.Replace(":", "")

                Case RowLineType.DeliveryDateLine
                    'The DeliveryDate is hidden in the Article section
                    currentDeliveryDate = CDate(tableRow.TableCells.Item("Artikel").CellValue.Replace(":", ""))

                Case RowLineType.LieferscheinLine
                    'The DeliveryDateNo is hidden in the Article section
                    currentDeliveryDateNo = tableRow.TableCells.Item("Artikel").CellValue.Replace(":", "")

                Case RowLineType.PositionStart
                    'Finish old position
                    If currentInvoiceposition IsNot Nothing Then
                        items.Add(currentInvoiceposition)
                    End If

                    'Start a new position
                    Dim taxRate = CDec(tableRow.TableCells.Item("USt").CellValue / 100)
                    ' The USt cell holds a percentage. Dividing by 100 and multiplying back gives
                    ' the rate and the percent, and gross is computed from net rather than read
                    ' from the page. For example, USt '19' and Betrag '100' give rate 0.19,
                    ' percent 19 and gross 119.
                    Dim taxRatePercent = taxRate * 100
                    Dim netAmount = CDec(tableRow.TableCells.Item("Betrag").CellValue)
                    Dim grossAmount = netAmount * (1 + taxRate)
                    Dim beforeTax As Boolean = True
                    ' Positions are numbered from 1 in table order.
                    invoicePositionNo += 1
                    currentInvoiceposition = New ParserInvoiceItem(invoicePositionNo, taxRatePercent, netAmount, grossAmount, beforeTax)

                    'fill subsequent Invoiceposition values and store them in the Invoiceposition
                    Dim articleNumber As New ArticleNumber(ArticleNumberTypeEnum.Other)
                    ' The 'Artikel' cell of the start row becomes the article number, not the
                    ' description; description text arrives on the following one-cell rows.
                    articleNumber.ArticleNo = tableRow.TableCells.Item("Artikel").CellValue

                    ' CDec throws on an empty or non-numeric quantity or price, and the exception
                    ' propagates out of this method.
                    currentInvoiceposition.Quantity = CDec(tableRow.TableCells.Item("Menge").CellValue)
                    currentInvoiceposition.UnitPriceNet = CDec(tableRow.TableCells.Item("Preis").CellValue)
                    currentInvoiceposition.PriceUnit = tableRow.TableCells.Item("Einh_2").CellValue

                    With currentInvoiceposition
                        .ArticleNumbers.Add(articleNumber)
                        .InvoiceItemStoreNo = _storeNo

                        'The line belongs also to the Delivery Date
                        .DeliveryDate = currentDeliveryDate
                        .ShippingOrderNo = currentDeliveryDateNo
                        .OrderNo = currentSalesOrderNo
                    End With

                ' A continuation row needs a position that has already started. The first
                ' continuation row fills the description; later ones are appended to the
                ' additional description without a separator.
                Case RowLineType.PositionFollower
                    'If we encounter an empty Position, the article-name has been left blank. Should not happen, but we add a fallback.
                    If currentInvoiceposition.ArticleDescription = "" Then
                        currentInvoiceposition.ArticleDescription = tableRow.TableCells.Item("Artikel").ToString
                    Else
                        currentInvoiceposition.AdditionalArticleDescription &= tableRow.TableCells.Item("Artikel").ToString
                    End If

                Case RowLineType.NotNeeded
                    'do nothing

                Case Else
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoLineTypeMessage, GetLineType(tableRow)))

            End Select
        Next tableRow

        'Finally adding the last new position
        If currentInvoiceposition IsNot Nothing Then

            items.Add(currentInvoiceposition)
        End If

        Return items
    End Function

    ''' <summary>
    ''' Describes the position table for the PDF library. The table starts after either header
    ''' variant; the two differ only in whether '%' and 'USt' are one word or two. It ends at one of
    ''' three fixed footer phrases, or at the sums heading row that FindSumAmounts also relies on.
    ''' </summary>
    Private Function FindInvoicePositionTable() As PDFTable.Table
        Dim ownTable As PDFTable.Table = Nothing

        'Invoice Position Table Header
        Dim positionTableHeader As List(Of PDFTable.TableTerminationSequence)


        Dim positionTablecriteriaLine As New List(Of String) From {
            "Menge", "Einh", "Artikel", "Preis", "Einh", "%", "USt", "Betrag"}
        Dim positionTablesequenceLine As New PDFTable.TableSequenceLine(positionTablecriteriaLine, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.tsslEqual)
        Dim positionTableTerminationLines As New List(Of PDFTable.TableSequenceLine) From {positionTablesequenceLine}
        Dim positionTableTerminationSequence As New PDFTable.TableTerminationSequence(positionTableTerminationLines, False)

        positionTablecriteriaLine = New List(Of String) From {
            "Menge", "Einh", "Artikel", "Preis", "Einh", "%USt", "Betrag"}
        positionTablesequenceLine = New PDFTable.TableSequenceLine(positionTablecriteriaLine, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.tsslEqual)
        positionTableTerminationLines = New List(Of PDFTable.TableSequenceLine) From {positionTablesequenceLine}
        Dim positionTableTerminationSequence1 As New PDFTable.TableTerminationSequence(positionTableTerminationLines, False)
        positionTableHeader = New List(Of PDFTable.TableTerminationSequence) From {positionTableTerminationSequence, positionTableTerminationSequence1}

        Dim positionTableStartLine As New List(Of String) From {
                "Waren", "Kosten", "Sonstige", "Summe", "Netto", "USt-Summe", "Summe"}
        Dim positionTableStartsequenceLine As New PDFTable.TableSequenceLine(positionTableStartLine, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.tsslEqual)
        Dim positionTableStartTerminationLines As New List(Of PDFTable.TableSequenceLine) From {positionTableStartsequenceLine}
        Dim positionTableStartTerminationSequence As New PDFTable.TableTerminationSequence(positionTableStartTerminationLines, False)

        'Invoice Position Table Footer
        'Kann auch - wie blow - der Ruf nach Umwelt sein

        Dim positionTableFooter As New List(Of PDFTable.TableTerminationSequence)

        Dim positionTableFooterLine As New List(Of String) From {
            "Bitte", "ab", "sofort", "nicht", "mehr", "auf"}
        Dim positionTableFooterSequenceLine As New PDFTable.TableSequenceLine(positionTableFooterLine, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.tsslEqual)

        Dim positionTableFooterLines As New List(Of PDFTable.TableSequenceLine) From {positionTableFooterSequenceLine}
        Dim positionTableFooterTerminationSequence As New PDFTable.TableTerminationSequence(positionTableFooterLines, False)

        positionTableFooterLine = New List(Of String) From {
            "Der", "Umwelt", "zuliebe", "haben", "sie", "auch"}
        positionTableFooterSequenceLine = New PDFTable.TableSequenceLine(positionTableFooterLine, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.tsslEqual)
        positionTableFooterLines = New List(Of PDFTable.TableSequenceLine) From {positionTableFooterSequenceLine}

        Dim positionTableFooterLine1 As New PDFTable.TableTerminationSequence(positionTableFooterLines, False)


        positionTableFooterLine = New List(Of String) From {
            "Bitte", "bei", "der", "Zahlung"}
        positionTableFooterSequenceLine = New PDFTable.TableSequenceLine(positionTableFooterLine, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.tsslEqual)
        positionTableFooterLines = New List(Of PDFTable.TableSequenceLine) From {positionTableFooterSequenceLine}

        Dim positionTableFooterLine2 As New PDFTable.TableTerminationSequence(positionTableFooterLines, False)


        positionTableFooter.Add(positionTableFooterLine2)
        positionTableFooter.Add(positionTableFooterLine1)
        positionTableFooter.Add(positionTableFooterTerminationSequence)
        positionTableFooter.Add(positionTableStartTerminationSequence)


        ' Column x ranges in page units. GetLineType and GetInvoiceItems refer to cells by these
        ' names, and a row that fills all seven columns is a position. 'Einh_2' supplies the price
        ' unit.
        Dim colDescriptions As New List(Of PDFTable.TableColumnDescription) From {
            New PDFTable.TableColumnDescription("Menge", 51, 89, PDFTable.TableColumnDescription.ColumnValueRequirements.Mandatory),
            New PDFTable.TableColumnDescription("Einh_1", 90, 111, PDFTable.TableColumnDescription.ColumnValueRequirements.Optional),
            New PDFTable.TableColumnDescription("Artikel", 110, 250, PDFTable.TableColumnDescription.ColumnValueRequirements.Mandatory),
            New PDFTable.TableColumnDescription("Preis", 250, 310, PDFTable.TableColumnDescription.ColumnValueRequirements.Optional),
            New PDFTable.TableColumnDescription("Einh_2", 335, 362, PDFTable.TableColumnDescription.ColumnValueRequirements.Optional),
            New PDFTable.TableColumnDescription("USt", 440, 477, PDFTable.TableColumnDescription.ColumnValueRequirements.Optional),
            New PDFTable.TableColumnDescription("Betrag", 480, 546, PDFTable.TableColumnDescription.ColumnValueRequirements.Optional)
        }


        Dim ownTableDescription As New PDFTable.TableDescription("Positionstabelle", positionTableHeader, positionTableFooter, colDescriptions) With {
            .PageLowerBoundAsTableEndAllowed = True
        }

        ' If the library fails, the error is rethrown with the original message and stack trace
        ' included in the text.
        Try
            ownTable = CurrentInvoicePDF.GetTable(ownTableDescription)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try


        Return ownTable
    End Function

    ''' <summary>
    ''' Returns one invoice-level entry that pairs the totals read from the document in Init with
    ''' every parsed position. The totals are not checked against the positions here.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim sumAmountList As New List(Of ParserSumAmount)

        'Positions
        Dim positions As New List(Of ISumItem)

        For Each iI As ParserInvoiceItem In InvoiceItems
            positions.Add(iI)
        Next

        Dim sumAmountEntry As New ParserSumAmount(SumAmountLevels.Invoice, _netAmount, _vATAmount, _grossAmount, positions)

        sumAmountList.Add(sumAmountEntry)

        Return sumAmountList
    End Function

    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Return _grossAmount
    End Function

    ''' <summary>
    ''' Reads the totals from the row under the last 'Summe' heading. The headings 'USt-Summe',
    ''' 'Netto' and 'Sonstige' must sit on the same page and line as that heading; otherwise the
    ''' layout is rejected. Values are assigned by x position relative to the headings' right edges:
    ''' net lies between 'Sonstige' and 'Netto', VAT between 'Netto' and 'USt-Summe', and gross to
    ''' the right of 'USt-Summe'.
    ''' </summary>
    Private Sub FindSumAmounts()
        'Find the sum amounts. They are placed in the line beneath the line containing the sum headings, meaning the
        'line containing "Summe"

        'Start from behind to find the first "Summe"
        Dim sumItem As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Summe", False, Backward)
        If sumItem Is Nothing Then Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
        Dim sumLine As PDFLine = sumItem.PDFLine
        Dim sumLineIndex As Integer = sumLine.Index
        Dim sumLinePageIndex As Integer = sumLine.PDFPage.PageNo - 1
        ' The value row must be the next line on the same page as the heading.
        Dim sumValueLine As PDFLine = CurrentInvoicePDF.Pages(sumLinePageIndex).Lines(sumLineIndex + 1)

        'Search for other positions. Find the right values

        Dim vatHead As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("USt-Summe", False, Backward)

        If vatHead Is Nothing OrElse (Not vatHead.PDFLine.PDFPage Is sumLine.PDFPage OrElse vatHead.PDFLine.Index <> sumLineIndex) Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        End If


        Dim netHead As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Netto", False, Backward)
        If netHead Is Nothing OrElse (Not netHead.PDFLine.PDFPage Is sumLine.PDFPage OrElse netHead.PDFLine.Index <> sumLineIndex) Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        End If

        Dim grossHead As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Sonstige", False, Backward)

        If grossHead Is Nothing OrElse (Not grossHead.PDFLine.PDFPage Is sumLine.PDFPage OrElse grossHead.PDFLine.Index <> sumLineIndex) Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        End If

        'Search right of the "USt-Summe"

        Dim grossAmount As Decimal = Nothing

        ' With right edges of 300 for Sonstige, 380 for Netto and 460 for USt-Summe, an item
        ' spanning 390–455 is the VAT, one starting at 470 is the gross, and one spanning 310–375
        ' is the net. The 3-unit tolerance admits numbers ending just past a heading edge. The
        ' first match in line order wins, and an amount with no match stays 0.
        For Each valueItem As PDFLineItem In sumValueLine.Items
            If valueItem.Left >= vatHead.RightBound Then
                grossAmount = CDec(valueItem.Text)
                Exit For
            End If
        Next valueItem

        'Now look right of "Netto"
        Dim vatAmount As Decimal = Nothing

        For Each netValueitem As PDFLineItem In sumValueLine.Items
            If netValueitem.Left >= netHead.RightBound AndAlso netValueitem.RightBound <= vatHead.RightBound + 3 Then
                vatAmount = CDec(netValueitem.Text)
                Exit For
            End If
        Next

        'Now look right of "Sonstige"
        Dim netAmount As Decimal = Nothing

        For Each netValueitem As PDFLineItem In sumValueLine.Items
            If netValueitem.Left >= grossHead.RightBound AndAlso netValueitem.RightBound <= netHead.RightBound + 3 Then
                netAmount = CDec(netValueitem.Text)
                Exit For
            End If
        Next


        _grossAmount = grossAmount
        _vATAmount = vatAmount
        _netAmount = netAmount

    End Sub

End Class
