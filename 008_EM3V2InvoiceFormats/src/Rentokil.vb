' Parses one sender's PDF invoices into EM3 invoice data by finding labelled text and a positions
' table in the page layout. Init must run first: it caches the first and last page, takes the left
' edge of the invoice-date label on the first page as a column boundary, and extracts the
' positions table. It then turns that table into invoice items and delivery addresses, so later
' overrides read this stored state instead of parsing again. Head data, sender, billing address
' and totals are found by searching for German labels and taking the items to their right, and
' failed lookups raise ReadInvoiceFailedException with a resource message.
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice
Imports Ixnovia.Formats.PDF.Reader

Partial Public Class Rentokil
    Inherits PdfParser

#Region "Instance variables"

    ''' <summary>
    ''' Kept so GetVoucherFiles can name the voucher files; only the file name part is used, not the
    ''' directory.
    ''' </summary>
    Private _currentFileName As String = ""
    ''' <summary>
    ''' Set once in Init; the invoice number, billing address, sender line, voucher type and
    ''' vertical separator are all read from this page.
    ''' </summary>
    Private _firstPage As PDFPage = Nothing
    ''' <summary>
    ''' Set once in Init; the totals, payment condition and company-seat lookups search this page,
    ''' mostly backward from its end.
    ''' </summary>
    Private _lastPage As PDFPage = Nothing
    ''' <summary>
    ''' Positions table built by GetItemsTable during Init; GetAdressesAndPositions walks its rows,
    ''' so it must be filled before that call.
    ''' </summary>
    Private _itemsTable As PDFTable.Table = Nothing
    ''' <summary>
    ''' Left bound of the invoice-date label on the first page; items to its left count as address
    ''' text and items at or to its right as header text.
    ''' </summary>
    Private _verticalSeparator As Decimal = 0
    ''' <summary>
    ''' Shortcuts so the search calls below can pass the direction without the long enum path.
    ''' </summary>
    Friend ReadOnly Property Backward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Backward
    Friend ReadOnly Property Forward As Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection = Ixnovia.Formats.PDF.Reader.PDFReader.SearchDirection.Forward
    Protected Overrides ReadOnly Property InvoiceTypeName As String = "Rentokil"
    Protected Overrides ReadOnly Property InvoiceTypeId As Integer = 18

#End Region

#Region "Private properties"

    ''' <summary>
    ''' Row kinds of the positions table, chosen by cell count in GetItemsTableLineType; None marks
    ''' a row shape the parser rejects.
    ''' </summary>
    Private Enum ItemsTableLineType
        None
        ServiceAdress
        TextLine
        NotNeeded
    End Enum

#End Region

#Region "Subs and functions"

    ''' <summary>
    ''' The order matters: the separator and table must exist before GetAdressesAndPositions runs,
    ''' and GetVerticalSeparator throws if the date label is missing, so such a PDF fails here
    ''' before any other data is read.
    ''' </summary>
    Protected Overrides Sub Init(currentFileName As String, currentPDF As Ixnovia.Formats.PDF.Reader.PDF)
        MyBase.Init(currentFileName, currentPDF)
        _currentFileName = currentFileName
        _firstPage = Me.CurrentInvoicePDF.Pages.First
        _lastPage = Me.CurrentInvoicePDF.Pages.Last
        _verticalSeparator = GetVerticalSeparator()
        _itemsTable = GetItemsTable()
        _deliveryAdressesAndInvoicePositions = GetAdressesAndPositions()
    End Sub


    Private ReadOnly Property VerticalSeparator As Decimal
        Get
            Return _verticalSeparator
        End Get
    End Property

    Friend ReadOnly Property FirstPage As PDFPage
        Get
            Return _firstPage
        End Get
    End Property

    Friend ReadOnly Property LastPage As PDFPage
        Get
            Return _lastPage
        End Get
    End Property

    ''' <summary>
    ''' Lists the EM3 fields this parser says it supplies.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From {EM3MappingType.General_InvoiceNo,
                                                    EM3MappingType.General_SenderSubsidiaryExternalKey,
                                                    EM3MappingType.General_InvoiceDate,
                                                    EM3MappingType.General_InvoiceCurrencyID,
                                                    EM3MappingType.General_InvoiceTypeID,
                                                    EM3MappingType.General_PaymentCondition,
                                                    EM3MappingType.General_LanguageID,
                                                    EM3MappingType.General_InvoiceFileName,
                                                    EM3MappingType.Sender_Name,
                                                    EM3MappingType.Sender_Address,
                                                    EM3MappingType.Sender_AddressDescription,
                                                    EM3MappingType.Sender_CountryID,
                                                    EM3MappingType.Sender_PostalCode,
                                                    EM3MappingType.Sender_TownName,
                                                    EM3MappingType.Sender_AccountNumber,
                                                    EM3MappingType.Sender_IBAN,
                                                    EM3MappingType.Sender_BLZ,
                                                    EM3MappingType.Sender_BIC,
                                                    EM3MappingType.Sender_VATRegistrationNo,
                                                    EM3MappingType.Sender_TaxNumber,
                                                    EM3MappingType.Receiver_Name,
                                                    EM3MappingType.Receiver_Address,
                                                    EM3MappingType.Receiver_AddressDescription,
                                                    EM3MappingType.Receiver_CountryID,
                                                    EM3MappingType.Receiver_PostalCode,
                                                    EM3MappingType.Receiver_Townname,
                                                    EM3MappingType.ShipTo_Name,
                                                    EM3MappingType.ShipTo_Address,
                                                    EM3MappingType.ShipTo_AddressDescription,
                                                    EM3MappingType.ShipTo_CountryID,
                                                    EM3MappingType.ShipTo_PostalCode,
                                                    EM3MappingType.ShipTo_TownName,
                                                    EM3MappingType.InvoiceItem_PosNr,
                                                    EM3MappingType.InvoiceItem_Amount,
                                                    EM3MappingType.InvoiceItem_UnitPrice,
                                                    EM3MappingType.InvoiceItem_VatID,
                                                    EM3MappingType.InvoiceItem_Description,
                                                    EM3MappingType.InvoiceItem_AlternatePosNr,
                                                    EM3MappingType.SumAmount_Level,
                                                    EM3MappingType.SumAmount_NetAmount,
                                                    EM3MappingType.SumAmount_VatAmount,
                                                    EM3MappingType.SumAmount_VatID,
                                                    EM3MappingType.SumAmount_GrossAmount,
                                                    EM3MappingType.ReceiverAlternateAddress_ExternalNumber,
                                                    EM3MappingType.ReceiverAlternateAddress_Name,
                                                    EM3MappingType.General_PerformancePeriodFrom,
                                                    EM3MappingType.General_PerformancePeriodTo}

        End Get
    End Property

    ''' <summary>
    ''' Registers the same PDF twice, once as the Basic voucher and once as the Original, both under
    ''' the bare file name.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        Dim voucherFileList As New List(Of VoucherFile)

        Dim currfileAsVoucher As New VoucherFile(EM3Invoice.VoucherFileTypes.Basic, System.IO.Path.GetFileName(_currentFileName))
        voucherFileList.Add(currfileAsVoucher)

        Dim currfileAsVoucher2 As New VoucherFile(EM3Invoice.VoucherFileTypes.Original, System.IO.Path.GetFileName(_currentFileName))
        voucherFileList.Add(currfileAsVoucher2)

        Return voucherFileList

    End Function

    ''' <summary>
    ''' Accepts the PDF only when the third line of page one has at least 7 items, the first item
    ''' (trimmed, lower-cased) is exactly the expected sender name and the second starts with
    ''' "initial". Any exception, such as a missing page or line, counts as not an invoice.
    ''' </summary>
    Protected Overrides Function IsInvoice(parsedPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
        Try
            Dim rows = parsedPDF.Pages(0).Lines(2).Items

            If rows Is Nothing OrElse rows.Count() < 7 Then
                Return False
            End If

            Dim senderName = rows(0).Text.Trim().ToLower()
            If senderName <> "rentokil" Then
                Return False
            End If

            If rows(1).Text.Trim().ToLower().StartsWith("initial") = False Then
                Return False
            End If

        Catch ex As Exception
            ' wenn was schief geht, sind wird kein invoice
            Return False
        End Try


        Return True
    End Function

    ''' <summary>
    ''' Language is fixed to German; the other head values come from label searches, each of which
    ''' throws ReadInvoiceFailedException when its label is not found.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation
        Dim voucherTypeId = GetVoucherTypeID()
        Dim currencyID = GetCurrencyID()
        Dim invoiceDate = GetInvoiceDate()
        Dim invoiceNo = GetInvoiceNo()
        Dim language = "Deutsch"
        Dim paymentCondition As String = GetPaymentCondition()

        Dim res As New HeadInformation(invoiceNo, invoiceDate, currencyID, voucherTypeId) With {.Language = language,
                                                                                                .PaymentCondition = paymentCondition}
        Return res
    End Function

    ''' <summary>
    ''' VAT id and tax number are read first because both address builders take them. The result
    ''' holds one entry, the letterhead sender address with the IBAN attached; GetLetterSenderadress
    ''' throws instead of returning Nothing, so no null check is needed for it.
    ''' </summary>
    Protected Overrides Function GetPdfSenderAddresses(currentInvoicePDF As Ixnovia.Formats.PDF.Reader.PDF) As List(Of ParserAddress)
        Dim res As New List(Of ParserAddress)

        Dim IBAN = GetSenderIBAN()
        Dim VATId As String = GetSenderVATID()
        Dim taxNo As String = GetSenderTaxNo()


        Dim companyAdress = GetCompanyAdress(VATId, taxNo)
        If companyAdress IsNot Nothing Then
            companyAdress.IBAN = IBAN
        End If

        Dim letterSenderAdress = GetLetterSenderadress(VATId, taxNo)
        letterSenderAdress.IBAN = IBAN

        res.Add(letterSenderAdress)
        Return res
    End Function

    ''' <summary>
    ''' Builds one receiver address from the billing lines, choosing the layout by line count. For
    ''' 3, 4 or 5 lines only items left of VerticalSeparator are joined, which drops header text
    ''' printed on the same line. With any other count all fields stay empty and an address with
    ''' empty values is still returned.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)

        Dim res As New List(Of ParserAddress)

        'Firmenadresse lesen
        Dim adressLines = GetBillingAdressLines()
        Dim customerName = ""
        Dim customerAddress = ""
        Dim customerPostal = ""
        Dim customerTown As String = ""
        Dim customerAdditionalName As String = ""

        Select Case adressLines.Count
            ' Three lines are name, street and postal/town. For a last line "12345 Town", the
            ' postal code is its first item "12345", the joined left items give "12345 Town ", and
            ' removing the code and trimming leaves "Town".
            Case 3
                For Each item In adressLines(0).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerName = customerName & item.Text & " "
                    End If
                Next item

                For Each item In adressLines(1).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerAddress = customerAddress & item.Text & " "
                    End If
                Next item

                customerPostal = adressLines(2).Items(0).Text
                For Each item In adressLines(2).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerTown = customerTown & item.Text & " "
                    End If
                Next item
                customerTown = customerTown.Replace(customerPostal, "").Trim()

            ' Four lines are name, additional name, street and postal/town; hyphens are stripped
            ' from the name.
            Case 4
                For Each item In adressLines(0).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerName = customerName & item.Text & " "
                    End If
                Next item
                customerName = customerName.Replace("-", "").Trim()

                For Each item In adressLines(2).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerAddress = customerAddress & item.Text & " "
                    End If
                Next item

                customerPostal = adressLines(3).Items(0).Text
                For Each item In adressLines(3).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerTown = customerTown & item.Text & " "
                    End If
                Next item
                customerTown = customerTown.Replace(customerPostal, "").Trim()

                For Each item In adressLines(1).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerAdditionalName = customerAdditionalName & item.Text & " "
                    End If
                Next item

            Case 5
                For Each item In adressLines(1).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerName = customerName & item.Text & " "
                    End If
                Next item

                For Each item In adressLines(3).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerAddress = customerAddress & item.Text & " "
                    End If
                Next item

                customerPostal = adressLines(4).Items(0).Text
                For Each item In adressLines(4).Items
                    If item.LeftBound < VerticalSeparator Then
                        customerTown = customerTown & item.Text & " "
                    End If
                Next item
                customerTown = customerTown.Replace(customerPostal, "").Trim()

                Dim compNumber = ""
                For Each item In adressLines(2).Items
                    If item.LeftBound < VerticalSeparator Then
                        compNumber = compNumber & item.Text & " "
                    End If
                Next item

                Dim stockNumber As String = ""
                For Each item In adressLines(0).Items
                    If item.LeftBound < VerticalSeparator Then
                        stockNumber = stockNumber & item.Text & " "
                    End If
                Next item

        End Select


        Dim ParserStockAddress As New ParserAddress(AddressTypeEnum.Receiver, customerName, customerPostal, customerTown, "", "")
        ParserStockAddress.AdditionalAddressName = customerAdditionalName
        ParserStockAddress.Address = customerAddress

        res.Add(ParserStockAddress)

        Return res
    End Function

    ''' <summary>
    ''' Both lists come from GetAdressesAndPositions, computed in Init; nothing is parsed here.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Return Me._deliveryAdressesAndInvoicePositions.DeliveryAdresses
    End Function

    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Return Me._deliveryAdressesAndInvoicePositions.InvoiceItems
    End Function

    ''' <summary>
    ''' Takes the items right of the "Leistungszeitraum:" label on page one. The first item that
    ''' parses as a date is the start and the second is the end, and items that do not parse, such
    ''' as a dash between the dates, are skipped. With only one date, the end stays
    ''' DateTime.MinValue.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Dim res As PerformancePeriod
        Try
            Dim periodItems As List(Of PDFLineItem) = Me.FirstPage.GetNextPDFLineItemsRight("Leistungszeitraum:")
            If periodItems Is Nothing OrElse periodItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.Rentokil_PerformancePeriodNotFoundMessage)
            End If

            Dim periodFrom As DateTime = DateTime.MinValue
            Dim periodTo As DateTime = DateTime.MinValue
            For Each item In periodItems
                Try
                    Dim itemDate As DateTime = CDate(item.Text)
                    ' For DateTime, Nothing equals DateTime.MinValue, so these checks ask whether
                    ' the start has been set yet.
                    If periodFrom <> Nothing Then
                        periodTo = itemDate
                        Exit For
                    End If
                    If periodFrom = Nothing Then
                        periodFrom = itemDate
                    End If
                Catch ex As Exception
                End Try
            Next

            res = New PerformancePeriod(periodFrom, periodTo)
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SearchStringPerformancePeriodNotFoundMessage)
        End Try
        Return New List(Of PerformancePeriod) From {res}
    End Function

    ''' <summary>
    ''' Every parsed invoice item is passed along as a sum item, but the net, VAT and gross totals
    ''' are read directly from the last page, not added up from the items.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Dim sumItems As New List(Of ISumItem)
        For Each item As ParserInvoiceItem In InvoiceItems
            sumItems.Add(item)
        Next

        Dim netAmount As Decimal = GetInvoiceNetto()
        Dim grossAmount As Decimal = GetTotalGrossAmount()
        Dim vatAmount As Decimal = GetInvoiceMWST()

        Dim sumAmount As New ParserSumAmount(EM3Invoice.SumAmountLevels.Invoice, netAmount, vatAmount, grossAmount, sumItems)
        Return New List(Of ParserSumAmount) From {sumAmount}
    End Function

    ''' <summary>
    ''' Searches backward from the end of the last page for "Rechnungsbetrag". Item 0 to its right
    ''' is the currency (GetCurrencyID reads the same spot) and item 1 is the amount. CDec parses
    ''' with the current culture.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Dim res As Decimal = 0
        Try
            Dim grossItems As List(Of PDFLineItem) = Me.LastPage.GetNextPDFLineItemsRight("Rechnungsbetrag", Me.Backward)
            If grossItems Is Nothing OrElse grossItems.Count < 2 Then
                Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SearchStringSumAmountGrossNotFoundMessage)
            End If
            res = CDec(grossItems(1).Text)
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SumAmountGrossNotFoundMessage)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Searches backward on the last page for "Mwst." and converts the third item to the right of
    ''' the label into the VAT total.
    ''' </summary>
    Private Function GetInvoiceMWST() As Decimal
        Dim res As Decimal = 0
        Try
            Dim vatItems As List(Of PDFLineItem) = Me.LastPage.GetNextPDFLineItemsRight("Mwst.", Me.Backward)
            If vatItems Is Nothing OrElse vatItems.Count < 2 Then
                Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SumAmountVatWrongMessage)
            End If
            res = CDec(vatItems(2).Text)
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SumAmountVatNotFoundMessage)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Searches backward on the last page for "Nettobetrag" and takes the second item to its right
    ''' as the net total, in the same way as the gross amount.
    ''' </summary>
    Private Function GetInvoiceNetto() As Decimal
        Dim res As Decimal = 0
        Try
            Dim netItems As List(Of PDFLineItem) = Me.LastPage.GetNextPDFLineItemsRight("Nettobetrag", Me.Backward)
            If netItems Is Nothing OrElse netItems.Count < 2 Then
                Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SumAmountNetWrongMessage)
            End If
            res = CDec(netItems(1).Text)
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SumAmountNetNotFoundMessage)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Decides a row's role by its cell count: 4 cells make a position header, and 1 cell is a text
    ''' line only if it is the Text column. Two cells, or 1 cell that is not Text, are ignored. Any
    ''' other count (0, 3, 5 or more) stays None, and GetAdressesAndPositions then aborts.
    ''' </summary>
    Private Function GetItemsTableLineType(tableRow As PDFTable.TableRow) As ItemsTableLineType
        Dim res = ItemsTableLineType.None

        Dim count As Integer = tableRow.TableCells.Count
        Dim isTextLine = True

        Dim valueCell As PDFTable.TableCell = tableRow.TableCells.Item("Text")

        If valueCell Is Nothing Then
            isTextLine = False
        End If

        Select Case count
            Case 4
                res = ItemsTableLineType.ServiceAdress
            Case 1
                If isTextLine Then
                    res = ItemsTableLineType.TextLine
                Else
                    res = ItemsTableLineType.NotNeeded
                End If
            Case 2
                res = ItemsTableLineType.NotNeeded
        End Select


        Return res
    End Function

    ''' <summary>
    ''' Walks the table rows as a small state machine. Each header row starts a new position and
    ''' first closes the previous one, and the text lines after it fill that position's delivery
    ''' address. The last open position is closed after the loop, so a table with no header rows
    ''' gives two empty lists.
    ''' </summary>
    Private Function GetAdressesAndPositions() As GetAdressesAndPositionsResult
        Dim res As New GetAdressesAndPositionsResult
        res.DeliveryAdresses = Nothing
        res.InvoiceItems = Nothing

        Dim serviceAdresses As New List(Of ParserAddress)
        Dim positions As New List(Of ParserInvoiceItem)

        Dim positionNo As Integer = 0
        Dim textLinesCount As Integer = 0
        Dim articleDescription As String = ""
        Dim vatIdDecimal As Decimal = 0
        Dim vatAmount As Decimal = 0
        Dim posAmount As Decimal = 0
        Dim item As ParserInvoiceItem = Nothing
        Dim serviceAdress As ParserAddress = Nothing
        Dim serviceAdressStreet As String = ""
        Dim serviceAdressPostal As String = ""
        Dim servicesAdressTown As String = ""
        Dim servicesAdressStoreNo As String = ""
        Dim serviceAdressStreet2 As String = ""
        Dim serviceAdditionalText As String = ""
        Dim itemCreated As Boolean = False

        For Each row In _itemsTable.Rows
            Try
                Dim itemType = GetItemsTableLineType(row)

                Select Case itemType
                    Case ItemsTableLineType.ServiceAdress
                        ' The first header has nothing to close. Later headers turn the values
                        ' gathered so far into an item and a delivery address before they are
                        ' reset below.
                        If itemCreated Then
                            ' vatIdDecimal holds the rate as a fraction, so it is multiplied back
                            ' to a percentage. For example, rate 19, VAT 3.80 and net 20.00 give
                            ' an item with VAT id 19, net 20.00 and gross 23.80.
                            item = New ParserInvoiceItem(positionNo, vatIdDecimal * 100, posAmount, posAmount + vatAmount, True)
                            item.ArticleDescription = articleDescription
                            item.InvoiceItemStoreNo = servicesAdressStoreNo
                            serviceAdress = New ParserAddress(AddressTypeEnum.Delivery, serviceAdressStreet2, serviceAdressPostal, servicesAdressTown, "", "")
                            serviceAdress.AdditionalAddressName = servicesAdressStoreNo
                            serviceAdress.Address = serviceAdressStreet
                        End If

                        If Not serviceAdress Is Nothing Then
                            serviceAdresses.Add(serviceAdress)
                        End If

                        If Not item Is Nothing Then
                            positions.Add(item)
                        End If
                        itemCreated = True
                        ' Positions are numbered from 1, since the counter is raised before the
                        ' first item is built.
                        positionNo += 1
                        textLinesCount = 0
                        articleDescription = ""
                        serviceAdressStreet2 = ""
                        serviceAdditionalText = ""
                        servicesAdressStoreNo = ""
                        serviceAdressPostal = ""
                        servicesAdressTown = ""
                        serviceAdressStreet = ""
                        Dim tableCell As PDFTable.TableCell
                        tableCell = row.TableCells.Item("Text")
                        articleDescription = tableCell.ToString

                        tableCell = row.TableCells.Item("MwstPercent")
                        Try
                            ' The percent cell is divided by 100 here and multiplied by 100 again
                            ' when the item is built, so "19" ends up as 19.
                            vatIdDecimal = CDec(tableCell.CellValue) / 100
                        Catch ex As Exception
                            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_VatIdNotFoundMessage & row.TableCells.Item("MwstPercent").CellValue))
                        End Try

                        tableCell = row.TableCells.Item("MwstAmount")
                        Try
                            ' Removes the currency text and relies on implicit string-to-Decimal
                            ' conversion; a value that cannot be converted becomes
                            ' ReadInvoiceFailedException.
                            vatAmount = tableCell.CellValue.Replace("EUR", "")
                        Catch ex As Exception
                            Throw New ReadInvoiceFailedException(My.Resources.Rentokil_VatAmountNotIntegerMessage & row.TableCells.Item("MwstAmount").CellValue)
                        End Try

                        tableCell = row.TableCells.Item("NettoAmount")
                        Try
                            posAmount = tableCell.CellValue.Replace("EUR", "")
                        Catch ex As Exception
                            Throw New ReadInvoiceFailedException(My.Resources.Rentokil_NetAmountNotIntegerMessage & row.TableCells.Item("MwstPercent").CellValue)
                        End Try

                    Case ItemsTableLineType.TextLine
                        textLinesCount += 1
                        Select Case textLinesCount
                            Case 1
                                serviceAdressStreet2 = row.TableCells.Item("Text").ToString
                            Case 2
                                servicesAdressStoreNo = row.TableCells.Item("Text").ToString
                            Case 3
                                serviceAdressStreet = row.TableCells.Item("Text").ToString
                            Case 4
                                ' The postal code is the text before the first space, so "12345
                                ' Town" gives "12345" and the rest becomes the town. A line with
                                ' no space makes Substring throw.
                                serviceAdressPostal = row.TableCells.Item("Text").ToString.Substring(0, row.TableCells.Item("Text").ToString.Trim().IndexOf(" "))
                                servicesAdressTown = row.TableCells.Item("Text").ToString.Trim().Replace(serviceAdressPostal, "")
                            Case Else
                                serviceAdditionalText = serviceAdditionalText & row.TableCells.Item("Text").ToString
                        End Select
                    Case ItemsTableLineType.NotNeeded
                        ' do nothing
                    Case Else
                        Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_LineTypeUnknownMessage, itemType.ToString(), row.ToString()))
                End Select


            Catch ex As Exception
                Throw
            End Try


        Next

        ' Closes the last position in the same way as inside the loop, because no header row
        ' follows it.
        If itemCreated Then
            vatIdDecimal = vatIdDecimal * 100
            item = New ParserInvoiceItem(positionNo, vatIdDecimal, posAmount, posAmount + vatAmount, True)
            item.ArticleDescription = articleDescription
            item.InvoiceItemStoreNo = servicesAdressStoreNo
            serviceAdress = New ParserAddress(AddressTypeEnum.Delivery, serviceAdressStreet2, serviceAdressPostal, servicesAdressTown, "", "")
            serviceAdress.AdditionalAddressName = servicesAdressStoreNo
            serviceAdress.Address = serviceAdressStreet
        End If

        If Not serviceAdress Is Nothing Then
            serviceAdresses.Add(serviceAdress)
        End If

        If Not item Is Nothing Then
            positions.Add(item)
        End If

        res.InvoiceItems = positions
        ' A store that several positions serve is one delivery address: the booking reads one per invoice.
        res.DeliveryAdresses = serviceAdresses.GroupBy(Function(a) String.Join("|", a.AddressName, a.AdditionalAddressName, a.Address, a.PostalCode, a.City)).Select(Function(g) g.First).ToList

        Return res
    End Function

    ''' <summary>
    ''' Collects the page-one lines after the first line containing the sender name, up to but not
    ''' including the first line mentioning "leistungszeitraum". It keeps only lines whose first
    ''' item starts left of VerticalSeparator, and the sender line itself is never included because
    ''' the flag is set after the check.
    ''' </summary>
    Private Function GetBillingAdressLines() As List(Of PDFLine)
        Dim res As New List(Of PDFLine)

        Dim billingAdressStart = VerticalSeparator
        Dim adressFound As Boolean = False

        For Each line In _firstPage.Lines
            If line.ToString().ToLower.Contains("leistungszeitraum") Then
                Exit For
            End If

            ' Items(0) assumes each kept line has at least one item.
            If (adressFound) Then
                If (line.Items(0).LeftBound < billingAdressStart) Then
                    res.Add(line)
                End If

            End If
            If line.ToString.ToLower.Contains("rentokil") Then
                adressFound = True
            End If
        Next

        Return res
    End Function

    ''' <summary>
    ''' Uses the first page-one line containing the sender name (case-sensitive here). If no line
    ''' matches, senderLine stays Nothing and the loop below fails.
    ''' </summary>
    Private Function GetLetterSenderadress(vATID As String, taxNo As String) As ParserAddress
        Dim senderLine As PDFLine = Nothing
        For Each line In _firstPage.Lines
            If line.ToString.Contains("Rentokil") Then
                senderLine = line
                Exit For
            End If
        Next

        Dim senderLineString As String = ""


        For Each item In senderLine.Items
            ' Only items ending at or before the separator are used, which keeps header text on
            ' the right out of the sender string.
            If item.RightBound <= VerticalSeparator Then
                senderLineString = senderLineString & item.Text & " "
            End If
        Next

        ' The string must split into exactly three comma parts, e.g. "Name, Street 1, 12345 Town"
        ' gives the name, "Street 1", postal "12345" and city "Town"; any other count throws with
        ' the joined text in the message.
        Dim senderlines = senderLineString.Split(New String() {","}, StringSplitOptions.None)
        Dim companyName = ""
        Dim street = ""
        Dim postal = ""
        Dim city = ""
        Select Case senderlines.Count
            Case 3
                companyName = senderlines(0).Trim()
                street = senderlines(1).Trim()
                postal = senderlines(2).Trim().Substring(0, senderlines(2).Trim().IndexOf(" "))
                city = senderlines(2).Replace(postal, "").Trim
            Case Else
                Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SenderAddressStructureWrongMessage & senderLineString)
        End Select


        Dim res As New ParserAddress(AddressTypeEnum.Sender, companyName, postal, city, taxNo, vATID)
        res.Address = street
        Return res

    End Function

    ''' <summary>
    ''' Returns a company-seat address only when the first item after "Firmensitz:" on the last page
    ''' contains a fixed town string. It then finds the page-one line just above a line that
    ''' contains that string: that line is the street, and the next line gives the postal code
    ''' (first item) and city. Any error, including running past the last line, is swallowed and
    ''' Nothing is returned.
    ''' </summary>
    Private Function GetCompanyAdress(vATID As String, taxNo As String) As ParserAddress
        Dim res As ParserAddress = Nothing
        Try
            Dim addressLine = Me.LastPage.GetNextPDFLineItemsRight("Firmensitz:")
            If addressLine Is Nothing OrElse addressLine.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.Rentokil_AdressNotFoundMessage)
            End If

            ' von anfang Firmensitz bis:
            If addressLine(0).Text.Trim().Contains("Lingen") Then
                Dim companyName = "Rentokil Initial GmbH"
                Dim street = ""
                Dim postal = ""
                Dim city = ""

                For Each line In Me.FirstPage.Lines
                    Dim index = line.Index + 1

                    If Me.FirstPage.Lines(index).ToString().Trim().Contains("Lingen") Then
                        street = line.ToString().Trim()
                        postal = Me.FirstPage.Lines(index).Items(0).Text.Trim
                        city = Me.FirstPage.Lines(index).ToString().Replace(postal, "").Trim()
                        Exit For
                    End If
                Next
                res = (New ParserAddress(AddressTypeEnum.Sender, companyName, postal, city, taxNo, vATID) With {.Address = street,
                             .AdditionalAddressName = "Firmensitz"})
            End If

        Catch ex As Exception
        End Try

        Return res

    End Function

    ''' <summary>
    ''' Searches the whole document backward for "Steuer-Nr.:" and joins every item to its right,
    ''' each followed by a space.
    ''' </summary>
    Private Function GetSenderTaxNo() As String
        Dim res As String = ""
        Try
            Dim VatIdItems As List(Of PDFLineItem) = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("Steuer-Nr.:", Me.Backward)
            If VatIdItems Is Nothing OrElse VatIdItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.Rentokil_TaxNoNotFoundMessage)
            End If

            For Each item In VatIdItems
                res = res & item.Text.Trim & " "
            Next

        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SearchStringTaxNoNotFoundMessage)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Joins the items right of "UST-IdNR." with slashes removed, stopping at the first item
    ''' containing "Steuer" so that text from that label on is not included. For example, "AB/12",
    ''' "34", "Steuer-Nr.:" gives "AB12 34 ".
    ''' </summary>
    Private Function GetSenderVATID() As String
        Dim res As String = ""
        Try
            Dim VatIdItems As List(Of PDFLineItem) = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("UST-IdNR.", Me.Backward)
            If VatIdItems Is Nothing OrElse VatIdItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
            End If

            For Each item In VatIdItems
                If item.Text.Trim().Contains("Steuer") Then
                    Exit For
                End If
                res = res & item.Text.Trim.Replace("/", "") & " "
            Next

        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_VatIdNotFoundMessage)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Works like the VAT id lookup but stops at "BIC"; here the joined result is trimmed before it
    ''' is returned.
    ''' </summary>
    Private Function GetSenderIBAN() As String
        Dim res As String = ""
        Try
            Dim IBANItems As List(Of PDFLineItem) = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("IBAN:", Me.Backward)
            If IBANItems Is Nothing OrElse IBANItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
            End If

            For Each item In IBANItems
                If item.Text.Trim().Contains("BIC") Then
                    Exit For
                End If
                res = res & item.Text.Trim.Replace("/", "") & " "
            Next

        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.General_NoIBANMessage)
        End Try
        Return res.Trim
    End Function

    ''' <summary>
    ''' Returns the first last-page line that contains "zahlungsbedingungen", or both "valuta" and
    ''' "payment", trimmed and in its original case. The flag is checked in the same pass, so the
    ''' matching line itself is returned, and if none matches the result is empty.
    ''' </summary>
    Private Function GetPaymentCondition() As String
        Dim res As String = ""
        Dim searchStarted As Boolean = False
        For Each line In Me._lastPage.Lines
            Dim lineString = line.ToString().Trim().ToLower()
            If lineString.Contains("zahlungsbedingungen") Then
                searchStarted = True
            End If

            If lineString.Contains("valuta") AndAlso lineString.Contains("payment") Then
                searchStarted = True
            End If

            If searchStarted Then
                res = line.ToString.Trim
                Exit For
            End If
        Next


        Return res
    End Function

    ''' <summary>
    ''' The number is printed under its label: the first item of the line after the "Rechnungs
    ''' Nummer" line is used. Without the label the result is an empty string.
    ''' </summary>
    Private Function GetInvoiceNo() As String
        Dim res As String = ""
        For Each line In Me._firstPage.Lines
            If line.ToString.Contains("Rechnungs Nummer") Then
                Dim index As Integer = line.Index + 1
                res = Me._firstPage.Lines(index).Items(0).Text.Trim()
                Exit For
            End If
        Next


        Return res
    End Function

    ''' <summary>
    ''' Searches forward through the document for "Rechnungs-Datum" and converts the first item to
    ''' its right with CDate. The current culture decides how the text is read, and text that cannot
    ''' be converted is reported together with the raw string.
    ''' </summary>
    Private Function GetInvoiceDate() As DateTime
        Dim res As DateTime = Nothing
        Dim dateAsString As String = ""
        Try
            Dim invoiceDateItems = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("Rechnungs-Datum", Me.Forward)
            If invoiceDateItems Is Nothing OrElse invoiceDateItems.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_InvoiceDateNotFoundMessage)
            End If
            dateAsString = invoiceDateItems(0).Text


            res = CDate(dateAsString)
        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_InvoiceDateInvalidMessage & vbNewLine & dateAsString))
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Uses the item just right of "Rechnungsbetrag", the same spot GetTotalGrossAmount skips. Only
    ''' exactly "EUR" is accepted and any other text throws.
    ''' </summary>
    Private Function GetCurrencyID() As Base.CurrencyEnum
        Dim res = Base.CurrencyEnum.Autodetect
        Try
            Dim total = Me.CurrentInvoicePDF.GetNextPDFLineItemsRight("Rechnungsbetrag", Me.Backward)
            If total Is Nothing OrElse total.Count = 0 Then
                Throw New ReadInvoiceFailedException(My.Resources.General_CurrencyNotFoundMessage)
            End If
            Dim currencyString = total(0).Text
            Select Case currencyString
                Case "EUR"
                    res = Base.CurrencyEnum.Euro
                Case Else
                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_CurrencyNotFoundMessage, currencyString))
            End Select

        Catch ex As ReadInvoiceFailedException
            Throw
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(My.Resources.Rentokil_SearchStringSumAmountGrossNotFoundMessage)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Only the first page-one item at or right of VerticalSeparator, in AllItems order, is
    ''' checked. Its lower-cased text must exactly match one of three titles, otherwise the result
    ''' stays None.
    ''' </summary>
    Private Function GetVoucherTypeID() As Base.VoucherTypeEnum
        Dim res As VoucherTypeEnum = VoucherTypeEnum.None

        For Each item In Me.FirstPage.AllItems()
            Dim addItem = False
            If item.LeftBound >= VerticalSeparator Then
                addItem = True
            End If

            If addItem Then
                Dim x = item.Text.Trim.ToLower()

                Select Case x
                    Case "rechnung"
                        res = VoucherTypeEnum.Invoice
                    Case "rechnungskorrektur"
                        res = VoucherTypeEnum.DebitMemo
                    Case "gutschrift"
                        res = VoucherTypeEnum.CreditMemo
                End Select
                Exit For
            End If
        Next

        Return res
    End Function

    ''' <summary>
    ''' Describes the positions table with four named columns at fixed positions. The names "Text",
    ''' "MwstPercent", "MwstAmount" and "NettoAmount" are the keys used by GetItemsTableLineType and
    ''' GetAdressesAndPositions, so renaming one here breaks those lookups.
    ''' </summary>
    Private Function GetItemsTable() As PDFTable.Table
        Dim res As PDFTable.Table = Nothing

        Dim cols As New List(Of PDFTable.TableColumnDescription)

        cols.Add(New PDFTable.TableColumnDescription("Text", 20, 370, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        cols.Add(New PDFTable.TableColumnDescription("MwstPercent", 380, 420, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        cols.Add(New PDFTable.TableColumnDescription("MwstAmount", 420, 500, PDFTable.TableColumnDescription.ColumnValueRequirements.None))
        cols.Add(New PDFTable.TableColumnDescription("NettoAmount", 500, 570, PDFTable.TableColumnDescription.ColumnValueRequirements.None))


        ' The first sequence list has one line of five terms: "Mwst.", "%", "Mwst.", "Betrag" and
        ' "Nettobetrag".
        Dim termSeqSL1 As New List(Of String)
        termSeqSL1.Add("Mwst.")
        termSeqSL1.Add("%")
        termSeqSL1.Add("Mwst.")
        termSeqSL1.Add("Betrag")
        termSeqSL1.Add("Nettobetrag")

        Dim tableSeqLine As New PDFTable.TableSequenceLine(termSeqSL1, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.FromNewLine)

        Dim tableSeq1 As New List(Of PDFTable.TableSequenceLine)
        tableSeq1.Add(tableSeqLine)

        Dim tableTermSeq As New PDFTable.TableTerminationSequence(tableSeq1, False)

        Dim tableTermSeqList1 As New List(Of PDFTable.TableTerminationSequence)
        tableTermSeqList1.Add(tableTermSeq)


        ' The second list gathers three separate single-line sequences: "Übertrag EUR",
        ' "ZAHLUNGSBEDINGUNGEN BEI" and "Valuta:".
        Dim termSeqSL2 As New List(Of String)
        termSeqSL2.Add("Übertrag")
        termSeqSL2.Add("EUR")

        Dim tableSeqLine2 As New PDFTable.TableSequenceLine(termSeqSL2, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.FromNewLine)

        Dim tableSeq2 As New List(Of PDFTable.TableSequenceLine)
        tableSeq2.Add(tableSeqLine2)

        Dim tableTermSeq2 As New PDFTable.TableTerminationSequence(tableSeq2, False)

        Dim tableTermSeqList2 As New List(Of PDFTable.TableTerminationSequence)
        tableTermSeqList2.Add(tableTermSeq2)

        Dim termSeqSL3 As New List(Of String)
        termSeqSL3.Add("ZAHLUNGSBEDINGUNGEN")
        termSeqSL3.Add("BEI")

        Dim tableSeqLine3 As New PDFTable.TableSequenceLine(termSeqSL3, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.FromNewLine)

        Dim tableSeq3 As New List(Of PDFTable.TableSequenceLine)
        tableSeq3.Add(tableSeqLine3)

        Dim tableTermSeq3 As New PDFTable.TableTerminationSequence(tableSeq3, False)

        tableTermSeqList2.Add(tableTermSeq3)

        Dim termSeqSL4 As New List(Of String)
        termSeqSL4.Add("Valuta:")

        Dim tableSeqLine4 As New PDFTable.TableSequenceLine(termSeqSL4, PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.FromNewLine)

        Dim tableSeq4 As New List(Of PDFTable.TableSequenceLine)
        tableSeq4.Add(tableSeqLine4)

        Dim tableTermSeq4 As New PDFTable.TableTerminationSequence(tableSeq4, False)

        tableTermSeqList2.Add(tableTermSeq4)

        Dim tableDescr As New PDFTable.TableDescription("Positionstabelle", tableTermSeqList1, tableTermSeqList2, cols)

        ' Any failure while building the table is turned into ReadInvoiceFailedException, with the
        ' original message and stack trace in its text.
        Try
            res = Me.CurrentInvoicePDF.GetTable(tableDescr)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_TableFatalErrorMessage, ex.Message, ex.StackTrace))
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Takes the left bound of the first item whose text is exactly "rechnungs-datum", on the first
    ''' page line that contains it. If no such item is found the result stays 0, which is reported
    ''' as a changed layout, so Init fails for such a file.
    ''' </summary>
    Private Function GetVerticalSeparator() As Decimal
        Dim res As Decimal = 0

        For Each line In FirstPage.Lines
            If line.ToString().ToLower().Contains("rechnungs-datum") Then
                For Each item In line.Items
                    If item.Text.ToLower = "rechnungs-datum" Then
                        res = item.LeftBound
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next

        If res = 0 Then
            Throw New ReadInvoiceFailedException(My.Resources.General_HeadChangedMessage)
        End If

        Return res
    End Function
#End Region

End Class
