' Builds the invoice grid's columns and handles the form's showing, hiding and toolbar actions for
' one mandate's invoices. When the form becomes visible, it does the following once per visible
' period: validates the invoices, checks for duplicates, loads the time periods, switches to the
' ZUSA view, fills the grid and attaches two handlers. When the form is hidden, it detaches those
' handlers and unbinds the grid. The toolbar handlers choose rows either from the user's selection
' or by searching each row's StatusInfo text, then pass them to booking, export, creditor
' assignment or undo. The handlers share _timePeriod, _currentViewFilter and the _doGridEvents and
' _doCellFormatting flags.
Imports ixnoviaUniversal
Imports EM3.V2.Base

Imports ixnovia.Strings

Partial Friend Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form

#Region "Fields"

#End Region

    ''' <summary>
    ''' Columns are built by hand and matched to the data source through DataPropertyName, because
    ''' AutoGenerateColumns is off. The DataSource and the column list are cleared first, so a
    ''' repeat call replaces the columns rather than adding a second set. Other handlers read cells
    ''' by each column's Name, such as "StatusInfo" and "InvoiceID", so renaming a column breaks
    ''' those lookups.
    ''' </summary>
    Private Sub SetDataBindings()
        With Me.DataGridViewZUSA
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .DataSource = Nothing
            .Columns.Clear()
            ' Rows are at least 35 pixels high. Wrapping combined with DisplayedCells autosizing
            ' lets rows with long status text grow taller, and only rows currently on screen are
            ' measured.
            .RowTemplate.MinimumHeight = 35
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .MultiSelect = True


            ' The image comes from the bound StatusImage value. The column sorts automatically,
            ' although image columns do not sort by default.
            Dim StatusImageColumn As New DataGridViewImageColumn() With {.Name = "StatusImage", _
                                                      .DataPropertyName = "StatusImage", _
                                                      .HeaderText = "Status", _
                                                      .MinimumWidth = 50, _
                                                      .ReadOnly = True}

            With StatusImageColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Visible = True
                .SortMode = DataGridViewColumnSortMode.Automatic
            End With

            ' This column is bound but hidden, so the raw status value can be read from the row by
            ' name without being shown.
            Dim StatusColumn As New DataGridViewTextBoxColumn() With {.Name = "Status", _
                                                      .DataPropertyName = "Status", _
                                                      .HeaderText = "Status", _
                                                      .MinimumWidth = 80, _
                                                      .ReadOnly = True}
            With StatusColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Visible = False
            End With

            ' The convert and export handlers select rows by searching this cell's text for fixed
            ' German phrases. Those phrases must stay identical to the status texts, or rows
            ' silently drop out of booking and export.
            Dim StatusInfoColumn As New DataGridViewTextBoxColumn() With {.Name = "StatusInfo", _
                                                      .DataPropertyName = "StatusInfo", _
                                                      .HeaderText = "Status-Info", _
                                                      .MinimumWidth = 250, _
                                                      .ReadOnly = True}
            With StatusInfoColumn
                .DefaultCellStyle.Padding = New Padding(0, 5, 0, 5)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = True
            End With

            ' This is the only check box column and one of the few editable ones, so users can
            ' tick invoices directly in the grid.
            Dim MarkColumn As New DataGridViewCheckBoxColumn() _
                                            With {.Name = "MarkInvoice", _
                                                  .DataPropertyName = "MarkInvoice", _
                                                  .HeaderText = "Markiert", _
                                                  .FlatStyle = FlatStyle.Flat, _
                                                  .Width = 80, _
                                                  .ReadOnly = False, _
                                                  .SortMode = DataGridViewColumnSortMode.Automatic}

            ' The comment column is editable, unlike most columns, which are read-only.
            Dim CommentColumn As New DataGridViewTextBoxColumn() With {.Name = "Comment", _
                                                      .DataPropertyName = "Comment", _
                                                            .HeaderText = "Bemerkung", _
                                                            .MinimumWidth = 180, _
                                                            .ReadOnly = False}

            With CommentColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = True
            End With

            ' The column shows CreditorName for the row's CreditorID, looked up in
            ' _mandateZUSA.CreditorView. That means _mandateZUSA must already be set when this
            ' method runs.
            Dim CreditorColumn As New DataGridViewComboBoxColumn() With {.HeaderText = "Kreditor", _
                                                .Name = "CreditorID", _
                                                .DataSource = _mandateZUSA.CreditorView, _
                                                .DisplayMember = "CreditorName", _
                                                .ValueMember = "CreditorID", _
                                                .DataPropertyName = "CreditorID"}

            ' DisplayStyle Nothing and ReadOnly make the combo box look like plain text. A
            ' creditor is assigned through the select-creditor button, which passes the selected
            ' rows to SetCreditor, not by editing the cell.
            With CreditorColumn
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .FlatStyle = FlatStyle.Flat
                .Width = 145
                .ReadOnly = True
                .Visible = True
                .SortMode = DataGridViewColumnSortMode.Automatic
                .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            End With

            Dim VoucherTypeColumn As New DataGridViewTextBoxColumn() With {.Name = "VoucherTypeID", _
                                                .DataPropertyName = "VoucherTypeID", _
                                                 .HeaderText = "Belegart", _
                                                 .Width = 100, _
                                                 .ReadOnly = True}

            With VoucherTypeColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = False
            End With

            Dim InvoiceNoColumn As New DataGridViewTextBoxColumn() With {.Name = "InvoiceNo", _
                                                .DataPropertyName = "InvoiceNo", _
                                                 .HeaderText = "Rechnungs-Nr.", _
                                                 .Width = 100, _
                                                 .ReadOnly = True}

            With InvoiceNoColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = True
            End With

            Dim ReferenceColumn As New DataGridViewTextBoxColumn() With {.Name = "Reference", _
                                                .DataPropertyName = "Reference", _
                                                 .HeaderText = "Referenz", _
                                                 .Width = 100, _
                                                 .ReadOnly = True}

            With ReferenceColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = False
            End With

            Dim StoreNoColumn As New DataGridViewTextBoxColumn() With {.Name = "StoreNo", _
                                                .DataPropertyName = "StoreNo", _
                                                 .HeaderText = "Filial-Nr.", _
                                                 .Width = 100, _
            .ReadOnly = False}
            With StoreNoColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With


            ' The vbCrLf splits the header over two lines.
            Dim InvoiceDateColumn As New DataGridViewTextBoxColumn() With {.Name = "InvoiceDate", _
                                                .DataPropertyName = "InvoiceDate", _
                                                 .HeaderText = "Rechnungs-" + vbCrLf + "Datum"}


            With InvoiceDateColumn
                ' The format is set on the cell template's style. It takes effect only when the
                ' bound value is a date, not a string.
                .CellTemplate.Style.Format = "dd.MM.yyyy"
                .Width = 100
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = True
            End With

            Dim TotalInvoiceAmountColumn As New DataGridViewTextBoxColumn() With {.Name = "TotalInvoiceAmount", _
                                                .DataPropertyName = "TotalInvoiceAmount", _
                                                 .HeaderText = "Gesamtbetrag"}


            With TotalInvoiceAmountColumn
                ' The format uses the current culture's separators. For example, 1234.5 shows as
                ' "1,234.50" with an English culture and "1.234,50" with a German one. The final
                ' "0" before the decimal point makes 0.5 show as "0.50".
                .CellTemplate.Style.Format = "###,###,##0.00"
                .Width = 100
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = True
            End With

            Dim BookingPeriodColumn As New DataGridViewTextBoxColumn() With {.Name = "BookingPeriod", _
                                                .DataPropertyName = "BookingPeriod", _
                                                 .HeaderText = "BU-Periode"}


            With BookingPeriodColumn
                ' Only the month and a two-digit year are shown, and only when the bound value is
                ' a date.
                .CellTemplate.Style.Format = "MM.yy"
                .Width = 80
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With

            ' The column's Name and DataPropertyName are FibuEntryDate, even though the variable
            ' is called EntryDateColumn. Code that reads this cell must use FibuEntryDate.
            Dim EntryDateColumn As New DataGridViewTextBoxColumn() With {.Name = "FibuEntryDate", _
                                                .DataPropertyName = "FibuEntryDate", _
                                                 .HeaderText = "Eingelesen" + vbCrLf + "in Fibu am"}


            With EntryDateColumn
                .CellTemplate.Style.Format = "dd.MM.yyyy"
                .Width = 90
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = True
            End With

            Dim ArchivePathColumn As New DataGridViewTextBoxColumn() With {.Name = "ArchivePath", _
                                                .DataPropertyName = "ArchivePath", _
                                                 .HeaderText = "Archivverzeichnis", _
                                                 .Width = 100, _
                                                 .ReadOnly = True}

            With ArchivePathColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = False
            End With

            Dim VoucherPathColumn As New DataGridViewTextBoxColumn() With {.Name = "VoucherPath", _
                                                .DataPropertyName = "VoucherPath", _
                                                 .HeaderText = "Belegverzeichnis", _
                                                 .Width = 100, _
                                                 .ReadOnly = True}

            With VoucherPathColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = False
            End With

            Dim ImportDateColumn As New DataGridViewTextBoxColumn() With {.Name = "ImportDate", _
                                                        .DataPropertyName = "ImportDate", _
                                                         .HeaderText = "Importiert am"}


            With ImportDateColumn
                ' The 24-hour HH pattern keeps afternoon times unambiguous without an AM/PM
                ' marker.
                .CellTemplate.Style.Format = "dd.MM.yyyy HH:mm:ss" 'z.B.: 26.02.2021 10:31:44
                .Width = 120
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = True
            End With

            Dim ExportDateColumn As New DataGridViewTextBoxColumn() With {.Name = "ExportDate", _
                                                        .DataPropertyName = "ExportDate", _
                                                         .HeaderText = "Exportiert am"}


            With ExportDateColumn
                .CellTemplate.Style.Format = "dd.MM.yyyy HH:mm:ss" 'z.B.: 26.02.2021 10:31:44
                .Width = 120
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = True
            End With

            ' InvoiceTypeIxnoviaID, CreditorName and InvoiceID are hidden but bound, so their
            ' values can be read by column name. InvoiceID is read when undoing bookings and when
            ' clearing filters.
            Dim InvoiceTypeIDColumn As New DataGridViewTextBoxColumn() With {.Name = "InvoiceTypeIxnoviaID", _
                                                    .DataPropertyName = "InvoiceTypeIxnoviaID", _
                                                     .HeaderText = "InvoiceTypeIxnoviaID", _
                                                     .Width = 20, _
                                                     .ReadOnly = True}

            With InvoiceTypeIDColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            Dim CreditorNameColumn As New DataGridViewTextBoxColumn() With {.Name = "CreditorName", _
                                                    .DataPropertyName = "CreditorName", _
                                                     .HeaderText = "CreditorName", _
                                                     .Width = 20, _
                                                     .ReadOnly = True}

            With CreditorNameColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With

            Dim InvoiceIDColumn As New DataGridViewTextBoxColumn() With {.Name = "InvoiceID", _
                                                    .DataPropertyName = "InvoiceID", _
                                                     .HeaderText = "InvoiceID", _
                                                     .Width = 20, _
                                                     .ReadOnly = True}

            With InvoiceIDColumn
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With

            ' The order of these Add calls sets both the left-to-right display order and the
            ' column indexes. The hidden helper columns are added last.
            With Me.DataGridViewZUSA.Columns
                .Add(StatusImageColumn)                             'StatusImage
                .Add(StatusColumn)                                  'Status
                .Add(StatusInfoColumn)                              'StatusInfo
                .Add(MarkColumn)                                    'MarkInvoice
                .Add(CreditorColumn)                                'Kreditorname
                .Add(InvoiceNoColumn)                               'Rechnungs-Nr.
                .Add(InvoiceDateColumn)                             'Rechnungsdatum
                .Add(TotalInvoiceAmountColumn)                      'Rechnungsbetrag
                .Add(VoucherTypeColumn)                             'Belegart
                .Add(ReferenceColumn)                               'Referenz
                .Add(StoreNoColumn)                                 'Filialnr
                .Add(BookingPeriodColumn)                           'BU-Periode
                .Add(CommentColumn)                                 'Bemerkung
                .Add(ImportDateColumn)                              'Importiert am
                .Add(ExportDateColumn)                              'Exportiert am
                .Add(EntryDateColumn)                               'Eingelesen in Fibu am
                .Add(ArchivePathColumn)
                .Add(InvoiceTypeIDColumn)
                .Add(CreditorNameColumn)
                .Add(InvoiceIDColumn)
            End With
        End With
    End Sub 'SetDataBindings

#Region "Properties"

    ''' <summary>
    ''' This property exposes _ExternalTimePeriod without any checks. The grid refills in this file
    ''' use _timePeriod, not this value.
    ''' </summary>
    Friend Property ExternalTimePeriod As Date
        Get
            Return _ExternalTimePeriod
        End Get
        Set
            _ExternalTimePeriod = Value
        End Set
    End Property

#End Region

#Region "Events"

    ''' <summary>
    ''' The handler reacts to both Shown and VisibleChanged, and both can fire for the same
    ''' appearance. Checking and clearing _hasBeenInvisible makes the setup run once for each time
    ''' the form becomes visible after having been hidden.
    ''' </summary>
    Private Sub FrmZUSA_Shown(sender As Object, e As EventArgs) Handles Me.Shown, Me.VisibleChanged
        If Not _hasShown OrElse Me.Visible Then
            Try
                ' _hasBeenInvisible is cleared before any work is done. If one of the following
                ' steps throws, the setup is therefore not retried until the form is hidden and
                ' shown again.
                If _hasBeenInvisible Then
                    _hasBeenInvisible = False
                    _doGridEvents = True
                    _hasShown = True
                    ' Validation and the duplicate check run before the grid is filled, so the
                    ' first refill shows up-to-date status texts.
                    _mandateZUSA.ValidateInvoices(Nothing)
                    CheckDuplicate.CheckDuplicates(_mandateZUSA.Parent.InvoiceDataSet)
                    LoadTimePeriodCombobox()
                    ToolStripButtonZusaView.Checked = True
                    ToolStripButtonSplitView.Checked = False
                    SetViewModeZusa()
                    ' Passing -1 means no particular invoice is given for the refill. Other
                    ' callers pass an invoice ID instead.
                    UpdateGrid(_timePeriod, _currentViewFilter, -1)
                    ' Each AddHandler here is matched by a RemoveHandler in the hide branch below.
                    ' Because the setup runs only once per visible period, the handlers are never
                    ' attached twice.
                    AddHandler _gridContextMenue.ItemClicked, AddressOf GridContextMenue_ItemClicked
                    AddHandler ToolStripComboBoxTimePeriod.ComboBox.SelectionChangeCommitted, AddressOf ToolStripComboBoxTimePeriod_SelectionChangeCommitted
                End If
            Catch ex As Exception
                Messenger.Message(180).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If
        ' This branch runs on hiding only after the form has been shown once. It sets
        ' _hasBeenInvisible, so the next time the form becomes visible the full setup runs again.
        If Not Me.Visible AndAlso _hasShown Then
            _hasBeenInvisible = True
            _doGridEvents = False
            RemoveHandler _gridContextMenue.ItemClicked, AddressOf GridContextMenue_ItemClicked
            ' Removing a handler that was never added, for example after the setup failed early,
            ' raises no error in Visual Basic.
            RemoveHandler ToolStripComboBoxTimePeriod.ComboBox.SelectionChangeCommitted, AddressOf ToolStripComboBoxTimePeriod_SelectionChangeCommitted
            ' Unbinding the grid clears its rows while the form is hidden. The next showing
            ' rebuilds them through UpdateGrid.
            Me.DataGridViewZUSA.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Handles are destroyed only when they exist. WinForms creates them again when the form next
    ''' gets a parent and is shown.
    ''' </summary>
    Private Sub FrmZUSA_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Mono makes the form's windows anew when it is added to the panel again and leaves the old windows of its
        ' controls in place (the sums of the last visit stood under the new ones); taken out, the form lets them go.
        If Me.Parent Is Nothing AndAlso Me.IsHandleCreated Then Me.DestroyHandle()
    End Sub

    ''' <summary>
    ''' Whatever state this button is in after the click, the other view button is set to the
    ''' opposite state and the matching view mode is applied, so the two buttons act as a pair.
    ''' </summary>
    Private Sub ToolStripButtonSplitView_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSplitView.Click
        If ToolStripButtonSplitView.Checked Then
            ToolStripButtonZusaView.Checked = False
            SetViewModeBookings()
        Else
            ToolStripButtonZusaView.Checked = True
            SetViewModeZusa()
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the split-view handler, with the roles of the two buttons swapped.
    ''' </summary>
    Private Sub ToolStripButtonZusaView_Click(sender As Object, e As EventArgs) Handles ToolStripButtonZusaView.Click
        If ToolStripButtonZusaView.Checked Then
            ToolStripButtonSplitView.Checked = False
            SetViewModeZusa()
        Else
            ToolStripButtonSplitView.Checked = True
            SetViewModeBookings()
        End If
    End Sub

    Private Sub ToolStripButtonConvert_Click(sender As Object, e As EventArgs) Handles ToolStripButtonConvert.Click

        Dim continueConvert As Boolean = True
        ' Every row in the grid is checked by searching its StatusInfo text, not by reading a
        ' status field.
        Dim invoicesWithoutCreditor =
            (From currentRow As Object In DataGridViewZUSA.Rows
             Where CType(currentRow, DataGridViewRow).Cells("StatusInfo").Value.ToString.Contains("wurde noch keinem Kreditor zugeordnet.")
             Select CType(currentRow, DataGridViewRow)).ToList

        ' If even one invoice has no creditor, nothing is booked and a message is shown instead.
        If invoicesWithoutCreditor IsNot Nothing AndAlso invoicesWithoutCreditor.Count > 0 Then
            continueConvert = False
            Messenger.Message(268).Show()
        End If

        If continueConvert Then

            ' Rows whose text says they are not yet booked are taken, except those whose invoice
            ' format was not recognised. The resulting list may be empty when it is passed on.
            Dim invoicesReadyToBook = (From currentRow As Object In DataGridViewZUSA.Rows
                                       Where CType(currentRow, DataGridViewRow).Cells("StatusInfo").Value.ToString.Contains("wurde noch nicht verbucht.") AndAlso
                                           Not CType(currentRow, DataGridViewRow).Cells("StatusInfo").Value.ToString.Contains("Das Rechnungsformat konnte nicht erkannt werden.")
                                       Select CType(currentRow, DataGridViewRow)).ToList


            BookInvoices(invoicesReadyToBook)

        End If


    End Sub 'ToolStripButtonConvert_Click

    Private Sub ToolStripButtonExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExport.Click

        Dim continueExport As Boolean = True
        ' Rows booked with errors only trigger the question below. They are not selected for
        ' export themselves.
        Dim invoicesWithErrorBooking = (From currentRow As Object In DataGridViewZUSA.Rows
                                        Where CType(currentRow, DataGridViewRow).Cells("StatusInfo").Value.ToString.Contains("wurde verbucht, ist aber fehlerhaft.")
                                        Select CType(currentRow, DataGridViewRow)).ToList

        If invoicesWithErrorBooking IsNot Nothing AndAlso invoicesWithErrorBooking.Count > 0 Then
            ' The export goes ahead only if the user answers Yes. Any other answer cancels it.
            If Not Messenger.Message(270).Show() = MsgBoxResult.Yes Then
                continueExport = False
            End If
        End If

        If continueExport Then

            ' A row is exported only when its text says both that it was booked correctly and that
            ' it has not been exported yet.
            Dim invoicesReadyToExport = (From currentRow As Object In DataGridViewZUSA.Rows
                                         Where CType(currentRow, DataGridViewRow).Cells("StatusInfo").Value.ToString.Contains("wurde korrekt verbucht.") AndAlso
                                                     CType(currentRow, DataGridViewRow).Cells("StatusInfo").Value.ToString.Contains("wurde noch nicht exportiert.")
                                         Select CType(currentRow, DataGridViewRow)).ToList

            ExportInvoices(invoicesReadyToExport)

        End If

    End Sub 'ToolStripButtonExport_Click

    ''' <summary>
    ''' The selected rows are passed to ExportInvoices as they are, without the status checks that
    ''' the export-all button makes.
    ''' </summary>
    Private Sub ToolStripExportSelectedInvoices_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExportSelectedInvoices.Click
        Dim selectedRows = GetSelectedDatagridViewRows(DataGridViewZUSA)
        ExportInvoices(selectedRows)
    End Sub

    Private Sub ToolStripButtonSelectCreditor_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSelectCreditor.Click
        Dim selectedRows = GetSelectedDatagridViewRows(DataGridViewZUSA)
        ' SetCreditor is called only when at least one row is selected.
        If selectedRows.Any Then SetCreditor(selectedRows)
    End Sub 'ToolStripButtonSelectCreditor_Click

    Private Sub ToolStripButtonUndoBooking_Click(sender As Object, e As EventArgs) Handles ToolStripButtonUndoBooking.Click

        ' Nothing happens unless the user confirms with Yes.
        If Messenger.Message(285).Show() = MsgBoxResult.Yes Then

            Dim selectedRows = GetSelectedDatagridViewRows(DataGridViewZUSA)

            If selectedRows.Any Then

                Try

                    ' Cell formatting and grid events are turned off for the whole undo. Both the
                    ' success path and the catch path turn them back on.
                    _doCellFormatting = False
                    _doGridEvents = False

                    Dim selectedInvoiceIDs = New List(Of Integer)

                    ' The invoice IDs are copied out before the grid is unbound, because clearing
                    ' the DataSource removes the rows they are read from.
                    For Each row In selectedRows
                        selectedInvoiceIDs.Add(row.Cells("InvoiceID").Value)
                    Next

                    DataGridViewZUSA.DataSource = Nothing

                    DeleteDataSourceBookings()

                    ' The progress bar runs from 0 to the number of selected invoices, and each
                    ' invoice advances it by one step.
                    _mandateZUSA.Parent.OnProgressInit("Verbuchung rückgängig machen...", 0, selectedInvoiceIDs.Count, False)

                    Dim i As Integer = 0
                    For Each invoiceID In selectedInvoiceIDs
                        i += 1
                        ' For example, the second of five invoices shows "(Rechnung Nr. 2 von 5)".
                        _mandateZUSA.Parent.OnProgressNext("Verbuchung rückgängig machen...(Rechnung Nr. " & i.ToString & " von " & selectedInvoiceIDs.Count.ToString & ")")
                        _mandateZUSA.SetInvoiceStatusToNotBooked(invoiceID)
                    Next

                    ' The first selected invoice ID is passed to the refill. The list cannot be
                    ' empty, because selectedRows.Any was true.
                    UpdateGrid(_timePeriod, _currentViewFilter, selectedInvoiceIDs(0))

                    ' Progress is ended only after the grid has been refilled.
                    _mandateZUSA.Parent.OnProgressEnd()

                    _doCellFormatting = True
                    _doGridEvents = True

                    Messenger.Message(283).Show()

                Catch ex As Exception
                    ' On failure, progress is ended and the error is shown. The grid is then
                    ' refilled with -1.
                    _mandateZUSA.Parent.OnProgressEnd()
                    Messenger.Message(284).Show(ex.Message & vbCrLf & ex.StackTrace)
                    ' The refill has its own Try, so a second failure is also shown as a message
                    ' instead of escaping the click handler.
                    Try
                        UpdateGrid(_timePeriod, _currentViewFilter, -1)
                    Catch updateEx As Exception
                        Messenger.Message(284).Show(updateEx.Message & vbCrLf & updateEx.StackTrace)
                    End Try
                    _doCellFormatting = True
                    _doGridEvents = True
                End Try

            End If
        End If

    End Sub 'ToolStripButtonUndoBooking_Click

    ''' <summary>
    '''     Rechnungen nach Fehlern filtern
    ''' </summary>
    Private Sub ToolStripButtonFilterError_Click(sender As Object, e As EventArgs) Handles ToolStripButtonFilterError.Click
        ' The button's checked state is copied into the filter, and then the grid is refilled for
        ' the current time period.
        Try
            If ToolStripButtonFilterError.Checked Then
                _currentViewFilter.ErrorsOnly = True
            Else
                _currentViewFilter.ErrorsOnly = False
            End If

            ' As in the undo and hide paths, _doGridEvents is cleared before the grid is refilled.
            _doGridEvents = False
            UpdateGrid(_timePeriod, _currentViewFilter, -1)
        Catch ex As Exception
            Messenger.Message(179).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub ToolStripButtonDeleteFilter_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteFilter.Click
        Try
            ' The ID of the current row, or -1 if there is none, is passed to the refill.
            Dim selectedInvoiceID As Integer = -1
            If DataGridViewZUSA.CurrentRow IsNot Nothing Then
                selectedInvoiceID = CInt(DataGridViewZUSA.CurrentRow.Cells("InvoiceID").Value)
            End If

            ' The filter object and the toolbar controls are reset together, so the filter buttons
            ' and text box match the filter that is actually applied.
            _currentViewFilter.ErrorsOnly = False
            _currentViewFilter.Text = ""
            Me.ToolStripButtonFilterError.Checked = False
            Me.ToolStripTextBoxFilter.Text = ""
            UpdateGrid(_timePeriod, _currentViewFilter, selectedInvoiceID)

        Catch ex As Exception
            Messenger.Message(179).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub ToolStripButtonRemoveLogicalErrors_Click(sender As Object, e As EventArgs) Handles ToolStripButtonRemoveLogicalErrors.Click
        AcceptLogicalErrors()
    End Sub

    ''' <summary>
    ''' Only Ctrl together with Enter triggers the action. Because Modifiers must equal Control
    ''' exactly, Ctrl+Shift+Enter does not match.
    ''' </summary>
    Private Sub DataGridViewZUSA_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewZUSA.KeyDown
        e.Handled = False
        If e.Modifiers = Keys.Control AndAlso
            (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter) Then
            ' Marking the key as handled keeps the grid from processing the Enter key in its usual
            ' way, which would move to the next row.
            e.Handled = True
            AcceptLogicalErrors()
        End If
    End Sub

#End Region


End Class
