' Reads one supplier's invoice PDFs into the base parser's invoice model by finding fixed labels
' and item positions on the pages. Init fills the shared fields in a fixed order: the first page,
' the voucher type, the address column bounds, the three totals, the invoice date and then the
' delivery and period dates, which fall back to the invoice date. The overridden getters read
' those cached fields, so they depend on Init having run first. GetInvoiceItems builds a column
' table and walks its rows, carrying order, delivery and shipping values forward onto each
' position. A missing required label raises ReadInvoiceFailedException, which ends the read.
Imports System.Text.RegularExpressions
Imports Ixnovia.Formats.PDF.Reader
Imports EM3.V2.Base
Imports Ixnovia.Formats.PDF.Reader.PDFReader

Public Class Carbo2
    Inherits PdfParser

    ''' <summary>
    ''' Kept only so GetVoucherFiles can report the document's file name without its directory.
    ''' </summary>
    Private _currentFileName As String = ""
    Private ReadOnly _currentPDF As PDF = Nothing

    ''' <summary>
    ''' Set once in Init. The voucher type, address, header, IBAN and invoice date lookups search
    ''' only this page, while the sums, delivery dates and table use the whole PDF.
    ''' </summary>
    Private _firstPage As PDFPage = Nothing
    ''' <summary>
    ''' Chosen by GetVoucherType during Init and passed unchanged into HeadInformation.
    ''' </summary>
    Private _voucherType As VoucherTypeEnum = VoucherTypeEnum.None
    ''' <summary>
    ''' Horizontal split between the billing and delivery address columns, set to the left edge of
    ''' "Warenempfänger" minus 5. Billing items must end at or before it and delivery items must
    ''' start at or after it.
    ''' </summary>
    Private _splitAdressValue As Decimal = 0
    ''' <summary>
    ''' Together with _adressLineStopIndex, this is an inclusive first-page line range set by
    ''' FindBoundingValues and read by FindAdresses for both address types.
    ''' </summary>
    Private _adressLineStartIndex As Integer = 0
    Private _adressLineStopIndex As Integer = 0
    ''' <summary>
    ''' Copied onto every invoice item as its store number.
    ''' </summary>
    ReadOnly _storeNo As String = ""
    ''' <summary>
    ''' The three totals are filled by FindSumAmounts from the value line under the last "Summe".
    ''' The gross total is also returned by GetTotalGrossAmount. Each total stays 0 when no item
    ''' fits its column.
    ''' </summary>
    Private _grossAmount As Decimal = 0
    Private _vATAmount As Decimal = 0
    Private _netAmount As Decimal = 0
    'not only header data this is used in positions and more

    Private _deliveryDate As New Date()
    ''' <summary>
    ''' The start and stop stay at the Date default until FindDeliveryDate sets them.
    ''' GetPerformancePeriod compares them against that same default.
    ''' </summary>
    Private _performacePeriodStart As New Date()
    Private _performacePeriodStop As New Date()
    ''' <summary>
    ''' Must be set before FindDeliveryDate runs, because it is the fallback for the delivery date
    ''' and the period when no dated line is found.
    ''' </summary>
    Private _invoiceDate As New Date()
    ''' <summary>
    ''' Shorthand for the reader's search directions, exposed through the Forward and Backward
    ''' properties and used by every lookup below.
    ''' </summary>
    Private _Forward As SearchDirection = SearchDirection.Forward
    Private _Backward As SearchDirection = SearchDirection.Backward
    ''' <summary>
    ''' Reported to the base class through the overridden InvoiceTypeName and InvoiceTypeId
    ''' properties.
    ''' </summary>
    Private _InvoiceTypeName As String = "Carbo" 'must readed from Config
    Private _InvoiceTypeId As Integer = 5

    ''' <summary>
    ''' The order is required. The base Init must run first so CurrentInvoicePDF is available,
    ''' _firstPage must be cached before any first-page lookup, and _invoiceDate must be assigned
    ''' before FindDeliveryDate copies it. A failure in any step throws before the getters are used.
    ''' </summary>
    Protected Overrides Sub Init(ByVal currentFileName As String, ByVal currentPDF As PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        'first page is always the first page no matter if happens on singular or partial singel documents
        _firstPage = Me.CurrentInvoicePDF.Pages.First()

        ' Only needs the first page, so it runs before the bound and sum lookups, which may throw
        ' on other missing labels.
        _voucherType = GetVoucherType()
        FindBoundingValues()
        FindSumAmounts()
        _invoiceDate = FindInvoiceDate()
        FindDeliveryDate()
    End Sub

    ''' <summary>
    ''' Friend accessors give other code in the assembly the same search directions and cached first
    ''' page that this parser uses.
    ''' </summary>
    Friend ReadOnly Property Forward As PDFReader.SearchDirection
        Get
            Return _Forward
        End Get
    End Property

    Friend ReadOnly Property Backward As PDFReader.SearchDirection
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
    ''' Each read builds a new list, so a caller that changes the returned list does not affect
    ''' later reads. The trailing comments name the target field of each mapping.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Mappings = New List(Of EM3MappingType) From {
                EM3MappingType.ZI105, 'Dr.Rechnungsdatum pdf
                EM3MappingType.ZI107, 'keine zentr.Dr.Belegart  always single store
                EM3MappingType.ZI120, 'Dr.Volltextausg.Positionstext
                EM3MappingType.ZI1101, 'Dr.Rechnungsnummer
                EM3MappingType.ZI103, 'Dr.Value
                EM3MappingType.ZI104, 'Dr.ValueUpdate
                EM3MappingType.ZI111, 'Dr.MandantID
                EM3MappingType.ZI112, 'Dr.Voucher-Liste 1
                EM3MappingType.ZI113, 'Dr.Voucher-Liste 2
                EM3MappingType.ZI114, 'Dr.Voucher-Liste 3
                EM3MappingType.ZI145, 'Dr.Dateityp
                EM3MappingType.EF135, 'currently too many different people
                EM3MappingType.EF130, 'Absender USTID
                EM3MappingType.EF131, 'Absender Steuer NR
                EM3MappingType.EF126, 'Absender Bundesland
                EM3MappingType.EF125, 'Absender Ort
                EM3MappingType.EF124, 'Absender Name
                EM3MappingType.EF123, 'Absender Suchbegriff
                EM3MappingType.EF122, 'Absender Straße
                EM3MappingType.EF127, 'Absender Telefonnummer lt Lieferantenstamm
                EM3MappingType.EF128, 'Absender Telefax
                EM3MappingType.EF133, 'Absender Telefon
                EM3MappingType.EF134, 'ABSENDER EMAIL
                EM3MappingType.EF132, 'Absender ZIP Adresszusatz
                EM3MappingType.EF121, 'Absender ZIP PLZ
                EM3MappingType.EF336, 'Sender Zusatz2 location
                EM3MappingType.EF137, 'Absender Zusatz 2
                EM3MappingType.EF138, 'Absender Zusatz 3
                EM3MappingType.EF139, 'Absender Zusatz 4
                EM3MappingType.EF136, 'Absender Zusatz 1
                EM3MappingType.EF177, 'Empfänger UID-Nummer
                EM3MappingType.EF176, 'IBAN
                EM3MappingType.EF175, 'Empfänger  Abteilung  Telefonnummer
                EM3MappingType.EKP1, 'Empfängername
                EM3MappingType.EKP3, 'Empfängerstraße
                EM3MappingType.EKP2, 'Empfänger ZIP PLZ ZUSTELLANSCHRIFT
                EM3MappingType.EKP7, 'Empfänger Adresszusatz
                EM3MappingType.EKP5, 'empfänger bundesland
                EM3MappingType.EKP4, 'empfängerort
                EM3MappingType.LF2, 'Lieferanten_Nummer
                EM3MappingType.ZI1210, 'zentr.Dr.Zahlungsbedingung-Text aus pdf
                EM3MappingType.ZI1209, 'Zahlungsbedingungsschlüssel
                EM3MappingType.ZI1206, 'zentr.Dr.Fälligkeitsdatum
                EM3MappingType.ZI129 'zentr.Dr.Vertragsnummer
            }
        End Get
    End Property

    ''' <summary>
    ''' Returns two entries for the same file name, with its directory stripped: one typed as the
    ''' voucher image and one typed as an attachment.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        GetVoucherFiles = New List(Of VoucherFile) From {
            New VoucherFile(EM3Invoice.VoucherFileTypes.Belegbild, IO.Path.GetFileName(_currentFileName))
        }
        Dim addFileVoucher As New VoucherFile(EM3Invoice.VoucherFileTypes.Attachment, IO.Path.GetFileName(_currentFileName))
        GetVoucherFiles.Add(addFileVoucher)
    End Function

    ''' <summary>
    ''' Recognises the document when the first item of the first line on the first page, trimmed and
    ''' lower-cased, equals "kohlensäure". For example, " Kohlensäure " matches. A PDF with no page,
    ''' line or item throws inside the Try, and that exception is turned into False.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        'list line 1 item1 = Kohlensäure
        Try
            If parsedPDF.Pages(0).Lines(0).Items(0).Text.Trim.ToLower <> "kohlensäure" Then
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The labels are tried in priority order and the first hit wins, so a page showing "RECHNUNG"
    ''' is Standard even if a credit note label also appears. Both credit note spellings map to
    ''' Creditnote. When none is found, the read fails.
    ''' </summary>
    Private Function GetVoucherType() As VoucherTypeEnum
        Dim invoiceTypeFound As Boolean = False
        Dim myVoucherType As VoucherTypeEnum = VoucherTypeEnum.None
        If _firstPage.SearchFirstWordItem("RECHNUNG", False, Forward) IsNot Nothing Then
            invoiceTypeFound = True
            myVoucherType = VoucherTypeEnum.Standard
        End If
        If invoiceTypeFound = False Then
            If _firstPage.SearchFirstWordItem("Rechungskorrektur/Gutschrift", False, Forward) IsNot Nothing Then
                invoiceTypeFound = True
                myVoucherType = VoucherTypeEnum.Creditnote
            End If
        End If
        If invoiceTypeFound = False Then
            If _firstPage.SearchFirstWordItem("Rechnungskorrektur/Gutschrift", False, Forward) IsNot Nothing Then
                invoiceTypeFound = True
                myVoucherType = VoucherTypeEnum.Creditnote
            End If
        End If
        If invoiceTypeFound = False Then
            Throw New ReadInvoiceFailedException(My.Resources.General_VoucherTypeNotFoundMessage)
        End If
        Return myVoucherType
    End Function

    ''' <summary>
    ''' Builds the header from the invoice number to the right of an "RE-Nr." label, the invoice
    ''' date cached by Init, the currency from the line below the last "Summe", and the optional
    ''' store number and payment terms. The number, date and currency are required. The store number
    ''' and terms may end up empty.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim headinfo As HeadInformation = Nothing

        Dim invoiceNumber As String = ""
        Dim invoiceDate As New Date()

        'currently invoice no not given on page 2 store info in page 2
        'currently delivery date could be on page 2
        'curency only on the last page

        Dim currency As CurrencyEnum = CurrencyEnum.None

        Dim tmpList As List(Of PDFLineItem) = Nothing
        ' Each fallback label is tried only when the previous lookup throws. A missing or empty
        ' result of any lookup fails the read.
        Try
            tmpList = FirstPage.GetNextPDFLineItemsRight("RE-Nr.")
        Catch
            Try
                tmpList = FirstPage.GetNextPDFLineItemsRight("RE-Nr.:")
            Catch ex As Exception
                If tmpList Is Nothing OrElse tmpList.Count = 0 Then
                    ' With this label, each "/" in the first item becomes "ARA / ". For example,
                    ' "12/34" becomes "12ARA / 34".
                    tmpList = FirstPage.GetNextPDFLineItemsRight("RE-Nr.:ARA")
                    If tmpList IsNot Nothing AndAlso tmpList.Count > 0 Then
                        tmpList(0).Text = tmpList(0).Text.Replace("/", "ARA / ")
                    End If
                End If
            End Try
        End Try
        If tmpList Is Nothing OrElse tmpList.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End If

        ' Items are joined until one contains "Best.Nr.", with colons removed and a single space
        ' after each item. For example, "4711", "/", "22", "Best.Nr.", "9" gives "4711 / 22 " with
        ' the trailing space kept.
        For Each tmp In tmpList
            If tmp.Text.Contains("Best.Nr.") Then Exit For
            invoiceNumber &= tmp.Text.Replace(":", "").Trim & " "
        Next

        invoiceDate = _invoiceDate

        ' Searching backward across the whole PDF finds the last "Summe". The line directly below
        ' it on the same page must exist, because it holds the currency.
        Dim tmpSumLine As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Summe", False, Backward)
        If tmpSumLine Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_NoSumsMessage)
        End If

        Dim rowNo As Integer = tmpSumLine.PDFLine.Index + 1
        Dim currencyLine As PDFLine = tmpSumLine.PDFLine.PDFPage.Lines(rowNo)
        'currency should be EUR , Microsoft recognizes parameter Food Culture but the recognition varies

        For Each singleItem In currencyLine.Items
            ' Any item on that line that contains "eur" in any case sets Euro, and the loop stops
            ' at the first hit.
            If singleItem.Text.ToLower.Contains("eur") Then
                currency = CurrencyEnum.Euro
                Exit For
            End If
        Next
        If currency = -1 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_CurrencyUnexpectedMessage)
        End If

        ' The object is created with the required fields first. Store number and payment terms are
        ' assigned afterwards because they may be empty.
        headinfo = New HeadInformation(invoiceNumber, invoiceDate, currency, _voucherType)

        Dim dataFound As Boolean = True
        Dim storeNo As String = ""
        Try
            ' Optional lookup: a missing label or any exception leaves storeNo empty. A hit drops
            ' "#", so "#123" becomes "123".
            Dim storeList = FirstPage.GetNextPDFLineItemsRight("Store", 1, 1, True, Forward)
            If storeList Is Nothing OrElse storeList.Count = 0 Then
                dataFound = False
            End If
            If dataFound Then
                storeNo = storeList(0).Text.Replace("#", "") 'its the same for dblogin
            End If
        Catch ex As Exception
        End Try

        dataFound = True
        Dim tmpPaymentTerms As String = ""

        Dim paycondList As New List(Of PDFLineItem)
        Try
            ' The search runs across the whole PDF, first forward for "Zahlungshinweis". If that
            ' lookup throws, it searches backward for "Zahlung". Items that are a lone ":" are
            ' dropped, and the rest are trimmed and joined with a trailing space. The result stays
            ' empty when nothing is found.
            paycondList = CurrentInvoicePDF.GetNextPDFLineItemsRight("Zahlungshinweis", 1, 1, False, Forward)
        Catch z As Exception
            paycondList = CurrentInvoicePDF.GetNextPDFLineItemsRight("Zahlung", 1, 1, False, Backward)
        End Try

        If paycondList Is Nothing OrElse paycondList.Count = 0 Then
            dataFound = False
        End If

        If dataFound Then
            For Each singlepayterm In paycondList
                If singlepayterm.Text <> ":" Then
                    tmpPaymentTerms &= singlepayterm.Text.Trim & " "
                End If
            Next
        End If

        headinfo.PaymentCondition = tmpPaymentTerms
        headinfo.StoreNo = storeNo
        Return headinfo
    End Function

    ''' <summary>
    ''' Always returns a single-entry list built from the period fields set by FindDeliveryDate. A
    ''' field still at the 0001-01-01 default leaves the local at Nothing, which for Date is that
    ''' same default value.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)

        Dim currentPeriod As PerformancePeriod = Nothing

        GetPerformancePeriod = New List(Of PerformancePeriod)
        Dim startDate As Date = Nothing
        Dim stopDate As Date = Nothing
        Dim notToFindDate As Date = Nothing
        Dim dateNotFoundValue As New Date(1, 1, 1)

        If _performacePeriodStart <> dateNotFoundValue Then
            startDate = _performacePeriodStart
        End If

        If _performacePeriodStop <> dateNotFoundValue Then
            stopDate = _performacePeriodStop
        End If
        currentPeriod = New PerformancePeriod(startDate, stopDate)

        GetPerformancePeriod.Add(currentPeriod)
    End Function


    ''' <summary>
    ''' Builds the sender address, mostly by position. The sender line is two lines below "RECHNUNG"
    ''' on the first page. The VAT id, tax number, e-mail, IBAN and phone come from labelled
    ''' lookups. The tax number and IBAN are required, while the other fields may stay empty.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDF) As List(Of ParserAddress)
        'Address should always arrive with something to sort out if not there in this time frame            
        Dim name As String = ""
        Dim searchTerm As String = ""
        Dim city As String = ""
        Dim street As String = ""
        Try
            Dim lineIndex = FirstPage.SearchFirstWordItem("RECHNUNG", False, Forward).PDFLine.Index + 2
            Dim tmpLine As PDFLine = FirstPage.Lines(lineIndex)
            ' The name is always items 0 and 1. A line containing "Hagen" adds item 2 to the name
            ' and takes the street from items 3 and 4. Otherwise a line with 10 items takes the
            ' street from items 2 and 3, and a line with 11 items takes it from items 2 to 4. Any
            ' other count leaves the street empty.
            name = tmpLine.Items(0).ToString & " " & tmpLine.Items(1).ToString
            If tmpLine.ToString.Contains("Hagen") Then
                name &= " " & tmpLine.Items(2).ToString
                street = tmpLine.Items(3).ToString & " " & tmpLine.Items(4).ToString
            ElseIf tmpLine.Items.Count = 10 Then
                street = tmpLine.Items(2).ToString & " " & tmpLine.Items(3).ToString
            ElseIf tmpLine.Items.Count = 11 Then
                street = tmpLine.Items(2).ToString & " " & tmpLine.Items(3).ToString & " " & tmpLine.Items(4).ToString
            End If

            ' The search term and city are read from items 5 and 6 whatever the branch above
            ' chose.
            searchTerm = tmpLine.Items(5).ToString
            city = tmpLine.Items(6).ToString
        Catch
        End Try

        Dim ustIdNr As String = ""
        Dim tmpUstIdNrList As List(Of PDFLineItem) = Nothing
        ' Three spellings of the VAT id label are tried in order, searching backward. Each later
        ' spelling is tried only when the previous lookup throws.
        Try
            tmpUstIdNrList = FirstPage.GetNextPDFLineItemsRight("USt-Id-Nr:.", Backward)
        Catch ex As Exception
            Try
                tmpUstIdNrList = FirstPage.GetNextPDFLineItemsRight("USt-Id-Nr.:", Backward)
            Catch exx As Exception
                Try
                    tmpUstIdNrList = FirstPage.GetNextPDFLineItemsRight("USt-Id-Nr.", Backward)
                Catch ex4 As Exception

                End Try
            End Try
        End Try

        ' The VAT id pieces are joined without separators, each with colons turned into spaces and
        ' then trimmed.
        For Each tmparticle In tmpUstIdNrList
            ustIdNr &= tmparticle.Text.Replace(":", " ").Trim
        Next
        If ustIdNr.Length <> 11 Then ustIdNr = ustIdNr.Remove(11)

        Dim tmpTaxNoList As List(Of PDFLineItem)

        ' The tax number label has two spellings. If both lookups throw, the read fails.
        Try
            tmpTaxNoList = FirstPage.GetNextPDFLineItemsRight("St.-Nr.:")
        Catch
            Try
                tmpTaxNoList = FirstPage.GetNextPDFLineItemsRight("St.-Nr.")
            Catch ex As Exception
                Throw New ReadInvoiceFailedException(My.Resources.General_NoTaxGivenMessage)
            End Try
        End Try


        ' Keeps only items that contain 2 or 3 digits, a slash, 3 or 4 digits, a slash, then 4 or
        ' 5 digits. The pattern is not anchored, so a match anywhere in the text counts. For
        ' example, "12/345/6789" matches. Matching items are joined without separators.
        Dim filter As New System.Text.RegularExpressions.Regex("(\d)?\d{2}\/\d{3}(\d)?\/\d{3}(\d)?\d")
        Dim tmpTaxNumber As String = ""
        For Each singleTaxNumber As PDFLineItem In tmpTaxNoList
            If filter.IsMatch(singleTaxNumber.Text) Then
                tmpTaxNumber &= singleTaxNumber.Text
            End If
        Next

        Dim currentAdress As New ParserAddress(AddressTypeEnum.Correspondence, name, searchTerm, city, tmpTaxNumber, ustIdNr)


        ' Anchored at both ends, so an item is kept only when its whole text has the shape of an
        ' e-mail address. The label item itself and partial fragments are skipped. Kept items are
        ' concatenated with colons replaced by spaces.
        Dim emailPattern As New System.Text.RegularExpressions.Regex("^(?("")("".+?""@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$")
        Dim tmpEmail As String = ""

        Dim tmpMailList = FirstPage.GetNextPDFLineItemsRight("E-Mail:")
        ' A missing or empty result leaves the e-mail empty rather than failing the read.
        If tmpMailList Is Nothing OrElse tmpMailList.Count = 0 Then
            'ok no email found
        Else
            For Each tmpMailItem In tmpMailList
                If emailPattern.IsMatch(tmpMailItem.Text) Then
                    tmpEmail &= tmpMailItem.Text.Replace(":", " ")
                End If
            Next
            tmpEmail.Trim()
        End If


        ' FindIBAN throws when it cannot settle on one IBAN, so this step can fail the whole
        ' sender read.
        Dim tmpIBAN As String = FindIBAN()

        ' On the first line containing "Zentrale", the items after an exact "FON" item are
        ' collected until one contains "USt-IdNr" or "E-Mail". The stop test runs before the
        ' append and the FON test after it, so neither marker is included. For example, "FON",
        ' "12", "34", "E-Mail:" gives "1234".
        Dim centerList As List(Of PDFLineItem) = FirstPage.SearchContainingItems("Zentrale", False, Forward)
        Dim centerPhone As String = ""
        If centerList IsNot Nothing AndAlso centerList.Count <> 0 Then
            Dim centerLine As PDFLine = centerList(0).PDFLine
            Dim beginOfPhoneNo As Boolean = False
            For Each singlePart In centerLine.Items
                If singlePart.Text.Contains("USt-IdNr") OrElse singlePart.Text.Contains("E-Mail") Then
                    beginOfPhoneNo = False
                End If
                If beginOfPhoneNo Then
                    centerPhone &= singlePart.Text
                End If
                If singlePart.Text = "FON" Then
                    beginOfPhoneNo = True
                End If
            Next
        End If

        ' Street, e-mail, IBAN and phone are set after construction. The website is always empty.
        currentAdress.Address = street
        currentAdress.Email = tmpEmail
        currentAdress.IBAN = tmpIBAN
        currentAdress.TelephoneNo = centerPhone
        currentAdress.Website = ""

        Return New List(Of ParserAddress) From {currentAdress}
    End Function

    ''' <summary>
    ''' The billing address is the left column of the shared address block.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Return FindAdresses(AddressTypeEnum.Invoice)
    End Function

    ''' <summary>
    ''' Reads the address block rows and keeps, per row, only the items on this type's side of
    ''' _splitAdressValue. Rows with no kept text are dropped, and at least three must remain. The
    ''' first row is the name, the last holds the ZIP and city, the second-to-last is the street,
    ''' and any rows between form the additional name.
    ''' </summary>
    Private Function FindAdresses(ByVal type As AddressTypeEnum) As List(Of ParserAddress)
        'Address should always arrive with something to sort out if not there in this time frame
        Dim allowedAdresses As New List(Of PDFLine)

        ' The range is inclusive at both ends, and every index must exist on the first page.
        For lineIndex = _adressLineStartIndex To _adressLineStopIndex
            allowedAdresses.Add(FirstPage.Lines(lineIndex))
        Next

        Dim adressList As New List(Of String)

        For Each adressLine In allowedAdresses
            Dim tmpAddress As String = ""
            Select Case type
                Case AddressTypeEnum.Delivery 'should it be left bound?
                    For Each item In adressLine.Items
                        ' A contact or phone item ends the row, but text gathered before it on
                        ' that row is kept.
                        If item.Text.ToLower.Contains("ansprechpartner") OrElse item.Text.ToLower.Contains("telefon") Then Exit For
                        ' The jump skips the rest of the row's items. Items already gathered
                        ' before "druckdatum" on this row are still added at the label.
                        If item.Text.ToLower.Contains("druckdatum") Then GoTo nextline
                        If item.LeftBound >= _splitAdressValue Then
                            tmpAddress &= item.Text & " "
                        End If
                    Next
                Case AddressTypeEnum.Invoice
                    For Each item In adressLine.Items
                        If item.RightBound <= _splitAdressValue Then
                            tmpAddress &= item.Text & " "
                        End If
                    Next
                ' Any other address type gathers nothing, so it always ends in the
                ' incomplete-address exception below.
                Case Else

            End Select
nextline:
            If tmpAddress <> "" Then
                adressList.Add(tmpAddress)
            End If
        Next

        If adressList.Count < 3 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_AdressIncompleteMessage)
        End If


        ' The last row must be at least 5 characters long. Its first five characters are the ZIP
        ' and the rest is the city. For example, "12345 Stadt " gives ZIP "12345" and city
        ' "Stadt".
        Dim tmpZIP As String = adressList(adressList.Count - 1).Substring(0, 5).Trim
        Dim tmpCity As String = adressList(adressList.Count - 1).Substring(5).Trim
        Dim tmpStreet As String = adressList(adressList.Count - 2).Trim
        Dim tmpMainName As String = adressList(0).Trim
        Dim tmpAdditionalName As String = ""
        If adressList.Count >= 4 Then
            ' With rows "Markt", "Lager 2", "Hauptstr. 1", "12345 Stadt", only row 1 lies between
            ' the name and the street, so the additional name is "Lager 2".
            For IndexName = 1 To adressList.Count - 3
                tmpAdditionalName &= adressList(IndexName) & " "
            Next
        End If


        ' ZIP and city go in the second and third constructor arguments. The two tax fields are
        ' left empty for these addresses.
        Dim foundAddress As New ParserAddress(type, tmpMainName, tmpZIP, tmpCity, "", "")
        foundAddress.AdditionalAddressName = tmpAdditionalName.Trim
        foundAddress.Address = tmpStreet

        FindAdresses = New List(Of ParserAddress) From {
            foundAddress
            }
    End Function

    ''' <summary>
    ''' The delivery address is the right column of the same block that GetBillingAddresses reads.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Return FindAdresses(AddressTypeEnum.Delivery)
    End Function

    ''' <summary>
    ''' Joins the items to the right of "Rechnungsdatum" on the first page, turning colons into
    ''' spaces, then parses the trimmed text with CDate using the current culture. Text that is
    ''' missing or cannot be parsed fails the read, and the failure message includes the raw text.
    ''' </summary>
    Private Function FindInvoiceDate() As Date
        Dim fdate As New Date(1, 1, 1)
        Dim tmpDate As List(Of PDFLineItem) = _firstPage.GetNextPDFLineItemsRight("Rechnungsdatum")
        If tmpDate Is Nothing OrElse tmpDate.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceNoStringNotFoundMessage)
        End If
        Dim pureDate As String = ""
        For Each tmp In tmpDate
            pureDate &= tmp.Text.Replace(":", " ")
        Next
        Try
            fdate = CDate(pureDate.Trim)
        Catch
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage & pureDate)
        End Try
        Return fdate
    End Function

    ''' <summary>
    ''' Sets the delivery date and performance period from "Lieferdatum" items in the whole PDF. A
    ''' single item gives one date for all three fields. Several items give the earliest and latest
    ''' date from their lines. With no items, it falls back to lines containing "zeitraum", and then
    ''' to the invoice date.
    ''' </summary>
    Private Sub FindDeliveryDate()
        Dim dataFound As Boolean = True
        Dim deliverydate As New Date(1, 1, 1)
        Dim serviceDate As Date

        Dim tmpDate As List(Of PDFLineItem) = CurrentInvoicePDF.SearchContainingItems("Lieferdatum", False,
                                                                                      Forward)
        If tmpDate Is Nothing OrElse tmpDate.Count = 0 Then
            dataFound = False
        End If
        If dataFound Then
            If tmpDate.Count = 1 Then 'just one delivery date drum, no delivery date local
                ' The typed lookup converts the values to the right of "Lieferdatum" into dates.
                ' An empty result fails the read.
                Dim datList As List(Of Date) = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight(Of Date)("Lieferdatum",
                                                                                                 Forward)
                If datList Is Nothing OrElse datList.Count = 0 Then
                    Throw _
                        New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage)
                End If

                _deliveryDate = datList(0)
                _performacePeriodStart = datList(0)
                _performacePeriodStop = datList(0)
            Else
                Dim deliveryDateList As List(Of PDFLineItem) = CurrentInvoicePDF.SearchContainingItems("Lieferdatum", False,
                                                                                                Forward)
                If deliveryDateList Is Nothing OrElse deliveryDateList.Count = 0 Then
                    Throw _
                        New ReadInvoiceFailedException(My.Resources.General_InvoiceDateInvalidMessage)
                Else
                    ' The minimum starts at the largest date and the maximum at the smallest, so
                    ' the first parsed date replaces both.
                    Dim minDate As New Date(9999, 12, 31)
                    Dim maxDate As New Date(1, 1, 1)
                    For Each startDate In deliveryDateList
                        ' PageNo minus 1 gives the index used by Pages. The whole line of each
                        ' match is re-read from the PDF.
                        Dim pageNo As Integer = startDate.PDFLine.PDFPage.PageNo - 1
                        Dim rowNo As Integer = startDate.PDFLine.Index
                        For Each singleItem In CurrentInvoicePDF.Pages(pageNo).Lines(rowNo).Items
                            ' Every item that is not the label and contains no colon must parse
                            ' with CDate. An item that does not parse throws out of this method
                            ' and out of Init. In this branch _deliveryDate keeps its default.
                            If Not singleItem.Text.Contains("Lieferdatum") AndAlso Not singleItem.Text.Contains(":") _
                                Then
                                Dim myDate As Date = CDate(singleItem.Text)
                                If myDate > maxDate Then
                                    maxDate = myDate
                                End If
                                If myDate < minDate Then
                                    minDate = myDate
                                End If
                            End If
                        Next
                    Next
                    _performacePeriodStart = minDate
                    _performacePeriodStop = maxDate
                End If
            End If
        End If
        'here we need to handle delivery dates
        If dataFound = False Then
            Dim serviceDateFound As Boolean = True

            'hier Zeitraum suchen irgend ein datum finden immer funkt auch bei current last month

            'recherchdatm xx.xx.xxxx bis datum
            Dim serviceDateList As List(Of PDFLineItem) = CurrentInvoicePDF.SearchContainingItems("zeitraum", True,
                                                                                                 Forward)
            ' With no period line either, the delivery date and both period ends all take the
            ' invoice date set earlier in Init.
            If serviceDateList Is Nothing OrElse serviceDateList.Count = 0 Then
                _deliveryDate = _invoiceDate
                _performacePeriodStart = _invoiceDate
                _performacePeriodStop = _invoiceDate
                serviceDateFound = False
            End If
            'hier prüfen ob vielleicht nur im header zeitraum steht vom xx.xx.xxxx bis xx.xx.xxxxx und alle anderen ausser pos ohne zeitraum

            If serviceDateFound Then
                Dim minDate As New Date(9999, 12, 31)
                Dim maxDate As New Date(1, 1, 1)

                For Each startDate In serviceDateList
                    Dim pageNo As Integer = startDate.PDFLine.PDFPage.PageNo - 1
                    Dim rowNo As Integer = startDate.PDFLine.Index
                    For Each singleItem In CurrentInvoicePDF.Pages(pageNo).Lines(rowNo).Items
                        Try
                            ' Unlike the Lieferdatum branch, items that do not parse are skipped.
                            ' If no item on any matched line parses, the start stays at the
                            ' largest date and the stop at the smallest.
                            Dim myDate As Date = CDate(singleItem.Text)
                            If myDate > maxDate Then
                                maxDate = myDate
                            End If
                            If myDate < minDate Then
                                minDate = myDate
                            End If
                        Catch

                        End Try
                    Next
                Next

                _performacePeriodStart = minDate
                _performacePeriodStop = maxDate
            End If

        End If
    End Sub

    ''' <summary>
    ''' Counts items containing "IBAN:" on the first page. With zero it reads right of "IBAN", and
    ''' with one it reads right of "IBAN:". With more than one no lookup runs, so the read fails.
    ''' The parts are joined, colons are removed, and the first 22 characters are returned, so a
    ''' shorter result throws.
    ''' </summary>
    Private Function FindIBAN() As String
        Dim dublicateList As List(Of PDFLineItem) = FirstPage.SearchContainingItems("IBAN:", False,
                                                                            Forward)
        Dim ibanCount As Integer = dublicateList.Count
        Dim tmpIBAN As List(Of PDFLineItem) = Nothing
        If ibanCount = 0 Then 'kein IBAN gefunden
            tmpIBAN = FirstPage.GetNextPDFLineItemsRight("IBAN")
        ElseIf ibanCount = 1 Then 'einmal iban gefunden
            tmpIBAN = FirstPage.GetNextPDFLineItemsRight("IBAN:")
        End If
        If tmpIBAN Is Nothing OrElse tmpIBAN.Count = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
        End If
        Dim fullIBAN As String = ""
        For Each ibanPart In tmpIBAN
            fullIBAN &= ibanPart.Text
        Next
        fullIBAN = fullIBAN.Replace(":", "").Trim
        Return fullIBAN.Substring(0, 22)
    End Function

    Private Sub FindBoundingValues()
        Dim itemGroup As PDFLineItem = FirstPage.SearchFirstWordItem("Warenempfänger", True, Forward)
        If itemGroup Is Nothing Then
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbCrLf))
        End If
        _splitAdressValue = itemGroup.Left - 5

        _adressLineStartIndex = itemGroup.PDFLine.Index + 1
        Dim itemGroup2 As PDFLineItem = FirstPage.SearchFirstWordItem("Menge", False, Forward)
        If itemGroup2 Is Nothing Then
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoAddressItemsMessage, vbCrLf))
        End If
        ' Stopping two lines above the first "Menge" leaves out the line directly above the table
        ' header.
        _adressLineStopIndex = itemGroup2.PDFLine.Index - 2
    End Sub

    ''' <summary>
    ''' Splits the line's text at every ".", keeping empty parts. For example, "Str. 1. OG" gives
    ''' "Str", " 1" and " OG".
    ''' </summary>
    Private Function FindAdressWords(adressLine As PDFLine) As List(Of String)
        Dim adressParts As String() = adressLine.ToString.Split( _
                                                               New String() {"."}, _
                                                               StringSplitOptions.None _
                                                              )
        Dim adressPartsList As New List(Of String)
        For Each adressPart In adressParts
            adressPartsList.Add(adressPart)
        Next
        Return adressPartsList
    End Function

    ''' <summary>
    ''' Row kinds produced by GetLineType. They drive the state machine in GetInvoiceItems.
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
    ''' Classifies a table row by how many cells it has. One cell is a description follower if it is
    ''' in Artikel, or ignored if it is in Betrag. Two cells are a header row named by the Menge
    ''' text. Three to six cells are ignored, and seven cells start a position. Any other shape
    ''' throws.
    ''' </summary>
    Private Function GetLineType(tableRow As PDFTable.TableRow) As RowLineType


        Dim cellCount As Integer = tableRow.TableCells.Count
        Dim invoiceTableRowType As RowLineType = RowLineType.PositionStart
        Dim finalAssessment As Boolean = False
        Select Case cellCount
            Case 1
                ' A cell absent from the row is read as Nothing from Item.
                If tableRow.TableCells.Item("Artikel") IsNot Nothing Then
                    invoiceTableRowType = RowLineType.PositionFollower
                    finalAssessment = True
                End If
                If finalAssessment = False AndAlso tableRow.TableCells.Item("Betrag") IsNot Nothing Then
                    invoiceTableRowType = RowLineType.NotNeeded
                    finalAssessment = True
                End If
            Case 2
                Dim domainCriteriaFound As Boolean = False
                If tableRow.TableCells.Item("Artikel") Is Nothing OrElse tableRow.TableCells.Item("Menge") Is Nothing Then
                    domainCriteriaFound = True
                    invoiceTableRowType = RowLineType.NotNeeded
                    finalAssessment = True
                End If
                If domainCriteriaFound = False Then
                    ' For these two-cell rows the label sits in the Menge column and the value in
                    ' Artikel, which is why GetInvoiceItems reads Artikel for them.
                    Select Case tableRow.TableCells.Item("Menge").CellValue
                        Case "Auftrag"
                            invoiceTableRowType = RowLineType.AuftragLine
                            domainCriteriaFound = True
                            finalAssessment = True
                        Case "Lieferdatum"
                            invoiceTableRowType = RowLineType.DeliveryDateLine
                            domainCriteriaFound = True
                            finalAssessment = True
                        Case "Lieferschein"
                            invoiceTableRowType = RowLineType.LieferscheinLine
                            domainCriteriaFound = True
                            finalAssessment = True
                        Case Else
                            domainCriteriaFound = True
                            invoiceTableRowType = RowLineType.NotNeeded
                            finalAssessment = True
                    End Select
                End If

            Case 3
                invoiceTableRowType = RowLineType.NotNeeded
                finalAssessment = True
            Case 7
                invoiceTableRowType = RowLineType.PositionStart
                finalAssessment = True

            Case 4, 5, 6
                invoiceTableRowType = RowLineType.NotNeeded
                finalAssessment = True
            Case Else
                'domain criteria through 
        End Select
        ' Rows with zero cells, eight or more cells, or a single cell outside Artikel and Betrag
        ' end up here.
        If finalAssessment = False Then
            Throw New ReadInvoiceFailedException(My.Resources.General_LineTypeUnknownMessage & tableRow.ToString)
        End If
        Return invoiceTableRowType
    End Function


    ''' <summary>
    ''' Walks the table rows in order. Order, delivery date and shipping rows update running values
    ''' that apply to every later position until they change. Each seven-cell row closes the
    ''' previous item and opens a new one. Follower rows add description text to the open item. The
    ''' last open item is added after the loop.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Dim invoicePositionTable As PDFTable.Table = Nothing

        Dim parsedInvoiceItems As New List(Of ParserInvoiceItem)


        invoicePositionTable = FindInvoicePositionTable()
        If invoicePositionTable Is Nothing Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableWrongMessage)
        End If

        Dim currentInvoiceItem As ParserInvoiceItem = Nothing

        Dim itemPosition As Integer = 0
        ' Positions that appear before any Lieferdatum row get the delivery date found during
        ' Init.
        Dim currentDeliveryDate As Date = _deliveryDate
        Dim currentShippingOrder As String = ""
        Dim currentOrderNo As String = ""
        For Each row In invoicePositionTable.Rows
            Dim lineType As RowLineType = GetLineType(row)
            'gibts immer nur einmal also alle zeilen werden überlesen mit rowstate starten positionen sind die einzig wichtigen

            Select Case lineType
                Case RowLineType.AuftragLine
                    currentOrderNo = row.TableCells.Item("Artikel").CellValue.Replace(":", "") ' just a sample                    
                Case RowLineType.DeliveryDateLine
                    currentDeliveryDate = CDate(row.TableCells.Item("Artikel").CellValue.Replace(":", ""))
                Case RowLineType.LieferscheinLine
                    currentShippingOrder = row.TableCells.Item("Artikel").CellValue.Replace(":", "")
                Case RowLineType.PositionStart

                    If currentInvoiceItem IsNot Nothing Then parsedInvoiceItems.Add(currentInvoiceItem)             'add item and create new one

                    ' The USt cell holds a percentage. For example, USt "19" and Betrag "100" give
                    ' vat 0.19, vatPercent 19, and gross 119.
                    Dim vat As Decimal = CDec(row.TableCells.Item("USt").CellValue) / 100 'steuersatz
                    Dim vatPercent As Decimal = vat * 100 'vatpercent
                    Dim netAmount As Decimal = CDec(row.TableCells.Item("Betrag").CellValue)
                    Dim grossAmount = netAmount * (1 + vat)

                    ' Positions are numbered from 1 in the order their start rows appear.
                    itemPosition += 1

                    currentInvoiceItem = New ParserInvoiceItem(itemPosition, vatPercent, netAmount, grossAmount)
                    Dim tmpArticleNumber As New ArticleNumber(ArticleNumberTypeEnum.VendorNumber)
                    tmpArticleNumber.ArticleNo = row.TableCells.Item("Artikel").CellValue

                    ' The price unit comes from the second unit column. The first unit column is
                    ' not read.
                    Dim priceUnit As String = row.TableCells.Item("Einh_2").CellValue
                    currentInvoiceItem.Quantity = CDec(row.TableCells.Item("Menge").CellValue)
                    currentInvoiceItem.UnitPriceNet = CDec(row.TableCells.Item("Preis").CellValue)
                    currentInvoiceItem.PriceUnit = priceUnit

                    With currentInvoiceItem
                        .ArticleNumbers.Add(tmpArticleNumber)
                        .InvoiceItemStoreNo = _storeNo
                        .DeliveryDate = currentDeliveryDate
                        .ShippingOrderNo = currentShippingOrder
                        .OrderNo = currentOrderNo
                    End With

                ' The first follower row sets the description. Later rows are appended to the
                ' additional description with no separator.
                Case RowLineType.PositionFollower
                    'take just Article here
                    If currentInvoiceItem.ArticleDescription = "" Then
                        currentInvoiceItem.ArticleDescription = row.TableCells.Item("Artikel").ToString
                    Else
                        currentInvoiceItem.AdditionalArticleDescription &=
                            row.TableCells.Item("Artikel").ToString
                    End If


                Case RowLineType.NotNeeded
                    'nothing to do just ignore line
                Case Else
                    ' GetLineType only returns the kinds handled above, so this branch is only
                    ' reached if the enum grows.
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_NoLineTypeMessage, lineType))
            End Select
        Next row
        If currentInvoiceItem IsNot Nothing Then parsedInvoiceItems.Add(currentInvoiceItem)             'add item and create new one
        Return parsedInvoiceItems
    End Function

    ''' <summary>
    ''' Describes the position table for the reader. The description holds two column-header word
    ''' sequences that differ only in whether "%" and "USt" are separate items, four phrase
    ''' sequences, and seven named columns. Any reader exception is rethrown as
    ''' ReadInvoiceFailedException with its message and stack trace.
    ''' </summary>
    Private Function FindInvoicePositionTable() As PDFTable.Table

        Dim tmpInvoicePositionTable As PDFTable.Table = Nothing

        Dim wordList1 As New List(Of String)
        wordList1.Add("Menge")
        wordList1.Add("Einh")
        wordList1.Add("Artikel")
        wordList1.Add("Preis")
        wordList1.Add("Einh")
        wordList1.Add("%")
        wordList1.Add("USt")
        wordList1.Add("Betrag")
        Dim defaultSearchLine As New PDFTable.TableSequenceLine(wordList1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Sequential)
        Dim searchLines As New List(Of PDFTable.TableSequenceLine)
        searchLines.Add(defaultSearchLine)
        Dim defaultTerminationSequence As New PDFTable.TableTerminationSequence(searchLines, False)


        ' Covers a header where "%USt" arrives as a single item.
        Dim wordlist1A As New List(Of String)
        wordlist1A.Add("Menge")
        wordlist1A.Add("Einh")
        wordlist1A.Add("Artikel")
        wordlist1A.Add("Preis")
        wordlist1A.Add("Einh")
        wordlist1A.Add("%USt")
        wordlist1A.Add("Betrag")
        Dim defaultSearchLine1A As New PDFTable.TableSequenceLine(wordlist1A, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Sequential)
        Dim searchLines1A As New List(Of PDFTable.TableSequenceLine)
        searchLines1A.Add(defaultSearchLine1A)
        Dim defaultTerminationSequence1A As New PDFTable.TableTerminationSequence(searchLines1A, False)

        Dim terminationSequences As New List(Of PDFTable.TableTerminationSequence) From {
            defaultTerminationSequence, defaultTerminationSequence1A
        }

        ' These are the same labels FindSumAmounts uses around the totals line: "Sonstige",
        ' "Netto", "USt-Summe" and "Summe".
        Dim wordList As New List(Of String)
        wordList.Add("Waren")
        wordList.Add("Kosten")
        wordList.Add("Sonstige")
        wordList.Add("Summe")
        wordList.Add("Netto")
        wordList.Add("USt-Summe")
        wordList.Add("Summe")
        Dim secondSearchLine As New PDFTable.TableSequenceLine(wordList, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Sequential)
        Dim secondSearchLines As New List(Of PDFTable.TableSequenceLine)
        secondSearchLines.Add(secondSearchLine)
        Dim secondTerminationSequence As New PDFTable.TableTerminationSequence(secondSearchLines, False)

        Dim thirdWordList As New List(Of String)
        thirdWordList.Add("Bitte")
        thirdWordList.Add("ab")
        thirdWordList.Add("sofort")
        thirdWordList.Add("nicht")
        thirdWordList.Add("mehr")
        thirdWordList.Add("auf")
        Dim thirdSearchLine As New PDFTable.TableSequenceLine(thirdWordList, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Sequential)
        Dim thirdSearchLines As New List(Of PDFTable.TableSequenceLine)
        thirdSearchLines.Add(thirdSearchLine)
        Dim thirdTerminationSequence As New PDFTable.TableTerminationSequence(thirdSearchLines, False)

        Dim fourthWordlist As New List(Of String)
        fourthWordlist.Add("Der")
        fourthWordlist.Add("Umwelt")
        fourthWordlist.Add("zuliebe")
        fourthWordlist.Add("haben")
        fourthWordlist.Add("sie")
        fourthWordlist.Add("auch")
        Dim fourthSearchLine As New PDFTable.TableSequenceLine(fourthWordlist, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Sequential)
        Dim fourthSearchLines As New List(Of PDFTable.TableSequenceLine)
        fourthSearchLines.Add(fourthSearchLine)
        Dim fourthTerminationSequence As New PDFTable.TableTerminationSequence(fourthSearchLines, False)

        Dim fifthWordlist As New List(Of String)
        fifthWordlist.Add("Bitte")
        fifthWordlist.Add("bei")
        fifthWordlist.Add("der")
        fifthWordlist.Add("Zahlung")
        Dim fifthSearchLine As New PDFTable.TableSequenceLine(fifthWordlist, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Sequential)
        Dim fifthSearchLines As New List(Of PDFTable.TableSequenceLine)
        fifthSearchLines.Add(fifthSearchLine)
        Dim fifthTerminationSequence As New PDFTable.TableTerminationSequence(fifthSearchLines, False)


        'hier unterpositionen ignorieren und ohne termination sequence parsen
        Dim termSequences As New List(Of PDFTable.TableTerminationSequence)

        ' These four sequences go in the description's third argument, and the two header
        ' sequences go in its second.
        termSequences.Add(fifthTerminationSequence)
        termSequences.Add(fourthTerminationSequence)
        termSequences.Add(thirdTerminationSequence)

        termSequences.Add(secondTerminationSequence)

        ' The column names are the keys GetLineType and GetInvoiceItems use to look up cells, so
        ' renaming a column here requires the same change there. Menge and Artikel accept
        ' numerical values only.
        Dim columnDict As New List(Of PDFTable.TableColumnDescription)
        columnDict.Add(
                   New PDFTable.TableColumnDescription(
                           "Menge",
                           51,
                           89,
                           PDFTable.TableColumnDescription.ColumnValueRequirements.NumericalOnly
                   )
               )
        columnDict.Add(
                   New PDFTable.TableColumnDescription(
                           "Einh_1",
                           90,
                           111,
                           PDFTable.TableColumnDescription.ColumnValueRequirements.Anything
                   )
               )
        columnDict.Add(
                  New PDFTable.TableColumnDescription(
                          "Artikel",
                          110,
                          250,
                          PDFTable.TableColumnDescription.ColumnValueRequirements.NumericalOnly
                  )
              )

        'preis für joe jeweils für palette
        columnDict.Add(
                  New PDFTable.TableColumnDescription(
                          "Preis",
                          250,
                          310,
                          PDFTable.TableColumnDescription.ColumnValueRequirements.Anything
                  )
              )
        'einthält Verpackungseinheit für preis
        columnDict.Add(
                  New PDFTable.TableColumnDescription(
                          "Einh_2",
                          335,
                          362,
                          PDFTable.TableColumnDescription.ColumnValueRequirements.Anything
                  )
              )

        columnDict.Add(
                   New PDFTable.TableColumnDescription(
                           "USt",
                           440,
                           477,
                           PDFTable.TableColumnDescription.ColumnValueRequirements.Anything
                   )
               )
        'betrag = netto
        columnDict.Add(
                   New PDFTable.TableColumnDescription(
                           "Betrag",
                           480,
                           546,
                           PDFTable.TableColumnDescription.ColumnValueRequirements.Anything
                   )
               )

        ' "Positionstabelle" is the description name, followed by the header sequences, the phrase
        ' sequences and the columns.
        Dim invoiceItemTableDescription As New PDFTable.TableDescription(
                "Positionstabelle", terminationSequences, termSequences, columnDict) _
        With {.PageLowerBoundAsTableEndAllowed = True}

        Try
            tmpInvoicePositionTable = CurrentInvoicePDF.GetTable(invoiceItemTableDescription)
        Catch ex As Exception
            Throw _
                New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableNotCorrectMessage & vbNewLine &
                                     ex.Message & vbNewLine & ex.StackTrace)
        End Try


        Return tmpInvoicePositionTable
    End Function



    ''' <summary>
    ''' Returns one position-level sum that holds the three totals from Init and every invoice item,
    ''' passed as ISumItem.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        GetSumAmounts = New List(Of ParserSumAmount)


        Dim parsedLevelItems As New List(Of ISumItem)
        For Each innervoiceItem In InvoiceItems
            parsedLevelItems.Add(innervoiceItem)
        Next

        Dim tmpSum As New ParserSumAmount(EM3Invoice.SumAmountLevels.Position, _netAmount, _vATAmount, _grossAmount, _
                                          parsedLevelItems)

        GetSumAmounts.Add(tmpSum)
    End Function

    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Return _grossAmount
    End Function

    ''' <summary>
    ''' Reads the totals from the line below the last "Summe". Each amount is the first item that
    ''' fits under its label's column. Gross starts at or right of the end of "USt-Summe". VAT lies
    ''' between "Netto" and "USt-Summe", and net lies between "Sonstige" and "Netto", each with 3
    ''' units of slack on the right.
    ''' </summary>
    Private Sub FindSumAmounts()
        Dim lowerRightSum As PDFLine = CurrentInvoicePDF.SearchFirstWordItem("Summe", False, Backward).PDFLine
        Dim RowIndexSumAmount As Integer = lowerRightSum.Index
        Dim PageIndexSumAmount As Integer = lowerRightSum.PDFPage.PageNo - 1
        Dim valueLine As PDFLine = CurrentInvoicePDF.Pages(PageIndexSumAmount).Lines(RowIndexSumAmount + 1)

        Dim vatSumLeftItem As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("USt-Summe", False, Backward)
        ' A label is rejected when it is absent, or when it is both on a different page and its
        ' Index differs from the Summe line's index.
        If vatSumLeftItem Is Nothing OrElse (vatSumLeftItem.PDFLine.PDFPage IsNot lowerRightSum.PDFPage AndAlso vatSumLeftItem.Index <> RowIndexSumAmount) _
            Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        End If
        Dim netSumLeftItem As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Netto", False, Backward)
        If netSumLeftItem Is Nothing OrElse (netSumLeftItem.PDFLine.PDFPage IsNot lowerRightSum.PDFPage AndAlso netSumLeftItem.Index <> RowIndexSumAmount) _
        Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        End If

        Dim grossSumLeftItem As PDFLineItem = CurrentInvoicePDF.SearchFirstWordItem("Sonstige", False, Backward)
        If grossSumLeftItem Is Nothing OrElse (grossSumLeftItem.PDFLine.PDFPage IsNot lowerRightSum.PDFPage AndAlso grossSumLeftItem.Index <> RowIndexSumAmount) _
          Then
            Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceItemsTableStructureWrongMessage)
        End If

        Dim currentGrossAmount As Decimal = 0
        For Each item In valueLine.Items
            If item.Left >= vatSumLeftItem.RightBound Then
                currentGrossAmount = CDec(item.Text)
                Exit For
            End If
        Next

        Dim currentVatAmount As Decimal = 0
        For Each item In valueLine.Items
            ' For example, if Netto ends at 380 and USt-Summe at 460, an item from 390 to 458 is
            ' the VAT and an item starting at 470 is the gross. CDec parses each value with the
            ' current culture.
            If item.Left >= netSumLeftItem.RightBound AndAlso item.RightBound <= vatSumLeftItem.RightBound + 3 Then
                currentVatAmount = CDec(item.Text)
                Exit For
            End If
        Next

        Dim currentNetAmount As Decimal = 0
        For Each item In valueLine.Items
            If item.Left >= grossSumLeftItem.RightBound AndAlso item.RightBound <= netSumLeftItem.RightBound + 3 Then
                currentNetAmount = CDec(item.Text)
                Exit For
            End If
        Next

        _grossAmount = currentGrossAmount
        _vATAmount = currentVatAmount
        _netAmount = currentNetAmount
    End Sub

End Class
