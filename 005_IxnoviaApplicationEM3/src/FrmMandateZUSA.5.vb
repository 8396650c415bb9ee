' Drives the invoice grid (DataGridViewZUSA) and the booking-set grid of this form. It formats
' cells for display, sorts the creditor column by name, commits grid edits at once, and handles
' keyboard shortcuts, toolbar buttons, context-menu items and time-period changes. Two shared
' flags, _doCellFormatting and _doGridEvents, are cleared while grids are rebuilt so that
' formatting and event handlers skip that work. Selecting an invoice stores _currentInvoiceID and
' subscribes to BookingsClosed; ValidateBookings later unsubscribes. The filter toggle, formal
' validation and voucher display all use that stored id, and most booking-grid handlers end in
' CalcSum or AdjustSumbox so the sum box stays current and aligned.
Imports EM3.V2.Base
Imports System.ComponentModel


Partial Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form


#Region "ZUSA-Grid"

    ''' <summary>
    ''' Zellen formatieren
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DataGridViewZUSA_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridViewZUSA.CellFormatting


        ' provTimePeriod is never assigned, so it keeps the default Date value. A date cell
        ' holding exactly that value is treated as empty and shown blank at the end.
        Dim provTimePeriod As Date
        Dim rowValue As DataGridViewCell = Nothing

        ' Start as not applied, so the date fallback at the end runs only when no column case
        ' below formatted the value.
        e.FormattingApplied = False

        ' Cleared while the grid is reloaded for a new time period, so no formatting work is done
        ' during that reload.
        If Not _doCellFormatting Then Return
        ' Row header cells report column index -1.
        If e.ColumnIndex = -1 Then Return

        ' An out-of-range index throws. The exception is swallowed, rowValue stays Nothing and the
        ' handler ends.
        Try
            rowValue = DataGridViewZUSA.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Catch ex As Exception

        End Try

        If rowValue Is Nothing Then Return

        Select Case rowValue.OwningColumn.Name

            Case "MarkInvoice"
                ' A checked MarkInvoice cell tints the whole row through its DefaultCellStyle, and
                ' unchecking restores the window colour. FormattingApplied stays False, so the
                ' check box itself is drawn normally.
                If CBool(rowValue.Value) Then
                    DataGridViewZUSA.Rows(rowValue.RowIndex).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                Else
                    DataGridViewZUSA.Rows(rowValue.RowIndex).DefaultCellStyle.BackColor = SystemColors.Window
                End If

            Case "StatusImage"
                Dim statusImage As Image = Nothing

                If rowValue.OwningRow.Cells("StatusImage").Value Is Nothing Then
                    Exit Select
                End If

                ' Status code 2 gives a yellow dot and 3 a green one. Any other code, such as 0 or
                ' 1, gives a red dot.
                Select Case CInt(rowValue.OwningRow.Cells("StatusImage").Value)
                    Case 2
                        statusImage = Ixnovia.GUI.Resources.Images16.YellowDot
                    Case 3
                        statusImage = Ixnovia.GUI.Resources.Images16.GreenDot
                    Case Else
                        statusImage = Ixnovia.GUI.Resources.Images16.RedDot
                End Select

                ' The data row's RowError takes precedence as the tooltip. Otherwise the
                ' StatusInfo text is used; if both are empty, the tooltip is left unchanged.
                Dim invoiceRow = CType(CType(rowValue.OwningRow.DataBoundItem, DataRowView).Row, InvoiceDataSet.tabZUSARow)
                If Not String.IsNullOrEmpty(invoiceRow.RowError) Then
                    rowValue.ToolTipText = invoiceRow.RowError
                Else
                    If Not rowValue.OwningRow.Cells("StatusInfo").Value Is Nothing Then
                        rowValue.ToolTipText = rowValue.OwningRow.Cells("StatusInfo").Value.ToString
                    End If
                End If

                ' Only the displayed value becomes the image; the stored status code in the cell
                ' is untouched.
                e.Value = statusImage
                e.FormattingApplied = True

            Case "CreditorID"
                ' Mono's combo box cell shows the stored id, not its DisplayMember: the creditor's name is shown here.
                e.Value = rowValue.OwningRow.Cells("CreditorName").Value
                e.FormattingApplied = True

            Case "VoucherTypeID"
                ' Looks up the stored id in VoucherType.All. An unknown id leaves the number
                ' displayed and FormattingApplied False.
                Dim laufid As Integer = CInt(e.Value)
                Dim voucher = VoucherType.All.Where(Function(current) current.ID = laufid).Select(Function(current) current).FirstOrDefault
                If voucher IsNot Nothing Then
                    e.Value = voucher.Name
                    e.FormattingApplied = True
                End If

        End Select

        'Wenn es bis hierher nicht geklappt hat, dann Datum der Abrechnungseriode prüfen
        If Not e.FormattingApplied Then
            ' The fallback covers any column whose name contains "Date" or "Period", and only when
            ' no case above applied formatting.
            If rowValue.OwningColumn.Name.Contains("Date") Or rowValue.OwningColumn.Name.Contains("Period") Then
                'Leeres Datum nich anzeigen
                If rowValue.Value.ToString.Length > 0 Then
                    ' CDate throws for values that are not dates; the error is swallowed and the
                    ' value is shown unchanged.
                    Try
                        If CDate(e.Value) = provTimePeriod Then
                            e.Value = ""
                            e.FormattingApplied = True
                        End If
                    Catch ex As Exception

                    End Try

                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Verbuchen der Rechnung
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DataGridViewZUSA_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridViewZUSA.MouseDoubleClick

        ' The hit test limits the double-click to cells and row headers, so clicks on column
        ' headers or empty grid space open nothing.
        Dim hti As DataGridView.HitTestInfo
        hti = CType(sender, DataGridView).HitTest(e.X, e.Y)

        If hti.Type = DataGridViewHitTestType.Cell Or hti.Type = DataGridViewHitTestType.RowHeader Then
            ' With several rows selected, only the first selected row's voucher is opened.
            Dim selectedRows = GetSelectedDatagridViewRows(DataGridViewZUSA)
            If selectedRows.Any Then
                ShowVoucherFile(selectedRows.First)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Commits an edit as soon as the current cell turns dirty, so a check box or combo change
    ''' reaches the data without waiting for the cell to lose focus.
    ''' </summary>
    Private Sub DataGridViewZUSA_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles DataGridViewZUSA.CurrentCellDirtyStateChanged
        Dim doIt As Boolean = True

        If Not _doGridEvents Then
            doIt = False
        End If
        If doIt AndAlso DataGridViewZUSA.CurrentCell Is Nothing Then
            doIt = False
        End If

        If doIt Then
            DataGridViewZUSA.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DataGridViewZUSA.EndEdit()
            ' After a creditor is picked in the combo cell, the invoice is marked creditor-matched
            ' by its InvoiceID. The current cell then moves to column 0 of the same row, which
            ' leaves the combo cell.
            If DataGridViewZUSA.CurrentCell.OwningColumn.Name = "CreditorID" Then
                _mandateZUSA.SetInvoiceStatusCreditorMatched(CInt(DataGridViewZUSA.CurrentCell.OwningRow.Cells("InvoiceID").Value))

                DataGridViewZUSA.CurrentCell = DataGridViewZUSA.Rows(DataGridViewZUSA.CurrentCell.OwningRow.Index).Cells(0)
            End If

        End If

    End Sub

    ''' <summary>
    ''' CreditorID cells display creditor names (see CellFormatting), so a click on its header sorts
    ''' by the CreditorName column and draws the glyph on CreditorID. _creditorColumnSortOrder
    ''' toggles None or Descending to Ascending, and Ascending to Descending. A click on any other
    ''' header resets it to None, so the next creditor click sorts ascending again.
    ''' </summary>
    Private Sub DataGridViewZUSA_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewZUSA.ColumnHeaderMouseClick

        Dim creditorIDColumn As System.Windows.Forms.DataGridViewColumn
        Dim creditorNamenColumn As System.Windows.Forms.DataGridViewColumn

        If DataGridViewZUSA.Columns.Item(e.ColumnIndex).Name = "CreditorID" Then
            creditorIDColumn = DataGridViewZUSA.Columns.Item("CreditorID")
            creditorNamenColumn = DataGridViewZUSA.Columns.Item("CreditorName")

            If _creditorColumnSortOrder = SortOrder.None Or _creditorColumnSortOrder = SortOrder.Descending Then

                DataGridViewZUSA.Sort(creditorNamenColumn, System.ComponentModel.ListSortDirection.Ascending)
                creditorIDColumn.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.Ascending
                _creditorColumnSortOrder = SortOrder.Ascending

            Else

                DataGridViewZUSA.Sort(creditorNamenColumn, System.ComponentModel.ListSortDirection.Descending)
                creditorIDColumn.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.Descending
                _creditorColumnSortOrder = SortOrder.Descending

            End If


        Else
            _creditorColumnSortOrder = SortOrder.None
        End If


    End Sub

    Private Sub DataGridViewZUSA_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewZUSA.CellMouseEnter
        ' Keeps the event args of the cell the mouse last entered.
        _gridMouseLocation = e
    End Sub

