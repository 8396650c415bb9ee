' Exports a mandate's invoice bookings in the 2015 booking-file format and manages the per-export
' settings row that drives the export. Settings live in rows of
' _session.DataSet.tabDatevFormat2015Export keyed by ExportID. The default property returns or
' creates such a row, GetRow only looks one up, and Validate checks a row column by column through
' ValidateValue. Export reads the row and has the session's writers produce booking and creditor
' master data files in ExportPath. It then checks the booked sum against the caller's total and,
' depending on ExportModeID, leaves the files, zips them or uploads them, and marks each invoice
' row as exported. The two view properties turn the mode and document-link enums into display
' lists.
Imports System.IO
Imports ixnoviaUniversal
Imports EM3.V2.Base

Public Class DatevFormat2015Export
    Implements IMandateExport

    ''' <summary>
    ''' Shared session that gives access to the settings DataSet, the file writers, the upload
    ''' helper, progress reporting and the general and mandate settings.
    ''' </summary>
    Private ReadOnly _session As Session
    ''' <summary>
    ''' Checks ExportPath for ValidateValue; it is built in the constructor with empty values
    ''' disallowed.
    ''' </summary>
    Private ReadOnly _exportPathValidator As Validators.PathValidator = Nothing
    Private _ExportType As MandateExportTypes = MandateExportTypes.Datev_Format_2015
    ''' <summary>
    ''' Returned through MaxVoucherNoLength; nothing in this class changes it from 12.
    ''' </summary>
    Private _MaxVoucherNoLength As Integer = 12

    ''' <summary>
    ''' Sets up the path validator, labelled Exportpfad, whose GeneralMessage becomes the message ID
    ''' of a failed ExportPath check.
    ''' </summary>
    Friend Sub New(ByVal session As Session)
        _session = session
        _exportPathValidator = New Validators.PathValidator("Exportpfad") With {.GeneralMessage = MsgID.exportpathIsInvalid, .EmptyAllowed = False}
    End Sub

    Public ReadOnly Property ExportType As MandateExportTypes Implements IMandateExport.ExportType
        Get
            Return _ExportType
        End Get
    End Property

    Public ReadOnly Property MaxVoucherNoLength As Integer Implements IMandateExport.MaxVoucherNoLength
        Get
            Return _MaxVoucherNoLength
        End Get
    End Property

    ''' <summary>
    ''' Builds a tab-aligned German summary of the export's settings: enum names with underscores
    ''' shown as spaces, and the two delivery-date flags shown as Ja or Nein. Any exception is
    ''' caught and the empty string is returned, including GetRow finding no row for exportId.
    ''' </summary>
    Public Function GetExportInfo(ByVal exportId As Integer) As String Implements IMandateExport.GetExportInfo
        Dim datevRow As DataSession.tabDatevFormat2015ExportRow
        Dim strDokLink As String = ""
        Dim strExportmodus As String = ""
        Dim strUseDeliveryDate As String = ""
        Dim strAdjustDeliveryDate As String = ""
        Dim exportinfo As String = ""

        Try
            datevRow = GetRow(exportId)
            strDokLink = System.Enum.GetName(GetType(DatevDocumentLinkTypes), datevRow.DocumentLink).Replace("_", " ")
            strExportmodus = System.Enum.GetName(GetType(DatevFormatExportModeTypes), datevRow.ExportModeID).Replace("_", " ")
            strUseDeliveryDate = If(datevRow.UseDeliveryDate = True, "Ja", "Nein")
            strAdjustDeliveryDate = If(datevRow.AdjustDeliveryDate = True, "Ja", "Nein")
            exportinfo = vbTab + "Exportpfad:" + vbTab + vbTab + vbTab + vbTab + datevRow.ExportPath + vbCrLf + vbCrLf +
                         vbTab + "Dokumentenpfad mit den Buchungen übergeben:" + vbTab + strDokLink + vbCrLf + vbCrLf +
                         vbTab + "Exportmodus:" + vbTab + vbTab + vbTab + vbTab + strExportmodus + vbCrLf + vbCrLf +
                         vbTab + "Leistungsdatum berücksichtigen:" + vbTab + vbTab + strUseDeliveryDate + vbCrLf + vbCrLf +
                         vbTab + "Leistungsdatum autom. anpassen:" + vbTab + vbTab + strAdjustDeliveryDate
        Catch ex As Exception

        End Try
        Return exportinfo
    End Function

    ''' <summary>
    ''' Validates the stored row; unlike in GetExportInfo, a missing row lets GetRow's
    ''' ApplicationException reach the caller.
    ''' </summary>
    Public Function Validate(ByVal exportId As Integer) As List(Of ValidateResult) Implements IMandateExport.Validate
        Return ValidateRow(GetRow(exportId))
    End Function

    ''' <summary>
    ''' Returns the first valid settings row for exportID, or creates one when none exists. The
    ''' defaults are no document link, files provided for import, an empty path and both
    ''' delivery-date flags off. Unlike GetRow, it never throws for an unknown ID.
    ''' </summary>
    Friend Default ReadOnly Property DatevFormat2015ExportRow(ByVal exportID As Integer) As DataSession.tabDatevFormat2015ExportRow
        Get
            Dim exportRow As DataSession.tabDatevFormat2015ExportRow = Nothing
            Dim exportRows As List(Of DataSession.tabDatevFormat2015ExportRow)

            exportRows = _session.DataSet.tabDatevFormat2015Export.Where(Function(currentRow As DataSession.tabDatevFormat2015ExportRow) currentRow.IsValidRow AndAlso
                                                                                                                                         currentRow.ExportID = exportID).ToList

            If exportRows Is Nothing OrElse exportRows.Count = 0 Then
                Dim newRow As DataSession.tabDatevFormat2015ExportRow = _session.DataSet.tabDatevFormat2015Export.NewtabDatevFormat2015ExportRow
                newRow.ExportID = exportID
                newRow.DocumentLink = DatevDocumentLinkTypes.Nicht_übernehmen
                newRow.ExportModeID = DatevFormatExportModeTypes.Bereitstellung_der_Dateien_für_Import_nach_Datev
                newRow.ExportPath = ""
                newRow.UseDeliveryDate = False
                newRow.AdjustDeliveryDate = False
                _session.DataSet.tabDatevFormat2015Export.AddtabDatevFormat2015ExportRow(newRow)
                ' AcceptChanges leaves the new row in the Unchanged state, so it does not count
                ' among the table's pending changes until a field is edited.
                newRow.AcceptChanges()
                exportRow = newRow
            Else
                exportRow = exportRows.Item(0)
            End If
            Return exportRow
        End Get
    End Property

    ''' <summary>
    ''' Lists every DatevFormatExportModeTypes value with a display text, so
    ''' Bereitstellung_der_Dateien_für_Import_nach_Datev is shown as "Bereitstellung der Dateien für
    ''' Import nach Datev". A fresh table is built on each read.
    ''' </summary>
    Friend ReadOnly Property ExportModeView As DataView
        Get
            Dim table As New DataTable
            table.Columns.Add("ExportModeType", GetType(String))
            table.Columns.Add("ExportModeTypeEnum", GetType(DatevFormatExportModeTypes))

            For Each item As DatevFormatExportModeTypes In [Enum].GetValues(GetType(DatevFormatExportModeTypes))
                Dim datarow As DataRow = table.NewRow
                datarow("ExportModeType") = item.ToString.Replace("_", " ")
                datarow("ExportModeTypeEnum") = item
                table.Rows.Add(datarow)
                datarow.AcceptChanges()
            Next
            ' The empty filter and sort keep every row, in the order GetValues returns them, which
            ' is ascending by underlying enum value.
            Return New DataView(table, "", "", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Built the same way as ExportModeView, but for DatevDocumentLinkTypes; for example,
    ''' Nicht_übernehmen becomes "Nicht übernehmen".
    ''' </summary>
    Friend ReadOnly Property DocumentlinkView As DataView
        Get
            Dim table As New DataTable
            table.Columns.Add("DocumentlinkType", GetType(String))
            table.Columns.Add("DocumentlinkTypeEnum", GetType(DatevDocumentLinkTypes))

            For Each item As DatevDocumentLinkTypes In [Enum].GetValues(GetType(DatevDocumentLinkTypes))
                Dim datarow As DataRow = table.NewRow
                datarow("DocumentlinkType") = item.ToString.Replace("_", " ")
                datarow("DocumentlinkTypeEnum") = item
                table.Rows.Add(datarow)
                datarow.AcceptChanges()
            Next
            Return New DataView(table, "", "", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Checks one column value given as text. Only ExportPath has a rule and the other listed
    ''' columns always pass. Any other column name throws, so a column added to the table must be
    ''' listed here or ValidateRow fails on it.
    ''' </summary>
    Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional ByVal dummyId As Integer = -1) As ValidateResult
        Dim result As New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName
            Case "DatevFormat2015ExportID", "ExportID", "DocumentLink", "ExportModeID", "UseDeliveryDate", "AdjustDeliveryDate"
                'Nothing to check (only in database to gain proper relations
            Case "ExportPath"
                ' On failure, the result carries the validator's message ID and the field name,
                ' which ValidateRow turns into a column error.
                If Not _exportPathValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _exportPathValidator.GeneralMessage
                    result.InvalidFieldName = "ExportPath"
                End If
            Case Else
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateExports.")
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Runs one export for the settings row of exportId over the given invoice rows. The
    ''' precondition check comes first, the booking files are written before the sum check, and
    ''' master data follows. An exception anywhere before the mode step leaves every invoice row's
    ''' status untouched.
    ''' </summary>
    Friend Function Export(ByVal exportId As Integer, ByVal zusaRows As List(Of Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow), ByVal sumAmount As Decimal) As ExportResult
        Dim returnValue As New ExportResult
        Dim exportRow As DataSession.tabDatevFormat2015ExportRow = GetRow(exportId)
        ' Auto-import mode needs the program path from the general settings; a blank or
        ' whitespace-only path stops the export before any file is written.
        If _session.Parent.GeneralSettings.GeneralSettingsRow.DatevAutoImportProgrammPath.Trim = "" AndAlso
            exportRow.ExportModeID = DatevFormatExportModeTypes.Erzeugte_Dateien_automatisch_nach_Datev_einlesen Then
            Throw New WriteDatevFileFailedException("Der Pfad für den automatischen Upload der Datev-Datei wurde nicht angegeben.")
        End If

        Threading.Thread.Sleep(5)
        _session.OnProgressNext("Buchungen exportieren...Datev-Dateien erstellen")
        ' Writes the booking files into ExportPath; the result supplies the booked sum, the file
        ' list and the first and last booking periods used below.
        Dim datevMerger As ExportResult = _session.DatevFormat2015Writer.WriteDatevBookings(exportRow.ExportPath, zusaRows, CType(exportRow.DocumentLink, DatevDocumentLinkTypes))

        ' The booked total must equal sumAmount exactly. For example, 1000.00 passed in against
        ' 999.99 written throws, with both amounts formatted with group separators and two
        ' decimals.
        If System.Math.Abs(sumAmount - datevMerger.ExportedBookingSetSum) > 0 Then
            Throw New ApplicationException("Der Gesamtbetrag der Rechnungsliste (" & Format(sumAmount, "#,##0.00") & ") weicht von der Summe der Beträge der " & vbCrLf &
                                           "                                            Buchungssätze ab (" & Format(datevMerger.ExportedBookingSetSum, "#,##0.00") & ").")
        End If

        Threading.Thread.Sleep(5)
        _session.OnProgressNext("Kreditorenstammdaten exportieren...Datev-Dateien erstellen")
        ' Master data is written from the earliest booking period among rows whose BookingPeriod
        ' is set. If the list is empty or every row holds Date.MinValue, Min throws
        ' InvalidOperationException.
        Dim earliestDate As Date = zusaRows.Where(Function(inv) inv.BookingPeriod > Date.MinValue).Select(Function(inv) inv.BookingPeriod).Min()
        Dim creditorMasterDataFiles As List(Of String) = _session.DatevCreditorMasterDataWriter.Write_DatevRewePro(earliestDate, exportRow.ExportPath)

        Select Case exportRow.ExportModeID
            Case DatevFormatExportModeTypes.Bereitstellung_der_Dateien_für_Import_nach_Datev
                ' In this mode the files stay in ExportPath; each invoice is only marked as
                ' exported, with a status text saying it is not yet in the FIBU.
                For Each item In zusaRows
                    With item
                        .Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.FibuExport
                        MandateZusa.SetStatusInfo(item, "Die " & Universal.GetVoucherNameByID(item.VoucherTypeID) & " wurde exportiert." & vbCrLf & "Die " & Universal.GetVoucherNameByID(item.VoucherTypeID) & " wurde noch nicht in die FIBU eingespielt.")
                        .ExportDate = Now
                        .AcceptChanges()
                    End With
                Next
            Case DatevFormatExportModeTypes.Bereitstellung_der_Dateien_für_Versand_als_Zip_Datei
                ' Zips the whole export folder into a file in that same folder. For example,
                ' mandate 1234 with periods March to May 2015 gives "1234_032015_052015.zip".
                ' A zip of that name from an earlier export of the same periods is replaced, so it is
                ' neither packed into the new one nor in the way of the move.
                ' The zip is built in the temp folder and moved in: built inside the folder it packs, it
                ' would be read while it is written. It holds the booking files, so it is one of the
                ' exported files that the billing check removes.
                Dim zipTemp As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".zip")
                datevMerger.ExportedFiles.Add(Path.Combine(exportRow.ExportPath, _session.MandateSettings.MandateSettingsRow.MandateNo.ToString & "_" & Format(datevMerger.FirstBookingPeriod, "MMyyyy") & "_" & Format(datevMerger.LastBookingPeriod, "MMyyyy") & ".zip"))
                If File.Exists(datevMerger.ExportedFiles.Last) Then File.Delete(datevMerger.ExportedFiles.Last)
                Compression.ZipFile.CreateFromDirectory(exportRow.ExportPath, zipTemp)
                File.Move(zipTemp, datevMerger.ExportedFiles.Last)
                ' The status updates match the first mode; they run only after the zip has been
                ' moved into place, so a failed zip or move leaves the statuses unchanged.
                For Each item In zusaRows
                    With item
                        .Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.FibuExport
                        MandateZusa.SetStatusInfo(item, "Die " & Universal.GetVoucherNameByID(item.VoucherTypeID) & " wurde exportiert." & vbCrLf & "Die " & Universal.GetVoucherNameByID(item.VoucherTypeID) & " wurde noch nicht in die FIBU eingespielt.")
                        .ExportDate = Now
                        .AcceptChanges()
                    End With
                Next
            ' Creditor master data files are uploaded before the booking files; if either upload
            ' throws, the status loop below is not reached.
            Case DatevFormatExportModeTypes.Erzeugte_Dateien_automatisch_nach_Datev_einlesen
                Threading.Thread.Sleep(5)
                _session.OnProgressNext("Stammdaten exportieren...Datev-Dateien nach Datev hochladen")
                _session.DatevLoad.UploadToDatev(creditorMasterDataFiles, exportRow.ExportPath)
                Threading.Thread.Sleep(5)
                _session.OnProgressNext("Buchungen exportieren...Datev-Dateien nach Datev hochladen")
                _session.DatevLoad.UploadToDatev(datevMerger.ExportedFiles, exportRow.ExportPath)

                ' Only this mode also sets FibuEntryDate; the status text is the same as in the
                ' other two modes.
                For Each item In zusaRows
                    With item
                        .FibuEntryDate = Now
                        .Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.FibuExport
                        MandateZusa.SetStatusInfo(item, "Die " & Universal.GetVoucherNameByID(item.VoucherTypeID) & " wurde exportiert." & vbCrLf & "Die " & Universal.GetVoucherNameByID(item.VoucherTypeID) & " wurde noch nicht in die FIBU eingespielt.")
                        .ExportDate = Now
                        .AcceptChanges()
                    End With
                Next
        End Select

        ' Copies the writer's counts, sum, file list and periods. In zip mode the file list
        ' includes the zip added above, because it is the same list object.
        returnValue.ExportedInvoiceIDs = datevMerger.ExportedInvoiceIDs
        returnValue.ExportedInvoiceCount = datevMerger.ExportedInvoiceCount
        returnValue.PayableInvoiceCount = datevMerger.PayableInvoiceCount
        returnValue.ExportedBookingSetCount = datevMerger.ExportedBookingSetCount
        returnValue.ExportedMergedBookingSetCount = datevMerger.ExportedMergedBookingSetCount
        returnValue.PayableBookingSetCount = datevMerger.PayableBookingSetCount
        returnValue.ExportedBookingSetSum = datevMerger.ExportedBookingSetSum
        returnValue.ExportedVoucherFileCount = datevMerger.ExportedVoucherFileCount
        returnValue.ExportedFiles = datevMerger.ExportedFiles
        returnValue.FirstBookingPeriod = datevMerger.FirstBookingPeriod
        returnValue.LastBookingPeriod = datevMerger.LastBookingPeriod
        ' Counts the creditor master data files, using 0 when the writer returned Nothing.
        returnValue.ExportedCreditorMasterDataFiles = If(creditorMasterDataFiles Is Nothing, 0, creditorMasterDataFiles.Count)

        ' Reports the payable booking set count under this format's label.
        _session.Parent.SendExportFormatMetric(returnValue.PayableBookingSetCount, "Datev-Format 2015 (5.1)")
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns the first valid settings row for exportId and throws ApplicationException when there
    ''' is none; unlike the default property, it never creates a row.
    ''' </summary>
    Private Function GetRow(ByVal exportId As Integer) As DataSession.tabDatevFormat2015ExportRow
        Dim oExports As List(Of DataSession.tabDatevFormat2015ExportRow) = _session.DataSet.tabDatevFormat2015Export.Where(Function(currentRecord As DataSession.tabDatevFormat2015ExportRow) currentRecord.IsValidRow AndAlso currentRecord.ExportID = exportId).ToList

        If Not oExports Is Nothing AndAlso oExports.Any Then
            Return oExports.First
        End If

        Throw New ApplicationException($"Kein Datev-Format-2015-Export gefunden zu ExportID {exportId}")
    End Function

    ''' <summary>
    ''' Clears earlier row errors, then validates every column of the settings table through
    ''' ValidateValue. Each failure is set as a column error with its message text and added to the
    ''' list, so an empty list means the row passed.
    ''' </summary>
    Private Function ValidateRow(ByVal datevFormat2015ExportsRow As DataSession.tabDatevFormat2015ExportRow) As List(Of ValidateResult)
        Dim returnValue As New List(Of ValidateResult)
        datevFormat2015ExportsRow.ClearErrors()

        For columnIndex As Integer = 0 To _session.DataSet.tabDatevFormat2015Export.Columns.Count - 1
            Dim column As DataColumn = _session.DataSet.tabDatevFormat2015Export.Columns(columnIndex)

            ' Values are passed as text from ToString, so a DBNull column is checked as an empty
            ' string.
            Dim validateResult As ValidateResult = ValidateValue(datevFormat2015ExportsRow(column).ToString, column.ColumnName)
            If Not validateResult.IsValid Then
                datevFormat2015ExportsRow.SetColumnError(column.ColumnName, Messenger.Message(validateResult.MessageID).Text)
                returnValue.Add(validateResult)
            End If
        Next

        Return returnValue
    End Function

End Class
