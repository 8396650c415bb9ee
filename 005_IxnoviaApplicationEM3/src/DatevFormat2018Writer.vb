' Exports invoice bookings as DATEV booking-batch CSV files, one set of files per booking month,
' and archives a copy of each file. WriteDatevBookings groups the given ZUSA rows by booking
' period and calls WriteOneDatevFile for each group. In December it first splits off rows whose
' invoice year differs from the booking year into a separate accruals file. WriteOneDatevFile
' reads each invoice's valid booking sets from the session dataset and either merges them by a
' composite key or writes them one by one. It builds AccountingRecord entries with additional info
' lines and passes them, with a file header, to AccountingFileWriter. The ExportResult of each
' file is added into one overall result, and all data access goes through the Session passed to
' the constructor.
Imports System.IO
Imports System.Text
Imports Ixnovia.Company.Datev.Rewe.Model.V1
Imports Ixnovia.Company.Datev.Rewe.Writer
Imports EM3.V2.Base

''' <summary>
''' Holds only the session, so every export reads mandate settings, datasets and progress reporting
''' from whatever the session currently holds.
''' </summary>
Friend Class DatevFormat2018Writer
    ''' <summary>
    ''' Bucht Dateien für aktuellen Mandanten und gegebenen Zeitraum
    ''' </summary>
    Public Function WriteDatevBookings(exportPath As String, zusaRows As List(Of InvoiceDataSet.tabZUSARow), datevDocumentLinkType As DatevDocumentLinkTypes) As ExportResult
        ' Filled only after the loop from the running totals below. An exception in any period
        ' leaves nothing returned, while files already written for earlier periods stay in the
        ' export and archive folders.
        Dim result As New ExportResult()

        'Zuerst die Abgrenzungsrechnungen und Amortisierungsbuchungen pro Monat buchen, alle anderen Rechnungen anschliessend buchen!

        Dim currentInvoiceYear As Date
        ' The default Date value marks rows without a booking period. Those rows are excluded from
        ' the period list and are not matched by any period pass below.
        currentInvoiceYear = New DateTime

        ' Running totals, summed from every WriteOneDatevFile result. The payable counts come only
        ' from invoices flagged IsPayable that have booking sets.
        Dim exportedBookingSetCount As Integer = 0
        Dim exportedMergedBookingSetCount As Integer = 0
        Dim exportedFiles As New List(Of String)

        Dim exportedBookingSetSum As Decimal = 0
        Dim payableBookingSetCount As Integer = 0
        Dim payableInvoiceCount As Integer = 0
        ' Collects invoice IDs across all files written. Its count becomes ExportedInvoiceCount.
        Dim exportedInvoiceIDs As New List(Of Integer)

        ' Distinct booking periods in ascending order, so files are written chronologically.
        ' Distinct compares full Date values, while each pass below matches rows on month and year
        ' only.
        Dim bookingPeriods As List(Of Date) = (From currentRow In zusaRows
                                               Where currentRow.BookingPeriod <> currentInvoiceYear
                                               Order By currentRow.BookingPeriod
                                               Select currentRow.BookingPeriod).Distinct.ToList
        ' An empty input list, or one in which no row has a booking period, stops the export
        ' before any file is written.
        If bookingPeriods Is Nothing OrElse bookingPeriods.Count = 0 Then Throw New ApplicationException("Die Liste mit den unterschiedlichen Buchungsperioden ist leer.")

        ' .Date drops any time part. Because the list is sorted, the first and last entries are
        ' the earliest and latest periods.
        result.FirstBookingPeriod = bookingPeriods(0).Date
        result.LastBookingPeriod = bookingPeriods.Last.Date

        For Each currentBookingPeriod As Date In bookingPeriods
            Dim month As Integer = currentBookingPeriod.Month

            ' December is split in two. Rows booked in December whose invoice date lies in another
            ' year go to a file with the suffix _Abgrenzungen, which is written before the
            ' remaining December rows. Example: for period 12/2023, an invoice dated 05.01.2024
            ' goes to the _Abgrenzungen file and one dated 10.12.2023 goes to the normal file.
            If month = 12 Then
                'Buchungen auf Abgrenzungsbuchungen und Amortisierungsbuchungen prüfen

                'Abgrenzungs- bzw. Amortisierungsbuchungen buchen
                Dim fittingInvoicesAmortisation As List(Of InvoiceDataSet.tabZUSARow) = (From currentInvoice In zusaRows
                                                                                             Where currentInvoice.BookingPeriod.Month = currentBookingPeriod.Month AndAlso
                                                                                                 currentInvoice.BookingPeriod.Year = currentBookingPeriod.Year AndAlso
                                                                                                 currentInvoice.InvoiceDate.Year <> currentBookingPeriod.Year).ToList

                'Buchen der für diesen Monat erstellten Abgrenzungsrechnungen
                If fittingInvoicesAmortisation IsNot Nothing AndAlso fittingInvoicesAmortisation.Count > 0 Then
                    'Amortisierungsbuchung buchen
                    Dim oneExportresultAmortisation As ExportResult = WriteOneDatevFile(currentBookingPeriod, exportPath, fittingInvoicesAmortisation, "_Abgrenzungen", datevDocumentLinkType)
                    ' Adds this file's counts, sum, files and IDs to the running totals. The same
                    ' accumulation follows every WriteOneDatevFile call in this method.
                    exportedBookingSetCount += oneExportresultAmortisation.ExportedBookingSetCount
                    exportedMergedBookingSetCount += oneExportresultAmortisation.ExportedMergedBookingSetCount
                    exportedFiles.AddRange(oneExportresultAmortisation.ExportedFiles)
                    exportedBookingSetSum += oneExportresultAmortisation.ExportedBookingSetSum
                    exportedInvoiceIDs.AddRange(oneExportresultAmortisation.ExportedInvoiceIDs)
                    payableBookingSetCount += oneExportresultAmortisation.PayableBookingSetCount
                    payableInvoiceCount += oneExportresultAmortisation.PayableInvoiceCount
                End If

                'Periodische Abgrenzungsrechnungen
                Dim fittingInvoicesPeriodencheck As List(Of InvoiceDataSet.tabZUSARow) = (From currentInvoice In zusaRows
                                                                                          Where currentInvoice.BookingPeriod.Month = currentBookingPeriod.Month AndAlso
                                                                                            currentInvoice.BookingPeriod.Year = currentBookingPeriod.Year AndAlso
                                                                                            fittingInvoicesAmortisation.Contains(currentInvoice) = False).ToList

                ' The remaining December rows are those not already taken for the accruals file;
                ' Contains compares row references. If the accruals list was empty, every December
                ' row lands here. In this branch an empty remainder writes no file and raises no
                ' error, unlike the other months.
                If fittingInvoicesPeriodencheck IsNot Nothing AndAlso fittingInvoicesPeriodencheck.Count > 0 Then
                    'Periodenabgrenzungsbuchung buchen
                    Dim oneExportresultPeriodenabgrenzung As ExportResult = WriteOneDatevFile(currentBookingPeriod, exportPath, fittingInvoicesPeriodencheck, "", datevDocumentLinkType)
                    exportedBookingSetCount += oneExportresultPeriodenabgrenzung.ExportedBookingSetCount
                    exportedMergedBookingSetCount += oneExportresultPeriodenabgrenzung.ExportedMergedBookingSetCount
                    exportedFiles.AddRange(oneExportresultPeriodenabgrenzung.ExportedFiles)
                    exportedBookingSetSum += oneExportresultPeriodenabgrenzung.ExportedBookingSetSum
                    exportedInvoiceIDs.AddRange(oneExportresultPeriodenabgrenzung.ExportedInvoiceIDs)
                    payableBookingSetCount += oneExportresultPeriodenabgrenzung.PayableBookingSetCount
                    payableInvoiceCount += oneExportresultPeriodenabgrenzung.PayableInvoiceCount
                End If
            Else
                'alle anderen Buchungsperioden können aus dem oberen Teil so übernommen werden:

                Dim fittingInvoices As List(Of InvoiceDataSet.tabZUSARow)
                ' Matches on month and year only, so the day stored in BookingPeriod does not
                ' split a month's rows within one pass.
                fittingInvoices = (From currentInvoice In zusaRows
                                   Where currentInvoice.BookingPeriod.Month = currentBookingPeriod.Month AndAlso
                                     currentInvoice.BookingPeriod.Year = currentBookingPeriod.Year).ToList

                ' Aborts the whole export when a period has no matching rows. Files already
                ' written for earlier periods are kept.
                If fittingInvoices Is Nothing OrElse fittingInvoices.Count = 0 Then
                    Throw New ApplicationException("Zur Buchungsperiode " & Format(currentBookingPeriod, "MM.yyyy") & " wurde keine passende Rechnung gefunden.")
                End If

                'Datevdatei+Sammeldatei schreiben
                Dim oneExportresult As ExportResult = WriteOneDatevFile(currentBookingPeriod, exportPath, fittingInvoices, "", datevDocumentLinkType)
                exportedBookingSetCount += oneExportresult.ExportedBookingSetCount
                exportedMergedBookingSetCount += oneExportresult.ExportedMergedBookingSetCount
                exportedFiles.AddRange(oneExportresult.ExportedFiles)
                exportedBookingSetSum += oneExportresult.ExportedBookingSetSum
                exportedInvoiceIDs.AddRange(oneExportresult.ExportedInvoiceIDs)
                payableBookingSetCount += oneExportresult.PayableBookingSetCount
                payableInvoiceCount += oneExportresult.PayableInvoiceCount
            End If
        Next

        ' ExportedInvoiceCount counts the collected IDs, which include invoices without booking
        ' sets. ExportedVoucherFileCount is always 0 here.
        result.ExportedBookingSetCount = exportedBookingSetCount
        result.ExportedMergedBookingSetCount = exportedMergedBookingSetCount
        result.ExportedBookingSetSum = exportedBookingSetSum
        result.ExportedFiles = exportedFiles
        result.ExportedInvoiceCount = exportedInvoiceIDs.Count
        result.PayableInvoiceCount = payableInvoiceCount
        result.ExportedInvoiceIDs = exportedInvoiceIDs
        result.ExportedVoucherFileCount = 0
        result.PayableBookingSetCount = payableBookingSetCount

        Return result
    End Function

    ''' <summary>
    ''' Buchungsdatei schreiben
    ''' </summary>
    Private Function WriteOneDatevFile(bookingPeriod As Date, exportPath As String, fittingInvoices As List(Of InvoiceDataSet.tabZUSARow), datevFileAddition As String, datevDocumentLinkType As DatevDocumentLinkTypes) As ExportResult
        ' Writes one DATEV file for the given invoices. The records of all invoices are collected
        ' in one list and written once after the loop, so the file appears only when every invoice
        ' has been processed. The result carries this file's counts, sum, invoice IDs and its
        ' export path.
        Dim result As New ExportResult

        Dim currentInvoice As InvoiceDataSet.tabZUSARow

        Dim streamEncoding As Encoding = Encoding.GetEncoding(1252)
        Dim datevStreamWriter As StreamWriter = Nothing

        Dim exportedBookingSetSum As Decimal = 0

        Dim currentBookingSetCount As Integer = 0
        Dim exportedBookingSetCount As Integer = 0
        Dim mergedBookingSetCount As Integer = 0
        Dim writtenBookingSetCount As Integer = 0
        Dim payableBookingSetCount As Integer = 0
        Dim payableInvoiceCount As Integer = 0

        Dim exportedFiles As New List(Of String)
        Dim exportedInvoiceIDs As New List(Of Integer)

        Dim accountingRecartds As New List(Of AccountingRecord)

        ' The file covers the booking month: the first day is set here and the last day is derived
        ' below.
        Dim fileMonthBegin As New Date(bookingPeriod.Year, bookingPeriod.Month, 1)
        Dim fileYear As Integer = bookingPeriod.Year
        Dim fileMonth As Integer = bookingPeriod.Month

        ' The month end is found as next month minus one day, and only its Day is kept. Example:
        ' 01.02.2024 becomes 01.03.2024, then 29.02.2024, so fileMonthEnd is 29.02.2024. This
        ' gives the month's last day when bookingPeriod is the first of its month.
        Dim fileMonthEndTemp As DateTime = bookingPeriod.AddMonths(1)
        fileMonthEndTemp = fileMonthEndTemp.AddDays(-1)
        Dim fileMonthEnd As New Date(fileYear, fileMonth, fileMonthEndTemp.Day)

        Dim fileNameTimeStamp As String

        fileNameTimeStamp = Universal.TimeStamp
        ' Name pattern: EXTF_<MandateNo>_<begin ddMMyyyy>_<end ddMMyyyy>_<timestamp><suffix>.csv,
        ' e.g. EXTF_1234_01122023_31122023_<timestamp>_Abgrenzungen.csv. The suffix keeps the two
        ' December files apart.
        Dim datevFileName As String = "EXTF_" & _session.MandateSettings.MandateSettingsRow.MandateNo.ToString() & "_" & Format(fileMonthBegin, "ddMMyyyy") & "_" & Format(fileMonthEnd, "ddMMyyyy") & "_" & fileNameTimeStamp & datevFileAddition & ".csv"

        ' The fiscal-year start is looked up for this booking period, so a period that falls in a
        ' new fiscal year gets that year's start in the header.
        Dim fiscalYearBegin = _session.MandateSettings.GetFiscalYearBegin(bookingPeriod)
        ' Header of a DATEV booking batch (data category 21) marked as draft, standard evaluation,
        ' EUR, format version 9 and not committed. DateFrom and DateTo repeat the file's month
        ' range, and LedgerAccountsLength comes from the mandate's account-length setting.
        Dim header As Ixnovia.Company.Datev.Rewe.Writer.FileHeader = New Ixnovia.Company.Datev.Rewe.Writer.FileHeader With {
            .DateFrom = New Date(fileMonthBegin.Year, fileMonthBegin.Month, fileMonthBegin.Day),
            .DateTo = New Date(fileMonthEnd.Year, fileMonthEnd.Month, fileMonthEnd.Day),
            .ClientNumber = _session.MandateSettings.MandateSettingsRow.MandateNo,
            .CSVFormatVersionNumber = CSVFormatVersionNumber._1_00,
            .FormatVersion = 9,
            .AdvisorNumber = _session.MandateSettings.MandateSettingsRow.DatevAdviserNo,
            .DataCategoryID = Ixnovia.Company.Datev.Rewe.Writer.DataCategoryID._21_Buchungsstapel,
            .AccountingTransactionType = Ixnovia.Company.Datev.Rewe.Writer.AccountingTransactionType._1_Entwurf,
            .AccountingPurpose = Ixnovia.Company.Datev.Rewe.Writer.AccountingPurpose._0_Standardauswertung,
            .Comitted = 0,
            .CurrencyCode = "EUR",
            .Origin = Nothing,
            .FiscalYearBegin = fiscalYearBegin,
            .LedgerAccountsLength = _session.MandateSettings.MandateSettingsRow.ImpersonalAccountsLength,
            .Description = "EM3_ER_" & Format(fileMonthBegin, "ddMMyyyy") & "_" & Format(fileMonthEnd, "ddMMyyyy")
            }

        'Aktuelle Rechnung einlesen
        Try

            ' Each invoice adds zero or more records to the shared list. Its ID is recorded after
            ' its records, whether or not it had booking sets.
            For Each currentInvoice In fittingInvoices
                currentBookingSetCount = currentBookingSetCount + 1

                'Progressbar auffüllen
                _session.OnProgressCurrent("Buchungen exportieren...Datev-Dateien erstellen (Rechnung " & currentBookingSetCount.ToString & " von " & fittingInvoices.Count.ToString & ")")

                'Summe der jeweiligen Rechnung
                Dim bookingSetSum As Decimal = 0

                'Noch nicht komprimierte Buchungen einlesen
                Dim pendingBookingSets = _session.DataSet.tabDatevBookingSets.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.InvoiceID = currentInvoice.InvoiceID).ToList

                ' For an invoice without booking sets, no record is written. Its
                ' TotalInvoiceAmount still enters the exported sum, always with a positive sign,
                ' and its ID is still counted as exported.
                If pendingBookingSets Is Nothing OrElse pendingBookingSets.Count = 0 Then
                    exportedBookingSetSum += currentInvoice.TotalInvoiceAmount
                Else
                    'komprimierte Buchungen erstellen
                    Dim compressedBookingSets = pendingBookingSets.GroupBy(Function(currentBookingSet) New With {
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
                                                }).Where(Function(currentGroup) currentGroup.Count > 0)

                    ' Built once, because both the payable count and the merge loop use the
                    ' groups.
                    Dim compressedBookingSetsList = compressedBookingSets.ToList()

                    'Anzahl bestätigter Rechnungen hoch (zahlungsflusstechnisch)
                    If currentInvoice.IsPayable Then
                        ' Payable counts are taken for every payable invoice with booking sets,
                        ' whether or not its format merges bookings.
                        payableBookingSetCount += _session.MandateZusa.GetPayableCompressedBookingSets(compressedBookingSetsList)
                        payableInvoiceCount += 1
                    End If

                    'Daten der passenden Formatdefinition ermitteln
                    Dim fittingInvoiceFormats As List(Of DataBase.tabInvoiceFormatsRow) = (From currentInvoiceFormatsRow In _session.Parent.DataSet.tabInvoiceFormats Where currentInvoiceFormatsRow.IsValidRow AndAlso currentInvoiceFormatsRow.InvoiceFormatIxnoviaID = currentInvoice.InvoiceTypeIxnoviaID).ToList
                    ' Exactly one valid invoice format must match the invoice type. None or
                    ' several abort the whole file.
                    If fittingInvoiceFormats Is Nothing OrElse fittingInvoiceFormats.Count <> 1 Then Throw New ApplicationException(String.Format(My.Resources.IDNotFoundMessage, currentInvoice.InvoiceTypeIxnoviaID.ToString))

                    ' The format flag decides between one record per group (merge) and one record
                    ' per booking set.
                    Dim mergeBookings As Boolean = fittingInvoiceFormats(0).MergeBookings

                    If mergeBookings Then
                        ' In merge mode ExportedBookingSetCount still counts the raw booking sets,
                        ' while mergedBookingSetCount counts one per written group. For example,
                        ' five sets in two groups add 5 and 2.
                        exportedBookingSetCount += pendingBookingSets.Count

                        If compressedBookingSetsList Is Nothing OrElse compressedBookingSetsList.Count = 0 Then Throw New ApplicationException("Die Buchungen konnten nicht verdichtet werden.")

                        'Buchungen durchlaufen
                        For Each currentBookingSetGroup In compressedBookingSetsList
                            ' writtenBookingSetCount spans all invoices in this file, so the limit
                            ' is per file. At most 99999 records are built, and the next one
                            ' throws before it is created.
                            If writtenBookingSetCount = 99999 Then
                                Throw New ApplicationException("Die maximale Anzahl von 99999 Buchungen wurde überschritten." & ControlChars.CrLf & "Die Datev-Datei kann nicht erstellt werden.")
                            End If

                            Dim pendingBookingSetList As List(Of DataSession.tabDatevBookingSetsRow) = currentBookingSetGroup.ToList

                            ' EUR and foreign-currency amounts of the group are summed separately.
                            ' A foreign sum above zero switches the record to the foreign amount.
                            Dim bookingSetAmountEUR As Decimal = pendingBookingSetList.Sum(Function(currentBookingSet) currentBookingSet.BookingSetAmountEUR)
                            Dim bookingSetAmountForeignCurrency As Decimal = pendingBookingSetList.Sum(Function(currentBookingSet) currentBookingSet.ForeignCurrencyAmount)
                            ' The amount passes through a string and back; both decimal.ToString
                            ' and Convert.ToDecimal use the current culture. Under a culture with
                            ' comma decimals, 1234.56 becomes "1234,56", Replace finds no dot, and
                            ' the value reads back as 1234.56.
                            Dim amountString As String = bookingSetAmountEUR.ToString.Replace(".", "")
                            Dim currencyCode As String = "EUR"
                            Dim exchangeRateString As String = ""
                            If bookingSetAmountForeignCurrency > 0 Then
                                amountString = bookingSetAmountForeignCurrency.ToString.Replace(".", "")
                                currencyCode = currentBookingSetGroup.Key.Currency
                                ' The format rounds the rate to six decimals. For example,
                                ' 1.0823456 becomes "1,082346" under a comma culture and is read
                                ' back below as 1.082346.
                                exchangeRateString = Format(currentBookingSetGroup.Key.CurrencyExchangeRate, "0.000000")
                            End If

                            'Verknüpfung zum Beleg herstellen
                            Dim verknuepfung As String = ""
                            ' The link holds the invoice GUID, prefixed BEDI or DDMS according to
                            ' the link type, and wrapped on each side by two quote characters,
                            ' since each doubled quote in the literals yields one quote. Any other
                            ' link type leaves the field empty.
                            If datevDocumentLinkType = DatevDocumentLinkTypes.Als_Beleglink Then
                                verknuepfung = "BEDI """"" & currentInvoice.InvoiceGUID & """"""
                            ElseIf datevDocumentLinkType = DatevDocumentLinkTypes.Als_Beleglink_für_DDMS Then
                                verknuepfung = "DDMS """"" & currentInvoice.InvoiceGUID & """"""
                            End If

                            Dim accountingText As String = currentBookingSetGroup.Key.BookingText

                            ' CurrencyCode is taken from the group key even when there is no
                            ' foreign amount, so a EUR record carries whatever Currency its
                            ' booking sets hold.
                            Dim currentAccountingRecord As New AccountingRecord With {
                                .Amount = Convert.ToDecimal(amountString),
                                .DebitCreditIdentifier = pendingBookingSetList(0).DebitCredit.ToUpper,
                                .CurrencyCode = currentBookingSetGroup.Key.Currency
                            }
                            ' With a foreign amount, the EUR sum is kept as BaseAmount in EUR next
                            ' to the rounded rate.
                            If bookingSetAmountForeignCurrency > 0 Then
                                currentAccountingRecord.ExchangeRate = Convert.ToDecimal(exchangeRateString)
                                currentAccountingRecord.BaseAmount = bookingSetAmountEUR
                                currentAccountingRecord.BaseCurrencyCode = "EUR"
                            End If
                            currentAccountingRecord.AccountNo = currentBookingSetGroup.Key.Account
                            currentAccountingRecord.ContraAccountNo = currentBookingSetGroup.Key.ContraAccount
                            currentAccountingRecord.AccountingTransactionKey = currentBookingSetGroup.Key.BookingKey.ToString
                            currentAccountingRecord.Date = currentBookingSetGroup.Key.VoucherDate
                            ' Fields that are normalised in the key, or missing from it, come from
                            ' the first set of the group. VoucherNo1 and EUInfo keep their
                            ' original case, and VoucherNo2, which is not part of the key, is
                            ' taken from that first set only.
                            currentAccountingRecord.DocumentField1 = pendingBookingSetList(0).VoucherNo1
                            currentAccountingRecord.DocumentField2 = pendingBookingSetList(0).VoucherNo2
                            currentAccountingRecord.Text = accountingText
                            currentAccountingRecord.DocumentLink = verknuepfung
                            currentAccountingRecord.Cost1Field = currentBookingSetGroup.Key.CostCenter
                            currentAccountingRecord.Cost2Field = currentBookingSetGroup.Key.CostUnit
                            currentAccountingRecord.EuVatId = pendingBookingSetList(0).EUInfo
                            ' The L+L code is set only when it is above zero, and the delivery
                            ' date only when it differs from the default Date.
                            If currentBookingSetGroup.Key.Datev_L_L_Code > 0 Then
                                currentAccountingRecord.CasesRelatedToGoodsAndServices = currentBookingSetGroup.Key.Datev_L_L_Code
                            End If
                            currentAccountingRecord.Committed = 0
                            If currentBookingSetGroup.Key.DeliveryDate <> New Date Then
                                currentAccountingRecord.DeliveryDate = currentBookingSetGroup.Key.DeliveryDate
                            End If

                            Dim accountingInfo1 As String = ""
                            Dim accountingInfo1Content As String = ""
                            Dim accountingAddInfosCount As Integer = 0
                            'Vorhandene Belege verknüpfen
                            Dim oneVoucherFileRows As List(Of InvoiceDataSet.tabVoucherFilesRow) = _session.InvoiceDataSet.tabVoucherFiles.Where(Function(currentQueueRow) currentQueueRow.IsValidRow AndAlso currentQueueRow.InvoiceID = currentInvoice.InvoiceID AndAlso currentQueueRow.VoucherFileType = Global.EM3.V2.Base.EM3Invoice.VoucherFileTypes.VoucherImage).ToList
                            'Wenn Rechnungsscan vorhanden, dann "Info - Originalbeleg"-Buchung vornehmen
                            If oneVoucherFileRows IsNot Nothing AndAlso oneVoucherFileRows.Count > 0 Then
                                ' Only the first voucher image's file name is attached, split into
                                ' chunks of up to 210 characters, each stored as an Info -
                                ' Originalbeleg entry. Example: a 450-character name gives chunks
                                ' of 210, 210 and 30; an empty name adds nothing.
                                accountingInfo1 = "Info - Originalbeleg"
                                'Durchlaufe alle Zeichen des Dateinamens
                                accountingInfo1Content = ""
                                For index As Integer = 0 To oneVoucherFileRows(0).VoucherFileName.Length - 1
                                    'Bilde einen temporären Dateinamen davon
                                    accountingInfo1Content = accountingInfo1Content & oneVoucherFileRows(0).VoucherFileName.Chars(index)
                                    If accountingInfo1Content.Length = 210 Or index = oneVoucherFileRows(0).VoucherFileName.Length - 1 Then
                                        Dim accountingInfo As New AccountingRecordInfo
                                        accountingInfo.Type = accountingInfo1
                                        accountingInfo.Content = accountingInfo1Content
                                        currentAccountingRecord.AdditionalInfos.Add(accountingInfo)
                                        accountingInfo1Content = ""
                                        accountingAddInfosCount += 1
                                    End If
                                Next
                            End If

                            'BU-Text-Zusatz
                            accountingInfo1 = "Enthaltene Beträge"
                            ' Lists each merged set's EUR amount, formatted as #,##0.00 and
                            ' followed by " / ", trailing separator included. Example: 1234.5 and
                            ' 99 give "1.234,50 / 99,00 / " under a German culture.
                            accountingInfo1Content = ""
                            For Each currentPendingBookingSet In pendingBookingSetList
                                ' Starts a new info entry when the pending text plus the next
                                ' amount would reach 209 characters.
                                If (accountingInfo1Content & Format(currentPendingBookingSet.BookingSetAmountEUR, "#,##0.00")).Length >= 209 Then
                                    Dim accountingInfo As New AccountingRecordInfo
                                    accountingInfo.Type = accountingInfo1
                                    accountingInfo.Content = accountingInfo1Content
                                    currentAccountingRecord.AdditionalInfos.Add(accountingInfo)
                                    accountingInfo1Content = ""
                                    accountingAddInfosCount += 1
                                End If
                                accountingInfo1Content = accountingInfo1Content & Format(currentPendingBookingSet.BookingSetAmountEUR, "#,##0.00") & " / "
                            Next
                            ' Adds the remaining text. A group always has at least one set, so
                            ' this adds at least one entry.
                            If accountingInfo1Content <> "" Then
                                Dim accountingInfo As New AccountingRecordInfo
                                accountingInfo.Type = accountingInfo1
                                accountingInfo.Content = accountingInfo1Content
                                currentAccountingRecord.AdditionalInfos.Add(accountingInfo)
                                accountingInfo1Content = ""
                                accountingAddInfosCount += 1
                            End If

                            ' One record is written per group, so both counters move by one here.
                            mergedBookingSetCount += 1
                            writtenBookingSetCount += 1

                            ' Sign rule for the sum: S subtracts and H adds, always using the EUR
                            ' amount, even for foreign-currency records. Other identifiers leave
                            ' the sum unchanged. Example: H 100 and S 30 give 70.
                            Select Case pendingBookingSetList(0).DebitCredit.ToUpper
                                Case "S"
                                    'Buchungssumme aufzählen
                                    exportedBookingSetSum -= bookingSetAmountEUR
                                    bookingSetSum -= bookingSetAmountEUR
                                Case "H"
                                    'Buchungssumme abzählen
                                    exportedBookingSetSum += bookingSetAmountEUR
                                    bookingSetSum += bookingSetAmountEUR
                            End Select

                            ' Only collected here; nothing is written to disk until all invoices
                            ' are done.
                            accountingRecartds.Add(currentAccountingRecord)
                        Next
                    Else
                        'Buchungen durchlaufen
                        For Each currentBookingSet In pendingBookingSets

                            If writtenBookingSetCount = 99999 Then
                                Throw New ApplicationException("Die maximale Anzahl von 99999 Buchungen wurde überschritten." & ControlChars.CrLf & "Die Datev-Datei kann nicht erstellt werden.")
                            End If

                            ' Same amount, currency and rate handling as the merged path, applied
                            ' to a single booking set.
                            Dim amountString As String = currentBookingSet.BookingSetAmountEUR.ToString.Replace(".", "")
                            Dim currencyCode As String = "EUR"
                            Dim exchangeRateString As String = ""
                            If currentBookingSet.ForeignCurrencyAmount > 0 Then
                                amountString = currentBookingSet.ForeignCurrencyAmount.ToString.Replace(".", "")
                                currencyCode = currentBookingSet.Currency
                                exchangeRateString = Format(currentBookingSet.CurrencyExchangeRate, "0.000000")
                            End If

                            'Verknüpfung zum Beleg herstellen
                            Dim verknuepfung As String = ""
                            If datevDocumentLinkType = DatevDocumentLinkTypes.Als_Beleglink Then
                                verknuepfung = "BEDI """"" & currentInvoice.InvoiceGUID & """"""
                            ElseIf datevDocumentLinkType = DatevDocumentLinkTypes.Als_Beleglink_für_DDMS Then
                                verknuepfung = "DDMS """"" & currentInvoice.InvoiceGUID & """"""
                            End If

                            Dim currentAccountingRecord As New AccountingRecord With {
                                .Amount = Convert.ToDecimal(amountString),
                                .DebitCreditIdentifier = currentBookingSet.DebitCredit.ToUpper,
                                .CurrencyCode = currentBookingSet.Currency
                            }
                            If currentBookingSet.ForeignCurrencyAmount > 0 Then
                                currentAccountingRecord.ExchangeRate = Convert.ToDecimal(exchangeRateString)
                                currentAccountingRecord.BaseAmount = currentBookingSet.BookingSetAmountEUR
                                currentAccountingRecord.BaseCurrencyCode = "EUR"
                            End If
                            currentAccountingRecord.AccountNo = currentBookingSet.Account
                            currentAccountingRecord.ContraAccountNo = currentBookingSet.ContraAccount
                            currentAccountingRecord.AccountingTransactionKey = currentBookingSet.BookingKey.ToString
                            currentAccountingRecord.Date = currentBookingSet.VoucherDate
                            currentAccountingRecord.DocumentField1 = currentBookingSet.VoucherNo1
                            currentAccountingRecord.DocumentField2 = currentBookingSet.VoucherNo2
                            currentAccountingRecord.Text = currentBookingSet.BookingText
                            currentAccountingRecord.DocumentLink = verknuepfung
                            currentAccountingRecord.Cost1Field = currentBookingSet.CostCenter
                            currentAccountingRecord.Cost2Field = currentBookingSet.CostUnit
                            currentAccountingRecord.EuVatId = currentBookingSet.EUInfo
                            If currentBookingSet.Datev_L_L_Code > 0 Then
                                currentAccountingRecord.CasesRelatedToGoodsAndServices = currentBookingSet.Datev_L_L_Code
                            End If
                            currentAccountingRecord.Committed = 0
                            If currentBookingSet.DeliveryDate <> New Date Then
                                currentAccountingRecord.DeliveryDate = currentBookingSet.DeliveryDate
                            End If

                            Dim accountingInfo1 As String = ""
                            Dim accountingInfo1Content As String = ""
                            Dim accountingAddInfosCount As Integer = 0
                            'Vorhandene Belege verknüpfen
                            Dim oneVoucherFileRows As List(Of InvoiceDataSet.tabVoucherFilesRow) = _session.InvoiceDataSet.tabVoucherFiles.Where(Function(currentQueueRow) currentQueueRow.IsValidRow AndAlso currentQueueRow.InvoiceID = currentInvoice.InvoiceID AndAlso currentQueueRow.VoucherFileType = Global.EM3.V2.Base.EM3Invoice.VoucherFileTypes.VoucherImage).ToList
                            'Wenn Rechnungsscan vorhanden, dann "Info - Originalbeleg"-Buchung vornehmen
                            If oneVoucherFileRows IsNot Nothing AndAlso oneVoucherFileRows.Count > 0 Then
                                ' Same voucher-image chunking as in the merged path, repeated for
                                ' every booking set of the invoice.
                                accountingInfo1 = "Info - Originalbeleg"
                                'Durchlaufe alle Zeichen des Dateinamens
                                accountingInfo1Content = ""
                                For index As Integer = 0 To oneVoucherFileRows(0).VoucherFileName.Length - 1
                                    'Bilde einen temporären Dateinamen davon
                                    accountingInfo1Content = accountingInfo1Content & oneVoucherFileRows(0).VoucherFileName.Chars(index)
                                    If accountingInfo1Content.Length = 210 Or index = oneVoucherFileRows(0).VoucherFileName.Length - 1 Then
                                        Dim accountingInfo As New AccountingRecordInfo
                                        accountingInfo.Type = accountingInfo1
                                        accountingInfo.Content = accountingInfo1Content
                                        currentAccountingRecord.AdditionalInfos.Add(accountingInfo)
                                        accountingInfo1Content = ""
                                        accountingAddInfosCount += 1
                                    End If
                                Next
                            End If

                            'BU-Text-Zusatz
                            accountingInfo1 = "Ergänzung BU-Text"
                            ' Ergänzung BU-Text carries the set's AdditionalBookingText in chunks
                            ' of up to 210 characters. An empty text adds no entry.
                            accountingInfo1Content = ""
                            For index As Integer = 0 To currentBookingSet.AdditionalBookingText.Length - 1
                                'Bilde einen temporären Text auf dem ersten Index-Datensatz
                                accountingInfo1Content = accountingInfo1Content & currentBookingSet.AdditionalBookingText.Chars(index)
                                If accountingInfo1Content.Length = 210 Or index = currentBookingSet.AdditionalBookingText.Length - 1 Then
                                    Dim accountingInfo As New AccountingRecordInfo
                                    accountingInfo.Type = accountingInfo1
                                    accountingInfo.Content = accountingInfo1Content
                                    currentAccountingRecord.AdditionalInfos.Add(accountingInfo)
                                    accountingInfo1Content = ""
                                    accountingAddInfosCount += 1
                                End If
                            Next

                            ' Without merging, each booking set is one record, so all three
                            ' counters rise together.
                            exportedBookingSetCount += 1
                            mergedBookingSetCount += 1
                            writtenBookingSetCount += 1

                            ' Same S/H sign rule as in the merged path, applied to the set's EUR
                            ' amount.
                            Select Case currentBookingSet.DebitCredit.ToUpper
                                Case "S"
                                    'Buchungssumme aufzählen
                                    exportedBookingSetSum -= currentBookingSet.BookingSetAmountEUR
                                    bookingSetSum -= currentBookingSet.BookingSetAmountEUR
                                Case "H"
                                    'Buchungssumme abzählen
                                    exportedBookingSetSum += currentBookingSet.BookingSetAmountEUR
                                    bookingSetSum += currentBookingSet.BookingSetAmountEUR
                            End Select

                            accountingRecartds.Add(currentAccountingRecord)
                        Next
                    End If
                End If

                ' Also reached for invoices that had no booking sets, so they count as exported.
                exportedInvoiceIDs.Add(currentInvoice.InvoiceID)
            Next

            ' The records of all invoices in this file are written in one call. An exception here,
            ' or at any earlier step, goes to the Catch below.
            Dim writer As New AccountingFileWriter()
            writer.WriteFile(exportPath, datevFileName, header, accountingRecartds)

            If datevStreamWriter IsNot Nothing Then
                datevStreamWriter.Flush()
                datevStreamWriter.Close()
                datevStreamWriter.Dispose()
            End If

            'Datev-Datei in Exportpfad nach Archiv kopieren
            exportedFiles.Add(exportPath & "\" & datevFileName)

            'Pfade zusammenstellen
            Dim datevArchivePath As String = Path.Combine(_session.MandateSettings.ArchivePath, "Datev_Rewe_Exportdateien")

            'Archivpfad für Datev-Dateien erstellen
            If Not Directory.Exists(datevArchivePath) Then
                ' The archive folder Datev_Rewe_Exportdateien under the mandate archive path is
                ' created on first use.
                Directory.CreateDirectory(datevArchivePath)
            End If

            ' The archive copy keeps the same file name as the export file.
            Dim datevArchiveFilePath As String = Path.Combine(_session.MandateSettings.ArchivePath, "Datev_Rewe_Exportdateien", datevFileName)

            'Datev-Datei kopieren
            If File.Exists(datevArchiveFilePath) Then File.Delete(datevArchiveFilePath)
            ' An existing archive file with this name is deleted first, because File.Copy without
            ' overwrite throws when the target exists.
            File.Copy(exportPath & "\" & datevFileName, datevArchiveFilePath)
        Catch exc As Exception
            If datevStreamWriter IsNot Nothing Then
                datevStreamWriter.Flush()
                datevStreamWriter.Close()
                datevStreamWriter.Dispose()
            End If

            ' Any failure, including a failed archive copy after a successful write, removes the
            ' export-path file, so no file from this call stays in the export folder.
            If File.Exists(exportPath & "\" & datevFileName) Then
                File.Delete(exportPath & "\" & datevFileName)
            End If

            ' The original message and stack trace are passed as text into message 234 and thrown
            ' as WriteDatevFileFailedException. This also aborts WriteDatevBookings.
            Throw New WriteDatevFileFailedException(Converter.Messenger.Message(234).Text(exc.Message & ControlChars.CrLf & exc.StackTrace))
        End Try

        ' Reached only on success. ExportedFiles holds the export-path file only, not the archive
        ' copy.
        result.ExportedBookingSetCount = exportedBookingSetCount
        result.ExportedMergedBookingSetCount = mergedBookingSetCount
        result.ExportedBookingSetSum = exportedBookingSetSum
        result.ExportedFiles = exportedFiles
        result.ExportedInvoiceCount = exportedInvoiceIDs.Count
        result.PayableInvoiceCount = payableInvoiceCount
        result.ExportedInvoiceIDs = exportedInvoiceIDs
        result.ExportedVoucherFileCount = 0
        result.PayableBookingSetCount = payableBookingSetCount

        Return result
    End Function

    ''' <summary>
    ''' Source of mandate settings, datasets, the invoice-format table and progress reporting for
    ''' both export methods. It is set once in the constructor.
    ''' </summary>
    Private ReadOnly _session As Session

    Friend Sub New(parent As Session)
        _session = parent
    End Sub
End Class
