' Builds a zipped document package for DATEV out of a list of invoice rows and reports what went
' into it. WriteDatevBookings drives the export. It calls GetInvoices, which runs the private Get*
' helpers once per invoice to assemble a factory invoice from the session's data tables: a header,
' a footer with totals, tax lines and payment terms, the invoice and supplier parties, one line
' item per booking set, and the voucher image as an attachment. Those factory invoices, together
' with a mandate document from GetDocument, go to DatevXMLFactory. It writes into a work directory
' and places the zip in a target directory. The only field is _session, which the helpers read.
' GetInvoices and GetInvoiceItems also fill lists that their caller passes in and then reads.
Imports System.IO
Imports EM3.V2.Base
Imports System.Linq
Imports ixnovia
Imports ixnovia.Datev.Rewe
Imports ixnovia.XML

''' <summary>
''' Stateless apart from the session, so one instance can run several exports one after another;
''' every table lookup goes through _session.
''' </summary>
Friend Class DatevDocumentPackageWriter
    ''' <summary>
    ''' Source of the mandate settings, the export options and the data sets (tabZUSA,
    ''' tabDatevBookingSets, tabAddresses, tabVoucherFiles and others) that all helpers query.
    ''' </summary>
    Private ReadOnly _session As Session

    Friend Sub New(parent As Session)
        _session = parent
    End Sub

    ''' <summary>
    ''' Fixed identifier for this export type; nothing in this class reads it.
    ''' </summary>
    Friend ReadOnly Property ExportFormat As String
        Get
            Return "Datev-Document-Package"
        End Get
    End Property

    ''' <summary>
    ''' Writes one package for the given invoices into exportPath and returns an ExportResult. The
    ''' invoices list must not be empty: sortedInvoices.First then throws InvalidOperationException,
    ''' and it does so before the try block, so no cleanup runs. If the user cancels the size
    ''' prompt, only Cancel is set on the result. Any other failure surfaces as
    ''' WriteDatevFileFailedException.
    ''' </summary>
    Friend Function WriteDatevBookings(ByVal exportPath As String,
                                       ByVal invoices As List(Of InvoiceDataSet.tabZUSARow)) As ExportResult
        Dim exportResult As New ExportResult
        Dim NewDatevXmlResult As New Datev.Rewe.DatevXMLFactory3_0.DatevXMLFactory.WriteDatevXMLResult
        Dim FileName As String = ""


        Dim InvoiceCount As Integer = 0
        Dim PayableBookingSetCount As Integer = 0

        Dim allInvoiceIDs As New List(Of Integer)
        Dim DatevExportBookingSets As New List(Of DataSession.tabDatevBookingSetsRow)
        Dim ZIPfiles As New List(Of String)

        Dim BookingSetsCount As Integer = 0
        Dim MergedBookingSetsCount As Integer = 0
        Dim VoucherFileCount As Integer = 0

        Dim ExportBookingCancelled As Boolean = False

        ' Sorting by BookingPeriod lets First and Last give the earliest and latest period for
        ' FirstBookingPeriod and LastBookingPeriod without a separate Min/Max.
        Dim sortedInvoices = invoices.OrderBy(Function(currentRow As InvoiceDataSet.tabZUSARow) currentRow.BookingPeriod).ToList

        Dim exportDatevFileStartDate As DateTime = sortedInvoices.First.BookingPeriod
        Dim exportDatevFileEndDate As DateTime = sortedInvoices.Last.BookingPeriod

        ' Both folders sit directly under exportPath. The factory builds in the work directory,
        ' and only the finished zip lands in the target directory.
        Dim workPath As String = exportPath & "\" & "Arbeitsverzeichnis"
        Dim invisiblePath As String = exportPath & "\" & "Zielverzeichnis"

        If Not Directory.Exists(workPath) Then Directory.CreateDirectory(workPath)
        If Not Directory.Exists(invisiblePath) Then Directory.CreateDirectory(invisiblePath)
        Try
            ' The mandate document carries the program serial number, the major version, the
            ' adviser number and the mandate number that the factory needs for the package header.
            Dim mandate As Datev.Rewe.DatevXMLFactory3_0.FactoryDocument = GetDocument(_session.MandateSettings.MandateSettingsRow.MandateNo)

            Dim datevInvoices As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice)

            ' allInvoiceIDs and DatevExportBookingSets are filled by GetInvoices as a side effect;
            ' allInvoiceIDs later supplies ExportedInvoiceIDs and ExportedInvoiceCount.
            Dim vGetInvoicesResult As GetInvoicesResult = GetInvoices(invoices, allInvoiceIDs, DatevExportBookingSets)
            datevInvoices = vGetInvoicesResult.Invoices
            BookingSetsCount = vGetInvoicesResult.BookingSetsCount
            MergedBookingSetsCount = vGetInvoicesResult.MergedBookingSetsCount

            PayableBookingSetCount = vGetInvoicesResult.PayableBookingSetsCount
            InvoiceCount = vGetInvoicesResult.PayableInvoiceCount
            VoucherFileCount = vGetInvoicesResult.VoucherFileCount

            ' The dates in the file name come from the invoice dates in the headers, not from the
            ' booking periods used for the result. With one invoice, start and end are the same
            ' day.
            Dim datevFileStartDate As DateTime = datevInvoices.Min(Function(currentInvoice As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice) currentInvoice.HeaderInfoProperty.InvoiceDate)
            Dim datevFileEndDate As DateTime = datevInvoices.Max(Function(currentInvoice As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice) currentInvoice.HeaderInfoProperty.InvoiceDate)

            ' File name pattern: prefix, mandate number, first and last invoice date as ddMMyyyy,
            ' then Universal.TimeStamp. The timestamp keeps repeated exports of the same range
            ' apart.
            FileName = "DatevDocumentPackage_" & _session.MandateSettings.MandateSettingsRow.MandateNo.ToString & "_" & Format(datevFileStartDate, "ddMMyyyy") & "_" & Format(datevFileEndDate, "ddMMyyyy") & "_" & Universal.TimeStamp & ".zip"

            ' An existing target file stops the export. This exception type is rethrown unchanged
            ' by the catch block, so the existing file is not deleted.
            If File.Exists(invisiblePath & "\" & FileName) Then
                Throw New WriteDatevFileFailedException(Converter.Messenger.Message(237).Text(invisiblePath & "\" & FileName))
            End If

            ' The factory does the actual writing and zipping. Its result supplies the booking-set
            ' sum reported in the ExportResult.
            NewDatevXmlResult = New Datev.Rewe.DatevXMLFactory3_0.DatevXMLFactory(mandate, datevInvoices, workPath, invisiblePath, FileName).CreateDatevDocumentPackage()

            ' If the factory produced no zip at this path, nothing is added to ZIPfiles. The
            ' result is still filled in as a successful export, with an empty file list.
            If File.Exists(invisiblePath & "\" & FileName) Then
                Dim fi As New FileInfo(invisiblePath & "\" & FileName)
                Dim datevXLSsize As Long = fi.Length
                ' The limit is 52,428,800 bytes, and only strictly larger files trigger the
                ' prompt.
                If datevXLSsize > (1024 * 1024 * 50) Then 'checksize=1024*1024*50=50MB als Long
                    ' System.Math.Round rounds halves to even. For example, 52,953,088 bytes is 50.5 MB
                    ' and is shown as "50MB".
                    Dim size_MB As Double = System.Math.Round(CType(datevXLSsize / 1024 / 1024, Double))
                    Dim sizewarning As DialogResult = MessageBox.Show(
                        "Die exportierte Datei ist größer als 50MB. (" & size_MB.ToString & "MB)" & vbCrLf _
                        & "Möglicherweise gibt es Probleme beim Import nach Datev." & vbCrLf _
                        & "In diesem Fall wählen Sie weniger Belege zum Export aus und versuchen es erneut." & vbCrLf _
                        & vbCrLf _
                        & "Wollen Sie Fortfahren oder Abbrechen?",
                        "Größenüberschreitung Exportdatei Datev Document Package (3.0)",
                        MessageBoxButtons.OKCancel)
                    ' Cancel removes everything the export produced: the work directory is
                    ' cleaned, and each file in the target directory whose path contains FileName
                    ' is deleted.
                    If sizewarning = DialogResult.Cancel Then

                        Universal.CleanDirectory(workPath)

                        Dim Files() As String = Directory.GetFiles(invisiblePath)
                        For Each currentFile As String In Files
                            If File.Exists(currentFile) AndAlso currentFile.Contains(FileName) Then File.Delete(currentFile)
                        Next

                        ExportBookingCancelled = True
                    Else
                        ' OK keeps the oversized file and treats the export as successful.
                        ZIPfiles.Add(invisiblePath & "\" & FileName)
                        ExportBookingCancelled = False
                    End If
                Else
                    ZIPfiles.Add(invisiblePath & "\" & FileName)
                End If
            End If

            ' The mandate's general work path is cleaned as well as this export's work directory,
            ' so leftovers from earlier runs there are removed too.
            Universal.CleanDirectory(_session.MandateSettings.WorkPath)
            Universal.CleanDirectory(workPath)

        Catch ex As Exception
            ' Cleanup on failure deletes the files in the work directory and in its immediate
            ' subfolders, then the emptied subfolders. Deeper nesting is not descended into, so
            ' Directory.Delete on a subfolder that still holds a folder would throw from inside
            ' the catch.
            Dim files() As String = Directory.GetFiles(workPath)
            For Each currentFile As String In files
                If File.Exists(currentFile) Then File.Delete(currentFile)
            Next

            Dim subfolders() As String = Directory.GetDirectories(workPath)
            For Each subfolder As String In subfolders
                Dim subfiles() As String = Directory.GetFiles(subfolder)
                For Each fil As String In subfiles
                    If File.Exists(fil) Then File.Delete(fil)
                Next
                If Directory.Exists(subfolder) Then Directory.Delete(subfolder)
            Next

            ' WriteDatevFileFailedException already carries a user message (for example, target
            ' exists or zero invoice total), so it passes through without wrapping and without
            ' touching the target file.
            If TypeOf ex Is WriteDatevFileFailedException Then Throw

            ' If the failure came before FileName was set, the path is just the directory plus a
            ' backslash, and File.Exists returns false for it. So only a zip from this run can be
            ' removed here.
            If File.Exists(invisiblePath & "\" & FileName) Then File.Delete(invisiblePath & "\" & FileName)
            ' Other exceptions are wrapped with message 239, and the original message and stack
            ' trace go into its text.
            Throw New WriteDatevFileFailedException(Converter.Messenger.Message(239).Text(ex.Message & vbNewLine & ex.StackTrace))
        End Try

        ' A cancelled export reports only the flag; all counts stay at their defaults.
        If ExportBookingCancelled Then
            exportResult.Cancel = ExportBookingCancelled
        Else
            exportResult.Cancel = ExportBookingCancelled
            ' BookingSetsCount counts every valid booking row of every exported invoice.
            ' MergedBookingSetsCount and PayableBookingSetCount come only from payable invoices.
            exportResult.ExportedBookingSetCount = BookingSetsCount
            exportResult.ExportedMergedBookingSetCount = MergedBookingSetsCount
            exportResult.ExportedBookingSetSum = NewDatevXmlResult.InvoiceBookingSetSumAmount
            exportResult.ExportedFiles = ZIPfiles
            exportResult.ExportedInvoiceCount = allInvoiceIDs.Count
            exportResult.PayableInvoiceCount = InvoiceCount
            exportResult.ExportedInvoiceIDs = allInvoiceIDs
            ' Only voucher files actually attached by GetFiles are counted.
            exportResult.ExportedVoucherFileCount = VoucherFileCount
            exportResult.PayableBookingSetCount = PayableBookingSetCount
            ' The booking-period range comes from the sorted input rows, independent of the
            ' invoice-date range used in the file name.
            exportResult.FirstBookingPeriod = exportDatevFileStartDate
            exportResult.LastBookingPeriod = exportDatevFileEndDate
        End If

        Return exportResult

    End Function

    ''' <summary>
    ''' Builds the package's mandate header from the serial number and major version of the parent
    ''' program, the adviser number from the mandate settings and the given mandate number.
    ''' </summary>
    Private Function GetDocument(ByVal mandateNo As Integer) As Datev.Rewe.DatevXMLFactory3_0.FactoryDocument

        Dim generatingInfo As New Datev.Rewe.DatevXMLFactory3_0.FactoryDocument.GeneratingInfo(_session.Parent.SerialNo,
                                                                                               _session.Parent.ProgramVersionMajor)

        Return New Datev.Rewe.DatevXMLFactory3_0.FactoryDocument(generatingInfo,
                                                                  _session.MandateSettings.MandateSettingsRow.DatevAdviserNo,
                                                                  mandateNo)

    End Function

    ''' <summary>
    ''' Converts each invoice row into a factory invoice. It appends each InvoiceID to invoiceIDs
    ''' and each valid booking row to bookingSets, and tallies counts for the result. A null or
    ''' empty list returns an empty Invoices list with zero counts. Any helper exception (missing
    ''' address, missing voucher file, ambiguous invoice format, mixed currencies) aborts the whole
    ''' export.
    ''' </summary>
    Private Function GetInvoices(ByVal invoiceListRows As List(Of InvoiceDataSet.tabZUSARow),
                                 ByVal invoiceIDs As List(Of Integer),
                                 ByVal bookingSets As List(Of DataSession.tabDatevBookingSetsRow)) As GetInvoicesResult

        ' GetInvoicesResult is a structure, so VoucherFileCount starts at zero and can be
        ' incremented directly on result below.
        Dim result As GetInvoicesResult
        result.Invoices = Nothing
        result.BookingSetsCount = 0
        result.MergedBookingSetsCount = 0
        Dim invoices As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice)

        Dim BookingSetsCount As Integer = 0
        Dim MergedBookingSetsCount As Integer = 0

        Dim PayableInvoiceCount As Integer = 0
        Dim PayableBookingSetsCount As Integer = 0
        If Not invoiceListRows Is Nothing AndAlso invoiceListRows.Count > 0 Then

            For Each invoiceListRow In invoiceListRows
                Dim invoiceDatevBookings As New List(Of DataSession.tabDatevBookingSetsRow)

                ' The ID is recorded before the invoice is built, so it is already in the list
                ' when a later helper throws for this invoice.
                invoiceIDs.Add(invoiceListRow.InvoiceID)

                Dim datevDocumentInvoice As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice = Nothing

                Dim invoiceHeaderInfo As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.HeaderInfo = GetHeaderInfo(invoiceListRow)
                Dim invoiceFooterInfo As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.FooterInfo = GetFooterInfo(invoiceListRow)
                Dim invoiceParty As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceParty = GetInvoiceParty(invoiceListRow.InvoiceID)
                Dim supplierParty As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.SupplierParty = GetSupplierParty(invoiceListRow.InvoiceID, invoiceListRow.CreditorID)
                Dim additionalBookingInfo As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.AdditionalInfo = GetBookingAdditionalInfos(invoiceListRow.InvoiceID)
                ' GetInvoiceItems must run before the AddRange and the count below: it is what
                ' fills invoiceDatevBookings with this invoice's valid booking rows.
                Dim datevInvoiceitems As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceItem) = GetInvoiceItems(invoiceListRow, invoiceDatevBookings, additionalBookingInfo)

                bookingSets.AddRange(invoiceDatevBookings)

                BookingSetsCount += invoiceDatevBookings.Count

                ' Exactly one valid invoice-format row must match the invoice's type ID. Zero or
                ' several matches both throw, because MergeBookings would otherwise be ambiguous.
                Dim invoiceFormatRows As List(Of DataBase.tabInvoiceFormatsRow) = _session.Parent.DataSet.tabInvoiceFormats.Where(Function(currentRow As DataBase.tabInvoiceFormatsRow) currentRow.IsValidRow AndAlso currentRow.InvoiceFormatIxnoviaID = invoiceListRow.InvoiceTypeIxnoviaID).ToList
                If invoiceFormatRows Is Nothing OrElse invoiceFormatRows.Count <> 1 Then Throw New ApplicationException("Die Zeile zum Rechnungsformat mit der ID '" & invoiceListRow.InvoiceTypeIxnoviaID.ToString & "' konnte nicht gefunden werden.")

                Dim mergeBookings As Boolean = invoiceFormatRows(0).MergeBookings

                datevDocumentInvoice = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice(Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceType.Beleginfo,
                                                                                   invoiceHeaderInfo,
                                                                                   invoiceFooterInfo,
                                                                                   invoiceParty,
                                                                                   supplierParty,
                                                                                   datevInvoiceitems,
                                                                                   mergeBookings)

                ' GetFiles throws when the voucher file is missing or already belongs to another
                ' invoice. An unsupported extension just yields an empty list, so no file is
                ' attached and nothing is counted.
                Dim takeFilesResult As GetFilesResult = GetFiles(invoiceListRow.InvoiceID)
                If Not takeFilesResult.TakeFiles Is Nothing AndAlso takeFilesResult.TakeFiles.Count > 0 Then
                    datevDocumentInvoice.Files = takeFilesResult.TakeFiles
                    result.VoucherFileCount += takeFilesResult.TakeFiles.Count
                End If


                invoices.Add(datevDocumentInvoice)

                ' Only payable invoices contribute to PayableInvoiceCount and to the merged and
                ' payable booking-set counts. Non-payable ones are still exported and counted in
                ' BookingSetsCount.
                If invoiceListRow.IsPayable Then
                    PayableInvoiceCount += 1

                    ' The group selector combines the booking's posting fields. Voucher number and
                    ' EU info are lower-cased, voucher number is trimmed and the debit/credit flag
                    ' is upper-cased, so those text fields compare without regard to letter case.
                    Dim groupedBookings = invoiceDatevBookings.GroupBy(Function(currentBookingSet As DataSession.tabDatevBookingSetsRow) (New With {
                        currentBookingSet.Account,
                        currentBookingSet.ContraAccount,
                        currentBookingSet.CostCenter,
                        currentBookingSet.CostUnit,
                        currentBookingSet.BookingKey,
                        currentBookingSet.VoucherNo1.ToLower.Trim,
                        currentBookingSet.VoucherDate,
                        currentBookingSet.DebitCredit.ToUpper,
                        currentBookingSet.TaxRate,
                        currentBookingSet.Currency,
                        currentBookingSet.CurrencyExchangeRate,
                        currentBookingSet.EUInfo.ToLower,
                        currentBookingSet.Datev_L_L_Code,
                        currentBookingSet.DeliveryDate,
                        currentBookingSet.BookingText
                        })).
                            Where(Function(currentGroup) currentGroup.Count > 0).
                            ToList

                    ' The number returned for the groups is added to both payable and merged
                    ' totals, so the two counts stay equal within this method.
                    Dim mergedBookingsCount As Integer = _session.MandateZusa.GetPayableCompressedBookingSets(groupedBookings)
                    PayableBookingSetsCount += mergedBookingsCount
                    MergedBookingSetsCount += mergedBookingsCount
                End If

            Next
        End If

        result.Invoices = invoices
        result.BookingSetsCount = BookingSetsCount
        result.MergedBookingSetsCount = MergedBookingSetsCount
        result.PayableBookingSetsCount = PayableBookingSetsCount
        result.PayableInvoiceCount = PayableInvoiceCount

        Return result

    End Function

    ''' <summary>
    ''' Builds the invoice header: a voucher number, the invoice date, a document type and a
    ''' delivery date. Voucher type Rechnung maps to Bestellung, and Gutschrift and
    ''' Rechnungskorrektur map to Rechnungskorrektur. Any other voucher type stays Unbekannt.
    ''' </summary>
    Private Function GetHeaderInfo(ByVal invoiceRow As InvoiceDataSet.tabZUSARow) As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.HeaderInfo
        Dim invoiceType As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.HeaderInfo.InvoiceType = Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.HeaderInfo.InvoiceType.Unbekannt

        Select Case invoiceRow.VoucherTypeID
            Case VoucherType.Rechnung.ID
                invoiceType = Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.HeaderInfo.InvoiceType.Bestellung
            Case VoucherType.Gutschrift.ID, VoucherType.Rechnungskorrektur.ID
                invoiceType = Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.HeaderInfo.InvoiceType.Rechnungskorrektur
        End Select

        Dim deliveryDate As DateTime = Nothing

        ' Distinct DeliveryDateTo values of the invoice's valid performance periods in ascending
        ' order, so item 0 is the earliest end date.
        Dim performancePeriodItems As List(Of DateTime) = (From perfomancePeriodRow As InvoiceDataSet.tabPerformancePeriodRow In _session.InvoiceDataSet.tabPerformancePeriod
                                                           Where perfomancePeriodRow.IsValidRow AndAlso perfomancePeriodRow.InvoiceID = invoiceRow.InvoiceID
                                                           Order By perfomancePeriodRow.DeliveryDateTo
                                                           Select perfomancePeriodRow.DeliveryDateTo).Distinct.ToList

        ' Without performance periods, the booking period serves as the delivery date.
        If performancePeriodItems Is Nothing OrElse performancePeriodItems.Count = 0 Then
            deliveryDate = invoiceRow.BookingPeriod
        Else
            deliveryDate = performancePeriodItems.Item(0)
        End If

        ' When the mandate's export settings allow a delivery date and request adjustment, a
        ' delivery date later than the invoice date is pulled back to the invoice date. An earlier
        ' one is kept.
        If _session.MandateExports.GetDeliveryDateUseable() AndAlso _session.MandateExports.GetUseAndAdjustDeliveryDate.AdjustDeliveryDate AndAlso deliveryDate > invoiceRow.InvoiceDate Then
            deliveryDate = invoiceRow.InvoiceDate
        End If

        Dim voucherNo As String = ""

        Dim datevDocumentBookingSetRows As List(Of DataSession.tabDatevBookingSetsRow) = (From datevBookingSetRow As DataSession.tabDatevBookingSetsRow In _session.DataSet.tabDatevBookingSets
                                                                                          Where datevBookingSetRow.IsValidRow AndAlso datevBookingSetRow.InvoiceID = invoiceRow.InvoiceID).ToList

        ' Without booking rows, the voucher number is derived from InvoiceNo by keeping only
        ' letters, digits and $%&*+-/ and cutting to 12 characters. For example, "AB
        ' 12.345/678-90" becomes "AB12345/678-90" (14 characters) and then "AB12345/678-".
        If datevDocumentBookingSetRows Is Nothing OrElse datevDocumentBookingSetRows.Count = 0 Then
            'Einen Versuch starten, die Belegnummer zu finden.
            voucherNo = System.Text.RegularExpressions.Regex.Replace(invoiceRow.InvoiceNo, "[^0-9a-zA-Z$%&*+\-/]", "")
            If voucherNo.Length > 12 Then voucherNo = voucherNo.Substring(0, 12)
        Else
            ' With booking rows, the first row's VoucherNo1 is used as is, without filtering or a
            ' length limit.
            voucherNo = datevDocumentBookingSetRows.Item(0).VoucherNo1
        End If

        Return New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.HeaderInfo(voucherNo, invoiceRow.InvoiceDate, invoiceType, deliveryDate)
    End Function

    ''' <summary>
    ''' Builds the "Beleginfo" additional info from the first valid voucher file of type 1 for the
    ''' invoice. The text is capped at 210 characters, and GetAccountingInfos attaches it to every
    ''' line item of the invoice.
    ''' </summary>
    Private Function GetBookingAdditionalInfos(ByVal invoiceID As Integer) As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.AdditionalInfo
        Dim additionalInfo As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.AdditionalInfo = Nothing

        Dim fileInfos As String = ""
        Dim originalFileInfo As String = ""
        Dim returnFileInfo As String = ""
        Dim originalFile As List(Of InvoiceDataSet.tabVoucherFilesRow) = (From voucherFileRow As InvoiceDataSet.tabVoucherFilesRow In _session.InvoiceDataSet.tabVoucherFiles
                                                                          Where voucherFileRow.IsValidRow AndAlso voucherFileRow.InvoiceID = invoiceID AndAlso voucherFileRow.VoucherFileType = 1).ToList

        If Not originalFile Is Nothing AndAlso originalFile.Count > 0 Then
            ' The "Orig.Beleg:" prefix is 11 characters. If prefix, name and comma together exceed
            ' 210, the bare file name is used instead. A 205-character name gives 217 with the
            ' prefix, so the name alone is used, giving 206 with the comma.
            originalFileInfo = "Orig.Beleg:"
            originalFileInfo &= originalFile.Item(0).VoucherFileName
            If (originalFileInfo & "," & returnFileInfo).Length > 210 Then originalFileInfo = originalFile.Item(0).VoucherFileName
        End If

        fileInfos = originalFileInfo & "," & returnFileInfo

        ' A file name of 210 characters or more still exceeds the limit without the prefix and is
        ' cut here. A 215-character name plus comma is 216, which is trimmed to 210.
        If fileInfos.Length > 210 Then fileInfos = fileInfos.Substring(0, 210)

        ' The comma separator means fileInfos is never empty at this point, so an AdditionalInfo
        ' object is created even when the invoice has no type-1 voucher file.
        If fileInfos.Length > 0 Then
            additionalInfo = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.AdditionalInfo("Beleginfo", fileInfos)
        End If

        Return additionalInfo
    End Function

    ''' <summary>
    ''' Builds the footer with one TotalAmount (tax lines, TotalInvoiceAmount, currency) and, when
    ''' present, the payment conditions. The path depends on whether the invoice has valid booking
    ''' rows.
    ''' </summary>
    Private Function GetFooterInfo(ByVal invoiceRow As InvoiceDataSet.tabZUSARow) As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.FooterInfo
        Dim footerInfo As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.FooterInfo = Nothing

        Dim totalAmounts As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TotalAmount)
        Dim paymentConditions As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PaymentCondition)

        Dim currencyCode As String = ""

        Dim documentTaxLines As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TaxLine)
        Dim totalAmount As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TotalAmount

        Dim datevBookingSets As List(Of DataSession.tabDatevBookingSetsRow) = (From datevBookingSetRow As DataSession.tabDatevBookingSetsRow In _session.DataSet.tabDatevBookingSets
                                                                               Where datevBookingSetRow.IsValidRow AndAlso datevBookingSetRow.InvoiceID = invoiceRow.InvoiceID).ToList

        'Wenn die Buchungssätze leer oder null sind
        If datevBookingSets Is Nothing OrElse datevBookingSets.Count = 0 Then
            ' Without booking rows, the currency comes from the invoice's CurrencyID and a single
            ' tax line at rate 0 is used. An invoice total of exactly zero is rejected with
            ' message 240, which WriteDatevBookings rethrows unwrapped.
            currencyCode = Currency.CodeByID(invoiceRow.CurrencyID)

            Dim documentTaxLine As New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TaxLine(0.00D)

            documentTaxLines.Add(documentTaxLine)

            If invoiceRow.TotalInvoiceAmount = 0 Then
                Throw New WriteDatevFileFailedException(Converter.Messenger.Message(240).Text)
            End If

        Else
            'Genau eine Währung voraussetzen
            Dim datevBookingSetCurrencies As List(Of String) = (From datevBookingSetRow As DataSession.tabDatevBookingSetsRow In _session.DataSet.tabDatevBookingSets
                                                                Where datevBookingSetRow.IsValidRow AndAlso datevBookingSetRow.InvoiceID = invoiceRow.InvoiceID).
                                                                    Select(Function(currentRow As DataSession.tabDatevBookingSetsRow) currentRow.Currency).Distinct.ToList

            ' All valid booking rows of the invoice must share one currency; two or more distinct
            ' values throw. Item 0 exists because this branch runs only when booking rows were
            ' found.
            If Not datevBookingSetCurrencies Is Nothing AndAlso datevBookingSetCurrencies.Count > 1 Then
                Throw New ApplicationException("Zur Rechnung mit der ID " & invoiceRow.InvoiceID.ToString & " wurden in den Buchungssätzen unterschiedliche Währungen gefunden.")
            Else
                currencyCode = datevBookingSetCurrencies(0)
            End If

            'Steuern oder mit Buchungen abgleichen
            documentTaxLines = GetTaxLines(invoiceRow.InvoiceID)
            ' Tax lines from the invoice's sum-amount rows take precedence. Only if none qualify
            ' are they rebuilt from the booking rows by tax rate.
            If documentTaxLines Is Nothing OrElse documentTaxLines.Count = 0 Then documentTaxLines = GetBookingTaxLines(invoiceRow)

        End If

        totalAmount = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TotalAmount(documentTaxLines, invoiceRow.TotalInvoiceAmount, currencyCode)

        totalAmounts.Add(totalAmount)

        footerInfo = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.FooterInfo(totalAmounts)

        'payConditions hinzufügen
        paymentConditions = GetPaymentConditions(invoiceRow.InvoiceID)
        ' An empty payment term leaves PaymentConditions unset on the footer rather than assigning
        ' an empty list.
        If Not paymentConditions Is Nothing AndAlso paymentConditions.Count > 0 Then footerInfo.PaymentConditions = paymentConditions

        Return footerInfo
    End Function

    ''' <summary>
    ''' Returns one tax line per valid sum-amount row of the invoice that matches the level,
    ''' changing-item type and VAT-type filter below. Each line carries normalised rate, gross and
    ''' net. No matching rows gives an empty list, which GetFooterInfo treats as a signal to fall
    ''' back to booking tax lines.
    ''' </summary>
    Private Function GetTaxLines(ByVal invoiceID As Integer) As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TaxLine)
        Dim taxLines As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TaxLine)
        Dim sumAmountRows As List(Of InvoiceDataSet.tabSumAmountsRow) = (From currentRow In _session.InvoiceDataSet.tabSumAmounts
                      Where currentRow.IsValidRow AndAlso
                      currentRow.InvoiceID = invoiceID AndAlso currentRow.SumAmountLevel = 0 AndAlso currentRow.SumAmountChangingItemType = 1 AndAlso Not currentRow.SumAmountVATType = 6).ToList

        If Not sumAmountRows Is Nothing AndAlso sumAmountRows.Count > 0 Then
            For Each currentSumRow As InvoiceDataSet.tabSumAmountsRow In sumAmountRows
                Dim docTaxLine As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TaxLine = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TaxLine(currentSumRow.SumAmountTaxRate.Normalize) With
                {
                    .GrossAmount = currentSumRow.SumAmountGross,
                    .NetAmount = currentSumRow.SumAmountNet
                }

                ' A VAT amount of zero leaves TaxAmount unset instead of writing 0.
                If currentSumRow.SumAmountVAT <> 0 Then docTaxLine.TaxAmount = currentSumRow.SumAmountVAT
                taxLines.Add(docTaxLine)
            Next

        End If

        Return taxLines

    End Function

    ''' <summary>
    ''' Rebuilds tax lines from the booking rows, one per distinct TaxRate. Each line's GrossAmount
    ''' is the sum of BookingSetAmountEUR over rows flagged "H" minus the sum over rows flagged "S".
    ''' With rows of 119.00 H and 19.00 S at the same rate, the gross amount is 100.00. Flags are
    ''' compared case-sensitively, so rows with any other value add nothing.
    ''' </summary>
    Private Function GetBookingTaxLines(ByVal invoiceListRow As InvoiceDataSet.tabZUSARow) As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TaxLine)
        Dim taxLines As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TaxLine)

        Dim datevBookingSetRows As List(Of List(Of DataSession.tabDatevBookingSetsRow)) = (From currentBookingSet In _session.DataSet.tabDatevBookingSets
                                                                                           Where currentBookingSet.IsValidRow AndAlso currentBookingSet.InvoiceID = invoiceListRow.InvoiceID
                                                                                           Group By currentBookingSet.TaxRate Into Group
                                                                                           Where Group.Count > 0
                                                                                           Select Group.ToList).ToList

        ' GetFooterInfo calls this only after finding booking rows, so at least one group normally
        ' exists; an empty grouping throws.
        If datevBookingSetRows Is Nothing OrElse datevBookingSetRows.Count = 0 Then Throw New ApplicationException("Die Buchungssätze zur Rechnung mit der ID " & invoiceListRow.InvoiceID.ToString & " konnten nicht nach den Steuersätzen gruppiert werden.")

        For Each datevBookingSetRowGroup As List(Of DataSession.tabDatevBookingSetsRow) In datevBookingSetRows
            Dim docTaxLine As New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.TaxLine(datevBookingSetRowGroup(0).TaxRate.Normalize)
            docTaxLine.GrossAmount = datevBookingSetRowGroup.Where(Function(currentBooking As DataSession.tabDatevBookingSetsRow) currentBooking.DebitCredit = "H").Sum(Function(currentBookingSet As DataSession.tabDatevBookingSetsRow) currentBookingSet.BookingSetAmountEUR) - datevBookingSetRowGroup.Where(Function(currentBooking As DataSession.tabDatevBookingSetsRow) currentBooking.DebitCredit = "S").Sum(Function(currentBookingSet As DataSession.tabDatevBookingSetsRow) currentBookingSet.BookingSetAmountEUR)
            taxLines.Add(docTaxLine)
        Next

        Return taxLines
    End Function

    ''' <summary>
    ''' Returns a list with at most one payment condition: the invoice's PaymentCondition text cut
    ''' to 60 characters. An empty text gives an empty list. FindByInvoiceID assumes the invoice row
    ''' exists in tabZUSA.
    ''' </summary>
    Private Function GetPaymentConditions(ByVal invoiceID As Integer) As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PaymentCondition)
        Dim paymentConditions As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PaymentCondition)
        Dim invoicePaymentConditions As String = _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID).PaymentCondition

        If invoicePaymentConditions <> "" Then
            If invoicePaymentConditions.Length > 60 Then invoicePaymentConditions = invoicePaymentConditions.Substring(0, 60)
            Dim paymentCondition As New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PaymentCondition(invoicePaymentConditions)
            paymentConditions.Add(paymentCondition)
        End If

        Return paymentConditions
    End Function
    ''' <summary>
    ''' Uses the invoice's first valid invoice-type address for name, postal code and city; having
    ''' no such address throws. If building the party from that row throws, the first row of
    ''' tabDatevDocumentPackageExport is used instead, including its street. If that table is empty
    ''' too, Nothing is returned.
    ''' </summary>
    Private Function GetInvoiceParty(ByVal invoiceID As Integer) As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceParty
        Dim invoiceParty As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceParty = Nothing

        'Rechnungsadresse
        Dim invoiceAdresseRow As List(Of InvoiceDataSet.tabAddressesRow) = _session.InvoiceDataSet.tabAddresses.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.InvoiceID = invoiceID AndAlso currentRow.AddressTypeID = AddressType.InvoiceAddress.ID).ToList()
        If invoiceAdresseRow Is Nothing OrElse invoiceAdresseRow.Count = 0 Then Throw New ApplicationException("Für die Rechnung mit der ID " & invoiceID.ToString & " wurde keine Rechnungsadresse gefunden.")

        Try
            invoiceParty = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceParty(
                invoiceAdresseRow(0).AddressName,
                invoiceAdresseRow(0).PostalCode,
                invoiceAdresseRow(0).City)

        Catch ex As Exception

            If _session.DataSet.tabDatevDocumentPackageExport.Rows.Count > 0 Then
                Dim datevDocumentPackageExportRow As DataSession.tabDatevDocumentPackageExportRow = _session.DataSet.tabDatevDocumentPackageExport.Rows(0)
                If Not datevDocumentPackageExportRow Is Nothing Then
                    invoiceParty = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceParty(
                        datevDocumentPackageExportRow.AddressName,
                        datevDocumentPackageExportRow.PostalCode,
                        datevDocumentPackageExportRow.City) With {
                            .Street = datevDocumentPackageExportRow.Address
                        }

                End If
            End If

        End Try

        Return invoiceParty
    End Function

    ''' <summary>
    ''' Builds the supplier from the invoice's first valid sender address, which is required. It
    ''' adds the creditor number as account number, a VAT ID and, when present, the tax number.
    ''' </summary>
    Private Function GetSupplierParty(ByVal invoiceID As Integer, ByVal creditorID As Integer) As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.SupplierParty
        Dim supplierParty As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.SupplierParty = Nothing

        Dim senderAddressRows As List(Of InvoiceDataSet.tabAddressesRow) =
        (From currentRow In _session.InvoiceDataSet.tabAddresses
        Where currentRow.IsValidRow AndAlso
        currentRow.InvoiceID = invoiceID AndAlso currentRow.AddressTypeID = AddressType.SenderAddress.ID).ToList

        If senderAddressRows Is Nothing OrElse senderAddressRows.Count = 0 Then Throw New ApplicationException("Für die Rechnung mit der ID " & invoiceID.ToString & " wurde keine Absenderadresse gefunden.")

        ' Blank postal code or city, after trimming, fall back to these defaults; a non-blank city
        ' is cut to 30 characters.
        Dim senderPostalCode As String = "99999"
        Dim senderCity As String = "leer"

        If senderAddressRows(0).PostalCode.Trim <> "" Then senderPostalCode = senderAddressRows(0).PostalCode.Trim
        If senderAddressRows(0).City.Trim <> "" Then senderCity = senderAddressRows(0).City.Trim
        If senderCity.Length > 30 Then senderCity = senderCity.Substring(0, 30)

        ' FindByCreditorID assumes the creditor exists; the creditor number becomes the supplier's
        ' account number.
        supplierParty = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.SupplierParty(
                senderAddressRows(0).AddressName,
                senderPostalCode,
                senderCity) With {
            .AccountNo = _session.DataSet.tabCreditors.FindByCreditorID(creditorID).CreditorNo
        }

        Dim sampleVatID As String = "DE123456789"

        ' Distinct non-blank EUInfo values across the invoice's valid booking rows are candidates
        ' for the VAT ID.
        Dim bookingTakeVatID As List(Of String) =
            (From bl As DataSession.tabDatevBookingSetsRow In _session.DataSet.tabDatevBookingSets
             Where bl.IsValidRow AndAlso bl.InvoiceID = invoiceID AndAlso Not String.IsNullOrWhiteSpace(bl.EUInfo)
            Select bl.EUInfo).Distinct.ToList

        ' The booking value wins only when it is unique. With none or with several different
        ' values, the sender address VATID is used, and if that is empty, the fixed value in
        ' sampleVatID.
        If bookingTakeVatID.Count = 1 Then
            supplierParty.VatID = bookingTakeVatID(0)

        ElseIf senderAddressRows(0).VATID <> "" Then
            supplierParty.VatID = senderAddressRows(0).VATID

        Else
            supplierParty.VatID = sampleVatID

        End If

        If senderAddressRows(0).Taxnumber <> "" Then supplierParty.TaxNo = senderAddressRows(0).Taxnumber

        Return supplierParty
    End Function

    ''' <summary>
    ''' Builds line items for one invoice and appends each valid booking row to bookingSets, which
    ''' GetInvoices relies on for its counts. Without booking rows, a single item is returned:
    ''' creditor name (40 characters at most), quantity 1, and a rate-0 price line with the invoice
    ''' total as gross when that total is non-zero.
    ''' </summary>
    Private Function GetInvoiceItems(ByVal invoiceRow As InvoiceDataSet.tabZUSARow, ByVal bookingSets As List(Of DataSession.tabDatevBookingSetsRow), ByVal additionalBookingInfo As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.AdditionalInfo) As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceItem)

        Dim invoiceItems As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceItem)

        Dim datevBookingSetRows As List(Of DataSession.tabDatevBookingSetsRow) = (From bookingSet As DataSession.tabDatevBookingSetsRow In _session.DataSet.tabDatevBookingSets
                                                                                 Where bookingSet.IsValidRow AndAlso bookingSet.InvoiceID = invoiceRow.InvoiceID).ToList

        If datevBookingSetRows Is Nothing OrElse datevBookingSetRows.Count = 0 Then
            Dim invoiceItemDescription As String = _session.DataSet.tabCreditors.FindByCreditorID(invoiceRow.CreditorID).CreditorName
            If invoiceItemDescription.Length > 40 Then invoiceItemDescription = invoiceItemDescription.Substring(0, 40)

            Dim invoiceItemQuantity As Decimal = 1

            Dim invoiceItemLines As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PriceLineAmount)
            Dim invoiceItemLine As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PriceLineAmount = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PriceLineAmount(0)

            If invoiceRow.TotalInvoiceAmount <> 0 Then
                invoiceItemLine.GrossAmount = invoiceRow.TotalInvoiceAmount
            End If

            invoiceItemLines.Add(invoiceItemLine)

            Dim invoiceItem As New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceItem(invoiceItemDescription, invoiceItemQuantity, invoiceItemLines)
            invoiceItems.Add(invoiceItem)
        Else
            ' Every valid booking row yields exactly one line item, in the order the rows appear
            ' in tabDatevBookingSets.
            For Each datevBookingSetRow As DataSession.tabDatevBookingSetsRow In datevBookingSetRows
                bookingSets.Add(datevBookingSetRow)

                Dim invoiceItem As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceItem = Nothing

                Dim matchingTableViewResult As DataView = Nothing
                ' A failed lookup of the source invoice row is swallowed; the item then keeps the
                ' booking text and quantity 1.
                Try
                    matchingTableViewResult = _session.ShowMatchingInvoiceItem.GetMatchingInvoiceItem(datevBookingSetRow.InvoiceTableName,
                                                                                                       datevBookingSetRow.InvoicePrimaryKeyID)
                Catch ex As Exception
                    'Fehler
                End Try

                ' Description order: the booking text, else the creditor name; a found source row
                ' overrides both with its own description and quantity.
                Dim invoiceItemDescription As String = datevBookingSetRow.BookingText
                If invoiceItemDescription = "" Then
                    invoiceItemDescription = _session.DataSet.tabCreditors.FindByCreditorID(invoiceRow.CreditorID).CreditorName
                    If invoiceItemDescription.Length > 40 Then invoiceItemDescription = invoiceItemDescription.Substring(0, 40)
                End If

                Dim invoiceItemQuantity As Decimal = 1
                If Not matchingTableViewResult Is Nothing Then
                    invoiceItemDescription = GetInvoiceItemDescription(matchingTableViewResult)
                    invoiceItemQuantity = GetInvoiceItemQuantity(matchingTableViewResult)
                End If

                ' Quantity is cut, not rounded, to two decimals: 2.3456 becomes 2.34. Anything
                ' that ends up as 0, such as 0.004, is set to 1.
                invoiceItemQuantity = System.Math.Truncate(invoiceItemQuantity * 100) / 100
                If invoiceItemQuantity = 0 Then invoiceItemQuantity = 1

                ' Descriptions from booking or source row are limited to 39 characters, while the
                ' creditor-name fallbacks are limited to 40.
                If invoiceItemDescription.Length > 39 Then invoiceItemDescription = invoiceItemDescription.Substring(0, 39)

                ' A source row with an empty description would leave the item unnamed, so the
                ' creditor name is used again here.
                If invoiceItemDescription = "" Then
                    invoiceItemDescription = _session.DataSet.tabCreditors.FindByCreditorID(invoiceRow.CreditorID).CreditorName
                    If invoiceItemDescription.Length > 40 Then invoiceItemDescription = invoiceItemDescription.Substring(0, 40)
                End If

                Dim priceLineAmounts As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PriceLineAmount) = GetPriceLineAmounts(datevBookingSetRow)

                invoiceItem = New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.InvoiceItem(invoiceItemDescription, invoiceItemQuantity, priceLineAmounts)
                ' InvoicePosition of -1 or less means no position, and PositionNo then stays
                ' unset.
                If datevBookingSetRow.InvoicePosition > -1 Then invoiceItem.PositionNo = datevBookingSetRow.InvoicePosition

                invoiceItem.AccountingInfos = GetAccountingInfos(datevBookingSetRow, _session.DataSet.tabCreditors.FindByCreditorID(invoiceRow.CreditorID).CreditorName, additionalBookingInfo)

                invoiceItems.Add(invoiceItem)

            Next
        End If

        Return invoiceItems
    End Function

    ''' <summary>
    ''' Reads the description column that matches the table behind the view, always from its first
    ''' row. A view without rows would throw, and an unknown table name throws ApplicationException.
    ''' </summary>
    Private Function GetInvoiceItemDescription(ByVal matchingInvoiceItem As DataView) As String
        Dim description As String = ""

        Select Case matchingInvoiceItem.Table.TableName
            Case "tabInvoiceItems"
                description = matchingInvoiceItem.Item(0)("ArticleDescription").ToString
            Case "tabAccountAssignments"
                description = matchingInvoiceItem.Item(0)("GoodsDescription").ToString
            Case "tabSumAmounts"
                description = matchingInvoiceItem.Item(0)("SumAmountName").ToString
            Case "tabInvoiceAmountChangingItems"
                description = matchingInvoiceItem.Item(0)("InvoiceAmountChangingItemName").ToString
            Case Else
                Throw New ApplicationException("Zeile kann nicht typisiert werden. Unbekannter Tabellenname: " & matchingInvoiceItem.Table.TableName)
        End Select

        Return description
    End Function

    ''' <summary>
    ''' Only tabInvoiceItems supplies a quantity (the Quantity column of the first row, converted
    ''' from Object). The other three known tables keep 1, and unknown tables throw, matching
    ''' GetInvoiceItemDescription.
    ''' </summary>
    Private Function GetInvoiceItemQuantity(ByVal matchingInvoiceItem As DataView) As Decimal
        Dim quantity As Decimal = 1

        Select Case matchingInvoiceItem.Table.TableName
            Case "tabInvoiceItems"
                quantity = matchingInvoiceItem.Item(0)("Quantity")
            Case "tabAccountAssignments"
            Case "tabSumAmounts"
            Case "tabInvoiceAmountChangingItems"
            Case Else
                Throw New ApplicationException("Zeile kann nicht typisiert werden. Unbekannter Tabellenname: " & matchingInvoiceItem.Table.TableName)
        End Select

        Return quantity
    End Function

    ''' <summary>
    ''' One price line per booking at the booking's normalised tax rate. The gross amount is
    ''' BookingSetAmountEUR with its sign taken from the debit/credit flag: 50.00 flagged "S"
    ''' becomes -50.00, while "H" or any other flag stays positive.
    ''' </summary>
    Private Function GetPriceLineAmounts(ByVal booking As DataSession.tabDatevBookingSetsRow) As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PriceLineAmount)
        Dim priceLineAmounts As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PriceLineAmount)
        Dim priceLineAmount As New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.PriceLineAmount(booking.TaxRate.Normalize)

        Dim amount As Decimal = booking.BookingSetAmountEUR
        If booking.DebitCredit = "S" Then amount = -1 * amount

        priceLineAmount.GrossAmount = amount

        priceLineAmounts.Add(priceLineAmount)

        Return priceLineAmounts
    End Function

    ''' <summary>
    ''' Returns one accounting entry per booking, posting to the booking's ContraAccount with its
    ''' BookingKey as BU code.
    ''' </summary>
    Private Function GetAccountingInfos(ByVal booking As DataSession.tabDatevBookingSetsRow,
                                        ByVal creditorName As String, ByVal additionalInfo As Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.AdditionalInfo) As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.AccountingInfo)

        Dim accountInfos As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.AccountingInfo)

        ' An empty booking text falls back to the creditor name, cut to
        ' Converter.BOOKINGTEXTMAXLENGTH.
        Dim accountText As String = booking.BookingText
        If accountText = "" Then
            accountText = creditorName
            If accountText.Length > Converter.BOOKINGTEXTMAXLENGTH Then accountText = accountText.Substring(0, Converter.BOOKINGTEXTMAXLENGTH)
        End If

        Dim accountingInfo As New Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice.AccountingInfo(accountText) With
            {
                .Account = booking.ContraAccount,
                .BUCode = booking.BookingKey
            }
        ' Cost center and cost unit are cut to their first 8 characters and are set only when
        ' non-empty.
        If Not booking.CostCenter = "" Then accountingInfo.CostCenter = Left(booking.CostCenter, 8)
        If Not booking.CostUnit = "" Then accountingInfo.CostUnit = Left(booking.CostUnit, 8)

        ' An exchange rate of zero or less is left out.
        If booking.CurrencyExchangeRate > 0 Then accountingInfo.ExchangeRate = booking.CurrencyExchangeRate
        ' The same AdditionalInfo instance from GetBookingAdditionalInfos is shared by all items
        ' of the invoice.
        If Not additionalInfo Is Nothing Then accountingInfo.AdditionalInfo = additionalInfo

        accountInfos.Add(accountingInfo)
        Return accountInfos
    End Function

    ''' <summary>
    ''' Looks up the invoice's voucher image in the archive and returns it as the only attachment
    ''' when it is a PDF or TIFF. A missing file throws. A file already recorded for another invoice
    ''' throws. Any other extension gives an empty list.
    ''' </summary>
    Private Function GetFiles(ByVal invoiceID As Integer) As GetFilesResult
        Dim result As GetFilesResult
        result.TakeFiles = Nothing
        Dim attachments As New List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryFile)

        Dim filePath As String = VoucherImageViewer.GetVoucherPath(_session.MandateSettings.ArchivePath, invoiceID, _session.InvoiceDataSet())

        If Not File.Exists(filePath) Then
            Throw New ApplicationException(String.Format(My.Resources.Resources.FileNotFoundMessage, filePath) & vbNewLine & My.Resources.Resources.FileNotAddedMessage)
        End If

        ' The extension test ignores case and surrounding whitespace, so ".PDF" and ".Tiff" are
        ' accepted.
        If filePath.ToLower.Trim.EndsWith(".pdf") Or filePath.ToLower.Trim.EndsWith(".tif") Or filePath.ToLower.Trim.EndsWith(".tiff") Then
            'Prüfen, ob ein solcher Anhang schon verwendet wurde
            If CheckMultipleTaken(filePath, invoiceID) = False Then
                attachments.Add(New Datev.Rewe.DatevXMLFactory3_0.FactoryFile(filePath))
            Else
                Throw New ApplicationException(String.Format(My.Resources.Resources.FileIsUsedMultipleTimesMessage, Path.GetFileName(filePath)) & vbNewLine & My.Resources.Resources.FileNotAddedMessage)
            End If
        End If

        result.TakeFiles = attachments

        Return result
    End Function

    ''' <summary>
    ''' Returns True when any other invoice has a valid type-1 voucher file row with the same file
    ''' name. Only the name part of the path is compared, with ordinary case-sensitive string
    ''' equality, so the same name in another folder still counts as taken.
    ''' </summary>
    Private Function CheckMultipleTaken(ByVal filePath As String, ByVal invoiceID As Integer) As Boolean
        'Die Archivdateien aller anderen Rechnungen durchgehen, ob mit dieser Datei schon ein Anhang erstellt worden ist.
        Dim multiple As Boolean = False
        Dim FileName As String = Path.GetFileName(filePath)

        Dim voucherFiles As List(Of InvoiceDataSet.tabVoucherFilesRow) = (From voucherFileRow As InvoiceDataSet.tabVoucherFilesRow In _session.InvoiceDataSet.tabVoucherFiles
                                                                          Where voucherFileRow.IsValidRow AndAlso voucherFileRow.InvoiceID <> invoiceID AndAlso voucherFileRow.VoucherFileType = 1 AndAlso voucherFileRow.VoucherFileName = FileName).ToList

        If Not voucherFiles Is Nothing AndAlso voucherFiles.Count > 0 Then multiple = True

        Return multiple

    End Function

    ''' <summary>
    ''' Wraps the attachment list returned by GetFiles; TakeFiles is never left Nothing on a normal
    ''' return.
    ''' </summary>
    Friend Structure GetFilesResult
        Friend TakeFiles As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryFile)
    End Structure

    ''' <summary>
    ''' Carries the factory invoices and the counters from GetInvoices back to WriteDatevBookings.
    ''' As a structure, it is copied on assignment, so WriteDatevBookings reads each field out right
    ''' after the call.
    ''' </summary>
    Friend Structure GetInvoicesResult
        Friend Invoices As List(Of Datev.Rewe.DatevXMLFactory3_0.FactoryInvoice)
        Friend BookingSetsCount As Integer
        Friend MergedBookingSetsCount As Integer
        Friend PayableBookingSetsCount As Integer
        Friend PayableInvoiceCount As Integer
        ''' <summary>
        ''' Total number of attachments across all invoices; it only grows when GetFiles returned a
        ''' non-empty list.
        ''' </summary>
        Friend VoucherFileCount As Integer
    End Structure

End Class
