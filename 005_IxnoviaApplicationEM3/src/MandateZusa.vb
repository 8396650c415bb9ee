' Manages the invoice rows (tabZUSA) of one mandate inside a Session: grid views and filters,
' manual status changes, imports from the configured sources, booking, export with billing,
' deletion and validation. An import runs ExecuteAllImports, then a per-source download into the
' work folder, then ImportInvoicesFromWorkFolder and ReadInvoices, then creditor assignment and
' archiving. BookInvoices rebuilds booking sets, and ExportBookings runs every active export
' before WriteBillingData. Invoice state lives in the numeric Status and in German StatusInfo
' phrases that other methods test with Contains, so both must change together.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Text
Imports ixnoviaUniversal
Imports Ixnovia.Framework.Archive
Imports EM3.V2.Base.InvoiceDataSet

''' <summary>
''' Holds no invoice data of its own. Every method reads and writes through Parent (the session) and
''' through Parent.Parent for global formats, rules, licencing and metrics. Disposing only drops the
''' protocol writer reference.
''' </summary>
Friend Class MandateZusa
    Implements IDisposable

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Friend Event InvoiceSelectionChanged(ByVal sender As Object, ByVal e As InvoiceSelectionChangedEventArgs)
    Friend Event InvoiceSelectionStopped(ByVal sender As Object)
    ''' <summary>
    ''' Created lazily by the ProtocolWriter property and set back to Nothing by Dispose. After
    ''' disposal it is never recreated.
    ''' </summary>
    Private _protocolWriter As ProtocolWriter = Nothing
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Private ReadOnly _totalAmountvalidator As Validators.DecimalValidator = Nothing
    ''' <summary>
    ''' Once True, the ProtocolWriter property stops creating a writer. It is set by
    ''' Dispose(Boolean) on every call, including repeated ones.
    ''' </summary>
    Private _disposedValue As Boolean = False
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Private _Parent As Session
    ''' <summary>
    ''' Holds whatever the caller last assigned. In practice this is one of the BookingPeriodDate
    ''' values offered by BookingPeriodView: a first-of-month date or one of the two marker dates.
    ''' </summary>
    Private _ChosenBookingPeriod As DateTime


    '************************************************************************************************************************************************
    Friend Sub New(ByVal parent As Session)
        _Parent = parent
        ' The amount validator rejects empty input but accepts zero. A zero total is therefore
        ' allowed in the grid and only stopped later by the amount check in BookInvoices.
        ' GeneralMessage is the message ID that ValidateValue returns when this check fails.
        _totalAmountvalidator = New Validators.DecimalValidator("TotalAmount")
        With _totalAmountvalidator
            .BasicType = GetType(Decimal)
            .GeneralMessage = 57
            .EmptyAllowed = False
            .ZeroAllowed = True
        End With
    End Sub


    '************************************************************************************************************************************************
    Friend ReadOnly Property Parent() As Session
        Get
            Return _Parent
        End Get
    End Property


    '************************************************************************************************************************************************
    Friend ReadOnly Property ProtocolWriter() As ProtocolWriter
        Get
            ' Lazy creation is skipped once the object is disposed. After Dispose this property
            ' returns Nothing instead of building a new writer.
            If _disposedValue = False AndAlso _protocolWriter Is Nothing Then
                _protocolWriter = New ProtocolWriter(Me)
            End If

            Return _protocolWriter
        End Get
    End Property


    '************************************************************************************************************************************************
    Friend Function GetZusaView(ByVal timePeriod As DateTime, ByVal filter As MandateZusaFilter) As DataView

        ' A row is kept when it is valid and either (a) its InvoiceDate has the same month and
        ' year as timePeriod and it passes Matches, or (b) KeepInView is set. Day and time of
        ' timePeriod are ignored. A KeepInView row therefore appears in every month and under
        ' every filter. Example: for month 5, a month-5 invoice of that year shows only if it
        ' matches, while a month-4 invoice shows only with KeepInView. Rows are ordered by
        ' InvoiceNo, then InvoiceDate, and the same sort string is handed to AsDataView.
        Return (From CurrentRow As tabZUSARow In Parent.InvoiceDataSet.tabZUSA
                Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso ((CurrentRow.InvoiceDate.Month = timePeriod.Month AndAlso CurrentRow.InvoiceDate.Year = timePeriod.Year AndAlso (Matches(CurrentRow, filter) _
                      OrElse CurrentRow.KeepInView)) _
                      OrElse CurrentRow.KeepInView)
                Order By CurrentRow.InvoiceNo, CurrentRow.InvoiceDate).AsDataView("InvoiceNo, InvoiceDate")

    End Function


    '************************************************************************************************************************************************
    Private Function Matches(ByVal row As tabZUSARow, ByVal filter As MandateZusaFilter) As Boolean

        ' No search text and no errors-only flag means no filtering at all. The non-short-circuit
        ' And evaluates both sides, but the outcome equals AndAlso here.
        If String.IsNullOrWhiteSpace(filter.Text) And filter.ErrorsOnly = False Then
            Return True
        End If

        ' Records that the row passed the errors-only test. It becomes the answer only when there
        ' is no search text to check as well.
        Dim errorsoOnlyAccepted As Boolean = False

        If filter.ErrorsOnly Then
            ' A row counts as erroneous if the DataRow carries column or row errors (as written by
            ' ValidateRow), if MarkInvoice is set, or if StatusInfo holds the booked-with-errors
            ' phrase set by BookInvoices and the validation methods. Any other row is rejected at
            ' once, before the text search runs.
            If DirectCast(row, DataRow).HasErrors Or row.MarkInvoice Or row.StatusInfo.Contains("wurde verbucht, ist aber fehlerhaft.") Then
                errorsoOnlyAccepted = True
            Else
                Return False
            End If
        End If

        If String.IsNullOrWhiteSpace(filter.Text) = False Then
            ' Turns the trimmed, lower-cased search text into a Like pattern with wildcards on
            ' both sides. Example: "  RE-12 " becomes "*re-12*", which matches InvoiceNo "RE-1234"
            ' once that is lowered too. Characters such as ?, # and [ typed into the filter keep
            ' their Like meaning.
            Dim FilterValueLike As String = "*" & Trim(filter.Text.ToLower) & "*"

            ' Fields are tried in this order and the first hit wins. CreditorID, InvoiceDate,
            ' TotalInvoiceAmount and FibuEntryDate are compared through their default ToString
            ' text in the current culture, so the search text has to match that text form to hit
            ' them.
            If row.InvoiceNo.ToLower Like FilterValueLike Then
                Return True
            ElseIf row.CreditorName.ToLower Like FilterValueLike Then
                Return True
            ElseIf row.CreditorID.ToString Like FilterValueLike Then
                Return True
            ElseIf row.InvoiceDate.ToString Like FilterValueLike Then
                Return True
            ElseIf row.Comment.ToLower Like FilterValueLike Then
                Return True
            ElseIf row.TotalInvoiceAmount.ToString Like FilterValueLike Then
                Return True
            ElseIf row.FibuEntryDate.ToString Like FilterValueLike Then
                Return True
            Else
                Return False
            End If
        End If

        ' Reached only with blank search text. The first check already returned for blank text
        ' without ErrorsOnly, and rows failing the errors test returned False, so this path always
        ' returns True.
        Return errorsoOnlyAccepted
    End Function


    '************************************************************************************************************************************************
    Friend ReadOnly Property CreditorView() As DataView
        Get
            ' Builds a new view on every access. The creditor with ID -1 is hidden, which is the
            ' ID that other methods here treat as "no creditor", and the rest are sorted by name.
            Return New DataView(Parent.DataSet.tabCreditors, _
                                "CreditorID <> -1", _
                                "CreditorName", _
                                DataViewRowState.CurrentRows)
        End Get
    End Property


    '************************************************************************************************************************************************
    Friend ReadOnly Property InvoiceDateBookingPeriod() As DateTime
        Get
            ' Fixed marker date for the "Rechnung" entry of BookingPeriodView, not a real
            ' accounting month. Callers can tell this choice apart from a month entry by comparing
            ' ChosenBookingPeriod with this property.
            Return New DateTime(1977, 9, 18)
        End Get
    End Property


    '************************************************************************************************************************************************
    Friend ReadOnly Property DeliveryDateBookingPeriod() As DateTime
        Get
            ' Marker date for the "Leistung" entry. It lies before InvoiceDateBookingPeriod, so in
            ' the sorted BookingPeriodView it comes first of all entries.
            Return New DateTime(1954, 4, 21)
        End Get
    End Property


    '************************************************************************************************************************************************
    Friend ReadOnly Property BookingPeriodView() As DataView
        Get
            ' Builds a fresh two-column table on every access: a display label and the date that
            ' the selection stands for.
            Dim bookingPeriods As New DataTable()
            bookingPeriods.Columns.Add("BookingPeriod", GetType(String))
            bookingPeriods.Columns.Add("BookingPeriodDate", GetType(DateTime))

            Dim actualRow As DataRow
            ' Offsets -13 through 1 produce 15 month rows, from thirteen months back to next
            ' month. Each row is pinned to day 1 of its month and labelled as two-digit month,
            ' slash, two-digit year in the invariant culture. Example: offset 0 is the current
            ' month, offset 1 the month after it.
            For monthBeforeFirstOfNow As Integer = -13 To 1
                actualRow = bookingPeriods.NewRow

                actualRow("BookingPeriod") = New DateTime(Now.AddMonths(monthBeforeFirstOfNow).Year, Now.AddMonths(monthBeforeFirstOfNow).Month, 1).ToString("MM/yy", Globalization.CultureInfo.InvariantCulture)
                actualRow("BookingPeriodDate") = New DateTime(Now.AddMonths(monthBeforeFirstOfNow).Year, Now.AddMonths(monthBeforeFirstOfNow).Month, 1)

                bookingPeriods.Rows.Add(actualRow)
            Next

            ' R E C H N U N G 
            actualRow = bookingPeriods.NewRow
            actualRow("BookingPeriod") = "Rechnung"
            actualRow("BookingPeriodDate") = InvoiceDateBookingPeriod
            bookingPeriods.Rows.Add(actualRow)

            ' The delivery-date entry is offered only when the mandate's exports report the
            ' delivery date as usable. Otherwise only the month rows and "Rechnung" are listed.
            If Parent.MandateExports.GetDeliveryDateUseable Then
                ' L E I S T U N G 
                actualRow = bookingPeriods.NewRow
                actualRow("BookingPeriod") = "Leistung"
                actualRow("BookingPeriodDate") = DeliveryDateBookingPeriod
                bookingPeriods.Rows.Add(actualRow)
            End If

            ' AcceptChanges turns the added rows into Unchanged rows, and the CurrentRows filter
            ' below still includes them.
            bookingPeriods.AcceptChanges()

            ' Sorting by BookingPeriodDate puts the marker entries first ("Leistung", then
            ' "Rechnung"), followed by the months from oldest to newest.
            Return New DataView(bookingPeriods, "", "BookingPeriodDate", DataViewRowState.CurrentRows)
        End Get
        
    End Property


    '************************************************************************************************************************************************
    Friend Property ChosenBookingPeriod() As DateTime
        Get
            Return _ChosenBookingPeriod
        End Get
        Set(ByVal value As Date)
            ' Plain storage with no check against BookingPeriodView; any date the caller assigns
            ' is kept as is.
            _ChosenBookingPeriod = value
        End Set
    End Property


    '************************************************************************************************************************************************
    Friend Shared Sub SetStatusInfo(ByVal invoiceRow As tabZUSARow, ByVal statusText As String)
        ' Replaces the status text but keeps a duplicate notice. If the old StatusInfo contains
        ' the duplicate phrase anywhere, the new text is written on a new line after that phrase.
        ' Example: a duplicate row set to "X" becomes the duplicate line, a line break, then "X".
        ' Any other old text, including earlier status lines, is dropped. Every StatusInfo write
        ' in this class goes through here, so the notice survives all status changes.
        If invoiceRow.StatusInfo.Contains("DUPLIKAT: Der Beleg befindet sich mehrfach in der EM3.") Then
            invoiceRow.StatusInfo = "DUPLIKAT: Der Beleg befindet sich mehrfach in der EM3." & vbNewLine & statusText
        Else
            invoiceRow.StatusInfo = statusText
        End If
    End Sub

    '************************************************************************************************************************************************
    Friend Sub SetInvoiceStatusCompleted(ByVal invoiceID As Integer, ByVal fibuEntryDate As String, ByVal comment As String)
        ' Marks an invoice as completed by hand (Status 2). An unknown ID throws before anything
        ' changes.
        Dim row = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)

        If row Is Nothing Then Throw New ApplicationException("Die Zeile zur Rechnung mit der ID '" & invoiceID.ToString & "' konnte nicht gefunden werden.")

        With row
            ' A blank date leaves FibuEntryDate untouched. A non-blank one is converted with CDate
            ' in the current culture and throws if it cannot be parsed, before any field of the
            ' row is changed.
            If fibuEntryDate.Trim <> "" Then .FibuEntryDate = CDate(fibuEntryDate)
            .Comment = comment
            .Status = 2
            ' The "Manuell gesetzt am" text is what ValidateInvoices searches for so that a
            ' manually completed row is not turned back into Status 3. The text holds a
            ' day.month.year hour:minute:second timestamp and the current user name from My.User.
            SetStatusInfo(row, "Manuell gesetzt am " & Format(Now, "dd.MM.yyyy HH:mm:ss") & " von  " & My.User.Name)
            ' Accepting at once keeps this change out of the row's pending changes; persisting is
            ' left to the session's save.
            .AcceptChanges()
        End With
    End Sub


    '************************************************************************************************************************************************
    Friend Sub SetInvoiceStatusCreditorMatched(ByVal invoiceID As Integer)
        Dim row = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)

        If row Is Nothing Then Throw New ApplicationException("Die Zeile zur Rechnung mit der ID '" & invoiceID.ToString & "' konnte nicht gefunden werden.")

        Dim creditorName As String = ""

        ' CreditorID -1 means no creditor, so the cached CreditorName becomes empty. Any other ID
        ' is looked up in the mandate's creditor table.
        If row.CreditorID > -1 Then
            creditorName = Parent.DataSet.tabCreditors.FindByCreditorID(row.CreditorID).CreditorName
        End If

        ' The name is refreshed on every call, even when the status below stays as it is.
        row.CreditorName = creditorName

        ' Status moves to 1 only for rows whose StatusInfo still says no creditor is assigned and
        ' that now have one. Rows already booked, exported or completed keep their status and
        ' text. The new text reads "assigned to a creditor, not yet booked", the same text
        ' UpdateCreditors writes.
        If row.StatusInfo.Contains("wurde noch keinem Kreditor zugeordnet.") AndAlso row.CreditorID > -1 Then
            With row
                .Status = 1
                SetStatusInfo(row, "Die " & GetVoucherNameByID(row.VoucherTypeID) & " wurde einem Kreditor zugeordnet." & vbNewLine &
                      "Die " & GetVoucherNameByID(row.VoucherTypeID) & " wurde noch nicht verbucht.")
                .AcceptChanges()
            End With
        End If
    End Sub


    '************************************************************************************************************************************************
    Friend Sub SetInvoiceStatusToNotBooked(ByVal invoiceID As Integer)
        Dim row = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)

        If row Is Nothing Then Throw New ApplicationException("Die Zeile zur Rechnung mit der ID '" & invoiceID.ToString & "' konnte nicht gefunden werden.")

        ' Acts only if the invoice has at least one valid booking set; without any, the row is
        ' left exactly as it is. ClearBookings removes the sets and resets comment, mark and
        ' booking period. The status then drops back to 1 with the "assigned, not yet booked"
        ' text.
        If (From Cbs As DataSession.tabDatevBookingSetsRow In Parent.DataSet.tabDatevBookingSets
            Where DirectCast(Cbs, DataRow).IsValidRow AndAlso Cbs.InvoiceID = invoiceID).Any Then
            ClearBookings(row)

            With row
                .Status = 1
                SetStatusInfo(row, "Die " & GetVoucherNameByID(row.VoucherTypeID) & " wurde einem Kreditor zugeordnet." & vbNewLine &
                      "Die " & GetVoucherNameByID(row.VoucherTypeID) & " wurde noch nicht verbucht.")
                .AcceptChanges()
            End With
        End If
    End Sub


    '************************************************************************************************************************************************
    ''' <summary>
    ''' Wird aufgerufen, wenn Kreditor, Rechnungsdatum oder Rechnungsnummer geändert wurden.
    ''' </summary>
    Friend Sub UpdateArchiveMetadataFromInvoice(invoiceId As Integer)

        ' The mandate number is handed to the archive constructor together with the archive
        ' folder.
        Dim mandateNoStr As String = Parent.MandateSettings.MandateSettingsRow.MandateNo.ToString()
        Dim row As tabZUSARow = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceId)
        If row Is Nothing Then Throw New ApplicationException("Zur ID " & invoiceId.ToString & " wurde keine Zeile in der tabZUSA gefunden.")


        ' ArchivePath is split at ":" into a folder part and a file-name part inside the mandate's
        ' import archive. If either part is empty the invoice has no usable archive entry, and the
        ' call throws before the archive is opened.
        Dim path As String = row.ArchivePath.Before(":")
        Dim fileName As String = row.ArchivePath.After(":")

        If String.IsNullOrEmpty(path) Or String.IsNullOrEmpty(fileName) Then Throw New ApplicationException("Zur ID " & invoiceId.ToString & " wurden keine Archivinformationen gefunden.")

        ' Archive root is ArchivePath from the mandate settings, then "Imports", then the folder
        ' part taken from the row.
        Dim archive As New FileSystemImportArchive(Of InvoiceArchiveMetadata)(IO.Path.Combine(Parent.MandateSettings.ArchivePath, "Imports", path), mandateNoStr)

        ' Metadata is rebuilt from the current row values, so the archive picks up the latest
        ' creditor name, number, date and amount. The ID is stored as text.
        Dim metaData As New InvoiceArchiveMetadata With {
            .Id = row.InvoiceID.ToString(),
            .No = row.InvoiceNo,
            .InvoiceDate = row.InvoiceDate,
            .ImportDate = row.ImportDate,
            .CreditorName = row.CreditorName,
            .TotalAmount = row.TotalInvoiceAmount
        }

        ' The cast selects the interface member explicitly. The metadata is attached to the
        ' voucher named by the file-name part.
        DirectCast(archive, IImportArchive(Of InvoiceArchiveMetadata)).AddVoucherMetadata(fileName, metaData)

    End Sub

    '************************************************************************************************************************************************
    Friend Function UpdateCreditors(invoiceIds As List(Of Integer), creditorId As Integer) As UpdateResult
        ' UpdateResult is filled field by field. IDs not found among valid rows count in neither
        ' total. Example: five IDs where two rows are already booked and one ID is unknown give
        ' Updated 2 and NotUpdated 2.
        Dim result As UpdateResult
        result.Updated = 0
        result.NotUpdated = 0

        Dim creditor = Parent.DataSet.tabCreditors.FindByCreditorID(creditorId)

        ' The creditor is checked before any row is touched, so an unknown creditor changes
        ' nothing at all.
        If creditor Is Nothing Then Throw New ApplicationException("Die Zeile zum Kreditor mit der ID '" & creditorId.ToString & "' konnte nicht gefunden werden.")

        Dim invoiceRows As List(Of tabZUSARow) = (From cRh As tabZUSARow In Parent.InvoiceDataSet.tabZUSA
                                                  Where DirectCast(cRh, DataRow).IsValidRow AndAlso invoiceIds.Contains(cRh.InvoiceID)).ToList

        For Each row As tabZUSARow In invoiceRows
            ' Rows that are completed (Status 2) or whose StatusInfo says booked correctly, booked
            ' with errors, or exported are left unchanged and only counted. The Or operator
            ' evaluates all four tests for each row.
            If row.Status = 2 Or row.StatusInfo.Contains("wurde korrekt verbucht.") Or row.StatusInfo.Contains("wurde verbucht, ist aber fehlerhaft.") Or row.StatusInfo.Contains("wurde exportiert.") Then
                result.NotUpdated += 1
            Else
                ' The new creditor's ID and name are copied onto the row, and the row goes back to
                ' Status 1 with the "assigned, not yet booked" text. Existing booking sets of the
                ' row are not touched here.
                row.CreditorID = creditor.CreditorID
                row.CreditorName = creditor.CreditorName
                row.Status = 1
                SetStatusInfo(row,
                          "Die " & GetVoucherNameByID(row.VoucherTypeID) & " wurde einem Kreditor zugeordnet." & vbNewLine &
                          "Die " & GetVoucherNameByID(row.VoucherTypeID) & " wurde noch nicht verbucht.")
                DirectCast(row, DataRow).AcceptChanges()
                result.Updated += 1
            End If
        Next

        Return result
    End Function


    '************************************************************************************************************************************************
    ''' <summary>
    ''' Anzahl Stores ermitteln, zu denen Rechnungen vorhanden sind
    ''' </summary>
    Private Function CountStores() As Integer
        ' Counts distinct non-blank StoreNo values across all valid invoice rows of the mandate,
        ' not only exported ones. WriteBillingData passes this number on to billing as the store
        ' count.
        Return (From row As tabZUSARow In Parent.InvoiceDataSet.tabZUSA
                Where DirectCast(row, DataRow).IsValidRow AndAlso
                      Not String.IsNullOrWhiteSpace(row.StoreNo)
                Select row.StoreNo Distinct).Count

    End Function


    '************************************************************************************************************************************************
    Private Function GetActiveParsersInMandate() As List(Of Integer)
        ' A format is usable only when it is active in the global database (reached through
        ' Parent.Parent) and also in the mandate's own format table. Example: global active {1, 2,
        ' 3} and mandate active {2, 3, 4} give {2, 3}. Intersect also drops duplicate IDs.
        Dim activeParsersInDb = (From dbRow In Parent.Parent.DataSet.tabInvoiceFormats
                                 Where dbRow.IsActive
                                 Select dbRow.InvoiceFormatIxnoviaID)

        Dim activeParsersInMandateDb = (From mdRow In Parent.DataSet.tabInvoiceFormats
                                        Where mdRow.IsActive
                                        Select mdRow.InvoiceFormatIxnoviaID)

        Return activeParsersInDb.Intersect(activeParsersInMandateDb).ToList()
    End Function


    '************************************************************************************************************************************************
    Private Function ReadBookingRules() As List(Of RuleBase)
        ' Rules are limited to formats from GetActiveParsersInMandate. A rule whose format is
        ' switched off in either table is ignored even if the rule itself is active.
        Dim activeParsers As List(Of Integer) = GetActiveParsersInMandate()

        Dim mandateRules = (From r As DataSession.tabMandateBookingRulesRow In Parent.DataSet.tabMandateBookingRules
                            Where DirectCast(r, DataRow).IsValidRow AndAlso r.IsActive AndAlso activeParsers.Contains(r.InvoiceFormatIxnoviaID)).ToList()

        Dim globalRules = (From r As DataBase.tabGlobalBookingRulesRow In Parent.Parent.DataSet.tabGlobalBookingRules
                           Where DirectCast(r, DataRow).IsValidRow AndAlso r.IsActive AndAlso activeParsers.Contains(r.InvoiceFormatIxnoviaID)).ToList()

        ' Each rule row's WholeRuleID is expanded by the converter into one or more RuleBase
        ' objects, which SelectMany flattens. Mandate rules come first in the list and global
        ' rules are appended after them.
        Dim bookingRules As List(Of RuleBase) = (From r In mandateRules
                                                 Select SessionDatasetConverter.ReadBookingRule(Parent.DataSet, r.WholeRuleID)).SelectMany(Function(x) x).ToList

        bookingRules.AddRange((From r In globalRules
                               Select BaseDatasetConverter.ReadBookingRule(Parent.Parent.DataSet, r.WholeRuleID)).SelectMany(Function(x) x).ToList)

        Return bookingRules
    End Function


    '************************************************************************************************************************************************
    Public Function ExecuteAllImports() As AllImportsResult
        ' InvoiceDateFrom starts at MaxValue and InvoiceDateTo at MinValue, so the first real date
        ' replaces either one. If no invoice is imported they keep these extreme values.
        Dim result As New AllImportsResult
        result.Success = True
        result.InvoicesImported = 0
        result.CreditorsImported = 0
        result.InvoiceDateFrom = DateTime.MaxValue
        result.InvoiceDateTo = DateTime.MinValue

        Dim importSuccess = True

        ' The work folder is emptied and the session log cleared before the first source runs.
        ' This keeps leftovers from an earlier run out of this import and limits the log to this
        ' run.
        CleanDirectory(Parent.MandateSettings.WorkPath)
        Parent.SessionLog.Clear()

        Dim importResult As ImportResult

        For Each MandateImportRow As DataSession.tabMandateImportsRow In Parent.DataSet.tabMandateImports.Rows
            ' Only valid, active rows with an ImportID other than -1 are processed, in table
            ' order.
            If MandateImportRow.IsValidRow AndAlso MandateImportRow.ImportID <> -1 AndAlso MandateImportRow.IsActive Then
                ' Types 0, 2, 3, 5 and 6 are invoice sources: each fills the work folder and then
                ' runs the same ImportInvoicesFromWorkFolder step. A failed download marks the run
                ' unsuccessful, but the loop continues with the next source.
                Select Case MandateImportRow.ImportType
                    Case 0
                        'INVOICES FROM FTP
                        If Not DownloadFtpToWork(MandateImportRow.ImportID) Then
                            importSuccess = False
                        Else
                            importResult = ImportInvoicesFromWorkFolder()
                            importSuccess = importSuccess AndAlso importResult.Success
                            result.InvoicesImported += importResult.ImportedCount
                            ' The overall range is widened to the earliest From and the latest To
                            ' over all sources. Example: sources covering days 3 to 10 and 1 to 5
                            ' of a month give days 1 to 10. A source that imported nothing keeps
                            ' MaxValue and MinValue and so changes neither bound.
                            If DateTime.Compare(importResult.InvoiceDateFrom, result.InvoiceDateFrom) < 0 Then result.InvoiceDateFrom = importResult.InvoiceDateFrom
                            If DateTime.Compare(importResult.InvoiceDateTo, result.InvoiceDateTo) > 0 Then result.InvoiceDateTo = importResult.InvoiceDateTo
                        End If
                    Case 2
                        'INVOICES FROM FOLDER
                        If Not MoveImportFolderToWorkFolder(MandateImportRow.ImportID) Then
                            importSuccess = False
                        Else
                            importResult = ImportInvoicesFromWorkFolder()
                            importSuccess = importSuccess AndAlso importResult.Success
                            result.InvoicesImported += importResult.ImportedCount
                            If DateTime.Compare(importResult.InvoiceDateFrom, result.InvoiceDateFrom) < 0 Then result.InvoiceDateFrom = importResult.InvoiceDateFrom
                            If DateTime.Compare(importResult.InvoiceDateTo, result.InvoiceDateTo) > 0 Then result.InvoiceDateTo = importResult.InvoiceDateTo
                        End If
                    Case 3
                        'INVOICES FROM EXCHANGE
                        If Not DownloadExchangeToWork(MandateImportRow.ImportID) Then
                            importSuccess = False
                        Else
                            importResult = ImportInvoicesFromWorkFolder()
                            importSuccess = importSuccess AndAlso importResult.Success
                            result.InvoicesImported += importResult.ImportedCount
                            If DateTime.Compare(importResult.InvoiceDateFrom, result.InvoiceDateFrom) < 0 Then result.InvoiceDateFrom = importResult.InvoiceDateFrom
                            If DateTime.Compare(importResult.InvoiceDateTo, result.InvoiceDateTo) > 0 Then result.InvoiceDateTo = importResult.InvoiceDateTo
                        End If
                    Case 5
                        'INVOICES FROM IMAP
                        If Not DownloadImapToWork(MandateImportRow.ImportID) Then
                            importSuccess = False
                        Else
                            importResult = ImportInvoicesFromWorkFolder()
                            importSuccess = importSuccess AndAlso importResult.Success
                            result.InvoicesImported += importResult.ImportedCount
                            If DateTime.Compare(importResult.InvoiceDateFrom, result.InvoiceDateFrom) < 0 Then result.InvoiceDateFrom = importResult.InvoiceDateFrom
                            If DateTime.Compare(importResult.InvoiceDateTo, result.InvoiceDateTo) > 0 Then result.InvoiceDateTo = importResult.InvoiceDateTo
                        End If
                    Case 6
                        'INVOICES FROM EXCHANGE ONLINE
                        If Not DownloadExchangeOnlineToWork(MandateImportRow.ImportID) Then
                            importSuccess = False
                        Else
                            importResult = ImportInvoicesFromWorkFolder()
                            importSuccess = importSuccess AndAlso importResult.Success
                            result.InvoicesImported += importResult.ImportedCount
                            If DateTime.Compare(importResult.InvoiceDateFrom, result.InvoiceDateFrom) < 0 Then result.InvoiceDateFrom = importResult.InvoiceDateFrom
                            If DateTime.Compare(importResult.InvoiceDateTo, result.InvoiceDateTo) > 0 Then result.InvoiceDateTo = importResult.InvoiceDateTo
                        End If
                    Case 1
                        'CREDITORS FROM PRIRETRO
                        result.CreditorsImported += ImportCreditorsFromPriretro(MandateImportRow)
                    Case Else
                        Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Unbekannte Import-Art: " & MandateImportRow.ImportType.ToString())
                        ' An unknown type is logged and thrown. That stops the loop and skips the
                        ' save below, while sources handled before it keep their changes in
                        ' memory.
                        Throw New ApplicationException("Unbekannte Import-Art: " & MandateImportRow.ImportType.ToString())
                End Select
            End If
        Next

        ' Saved once, after every source has run.
        Parent.Save(False)

        result.Success = importSuccess
        Return result
    End Function


    '************************************************************************************************************************************************
    Private Function ImportInvoicesFromWorkFolder() As ImportResult
        Dim result As New ImportResult
        result.Success = True
        result.ImportedCount = 0
        result.InvoiceDateFrom = DateTime.MaxValue
        result.InvoiceDateTo = DateTime.MinValue

        ' ReadInvoices returns the success flag and the IDs of all rows it created, including rows
        ' whose file could not be archived.
        Dim importResult = ReadInvoices()

        result.Success = importResult.Item1
        Dim invoiceIds As List(Of Integer) = importResult.Item2
        result.ImportedCount = invoiceIds.Count

        ' The mandate ID is stamped first, so creditor assignment and archiving work on rows that
        ' already belong to this mandate.
        SetMandateID(invoiceIds)

        If invoiceIds.Any Then
            Dim currentNo As Integer = 0
            Dim totalNo As Integer = invoiceIds.Count
            Parent.OnProgressInit("Kreditoren zuordnen...", 0, totalNo, False)
            For Each InvoiceID In invoiceIds
                currentNo += 1
                Parent.OnProgressNext($"Kreditoren zuordnen... {currentNo} von {totalNo}")
                ' Each new invoice gets its creditor from CreditorAssigning, using the session's
                ' datasets, log and mandate settings. Progress counts from 1 to the number of new
                ' invoices.
                CreditorAssigning.AssignCreditor(InvoiceID, Parent.InvoiceDataSet, Parent.DataSet, Parent.SessionLog, Parent.MandateSettings.MandateSettingsRow)
            Next
            Parent.OnProgressEnd()
        End If

        If invoiceIds.Any Then
            ' The whole import is archived with the current time and the mandate number once
            ' creditors are set, so the archive sees the assigned creditors.
            ImportArchive.ArchiveImport(Parent.MandateSettings.ArchivePath, Parent.MandateSettings.WorkPath, DateTime.Now, Parent.MandateSettings.MandateSettingsRow.MandateNo.ToString, invoiceIds, Parent.InvoiceDataSet)
        End If

        ' The date range is taken from the rows as they stand after conversion; IDs without a row
        ' are skipped.
        For Each InvoiceID In invoiceIds
            Dim row = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(InvoiceID)
            If row IsNot Nothing Then
                If DateTime.Compare(row.InvoiceDate, result.InvoiceDateFrom) < 0 Then result.InvoiceDateFrom = row.InvoiceDate
                If DateTime.Compare(row.InvoiceDate, result.InvoiceDateTo) > 0 Then result.InvoiceDateTo = row.InvoiceDate
            End If
        Next

        ' The work folder is cleared only when every file succeeded. On failure the files stay in
        ' place until the next ExecuteAllImports empties the folder at its start.
        If result.Success Then
            ' IMPORT FILES DELETE FROM WORK
            CleanDirectory(Parent.MandateSettings.WorkPath)
        End If

        Return result
    End Function


    '************************************************************************************************************************************************
    Private Function ImportCreditorsFromPriretro(ByVal importRow As DataSession.tabMandateImportsRow) As Integer
        ' Declared outside the Try so the failure log can still show the user name.
        Dim currentUserName As String = ""
        Dim creditorsImported As Integer = 0

        Try
            Dim ImportSettingRows As List(Of DataSession.tabPriretroCreditorImportSettingsRow) = (From CurrentRow As DataSession.tabPriretroCreditorImportSettingsRow In Parent.DataSet.tabPriretroCreditorImportSettings
                                                                                                    Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso
                    CurrentRow.ImportID = importRow.ImportID).ToList

            ' Exactly one valid settings row must belong to this import. Zero or several throw
            ' into the catch below.
            If ImportSettingRows Is Nothing OrElse ImportSettingRows.Count <> 1 Then Throw New ApplicationException("Zur ImportID '" & importRow.ImportID.ToString & "' wurde nicht genau eine Zeile in den PriretroCreditorImportSettings gefunden.")

            currentUserName = ImportSettingRows(0).PriretroUserName

            ' The stored password is decrypted only for this call. The mandate dataset and session
            ' log are passed so the import can write creditors and log entries itself.
            creditorsImported = PriretroCreditorImport.ImportCreditors(ImportSettingRows(0).PriretroUserName, _
                                                                         Decrypt(ImportSettingRows(0).PriretroPassword), _
                                                                         Parent.DataSet, _
                                                                         Parent.SessionLog)

            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Import der Priretro-Lieferanten-Daten" & vbNewLine &
                                         "Benutzername: " & currentUserName & vbNewLine &
                                         "Anzahl eingelesene Kreditoren: " & creditorsImported.ToString)

            ' If numbering the creditor accounts fails, zero imported creditors are reported, even
            ' though the creditors themselves were already imported.
            If Not UpdateCreditorNumbers() Then creditorsImported = 0
        Catch ex As Exception
            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Import der Priretro-Lieferanten-Daten" & vbNewLine &
                                         "Benutzername: " & currentUserName & vbNewLine &
                                         "Fehlermeldung: " & ex.Message)
            ' Any failure is logged and reported as 0, so this method does not throw back into
            ' ExecuteAllImports.
            creditorsImported = 0
        End Try

        Return creditorsImported
    End Function


    '************************************************************************************************************************************************
    Private Function UpdateCreditorNumbers() As Boolean
        Try
            ' KREDITOREN NUMMERN SETZEN
            If Parent.MandateSettings.MandateSettingsRow.SetCreditorAccountAutomatically Then
                Dim setAccountCreditorToGlobal As Integer

                ' Account numbers are assigned within the From-To range from the mandate settings.
                ' The returned number is logged as the highest account number set.
                setAccountCreditorToGlobal = GlobalSessionMethods.SetCreditorAccounts(Parent.MandateSettings.MandateSettingsRow.CreditorAccountAutomaticallyFrom, _
                                                                 Parent.MandateSettings.MandateSettingsRow.CreditorAccountAutomaticallyTo, _
                                                                 Parent.DataSet)
                Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Automatisches Setzen der Kreditorennummern" & vbNewLine &
                                             "Höchste gesetzte Kreditorennummer: " & setAccountCreditorToGlobal.ToString)
            End If
        Catch ex As Exception
            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim automatischen Setzen der Kreditorennummern" & vbNewLine &
                                         "Fehlermeldung: " & ex.Message)
            ' False tells ImportCreditorsFromPriretro to report zero imported creditors.
            Return False
        End Try
        Return True
    End Function


    '************************************************************************************************************************************************
    Private Function DownloadFtpToWork(importId As Long) As Boolean
        ' Captured before the download so the failure log can name the host.
        Dim hostName As String = ""

        Try
            Dim ImportSettingRows As List(Of DataSession.tabFtpImportSettingsRow) = (From CurrentRow As DataSession.tabFtpImportSettingsRow In Parent.DataSet.tabFtpImportSettings
                                                                                     Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso
                                                                                CurrentRow.ImportID = importId).ToList

            ' Same rule as the other sources: exactly one valid settings row per ImportID,
            ' otherwise the catch reports failure.
            If ImportSettingRows Is Nothing OrElse ImportSettingRows.Count <> 1 Then Throw New ApplicationException("Zur ImportID '" & importId.ToString & "' wurde nicht genau eine Zeile in den FtpSettings gefunden.")

            Dim ftpImportSettingRow = ImportSettingRows(0)
            hostName = ftpImportSettingRow.HostName

            ' Downloads into the mandate's work folder, passing Parent.OnProgressEnd as a
            ' callback. Files are deleted on the server unless the global DontDeleteFtpData
            ' setting is on. Port, timeout, exclusions, passive mode and proxy come from the
            ' settings row, and both passwords are decrypted only here.
            Dim downloadedFiles As List(Of String) = FtpImport.Import(ftpImportSettingRow.HostName, _
                                                                      ftpImportSettingRow.UserName, _
                                                                      Decrypt(ftpImportSettingRow.Password), _
                                                                      ftpImportSettingRow.Directory, _
                                                                      Parent.MandateSettings.WorkPath, _
                                                                      ftpImportSettingRow.Port,
                                                                      ftpImportSettingRow.TimeOut_ms, _
                                                                      ftpImportSettingRow.ExcludeFiles, _
                                                                      Nothing,
                                                                      AddressOf Parent.OnProgressEnd, _
                                                                      Not Parent.Parent.DontDeleteFtpData, _
                                                                      ftpImportSettingRow.UsePassive, _
                                                                      ftpImportSettingRow.ProxyIP, _
                                                                      ftpImportSettingRow.ProxyPort, _
                                                                      ftpImportSettingRow.ProxyUserName, _
                                                                      Decrypt(ftpImportSettingRow.ProxyPassword))

            Dim text As New StringBuilder
            text.AppendLine("Import aus FTP")
            text.AppendLine("HostName:  " & hostName)
            ' The log lists each downloaded file, the count, and whether deletion on the server
            ' was active. A Nothing or empty list is logged as zero files and still counts as
            ' success.
            If downloadedFiles IsNot Nothing AndAlso downloadedFiles.Any Then
                For Each downloadedFile In downloadedFiles
                    text.AppendLine("  " & downloadedFile)
                Next
                text.AppendLine("Anzahl heruntergeladene Dateien: " & downloadedFiles.Count.ToString)
                text.AppendLine("Löschen am Server aktiv: " & If(Not Parent.Parent.DontDeleteFtpData, "Ja", "Nein"))
            Else
                text.AppendLine("Anzahl heruntergeladene Dateien: 0")
            End If

            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, text.ToString)
        Catch ex As Exception
            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Import aus FTP" & vbNewLine &
                                         "HostName: " & hostName & vbNewLine &
                                         "Fehlermeldung: " & ex.Message)
            Return False
        End Try
        Return True
    End Function


    '************************************************************************************************************************************************
    Private Function MoveImportFolderToWorkFolder(importId As Long) As Boolean
        Dim importedFiles As Integer = 0
        Dim directoryname As String = ""

        Try

            Dim ImportSettingRows As List(Of DataSession.tabDirectoryImportSettingsRow) = (From CR As DataSession.tabDirectoryImportSettingsRow In Parent.DataSet.tabDirectoryImportSettings
                                                                                           Where DirectCast(CR, DataRow).IsValidRow AndAlso
                    CR.ImportID = importId).ToList

            If ImportSettingRows Is Nothing OrElse ImportSettingRows.Count <> 1 Then Throw New ApplicationException("Zur ImportID '" & importId.ToString & "' wurde nicht genau eine Zeile in den DirectorySettings gefunden.")

            directoryname = ImportSettingRows(0).ImportDirectory
            ' A blank or missing directory fails this source before any file is touched.
            If String.IsNullOrWhiteSpace(directoryname) Then Throw New ApplicationException("Das Import-Verzeichnis ist leer in den Export-Einstellungen")
            If Not Directory.Exists(directoryname) Then Throw New ApplicationException("Das Import-Verzeichnis existiert nicht: " & directoryname)

            ' Only the top level of the import directory is read; subfolders are left where they
            ' are.
            Dim files As List(Of String) = Directory.GetFiles(directoryname).ToList

            If files IsNot Nothing AndAlso files.Any Then
                For Each importFile In files
                    Dim ext As String = Path.GetExtension(importFile).ToLower
                    ' Only .pdf and .zip files are moved, in any letter case; other files stay in
                    ' the import directory. File.Move throws if the work folder already holds a
                    ' file with the same name. The catch then reports failure, and files moved
                    ' before that stay in the work folder.
                    If ext = ".pdf" Or ext = ".zip" Then
                        File.Move(importFile, Path.Combine(Parent.MandateSettings.WorkPath, Path.GetFileName(importFile)))
                        importedFiles += 1
                    End If
                Next
            End If

            ' The count logged is the number of files moved, not the number of files found.
            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Import aus dem Verzeichnis " & vbNewLine &
                            directoryname & vbNewLine &
                            "Anzahl Dateien: " & importedFiles.ToString)
        Catch ex As Exception
            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Import aus dem Verzeichnis " & vbNewLine &
                            directoryname & vbNewLine &
                            "Fehlermeldung: " & ex.Message)
            Return False
        End Try
        Return True
    End Function


    '************************************************************************************************************************************************
    Private Function DownloadExchangeToWork(importId As Long) As Boolean
        Dim serverURL As String = ""

        Try
            Dim ImportSettingRows As List(Of DataSession.tabExchangeImportSettingsRow) = (From CurrentRow As DataSession.tabExchangeImportSettingsRow In Parent.DataSet.tabExchangeImportSettings
                                                                                          Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso
                    CurrentRow.ImportID = importId).ToList

            If ImportSettingRows Is Nothing OrElse ImportSettingRows.Count <> 1 Then Throw New ApplicationException("Zur ImportID '" & importId.ToString & "' wurde nicht genau eine Zeile in den ExchangeSettings gefunden.")

            ' Kept in a variable declared outside the Try so the failure log can show the server
            ' URL.
            serverURL = ImportSettingRows(0).ExchangeServerURL

            ' Downloads into the work folder and returns the number of files. Server version,
            ' mailbox address and user name come from the settings row, the password is decrypted,
            ' and the two fixed folder names are passed as they stand.
            Dim numberOfDownloadedFiles As Integer = ExchangeImport.Import(serverURL, _
                                                                           ImportSettingRows(0).ExchangeServerVersion, _
                                                                           ImportSettingRows(0).EMailAdress, _
                                                                           ImportSettingRows(0).UserName, _
                                                                           Decrypt(ImportSettingRows(0).Password), _
                                                                           "Erledigt", _
                                                                           "Ungeklärt", _
                                                                           Parent.MandateSettings.WorkPath)

            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Import aus Exchange" & vbNewLine &
                                         "URL: " & serverURL & vbNewLine &
                                         "Anzahl heruntergeladene Dateien: " & numberOfDownloadedFiles.ToString)
        Catch ex As Exception
            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Import aus Exchange" & vbNewLine &
                                         "URL:  " & serverURL & vbNewLine &
                                         "Fehlermeldung: " & ex.Message)
            Return False
        End Try
        Return True
    End Function


    '************************************************************************************************************************************************
    Private Function DownloadImapToWork(importId As Long) As Boolean
        Dim importServer As String = ""

        Try
            Dim ImportSettingRows As List(Of DataSession.tabImapImportSettingsRow) = (From CurrentRow As DataSession.tabImapImportSettingsRow In Parent.DataSet.tabImapImportSettings
                                                                                      Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso
                    CurrentRow.ImportID = importId).ToList

            If ImportSettingRows Is Nothing OrElse ImportSettingRows.Count <> 1 Then Throw New ApplicationException("Zur ImportID '" & importId.ToString & "' wurde nicht genau eine Zeile in den IMAP-Settings gefunden.")

            importServer = ImportSettingRows(0).Server

            ' Same pattern as the type 3 source: decrypted password, the same two fixed folder
            ' names, the work folder as target, and a file count as result.
            Dim numberOfDownloadedFiles As Integer = ImapImport.Import(ImportSettingRows(0).Server, _
                                                                       ImportSettingRows(0).Port, _
                                                                       ImportSettingRows(0).UserName, _
                                                                       Decrypt(ImportSettingRows(0).Password), _
                                                                       "Erledigt", _
                                                                       "Ungeklärt", _
                                                                       Parent.MandateSettings.WorkPath)
            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Import aus IMAP" & vbNewLine &
                                         "Server: " & importServer & vbNewLine &
                                         "Anzahl heruntergeladene Dateien: " & numberOfDownloadedFiles.ToString)
        Catch ex As Exception
            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Import aus IMAP" & vbNewLine &
                                         "Server:  " & importServer & vbNewLine &
                                         "Fehlermeldung: " & ex.Message)
            Return False
        End Try
        Return True
    End Function


    '************************************************************************************************************************************************
    Private Function DownloadExchangeOnlineToWork(importId As Long) As Boolean
        Try
            Dim ImportSettingRows As List(Of DataSession.tabExchangeOnlineImportSettingsRow) = (From CurrentRow As DataSession.tabExchangeOnlineImportSettingsRow In Parent.DataSet.tabExchangeOnlineImportSettings
                                                                                                Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso
                    CurrentRow.ImportID = importId).ToList

            If ImportSettingRows Is Nothing OrElse ImportSettingRows.Count <> 1 Then Throw New ApplicationException("Zur ImportID '" & importId.ToString & "' wurde nicht genau eine Zeile in den Exchange-Online-Settings gefunden.")

            ' The asynchronous import runs through Task.Run and is waited on synchronously.
            ' Task.Run keeps its continuations off the caller's synchronization context.
            ' GetAwaiter().GetResult() rethrows the original exception rather than an
            ' AggregateException, so the catch logs the real message. Tenant, client, account and
            ' the mandate's BasePath are passed along.
            Dim numberOfDownloadedFiles As Integer = Task.Run(Function() ImapImport.ImportExchangeOnline(ImportSettingRows(0).Server,
                ImportSettingRows(0).Port,
                ImportSettingRows(0).TenantID,
                ImportSettingRows(0).ClientID,
                ImportSettingRows(0).Account,
                Parent.MandateSettings.MandateSettingsRow.BasePath,
                "Erledigt",
                "Ungeklärt",
                Parent.MandateSettings.WorkPath)).GetAwaiter().GetResult()

            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Import aus Exchange-Online" & vbNewLine &
                                         "Anzahl heruntergeladene Dateien: " & numberOfDownloadedFiles.ToString)
        Catch ex As Exception
            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Import aus Exchange Online" & vbNewLine &
                                         "Fehlermeldung: " & ex.Message)
            Return False

        End Try
        Return True
    End Function

    '************************************************************************************************************************************************
    Private Function ReadInvoices() As Tuple(Of Boolean, List(Of Integer))
        ' allok turns False on any per-file failure; the loop still goes on with the next file.
        Dim allok As Boolean = True
        Dim importedInvoiceIDs As New List(Of Integer)

        ' Both files and subfolders of the work folder are handed to format identification, so
        ' each subfolder is treated as one input of its own.
        Dim ImportFiles As List(Of String) = Directory.GetFiles(Parent.MandateSettings.WorkPath).ToList
        Dim ImportFolder As List(Of String) = Directory.GetDirectories(Parent.MandateSettings.WorkPath).ToList
        ImportFiles.AddRange(ImportFolder)

        ' Computed once for all files; identification only considers these formats.
        Dim activeParsers As List(Of Integer) = GetActiveParsersInMandate()

        Dim actualFileNo As Integer = 0
        Dim fileCount As Integer = ImportFiles.Count

        Parent.OnProgressInit("Belege einlesen...", 0, fileCount, False)

        If ImportFiles.Count > 0 Then
            For Each FileName In ImportFiles
                actualFileNo += 1
                Parent.OnProgressNext($"Belege einlesen... {actualFileNo} von {fileCount}")

                'NACH KONVERTER IM INVOICEFORMATCONVERTER->SORTERS SUCHEN
                Dim IdentifyInvoiceResult As IdentifyInvoiceResult
                Try
                    ' If identification throws, an error metric with type 0 and "Unbekannt" is
                    ' sent and the file is skipped. No IDs are collected for it and it is not
                    ' archived.
                    IdentifyInvoiceResult = InvoiceIdentification.IdentifyInvoice(Parent.Parent.ParserManager, FileName, activeParsers)
                Catch ex As Exception
                    allok = False

                    Parent.Parent.SendImportErrorMetric(0, "Unbekannt")

                    Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Erkennen des Rechnungsformats." & vbNewLine &
                                                               "Dateiname: " & FileName & vbNewLine &
                                                               "Fehlermeldung: " & ex.Message)
                    Continue For
                End Try

                Dim conversionResult As New Global.EM3.V2.InvoiceFormats.ConversionResult

                Try
                    ' Conversion writes the new rows into the invoice dataset and returns their
                    ' IDs with invoice and error counts. The parser manager's UnknownParser is
                    ' passed along with the identified result.
                    conversionResult = InvoiceConverter.ConvertInvoice(IdentifyInvoiceResult, FileName, Parent.Parent.ParserManager.UnknownParser, Parent.InvoiceDataSet, Parent.SessionLog)
                    ' An error-free conversion sends a format metric with the invoice count. Any
                    ' conversion errors send an error metric instead, but the IDs returned are
                    ' still collected below.
                    If conversionResult.CountErrors = 0 Then
                        Parent.Parent.SendInvoiceFormatMetric(conversionResult.CountInvoices, IdentifyInvoiceResult.IdentifiedParser.InvoiceTypeId, IdentifyInvoiceResult.IdentifiedParser.InvoiceTypeName)
                    Else
                        Parent.Parent.SendImportErrorMetric(IdentifyInvoiceResult.IdentifiedParser.InvoiceTypeId, IdentifyInvoiceResult.IdentifiedParser.InvoiceTypeName)
                    End If
                Catch ex As Exception
                    allok = False

                    Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Verarbeiten der Datei." & vbNewLine &
                                                               "Dateiname: " & FileName & vbNewLine &
                                                               "Fehlermeldung: " & ex.Message)
                    Continue For
                End Try

                ' IDs are added before archiving, so a file whose archiving fails still counts as
                ' imported and goes on to creditor assignment.
                importedInvoiceIDs.AddRange(conversionResult.Ids)

                ' IMPORTEN ARCHIVIEREN
                Try
                    ' Each source file is archived together with the IDs of the invoices it
                    ' produced.
                    ImportArchive.ArchiveVouchers(Parent.MandateSettings.ArchivePath, FileName, conversionResult.Ids, Parent.InvoiceDataSet)
                Catch ex As Exception
                    allok = False

                    Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Archivieren der Datei." & vbNewLine &
                                             "Dateiname: " & FileName & vbNewLine &
                                             "Fehlermeldung: " & ex.Message)
                End Try
            Next

            Parent.OnProgressEnd()

            ' Accepts all dataset changes once, after every file has been handled.
            Parent.InvoiceDataSet.AcceptChanges()
        End If

        Return New Tuple(Of Boolean, List(Of Integer))(allok, importedInvoiceIDs)
    End Function


    '************************************************************************************************************************************************
    Private Sub SetMandateID(ByVal invoiceIds As List(Of Integer))
        ' Nothing or an empty list returns at once. IDs without a row are skipped.
        If invoiceIds Is Nothing OrElse Not invoiceIds.Any Then Exit Sub

        For Each id In invoiceIds
            Dim row = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(id)

            If row IsNot Nothing Then
                ' Each row gets the session's MandateID and is accepted immediately, so the change
                ' is not left pending.
                row.MandateID = Parent.MandateID
                DirectCast(row, DataRow).AcceptChanges()
            End If
        Next
    End Sub


    '************************************************************************************************************************************************
    Friend Function BookInvoices(ByVal invoiceIDs As List(Of Integer)) As BookingResult
        ' InvoicesBooked counts every invoice that passed the checks, including ones booked with
        ' errors. BookedInvoices lists exactly those IDs, and InvoicesBookedWithError is a subset
        ' of the same count.
        Dim result = New BookingResult With {
            .Success = True,
            .InvoicesBooked = 0,
            .InvoicesNotBooked = 0,
            .InvoicesBookedWithError = 0,
            .BookedInvoices = New List(Of Integer)
        }

        Dim invoiceCount As Integer = invoiceIDs.Count
        Dim actualInvoiceNo As Integer = 0

        ' The session log is cleared at the start, so it only holds this booking run.
        Parent.SessionLog.Clear()
        Parent.OnProgressInit("Rechnungen verbuchen...", 0, invoiceCount, True)
        Dim starttime As Date = Date.Now

        ' Booking rules are read once and reused for every invoice in the list.
        Dim ValidBookingRules As List(Of RuleBase) = ReadBookingRules()

        For Each InvoiceID In invoiceIDs
            actualInvoiceNo += 1
            Dim spantime = Date.Now - starttime
            ' Remaining time is the average seconds per finished invoice times the invoices still
            ' left, rounded by CInt. Example: 20 seconds after 4 of 10 gives 20 / 4 * 6 = 30
            ' seconds, shown as 0 minutes and 30 seconds. Only the Minutes and Seconds parts of
            ' the span appear in the text.
            Dim restspantime As TimeSpan = TimeSpan.FromSeconds(CInt((spantime.TotalSeconds / actualInvoiceNo) * (invoiceCount - actualInvoiceNo)))
            Parent.OnProgressNext("Rechnungen verbuchen...(" & actualInvoiceNo.ToString & " von " & invoiceCount.ToString & ")" & vbNewLine & vbNewLine & "Restdauer: ungefähr " & restspantime.Minutes.ToString & " Min. und " & restspantime.Seconds.ToString & " Sek.")
            With result
                Dim validForBooking As Boolean = True

                Dim InvoiceRow = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(InvoiceID)
                If InvoiceRow Is Nothing Then Throw New ApplicationException("Die Zeile zur ID '" & InvoiceID.ToString & "' konnte in der tabZUSA nicht gefunden werden.")

                ' The checks run in order and only the first failing one applies: unknown format
                ' (InvoiceTypeIxnoviaID 0), then no creditor (-1), then a zero total. The format
                ' and amount failures mark the row not payable, accept it, and write an entry to
                ' the ZUSA error log.
                If InvoiceRow.InvoiceTypeIxnoviaID = 0 Then
                    validForBooking = False

                    Dim mloginfo = "Buchungsfehler: Das Rechnungsformat wurde nicht erkannt. Die Rechnung muss von Hand verbucht werden."
                    InvoiceRow.IsPayable = False
                    InvoiceRow.AcceptChanges()
                    Parent.ErrorLog.AddLogEntryZUSAErrors(InvoiceRow.InvoiceID, "", mloginfo)
                    .InvoicesNotBooked += 1
                End If

                ' KREDITOR PRÜFEN
                If validForBooking AndAlso InvoiceRow.CreditorID = -1 Then
                    validForBooking = False

                    .InvoicesNotBooked += 1
                End If

                ' BETRAG PRÜFEN
                If validForBooking AndAlso InvoiceRow.TotalInvoiceAmount = 0 Then
                    validForBooking = False

                    Dim mloginfo = "Buchungsfehler: Die Rechnung hat einen Gesamtbetrag von 0,00 und kann daher nicht verbucht werden."
                    InvoiceRow.IsPayable = False
                    InvoiceRow.AcceptChanges()
                    Parent.ErrorLog.AddLogEntryZUSAErrors(InvoiceRow.InvoiceID, "", mloginfo)
                    .InvoicesNotBooked += 1
                End If

                If validForBooking Then
                    .InvoicesBooked += 1

                    ' Old booking sets and booking details are cleared first, so each booking
                    ' starts from an empty state. ValidateInvoice then runs with both flags False
                    ' before the invoice is booked against the rules.
                    ClearBookings(InvoiceRow)

                    Parent.MandateBookings.ValidateInvoice(InvoiceID, False, False)

                    ' BookInvoice returning False means booked with errors: Status 3 with the
                    ' phrase that Matches, UpdateCreditors and the export check look for. True
                    ' gives Status 1, the "booked correctly, not yet exported" text and IsPayable
                    ' True. These changes are left pending, unlike the rejection paths above.
                    If Not Parent.InvoicesWithoutAccountingBooking.BookInvoice(InvoiceRow, ValidBookingRules) Then
                        .InvoicesBookedWithError += 1
                        InvoiceRow.Status = 3
                        SetStatusInfo(InvoiceRow, "Die " & GetVoucherNameByID(InvoiceRow.VoucherTypeID) & " wurde verbucht, ist aber fehlerhaft.")
                    Else
                        InvoiceRow.Status = 1
                        SetStatusInfo(InvoiceRow, "Die " & GetVoucherNameByID(InvoiceRow.VoucherTypeID) & " wurde korrekt verbucht." & vbNewLine &
                              "Die verbuchte " & GetVoucherNameByID(InvoiceRow.VoucherTypeID) & " wurde noch nicht exportiert.")
                        InvoiceRow.IsPayable = True
                    End If

                    result.BookedInvoices.Add(InvoiceID)
                End If

                ' Cancellation is checked after the current invoice is fully handled, so the loop
                ' never stops mid-invoice. Work done so far is still saved below.
                If Parent.ProcessCancelled Then Exit For
            End With
        Next

        Parent.OnProgressEnd()
        ' One save for the whole run, after progress is closed.
        Parent.Save(False)

        Return result
    End Function


    '************************************************************************************************************************************************
    Private Sub ClearBookings(ByVal zusaRow As tabZUSARow)
        ' Materialised with ToList so the booking table is not enumerated while DeleteBookingSet
        ' removes its rows.
        Dim bookingSetsOfInvoice = (From CurrentRow As DataSession.tabDatevBookingSetsRow In Parent.DataSet.tabDatevBookingSets
                                    Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso
                              CurrentRow.InvoiceID = zusaRow.InvoiceID).ToList

        If bookingSetsOfInvoice IsNot Nothing AndAlso bookingSetsOfInvoice.Count > 0 Then
            For Each row In bookingSetsOfInvoice
                Parent.MandateBookings.DeleteBookingSet(row.BookingSetID)
            Next
        End If

        ' Comment, mark and booking period are reset along with the sets, and the row is accepted
        ' at once.
        With zusaRow
            .Comment = ""
            .MarkInvoice = False
            .BookingPeriod = Nothing
            .AcceptChanges()
        End With

    End Sub


    '************************************************************************************************************************************************
    Friend Function ExportBookings(ByVal invoiceIDs As List(Of Integer)) As ExportResult
        Dim exportInfo As New ExportResult

        Parent.SessionLog.Clear()

        Dim exportRows As List(Of DataSession.tabMandateExportsRow) = (From currentRow As DataSession.tabMandateExportsRow In Parent.DataSet.tabMandateExports
                                                                       Where DirectCast(currentRow, DataRow).IsValidRow AndAlso
                                       currentRow.IsActive).ToList

        ' Without any active export the method throws before progress starts or any data changes.
        If exportRows Is Nothing OrElse exportRows.Count < 1 Then
            Throw New ApplicationException("Es wurde kein Export gefunden.")
        End If

        ' Five progress steps are reserved for each active export; this method itself advances
        ' none of them.
        Dim progressMaximum As Integer = 5 * exportRows.Count

        Parent.OnProgressInit("Buchungen exportieren...", 0, progressMaximum, False)

        ' Unknown or invalid IDs are simply not selected. The total amount of the selected rows is
        ' summed once and passed to the export types that take it.
        Dim invoiceRows As List(Of tabZUSARow) = (From cRh As tabZUSARow In Parent.InvoiceDataSet.tabZUSA
                                                  Where DirectCast(cRh, DataRow).IsValidRow AndAlso invoiceIDs.Contains(cRh.InvoiceID)).ToList
        Dim invoiceAmount = (From currentRow As tabZUSARow In invoiceRows
                             Select currentRow.TotalInvoiceAmount).Sum

        For Each exportRow As DataSession.tabMandateExportsRow In exportRows
            Dim singleExportInfo As New ExportResult

            ' ExportType picks the handler on Parent.MandateExports: types 0, 2, 1 and 4 receive
            ' the rows and the total amount, type 5 the rows only. Any other value leaves
            ' singleExportInfo as a new ExportResult, which is still logged and merged.
            Select Case exportRow.ExportType
                Case = 0
                    'DATEV EXPORT FROM 2015
                    singleExportInfo = Parent.MandateExports.DatevFormat2015Export.Export(exportRow.ExportID, invoiceRows, invoiceAmount)

                Case = 2
                    'DATEV EXPORT FROM 2018
                    singleExportInfo = Parent.MandateExports.DatevFormat2018Export.Export(exportRow.ExportID, invoiceRows, invoiceAmount)

                Case = 1
                    'DATEV DOKUMENTENPAKET
                    singleExportInfo = Parent.MandateExports.DatevDocumentPackageExport.Export(exportRow.ExportID, invoiceRows, invoiceAmount)

                Case = 4
                    'DATEV DOKUMENTENPAKET 5
                    singleExportInfo = Parent.MandateExports.DatevDocumentPackage5Export.Export(exportRow.ExportID, invoiceRows, invoiceAmount)

                Case = 5
                    'ELO
                    singleExportInfo = Parent.MandateExports.EloExport.Export(exportRow.ExportID, invoiceRows)

            End Select

            Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, exportRow.Description & " Export vom " & Format(Now, "dd.MM.yyyy HH:mm:ss") & vbNewLine & singleExportInfo.ToString)

            ' Each single result is folded into exportInfo. Its exported files and payable counts
            ' drive WriteBillingData.
            exportInfo.Merge(singleExportInfo)
        Next

        ' Billing runs before the save. An exception from it leaves this method, so the save and
        ' the progress end below are not reached.
        WriteBillingData(exportInfo)

        Parent.Save(False)

        Parent.OnProgressEnd()

        Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Zusammenfassung aller Exporte" & vbNewLine & exportInfo.ToString)
        Parent.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "==========================================================")

        Return exportInfo
    End Function

#Region "Privat"
    '************************************************************************************************************************************************
    Private Sub WriteBillingData(exportInfo As ExportResult)
        ' Records billing usage after an export. Nothing is billed when no file was exported, or
        ' when the payable booking set count and payable invoice count are both zero.
        Dim canWrite = True
        Dim localWriteSuccess As Boolean = False
        Dim licenceIsBypassed As Boolean = False
        Dim byPassDateIsAfterNow As Boolean = False

        ' A default DateTime means that no bypass date is set, so the date test below is skipped.
        Dim notAvailableBypassDate = New DateTime()

        Try
            If exportInfo.ExportedFiles Is Nothing OrElse exportInfo.ExportedFiles.Count = 0 Then canWrite = False
            If canWrite AndAlso (exportInfo.PayableBookingSetCount = 0 And exportInfo.PayableInvoiceCount = 0) Then canWrite = False

            If canWrite Then
                ' Ermitteln, ob die Lizenzierung deaktiviert ist.
                If Parent.Parent.Licencer.BypassLicencing Then licenceIsBypassed = True
                ' Ermitteln, ob ByPass-Datum in der Zukuft liegt.
                If Parent.Parent.Licencer.ByPassLicencingUntilDateTime <> notAvailableBypassDate AndAlso Parent.Parent.Licencer.ByPassLicencingUntilDateTime >= Now Then
                    ' A bypass date that is set and not yet past counts as bypassed and also as a
                    ' successful write, so exported files are kept.
                    licenceIsBypassed = True
                    byPassDateIsAfterNow = True
                End If

                If licenceIsBypassed = False Then
                    ' The current and previous month are first reconciled between the local table
                    ' and the server. Then the new counts are uploaded, and the local table is
                    ' updated with both the export info and the upload result.
                    CheckPreviousBillingData()

                    Dim storeCount As Integer = CountStores()

                    Dim uploadResult As List(Of BillingInfo) = UploadBilling(exportInfo, storeCount)

                    Parent.Billing.WriteBillingDataToTable(Parent.Parent.Licencer.CustomerNo, exportInfo, uploadResult, storeCount)

                    ' Set only after every billing step has succeeded.
                    localWriteSuccess = True
                End If

                If byPassDateIsAfterNow Then localWriteSuccess = True
            End If
        Catch ex As Exception
            ' If billing failed before a successful write, every exported file that exists is
            ' deleted, so no export is left without a billing record. The exception is rethrown in
            ' every case.
            If localWriteSuccess = False Then
                For Each exportedFile In exportInfo.ExportedFiles
                    If File.Exists(exportedFile) Then File.Delete(exportedFile)
                Next
            End If
            Throw
        End Try


    End Sub


    '************************************************************************************************************************************************
    Private Function UploadBilling(exportInfo As ExportResult, storeCount As Integer) As List(Of BillingInfo)
        ' Builds at most one entry per data type, and only for counts above zero, all dated today.
        ' The overload below replaces this date with the first day of the server's month.
        Dim billingInfos As New List(Of BillingInfo)
        If exportInfo.PayableInvoiceCount > 0 Then billingInfos.Add(New BillingInfo(Parent.MandateID, BillingInfo.PayableDataType.Invoices, Date.Today, exportInfo.PayableInvoiceCount))
        If exportInfo.PayableBookingSetCount > 0 Then billingInfos.Add(New BillingInfo(Parent.MandateID, BillingInfo.PayableDataType.Bookings, Date.Today, exportInfo.PayableBookingSetCount))
        If storeCount > 0 Then billingInfos.Add(New BillingInfo(Parent.MandateID, BillingInfo.PayableDataType.Stores, Date.Today, storeCount))

        Return UploadBilling(billingInfos)
    End Function

    Private Function UploadBilling(billingInfos As List(Of BillingInfo)) As List(Of BillingInfo)
        Dim result As New List(Of BillingInfo)
        ' Without entries there is nothing to upload: the result is empty and the server is not
        ' contacted.
        If billingInfos Is Nothing OrElse Not billingInfos.Any Then
            Return result
        End If

        Dim payableDataTypes As BillingInfo.PayableDataType() = {BillingInfo.PayableDataType.Bookings, BillingInfo.PayableDataType.Invoices, BillingInfo.PayableDataType.Stores}

        ' The billing month comes from the licence server's date, not from the local clock;
        ' bookingDate is the first day of that month.
        Dim serverDateInfo = Parent.Parent.Licencer.Validate()

        Dim bookingYear As Integer = serverDateInfo.ServerDateDateTime.Year
        Dim bookingMonth As Integer = serverDateInfo.ServerDateDateTime.Month
        Dim bookingDate As Date = New Date(bookingYear, bookingMonth, 1)

        Try
            For Each payableDataType In payableDataTypes
                ' Server data is fetched for the mandate of the first entry. All entries built by
                ' the other overload share that mandate.
                Dim serverBillingInfo As List(Of BillingInfo) = Parent.Billing.GetBillingData(billingInfos(0).MandateID, payableDataType, bookingYear, bookingMonth)
                Dim localBillingInfo As List(Of BillingInfo) = (From bi As BillingInfo In billingInfos
                                                                Where bi.PayableDataTypeProp = payableDataType).ToList

                ' More than one local entry for one data type is rejected with an exception.
                If localBillingInfo.Count > 1 Then Throw New ApplicationException("Mehr als ein BillingInfo zur Datenart " & Format(payableDataType))
                Dim singleLocalInfo = localBillingInfo.FirstOrDefault
                If singleLocalInfo IsNot Nothing Then
                    Dim serverBillingForDate As List(Of BillingInfo) = (From bi As BillingInfo In serverBillingInfo
                                                                        Where bi.BookingDate = bookingDate).ToList

                    ' No server entry for the month: the local value is added as a new entry. One
                    ' entry: Stores keep the larger value, while Bookings and Invoices are added
                    ' up. Example: server Bookings 100 plus local 25 gives 125; server Stores 3
                    ' with local 5 gives 5, and local 2 keeps 3. Several entries: throw.
                    Select Case serverBillingForDate.Count
                        Case = 0
                            Dim newInfo As New BillingInfo(singleLocalInfo.MandateID, singleLocalInfo.PayableDataTypeProp, bookingDate, singleLocalInfo.PayableData)
                            serverBillingInfo.Add(newInfo)
                            result.Add(newInfo)
                        Case = 1
                            Dim sbIndex As Integer = serverBillingInfo.IndexOf(serverBillingForDate(0))
                            If payableDataType = BillingInfo.PayableDataType.Stores Then
                                If singleLocalInfo.PayableData > serverBillingInfo(sbIndex).PayableData Then serverBillingInfo(sbIndex).PayableData = singleLocalInfo.PayableData
                            Else
                                serverBillingInfo(sbIndex).PayableData += singleLocalInfo.PayableData
                            End If
                            ' The result holds the merged server entry, so callers see the month's
                            ' new total rather than only this export's share.
                            result.Add(serverBillingInfo(sbIndex))
                        Case Else
                            Throw New ApplicationException("Zum Mandanten mit der ID " & singleLocalInfo.MandateID.ToString & " wurden im Abrechnungszeitraum " & bookingMonth.ToString & "/" & bookingYear.ToString & " mehrere Einträge zur Datenart " & Format(payableDataType) & " gefunden.")
                    End Select
                End If

                ' The server list for this data type is written back on every pass, even when
                ' there was no local entry to merge.
                Parent.Billing.WriteBillingData(bookingYear, bookingMonth, serverBillingInfo)

            Next
        Catch ex As Exception
            ' Any failure is rethrown as BillingDataTransferException carrying only the original
            ' message.
            Throw New Billing.BillingDataTransferException(ex.Message)
        End Try

        Return result
    End Function

    '************************************************************************************************************************************************
    Private Sub CheckPreviousBillingData()
        ' Reconciles the current and the previous billing month, both taken from the licence
        ' server's date.
        Dim licenceInfo = Parent.Parent.Licencer.Validate()

        Dim customerNo As Integer = Parent.Parent.Licencer.CustomerNo

        Dim bookingYearNow As Integer = licenceInfo.ServerDateDateTime.Year
        Dim bookingMonthNow As Integer = licenceInfo.ServerDateDateTime.Month

        CheckBillingData(customerNo, bookingYearNow, bookingMonthNow)

        ' AddMonths(-1) on the first of the month handles the year change: month 1 rolls back to
        ' month 12 of the year before.
        Dim bookingDatePrevious As Date = New Date(bookingYearNow, bookingMonthNow, 1).AddMonths(-1)

        Dim bookingYearPrevious = bookingDatePrevious.Year
        Dim bookingMonthPrevious = bookingDatePrevious.Month

        CheckBillingData(customerNo, bookingYearPrevious, bookingMonthPrevious)
    End Sub

    '************************************************************************************************************************************************
    Private Sub CheckBillingData(customerNo As Integer, year As Integer, month As Integer)
        ' Local values are read by customer number and server values by mandate ID. Each of the
        ' three counts is then corrected on its own.
        Dim localData = Parent.Billing.ReadBillingDataFromTable(customerNo, year, month)
        Dim serverData = Parent.Billing.ReadBillingDataFromServer(Parent.MandateID, year, month)

        CorrectBillingData(localData.Bookings, serverData.Bookings, BillingInfo.PayableDataType.Bookings, year, month)
        CorrectBillingData(localData.Invoices, serverData.Invoices, BillingInfo.PayableDataType.Invoices, year, month)
        CorrectBillingData(localData.Stores, serverData.Stores, BillingInfo.PayableDataType.Stores, year, month)
    End Sub

    '************************************************************************************************************************************************
    Private Sub CorrectBillingData(localValue As Integer, serverValue As Integer, dataType As BillingInfo.PayableDataType, year As Integer, month As Integer)
        Dim bookingDate = New Date(year, month, 1)

        ' Only a local value above the server value is pushed, replacing the server entry with the
        ' local value, and the metric reports the difference. Example: local 120 and server 100
        ' write 120 and report 20. Local 90 writes nothing and reports 0.
        If localValue > serverValue Then
            Dim bi = New BillingInfo(Parent.MandateID, dataType, bookingDate, localValue)
            Parent.Billing.WriteBillingData(year, month, New List(Of BillingInfo) From {bi})
            Parent.Parent.SendBillingCorrectionMetric(localValue - serverValue, Parent.MandateID, dataType, year, month)
        Else
            Parent.Parent.SendBillingCorrectionMetric(0, Parent.MandateID, dataType, year, month)
        End If
    End Sub
#End Region

    '************************************************************************************************************************************************
    Friend Function GetPayableCompressedBookingSets(ByVal compressedBookingSetGroups As IEnumerable(Of IGrouping(Of Object, DataSession.tabDatevBookingSetsRow))) As Integer
        ' Counts groups in which no booking set has IsPayable False. Example: groups {payable,
        ' payable}, {payable, not payable} and {payable} give 2. Nothing or an empty sequence
        ' gives 0. The Count call walks the sequence once before the loop walks it again.
        If compressedBookingSetGroups Is Nothing OrElse compressedBookingSetGroups.Count = 0 Then Return 0

        Dim count As Integer = 0

        Using groups As IEnumerator(Of IGrouping(Of Object, DataSession.tabDatevBookingSetsRow)) = compressedBookingSetGroups.GetEnumerator

            Do While groups.MoveNext
                Dim bookingSets As List(Of DataSession.tabDatevBookingSetsRow) = groups.Current.ToList
                If (From CurrentBookingSet As DataSession.tabDatevBookingSetsRow In bookingSets Where CurrentBookingSet.IsPayable = False).Count = 0 Then count += 1
            Loop

        End Using

        Return count
    End Function


    '************************************************************************************************************************************************
    Friend Sub DeleteInvoice(ByVal invoiceID As Integer, ByVal completeOnly As Boolean)
        ' Voucher files are kept under ArchivePath, then "Vouchers", then the row's VoucherPath.
        Dim archiveVouchersPath As String = Path.Combine(Parent.MandateSettings.ArchivePath, "Vouchers")

        Dim invoiceRow = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)
        If invoiceRow Is Nothing Then Throw New ApplicationException("Die Zeile zur Rechnung mit der ID '" & invoiceID.ToString & "' konnte nicht gefunden werden.")

        ' The body runs unless completeOnly is True and the row is not completed. So completeOnly
        ' False deletes any invoice, while completeOnly True deletes only Status 2 rows and
        ' silently skips all others.
        If (completeOnly And invoiceRow.Status <> 2) = False Then
            Dim invoicePath = Path.Combine(archiveVouchersPath, invoiceRow.VoucherPath)

            ' Only files registered for this invoice in tabVoucherFiles are removed; registered
            ' files already missing on disk are skipped.
            Dim vfr = (From currentRow As tabVoucherFilesRow In Parent.InvoiceDataSet.tabVoucherFiles
                       Where DirectCast(currentRow, DataRow).IsValidRow AndAlso
                    currentRow.InvoiceID = invoiceID
                       Select currentRow.VoucherFileName).ToList


            For Each vfRow As String In vfr
                Dim voucherFilePath = Path.Combine(invoicePath, vfRow)
                If File.Exists(voucherFilePath) Then
                    File.Delete(voucherFilePath)
                End If
            Next

            ' The voucher folder is removed only when nothing at all is left in it, so
            ' unregistered files and subfolders are kept.
            If Directory.Exists(invoicePath) AndAlso (Not Directory.GetFiles(invoicePath).Any And Not Directory.GetDirectories(invoicePath).Any) Then
                Directory.Delete(invoicePath, True)
            End If

            ' Bookings are removed before the row. Delete only marks the row as deleted; the
            ' removal becomes final with AcceptChanges or a save.
            Parent.MandateBookings.DeleteInvoiceBookings(invoiceID)
            invoiceRow.Delete()
        End If
    End Sub


    '************************************************************************************************************************************************
    ''' <summary>
    ''' Löscht alle Rechnungen und Archivdateien, die einen älteren Rechnungsdatum als cutOff haben
    ''' und die Verarbeitung abgeschlossen haben.
    ''' </summary>
    ''' <param name="cutOff">Alle Rechnungen, die ein Rechnungsdatum bis zu diesem Wert (= LessOrEqual) haben, werden gelöscht</param>
    Friend Sub CleanUpOldInvoices(ByVal cutOff As Date)
        ' Only completed invoices (Status 2) dated on or before cutOff are selected, with the time
        ' of day included in the comparison.
        Dim idList As List(Of Integer) = (From cr As tabZUSARow In Parent.InvoiceDataSet.tabZUSA
                                          Where DirectCast(cr, DataRow).IsValidRow AndAlso cr.InvoiceDate <= cutOff AndAlso cr.Status = 2
                                          Select cr.InvoiceID).ToList

        Parent.OnProgressInit("Alte Rechnungen bereinigen...", 0, idList.Count, False)

        Dim RowNo As Integer = 0
        For Each Id As Integer In idList
            RowNo += 1
            Parent.OnProgressNext("Alte Rechnungen bereinigen... (Rechnung Nr. " & RowNo.ToString & " von " & idList.Count.ToString & ")")

            ' completeOnly True makes DeleteInvoice check the completed status again.
            DeleteInvoice(Id, True)
        Next

        Parent.OnProgressEnd()

        ' Accepting both tables finalises the booking and invoice row deletions made above.
        Parent.DataSet.tabDatevBookingSets.AcceptChanges()
        Parent.InvoiceDataSet.AcceptChanges()
    End Sub


    '************************************************************************************************************************************************
    Friend Sub AcceptLogicalErrors(ByVal invoiceIDs As List(Of Integer))
        Dim validationExpected As Boolean = True
        Dim showProgress As Boolean = False

        Try
            ' Progress is shown only for more than 20 invoices, or when the mandate has more than
            ' 200 booking set rows. Smaller runs work without a progress display.
            If invoiceIDs.Count > 20 OrElse (Parent.DataSet.tabDatevBookingSets.Rows IsNot Nothing AndAlso Parent.DataSet.tabDatevBookingSets.Rows.Count > 200) Then
                showProgress = True
                Parent.OnProgressInit("Logische Fehler entfernen...", 0, invoiceIDs.Count, False)
            End If

            For Each invoiceId As Integer In invoiceIDs
                Dim invoiceRow = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceId)
                If invoiceRow Is Nothing Then Throw New ApplicationException("Die Zeile zur Rechnung mit der ID " & invoiceId.ToString & " konnte in der tabZusa nicht gefunden werden.")

                ' Rows with an unrecognised format (InvoiceTypeIxnoviaID 0) are skipped without
                ' any change.
                If invoiceRow.InvoiceTypeIxnoviaID <> 0 Then
                    If showProgress Then Parent.OnProgressNext("Logische Fehler entfernen...")
                    ' ValidateInvoice is called with its first flag True here, unlike in
                    ' BookInvoices. A True result leads to SetInvoiceToBooked, a False result to
                    ' SetInvoiceToBookedWithError.
                    Dim validationStatus As Boolean = Parent.MandateBookings.ValidateInvoice(invoiceId, True, False)

                    If validationStatus Then
                        If validationStatus = validationExpected Then
                            Parent.MandateBookings.SetInvoiceToBooked(invoiceId)
                        End If
                    Else
                        Parent.MandateBookings.SetInvoiceToBookedWithError(invoiceId)
                    End If
                End If
            Next

            If showProgress Then Parent.OnProgressEnd()
        Catch ex As Exception
            ' Progress is closed before the exception is rethrown, so the progress display does
            ' not stay open.
            If showProgress Then Parent.OnProgressEnd()
            Throw
        End Try
    End Sub


    '************************************************************************************************************************************************
    Friend Function ValidateRow(ByVal zusaRow As tabZUSARow) As ValidateZusaRowResult
        ' Runs ValidateValue on every column and collects logical errors from the error log,
        ' writing both into the DataRow's error fields. The returned flags tell callers which kind
        ' of error was found.
        Dim result As ValidateZusaRowResult
        result.ValidationResults = Nothing
        result.HasFormalErrors = False
        result.HasLogicalErrors = False

        Dim currentValidateResult As ValidateResult

        Dim validateResult As New List(Of ValidateResult)
        Dim hasFormalErrors As Boolean = False
        Dim hasLogicalErrors As Boolean = False
        Dim generalLogicalErrorText As String = ""

        ' Old column and row errors are cleared first, so the marks reflect only this run.
        DirectCast(zusaRow, DataRow).ClearErrors()
        DirectCast(zusaRow, DataRow).RowError = ""

        Dim formalErrorOccured As Boolean = False

        If DirectCast(zusaRow, DataRow).IsValidRow Then
            ' Every column of tabZUSA is passed to ValidateValue, which throws ArgumentException
            ' for names it does not know. A new column therefore needs a Case there.
            For FieldNo As Integer = 0 To Parent.InvoiceDataSet.tabZUSA.Columns.Count - 1
                Dim Column As DataColumn = Parent.InvoiceDataSet.tabZUSA.Columns(FieldNo)

                currentValidateResult = ValidateValue(Column.ColumnName, DirectCast(zusaRow, DataRow)(Column).ToString)
                If currentValidateResult.IsValid = False Then
                    ' The column error text comes from Messenger, using the message ID and
                    ' parameters of the failed check.
                    DirectCast(zusaRow, DataRow).SetColumnError(FieldNo, Messenger.Message(currentValidateResult.MessageID).Text(currentValidateResult.MsgParams))

                    formalErrorOccured = True

                    hasFormalErrors = True

                    validateResult.Add(currentValidateResult)
                End If
            Next
        End If

        ' Logical errors are the ZUSA error log entries for this invoice, the same log that
        ' BookInvoices writes booking errors to.
        Dim zusaErrors = Parent.ErrorLog.GetZUSALogicalErrors(zusaRow.InvoiceID)

        If zusaErrors IsNot Nothing AndAlso zusaErrors.Any Then
            hasLogicalErrors = True
        End If

        If formalErrorOccured OrElse hasLogicalErrors Then

            For Each row In zusaErrors
                generalLogicalErrorText &= row.ErrorMessage & vbNewLine
            Next

            ' The row error is message 243 filled with every logical error message, one per line.
            ' It is also set when only formal errors occurred.
            DirectCast(zusaRow, DataRow).RowError = Messenger.Message(243).Text(generalLogicalErrorText)
        End If

        result.ValidationResults = validateResult
        result.HasFormalErrors = hasFormalErrors
        result.HasLogicalErrors = hasLogicalErrors

        Return result

    End Function


    '************************************************************************************************************************************************
    Friend Function ValidateInvoices(Optional ByVal invoiceIDs As List(Of Integer) = Nothing) As ValidateResult
        Dim result As New ValidateResult With {
            .LogicObject = Me
        }

        Dim ValidateZusaRows As List(Of tabZUSARow)
        ' Nothing or an empty list validates every valid row in the table.
        If invoiceIDs IsNot Nothing AndAlso invoiceIDs.Count > 0 Then
            ValidateZusaRows = (From CurrentRow As tabZUSARow In Parent.InvoiceDataSet.tabZUSA
                                Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso
                           invoiceIDs.Contains(CurrentRow.InvoiceID)).ToList
        Else
            ValidateZusaRows = (From CurrentRow As tabZUSARow In Parent.InvoiceDataSet.tabZUSA
                                Where DirectCast(CurrentRow, DataRow).IsValidRow).ToList
        End If

        Parent.OnProgressInit("Rechnungen validieren....", 0, ValidateZusaRows.Count, False)

        For Each InvoiceRow As tabZUSARow In ValidateZusaRows
            Parent.OnProgressNext("Rechnungen validieren...")
            Dim validateZusaRowResult = ValidateRow(InvoiceRow)

            If validateZusaRowResult.HasFormalErrors OrElse validateZusaRowResult.HasLogicalErrors Then
                result.IsValid = False
                result.MessageID = 258

                ' Only rows with a creditor, a recognised format and no manual-completion text are
                ' set to Status 3. Other rows keep their status but still make the result invalid
                ' with message 258.
                If InvoiceRow.CreditorID <> -1 AndAlso InvoiceRow.InvoiceTypeIxnoviaID <> 0 AndAlso Not InvoiceRow.StatusInfo.Contains("Manuell gesetzt am") Then
                    InvoiceRow.Status = 3
                    SetStatusInfo(InvoiceRow, "Die " & GetVoucherNameByID(InvoiceRow.VoucherTypeID) & " wurde verbucht, ist aber fehlerhaft.")
                End If
            End If
        Next

        Parent.OnProgressEnd()

        Return result
    End Function


    '************************************************************************************************************************************************
    Friend Function ValidateInvoiceBookings(invoiceIDs As List(Of Integer)) As ValidateResult
        Dim result As New ValidateResult With {
            .LogicObject = Me
        }
        Dim bookingValidationCorrect As Boolean

        Dim ValidateZusaRows As List(Of tabZUSARow)
        ' Nothing returns the result untouched and shows no progress.
        If invoiceIDs IsNot Nothing Then
            ValidateZusaRows = (From CurrentRow As tabZUSARow In Parent.InvoiceDataSet.tabZUSA
                                Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso invoiceIDs.Contains(CurrentRow.InvoiceID)).ToList

            If ValidateZusaRows IsNot Nothing AndAlso ValidateZusaRows.Count > 0 Then
                Parent.OnProgressInit("Rechnungen validieren....", 0, ValidateZusaRows.Count, False)

                For Each InvoiceRow As tabZUSARow In ValidateZusaRows
                    Parent.OnProgressNext("Rechnungen validieren...")

                    ' ValidateRow refreshes the row's error marks; its returned result is not used
                    ' here.
                    ValidateRow(InvoiceRow)

                    ' BUCHUNGEN PRÜFEN
                    Dim Cba = (From CurrentRow As DataSession.tabDatevBookingSetsRow In Parent.DataSet.tabDatevBookingSets
                               Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso
                                     CurrentRow.InvoiceID = InvoiceRow.InvoiceID).ToList

                    If Cba IsNot Nothing AndAlso Cba.Count > 0 Then
                        bookingValidationCorrect = True

                        ' Every booking set is checked, even after one fails, so each set's own
                        ' validation runs.
                        For Each row In Cba
                            Dim validateResults = Parent.MandateBookings.ValidateRow(row)

                            If validateResults IsNot Nothing AndAlso validateResults.Count > 0 Then
                                result.IsValid = False
                                result.MessageID = 261

                                bookingValidationCorrect = False
                            End If
                        Next

                        If bookingValidationCorrect = False Then
                            With InvoiceRow
                                .Status = 3
                                SetStatusInfo(InvoiceRow, "Die " & GetVoucherNameByID(InvoiceRow.VoucherTypeID) & " wurde verbucht, ist aber fehlerhaft.")
                                ' Message 261 is appended to the row error set by ValidateRow, and
                                ' the row is accepted.
                                .RowError &= vbNewLine & Messenger.Message(261).Text
                                .AcceptChanges()
                            End With
                        End If
                    End If

                Next

                Parent.OnProgressEnd()
            End If
        End If


        Return result
    End Function


    '************************************************************************************************************************************************
    Friend Function ValidateInvoicesForExport(ByVal invoiceIDs As List(Of Integer)) As ValidateResult
        Dim result As New ValidateResult With {
            .LogicObject = Me
        }

        If invoiceIDs IsNot Nothing Then
            Dim exportingInvoiceRows As List(Of tabZUSARow) = (From CurrentRow As tabZUSARow In Parent.InvoiceDataSet.tabZUSA
                                                                              Where DirectCast(CurrentRow, DataRow).IsValidRow AndAlso
                                              invoiceIDs.Contains(CurrentRow.InvoiceID)).ToList

            If exportingInvoiceRows IsNot Nothing AndAlso exportingInvoiceRows.Count > 0 Then
                Parent.OnProgressInit("Rechnungen validieren....", 0, exportingInvoiceRows.Count, False)

                For Each row In exportingInvoiceRows
                    Parent.OnProgressNext("Rechnungen validieren...")

                    ' An invoice qualifies only if StatusInfo says booked correctly or already
                    ' exported. Any other row makes the whole result invalid with message 257, and
                    ' the loop still visits every row.
                    If row.StatusInfo.Contains("wurde korrekt verbucht.") = False AndAlso row.StatusInfo.Contains("wurde exportiert.") = False Then
                        result.IsValid = False
                        result.MessageID = 257
                    End If
                Next

                Parent.OnProgressEnd()
            End If
        End If

        Return result
    End Function


    '************************************************************************************************************************************************
    Friend Function ValidateGridRow(ByVal dgr As DataGridViewRow) As ValidateResult
        Dim result = New ValidateResult() With {
            .LogicObject = Me
        }
        Dim allok = True

        ' Nothing, or the grid's new-row placeholder, returns a result with default values.
        If dgr Is Nothing Then allok = False
        If allok AndAlso dgr.IsNewRow Then allok = False

        If allok Then
            For Each cell As DataGridViewCell In dgr.Cells
                If cell.Value IsNot Nothing Then
                    ' Each non-empty cell is checked under its column's DataPropertyName, so every
                    ' bound column must be a name ValidateValue knows. The first cell whose result
                    ' has a MessageID other than -1 ends the loop, and that result is returned.
                    Dim validationResult As ValidateResult = ValidateValue(cell.OwningColumn.DataPropertyName, cell.Value.ToString)
                    If validationResult.MessageID <> -1 Then
                        result = validationResult
                        allok = False
                        Exit For
                    End If
                End If
            Next
        End If

        Return result
    End Function


    '************************************************************************************************************************************************
    Friend Function ValidateValue(ByVal fieldName As String, ByVal value As String) As ValidateResult
        Dim result = New ValidateResult() With {
            .LogicObject = Me
        }

        ' Fields in the first Case are accepted without checking.
        Select Case fieldName
            Case "InvoiceID", "InvoiceGUID", "InvoiceTypeIxnoviaID", "MandateID", "Status", "StatusInfo", "StatusImage", "ImportDate", "ExportDate", "Comment", "StoreNo", "CurrencyID", _
                 "PaymentCondition", "Language", "VoucherTypeID", "Reference", "PaymentMethodID", "ArchivePath", "BookingPeriod", "KeepInView", "MarkInvoice", "IsPayable", _
                 "CreditorName", "VoucherPath"
                ' Keine Validierung
            Case "CreditorID"
                ' CreditorID must be non-blank and not -1 after trimming. Example: " -1 " fails
                ' with message 116, while "17" passes.
                If value.Trim <> "" AndAlso value.Trim <> "-1" Then
                Else
                    result.IsValid = False
                    result.MessageID = 116
                    result.InvalidFieldName = "CreditorID"
                End If
            Case "FibuEntryDate"
                Dim currentDate As Date = Nothing
                ' Dates are parsed with DateTime.TryParse in the current culture; an empty value
                ' fails too.
                If DateTime.TryParse(value, currentDate) = False Then
                    result.IsValid = False
                    result.MessageID = 190
                    result.InvalidFieldName = "FibuEntryDate"
                End If
            Case "InvoiceNo"
                ' A number made only of spaces counts as blank and fails.
                If value.Trim = "" Then
                    result.IsValid = False
                    result.MessageID = 191
                    result.InvalidFieldName = "InvoiceNo"
                End If
            Case "InvoiceDate"
                Dim currentDate As Date = Nothing
                If DateTime.TryParse(value, currentDate) = False Then
                    result.IsValid = False
                    result.MessageID = 190
                    result.InvalidFieldName = "InvoiceDate"
                End If
            Case "TotalInvoiceAmount"
                ' Uses the validator set up in the constructor: empty fails and zero passes. The
                ' failure message ID is the validator's GeneralMessage.
                If _totalAmountvalidator.Validate(value) Then
                Else
                    result.IsValid = False
                    result.MessageID = CInt(_totalAmountvalidator.GeneralMessage)
                    result.InvalidFieldName = "TotalInvoiceAmount"
                End If
            Case Else
                ' Unknown field names throw rather than pass silently.
                Throw New ArgumentException("Unbekanntes Feld " & fieldName & " in Validierung MandateZUSA.")
        End Select

        Return result
    End Function


    '************************************************************************************************************************************************
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only drops the protocol writer reference. The flag below is set on every call, so the
        ' ProtocolWriter property returns Nothing from then on.
        If _disposedValue = False Then
            If disposing Then
                If _protocolWriter IsNot Nothing Then
                    _protocolWriter = Nothing
                End If
            End If
        End If
        _disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' The class declares no finalizer, so Dispose(True) is the only path into the cleanup
        ' above.
        Dispose(True)
    End Sub
End Class
