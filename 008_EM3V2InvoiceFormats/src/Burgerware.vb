' Reads one sender's PDF invoices: it recognises the layout, then pulls header data, addresses,
' line items, VAT rate, performance period and totals out of positioned text items. Init runs
' first and caches the page count, the VAT percent and the anchor item holding the invoice-number
' label, and most later methods measure their position from that anchor. Some methods also fill
' fields that other methods read later. GetHeadInformation sets the voucher type that
' GetTotalGrossAmount checks, and GetBillingAddresses fills the list that GetDeliveryAddresses
' returns, so those pairs only work when called in that order.
Imports System.Text.RegularExpressions
Imports PDFReader = Ixnovia.Formats.PDF.Reader

Public Class Burgerware
    Inherits PdfParser
    ''' <summary>
    ''' Set in Init and used as "last page index + 1" by the methods that read the final page.
    ''' </summary>
    Dim _invoicePDF_PagesCount As Integer = 0
    ''' <summary>
    ''' Filled only by GetBillingAddresses; the delivery list below is filled in the same call.
    ''' </summary>
    Dim _billingAddresslist As List(Of ParserAddress) = Nothing
    Dim _deliveryAddressList As List(Of ParserAddress) = Nothing
    ''' <summary>
    ''' Declared as Nothing, so it starts at 0 until Init stores the rate read by GetVATPercent.
    ''' </summary>
    Dim _vATPercent As Decimal = Nothing
    ''' <summary>
    ''' Anchor item for the invoice-number label on page 0; its bounds and line index mark where the
    ''' header region and address block end.
    ''' </summary>
    Dim _invoiceNoItem As PDFReader.PDFLineItem = Nothing
    ''' <summary>
    ''' Stays None until GetHeadInformation finds the invoice keyword; GetTotalGrossAmount only
    ''' rejects negative totals once it is Invoice.
    ''' </summary>
    Dim _voucherTypeID As Base.VoucherTypeEnum = Base.VoucherTypeEnum.None
    Dim _invoiceDate As Date = Nothing

    Dim _currentFileName As String = ""

    ''' <summary>
    ''' Cached page 0, used by the sender-address lookup of the VAT ID.
    ''' </summary>
    Dim _firstPage As PDFReader.PDFPage = Nothing

    Friend ReadOnly Property FirstPage As PDFReader.PDFPage
        Get
            Return _firstPage
        End Get
    End Property

    ''' <summary>
    ''' Shorthand for the search direction passed to SearchFirstWordItem when the VAT ID label is
    ''' looked up.
    ''' </summary>
    Friend ReadOnly Property Backward As PDFReader.PDFReader.SearchDirection = PDFReader.PDFReader.SearchDirection.Backward

    Protected Overrides Sub Init(currentFileName As String, currentPDF As PDFReader.PDF)
        ' The base Init must run first because CurrentInvoicePDF is read right after it.
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        _firstPage = Me.CurrentInvoicePDF.Pages(0)
        ' Must be set before GetVATPercent runs, because that method indexes the last page through
        ' this count.
        _invoicePDF_PagesCount = Me.CurrentInvoicePDF.Pages.Count
        _vATPercent = GetVATPercent()
        ' Throws if none of the three labels is on page 0, so a document without an invoice number
        ' fails at Init rather than in later steps.
        _invoiceNoItem = GetInvoiceNoItem()
    End Sub

    Protected Overrides ReadOnly Property InvoiceTypeName() As String
        Get
            Return "Burgerware"
        End Get
    End Property

    ''' <summary>
    ''' Fixed identifier for this invoice format, returned unchanged on every call.
    ''' </summary>
    Protected Overrides ReadOnly Property InvoiceTypeId() As Integer
        Get
            Return 4
        End Get
    End Property

    Protected Overrides ReadOnly Property Mappings() As List(Of Base.EM3MappingType)
        Get
            ' Casts integer codes to EM3MappingType; their meaning lies in that enum. A new list
            ' is built on each Get.
            Return New List(Of Base.EM3MappingType) From {
                CType(100, Base.EM3MappingType),
                CType(109, Base.EM3MappingType),
                CType(105, Base.EM3MappingType),
                CType(103, Base.EM3MappingType),
                CType(102, Base.EM3MappingType),
                CType(101, Base.EM3MappingType),
                CType(104, Base.EM3MappingType),
                CType(405, Base.EM3MappingType),
                CType(401, Base.EM3MappingType),
                CType(406, Base.EM3MappingType),
                CType(402, Base.EM3MappingType),
                CType(305, Base.EM3MappingType),
                CType(301, Base.EM3MappingType),
                CType(304, Base.EM3MappingType),
                CType(306, Base.EM3MappingType),
                CType(302, Base.EM3MappingType),
                CType(308, Base.EM3MappingType),
                CType(801, Base.EM3MappingType),
                CType(803, Base.EM3MappingType),
                CType(800, Base.EM3MappingType),
                CType(708, Base.EM3MappingType),
                CType(701, Base.EM3MappingType),
                CType(710, Base.EM3MappingType),
                CType(709, Base.EM3MappingType),
                CType(715, Base.EM3MappingType),
                CType(714, Base.EM3MappingType),
                CType(712, Base.EM3MappingType)}
        End Get
    End Property

    ''' <summary>
    ''' Recognition test. Returns True only when the first text line of page 0 has at least two
    ''' items and its first item, trimmed and lowercased, equals the sender name. For example "
    ''' BurgerWare " matches.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As PDFReader.PDF) As Boolean
        Try
            ' Pages(0) or Lines(0) may not exist; the Catch below turns that exception into False.
            Dim fistFewLinesItems As List(Of PDFReader.PDFLineItem) = parsedPDF.Pages(0).Lines(0).Items

            ' first check if there are enough items
            If fistFewLinesItems Is Nothing OrElse fistFewLinesItems.Count < 2 Then
                Return False
            End If

            ' look if the sender name is in the first slot
            If Not fistFewLinesItems.Item(0).Text.Trim.ToLower = "burgerware" Then
                Return False
            End If
        Catch ex As Exception
            ' something went wrong, so it is not an invoice
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Tries three label spellings in a fixed order and keeps the first hit on page 0. A label that
    ''' appears earlier in this order wins even if another spelling is also present.
    ''' </summary>
    Private Function GetInvoiceNoItem() As PDFReader.PDFLineItem
        Dim currentInvoiceNo As PDFReader.PDFLineItem = Nothing
        currentInvoiceNo = Me.CurrentInvoicePDF.Pages(0).SearchFirstWordItem("RG-Nr.")
        If currentInvoiceNo Is Nothing Then
            currentInvoiceNo = Me.CurrentInvoicePDF.Pages(0).SearchFirstWordItem("Rechnungsnummer:")
        End If

        If currentInvoiceNo Is Nothing Then
            currentInvoiceNo = Me.CurrentInvoicePDF.Pages(0).SearchFirstWordItem("Rechnungs-Nr.:")
        End If

        If currentInvoiceNo Is Nothing Then
            Throw New Base.ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        End If

        Return currentInvoiceNo
    End Function

    ''' <summary>
    ''' Builds the header from number, date, currency and voucher type, then attaches a store number
    ''' if one is found. Every missing mandatory part throws ReadInvoiceFailedException.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim currencyID As Base.CurrencyEnum
        Dim invoiceNo As String = ""
        Dim headInfo As HeadInformation = Nothing

        ' Belegnummer
        Dim invoiceNoList = Me.CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsRight(Of String)(_invoiceNoItem.Text)
        ' Exactly one value must sit right of the label. Zero or several values are both treated
        ' as "not found".
        If invoiceNoList Is Nothing OrElse invoiceNoList.Count <> 1 Then Throw New Base.ReadInvoiceFailedException(My.Resources.General_InvoiceNoNotFoundMessage)
        invoiceNo = CStr(invoiceNoList(0))

        ' Datum
        Dim invDateList = Me.CurrentInvoicePDF.Pages(0).GetNextPDFLineItemsBelow(Of Date)(invoiceNoList(0))
        If invDateList Is Nothing OrElse invDateList.Count = 0 Then Throw New Base.ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)
        _invoiceDate = invDateList(0)

        ' Währung
        Dim currenciesList = Me.CurrentInvoicePDF.Pages.Last.GetNextPDFLineItemsRight(Of String)("Gesamtbetrag")
        If currenciesList Is Nothing OrElse currenciesList.Count = 0 Then Throw New Base.ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)

        Dim cur As String = String.Empty
        cur = Right(currenciesList.Item(currenciesList.Count - 1), 3)
        ' Only EUR is accepted. Any other code, including an amount without a currency suffix,
        ' throws.
        If cur = "EUR" Then
            currencyID = Base.CurrencyEnum.EUR
        Else
            Throw New Base.ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)
        End If

        ' get DocumentType
        ' Hole Verticale Items mit DocType und so



        ' verticalItems soll alle Items links der RG-Nr. enthalten.
        ' Da Doctype vertikal gedruckt ist, nehme ich die Items ab der Zeile der RG-Nr.
        Dim VerticalListOFL = CurrentInvoicePDF.Pages(0).AllItems.Where(Function(CurrentItem As PDFReader.PDFLineItem)
                                                                           Return (CurrentItem.RightBound < _invoiceNoItem.LeftBound) _
                                                                              AndAlso Not (CurrentItem.PDFLine.Index < _invoiceNoItem.PDFLine.Index)
                                                                       End Function).OrderBy(Function(CurrentItem As PDFReader.PDFLineItem)
                                                                                                 Return CurrentItem.PDFLine.Index
                                                                                             End Function).ThenBy(Function(CurrentItem As PDFReader.PDFLineItem)
                                                                                                                      Return CurrentItem.Index
                                                                                                                  End Function).ToList

        If VerticalListOFL Is Nothing OrElse VerticalListOFL.Count = 0 Then Throw New Base.ReadInvoiceFailedException(My.Resources.Burgerware_NoInformationForInvoiceID)

        Dim verticalItems As List(Of PDFReader.PDFLineItem) = VerticalListOFL
        ' Case-insensitive match on "rechnung" with or without a colon. Any hit makes this an
        ' invoice; no hit throws.
        Dim invoiceTypeVerticalList = verticalItems.FindAll(Function(currentItem As PDFReader.PDFLineItem)
                                                                Return currentItem.Text.ToLower.Trim = "rechnung" Or
                                                                        currentItem.Text.ToLower.Trim = "rechnung:"
                                                            End Function).ToList

        If invoiceTypeVerticalList Is Nothing OrElse invoiceTypeVerticalList.Count = 0 Then Throw New Base.ReadInvoiceFailedException(My.Resources.Burgerware_NoInformationForInvoiceID)
        _voucherTypeID = Base.VoucherTypeEnum.Invoice

        headInfo = New HeadInformation(invoiceNo,
                                               _invoiceDate,
                                               currencyID,
                                               _voucherTypeID)
        ' Set once the last-page search has passed the "Endbetrag:" line, so only lines from there
        ' on can supply the store number.
        Dim myLastLine As Boolean = False
        Dim myStoreID As String = ""
        ' First pass over page 0. A line containing "#" or "Store" yields its first run of digits.
        ' The loop stops at the first such number, or at the first line below the invoice-number
        ' line that has neither marker. For example "Store #1234" gives "1234", but "Store 2
        ' #1234" gives "2".
        For Each currentLine In Me.CurrentInvoicePDF.Pages(0).Lines
            If currentLine.AllItemsTextToString.Contains("#") Or currentLine.AllItemsTextToString.Contains("Store") Then
                Dim regexObj As New Regex("[0-9]{1,}")
                Dim matchResults As Match = regexObj.Match(currentLine.AllItemsTextToString)

                If matchResults.Success = True Then
                    myStoreID = matchResults.Value
                    Exit For
                End If
            ElseIf currentLine.Index > _invoiceNoItem.PDFLine.Index Then
                Exit For
            End If
        Next
        ' Fallback: look on the last page, but only at marker lines at or after the "Endbetrag:"
        ' line, which sets myLastLine for the rest of the loop.
        If myStoreID = "" Then
            For Each currentLine In Me.CurrentInvoicePDF.Pages(_invoicePDF_PagesCount - 1).Lines
                If currentLine.AllItemsTextToString.Contains("Endbetrag:") Then
                    myLastLine = True
                End If
                If (currentLine.AllItemsTextToString.Contains("#") Or currentLine.AllItemsTextToString.Contains("Store")) And myLastLine = True Then
                    Dim regexObj As New Regex("[0-9]{1,}")
                    Dim matchResults As Match = regexObj.Match(currentLine.AllItemsTextToString)

                    If matchResults.Success = True Then
                        myStoreID = matchResults.Value
                        Exit For
                    End If
                End If
            Next
        End If
        ' StoreNo stays at whatever HeadInformation sets when no number was found.
        If myStoreID <> "" Then
            headInfo.StoreNo = myStoreID.Trim
        End If

        Return headInfo
    End Function

    ''' <summary>
    ''' Reads the receiver block from the page-0 lines above the invoice-number label. The same
    ''' values become both the billing and the delivery address, and the delivery list is stored for
    ''' GetDeliveryAddresses.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)

        Dim streetAndNoLine As String = ""
        Dim addressLine As String = ""
        Dim postCodeCity As String = ""
        Dim city As String = ""

        ' Receiver
        Dim addressLinesList = Me.CurrentInvoicePDF.Pages(0).Lines.
                                                                Where(Function(CurrentLine As PDFReader.PDFLine)
                                                                          Return (CurrentLine.Index < _invoiceNoItem.PDFLine.Index)
                                                                      End Function).ToList
        ' No lines above the label means the address block is missing; this throws instead of
        ' returning empty addresses.
        If addressLinesList Is Nothing OrElse addressLinesList.Count = 0 Then Throw New Base.ReadInvoiceFailedException(My.Resources.Burgerware_NoAddressLinesFoundMessage)

        'postalCode
        Dim myRegex As New Regex("^(DE|D|AU|A|CH)?[ \-]?[0-9]{4,5}[ ][A-ZÄÖÜa-zäöü]")

        For Each currentLine In addressLinesList
            ' Skips the sender's own company line so it is not taken as the first address line.
            If currentLine.ToString.Contains("BURGERWARE GmbH") Then Continue For
            ' The first kept line becomes streetAndNoLine. Scanning then continues until a line
            ' matches the postal pattern.
            If streetAndNoLine = "" Then
                streetAndNoLine = currentLine.ToString
            Else
                If myRegex.Match(currentLine.ToString).Success Then
                    postCodeCity = currentLine.ToString

                    ' Stadt hinter dem Leerzeichen nach der PLZ
                    If InStr(postCodeCity, " ") > 4 Then ' DE-65589 Hintertiefenbach o. älter HR D-65589 Hinterthiefenbach o. CH A-6379 Kitzbühel
                        city = Mid(postCodeCity, InStr(postCodeCity, " "), postCodeCity.Length).Trim
                    Else
                        city = Mid(postCodeCity, InStr(4, postCodeCity, " "), postCodeCity.Length).Trim
                    End If

                    ' Stadt aus PLZ/Stadt entfernen
                    postCodeCity = postCodeCity.Replace(city, "").Trim
                    addressLine = addressLinesList.Item(currentLine.Index - 1).ToString
                    Exit For
                End If
            End If
        Next

        ' Rechnungsadresse
        Dim billingAddress As New ParserAddress(Base.AddressTypeEnum.CustomerAddress, streetAndNoLine, postCodeCity, city, "", "") With {.Address = addressLine}

        ' Empfänger Adresse 
        Dim deliveryAddress As New ParserAddress(Base.AddressTypeEnum.RecipientAddress, streetAndNoLine, postCodeCity, city, "", "") With {.Address = addressLine}

        Me._billingAddresslist = New List(Of ParserAddress) From {
            billingAddress}

        Me._deliveryAddressList = New List(Of ParserAddress) From {
            deliveryAddress}

        Return Me._billingAddresslist
    End Function

    ''' <summary>
    ''' Splits the first text line of page 0 on hyphens, read as "name - street - postcode city".
    ''' Then it adds the VAT ID found right of the "USt.-IdNr.:" label, searched backward.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As PDFReader.PDF) As List(Of ParserAddress)
        Dim streetAndNoLine As String = ""
        Dim addressLine As String = ""
        Dim postCode As String = ""
        Dim city As String = ""
        Dim UstID As String = ""

        Dim astring = currentInvoicePDF.Pages(0).Lines.Item(0).ToString

        'city
        city = Mid(astring, InStrRev(astring, "-") + 1, astring.Length).Trim

        'postCode
        postCode = Left(city, InStr(city, " ") - 1)

        city = Replace(city, postCode, "").Trim

        ' get street and NO
        astring = Left(astring, InStrRev(astring, "-") - 1).Trim
        ' get address
        addressLine = Mid(astring, InStrRev(astring, "-") + 1, astring.Length).Trim
        ' The text before the first hyphen, "Sender", is stored as streetAndNoLine. Hyphens inside
        ' a name or street shift every segment.
        astring = Left(astring, InStr(astring, "-") - 1).Trim ' Address
        streetAndNoLine = astring ' Straße und NR

        Dim UrIDCItem As PDFReader.PDFLineItem = FirstPage.SearchFirstWordItem("USt.-IdNr.:", False, Backward)
        If UrIDCItem IsNot Nothing Then
            ' All items right of the label are joined and their spaces removed, so "DE 123 456
            ' 789" becomes "DE123456789". Without the label the VAT ID stays empty.
            Dim myList = FirstPage.GetNextPDFLineItemsRight(UrIDCItem.Text)
            For Each work In myList
                UstID = UstID & work.Text
            Next
            UstID = UstID.Replace(" ", "")
        End If


        Dim senderAddress As New ParserAddress(Base.AddressTypeEnum.VendeeAddress, streetAndNoLine, postCode, city, "", UstID) With {.Address = addressLine}

        Return New List(Of ParserAddress) From {senderAddress}

    End Function

    ''' <summary>
    ''' Describes the position table by fixed x ranges and keyword sequences, lets the reader
    ''' extract it, then folds rows into items. A row with a "#" cell starts a new item, and the
    ''' previous one is saved when the next starts or after the loop.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        ' The table starts at a line beginning with "#" or "Position" (the header row).
        Dim posVerticalColumn = New List(Of String) From {"#", "Position"}
        Dim startTableSequenceLine = New PDFReader.PDFTable.TableSequenceLine(posVerticalColumn, PDFReader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWithElement)
        Dim startTableSequence = New PDFReader.PDFTable.TableTerminationSequence(New List(Of PDFReader.PDFTable.TableSequenceLine) From {startTableSequenceLine}, False)
        Dim startTableSequenceList = New List(Of PDFReader.PDFTable.TableTerminationSequence) From {startTableSequence}

        Dim tbsl_A = New List(Of String) From {"zzgl. 19% USt."}
        Dim tbsl_A_UST = New PDFReader.PDFTable.TableSequenceLine(tbsl_A, PDFReader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWithElement)
        Dim tbsl_B = New List(Of String) From {"Summe"}
        Dim tbsl_B_SUM = New PDFReader.PDFTable.TableSequenceLine(tbsl_B, PDFReader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.BeginsWithElement)
        ' The table ends where a line beginning with "Summe" is followed by one beginning with
        ' "zzgl. 19% USt.". Otherwise PageLowerBoundAsTableEndAllowed lets it end at a page's
        ' lower bound.
        Dim List1 As List(Of PDFReader.PDFTable.TableSequenceLine) = {tbsl_B_SUM, tbsl_A_UST}.ToList
        Dim ends_AND_Sum = New PDFReader.PDFTable.TableTerminationSequence(List1, False)
        Dim ends_AND_SumLIST As New List(Of PDFReader.PDFTable.TableTerminationSequence) From {ends_AND_Sum}

        'Create an instance of TableDescription
        Dim tableDescriptionItems = New PDFReader.PDFTable.TableDescription("RgPos", startTableSequenceList, ends_AND_SumLIST,
                                                                            New List(Of PDFReader.PDFTable.TableColumnDescription) From {
                                                                            New PDFReader.PDFTable.TableColumnDescription("#", 72, 99.91D,
                                                                                                                        PDFReader.PDFTable.TableColumnDescription.ColumnValueRequirements.MustContainNotNumericals),
                                                                            New PDFReader.PDFTable.TableColumnDescription("Position", 100.91D, 364,
                                                                                                                        PDFReader.PDFTable.TableColumnDescription.ColumnValueRequirements.NumericalsOnly),
                                                                            New PDFReader.PDFTable.TableColumnDescription("Menge", 365, 400.01D,
                                                                                                                        PDFReader.PDFTable.TableColumnDescription.ColumnValueRequirements.MustContainNotNumericals),
                                                                            New PDFReader.PDFTable.TableColumnDescription("Einheit", 401.01D, 484,
                                                                                                                        PDFReader.PDFTable.TableColumnDescription.ColumnValueRequirements.MustContainNotNumericals),
                                                                            New PDFReader.PDFTable.TableColumnDescription("Preis", 484.1D, 519,
                                                                                                                        PDFReader.PDFTable.TableColumnDescription.ColumnValueRequirements.MustContainNotNumericals)
                                                                            }) With {.PageLowerBoundAsTableEndAllowed = True}

        Dim currentTable As PDFReader.PDFTable.Table = Nothing
        ' Any error from GetTable leaves currentTable as Nothing, which is turned into
        ' ConvertInvoiceFailedException just below.
        Try
            currentTable = Me.CurrentInvoicePDF.GetTable(tableDescriptionItems)
        Catch ex As Exception
        End Try

        Dim ParserInvoiceItems As New List(Of ParserInvoiceItem)

        Dim articleNo As Integer = 0
        Dim articleUnitPrice As Decimal = 0
        Dim articleUnitPriceGross As Decimal = 0
        Dim articleDescription As String = ""
        Dim quantity As Decimal = Nothing

        If currentTable Is Nothing Then Throw New Base.ConvertInvoiceFailedException(My.Resources.Burgerware_InvoiceItemsTableNotFilledMessage)
        For Each currentRow In currentTable.Rows

            ' Rows without a "#" cell are ignored entirely.
            If Not currentRow.TableCells.Item("#") Is Nothing Then
                ' An articleNo of 0 means nothing is pending. A row whose "#" text has no digits
                ' converts to 0 and is never saved on its own.
                If Not articleNo = 0 Then
                    ' neue Rechnungsposition (Zeile)
                    ' alte Rechnungsposition speichern 
                    Dim invoiceItem As New ParserInvoiceItem(articleNo, _vATPercent, articleUnitPrice, articleUnitPriceGross, True) With {.ArticleDescription = articleDescription,
                                                                                                                                      .Quantity = quantity}
                    ParserInvoiceItems.Add(invoiceItem)
                    articleNo = 0
                    quantity = Nothing
                    articleDescription = ""
                End If
                ' StrToNum returns digit text, which is converted implicitly to the Integer field.
                articleNo = StrToNum(currentRow.TableCells.Item("#").ToString)

                If Not currentRow.TableCells.Item("Position") Is Nothing Then
                    articleDescription = currentRow.TableCells.Item("Position").ToString
                End If
                ' A price cell with no digits, dots or commas yields 0. Otherwise the filtered
                ' text is converted to Decimal with the current culture's separators.
                If Not StrToNum(currentRow.TableCells.Item("Preis").ToString) = "" Then
                    articleUnitPrice = StrToNum(currentRow.TableCells.Item("Preis").ToString)
                Else
                    articleUnitPrice = 0
                End If


                ' Gross price is net times (1 + rate/100). With 10.00 net and 19% this gives
                ' 11.90. With no rate found it equals the net price.
                articleUnitPriceGross = articleUnitPrice + (articleUnitPrice * (_vATPercent / 100))

                If Not currentRow.TableCells.Item("Menge") Is Nothing Then
                    ' Converts a decimal comma to a dot and parses invariantly, so "2,5" becomes
                    ' 2.5. A quantity with a thousands dot would not parse this way.
                    quantity = Decimal.Parse(currentRow.TableCells.Item("Menge").ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
                End If

            End If
        Next

        ' Saves the final pending item, which no following "#" row closes.
        If Not articleNo = 0 Then
            ' letzte Rechnungsposition speichern 
            Dim invoiceItem As New ParserInvoiceItem(articleNo, _vATPercent, articleUnitPrice, articleUnitPriceGross, True) With {.ArticleDescription = articleDescription,
                                                                                                                              .Quantity = quantity}
            ParserInvoiceItems.Add(invoiceItem)
        End If

        Return ParserInvoiceItems
    End Function

    ''' <summary>
    ''' Keeps only the characters 0–9, "." and "," in their original order, so "EUR 12,50" returns
    ''' "12,50" and text without them returns "".
    ''' </summary>
    Friend Function StrToNum(derText As String) As String
        Dim myString As String = ""
        For x = 0 To derText.Length - 1
            If derText(x) Like "[0-9.,]" Then
                myString += derText(x)
            End If
        Next
        Return myString
    End Function

    ''' <summary>
    ''' Reads "Leistungszeitraum:" lines on the last page and turns each into a month range. A
    ''' second such line throws, and a page without one returns an empty list.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim lineItemsList As List(Of PDFReader.PDFLineItem) = Me.CurrentInvoicePDF.Pages.Last.AllItems
        Dim DateString As String = ""

        Dim performancePeriods As New List(Of PerformancePeriod)
        For Each work In Me.CurrentInvoicePDF.Pages(_invoicePDF_PagesCount - 1).Lines
            If work.ToString.Contains("Leistungszeitraum:") Then
                Dim monthStart As Date
                Dim monthEND As Date
                ' Accepts month 00–19 and year 2000–2199 in the form MM/YYYY anywhere in the text.
                ' Actual date validity is left to Convert.ToDateTime.
                Dim myRegex As New Regex("[0-1][0-9][/][2][0-1][0-9]{2}")
                If DateString = "" Then
                    DateString = work.ToString
                    DateString = Trim(Replace(DateString, "Leistungszeitraum:", ""))
                    ' For "MM1-MM2/YYYY" the split gives two parts: the end "MM2/YYYY" is parsed,
                    ' and the start becomes "MM1/YYYY" using the end's year. A single part makes
                    ' start and end month the same.
                    Dim resultsList As List(Of String) = Split(DateString, "-").ToList

                    DateString = resultsList.Last

                    If myRegex.Match(DateString).Success Then
                        Dim endDate As Date = Convert.ToDateTime(DateString)
                        Dim year As Integer = endDate.Year
                        If resultsList.Count = 2 Then
                            monthStart = Convert.ToDateTime(resultsList.First & "/" & year.ToString)
                        Else
                            monthStart = endDate
                        End If

                        ' Adding a month and subtracting a day gives the month's last day,
                        ' provided the parsed end date falls on the 1st.
                        monthEND = endDate.AddMonths(1).AddDays(-1)

                        Dim Period As New PerformancePeriod(monthStart, monthEND)
                        performancePeriods.Add(Period)
                    Else
                        Throw New Base.ConvertInvoiceFailedException(My.Resources.Burgerware_PerformancePeriodInvalidMessage & DateString)
                    End If
                Else
                    ' DateString is only filled by the first matching line, so any later
                    ' "Leistungszeitraum:" line lands here.
                    Throw New Base.ConvertInvoiceFailedException(My.Resources.Burgerware_PerformancePeriodMultipleMessage)
                End If
            End If
        Next

        Return performancePeriods
    End Function

    ''' <summary>
    ''' Builds one total-level sum from three last-page values: "Gesamtbetrag" as gross, "Summe" as
    ''' net and "USt." as VAT amount. It attaches all invoice items as sum items.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim sumAmountsList As New List(Of ParserSumAmount)
        Dim sumAmount As ParserSumAmount

        Dim totalNetAmount As Decimal = Nothing
        Dim vatAmount As Decimal = Nothing
        Dim totalGrossAmount As Decimal = Nothing
        Dim GrossAmountString As String = ""

        Dim items As List(Of ISumItem)

        Dim grossAmountList = Me.CurrentInvoicePDF.Pages(_invoicePDF_PagesCount - 1).GetNextPDFLineItemsRight(Of String)("Gesamtbetrag")
        If grossAmountList Is Nothing OrElse grossAmountList.Count = 0 Then Throw New Base.ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)
        ' German number to Val input. Dots are removed and the comma becomes a dot, so "1.234,56"
        ' becomes 1234.56. Val stops at the first non-numeric character and returns 0 for text
        ' without a leading number.
        GrossAmountString = grossAmountList(0).ToString.Replace(".", "")
        totalGrossAmount = Val(Replace(GrossAmountString, ",", "."))

        'Netto
        grossAmountList = Me.CurrentInvoicePDF.Pages(_invoicePDF_PagesCount - 1).GetNextPDFLineItemsRight(Of String)("Summe")
        If grossAmountList Is Nothing OrElse grossAmountList.Count = 0 Then Throw New Base.ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)
        GrossAmountString = grossAmountList(0).ToString.Replace(".", "")
        totalNetAmount = Val(Replace(GrossAmountString, ",", "."))

        grossAmountList = Me.CurrentInvoicePDF.Pages(_invoicePDF_PagesCount - 1).GetNextPDFLineItemsRight(Of String)("USt.")
        If grossAmountList Is Nothing OrElse grossAmountList.Count = 0 Then Throw New Base.ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)
        GrossAmountString = grossAmountList(0).ToString.Replace(".", "")
        vatAmount = Val(Replace(GrossAmountString, ",", "."))

        items = New List(Of ISumItem)
        ' Reads InvoiceItems, which this class does not define, so the item rows must already be
        ' available when sums are built.
        For Each item In Me.InvoiceItems
            items.Add(item)
        Next

        sumAmount = New ParserSumAmount(Base.EM3Invoice.SumAmountLevels.SumUpTo_Tax_level_Total,
                                        totalNetAmount,
                                        vatAmount,
                                        totalGrossAmount,
                                        items)
        sumAmountsList.Add(sumAmount)

        Return sumAmountsList
    End Function

    ''' <summary>
    ''' Scans the last page for lines like "zzgl. *% USt.*" and returns the rate. It returns 0 when
    ''' no line matches and throws if a second line matches.
    ''' </summary>
    Public Function GetVATPercent() As Decimal
        Dim vatPercent As Decimal = 0D
        For Each currentLine In Me.CurrentInvoicePDF.Pages(_invoicePDF_PagesCount - 1).Lines
            If currentLine.ToString Like "zzgl. *% USt.*" Then
                If vatPercent = 0D Then
                    Dim work = currentLine.ToString.Trim
                    ' Takes the 7 characters after "zzgl.". For "zzgl. 19% USt." these are " 19%
                    ' US", and Val reads 19, stopping at "%". For "zzgl. 7,5% USt." the comma
                    ' becomes a dot and gives 7.5. A line ending within 7 characters of the label
                    ' makes Substring throw.
                    Dim strVAT As String = work.Substring(work.IndexOf("zzgl.") + 5, 7).Trim
                    vatPercent = Val(Replace(strVAT, ",", "."))
                Else
                    Throw New Base.ReadInvoiceFailedException(My.Resources.Burgerware_VatRateMultipleMessage)
                End If
            End If
        Next
        Return vatPercent
    End Function

    ''' <summary>
    ''' Reads the amount right of "Endbetrag:" on the last page, using the same dot/comma conversion
    ''' as the sum amounts.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Dim grossAmountList = Me.CurrentInvoicePDF.Pages(_invoicePDF_PagesCount - 1).GetNextPDFLineItemsRight(Of String)("Endbetrag:")
        If grossAmountList Is Nothing OrElse grossAmountList.Count = 0 Then Throw New Base.ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)
        Dim totalgrossamount As Decimal = Val(grossAmountList(0).Replace(".", "").Replace(",", "."))
        ' For example "-12,00" yields -12 and throws, but only after GetHeadInformation has set
        ' the voucher type to Invoice.
        If _voucherTypeID = Base.VoucherTypeEnum.Invoice And Math.Sign(totalgrossamount) = -1 Then Throw New Base.ReadInvoiceFailedException(My.Resources.Burgerware_InvoiceIsNegativeMessage)

        Return totalgrossamount
    End Function

    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim voucherFiles As New List(Of VoucherFile)
        ' Both entries carry the same bare file name without directory: one typed as image file,
        ' one as PDF.
        voucherFiles.Add(New VoucherFile(Base.EM3Invoice.VoucherFileTypes.ImageFile, System.IO.Path.GetFileName(_currentFileName)))
        Dim pdfVoucherFile As VoucherFile = New VoucherFile(Base.EM3Invoice.VoucherFileTypes.PDF, System.IO.Path.GetFileName(_currentFileName))
        voucherFiles.Add(pdfVoucherFile)
        Return voucherFiles
    End Function

    ''' <summary>
    ''' Returns Nothing until GetBillingAddresses has run, since that method builds this list.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Return Me._deliveryAddressList
    End Function
End Class
