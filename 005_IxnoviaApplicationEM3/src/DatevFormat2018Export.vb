' Keeps the settings of one Datev 2018 export (export path, document link type, export mode,
' delivery date flags) as a row of the session's tabDatevFormat2018Export table, keyed by export
' id, and runs the export with them. GetRow is used by the info text, validation and export, and
' it throws when no valid row exists. The DatevFormat2018ExportRow property creates a default row
' instead. Export writes the booking files through the session's writer, checks their sum against
' the invoice list and writes creditor master data. Then, for each of three export modes, it zips
' or uploads the files and updates the invoice rows' status. Validation runs every table column
' through ValidateValue and records failures as column errors on the row.
Imports Ixnovia.Application.EM3.DataSession
Imports ixnoviaUniversal
Imports ixnoviaUniversal.Validators
Imports EM3.V2.Base
Imports EM3.V2.Base.InvoiceDataSet

Public Class DatevFormat2018Export
    Implements IMandateExport

    ''' <summary>
    ''' Supplies the data set, the booking and creditor writers, the upload, the settings and the
    ''' progress reporting used by the members below.
    ''' </summary>
    Private _session As Session

    Private _exportPathValidator As PathValidator = Nothing

    Private _ExportType As MandateExportTypes = MandateExportTypes.Datev_Format_2018
    Private _MaxVoucherNoLength As Integer = 36


    Friend Sub New(ByVal session As Session)
        Me._session = session

        ' Empty paths are rejected, and the validator's GeneralMessage is the message id that
        ' ValidateValue reports when the export path fails.
        Me._exportPathValidator = New PathValidator("Exportpfad") With {.GeneralMessage = MsgID.exportpathIsInvalid, .EmptyAllowed = False}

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
    ''' Builds a tab-aligned German summary of the stored settings, one label per block with blank
    ''' lines between blocks. Enum values are shown with underscores as spaces and the two flags as
    ''' Ja or Nein. Any exception is swallowed and the result stays empty, whether it comes from a
    ''' missing row or from an enum value with no name (GetName then gives Nothing and Replace
    ''' throws).
    ''' </summary>
    Public Function GetExportInfo(exportId As Integer) As String Implements IMandateExport.GetExportInfo
        Dim exportResult As String = ""
        Dim strDocumentLink As String = ""
        Dim strExportMode As String = ""
        Dim strUseDeliveryDate As String = ""
        Dim strAdjustDeliveryDate As String = ""

        Try
            Dim r As tabDatevFormat2018ExportRow = GetRow(exportId)

            strDocumentLink = System.Enum.GetName(GetType(DatevDocumentLinkTypes), r.DocumentLink).Replace("_", " ")
            strExportMode = System.Enum.GetName(GetType(DatevFormatExportModeTypes), r.ExportModeID).Replace("_", " ")
            strUseDeliveryDate = If(r.UseDeliveryDate, "Ja", "Nein")
            strAdjustDeliveryDate = If(r.AdjustDeliveryDate, "Ja", "Nein")

            exportResult = vbTab & "Exportpfad:" & vbTab &
                                vbTab &
                                vbTab &
                                vbTab &
                                r.ExportPath &
                                vbCrLf & vbCrLf &
                                vbTab & "Dokumentenpfad mit den Buchungen übergeben:" & vbTab &
                                strDocumentLink &
                                vbCrLf & vbCrLf &
                                vbTab & "Exportmodus:" & vbTab &
                                vbTab &
                                vbTab &
                                vbTab &
                                strExportMode &
                                vbCrLf & vbCrLf &
                                vbTab & "Leistungsdatum berücksichtigen:" & vbTab &
                                vbTab &
                                strUseDeliveryDate &
                                vbCrLf & vbCrLf &
                                vbTab & "Leistungsdatum autom. anpassen:" & vbTab &
                                vbTab &
                                strAdjustDeliveryDate

        Catch ex As Exception
        End Try

        Return exportResult

    End Function

    Public Function Validate(exportId As Integer) As List(Of ValidateResult) Implements IMandateExport.Validate
        ' GetRow throws for an export id without a valid row, so the settings row has to exist
        ' before validation.
        Return ValidateRow(GetRow(exportId))
    End Function

    ''' <summary>
    ''' Unlike GetRow, this returns a new row with default settings when the id has no valid row.
    ''' The new row is added to the table and accepted, so its state is Unchanged rather than Added.
    ''' With several matches the first is used.
    ''' </summary>
    Friend ReadOnly Property DatevFormat2018ExportRow(ByVal exportID As Integer) As DataSession.tabDatevFormat2018ExportRow
        Get
            Dim r As DataSession.tabDatevFormat2018ExportRow = Nothing


            Dim formulas = (From currentRow As DataSession.tabDatevFormat2018ExportRow In Me._session.DataSet.tabDatevFormat2018Export
                            Where currentRow.IsValidRow AndAlso
                                  currentRow.ExportID = exportID).ToList()

            If formulas Is Nothing OrElse formulas.Count = 0 Then
                Dim newRow As DataSession.tabDatevFormat2018ExportRow = _session.DataSet.tabDatevFormat2018Export.NewtabDatevFormat2018ExportRow
                newRow.ExportID = exportID
                newRow.DocumentLink = 0
                newRow.ExportModeID = 0
                newRow.ExportPath = ""
                newRow.UseDeliveryDate = False
                newRow.AdjustDeliveryDate = False

                _session.DataSet.tabDatevFormat2018Export.AddtabDatevFormat2018ExportRow(newRow)
                newRow.AcceptChanges()
                r = newRow
            Else
                r = formulas(0)
            End If

            Return r
        End Get
    End Property

    ''' <summary>
    ''' Lists every DatevFormatExportModeTypes value as a display text, with underscores replaced by
    ''' spaces, next to the enum value. For example,
    ''' Erzeugte_Dateien_automatisch_nach_Datev_einlesen shows as "Erzeugte Dateien automatisch nach
    ''' Datev einlesen". The table is rebuilt on each read.
    ''' </summary>
    Friend ReadOnly Property ExportModeView() As DataView
        Get
            Dim t As New DataTable
            t.Columns.Add("ExportModeType", GetType(String))
            t.Columns.Add("ExportModeTypeEnum", GetType(DatevFormatExportModeTypes))

            For Each currentType As DatevFormatExportModeTypes In [Enum].GetValues(GetType(DatevFormatExportModeTypes))
                Dim newRow As DataRow = t.NewRow
                newRow("ExportModeType") = currentType.ToString.Replace("_", " ")
                newRow("ExportModeTypeEnum") = currentType
                t.Rows.Add(newRow)
                newRow.AcceptChanges()
            Next

            Return New DataView(t, "", "", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Built the same way as ExportModeView, for DatevDocumentLinkTypes: one accepted row per enum
    ''' value, so the view shows all of them as current rows.
    ''' </summary>
    Friend ReadOnly Property DocumentlinkView() As DataView
        Get
            Dim t As New DataTable
            t.Columns.Add("DocumentlinkType", GetType(String))
            t.Columns.Add("DocumentlinkTypeEnum", GetType(DatevDocumentLinkTypes))

            For Each currentType As DatevDocumentLinkTypes In [Enum].GetValues(GetType(DatevDocumentLinkTypes))
                Dim newRow As DataRow = t.NewRow
                newRow("DocumentlinkType") = currentType.ToString.Replace("_", " ")
                newRow("DocumentlinkTypeEnum") = currentType
                t.Rows.Add(newRow)
                newRow.AcceptChanges()
            Next

            Return New DataView(t, "", "", DataViewRowState.CurrentRows)
        End Get
    End Property

#Region "Validierung"

    'Validiert einen einzelnen Wert
    Friend Function ValidateValue(ByVal value As String,
                          ByVal dataColumnName As String,
                          Optional ByVal dummyId As Integer = -1) As ValidateResult

        Dim result As New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName

            ' These columns pass without any check, and the result is returned as constructed.
            Case "DatevFormat2018ExportID", "ExportID", "DocumentLink", "ExportModeID", "UseDeliveryDate", "AdjustDeliveryDate"
                'ID --> identisch

            Case "ExportPath"
                ' Only the export path is checked, and with EmptyAllowed False an empty path
                ' fails. The field name and message id tell the caller which column to flag.
                If Not _exportPathValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _exportPathValidator.GeneralMessage
                    result.InvalidFieldName = "ExportPath"
                End If


            Case Else
                ' Every column of tabDatevFormat2018Export reaches this method through
                ' ValidateRow, so a column added to the table without a case here makes every
                ' validation of the row throw.
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateExports.")

        End Select

        Return result

    End Function

    ''' <summary>
    ''' Runs one export in this order: bookings, the sum check, creditor master data from the
    ''' earliest booking period, the mode-specific step, and finally a result copied from the
    ''' booking writer with the creditor file count added. Exceptions from any step propagate. The
    ''' invoice rows are only updated after the files are written and, in automatic mode, uploaded.
    ''' </summary>
    Friend Function Export(exportId As Integer, zusaRows As List(Of InvoiceDataSet.tabZUSARow), sumAmount As Decimal) As ExportResult
        Dim exportResult As New ExportResult
        Dim exportRow As tabDatevFormat2018ExportRow = GetRow(exportId)

        ' Automatic import needs the program path from the general settings, so an empty or blank
        ' path stops the export before any file is written.
        If Me._session.Parent.GeneralSettings.GeneralSettingsRow.DatevAutoImportProgrammPath.Trim() = "" AndAlso exportRow.ExportModeID = CInt(DatevFormatExportModeTypes.Erzeugte_Dateien_automatisch_nach_Datev_einlesen) Then
            Throw New WriteDatevFileFailedException("Der Pfad für den automatischen Upload der Datev-Datei wurde nicht angegeben.")
        End If

        Threading.Thread.Sleep(5)
        Me._session.OnProgressNext("Buchungen exportieren...Datev-Dateien erstellen")
        ' The writer gets the path and the document link setting cast to its enum. It reports
        ' counts, sum, periods and the files it wrote.
        Dim bookingExportResult As ExportResult = Me._session.DatevFormat2018Writer.WriteDatevBookings(exportRow.ExportPath, zusaRows, CType(exportRow.DocumentLink, DatevDocumentLinkTypes))

        ' Any difference, however small, aborts the export: a list total of 100.00 against a
        ' booked 99.99 throws, with both values formatted as #,##0.00 in the message. This method
        ' does not remove the files already written.
        If System.Math.Abs(sumAmount - bookingExportResult.ExportedBookingSetSum) > 0 Then
            Throw New ApplicationException("Der Gesamtbetrag der Rechnungsliste (" & Format(sumAmount, "#,##0.00") & ") weicht von der Summe der Beträge der " & vbCrLf &
                                        "                                            Buchungssätze ab (" & Format(bookingExportResult.ExportedBookingSetSum, "#,##0.00") & ").")
        End If

        Threading.Thread.Sleep(5)
        Me._session.OnProgressNext("Kreditorenstammdaten exportieren...Datev-Dateien erstellen")
        ' Rows whose BookingPeriod is the default date are skipped, so the earliest set period is
        ' taken. If no row has one, Min over the empty sequence throws InvalidOperationException.
        Dim firstExportBookingDate As Date = (From inv In zusaRows
                                             Where inv.BookingPeriod > Nothing
                                             Select inv.BookingPeriod).Min

        ' The returned file names are used for the upload in automatic mode and counted in the
        ' result.
        Dim creditorFiles As List(Of String) = Me._session.DatevCreditorMasterData2018Writer.Write_DatevRewePro(firstExportBookingDate, exportRow.ExportPath)

        ' Only the three modes below are handled. Any other mode id leaves the invoice rows as
        ' they are, while the result is still built and returned.
        Select Case exportRow.ExportModeID
            Case CInt(DatevFormatExportModeTypes.Bereitstellung_der_Dateien_für_Import_nach_Datev)

                ' The files are only provided, so each invoice is set to in_FIBU with a status
                ' text saying it was exported but not yet imported into the FIBU. AcceptChanges
                ' then turns the edits into the row's current, unchanged values.
                For Each currentZusa In zusaRows
                    Dim currentZusaToUpdate = currentZusa
                    With currentZusaToUpdate
                        .Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.in_FIBU
                        MandateZusa.SetStatusInfo(currentZusa, "Die " & Universal.GetVoucherNameByID(currentZusa.VoucherTypeID) & " wurde exportiert." & vbCrLf &
                                                  "Die " & Universal.GetVoucherNameByID(currentZusa.VoucherTypeID) & " wurde noch nicht in die FIBU eingespielt.")

                        .ExportDate = Now

                        .AcceptChanges()

                    End With
                Next

            Case CInt(DatevFormatExportModeTypes.Bereitstellung_der_Dateien_für_Versand_als_Zip_Datei)
                ' The file name combines the mandate number with the first and last booking period
                ' as MMyyyy. For example, mandate 1234 with periods January to March 2018 gives
                ' 1234_012018_032018.zip in the export path.
                Dim zipFile As String = System.IO.Path.Combine(exportRow.ExportPath, _session.MandateSettings.MandateSettingsRow.MandateNo.ToString() & "_" & Format(bookingExportResult.FirstBookingPeriod, "MMyyyy") & "_" & Format(bookingExportResult.LastBookingPeriod, "MMyyyy") & ".zip")
                ' CreateFromDirectory packs the whole content of the export path, not only the
                ' files written by this run.
                ' The zip is built in the temp folder and moved in: built inside the folder it packs, it
                ' would be read while it is written. It holds the booking files, so it is one of the
                ' exported files that the billing check removes. A zip of an earlier export of the same
                ' periods is replaced, so it is neither packed into the new one nor in the way of the move.
                If System.IO.File.Exists(zipFile) Then System.IO.File.Delete(zipFile)
                Dim zipTemp As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".zip")
                System.IO.Compression.ZipFile.CreateFromDirectory(exportRow.ExportPath, zipTemp)
                System.IO.File.Move(zipTemp, zipFile)
                ' The zip is appended to the booking writer's list, so it counts in ExportedFiles
                ' and in the result's file count.
                bookingExportResult.ExportedFiles.Add(zipFile)

                ' Same status handling as the mode that provides the files for import.
                For Each currentZusa In zusaRows
                    Dim currentZusaToUpdate = currentZusa
                    With currentZusaToUpdate
                        .Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.in_FIBU
                        MandateZusa.SetStatusInfo(currentZusa, "Die " & Universal.GetVoucherNameByID(currentZusa.VoucherTypeID) & " wurde exportiert." & vbCrLf &
                                                  "Die " & Universal.GetVoucherNameByID(currentZusa.VoucherTypeID) & " wurde noch nicht in die FIBU eingespielt.")

                        .ExportDate = Now

                        .AcceptChanges()

                    End With
                Next

            Case CInt(DatevFormatExportModeTypes.Erzeugte_Dateien_automatisch_nach_Datev_einlesen)
                Threading.Thread.Sleep(5)
                Me._session.OnProgressNext("Stammdaten exportieren...Datev-Dateien nach Datev hochladen")

                ' Uploads the creditor master data files first and the booking files after them,
                ' both from the export path.
                Me._session.DatevLoad.UploadToDatev(creditorFiles, exportRow.ExportPath)

                Threading.Thread.Sleep(5)
                Me._session.OnProgressNext("Buchungen exportieren...Datev-Dateien nach Datev hochladen")
                Me._session.DatevLoad.UploadToDatev(bookingExportResult.ExportedFiles, exportRow.ExportPath)

                ' Only this mode sets FibuEntryDate, and its status text says the invoice was
                ' imported into the FIBU.
                For Each currentZusa In zusaRows
                    Dim currentZusaToUpdate = currentZusa
                    With currentZusaToUpdate
                        .FibuEntryDate = DateAndTime.Now
                        .Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.in_FIBU
                        MandateZusa.SetStatusInfo(currentZusa, "Die " & Universal.GetVoucherNameByID(currentZusa.VoucherTypeID) & " wurde exportiert." & vbCrLf &
                                                  "Die " & Universal.GetVoucherNameByID(currentZusa.VoucherTypeID) & " wurde in die FIBU eingespielt.")

                        .ExportDate = Now

                        .AcceptChanges()
                    End With
                Next
        End Select

        exportResult.ExportedInvoiceIDs = bookingExportResult.ExportedInvoiceIDs
        exportResult.ExportedInvoiceCount = bookingExportResult.ExportedInvoiceCount
        exportResult.PayableInvoiceCount = bookingExportResult.PayableInvoiceCount
        exportResult.ExportedBookingSetCount = bookingExportResult.ExportedBookingSetCount
        exportResult.ExportedMergedBookingSetCount = bookingExportResult.ExportedMergedBookingSetCount
        exportResult.PayableBookingSetCount = bookingExportResult.PayableBookingSetCount
        exportResult.ExportedBookingSetSum = bookingExportResult.ExportedBookingSetSum
        exportResult.ExportedVoucherFileCount = bookingExportResult.ExportedVoucherFileCount
        exportResult.ExportedFiles = bookingExportResult.ExportedFiles
        exportResult.FirstBookingPeriod = bookingExportResult.FirstBookingPeriod
        exportResult.LastBookingPeriod = bookingExportResult.LastBookingPeriod
        ' A Nothing list from the creditor writer counts as zero files.
        exportResult.ExportedCreditorMasterDataFiles = If(creditorFiles Is Nothing, 0, creditorFiles.Count)
        ' Reports the payable booking set count to the parent together with the export format
        ' name.
        Me._session.Parent.SendExportFormatMetric(exportResult.PayableBookingSetCount, "Datev-Format 2018 (7.0)")

        Return exportResult
    End Function

    ''' <summary>
    ''' Finds the first valid row for the id. Unlike DatevFormat2018ExportRow, it never creates one
    ''' and throws when none exists.
    ''' </summary>
    Private Function GetRow(exportId As Integer) As DataSession.tabDatevFormat2018ExportRow
        Dim exportrow As DataSession.tabDatevFormat2018ExportRow

        Dim exportRows = (From currentRow As DataSession.tabDatevFormat2018ExportRow In Me._session.DataSet.tabDatevFormat2018Export
                          Where currentRow.IsValidRow AndAlso
                                  currentRow.ExportID = exportId).ToList()

        If exportRows Is Nothing OrElse Not exportRows.Any Then
            Throw New ApplicationException($"Kein Datev-Format-2018-Export gefunden zu ExportID {exportId}")

        Else
            exportrow = exportRows(0)
        End If

        Return exportrow
    End Function

    'Validiert alle Werte eines Prozessschritts. Soll für die meisten Validierungen ausreichen
    Private Function ValidateRow(ByVal datevFormat2018ExportsRow As DataSession.tabDatevFormat2018ExportRow) As List(Of ValidateResult)

        Dim resultList As New List(Of ValidateResult)

        ' Errors from an earlier validation are cleared, so only this run's failures remain on the
        ' row.
        datevFormat2018ExportsRow.ClearErrors()

        'Aktuellwerte testen
        For i As Integer = 0 To Me._session.DataSet.tabDatevFormat2018Export.Columns.Count - 1

            Dim column As DataColumn = Me._session.DataSet.tabDatevFormat2018Export.Columns(i)

            ' Each column's value goes in as its string form, and a DBNull value becomes an empty
            ' string. The column's name selects the check in ValidateValue.
            Dim result As ValidateResult = ValidateValue(datevFormat2018ExportsRow(column).ToString,
                                                           column.ColumnName)

            If Not result.IsValid Then
                ' The message text for the result's id is set as the column error, and the result
                ' joins the list. An empty list means the row passed.
                datevFormat2018ExportsRow.SetColumnError(column.ColumnName, Converter.Messenger.Message(result.MessageID).Text)
                resultList.Add(result)
            End If
        Next

        Return resultList

    End Function

#End Region

End Class
