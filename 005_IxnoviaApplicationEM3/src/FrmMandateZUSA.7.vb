' Drives the actions on the invoice grid: it opens the voucher or internal view of one row, books
' or exports the selected rows after a chain of validations, completes unknown invoices, assigns a
' creditor and keeps the control-sum status label in step with the booking-set grid. Booking and
' export follow the same order. A DoIt flag gates each check in turn. Then the grid's event and
' formatting flags are switched off and its data source is cleared, the work runs, UpdateGrid
' rebuilds the grid and the flags are restored. Any session log entries are then written to a
' timestamped file under the archive's Log folder and opened. CalcSum computes the figure and then
' calls AdjustSumbox to place the label under the amount column.
Imports System.IO
Imports EM3.V2.Base
Imports System.IO.Compression

Partial Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form

    ''' <summary>Startet die Anzeige der Rechnung im Voucher-Datenblatt</summary>
    Private Sub ShowVoucherFile(currentRow As DataGridViewRow)

        ' With no row there is nothing to show, so the method returns before touching the cells.
        If currentRow Is Nothing Then Exit Sub

        Try
            'Rechnungs-ID bestimmen
            Dim invoiceID As Integer = CType(currentRow.Cells("InvoiceID").Value, Integer)
            Dim invoiceFullPath As String = ""

            ' Any exception from GetVoucherPath is treated as "not yet booked": the user gets a
            ' message and no preview window is created.
            Try
                invoiceFullPath = VoucherImageViewer.GetVoucherPath(_mandateZUSA.Parent.MandateSettings.ArchivePath, invoiceID, _mandateZUSA.Parent.MandateBookings.Parent.InvoiceDataSet)
            Catch ex As Exception
                'Dateien wurde noch nicht gebucht
                Converter.Messenger.Message(301).Show()
                Exit Sub
            End Try

            ' The preview is shown modelessly before ShowVoucher loads the file, so this method
            ' returns while the window stays open; it is not disposed here.
            Dim formVoucherPreview As New frmVoucher(False)
            formVoucherPreview.Show()
            formVoucherPreview.ShowVoucher(invoiceFullPath)


        Catch ex As Exception
            ' The outer handler also catches a failed cast of the InvoiceID cell and errors while
            ' creating or filling the preview, and it reports them with the stack trace.
            Converter.Messenger.Message(181).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub ShowInvoiceInternal(currentRow As DataGridViewRow)

        If currentRow Is Nothing Then Exit Sub

        ' The lookup uses the primary key of tabZUSA, with the grid's InvoiceID cell cast to
        ' Integer.
        Dim currentInvoiceRow As InvoiceDataSet.tabZUSARow = _mandateZUSA.Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(CType(currentRow.Cells("InvoiceID").Value, Integer))

        ' Unlike the other handlers, a missing dataset row is raised to the caller as an
        ' ApplicationException carrying the ID, rather than shown as a message.
        If currentInvoiceRow Is Nothing Then
            Throw New ApplicationException("Die Zeile zur ID '" & CType(currentRow.Cells("InvoiceID").Value, Integer).ToString & "' konnte nicht gefunden werden.")
        End If

        ' ReadInvoice builds the invoice from the dataset, and its formula-field, text and JSON
        ' renderings are handed to the internal view.
        Dim invoice As Invoice = InvoiceDatasetConverter.ReadInvoice(_mandateZUSA.Parent.InvoiceDataSet, currentInvoiceRow.InvoiceID)

        Dim InvoiceInternalForm As New frmInvoiceInternal(invoice.AsFormulaFields, invoice.AsText, invoice.AsJson)
        ' The form is disposed explicitly because a form shown with ShowDialog is only hidden, not
        ' disposed, when it closes.
        InvoiceInternalForm.ShowDialog()
        InvoiceInternalForm.Dispose()

    End Sub

    ''' <summary>Startet das Buchen der übergebenen Rechnungen</summary>
    ''' <param name="currentRows">Rechnungen, die gebucht werden sollen.</param>
    Private Sub BookInvoices(ByVal currentRows As List(Of DataGridViewRow))

        ' DoIt gates every later stage. The first check that fails sets it to False, shows its
        ' message and skips all remaining checks, the period dialog and the booking itself.
        Dim DoIt As Boolean = True

        Try

            If currentRows Is Nothing Or currentRows.Count = 0 Then
                DoIt = False
                Converter.Messenger.Message(269).Show()
            End If

            If DoIt = True Then

                'Konsistenz der Daten prüfen (1)

                'Checken ob die Mandantensettings gültig sind
                Dim result As ValidateResult = _mandateZUSA.Parent.MandateSettings.Validate(ValidationLevel.Booking)
                'Wenn ungültig, Meldung anzeigen und zur logischen Datei wechseln
                If result.IsValid = False Then
                    ' When the settings are invalid and the result names a logic object,
                    ' OnShowFormForLogicObject opens that object so the user can correct it.
                    Converter.Messenger.Message(193).Show()
                    DoIt = False
                    If result.LogicObject IsNot Nothing Then
                        _mandateZUSA.Parent.OnShowFormForLogicObject(result.LogicObject)
                    End If
                End If

                'Checken ob die Mandantensettings der Export gültig sind
                If DoIt = True Then
                    ' Any entry in the returned dictionary counts as failure. Only the first key's
                    ' first result is used for navigation, so each list is expected to hold at
                    ' least one result.
                    Dim results As Dictionary(Of String, List(Of ValidateResult)) = _mandateZUSA.Parent.MandateExports.Validate(ValidationLevel.Booking)
                    'Wenn ungültig, Meldung anzeigen und zur logischen Datei wechseln
                    If Not results Is Nothing AndAlso results.Count > 0 Then
                        Converter.Messenger.Message(202).Show()
                        DoIt = False
                        If results.First.Value(0).LogicObject IsNot Nothing Then
                            _mandateZUSA.Parent.OnShowFormForLogicObject(results.First.Value(0).LogicObject)
                        End If
                    End If
                End If

                'Kreditoren validieren
                If DoIt = True Then

                    'Checken ob die Kreditoren gültig sind
                    Dim results As Dictionary(Of String, List(Of ValidateResult)) = _mandateZUSA.Parent.Creditors.ValidateAll
                    'Wenn ungültig, Meldung anzeigen und zur logischen Datei wechseln
                    If Not results Is Nothing AndAlso results.Count > 0 Then
                        Converter.Messenger.Message(195).Show()
                        DoIt = False
                        If results.First.Value(0).LogicObject IsNot Nothing Then
                            _mandateZUSA.Parent.OnShowFormForLogicObject(results.First.Value(0).LogicObject)
                        End If
                    End If

                End If

                If DoIt = True Then

                    'MandantBuchungssätze validieren
                    Dim idsOfCurrentInvoices As New List(Of Integer)

                    For Each row As DataGridViewRow In currentRows
                        ' The booking-rule checks receive each row's InvoiceTypeIxnoviaID, not its
                        ' InvoiceID, with duplicates kept; three selected rows of type 5 give {5,
                        ' 5, 5}.
                        idsOfCurrentInvoices.Add(CType(row.Cells("InvoiceTypeIxnoviaID").Value, Integer))
                    Next

                    If DoIt = True Then

                        Dim results As Dictionary(Of String, List(Of ValidateResult)) = _mandateZUSA.Parent.MandateBookingRules.ValidateAll(ValidationLevel.Booking, idsOfCurrentInvoices)
                        If Not results Is Nothing AndAlso results.Count > 0 Then
                            Converter.Messenger.Message(203).Show()
                            DoIt = False
                            If results.First.Value(0).LogicObject IsNot Nothing Then
                                _mandateZUSA.Parent.OnShowFormForLogicObject(results.First.Value(0).LogicObject)
                            End If
                        End If

                    End If

                    If DoIt = True Then

                        'GlobaleBuchungsreglen validieren
                        Dim resultsGlobale As Dictionary(Of String, List(Of ValidateResult)) = _mandateZUSA.Parent.Parent.GlobalBookingRules.Validate(ValidationLevel.Booking, idsOfCurrentInvoices)
                        ' A failure in the global booking rules shows its message but, unlike the
                        ' checks above, opens no form.
                        If Not resultsGlobale Is Nothing AndAlso resultsGlobale.Count > 0 Then
                            Converter.Messenger.Message(204).Show()
                            DoIt = False
                        End If

                    End If

                End If

            End If

            If DoIt = True Then

                'Zeitraum der Buchung festlegen

                Dim formPeriod As New dlgChooseBookingPeriod(_mandateZUSA)
                ' Cancelling the period dialog ends the process without booking anything, and the
                ' dialog is disposed either way.
                If formPeriod.ShowDialog <> DialogResult.OK Then
                    DoIt = False
                End If
                formPeriod.Dispose()

            End If

            If DoIt = True Then

                'Zu buchende IDs übermitteln

                Dim idsOfCurrentInvoices As New List(Of Integer)

                ' The booking list holds distinct InvoiceIDs in first-seen order, so selected rows
                ' with IDs 7, 3, 7 give {7, 3}; the first entry is later used to reselect a row.
                For Each row As DataGridViewRow In currentRows
                    If Not idsOfCurrentInvoices.Contains(CType(row.Cells("InvoiceID").Value, Integer)) Then
                        idsOfCurrentInvoices.Add(CType(row.Cells("InvoiceID").Value, Integer))
                    End If
                Next

                'Buchungsprozess starten

                'ZUerst Grid leeren, damit das Handle für die Bilder verlorengeht
                _doGridEvents = False
                ' The flags stop grid handlers and cell formatting from running while the data
                ' source is cleared, which also frees the image handles before booking.
                _doCellFormatting = False
                DataGridViewZUSA.DataSource = Nothing
                DeleteDataSourceBookings()

                ' Booking runs first. The booked invoices are then validated, and after that the
                ' duplicate check runs over the whole dataset, so it sees the state after booking.
                Dim result As BookingResult = _mandateZUSA.BookInvoices(idsOfCurrentInvoices)

                _mandateZUSA.ValidateInvoiceBookings(result.BookedInvoices)

                CheckDuplicate.CheckDuplicates(_mandateZUSA.Parent.InvoiceDataSet)

                If result.Success = False Then DoIt = True

                'Protokolleinträge generieren
                Converter.Messenger.Message(206).Show(result.InvoicesBooked.ToString, result.InvoicesNotBooked.ToString, result.InvoicesBookedWithError.ToString)

                'Grid aktualisieren
                UpdateGrid(_timePeriod, _currentViewFilter, idsOfCurrentInvoices(0))
                ' The flags are turned back on only after UpdateGrid has rebuilt the grid and
                ' reselected the first booked invoice.
                _doGridEvents = True
                _doCellFormatting = True

            End If

        Catch ex As Exception
            ' On any error the progress display is ended, the message shows the stack trace, and
            ' the grid is rebuilt with -1 so no specific invoice is reselected. The flags are then
            ' restored so the grid keeps responding.
            _mandateZUSA.Parent.OnProgressEnd()
            Converter.Messenger.Message(255).Show(ex.Message & vbCrLf & ex.StackTrace)
            UpdateGrid(_timePeriod, _currentViewFilter, -1)

            _doGridEvents = True
            _doCellFormatting = True
        End Try

        'Protokoll speichern
        If _mandateZUSA.Parent.SessionLog.HasEntries Then

            ' The log is written after the Try block, whether booking succeeded, failed or was
            ' cancelled, as long as the session log has entries; the path is
            ' ArchivePath\Log\Buchen_<timestamp>.txt.
            Dim filename As String = Path.Combine(_mandateZUSA.Parent.MandateSettings.ArchivePath, "Log", "Buchen_" & Universal.TimeStamp & ".txt")

            Try
                _mandateZUSA.Parent.SessionLog.LogToFile("Mandanten-Protokoll", filename)

                ' If writing the file or opening it via Process.Start fails, the same message is
                ' shown with the file name and the error text.
                Process.Start(filename)

            Catch ex As Exception
                'Protokoll konnte nicht gespeichert werden
                Converter.Messenger.Message(201).Show(Path.GetFileName(filename), ex.Message)
            End Try

        End If

    End Sub

    Private Sub ExportInvoices(ByVal currentRows As List(Of DataGridViewRow))

        Dim DoIt As Boolean = True
        ' The IDs are declared outside the Try so they can be collected before validation and
        ' reused by the invoice check and by the export. Here the InvoiceID is used, and
        ' duplicates are kept.
        Dim idsOfCurrentInvoices As New List(Of Integer)

        Try

            ' An empty selection ends the export silently, with no message as there is for
            ' booking.
            If currentRows Is Nothing Or currentRows.Count = 0 Then
                DoIt = False
            End If

            'Konsistenz der Daten prüfen (1)

            If DoIt = True Then

                'IDs holen
                For Each row As DataGridViewRow In currentRows
                    idsOfCurrentInvoices.Add(CType(row.Cells("InvoiceID").Value, Integer))
                Next

                'Checken ob die Mandantensettings gültig sind
                Dim result As ValidateResult = _mandateZUSA.Parent.MandateSettings.Validate(ValidationLevel.Export)
                'Wenn ungültig, Meldung anzeigen und zur logischen Datei wechseln
                If result.IsValid = False Then
                    Converter.Messenger.Message(193).Show()
                    DoIt = False
                    If result.LogicObject IsNot Nothing Then
                        _mandateZUSA.Parent.OnShowFormForLogicObject(result.LogicObject)
                    End If
                End If

                'Checken ob die Mandantensettings der Export gültig sind
                If DoIt = True Then
                    Dim results As Dictionary(Of String, List(Of ValidateResult)) = _mandateZUSA.Parent.MandateExports.Validate(ValidationLevel.Export)
                    'Wenn ungültig, Meldung anzeigen und zur logischen Datei wechseln
                    If Not results Is Nothing AndAlso results.Count > 0 Then
                        Converter.Messenger.Message(202).Show()
                        DoIt = False
                        If results.First.Value(0).LogicObject IsNot Nothing Then
                            _mandateZUSA.Parent.OnShowFormForLogicObject(results.First.Value(0).LogicObject)
                        End If
                    End If
                End If

                'Checken ob die Kreditoren gültig sind
                If DoIt = True Then
                    Dim results As Dictionary(Of String, List(Of ValidateResult)) = _mandateZUSA.Parent.Creditors.ValidateAll
                    'Wenn ungültig, Meldung anzeigen und zur logischen Datei wechseln
                    If Not results Is Nothing AndAlso results.Count > 0 Then
                        Converter.Messenger.Message(195).Show()
                        DoIt = False
                        If results.First.Value(0).LogicObject IsNot Nothing Then
                            _mandateZUSA.Parent.OnShowFormForLogicObject(results.First.Value(0).LogicObject)
                        End If
                    End If
                End If

                'Checken ob die Rechnungen exportiert werden können
                If DoIt = True Then

                    ' The export check returns a single result. Its MessageID is resolved to text
                    ' and embedded in message 230, so the user sees the specific reason.
                    Dim res As ValidateResult = _mandateZUSA.ValidateInvoicesForExport(idsOfCurrentInvoices)

                    If res.IsValid = False Then
                        Converter.Messenger.Message(230).Show(Converter.Messenger.Message(res.MessageID).Text)
                        DoIt = False
                    End If

                End If


            End If

            'Export starten
            If DoIt = True Then

                ' No period dialog and no DeleteDataSourceBookings here; the grid is only detached
                ' before exporting.
                _doGridEvents = False
                _doCellFormatting = False

                'ZUerst Grid leeren, damit das Handle für die Bilder verlorengeht
                DataGridViewZUSA.DataSource = Nothing

                ' After the export the same IDs are validated again, and the ExportResult's text
                ' is shown before the grid is rebuilt.
                Dim result As ExportResult = _mandateZUSA.ExportBookings(idsOfCurrentInvoices)

                _mandateZUSA.ValidateInvoices(idsOfCurrentInvoices)

                Converter.Messenger.Message(251).Show(result.ToString)

                UpdateGrid(_timePeriod, _currentViewFilter, idsOfCurrentInvoices(0))

                _doGridEvents = True
                _doCellFormatting = True


            End If

        Catch ex As Exception
            ' Same recovery as for booking: progress is ended, the error is shown, the grid is
            ' rebuilt without a selection and the flags are restored.
            _mandateZUSA.Parent.OnProgressEnd()
            Converter.Messenger.Message(259).Show(ex.Message & vbCrLf & ex.StackTrace)
            UpdateGrid(_timePeriod, _currentViewFilter, -1)
            _doGridEvents = True
            _doCellFormatting = True
        End Try

        'Protokoll speichern
        If _mandateZUSA.Parent.SessionLog.HasEntries Then

            ' The export log goes to ArchivePath\Log\Export_<timestamp>.txt under the same
            ' conditions as the booking log.
            Dim filename As String = Path.Combine(_mandateZUSA.Parent.MandateSettings.ArchivePath, "Log", "Export_" & Universal.TimeStamp & ".txt")

            Try
                _mandateZUSA.Parent.SessionLog.LogToFile("Mandanten-Protokoll", filename)

                Process.Start(filename)

            Catch ex As Exception
                'Protokoll konnte nicht gespeichert werden
                Converter.Messenger.Message(201).Show(Path.GetFileName(filename), ex.Message)
            End Try

        End If

    End Sub

    Private Sub EditUnknownInvoice(currentRow As DataGridViewRow)

        If currentRow Is Nothing Then Exit Sub

        'Rechnung ist nicht bekannt, muss also vervollständigt werden (entweder manuell oder per Formel)

        'gewählte Zeile ermitteln

        Dim invoiceTypeIxnoviaID As Integer = CType(currentRow.Cells("InvoiceTypeIxnoviaID").Value, Integer)
        Dim invoiceID As Integer = CType(currentRow.Cells("InvoiceID").Value, Integer)
        Dim invoideDate As Date = CType(currentRow.Cells("InvoiceDate").Value, Date)

        'ID der nächsten zu selektierenden Rechnung ermitteln
        If invoiceTypeIxnoviaID = 0 Then

            ' The row to select after the update is the next row if there is one, otherwise the
            ' previous one, otherwise -1. With 5 rows and the current row at index 4, RowCount 5
            ' is not greater than 5, so index 3 is chosen.
            Dim nextInvoiceToSelectID As Integer = -1

            If Me.DataGridViewZUSA.RowCount > currentRow.Index + 1 Then
                nextInvoiceToSelectID = CType(Me.DataGridViewZUSA.Rows(currentRow.Index + 1).Cells("InvoiceID").Value, Integer)
            Else
                If currentRow.Index - 1 >= 0 Then
                    nextInvoiceToSelectID = CType(Me.DataGridViewZUSA.Rows(currentRow.Index - 1).Cells("InvoiceID").Value, Integer)
                End If
            End If

            'Rechnungsarchiv aufrufen

            Dim formInvoiceInformation As New dlgInvoiceInformation(New InvoiceInformation(_mandateZUSA.Parent), invoiceID)

            ' Archive metadata is updated and the grid refreshed only when the dialog returns OK;
            ' the dialog is disposed in either case.
            If formInvoiceInformation.ShowDialog = DialogResult.OK Then
                _mandateZUSA.UpdateArchiveMetadataFromInvoice(invoiceID)

                'Update des Grid mit neuem Zeitraum
                UpdateGrid(_timePeriod, _currentViewFilter, nextInvoiceToSelectID)
            End If
            formInvoiceInformation.Dispose()

        End If

    End Sub

    ''' <summary>Dialog zum wählen eines Kreditors öffnen</summary>
    Private Sub SetCreditor(currentRows As List(Of DataGridViewRow))
        ' The dialog is preselected with the creditor of the first selected row, so this expects
        ' at least one row.
        Dim invoiceCreditorId As Integer = CType(currentRows(0).Cells("CreditorID").Value, Integer)
        Dim formCreditor As New dlgChooseCreditor(New Creditors(_mandateZUSA.Parent))
        formCreditor.CreditorID = invoiceCreditorId

        If formCreditor.ShowDialog() = DialogResult.OK Then
            ' Every selected row's invoice ID is collected, and all of them receive the chosen
            ' creditor in one UpdateCreditors call.
            Dim ids As List(Of Integer) = currentRows.Select(
                Function(row As DataGridViewRow) CType(row.Cells("InvoiceId").Value, Integer)).ToList

            Dim updateResult As UpdateResult = _mandateZUSA.UpdateCreditors(ids, formCreditor.CreditorID)

            ' The message reports how many invoices were updated and how many were not; the grid
            ' is not refreshed here.
            Converter.Messenger.Message(302).Show(updateResult.Updated.ToString, updateResult.NotUpdated.ToString)

        End If
        formCreditor.Dispose()

    End Sub

    Private Sub CalcSum()

        ' With no data source bound, a placeholder is shown instead of a figure.
        If DataGridviewBookingSets.DataSource Is Nothing Then
            ToolStripStatusTextControlSum.Text = "-,--"
            Exit Sub
        End If

        Dim sum As Decimal = 0

        ' Rows marked "H" add their EUR amount and every other row subtracts it; H 100 and S 30
        ' give 70.00.
        For Each row As DataGridViewRow In DataGridviewBookingSets.Rows
            Dim value As Decimal = CType(row.Cells("BookingSetAmountEUR").Value, Decimal)
            If CType(row.Cells("DebitCredit").Value, String) = "H" Then
                sum += value
            Else
                sum -= value
            End If
        Next

        ' The format groups thousands and keeps two decimals with at least one integer digit, so
        ' 1234.5 becomes "1,234.50" (separators follow the current culture).
        ToolStripStatusTextControlSum.Text = sum.ToString("###,###,##0.00")
        ' The label's width follows the figure.
        AdjustSumbox()

    End Sub

    Private Sub AdjustSumbox()
        'Fürs Hintergrundbild

        If Not DataGridviewBookingSets Is Nothing Then
            ' Positioning needs the amount column to exist and at least one row to be scrolled
            ' into view, because the label is aligned to a displayed cell.
            If DataGridviewBookingSets.Columns.Count > 0 Then
                'Fürs Hintergrundbild

                If DataGridviewBookingSets.FirstDisplayedScrollingRowIndex >= 0 Then

                    'Quellzeile ermitteln
                    Dim bsIndex As Integer = DataGridviewBookingSets.Columns("BookingSetAmountEUR").Index

                    Dim AbsStart As Integer
                    Dim AbsEnd As Integer
                    Dim StartLeft As Integer
                    Dim EndRight As Integer

                    With DataGridviewBookingSets
                        Dim Recta As Rectangle
                        'Das Label entspricht entspricht der Zelle unterhalb des Datums
                        Recta = .GetCellDisplayRectangle(bsIndex, .FirstDisplayedScrollingRowIndex, True)
                        AbsStart = Recta.Left + DataGridviewBookingSets.Left
                        AbsEnd = Recta.Right + DataGridviewBookingSets.Left
                        'Nun kann die Relativ-Positionierung und Verschiebung erfolgen
                    End With

                    'Mit den absoluten Werten des Kopfstatus zusammenfuehren
                    StartLeft = ToolStripStatusLabelControlSum.Bounds.Right
                    EndRight = AbsEnd

                    ' At least 45, and as wide as the figure in the label's font needs (Mono's font is wider).
                    Dim labelsize As Integer = System.Math.Max(45, TextRenderer.MeasureText(ToolStripStatusTextControlSum.Text, ToolStripStatusTextControlSum.Font).Width)

                    Dim LeftPos As Integer = AbsStart
                    If LeftPos < StartLeft Then LeftPos = StartLeft

                    ' The width runs from the chosen left edge to the cell's right edge, widened
                    ' to the text width when that is smaller. With a cell spanning 300–380, a
                    ' caption ending at 320 and text needing 75, LeftPos is 320 and the width is
                    ' 75.
                    Dim RightPos As Integer = AbsEnd - LeftPos

                    If RightPos < labelsize Then
                        RightPos = labelsize
                    End If

                    ' The padding label fills the gap between the caption and the sum text, which
                    ' pushes the sum under the amount column.
                    ToolStripStatusPaddingControlSum.Width = LeftPos - ToolStripStatusLabelControlSum.Bounds.Right
                    ToolStripStatusTextControlSum.Width = RightPos
                End If
            End If
        End If

    End Sub

    ''' <summary>Gibt die ausgewählten Zeilen eines Datagridviews als DataGridViewRow zurück, statt als Cell</summary>
    ''' <param name="grid">DataGridView von dem die Zeilen zurückgegeben werden sollen.</param>
    ''' <returns>Liste an DataGridViewRow</returns>
    Private Function GetSelectedDatagridViewRows(grid As DataGridView) As List(Of DataGridViewRow)

        Dim rows As New List(Of DataGridViewRow)
        ' Selected cells are reduced to distinct row indices, so several selected cells in one row
        ' yield that row once, in the order of SelectedCells.
        For Each rowIndex As Integer In (From cell As Object In grid.SelectedCells Select cellRowIndex = CType(cell, DataGridViewCell).RowIndex).Distinct.ToList
            ' The rows are looked up by index in DataGridViewZUSA.
            rows.Add(DataGridViewZUSA.Rows(rowIndex))
        Next

        Return rows

    End Function

    Private Function GetGridRowUnderMouse() As DataGridViewRow

        ' With no stored mouse location there is no row. A RowIndex of -1, such as over the
        ' header, also returns Nothing.
        If _gridMouseLocation Is Nothing Then Return Nothing

        Dim rowIndex As Integer = _gridMouseLocation.RowIndex

        If rowIndex > -1 Then Return DataGridViewZUSA.Rows(rowIndex) Else Return Nothing

    End Function

    Private Function CombineImages(ByVal images As List(Of Image)) As Image

        'Zielgrösse ermitteln
        Dim targetWidth As Integer = 0
        ' The result is as wide as all images together and as tall as the tallest; 16×16 and 24×20
        ' give 40×20. An empty list gives 0×0, which Bitmap rejects with an ArgumentException.
        Dim targetHeight As Integer = 0

        For Each image As Image In images
            targetWidth += image.Width
            If image.Height > targetHeight Then
                targetHeight = image.Height
            End If
        Next

        'Zielimage erzeugen

        Dim targetImage As New Bitmap(targetWidth, targetHeight)

        ' The Graphics object is released by Using. The Bitmap is returned to the caller, which
        ' becomes its owner.
        Using grafics As Graphics = Graphics.FromImage(targetImage)

            'Bild löschen
            grafics.Clear(Color.Transparent)

            'Bilder zusammenweben
            Dim x As Integer = 0

            For Each image As Image In images
                ' Images are drawn top-aligned from left to right, each starting where the
                ' previous one's width ends.
                grafics.DrawImage(image, New Point(x, 0))
                x += image.Width
            Next

        End Using

        'Fertig, Ergebnis zurückgeben
        Return targetImage

    End Function

End Class