#End Region

#Region "Buchungen-Grid"

    ''' <summary>
    ''' Form-level shortcuts apply only while the bookings pane is visible. Ctrl+N needs Ctrl alone
    ''' (e.Modifiers), while Ctrl+A uses e.Control and so also fires with Shift or Alt held. Enter
    ''' and Return are the same key code; Enter edits without marking the key handled.
    ''' </summary>
    Private Sub FrmPDFViewer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If Not _bookingsVisible Then Return

        e.Handled = False

        'n = new bookingset
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.N Then
            e.Handled = True
            NewBookingSet()
        End If

        'enter = edit
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            EditBookingSet()
        End If


        If e.KeyCode = Keys.A AndAlso e.Control Then
            e.Handled = True
            ' Splits against the contra account by default. If the first selected booking cell is
            ' in the ContraAccount column, the account side is split instead.
            Dim typ As String = "Gegenkonto"
            If DataGridviewBookingSets.SelectedCells.Count > 0 Then
                If DataGridviewBookingSets.SelectedCells(0).OwningColumn.Name = "ContraAccount" Then
                    typ = "Konto"
                End If
            End If
            SplitBooking(typ)
        End If

    End Sub

#End Region

#Region "ToolStrip"

    Private Sub ToolStripButtonNewBookingSet_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNewBookingSet.Click
        NewBookingSet()
    End Sub

    Private Sub ToolStripButtonEditBookingSet_Click(sender As Object, e As EventArgs) Handles ToolStripButtonEditBookingSet.Click
        EditBookingSet()
    End Sub

    Private Sub DataGridviewBookingSets_CellMouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridviewBookingSets.MouseDoubleClick

        Dim hti As DataGridView.HitTestInfo

        hti = CType(sender, DataGridView).HitTest(e.X, e.Y)
        ' The same hit-test rule as the invoice grid, applied to editing a booking set.
        If hti.Type = DataGridViewHitTestType.Cell Or hti.Type = DataGridViewHitTestType.RowHeader Then
            EditBookingSet()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the current booking set only after message 244 is answered Yes, then fully
    ''' revalidates its invoice.
    ''' </summary>
    Private Sub ToolStripButtonDeleteBookingSet_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteBookingSet.Click

        Dim doIt As Boolean = True

        Dim rowView As DataGridViewRow

        Dim invoiceID As Integer
        Dim bookingSetID As Integer

        rowView = DataGridviewBookingSets.CurrentRow

        If rowView Is Nothing Then
            doIt = False
        End If

        If doIt Then
            If Converter.Messenger.Message(244).Show <> MsgBoxResult.Yes Then
                doIt = False
            End If

        End If

        If doIt Then
            Try
                'Informationen sammeln
                invoiceID = CInt(rowView.Cells("InvoiceID").Value)

                'Buchungsserie löschen
                bookingSetID = CInt(rowView.Cells("BookingSetID").Value)
                _mandateZUSA.Parent.MandateBookings.DeleteBookingSet(bookingSetID)

                _mandateZUSA.Parent.MandateBookings.ValidateInvoice(invoiceID, True, True)
            Catch ex As Exception
                ' Any failure in the delete or the revalidation shows message 241 with the
                ' exception text and stack trace; nothing is undone here.
                Converter.Messenger.Message(241).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub

    Private Sub ToolStripButtonShowInvoiceItem_Click(sender As Object, e As EventArgs) Handles ToolStripButtonShowInvoiceItem.Click

        Dim doIt As Boolean = True

        Dim rowView As DataGridViewRow = Nothing

        Dim itemID As Integer = 0
        Dim infoform As dlgShowMatchingInvoiceItem

        rowView = DataGridviewBookingSets.CurrentRow
        If rowView Is Nothing Then
            doIt = False
        End If

        If doIt Then
            Try
                ' The row's BookingSetID is what the matching-item dialog receives as its item id.
                itemID = CInt(rowView.Cells("BookingSetID").Value)

                infoform = New dlgShowMatchingInvoiceItem(_mandateZUSA.Parent.MandateBookings.Parent.ShowMatchingInvoiceItem, itemID)
                infoform.ShowDialog()
                infoform.Dispose()
                infoform.Close()
            Catch ex As Exception
                Converter.Messenger.Message(245).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If


    End Sub

    Private Sub ToolStripButtonShowErrors_Click(sender As Object, e As EventArgs) Handles ToolStripButtonShowErrors.Click

        ' Booking-grid handlers are muted while the RowFilter is rewritten.
        _doGridEvents = False

        If ToolStripButtonShowErrors.Checked Then
            ' Appends the clause "KeepInView = True" with AND to any existing filter. For example,
            ' "InvoiceID = 5" becomes "InvoiceID = 5 AND KeepInView = True". KeepInView is called
            ' for the current invoice before the filter is set.
            _mandateZUSA.Parent.MandateBookings.KeepInView(_currentInvoiceID)

            If String.IsNullOrWhiteSpace(_currentBookingsView.RowFilter) Then
                _currentBookingsView.RowFilter = "KeepInView = True"
            Else
                _currentBookingsView.RowFilter = _currentBookingsView.RowFilter & " AND " & "KeepInView = True"
            End If

        Else

            ' Unchecking strips the clause only when it sits at the end of the filter or is the
            ' whole filter; if it sits anywhere else, it stays.
            If _currentBookingsView.RowFilter.EndsWith(" AND KeepInView = True") Then

                _currentBookingsView.RowFilter = _currentBookingsView.RowFilter.Before(" AND KeepInView = True")

            ElseIf _currentBookingsView.RowFilter = "KeepInView = True" Then

                _currentBookingsView.RowFilter = ""

            End If

        End If

        _doGridEvents = True

        ' After refiltering, the first row becomes current and the sum is recalculated.
        If DataGridviewBookingSets.RowCount > 0 Then DataGridviewBookingSets.CurrentCell = DataGridviewBookingSets.Rows.Item(0).Cells(0)


        CalcSum()

    End Sub


#End Region

#Region "General"

    ''' <summary>
    ''' Booking-grid formatting is skipped while _doGridEvents is False.
    ''' </summary>
    Private Sub DataGridviewBookingSets_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridviewBookingSets.CellFormatting

        Dim rowValue As DataGridViewCell = Nothing
        Dim bookingSetDatevCode As Integer
        Dim doIt As Boolean = True

        e.FormattingApplied = False

        If Not _doGridEvents Then
            doIt = False
        End If

        If doIt Then
            Try
                rowValue = DataGridviewBookingSets.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Catch ex As Exception

            End Try

            If rowValue IsNot Nothing Then

                Select Case rowValue.OwningColumn.Name

                    Case "Datev_L_L_Code"
                        If e.Value Is Nothing Then Exit Select
                        bookingSetDatevCode = CInt(e.Value)
                        ' A DATEV code of -1 is displayed as "-"; every other code is shown as
                        ' stored.
                        If bookingSetDatevCode = -1 Then
                            e.Value = "-"
                            e.FormattingApplied = True
                        End If

                    Case "StatusImage"

                        ' The status dot is red with the RowError as tooltip, or green with the
                        ' tooltip cleared. If the row cannot be read as a tabDatevBookingSetsRow,
                        ' the exception is swallowed and the cell stays unformatted.
                        Try
                            Dim row = CType(CType(rowValue.OwningRow.DataBoundItem, DataRowView).Row, DataSession.tabDatevBookingSetsRow)
                            If Not String.IsNullOrWhiteSpace(row.RowError) Then
                                e.Value = Ixnovia.GUI.Resources.Images16.RedDot
                                rowValue.ToolTipText = row.RowError
                            Else
                                e.Value = Ixnovia.GUI.Resources.Images16.GreenDot
                                rowValue.ToolTipText = ""
                            End If

                            e.FormattingApplied = True

                        Catch ex As Exception

                        End Try

                End Select

            End If

        End If


    End Sub

    Private Sub DataGridviewBookingSets_DataSourceChanged(sender As Object, e As EventArgs) Handles DataGridviewBookingSets.DataSourceChanged

        CalcSum()

    End Sub

    Private Sub DataGridviewBookingSets_Scroll(sender As Object, e As ScrollEventArgs) Handles DataGridviewBookingSets.Scroll

        ' Horizontal scrolling, column-width changes and row-header-width changes all shift column
        ' positions, so each one realigns the sum box.
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            AdjustSumbox()
        End If

    End Sub

    Private Sub DataGridviewBookingSets_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridviewBookingSets.ColumnWidthChanged
        AdjustSumbox()
    End Sub

    Private Sub DataGridviewBookingSets_RowHeadersWidthChanged(sender As Object, e As EventArgs) Handles DataGridviewBookingSets.RowHeadersWidthChanged
        AdjustSumbox()
    End Sub

    Private Sub DataGridviewBookingSets_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridviewBookingSets.CellValidated

        ' Recalculates only when the validated current cell is in the euro amount column;
        ' RowValidated recalculates for every row anyway.
        If DataGridviewBookingSets.CurrentCell.ColumnIndex = DataGridviewBookingSets.Columns.Item("BookingSetAmountEUR").Index Then
            CalcSum()
        End If

    End Sub

    Private Sub DataGridviewBookingSets_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridviewBookingSets.RowValidated
        CalcSum()
    End Sub

    ''' <summary>
    ''' la holds the last seen window state. WinForms raises ResizeEnd for drag resizes but not for
    ''' maximize or restore, so Resize realigns only when the state changes.
    ''' </summary>
    Private la As System.Windows.Forms.FormWindowState

    Private Sub FrmMandateZUSA_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        If Me.WindowState <> la Then AdjustSumbox()
        la = Me.WindowState

    End Sub

    Private Sub FrmMandateZUSA_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd

        AdjustSumbox()
    End Sub

