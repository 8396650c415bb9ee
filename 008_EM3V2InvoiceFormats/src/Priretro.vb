' Converts a ZIP delivery into one invoice per REC PDF. The delivery is identified by a single
' semicolon-separated .asc data file whose first line starts with D and ends with version 1.3,
' plus at least one PDF. ConvertInvoice unpacks the archive into a folder beside it, then for each
' REC PDF sets _fileName and calls Init. Init reads the .asc file, keeps the block of rows
' belonging to the K row whose sixth field equals the first digit run of the PDF name, and totals
' the R rebate rows. The Get methods then read those cached rows; GetHeadInformation sets
' _totalGrossAmount, which the total and sum methods use, and GetBillingAddresses sets
' _billingAddress, which GetDeliveryAddresses falls back on, so those calls must come in that
' order. All reads of the unpacked files must finish before ConvertInvoice deletes the folder.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO.Compression
Imports Ixnovia.Base.SecureZip
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice


Public Class Priretro
    Inherits ZipParser


#Region "Members"
    ''' <summary>
    ''' Folder the archive is unpacked into; set by ConvertInvoice before Init and read by every
    ''' method that searches for .asc or PDF files.
    ''' </summary>
    Private _zipFileDirectory As String = ""
    ''' <summary>
    ''' Full path of the REC PDF being converted; its first digit run selects the K block and its
    ''' file name becomes the invoice voucher file.
    ''' </summary>
    Private _fileName As String = ""
    ''' <summary>
    ''' Every line of the .asc file split on semicolons, including rows of other invoices; used to
    ''' find the D row for the billing address.
    ''' </summary>
    Private _textFileInfos As List(Of String()) = Nothing
    ''' <summary>
    ''' Only the rows from the K row matching the current PDF up to the next non-matching K row.
    ''' </summary>
    Private _invoiceTextFileInfos As List(Of String()) = Nothing
    ''' <summary>
    ''' Header gross amount from field 15 of the K row; Nothing makes it zero until
    ''' GetHeadInformation sets it.
    ''' </summary>
    Private _totalGrossAmount As Decimal = Nothing
    ''' <summary>
    ''' Fields of the K row of the current invoice, read by the head, period and sender methods.
    ''' </summary>
    Private _headerInfoFields As String() = Nothing
    ''' <summary>
    ''' Set by GetBillingAddresses and copied by GetDeliveryAddresses when no delivery name is
    ''' usable.
    ''' </summary>
    Private _billingAddress As ParserAddress = Nothing
    Private ReadOnly _creditorID As Integer = -1
    ''' <summary>
    ''' Rebate items built by GetRebates from R rows and handed out by
    ''' GetInvoiceAmountChangingItems.
    ''' </summary>
    Private _rebates As List(Of ParserAmountChangingItem) = Nothing
    ''' <summary>
    ''' Net, VAT and gross totals of the rebates, subtracted from the header gross and the M-row
    ''' sums.
    ''' </summary>
    Private _rebatesResult As New GetRebatesResult()

    ''' <summary>
    ''' Name of the archive itself, listed as the first voucher file.
    ''' </summary>
    Private _zipFileName As String = ""


#End Region

#Region "Constructor"
    Public Sub New()
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Prepares per-invoice state; _zipFileDirectory and _fileName must be set first, as
    ''' ConvertInvoice does. Reads the whole .asc file, narrows it to the current invoice's block
    ''' and takes its K row as header. It then starts a new rebate list and totals the R rows. Each
    ''' PDF gets a fresh call, so state from the previous invoice is replaced.
    ''' </summary>
    Protected Overrides Sub Init(ByVal currentFileName As System.String)
        MyBase.Init(currentFileName)

        _textFileInfos = GetWholeTextFileInfo()
        _invoiceTextFileInfos = GetTextFileInvoiceInfo()

        _headerInfoFields = _invoiceTextFileInfos.Find(Function(currentLineFields As String()) As Boolean

                                                            Return currentLineFields(0) = "K"

                                                       End Function)

        ' An empty block means no K row carried the PDF's number; Find then yields Nothing and
        ' conversion of this PDF stops here.
        If _headerInfoFields Is Nothing OrElse _headerInfoFields.Count = 0 Then

            'Informationen können nicht gelesen werden
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_HeadChangedMessage, _fileName))

        End If

        ' A new list per invoice keeps the rebates of the previous PDF out of this one.
        _rebates = New List(Of ParserAmountChangingItem)
        _rebatesResult = GetRebates()

    End Sub
#End Region

#Region "Overrides"
    ''' <summary>
    ''' Name and numeric id reported by the overriding properties below for this format.
    ''' </summary>
    Private _InvoiceTypeName As String = "Priretro 1.3"
    Private _InvoiceTypeId As Integer = 6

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

    Protected Overrides ReadOnly Property Mappings As System.Collections.Generic.List(Of EM3.V2.Base.EM3MappingType)
        Get

            ' A new list is built on every read, so a caller changing it does not affect later
            ' reads.
            Return New List(Of EM3MappingType) From {EM3MappingType.HeadInformationInvoiceNumber,
                                                    EM3MappingType.HeadInformationInvoiceDate,
                                                    EM3MappingType.HeadInformationCurrency,
                                                    EM3MappingType.HeadInformationVoucherType,
                                                    EM3MappingType.HeadInformationLanguage,
                                                    EM3MappingType.InvoiceDocumentsVoucherFiles,
                                                    EM3MappingType.InvoiceDocumentsZipFile,
                                                    EM3MappingType.PerformancePeriodStartDate,
                                                    EM3MappingType.PerformancePeriodStartTime,
                                                    EM3MappingType.PerformancePeriodEndDate,
                                                    EM3MappingType.PerformancePeriodEndTime,
                                                    EM3MappingType.PerformancePeriodType,
                                                    EM3MappingType.BillingAddressAddressName,
                                                    EM3MappingType.BillingAddressPostalCode,
                                                    EM3MappingType.BillingAddressCity,
                                                    EM3MappingType.BillingAddressTaxNumber,
                                                    EM3MappingType.BillingAddressVATID,
                                                    EM3MappingType.BillingAddressAddressNameAdditional,
                                                    EM3MappingType.BillingAddressCustomerNumber,
                                                    EM3MappingType.DeliveryAddressAddressName,
                                                    EM3MappingType.DeliveryAddressPostalCode,
                                                    EM3MappingType.DeliveryAddressCity,
                                                    EM3MappingType.DeliveryAddressTaxNumber,
                                                    EM3MappingType.DeliveryAddressVATID,
                                                    EM3MappingType.DeliveryAddressAddressNameAdditional,
                                                    EM3MappingType.DeliveryAddressCustomerNumber,
                                                    EM3MappingType.ReceiverAddressGLN,
                                                    EM3MappingType.ReceiverAddressSupplierNumber,
                                                    EM3MappingType.InvoiceAmountChangingItemsChangingAmountName,
                                                    EM3MappingType.InvoiceAmountChangingItemsTaxRate,
                                                    EM3MappingType.InvoiceAmountChangingItemsNetValue}

        End Get
    End Property

    ''' <summary>
    ''' Unpacks the archive and converts each REC PDF in it into one entry of the returned result;
    ''' with no REC PDF the result stays empty.
    ''' </summary>
    Protected Overrides Function ConvertInvoice(ByVal fullFileName As System.String) As ConversionResult

        Dim versionResult As New ConversionResult

        _zipFileName = Path.GetFileName(fullFileName)

        'Verzeichnis festlegen
        Dim currentZipDirectory As String = Path.Combine(Path.GetDirectoryName(fullFileName),
                                                         Path.GetFileNameWithoutExtension(fullFileName))

        ' The folder is the archive path without extension, e.g. an archive named data.zip unpacks
        ' into a data folder beside it. A leftover folder of that name is removed first so stale
        ' files cannot join the REC, .asc or AB searches.
        If Directory.Exists(currentZipDirectory) Then

            Directory.Delete(currentZipDirectory, True)

        End If

        'Zipdatei entpacken
        Zip.Unzip(fullFileName, currentZipDirectory, "")

        ' Must be set before Init, since every file search reads this field.
        _zipFileDirectory = currentZipDirectory

        ' Each REC PDF is its own invoice; the .asc file is shared and filtered per PDF by Init.
        Dim fullPDFFiles As List(Of String) = Directory.GetFiles(_zipFileDirectory, "REC*.pdf").ToList

        Try
            If fullPDFFiles IsNot Nothing AndAlso fullPDFFiles.Count > 0 Then

                For Each currentPDF As String In fullPDFFiles

                    _fileName = currentPDF

                    ' Init replaces header, rows and rebates, so ConvertCurrentInvoice works on
                    ' the current PDF.
                    Init(_fileName)

                    versionResult.Add(ConvertCurrentInvoice)

                Next currentPDF

            End If

        Finally
            ' Removes the extracted files once conversion ends, also when it fails. Every later Get call needs
            ' them, so nothing may read them past this point.
            Directory.Delete(currentZipDirectory, True)
        End Try

        Return versionResult

    End Function

    ''' <summary>
    ''' Accepts a file only when its extension is .zip in any case and the archive holds exactly one
    ''' .asc entry. It must also hold at least one entry whose name starts with re and ends with
    ''' .pdf, ignoring case. Finally, the first line of the .asc file, split on semicolons, must
    ''' have D as first field and 1.3 as last field after trimming. The archive is read in place
    ''' without unpacking.
    ''' </summary>
    Protected Overrides Function IsInvoice(ByVal fullFileName As System.String) As Boolean

        ' Code page 1252, the same encoding the .asc file is read with during conversion.
        Dim fileEncoding As System.Text.Encoding = Encoding.GetEncoding(1252)

        If Path.GetExtension(fullFileName).ToLower <> ".zip" Then

            Return False

        End If

        ' Using closes the archive on every return path below, including the early rejections.
        Using openedZip As ZipArchive = ZipFile.Open(fullFileName, ZipArchiveMode.Read)

            Dim checkContainers As List(Of ZipArchiveEntry) = openedZip.Entries.Where(Function(CurrentFile As ZipArchiveEntry) As Boolean

                                                                                           Return CurrentFile.Name.ToLower.EndsWith(".asc")

                                                                                       End Function).ToList

            If checkContainers Is Nothing OrElse checkContainers.Count <> 1 Then

                Return False

            End If

            Dim pdfContainers As List(Of ZipArchiveEntry) = openedZip.Entries.Where(Function(CurrentFile As ZipArchiveEntry) As Boolean

                                                                                          Return CurrentFile.Name.ToLower.StartsWith("re") AndAlso CurrentFile.Name.ToLower.EndsWith(".pdf")

                                                                                      End Function).ToList

            If pdfContainers Is Nothing OrElse pdfContainers.Count = 0 Then

                Return False

            End If

            Dim checkStream As Stream = Nothing
            Dim checkReader As StreamReader = Nothing

            Try

                checkStream = checkContainers(0).Open
                checkReader = New StreamReader(checkStream, fileEncoding)

                Dim checkLine As String = checkReader.ReadLine

                ' Empty fields are kept, so the last field is the version even when fields before
                ' it are blank; for example D;x;;1.3 passes.
                Dim checkArray As String() = checkLine.Split(New String() {";"}, StringSplitOptions.None)

                If checkArray Is Nothing OrElse checkArray.Count = 0 Then

                    Return False

                End If

                If checkArray(0).Trim <> "D" Then

                    Return False

                End If

                If checkArray(checkArray.Count - 1).Trim <> "1.3" Then

                    Return False

                End If

                checkReader.Close()
                checkReader.Dispose()

                checkStream.Close()
                checkStream.Dispose()

            Catch ex As Exception

                checkReader.Close()
                checkReader.Dispose()

                checkStream.Close()
                checkStream.Dispose()

                Throw

            End Try

        End Using

        Return True

    End Function
#End Region

#Region "Privates"
    ''' <summary>
    ''' Reads every line of the single .asc file into a list of field arrays, keeping empty fields
    ''' so each index names the same column in every row. Throws ReadInvoiceFailedException, giving
    ''' the found count, when the folder holds zero or several .asc files.
    ''' </summary>
    Private Function GetWholeTextFileInfo() As List(Of String())

        Dim totalFields As New List(Of String())

        Dim fileEncoding As System.Text.Encoding = Encoding.GetEncoding(1252)

        Dim textFiles As List(Of String) = Directory.GetFiles(_zipFileDirectory, "*.asc").ToList

        If textFiles Is Nothing OrElse textFiles.Count <> 1 Then

            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Priretro_ZipFileMessage, _
                                                               _zipFileDirectory, _
                                                               textFiles.Count.ToString))

        End If

        Dim textFileReader As New StreamReader(textFiles(0), fileEncoding)

        While Not textFileReader.EndOfStream

            Dim currentFields As String() = textFileReader.ReadLine.Split(New String() {";"}, StringSplitOptions.None)

            totalFields.Add(currentFields)

        End While

        textFileReader.Close()
        textFileReader.Dispose()

        Return totalFields

    End Function

    ''' <summary>
    ''' Collects the rows of the invoice that belongs to _fileName. The first run of digits in the
    ''' PDF name, e.g. 00123 from REC00123_2.pdf, is compared as text to field 5 of each K row, so
    ''' leading zeros must match. A matching K row switches collecting on and any other K row
    ''' switches it off. Rows before the first K row, such as the D row, are therefore never
    ''' included, and the result starts with the matching K row when one exists.
    ''' </summary>
    Private Function GetTextFileInvoiceInfo() As List(Of String())

        Dim invoiceInfoFields As New List(Of String())

        Dim fileEncoding As System.Text.Encoding = Encoding.GetEncoding(1252)

        Dim textPattern As New Regex("[0-9]{1,}")

        Dim textMatch As Match = textPattern.Match(Path.GetFileNameWithoutExtension(_fileName))

        ' Without digits in the name no K row can be matched, so the PDF is rejected.
        If textMatch.Value = "" Then

            'Keine Zahlen im Dateinamen
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Priretro_FileNameNumericPartNotFoundMessage, _fileName))

        End If

        Dim pdfCompleteNo As String = textMatch.Value

        Dim totalTextFiles As List(Of String) = Directory.GetFiles(_zipFileDirectory, "*.asc").ToList

        If totalTextFiles Is Nothing OrElse totalTextFiles.Count <> 1 Then

            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Priretro_ZipFileMessage, _
                                                               _zipFileDirectory, _
                                                               totalTextFiles.Count.ToString))

        End If

        Dim textFileReader As New StreamReader(totalTextFiles(0), fileEncoding)

        Dim invoiceFound As Boolean = False

        While Not textFileReader.EndOfStream

            Dim currentFields As String() = textFileReader.ReadLine.Split(New String() {";"}, StringSplitOptions.None)

            ' Only K rows change the flag; P, R, M and other rows inherit it from the last K row
            ' above them.
            If currentFields(0) = "K" Then

                If currentFields(5) = pdfCompleteNo Then

                    invoiceFound = True

                Else

                    invoiceFound = False

                End If

            End If

            If invoiceFound Then

                invoiceInfoFields.Add(currentFields)

            End If

        End While

        textFileReader.Close()
        textFileReader.Dispose()

        Return invoiceInfoFields

    End Function

    ''' <summary>
    ''' Totals of all rebate rows of one invoice, kept to subtract from the header gross and the sum
    ''' amounts.
    ''' </summary>
    Private Structure GetRebatesResult

        Public GrossAmount As Decimal
        Public NetAmount As Decimal
        Public VatAmount As Decimal

    End Structure

    ''' <summary>
    ''' Builds one Rebate item per R row of the current invoice, adds it to _rebates and sums its
    ''' net, VAT and gross. Field 3 is the name, field 4 the net amount and field 5 the VAT percent,
    ''' both with two implied decimals. Worked example: 1000 and 1900 give net 10.00 at 19.00
    ''' percent, gross 11.90 after rounding and VAT 1.90.
    ''' </summary>
    Private Function GetRebates() As GetRebatesResult

        Dim response As New GetRebatesResult()

        Dim total_GrossAmount As Decimal = 0.0
        Dim total_NetAmount As Decimal = 0.0
        Dim total_VatAmount As Decimal = 0.0

        Dim rebateRows As List(Of String()) = _invoiceTextFileInfos.FindAll(Function(currentLineFields As String()) As Boolean

                                                                                Return currentLineFields(0) = "R"

                                                                            End Function)

        If rebateRows IsNot Nothing AndAlso rebateRows.Count > 0 Then

            For Each rebateRow As String() In rebateRows

                Dim currentNetAmount As Decimal = AdjustDecimal(rebateRow(4), 2)

                ' Nothing for a Decimal is zero, so rows with a zero net amount add neither an
                ' item nor totals.
                If currentNetAmount <> Nothing Then

                    Dim currentVatPercent As Decimal = AdjustDecimal(rebateRow(5), 2)

                    Dim newItem As New ParserAmountChangingItem(EM3.V2.Base.EM3Invoice.InvoiceAmountChangingItemTypes.Rebate, currentNetAmount, False)

                    newItem.Name = rebateRow(3)
                    newItem.TaxRate = currentVatPercent

                    _rebates.Add(newItem)

                    ' Rounded to cents with halves away from zero; VAT is taken as the difference,
                    ' so net plus VAT equals gross exactly for each row.
                    Dim currentGrossAmount As Decimal = Math.Round(currentNetAmount * (1 + (currentVatPercent / 100)), 2, MidpointRounding.AwayFromZero)

                    Dim currentVatAmount As Decimal = currentGrossAmount - currentNetAmount

                    total_GrossAmount += currentGrossAmount
                    total_NetAmount += currentNetAmount
                    total_VatAmount += currentVatAmount

                End If

            Next rebateRow

        End If

        response.GrossAmount = total_GrossAmount
        response.NetAmount = total_NetAmount
        response.VatAmount = total_VatAmount

        Return response

    End Function

#End Region

#Region "Parser"
    ''' <summary>
    ''' Lists the files of the current invoice by name without path: the archive first, then the REC
    ''' PDF, then every .asc file and every AB PDF in the unpacked folder. AB files are not matched
    ''' to a specific invoice, so each invoice of the archive lists all of them.
    ''' </summary>
    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)

        Dim voucherFiles As New List(Of VoucherFile) From {New VoucherFile(EM3.V2.Base.EM3Invoice.VoucherFileTypes.ZipFile, _zipFileName)}

        Dim invoiceFile As New VoucherFile(EM3.V2.Base.EM3Invoice.VoucherFileTypes.InvoiceFile, Path.GetFileName(_fileName))

        voucherFiles.Add(invoiceFile)

        Dim textFiles As List(Of String) = Directory.GetFiles(_zipFileDirectory, "*.asc").ToList
        Dim attachmentFiles As List(Of String)

        If textFiles IsNot Nothing AndAlso textFiles.Count > 0 Then

            For textIndex As Integer = 0 To textFiles.Count - 1

                Dim textFile As New VoucherFile(EM3.V2.Base.EM3Invoice.VoucherFileTypes.DataFile, Path.GetFileName(textFiles(textIndex)))

                voucherFiles.Add(textFile)

            Next textIndex

        End If

        attachmentFiles = Directory.GetFiles(_zipFileDirectory, "AB*.pdf").ToList

        If attachmentFiles IsNot Nothing AndAlso attachmentFiles.Count > 0 Then

            For attachmentIndex As Integer = 0 To attachmentFiles.Count - 1

                Dim attachmentFile As New VoucherFile(EM3.V2.Base.EM3Invoice.VoucherFileTypes.AttachmentFile, Path.GetFileName(attachmentFiles(attachmentIndex)))

                voucherFiles.Add(attachmentFile)

            Next attachmentIndex

        End If

        Return voucherFiles

    End Function

    ''' <summary>
    ''' Reads the K row: field 4 is the invoice number, field 6 the date as four-digit year,
    ''' two-digit month and two-digit day, field 7 the currency code and field 15 the gross amount
    ''' with two implied decimals. A negative gross, e.g. -5000 giving -50.00, makes the voucher a
    ''' credit note. The gross is also stored in _totalGrossAmount for GetTotalGrossAmount and
    ''' GetSumAmounts, so this method must run before them.
    ''' </summary>
    Protected Overrides Function GetHeadInformation() As HeadInformation

        _totalGrossAmount = AdjustDecimal(_headerInfoFields(15), 2)

        Dim voucherType As VoucherTypeEnum = VoucherTypeEnum.Invoice

        If Math.Sign(_totalGrossAmount) = -1 Then

            voucherType = VoucherTypeEnum.CreditNote

        End If

        Dim invoiceCurrency As CurrencyEnum = CurrencyEnum.EUR
        Dim invoiceDateText As String
        Dim invoiceDate As DateTime

        ' EUR is mapped directly; any other code is looked up in Currency.All, and an unknown code
        ' stops the conversion.
        Select Case _headerInfoFields(7)

            Case "EUR"

                invoiceCurrency = CurrencyEnum.EUR

            Case Else

                Dim foundCurrency As Currency = (From e In Currency.All
                                                 Where e.Code = _headerInfoFields(7)
                                                 Select e).FirstOrDefault

                If foundCurrency Is Nothing Then

                    Throw New ReadInvoiceFailedException(String.Format(My.Resources.General_CurrencyUnexpectedMessage & _headerInfoFields(7)))

                End If

                invoiceCurrency = foundCurrency.ID

        End Select

        invoiceDateText = _headerInfoFields(6)

        ' The substrings need at least eight characters; a shorter or non-numeric date text
        ' throws.
        invoiceDate = New DateTime(CInt(invoiceDateText.Substring(0, 4)),
                                   CInt(invoiceDateText.Substring(4, 2)),
                                   CInt(invoiceDateText.Substring(6, 2)))

        Return New HeadInformation(_headerInfoFields(4), invoiceDate, invoiceCurrency, voucherType) With {.Language = "Deutsch"}

    End Function

    ''' <summary>
    ''' One period that starts and ends on the invoice date from field 6 of the K row.
    ''' </summary>
    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)

        Dim performancePeriods As New List(Of PerformancePeriod)

        Dim periodDateText As String = _headerInfoFields(6)

        Dim periodDate As New DateTime(CInt(periodDateText.Substring(0, 4)),
                                       CInt(periodDateText.Substring(4, 2)),
                                       CInt(periodDateText.Substring(6, 2)))

        Dim newPeriod As New PerformancePeriod(periodDate, periodDate)

        performancePeriods.Add(newPeriod)

        Return performancePeriods

    End Function

    ''' <summary>
    ''' Builds the billing address from the D row of the .asc file, which lies outside the invoice
    ''' block. Its field 3 becomes the additional name and all other parts stay empty. The first
    ''' line is used when it is a D row, otherwise the first D row anywhere. The address is stored
    ''' for GetDeliveryAddresses.
    ''' </summary>
    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)

        _billingAddress = New ParserAddress(AddressTypeEnum.Billing, "", "", "", "", "")

        Dim headFields As String() = _textFileInfos(0)

        If headFields Is Nothing OrElse headFields(0) <> "D" Then

            headFields = _textFileInfos.Find(Function(currentLineFields As String()) As Boolean

                                                 Return currentLineFields(0) = "D"

                                             End Function)

        End If

        If headFields Is Nothing OrElse headFields.Count = 0 Then

            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Priretro_FileHeadNotFoundMessage, _zipFileDirectory))

        End If

        _billingAddress.AdditionalAddressName = headFields(3)

        Return New List(Of ParserAddress) From {_billingAddress}

    End Function

    ''' <summary>
    ''' Creates one delivery address per distinct name in field 6 of the P rows, skipping the
    ''' placeholder keine Lieferadresse in any case or spacing, e.g. Keine Liefer Adresse. Distinct
    ''' compares exactly, so names differing only in case give separate addresses. When nothing
    ''' remains, a copy of the billing address typed as delivery is returned, so GetBillingAddresses
    ''' must have run first.
    ''' </summary>
    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)

        Dim deliveryAddresses As New List(Of ParserAddress)

        Dim positionRows As List(Of String()) = _invoiceTextFileInfos.FindAll(Function(currentLineFields As String()) As Boolean

                                                                                  Return currentLineFields(0) = "P"

                                                                              End Function)

        Dim deliveryNames As List(Of String) = positionRows.Select(Function(CurrentItem As String()) CurrentItem(6)).Distinct.ToList

        If deliveryNames IsNot Nothing AndAlso deliveryNames.Count > 0 Then

            For Each deliveryName As String In deliveryNames

                If deliveryName.Trim.ToLower.Replace(" ", "") <> "keinelieferadresse" Then

                    Dim newAddress As New ParserAddress(AddressTypeEnum.Delivery, deliveryName, "", "", "", "")

                    deliveryAddresses.Add(newAddress)

                End If

            Next deliveryName

        End If

        If deliveryAddresses Is Nothing OrElse deliveryAddresses.Count = 0 Then

            Dim billingCopy As New ParserAddress(AddressTypeEnum.Delivery,
                                                 _billingAddress.AddressName,
                                                 _billingAddress.PostalCode,
                                                 _billingAddress.City,
                                                 _billingAddress.TaxNumber,
                                                 _billingAddress.VATID) With {.AdditionalAddressName = _billingAddress.AdditionalAddressName}

            deliveryAddresses.Add(billingCopy)

        End If

        Return deliveryAddresses

    End Function

    ''' <summary>
    ''' The sender is only named, from field 3 of the K row; postal code, city, tax number and VAT
    ''' id stay empty.
    ''' </summary>
    Protected Overrides Function GetSenderAddresses() As List(Of ParserAddress)

        Dim senderAddresses As New List(Of ParserAddress)

        Dim addressName As String = _headerInfoFields(3)
        Dim postalCode As String = ""
        Dim city As String = ""
        Dim taxNumber As String = ""
        Dim vatId As String = ""

        Dim senderAddress As New ParserAddress(AddressTypeEnum.Sender, addressName, postalCode, city, taxNumber, vatId)

        senderAddresses.Add(senderAddress)

        Return senderAddresses

    End Function

    ''' <summary>
    ''' Header gross minus rebate gross, e.g. 100.00 less a rebate of 11.90 gives 88.10. Recomputes
    ''' the rebate totals first and depends on GetHeadInformation having set _totalGrossAmount.
    ''' </summary>
    Protected Overrides Function GetTotalGrossAmount() As Decimal

        _rebatesResult = GetRebates()

        Return _totalGrossAmount - _rebatesResult.GrossAmount

    End Function

    ''' <summary>
    ''' Maps each P row to an invoice item. Field 1 is the position, 7 the order number, 11 the EAN,
    ''' 12 the supplier article number, 13 the description and 16 the price unit. Fields 14 and 19
    ''' hold the net amount and VAT percent with two implied decimals, and field 15 the quantity
    ''' with four implied decimals.
    ''' </summary>
    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)

        Dim resultItems As New List(Of ParserInvoiceItem)

        Dim positionRows As List(Of String()) = _invoiceTextFileInfos.FindAll(Function(currentLineFields As String()) As Boolean

                                                                                  Return currentLineFields(0) = "P"

                                                                              End Function)

        For Each positionRow As String() In positionRows

            Dim positionNo As Integer = CInt(positionRow(1))
            Dim vatPercent As Decimal = AdjustDecimal(positionRow(19), 2)
            Dim netAmount As Decimal = AdjustDecimal(positionRow(14), 2)
            ' Gross is not rounded, e.g. 10.00 at 19.00 percent gives 11.9000.
            Dim grossAmount As Decimal = netAmount * (1 + (vatPercent / 100))

            ' Stays -1 when the EAN field is empty or not a whole number, since the conversion
            ' error is swallowed.
            Dim ean As Long = -1

            If positionRow(11) <> "" Then

                Try

                    ean = Convert.ToInt64(positionRow(11))

                Catch ex As Exception

                End Try

            End If

            Dim articleDescription As String = positionRow(13)

            Dim quantity As Integer = 0

            ' Quantity 30000 becomes 3.0000 and then 3; Convert.ToInt32 rounds any fraction to the
            ' nearest integer, halves to even.
            If positionRow(15) <> "" Then

                quantity = Convert.ToInt32(AdjustDecimal(positionRow(15), 4))

            End If

            Dim articleNo As String = positionRow(12)
            Dim orderNo As String = positionRow(7)

            Dim newItem As New ParserInvoiceItem(positionNo, vatPercent, netAmount, grossAmount, True)

            Dim priceUnit As String = positionRow(16)

            newItem.ArticleDescription = articleDescription
            newItem.EAN = ean
            newItem.Quantity = quantity
            newItem.OrderNo = orderNo
            newItem.PriceUnit = priceUnit

            ' The article number list is only set when field 12 has text.
            If articleNo <> "" Then

                Dim articleNumbers As New List(Of ArticleNumber)

                Dim supplierArticleNumber As New ArticleNumber(ArticleNumberTypeEnum.Supplier) With {.ArticleNo = articleNo}

                articleNumbers.Add(supplierArticleNumber)

                newItem.ArticleNumbers = articleNumbers

            End If

            resultItems.Add(newItem)

        Next positionRow

        Return resultItems

    End Function

    ''' <summary>
    ''' Returns Nothing rather than an empty list when the invoice has no rebates.
    ''' </summary>
    Protected Overrides Function GetInvoiceAmountChangingItems() As List(Of ParserAmountChangingItem)

        Dim amountChangingItems As New List(Of ParserAmountChangingItem)

        If _rebates IsNot Nothing AndAlso _rebates.Count > 0 Then

            amountChangingItems.AddRange(_rebates)

        End If

        If amountChangingItems.Count = 0 Then

            Return Nothing

        Else

            Return amountChangingItems

        End If

    End Function

    ''' <summary>
    ''' Builds one total-level sum. Net and VAT are the totals of fields 3 and 4 of all M rows,
    ''' gross is the header gross from GetHeadInformation, and the rebate totals are subtracted from
    ''' each. Every invoice item is attached as a sum item. For example, an M row of 100.00 net and
    ''' 19.00 VAT with a 10.00/1.90 rebate gives 90.00 net and 17.10 VAT.
    ''' </summary>
    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)

        Dim sumAmounts As New List(Of ParserSumAmount)

        Dim totalNetAmount As Decimal = 0
        Dim totalVatAmount As Decimal = 0

        Dim sumRows As List(Of String()) = _invoiceTextFileInfos.FindAll(Function(currentFields As String()) As Boolean

                                                                             Return currentFields(0) = "M"

                                                                         End Function)

        If sumRows IsNot Nothing Then

            For Each sumRow As String() In sumRows

                Dim netAmount As Decimal = AdjustDecimal(sumRow(3), 2)
                Dim vatAmount As Decimal = AdjustDecimal(sumRow(4), 2)

                totalNetAmount += netAmount
                totalVatAmount += vatAmount

            Next sumRow

        End If

        Dim sumItems As New List(Of ISumItem)

        For Each invoiceItem As ParserInvoiceItem In InvoiceItems

            sumItems.Add(invoiceItem)

        Next invoiceItem

        Dim sumNetAmount As Decimal = totalNetAmount - _rebatesResult.NetAmount
        Dim sumVatAmount As Decimal = totalVatAmount - _rebatesResult.VatAmount
        Dim sumGrossAmount As Decimal = _totalGrossAmount - _rebatesResult.GrossAmount

        Dim sumAmount As New ParserSumAmount(EM3.V2.Base.EM3Invoice.SumAmountLevels.Total, sumNetAmount, sumVatAmount, sumGrossAmount, sumItems)

        sumAmounts.Add(sumAmount)

        Return sumAmounts

    End Function

    ''' <summary>
    ''' Shared by all amount, percent and quantity fields; a leading minus sign stays in front, so
    ''' -5000 with 2 places gives -50.00, and 1900 gives 19.00.
    ''' </summary>
    Private Function AdjustDecimal(ByVal noToAdjust As String, ByVal decimalPlaces As Integer) As Decimal

        ' Inserts a period before the last decimalPlaces digits and parses with the invariant
        ' culture, so the result does not depend on the current culture. For example, "12345"
        ' with 2 places becomes "123.45", which is 123.45.
        ' An input shorter than decimalPlaces throws.
        Return Decimal.Parse(noToAdjust.Substring(0, noToAdjust.Length - decimalPlaces) & "." & noToAdjust.Substring(noToAdjust.Length - decimalPlaces), Globalization.CultureInfo.InvariantCulture)

    End Function
#End Region

End Class
