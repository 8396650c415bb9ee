' Builds a zipped document package from a list of invoice rows and reports what went into it.
' WriteDatevBookings is the entry point: it prepares a work folder and a target folder, has
' GetInvoices turn every row into a factory invoice, and hands those invoices, with the header
' from GetDocument, to the DatevXMLFactory, which writes and zips them. GetInvoice assembles each
' invoice from the session's tables through the Get… helpers: header, footer with tax lines and
' payment terms, invoice and supplier parties, items with accounting infos, and voucher files.
' Counters are summed in a GetInvoicesResult that is passed down by reference. They end up in the
' returned ExportResult.
Option Explicit On
Option Strict On

Imports EM3.V2.Base

Friend Class DatevDocumentPackage5Writer

    ''' <summary>
    ''' Set once by the constructor. Every lookup below reads its tables, mandate settings and
    ''' helpers through this session.
    ''' </summary>
    Private ReadOnly _session As Session = Nothing

    Friend Sub New(parent As Session)
        Me._session = parent
    End Sub

    ''' <summary>
    ''' Fixed name of the export format this writer produces.
    ''' </summary>
    Friend ReadOnly Property ExportFormat As String
        Get
            Return "Datev-Document-Package_5_0"
        End Get
    End Property

    ''' <summary>
    ''' Precondition: invoices holds at least one row, because First and Last on the sorted list
    ''' throw on an empty list. Returns an ExportResult with only Cancel set when the user stops an
    ''' oversized export, and full counts otherwise. Failures inside the Try leave as a
    ''' WriteDatevFileFailedException.
    ''' </summary>
    Friend Function WriteDatevBookings(exportPath As String, invoices As List(Of InvoiceDataSet.tabZUSARow)) As ExportResult

        Dim exportResult As New ExportResult
        Dim writeDatevXMLResult As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.DatevXMLFactory.WriteDatevXMLResult
        Dim zipName As String = ""
        Dim invoicesCount As Integer = 0
        Dim bookingSetsCount As Integer = 0
        Dim payableBookingSetsCount As Integer = 0
        ' GetInvoices adds the ID of every input row to this list, payable or not. So
        ' ExportedInvoiceCount counts all invoices, while PayableInvoiceCount counts only the
        ' payable ones.
        Dim exportedInvoiceIDs As New List(Of Integer)
        ' Receives every valid booking-set row of the exported invoices, which GetInvoiceItems
        ' collects and GetInvoice appends.
        Dim exportedBookingSets As New List(Of DataSession.tabDatevBookingSetsRow)
        Dim mergedBookingSets As New List(Of DataSession.tabDatevBookingSetsRow)
        Dim exportedBookingFiles As New List(Of String)
        Dim totalBookingSetsCount As Integer = 0
        Dim totalMergedBookingSetsCount As Integer = 0
        Dim voucherFileCount As Integer = 0
        ' True only when the user picks Cancel in the size warning. It decides whether the result
        ' carries any counts.
        Dim cancel As Boolean = False

        Dim zusaList As List(Of InvoiceDataSet.tabZUSARow) = invoices
        ' Sorting by BookingPeriod lets First and Last give the earliest and latest period. Rows
        ' with periods March, January and February yield January as first and March as last.
        Dim zusaListSorted As List(Of InvoiceDataSet.tabZUSARow) = zusaList.OrderBy(Function(currentRow) currentRow.BookingPeriod).ToList
        Dim firstBookingPeriod = zusaListSorted.First.BookingPeriod
        Dim lastBookingPeriod = zusaListSorted.Last.BookingPeriod


        'exportPath muss um Arbeitsverzeichnis und Zielverzeichnis erweitert werden.
        Dim workPath As String = exportPath & "\Arbeitsverzeichnis"
        ' Both folders are created before the Try. The factory can then write into them, and the
        ' catch block can list workPath without a missing-folder exception.
        If System.IO.Directory.Exists(workPath) = False Then
            System.IO.Directory.CreateDirectory(workPath)
        End If
        Dim targetPath As String = exportPath & "\Zielverzeichnis"
        If System.IO.Directory.Exists(targetPath) = False Then
            System.IO.Directory.CreateDirectory(targetPath)
        End If

        Try

            'Documents
            Dim document As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryDocument = GetDocument(_session.MandateSettings.MandateSettingsRow.MandateNo)

            ' All factory invoices are built before the zip name is known. A missing address,
            ' mixed accounts or currencies, a missing voucher file or a zero-amount invoice
            ' without bookings throws here, before anything is written.
            Dim getInvoicesResult As GetInvoicesResult = GetInvoices(invoices, exportedInvoiceIDs, exportedBookingSets)
            Dim listOfInvoices = getInvoicesResult.Invoices
            totalBookingSetsCount = getInvoicesResult.BookingSetsCount
            totalMergedBookingSetsCount = getInvoicesResult.MergedBookingSetsCount
            payableBookingSetsCount = getInvoicesResult.PayableBookingSetsCount
            invoicesCount = getInvoicesResult.PayableInvoiceCount
            voucherFileCount = getInvoicesResult.VoucherFileCount

            ' The period in the zip name comes from the invoices' InvoiceDate values, not from the
            ' booking periods used for the result.
            Dim periodFrom As DateTime = (From currentInvoice In listOfInvoices Select currentInvoice.HeaderInfoProperty.InvoiceDate).Min
            Dim periodTo As DateTime = (From currentInvoice In listOfInvoices Select currentInvoice.HeaderInfoProperty.InvoiceDate).Max
            ' The name is the fixed prefix, the mandate number, the smallest and largest invoice
            ' date as ddMMyyyy, and a timestamp. Repeated exports of the same period therefore get
            ' different names.
            zipName = "DatevDocumentPackage5_" & _session.MandateSettings.MandateSettingsRow.MandateNo.ToString & "_" & Format(periodFrom, "ddMMyyyy") & "_" & Format(periodTo, "ddMMyyyy") & "_" & Universal.TimeStamp & ".zip"

            ' An existing file of the same name stops the export before the factory runs, so an
            ' earlier package in the target folder is not overwritten.
            If System.IO.File.Exists(targetPath & "\" & zipName) = True Then
                Throw New WriteDatevFileFailedException(Converter.Messenger.Message(237).Text(targetPath & "\" & zipName))
            End If
            ' The factory gets the work and target folders and the zip name. The checks below look
            ' for the result at targetPath\zipName.
            Dim datevDocument5 = New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.DatevXMLFactory(document, listOfInvoices, workPath, targetPath, zipName)
            writeDatevXMLResult = datevDocument5.CreateDatevDocumentPackage()

            ' If no file exists at that path, nothing is added to exportedBookingFiles and the
            ' result lists no files.
            If System.IO.File.Exists(targetPath & "\" & zipName) Then
                Dim fi As New System.IO.FileInfo(targetPath & "\" & zipName)
                ' The limit is 52428800 bytes, which is 50 × 1024 × 1024, the 50MB named in the
                ' warning. A file of exactly that size passes without a prompt.
                If fi.Length > 52428800 Then
                    ' System.Math.Round rounds to even. A file of 52953088 bytes is 50.5 MB and is
                    ' shown as "50MB" although it is over the limit.
                    Dim filesize = System.Math.Round(fi.Length / 1024 / 1024)
                    ' OK keeps the oversized package and records it. Cancel removes the work files
                    ' and the zip, and turns the whole call into a cancelled result without
                    ' counts.
                    If MessageBox.Show("Die exportierte Datei ist größer als 50MB. (" & filesize.ToString & "MB)" & ControlChars.NewLine & "Möglicherweise gibt es Probleme beim Import nach Datev." & ControlChars.NewLine & "In diesem Fall wählen Sie weniger Belege zum Export aus und versuchen es erneut." & ControlChars.NewLine & ControlChars.NewLine & "Wählen Sie OK oder Abbrechen.", "Größenüberschreitung Exportdatei Datev Document Package (5.0)", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then

                        'Arbeitsverzeichnis wieder löschen sofern es remaining Files gibt
                        Universal.CleanDirectory(workPath)

                        'Zip Datei auch wieder löschen
                        For Each currentFile In System.IO.Directory.GetFiles(targetPath)
                            If System.IO.File.Exists(currentFile) Then
                                ' Matching is by substring, so any file in the target folder whose
                                ' path contains zipName is deleted.
                                If currentFile.Contains(zipName) Then
                                    System.IO.File.Delete(currentFile)
                                End If
                            End If
                        Next

                        cancel = True
                    Else
                        exportedBookingFiles.Add(targetPath & "\" & zipName)
                        cancel = False
                    End If
                Else
                    ' Below the limit the package is recorded without a prompt. After any of these
                    ' paths, the mandate's work path and this export's work folder are cleaned.
                    exportedBookingFiles.Add(targetPath & "\" & zipName)
                End If
            End If

            'Nachdem die Docs gezipped sind Temp-Verzeichnis wieder löschen
            'Dateien
            Universal.CleanDirectory(_session.MandateSettings.WorkPath)
            'Ordner
            Universal.CleanDirectory(workPath)

        Catch ex As Exception
            'Alle Files und Verzeichnisse auch bei Exception löschen.
            'Dateien
            For Each currentFile In System.IO.Directory.GetFiles(workPath)
                ' On failure, files directly in workPath are removed first, then the files and
                ' folders one level down. workPath itself stays.
                If System.IO.File.Exists(currentFile) = True Then
                    System.IO.File.Delete(currentFile)
                End If
            Next
            'Verzeichnisse
            For Each currentDirectory In System.IO.Directory.GetDirectories(workPath)
                For Each currentFile In System.IO.Directory.GetFiles(currentDirectory)
                    If System.IO.File.Exists(currentFile) Then
                        System.IO.File.Delete(currentFile)
                    End If
                Next
                ' Directory.Delete without the recursive flag needs an empty folder, which the
                ' file loop just above provides for this level.
                If System.IO.Directory.Exists(currentDirectory) Then
                    System.IO.Directory.Delete(currentDirectory)
                End If
            Next
            ' Select Case True runs the first case whose condition is True. A
            ' WriteDatevFileFailedException, such as the one for an existing zip, is rethrown
            ' unchanged by Throw. This keeps its stack trace and leaves that existing file alone.
            Select Case True
                Case TypeOf ex Is WriteDatevFileFailedException
                    Throw
                Case Else
                    ' If the failure came before zipName was set, this path ends in a backslash
                    ' and names no file. File.Exists is then False and nothing is deleted.
                    If System.IO.File.Exists(targetPath & "\" & zipName) Then
                        System.IO.File.Delete(targetPath & "\" & zipName)
                    End If
                    ' Every other exception is wrapped with message 239, carrying the original
                    ' message and stack trace in its text.
                    Throw New WriteDatevFileFailedException(Converter.Messenger.Message(239).Text(ex.Message & ControlChars.NewLine & ex.StackTrace))
            End Select
        End Try

        ' A cancelled export reports nothing but the flag. The counts gathered before the prompt
        ' are dropped.
        If cancel = True Then
            exportResult.Cancel = True
        Else
            exportResult.Cancel = False
            exportResult.ExportedBookingSetCount = totalBookingSetsCount
            exportResult.ExportedMergedBookingSetCount = totalMergedBookingSetsCount
            ' The amount sum comes from the factory's result, not from the rows counted here.
            exportResult.ExportedBookingSetSum = writeDatevXMLResult.InvoiceBookingSetSumAmount
            exportResult.ExportedFiles = exportedBookingFiles
            ' Counts every input invoice, including those that are not payable.
            exportResult.ExportedInvoiceCount = exportedInvoiceIDs.Count
            exportResult.PayableInvoiceCount = invoicesCount
            exportResult.ExportedInvoiceIDs = exportedInvoiceIDs
            ' Only voucher files actually attached by GetFiles are counted.
            exportResult.ExportedVoucherFileCount = voucherFileCount
            exportResult.PayableBookingSetCount = payableBookingSetsCount
            ' First and last booking period come from the input rows sorted at the start, not from
            ' the invoice dates used in the zip name.
            exportResult.FirstBookingPeriod = firstBookingPeriod
            exportResult.LastBookingPeriod = lastBookingPeriod
        End If

        Return exportResult

    End Function

    ''' <summary>
    ''' Builds the package header from the parent's serial number and major program version, the
    ''' mandate's adviser number and the given mandate number.
    ''' </summary>
    Private Function GetDocument(ByVal mandateNo As Integer) As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryDocument

        Dim generatingInfo As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryDocument.GeneratingInfo(_session.Parent.SerialNo, _session.Parent.ProgramVersionMajor)

        Return New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryDocument(generatingInfo, _session.MandateSettings.MandateSettingsRow.DatevAdviserNo, mandateNo)

    End Function

    ''' <summary>
    ''' Turns each input row into a factory invoice in input order. It records each InvoiceID in
    ''' invoiceIDs and lets GetInvoice append booking sets and add to the counters in the returned
    ''' result.
    ''' </summary>
    Private Function GetInvoices(invoiceListRows As List(Of InvoiceDataSet.tabZUSARow), invoiceIDs As List(Of Integer), bookingSets As List(Of DataSession.tabDatevBookingSetsRow)) As GetInvoicesResult

        Dim result As New GetInvoicesResult
        result.Invoices = Nothing
        result.BookingSetsCount = 0
        result.MergedBookingSetsCount = 0

        Dim listOfInvoices As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice)

        ' A Nothing or empty list gives an empty Invoices list with all counters at zero.
        If invoiceListRows IsNot Nothing AndAlso invoiceListRows.Count > 0 Then


            For Each currentInvoiceListRow In invoiceListRows
                invoiceIDs.Add(currentInvoiceListRow.InvoiceID)


                Dim account As Integer = 0
                ' Collects the distinct Account values of the invoice's valid booking sets. A
                ' package invoice allows only one supplier account.
                Dim accounts = (From currentRow In _session.DataSet.tabDatevBookingSets Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = currentInvoiceListRow.InvoiceID Select currentAccount = currentRow.Account).Distinct().ToList()
                ' Two or more accounts stop the export with an error naming the invoice. No
                ' booking sets leave account at 0, and that 0 goes to the supplier party.
                If accounts.Count > 1 Then
                    Throw New System.ApplicationException(String.Format(My.Resources.OnlyOneAccountAllowedInDocumentPackageMessage, currentInvoiceListRow.InvoiceID.ToString))
                ElseIf accounts.Count = 1 Then
                    account = accounts(0)
                End If
                ' result is a structure, so it is passed ByRef for the counters raised inside
                ' GetInvoice to reach the caller.
                Dim invoice As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice = GetInvoice(currentInvoiceListRow, bookingSets, result, account)
                listOfInvoices.Add(invoice)

            Next


        End If


        result.Invoices = listOfInvoices
        Return result

    End Function

    ''' <summary>
    ''' Assembles one factory invoice from its parts and raises the counters in the ByRef result. It
    ''' raises BookingSetsCount for every invoice, PayableInvoiceCount and both booking-set counts
    ''' only for payable ones, and VoucherFileCount for attached files.
    ''' </summary>
    Private Function GetInvoice(invoiceRow As InvoiceDataSet.tabZUSARow, bookingSets As List(Of DataSession.tabDatevBookingSetsRow), ByRef result As GetInvoicesResult, account As Integer) As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice

        Dim invoiceBookingSets As New List(Of DataSession.tabDatevBookingSetsRow)
        Dim invoice As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice = Nothing
        Dim headerInfo As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.HeaderInfo = GetHeaderInfo(invoiceRow)
        Dim footerInfo As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.FooterInfo = GetFooterInfo(invoiceRow)
        Dim invoiceParty As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceParty = GetInvoiceParty(invoiceRow.InvoiceID)
        Dim supplierParty As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.SupplierParty = GetSupplierParty(invoiceRow.InvoiceID, account)
        Dim additionalBookingInfo As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.AdditionalInfo = GetBookingAdditionalInfos(invoiceRow.InvoiceID)
        ' GetInvoiceItems also fills invoiceBookingSets with the rows it turned into items. The
        ' next two lines depend on that.
        Dim invoiceItems As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceItem) = GetInvoiceItems(invoiceRow, invoiceBookingSets, additionalBookingInfo)

        ' Adds this invoice's booking sets to the caller's shared list and to the running count.
        bookingSets.AddRange(invoiceBookingSets)
        result.BookingSetsCount += invoiceBookingSets.Count

        ' The invoice format is looked up by the invoice's type ID in the parent's table. Zero or
        ' several matches stop the export, so exactly one row must exist.
        Dim invoiceFormatRows = (From currentRow In _session.Parent.DataSet.tabInvoiceFormats Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceFormatIxnoviaID = invoiceRow.InvoiceTypeIxnoviaID).ToList
        If invoiceFormatRows Is Nothing OrElse invoiceFormatRows.Count <> 1 Then
            Throw New System.ApplicationException(String.Format(My.Resources.InvoiceRowNotFoundMessage, invoiceRow.InvoiceTypeIxnoviaID.ToString))
        End If

        ' The format's MergeBookings flag is passed to the factory invoice unchanged.
        Dim mergeBookings As Boolean = invoiceFormatRows(0).MergeBookings
        If invoiceRow.IsPayable Then
            result.PayableInvoiceCount += 1

            ' Booking sets are grouped on fifteen keys. Voucher number and EUInfo are compared
            ' lower-cased, the voucher number also trimmed, and DebitCredit upper-cased. Rows that
            ' differ only in letter case or surrounding spaces of those fields therefore land in
            ' one group.
            Dim compressedBookingSets = invoiceBookingSets.GroupBy(Function(currentBookingSet) New With {
                                                                       Key currentBookingSet.Account,
                                                                       Key currentBookingSet.ContraAccount,
                                                                       Key currentBookingSet.CostCenter,
                                                                       Key currentBookingSet.CostUnit,
                                                                       Key currentBookingSet.BookingKey,
                                                                       Key currentBookingSet.VoucherNo1.ToLower.Trim,
                                                                       Key currentBookingSet.VoucherDate,
                                                                       Key currentBookingSet.DebitCredit.ToUpper,
                                                                       Key currentBookingSet.TaxRate,
                                                                       Key currentBookingSet.Currency,
                                                                       Key currentBookingSet.CurrencyExchangeRate,
                                                                       Key currentBookingSet.EUInfo.ToLower,
                                                                       Key currentBookingSet.Datev_L_L_Code,
                                                                       Key currentBookingSet.DeliveryDate,
                                                                       Key currentBookingSet.BookingText
                                                                   }).Where(Function(currentGroup) currentGroup.Count > 0).ToList
            ' The count returned by GetPayableCompressedBookingSets is added to both the payable
            ' and the merged counters.
            Dim mergedBookingSetsCount = _session.MandateZusa.GetPayableCompressedBookingSets(compressedBookingSets)
            result.PayableBookingSetsCount += mergedBookingSetsCount
            result.MergedBookingSetsCount += mergedBookingSetsCount

        End If

        ' Every invoice is built as an incoming invoice. Only the header's type distinguishes
        ' invoices from credit notes.
        invoice = New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice(Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceType.Incoming,
                                                                                 headerInfo,
                                                                                 footerInfo,
                                                                                 invoiceParty,
                                                                                 supplierParty,
                                                                                 invoiceItems,
                                                                                 mergeBookings)


        'VoucherFiles
        Dim result2 As GetFilesResult = GetFiles(invoiceRow.InvoiceID)
        ' GetFiles returns an empty list for file types other than pdf and tif. Such an invoice
        ' gets no Files and adds nothing to VoucherFileCount.
        If result2.TakeFiles IsNot Nothing AndAlso result2.TakeFiles.Count > 0 Then
            invoice.Files = result2.TakeFiles
            result.VoucherFileCount += result2.TakeFiles.Count
        End If

        Return invoice

    End Function

    ''' <summary>
    ''' Builds the header from the voucher number, invoice date, invoice type and a booking period.
    ''' </summary>
    Private Function GetHeaderInfo(invoiceRow As InvoiceDataSet.tabZUSARow) As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.HeaderInfo

        Dim invoiceType As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.HeaderInfo.InvoiceType = Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.HeaderInfo.InvoiceType.NONE
        ' A Rechnung maps to BUCHUNGSVORLAGE, and a Gutschrift or Rechnungskorrektur to
        ' GUTSCHRIFT. Any other voucher type keeps NONE.
        Select Case invoiceRow.VoucherTypeID
            Case VoucherType.Rechnung.ID
                invoiceType = Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.HeaderInfo.InvoiceType.BUCHUNGSVORLAGE
            Case VoucherType.Gutschrift.ID, VoucherType.Rechnungskorrektur.ID
                invoiceType = Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.HeaderInfo.InvoiceType.GUTSCHRIFT
        End Select

        Dim bookingPeriod As Date = Nothing
        ' Lists the invoice's distinct DeliveryDateTo values in ascending order, so the first
        ' entry is the earliest end of a performance period.
        Dim performancePeriodDatesList = (From currentRow In Me._session.InvoiceDataSet.tabPerformancePeriod
                                          Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceRow.InvoiceID
                                          Order By currentRow.DeliveryDateTo Ascending
                                          Select currentRow.DeliveryDateTo).Distinct.ToList

        ' Without performance periods, the invoice's own BookingPeriod is used.
        If performancePeriodDatesList Is Nothing OrElse performancePeriodDatesList.Count = 0 Then
            bookingPeriod = invoiceRow.BookingPeriod
        Else
            bookingPeriod = performancePeriodDatesList(0)
        End If

        ' When delivery dates are usable and the adjust flag is set, a booking period after the
        ' invoice date is pulled back to the invoice date.
        If Me._session.MandateExports.GetDeliveryDateUseable = True AndAlso Me._session.MandateExports.GetUseAndAdjustDeliveryDate.AdjustDeliveryDate = True Then
            If bookingPeriod > invoiceRow.InvoiceDate Then
                bookingPeriod = invoiceRow.InvoiceDate
            End If
        End If

        Dim voucherNo As String = ""
        Dim bookingSets = (From currentBookingSet In Me._session.DataSet.tabDatevBookingSets Where Extensions.IsValidRow(currentBookingSet) AndAlso currentBookingSet.InvoiceID = invoiceRow.InvoiceID).ToList

        ' Without booking sets, the voucher number is derived from the invoice number. The regex
        ' below keeps only letters, digits and $ % & * + - /, so "RE 12#A/3" becomes "RE12A/3",
        ' and the result is then cut to 36 characters.
        If bookingSets Is Nothing OrElse bookingSets.Count = 0 Then

            ' Replace without allowed Chars ($ % & * + - /)
            voucherNo = System.Text.RegularExpressions.Regex.Replace(invoiceRow.InvoiceNo, "[^0-9a-zA-Z$%&*+\-/]", "")

            ' AreaLength from VoucherNo max 36
            If voucherNo.Length > 36 Then
                voucherNo = voucherNo.Substring(0, 36)
            End If
        Else
            ' With booking sets, the first row's VoucherNo1 is taken as it stands, without
            ' filtering or shortening.
            voucherNo = bookingSets(0).VoucherNo1
        End If

        Dim headerInfo As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.HeaderInfo(voucherNo, invoiceRow.InvoiceDate, invoiceType, bookingPeriod)
        Return headerInfo

    End Function

    ''' <summary>
    ''' Builds the "Beleginfo" additional info from the name of the invoice's original voucher file,
    ''' capped at 210 characters. Every accounting info of the invoice shares it.
    ''' </summary>
    Private Function GetBookingAdditionalInfos(invoiceID As Integer) As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.AdditionalInfo

        Dim additionalInfo As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.AdditionalInfo = Nothing
        Dim beleginfo As String = ""
        Dim origBeleg As String = ""
        Dim beleginfo2 As String = ""

        'Original Belegname auslesen
        Dim voucherFilesList As List(Of InvoiceDataSet.tabVoucherFilesRow) = (From currentRow In Me._session.InvoiceDataSet.tabVoucherFiles Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceID AndAlso currentRow.VoucherFileType = 1).ToList
        ' Only rows with VoucherFileType 1 are considered, and the first match supplies the file
        ' name.
        If voucherFilesList IsNot Nothing AndAlso voucherFilesList.Count > 0 Then
            origBeleg = "Orig.Beleg:"
            origBeleg = origBeleg & voucherFilesList(0).VoucherFileName
            ' The prefix "Orig.Beleg:" has 11 characters. A file name of 200 characters would make
            ' 211, so the bare name is used instead.
            If origBeleg.Length > 210 Then
                origBeleg = voucherFilesList(0).VoucherFileName
            End If
        End If

        ' beleginfo2 is never filled, so beleginfo is the original-file text followed by a comma.
        beleginfo = origBeleg & "," & beleginfo2

        ' A bare name of 210 characters or more, plus the comma, is cut back to 210 here.
        If beleginfo.Length > 210 Then
            beleginfo = beleginfo.Substring(0, 210)
        End If

        If beleginfo.Length > 0 Then
            additionalInfo = New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.AdditionalInfo("Beleginfo", beleginfo)
        End If

        Return additionalInfo

    End Function

    ''' <summary>
    ''' Builds the footer with a single total amount holding the invoice total, its currency and its
    ''' tax lines, plus payment conditions when there are any.
    ''' </summary>
    Private Function GetFooterInfo(invoiceRow As InvoiceDataSet.tabZUSARow) As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.FooterInfo

        Dim footerInfo As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.FooterInfo = Nothing

        'TotalAmounts
        Dim totalAmounts As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TotalAmount)
        Dim primaryCurrency As String = ""

        'TaxLines..
        Dim taxLineList As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TaxLine)

        Dim bookingSets = (From currentRow In _session.DataSet.tabDatevBookingSets Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceRow.InvoiceID).ToList

        ' Without booking sets, the currency comes from the invoice's CurrencyID and a single 0.00
        ' tax line is used.
        If bookingSets Is Nothing OrElse bookingSets.Count = 0 Then

            'Primary currency IDs
            primaryCurrency = Currency.CodeByID(invoiceRow.CurrencyID)

            'Ohne Kontierung IXNOVIA-RegelID Nr. 1115 ff. nur dann, wenn keine Summen, TAX-Codes, RechnungsBetrag mitgeteilt wurden. Dann nicht exportieren.
            Dim taxLine As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TaxLine(0.00D)
            taxLineList.Add(taxLine)

            ' An invoice with neither booking sets nor a total amount stops the export with
            ' message 240.
            If invoiceRow.TotalInvoiceAmount = 0 Then
                Throw New WriteDatevFileFailedException(Converter.Messenger.Message(240).Text())
            End If

        Else

            'Primary currency IDs
            Dim primaryCurrencies = (From currentRow In _session.DataSet.tabDatevBookingSets Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceRow.InvoiceID Select currentRow.Currency).Distinct.ToList
            ' All booking sets of one invoice must share a currency. Two or more distinct
            ' currencies throw.
            If primaryCurrencies IsNot Nothing AndAlso primaryCurrencies.Count > 1 Then
                Throw New System.ApplicationException(String.Format(My.Resources.DifferentCurrenciesMessage, invoiceRow.InvoiceID.ToString))
            End If
            ' The list has at least one entry here, because the branch is only reached when
            ' booking sets exist.
            primaryCurrency = primaryCurrencies(0)

            'TaxLines..
            taxLineList = GetTaxLines(invoiceRow.InvoiceID)
            ' Tax lines from the invoice's sum amounts take precedence. Only when none match are
            ' they derived from the booking sets.
            If taxLineList Is Nothing OrElse taxLineList.Count = 0 Then
                taxLineList = GetBookingTaxLines(invoiceRow)
            End If


        End If

        ' The total is the invoice's TotalInvoiceAmount, whichever way the tax lines were
        ' obtained.
        Dim totalAmount As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TotalAmount(taxLineList, invoiceRow.TotalInvoiceAmount, primaryCurrency)

        totalAmounts.Add(totalAmount)

        footerInfo = New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.FooterInfo(totalAmounts)

        'PaymentConditions
        Dim paymentConditions As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PaymentCondition) = GetPaymentConditions(invoiceRow.InvoiceID)
        ' An empty payment term yields an empty list, and the footer's PaymentConditions is then
        ' left unset.
        If paymentConditions IsNot Nothing AndAlso paymentConditions.Count > 0 Then
            footerInfo.PaymentConditions = paymentConditions
        End If

        Return footerInfo

    End Function

    ''' <summary>
    ''' Makes one tax line per matching sum-amount row, with gross and net amounts and the
    ''' normalized tax rate. It returns an empty list when nothing matches, which makes
    ''' GetFooterInfo fall back to booking sets.
    ''' </summary>
    Private Function GetTaxLines(invoiceID As Integer) As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TaxLine)

        Dim taxLineList As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TaxLine)
        ' Rows must have SumAmountLevel 0 and SumAmountChangingItemType 1, and a SumAmountVATType
        ' other than 6.
        Dim sumAmountsList = (From currentRow In Me._session.InvoiceDataSet.tabSumAmounts Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceID AndAlso currentRow.SumAmountLevel = 0 AndAlso currentRow.SumAmountChangingItemType = 1 AndAlso Not currentRow.SumAmountVATType = 6).ToList

        If sumAmountsList IsNot Nothing AndAlso sumAmountsList.Count > 0 Then
            For Each currentSumAmount In sumAmountsList

                Dim taxLine As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TaxLine(currentSumAmount.SumAmountTaxRate.Normalize) With {.GrossAmount = currentSumAmount.SumAmountGross, .NetAmount = currentSumAmount.SumAmountNet}

                ' A zero VAT amount is not set, so the tax line keeps its own default.
                If currentSumAmount.SumAmountVAT <> 0 Then
                    taxLine.TaxAmount = currentSumAmount.SumAmountVAT
                End If

                taxLineList.Add(taxLine)
            Next
        End If

        Return taxLineList

    End Function

    ''' <summary>
    ''' Derives tax lines from the invoice's booking sets, one per distinct TaxRate, with a gross
    ''' amount as the net of credit and debit bookings.
    ''' </summary>
    Private Function GetBookingTaxLines(invoiceListRow As InvoiceDataSet.tabZUSARow) As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TaxLine)

        Dim taxLineList As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TaxLine)
        Dim invoiceID As Integer = invoiceListRow.InvoiceID

        Dim invoiceBookingSets = (From currentRow In _session.DataSet.tabDatevBookingSets Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceListRow.InvoiceID)

        Dim grouped = invoiceBookingSets.GroupBy(Function(currentRow) currentRow.TaxRate, Function(currentRow) currentRow, Function(TaxRate, b) New With {.TaxRate = TaxRate, .Group = b}).Where(Function(b) b.Group.Count > 0)

        Dim groupedBookingSets As List(Of List(Of DataSession.tabDatevBookingSetsRow)) = grouped.Select(Function(b) b.Group.ToList).ToList
        ' Empty groups cannot arise from GroupBy, so this throws only when the invoice has no
        ' valid booking sets.
        If groupedBookingSets Is Nothing OrElse groupedBookingSets.Count = 0 Then
            Throw New System.ApplicationException(String.Format(My.Resources.NoTaxGroupMessage, invoiceListRow.InvoiceID.ToString))
        End If

        For Each currentTaxGroup In groupedBookingSets
            Try
                ' Gross amount is the sum of "H" amounts minus the sum of "S" amounts in EUR.
                ' Bookings at 19 of 119 H and 19 S give 100. Rows with any other DebitCredit value
                ' are ignored.
                Dim taxLine As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.TaxLine(currentTaxGroup(0).TaxRate.Normalize) With {.GrossAmount = currentTaxGroup.Where(Function(currentBooking) currentBooking.DebitCredit = "H").Sum(Function(currentBookingSet) currentBookingSet.BookingSetAmountEUR) - currentTaxGroup.Where(Function(currentBooking) currentBooking.DebitCredit = "S").Sum(Function(currentBookingSet) currentBookingSet.BookingSetAmountEUR)}
                taxLineList.Add(taxLine)
            Catch ex As Exception
                ' Wraps any error with the invoice number and date and keeps the original as the
                ' inner exception.
                Throw New ApplicationException(ex.Message & ControlChars.NewLine & "Beleg " & invoiceListRow.InvoiceNo & " vom " & invoiceListRow.InvoiceDate.ToShortDateString & ControlChars.NewLine, ex)
            End Try
        Next

        Return taxLineList

    End Function

    ''' <summary>
    ''' Returns at most one payment condition, taken from the invoice row's PaymentCondition text
    ''' and cut to 60 characters.
    ''' </summary>
    Private Function GetPaymentConditions(invoiceID As Integer) As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PaymentCondition)

        'Die Zahlungsziele müssen in der Rechnung angegeben werden!
        'Sollte das Zahlungsziel länger als 60 Zeichen lang sein, wird es abgeschnitten.
        'Es darf nur ein Zahlungsziel in der Rechnung stehen.
        '"von Description wird die die Bezeichnung in der Rechnung abgeschnitten."
        'Max Length of the Description 60
        Dim paymentConditions As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PaymentCondition)
        ' FindByInvoiceID looks the invoice row up by key in the session's tabZUSA table.
        Dim description As String = Me._session.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID).PaymentCondition
        If description <> "" Then
            If description.Length > 60 Then
                description = description.Substring(0, 60)
            End If
            Dim paymentCondition As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PaymentCondition(description)
            paymentConditions.Add(paymentCondition)
        End If

        Return paymentConditions

    End Function

    Private Function GetInvoiceParty(invoiceID As Integer) As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceParty

        Dim invoiceParty As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceParty = Nothing

        ' Uses the first valid invoice address of the invoice. None at all stops the export.
        Dim addresses As List(Of InvoiceDataSet.tabAddressesRow) = (From currentRow In _session.InvoiceDataSet.tabAddresses Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceID AndAlso currentRow.AddressTypeID = AddressType.InvoiceAddress.ID).ToList
        If addresses Is Nothing OrElse addresses.Count = 0 Then
            Throw New System.ApplicationException(String.Format(My.Resources.NoInvoicePartyAddressMessage, invoiceID.ToString))
        Else
            Try
                ' If building the party from that address throws, the first row of
                ' tabDatevDocumentPackage5Export supplies name, postal code, city and street
                ' instead. If that table is empty, the method returns Nothing.
                invoiceParty = New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceParty(addresses(0).AddressName, addresses(0).PostalCode, addresses(0).City)
            Catch ex As Exception
                If _session.DataSet.tabDatevDocumentPackage5Export.Rows.Count > 0 Then
                    Dim datevDocumentPackage5Exports As DataSession.tabDatevDocumentPackage5ExportRow = CType(_session.DataSet.tabDatevDocumentPackage5Export.Rows(0), DataSession.tabDatevDocumentPackage5ExportRow)
                    If datevDocumentPackage5Exports IsNot Nothing Then
                        invoiceParty = New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceParty(datevDocumentPackage5Exports.AddressName, datevDocumentPackage5Exports.PostalCode, datevDocumentPackage5Exports.City)
                        invoiceParty.Street = datevDocumentPackage5Exports.Address
                    End If
                End If
            End Try
        End If

        Return invoiceParty

    End Function

    ''' <summary>
    ''' Builds the supplier from the first sender address, with the account found by GetInvoices and
    ''' the best available VAT ID and tax number. No sender address stops the export.
    ''' </summary>
    Private Function GetSupplierParty(invoiceID As Integer, accountNo As Integer) As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.SupplierParty

        Dim supplierParty As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.SupplierParty = Nothing

        Dim addresses As List(Of InvoiceDataSet.tabAddressesRow) = (From currentRow In _session.InvoiceDataSet.tabAddresses Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceID AndAlso currentRow.AddressTypeID = AddressType.SenderAddress.ID).ToList
        If addresses Is Nothing OrElse addresses.Count = 0 Then
            Throw New System.ApplicationException(String.Format(My.Resources.NoSupplierPartyAdressMessage, invoiceID.ToString))
        Else
            ' Blank postal code or city falls back to these fixed values, so the party never gets
            ' an empty one.
            Dim defaultPostalCode As String = "99999"
            Dim defaultCity As String = "leer"
            If addresses(0).PostalCode.Trim <> "" Then
                defaultPostalCode = addresses(0).PostalCode.Trim
            End If
            If addresses(0).City.Trim <> "" Then
                defaultCity = addresses(0).City.Trim
                ' The city is cut to 30 characters. The postal code is only trimmed.
                If defaultCity.Length > 30 Then
                    defaultCity = defaultCity.Substring(0, 30)
                End If
            End If
            supplierParty = New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.SupplierParty(addresses(0).AddressName, defaultPostalCode, defaultCity) With {.AccountNo = accountNo}
            Dim defaultVatID As String = "DE123456789"
            Dim bookingSetVatIDsList = (From b In _session.DataSet.tabDatevBookingSets
                                        Where Extensions.IsValidRow(b) AndAlso b.InvoiceID = invoiceID AndAlso Not String.IsNullOrWhiteSpace(b.EUInfo)
                                        Select b.EUInfo).Distinct.ToList
            ' The VAT ID comes from the booking sets only when they carry exactly one distinct
            ' non-blank EUInfo. Otherwise the address's VATID is used, and then the fixed default.
            If bookingSetVatIDsList.Count = 1 Then
                supplierParty.VatID = bookingSetVatIDsList(0)
            Else
                If addresses(0).VATID <> "" Then
                    supplierParty.VatID = addresses(0).VATID
                Else
                    supplierParty.VatID = defaultVatID
                End If
            End If

            'STNR
            If addresses(0).Taxnumber <> "" Then
                supplierParty.TaxNo = addresses(0).Taxnumber
            End If

        End If

        Return supplierParty

    End Function

    ''' <summary>
    ''' Makes the invoice items and adds each booking set used to the caller's list. It makes one
    ''' item per valid booking set, or a single item from the invoice total when the invoice has no
    ''' bookings.
    ''' </summary>
    Private Function GetInvoiceItems(invoiceRow As InvoiceDataSet.tabZUSARow, bookingSets As List(Of DataSession.tabDatevBookingSetsRow), additionalBookingInfo As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.AdditionalInfo) As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceItem)

        Dim listOfInvoiceItems As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceItem)

        Dim invoiceBookingSets As List(Of DataSession.tabDatevBookingSetsRow) = (From currentRow In _session.DataSet.tabDatevBookingSets Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceRow.InvoiceID).ToList
        ' Without bookings, the item uses the creditor name cut to 40 characters, quantity 1 and a
        ' price line at rate 0. The gross is set only for a non-zero total.
        If invoiceBookingSets Is Nothing OrElse invoiceBookingSets.Count = 0 Then
            Dim description As String = _session.DataSet.tabCreditors.FindByCreditorID(invoiceRow.CreditorID).CreditorName
            If description.Length > 40 Then
                description = description.Substring(0, 40)
            End If
            Dim quantity As Decimal = 1
            Dim priceLineAmounts As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PriceLineAmount)
            Dim priceLineAmount As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PriceLineAmount(0)
            If invoiceRow.TotalInvoiceAmount <> 0 Then
                priceLineAmount.GrossAmount = invoiceRow.TotalInvoiceAmount
            End If
            priceLineAmounts.Add(priceLineAmount)
            Dim invoiceItem As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceItem(description, quantity, priceLineAmounts)
            listOfInvoiceItems.Add(invoiceItem)
        Else
            For Each currentBookingSet In invoiceBookingSets
                ' Every booking set turned into an item is handed back to GetInvoice through this
                ' list.
                bookingSets.Add(currentBookingSet)
                Dim invoiceItem As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceItem = Nothing

                Dim matchingInvoiceItem As DataView = Nothing
                Try
                    ' Any failure to find the matching source line is swallowed and leaves
                    ' matchingInvoiceItem as Nothing, so the booking text is used.
                    matchingInvoiceItem = Me._session.ShowMatchingInvoiceItem.GetMatchingInvoiceItem(currentBookingSet.InvoiceTableName, currentBookingSet.InvoicePrimaryKeyID)
                Catch iex As Exception
                End Try

                ' Description order: booking text, then the creditor name, and a found source
                ' line's description overrides both.
                Dim description As String = currentBookingSet.BookingText
                If description = "" Then
                    description = _session.DataSet.tabCreditors.FindByCreditorID(invoiceRow.CreditorID).CreditorName
                    If description.Length > 40 Then
                        description = description.Substring(0, 40)
                    End If
                End If

                Dim quantity As Decimal = 1
                If Not (matchingInvoiceItem Is Nothing) Then
                    ' A matching source line replaces both description and quantity.
                    ' GetInvoiceItemQuantity only changes the quantity for tabInvoiceItems.
                    description = GetInvoiceItemDescription(matchingInvoiceItem)
                    quantity = GetInvoiceItemQuantity(matchingInvoiceItem)
                End If
                ' Zwei Stellen nach Komma kürzen
                quantity = System.Math.Truncate(quantity * 100) / 100

                ' Quantity darf nicht 0 sein!
                If quantity = 0 Then
                    ' The truncation just above keeps two decimals without rounding: 2.456 becomes
                    ' 245.6, then 245, then 2.45. An input of 0.004 truncates to 0 and is raised
                    ' to 1 here.
                    quantity = 1
                End If

                'Description max Length is 39
                If description.Length > 39 Then
                    ' Any description is cut to 39 characters at this point, including a
                    ' creditor-name fallback of 40.
                    description = description.Substring(0, 39)
                End If

                'Description darf nicht leer sein, sonst kann das Dokumentenformat nicht importiert werden. 
                If description = "" Then
                    ' A source line with an empty description falls back to the creditor name
                    ' again. This runs after the 39-character cut, so up to 40 characters remain.
                    description = _session.DataSet.tabCreditors.FindByCreditorID(invoiceRow.CreditorID).CreditorName
                    If description.Length > 40 Then
                        description = description.Substring(0, 40)
                    End If
                End If

                Dim priceLineAmounts As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PriceLineAmount) = GetPriceLineAmounts(currentBookingSet)

                invoiceItem = New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.InvoiceItem(description, quantity, priceLineAmounts)

                ' Only non-negative InvoicePosition values are set. -1 and below leave PositionNo
                ' unset.
                If currentBookingSet.InvoicePosition > -1 Then
                    invoiceItem.PositionNo = currentBookingSet.InvoicePosition
                End If

                ' The creditor name is passed as the fallback booking text, and the shared
                ' Beleginfo is attached to the accounting info.
                invoiceItem.AccountingInfos = GetAccountingInfos(currentBookingSet, _session.DataSet.tabCreditors.FindByCreditorID(invoiceRow.CreditorID).CreditorName, additionalBookingInfo)

                listOfInvoiceItems.Add(invoiceItem)

            Next

        End If

        Return listOfInvoiceItems

    End Function

    ''' <summary>
    ''' Reads the description column of the first row of the matching view, chosen by the name of
    ''' its source table. Any other table name throws.
    ''' </summary>
    Private Function GetInvoiceItemDescription(matchingInvoiceItem As DataView) As String

        Dim description As String = ""
        Select Case matchingInvoiceItem.Table.TableName
            Case "tabInvoiceItems"
                description = matchingInvoiceItem(0)("ArticleDescription").ToString
            Case "tabAccountAssignments"
                description = matchingInvoiceItem(0)("GoodsDescription").ToString
            Case "tabSumAmounts"
                description = matchingInvoiceItem(0)("SumAmountName").ToString
            Case "tabInvoiceAmountChangingItems"
                description = matchingInvoiceItem(0)("InvoiceAmountChangingItemName").ToString
            Case Else
                Throw New System.ApplicationException(String.Format(My.Resources.NoLineTypeMessage, matchingInvoiceItem.Table.TableName))
        End Select
        Return description

    End Function

    ''' <summary>
    ''' Only tabInvoiceItems rows carry a quantity. The other three known tables keep 1, and an
    ''' unknown table throws.
    ''' </summary>
    Private Function GetInvoiceItemQuantity(matchingInvoiceItem As DataView) As Decimal

        Dim quantity As Decimal = 1
        Select Case matchingInvoiceItem.Table.TableName
            Case "tabInvoiceItems"
                quantity = CType(matchingInvoiceItem(0)("Quantity"), Decimal)
            Case "tabAccountAssignments"
            Case "tabSumAmounts"
            Case "tabInvoiceAmountChangingItems"
            Case Else
                Throw New System.ApplicationException(String.Format(My.Resources.NoRowTypeMessage & matchingInvoiceItem.Table.TableName))
        End Select
        Return quantity

    End Function

    ''' <summary>
    ''' Makes a single price line at the booking's normalized tax rate, whose gross is the EUR
    ''' amount. The amount is negated for "S", so 100 S gives -100 and 100 H gives 100, matching the
    ''' sign rule in GetBookingTaxLines.
    ''' </summary>
    Private Function GetPriceLineAmounts(booking As DataSession.tabDatevBookingSetsRow) As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PriceLineAmount)

        Dim priceLineAmounts As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PriceLineAmount)
        Dim priceLineAmount As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.PriceLineAmount(booking.TaxRate.Normalize)
        Dim sum As Decimal = booking.BookingSetAmountEUR
        If booking.DebitCredit = "S" Then
            sum = sum * (-1)
        End If
        priceLineAmount.GrossAmount = sum
        priceLineAmounts.Add(priceLineAmount)
        Return priceLineAmounts

    End Function

    ''' <summary>
    ''' Builds one accounting info per booking: the contra account, booking key, cost centre, cost
    ''' unit, exchange rate and additional info, with the booking text or the shortened creditor
    ''' name as description.
    ''' </summary>
    Private Function GetAccountingInfos(booking As DataSession.tabDatevBookingSetsRow, creditorName As String, additionalInfo As Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.AdditionalInfo) As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.AccountingInfo)

        Dim accountingInfo As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.AccountingInfo)
        Dim description As String = booking.BookingText
        If description = "" Then
            description = creditorName
            If description.Length > Converter.BOOKINGTEXTMAXLENGTH Then
                description = description.Substring(0, Converter.BOOKINGTEXTMAXLENGTH)
            End If
        End If
        ' Account takes the booking's ContraAccount, not its Account. Convert.ToUInt16 throws for
        ' a booking key outside 0 to 65535.
        Dim accountInfo As New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice.AccountingInfo(description) With {.Account = booking.ContraAccount, .BUCode = Convert.ToUInt16(booking.BookingKey)}
        If booking.CostCenter <> "" Then
            accountInfo.CostCenter = booking.CostCenter
        End If
        If booking.CostUnit <> "" Then
            accountInfo.CostUnit = booking.CostUnit
        End If
        ' Only positive exchange rates are set. Zero or negative leaves the field unset.
        If booking.CurrencyExchangeRate > 0 Then
            accountInfo.ExchangeRate = booking.CurrencyExchangeRate
        End If

        If additionalInfo IsNot Nothing Then
            accountInfo.AdditionalInfo = additionalInfo
        End If

        accountingInfo.Add(accountInfo)

        Return accountingInfo

    End Function

    ''' <summary>
    ''' Finds the invoice's archived voucher image and returns it as the only file when it is a pdf
    ''' or tif file. A missing file, or a file name shared with another invoice, stops the export.
    ''' </summary>
    Private Function GetFiles(invoiceID As Integer) As GetFilesResult

        Dim result As New GetFilesResult
        result.TakeFiles = Nothing
        Dim voucherFiles As New List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryFile)

        Dim pdfInvoiceImagePath As String = VoucherImageViewer.GetVoucherPath(_session.MandateSettings.ArchivePath, invoiceID, _session.InvoiceDataSet)
        ' The path must exist on disk, whatever its type, or the export stops here.
        If System.IO.File.Exists(pdfInvoiceImagePath) = False Then
            Throw New System.ApplicationException(String.Format(My.Resources.FileNotFoundMessage, pdfInvoiceImagePath) & ControlChars.NewLine & My.Resources.FileNotAddedMessage)
        End If

        ' The extension test is case-insensitive after trimming. Other extensions give an empty
        ' list, not an error.
        If pdfInvoiceImagePath.ToLower.Trim.EndsWith(".pdf") Or pdfInvoiceImagePath.ToLower.Trim.EndsWith(".tif") Or pdfInvoiceImagePath.ToLower.Trim.EndsWith(".tiff") Then
            ' A file whose name another invoice also uses as its original voucher stops the export
            ' instead of being added twice.
            If CheckMultipleTaken(pdfInvoiceImagePath, invoiceID) = False Then
                voucherFiles.Add(New Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryFile(pdfInvoiceImagePath))
            Else
                Throw New System.ApplicationException(String.Format(My.Resources.FileIsUsedMultipleTimesMessage, System.IO.Path.GetFileName(pdfInvoiceImagePath)) & ControlChars.NewLine & My.Resources.FileNotAddedMessage)
            End If
        End If

        result.TakeFiles = voucherFiles

        Return result

    End Function

    ''' <summary>
    ''' Returns True when another invoice has a valid VoucherFileType 1 row with the same file name.
    ''' Only the name is compared, not the folder.
    ''' </summary>
    Private Function CheckMultipleTaken(filePath As String, invoiceID As Integer) As Boolean

        Dim multipleTaken As Boolean = False

        Dim fileName As String = System.IO.Path.GetFileName(filePath)

        Dim result As Integer = 0

        Dim voucherFilesList As List(Of InvoiceDataSet.tabVoucherFilesRow) = (From currentRow In _session.InvoiceDataSet.tabVoucherFiles Where Extensions.IsValidRow(currentRow) AndAlso currentRow.InvoiceID <> invoiceID AndAlso currentRow.VoucherFileType = 1 AndAlso currentRow.VoucherFileName = fileName).ToList
        If voucherFilesList IsNot Nothing AndAlso voucherFilesList.Count > 0 Then
            multipleTaken = True
        End If

        Return multipleTaken

    End Function

    ''' <summary>
    ''' Accumulates the built invoices and counters across GetInvoices and GetInvoice. As a
    ''' structure it must be passed ByRef for the updates to persist.
    ''' </summary>
    Friend Structure GetInvoicesResult
        Friend Invoices As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryInvoice)
        Friend BookingSetsCount As Integer
        Friend MergedBookingSetsCount As Integer
        Friend PayableBookingSetsCount As Integer
        Friend PayableInvoiceCount As Integer
        Friend VoucherFileCount As Integer
    End Structure

    ''' <summary>
    ''' Carries the voucher files for one invoice: an empty list when none apply, never Nothing
    ''' after GetFiles returns.
    ''' </summary>
    Friend Structure GetFilesResult
        Friend TakeFiles As List(Of Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.FactoryFile)
    End Structure


End Class