#End Region


#Region "Contextmenüpunkte"

    Private Sub ToolStripButtonSplitBooking_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSplitBooking.Click
        ' The toolbar split always uses the contra account, unlike Ctrl+A, which checks the
        ' selected column.
        SplitBooking("Gegenkonto")
    End Sub

    ''' <summary>
    ''' Items are matched by their Text, so each menu caption must equal its constant. For booking,
    ''' exporting and creditor assignment, the whole selection is used only if it contains the row
    ''' under the mouse. For example, with three rows selected, right-clicking a fourth acts on that
    ''' fourth row alone.
    ''' </summary>
    Private Sub GridContextMenue_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)

        _gridContextMenue.Visible = False

        Dim datarowTab As DataGridViewRow = GetGridRowUnderMouse()
        Dim selectedRows As List(Of DataGridViewRow)

        ' The menu is already hidden, so a click over no row just closes it.
        If datarowTab Is Nothing Then Exit Sub

        selectedRows = GetSelectedDatagridViewRows(DataGridViewZUSA)

        Select Case e.ClickedItem.Text

            Case RECHNUNGANZEIGEN
                ShowVoucherFile(datarowTab)

            Case UNBEKANNTERECHNUNGBEARBEITEN
                EditUnknownInvoice(datarowTab)

            Case RECHNUNGVERBUCHEN
                If selectedRows.Contains(datarowTab) Then
                    BookInvoices(selectedRows)
                Else
                    BookInvoices(New List(Of DataGridViewRow) From {datarowTab})
                End If

            Case RECHNUNGEXPORTIEREN
                If selectedRows.Contains(datarowTab) Then
                    ExportInvoices(selectedRows)
                Else
                    ExportInvoices(New List(Of DataGridViewRow) From {datarowTab})
                End If

            Case RECHNUNGANZEIGENINTERN
                ShowInvoiceInternal(datarowTab)

            Case KREDITORMANUELLZUORDNEN
                If selectedRows.Contains(datarowTab) Then
                    SetCreditor(selectedRows)
                Else
                    SetCreditor(New List(Of DataGridViewRow) From {datarowTab})
                End If


        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Both flags are cleared so grid events and formatting are skipped while UpdateGrid reloads.
    ''' They are restored afterwards, and also in the Catch before message 177 is shown. The
    ''' selected value must convert to a Date.
    ''' </summary>
    Private Sub ToolStripComboBoxTimePeriod_SelectionChangeCommitted(sender As Object, e As EventArgs)

        Dim doIt As Boolean = True

        Try
            If Not _doGridEvents Then doIt = False
            If ToolStripComboBoxTimePeriod.ComboBox.SelectedValue Is Nothing Then doIt = False
            If doIt Then
                _doGridEvents = False
                _doCellFormatting = False
                _timePeriod = CDate(ToolStripComboBoxTimePeriod.ComboBox.SelectedValue)
                UpdateGrid(_timePeriod, _currentViewFilter, -1)
                _doGridEvents = True
                _doCellFormatting = True
            End If

        Catch ex As Exception
            _doGridEvents = True
            _doCellFormatting = True
            Converter.Messenger.Message(177).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only with the bookings pane visible, grid events enabled and a current row. It loads
    ''' the current invoice's bookings, validates them formally, shows its voucher if the viewer
    ''' form is open and then updates the toolbar.
    ''' </summary>
    Private Sub DataGridviewZUSA_SelectionChanged(sender As Object, e As EventArgs)

        Dim doIt As Boolean = True

        If Not _bookingsVisible Then doIt = False
        If doIt AndAlso Not _doGridEvents Then doIt = False
        If doIt AndAlso DataGridViewZUSA.CurrentRow Is Nothing Then doIt = False

        If doIt Then

            _currentInvoiceID = CInt(DataGridViewZUSA.CurrentRow.Cells("InvoiceID").Value)

            Try

                'Eventhandling Buchungen geändert bzw. Buchungen verbucht
                RemoveHandler _mandateZUSA.Parent.MandateBookings.BookingsClosed, AddressOf MandateBookings_BookingsClosed
                ' Removing before adding keeps at most one subscription, however often the
                ' selection changes.
                AddHandler _mandateZUSA.Parent.MandateBookings.BookingsClosed, AddressOf MandateBookings_BookingsClosed

                'Rechnung prüfen (Summe, Eurosatz, Datev-Code, ...)
                _mandateZUSA.Parent.MandateBookings.ValidateInvoiceBookingsFormal(_currentInvoiceID)

                'Rechnungen bzw. -serien laden
                SetDataBindingBookings()

                'PDF-Anzeige (falls vorhanden)
                If _voucherForm IsNot Nothing Then
                    Dim filePath As String
                    Try
                        filePath = VoucherImageViewer.GetVoucherPath(_mandateZUSA.Parent.MandateSettings.ArchivePath, _currentInvoiceID, _mandateZUSA.Parent.MandateBookings.Parent.InvoiceDataSet)
                    Catch ex As Exception
                        ' A failed path lookup passes an empty path to the viewer instead of
                        ' aborting the selection change.
                        filePath = ""
                    End Try
                    _voucherForm.ShowVoucher(filePath)
                End If

                ShowControlsBookings()

            Catch ex As Exception
                Converter.Messenger.Message(181).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

    End Sub

    Private Sub MandateBookings_BookingsClosed(sender As Object)

        ' After a booking dialog closes, the invoice is revalidated formally and the grid
        ' repainted, so status dots and tooltips reflect the new row errors.
        _mandateZUSA.Parent.MandateBookings.ValidateInvoiceBookingsFormal(_currentInvoiceID)

        DataGridviewBookingSets.Refresh()
        ' The check sum follows the booking set just edited (on Mono the booking grid raises no RowValidated).
        CalcSum()

    End Sub

    ''' <summary>
    ''' Fully validates the current invoice and marks it booked or booked-with-error, then
    ''' unsubscribes from BookingsClosed. It returns False when validation fails or anything throws
    ''' (message 241). A failed unsubscribe shows message 181 but does not change the result.
    ''' </summary>
    Private Function ValidateBookings() As Boolean

        Dim ok As Boolean = True

        Try

            If Not _mandateZUSA.Parent.MandateBookings.ValidateInvoice(_currentInvoiceID, True, True) Then
                ok = False
                'Falsch verbucht
                _mandateZUSA.Parent.MandateBookings.SetInvoiceToBookedWithError(_currentInvoiceID)
            Else
                'Richtig VERBUCHT
                _mandateZUSA.Parent.MandateBookings.SetInvoiceToBooked(_currentInvoiceID)
            End If

            Try
                RemoveHandler _mandateZUSA.Parent.MandateBookings.BookingsClosed, AddressOf MandateBookings_BookingsClosed
            Catch ex As Exception
                Converter.Messenger.Message(181).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        Catch ex As Exception
            ok = False
            Converter.Messenger.Message(241).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Return ok

    End Function

    ''' <summary>
    ''' Starts from a reset toolbar where only New is enabled. With no booking rows, the grid and
    ''' status strip are hidden and a label says there are none. Otherwise the grid is shown, the
    ''' row actions are enabled, and the sum is computed and aligned. Neither separator is
    ''' re-enabled here.
    ''' </summary>
    Private Sub ShowControlsBookings()

        ToolStripSeparator2.Enabled = False
        ToolStripSeparator6.Enabled = False
        ToolStripButtonDeleteBookingSet.Enabled = False
        ToolStripButtonEditBookingSet.Enabled = False
        ToolStripButtonShowErrors.Enabled = False
        ToolStripButtonShowInvoiceItem.Enabled = False
        ToolStripButtonSplitBooking.Enabled = False
        ToolStripButtonNewBookingSet.Enabled = True


        If DataGridviewBookingSets.RowCount = 0 Then

            StatusStripBookings.Visible = False
            DataGridviewBookingSets.Visible = False

            LabelBookingSets.Visible = True
            LabelBookingSets.Text = "Es sind keine Buchungssätze vorhanden"

        Else

            StatusStripBookings.Visible = True
            DataGridviewBookingSets.Visible = True
            LabelBookingSets.Visible = False

            ToolStripButtonDeleteBookingSet.Enabled = True
            ToolStripButtonEditBookingSet.Enabled = True
            ToolStripButtonShowErrors.Enabled = True
            ToolStripButtonShowInvoiceItem.Enabled = True
            ToolStripButtonSplitBooking.Enabled = True

            CalcSum()

            AdjustSumbox()

        End If

    End Sub

End Class
