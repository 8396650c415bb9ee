' Manages the ZUSA invoice grid and, when the bookings panel is open, the grid of booking sets for
' the selected invoice. SetViewModeBookings and SetViewModeZusa switch _bookingsVisible, which
' gates every booking operation and changes which invoice columns ShowColumns shows. UpdateGrid
' rebinds the invoice view through SetDataSource and refreshes the summary labels with SetLabels.
' It then selects a row and calls the selection handler directly. _doGridEvents is cleared while
' data sources are swapped. A _currentInvoiceID of -1 means no invoice is selected, and the new
' and edit booking paths refuse to act in that state.
Imports Ixnovia.Company.Datev.Rewe
Imports Ixnovia.Company.Datev.Rewe.Writer.V1
Imports EM3.V2.Base.EM3Invoice

Imports Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0.V1



Imports datev3_0

Imports System.Net.Mail

Imports EM3.V2.Base
Imports EM3.V2.InvoiceFormats.EM3DocumentaLib

Imports Ixnovia.Company.Priretro.PortalClient
Imports Ixnovia.Report.Document.V1

Imports System.Text


Imports System.Data.SqlClient

Imports EM3.V2.Base.EM3XML

Imports System.ComponentModel
Imports EM3.V2.Base.ViewEnums

Partial Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form

#Region "gridRows"

#Region "Buchungssätze"

    ''' <summary>
    ''' Felder für Bookings initialisieren
    ''' </summary>
    Private Sub SetDataBindingBookings()

        ' The bookings grid is only built while the bookings panel is visible; in ZUSA view mode
        ' the call does nothing.
        Dim dowork As Boolean = True

        If _bookingsVisible = False Then
            dowork = False
        End If

        If dowork = True Then
            DataGridManager.DataGridSettings(DataGridviewBookingSets)

            ' The status image column is added to the grid before the list-driven columns are
            ' created.
            Dim imageColumnStatus As New DataGridViewImageColumn
            With imageColumnStatus
                .Name = "StatusImage"
                .DataPropertyName = "StatusImage"
                .HeaderText = "Status"
                .MinimumWidth = 50
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Visible = True
            End With

            ' Each entry pairs a bound property name with a header text, alignment and width; a
            ' vbCrLf in a header splits it over two lines. The names must match, because later
            ' code looks columns up by name ("BookingSetAmountEUR", "ForeignCurrencyAmount",
            ' "BookingSetID").
            Dim toshow As New List(Of DataGridManager.DataGridColumnSettings)
            toshow.Add(New DataGridManager.DataGridColumnSettings("Currency", "WKZ", DataGridViewContentAlignment.MiddleLeft, 35, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("BookingSetAmountEUR", "Umsatz" & vbCrLf & "in Euro", DataGridViewContentAlignment.MiddleRight, 70, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("DebitCredit", "S/H", DataGridViewContentAlignment.MiddleLeft, 30, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("BookingKey", "BU", DataGridViewContentAlignment.MiddleRight, 30, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("ContraAccount", "Gegen-" & vbCrLf & "konto", DataGridViewContentAlignment.MiddleRight, 70, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("VoucherNo1", "Beleg 1", DataGridViewContentAlignment.MiddleLeft, 70, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("VoucherNo2", "Beleg 2", DataGridViewContentAlignment.MiddleLeft, 70, False))
            toshow.Add(New DataGridManager.DataGridColumnSettings("VoucherDate", "Datum", DataGridViewContentAlignment.MiddleRight, 70, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("Account", "Konto", DataGridViewContentAlignment.MiddleRight, 70, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("CostCenter", "KOST 1", DataGridViewContentAlignment.MiddleLeft, 55, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("CostUnit", "KOST 2", DataGridViewContentAlignment.MiddleLeft, 55, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("BookingText", "Buchungstext", DataGridViewContentAlignment.MiddleLeft, 150, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("DeliveryDate", "Leistungs-" & vbCrLf & "datum", DataGridViewContentAlignment.MiddleRight, 70, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("ForeignCurrencyAmount", "Ums." & vbCrLf & "Fremdw.", DataGridViewContentAlignment.MiddleRight, 75, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("CurrencyExchangeRate", "Wechsel-" & vbCrLf & "kurs", DataGridViewContentAlignment.MiddleRight, 80, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("EUInfo", "EU-Land/USt.-Ident.-Nr.", DataGridViewContentAlignment.MiddleLeft, 140, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("Datev_L_L_Code", "13b-Kennz.", DataGridViewContentAlignment.MiddleLeft, 70, True))
            toshow.Add(New DataGridManager.DataGridColumnSettings("TaxRate", "Steuersatz", DataGridViewContentAlignment.MiddleRight, 30, False))
            toshow.Add(New DataGridManager.DataGridColumnSettings("DocumentLink", "Dokumentenlink", DataGridViewContentAlignment.MiddleLeft, 100, False))
            toshow.Add(New DataGridManager.DataGridColumnSettings("InvoiceID", "InvoiceID", DataGridViewContentAlignment.MiddleRight, 20, False))
            toshow.Add(New DataGridManager.DataGridColumnSettings("BookingSetID", "BookingSetID", DataGridViewContentAlignment.MiddleRight, 20, False))
            toshow.Add(New DataGridManager.DataGridColumnSettings("BookingRuleName", "Verwendete" & vbCrLf & "Buchungsregel", DataGridViewContentAlignment.MiddleLeft, 150, True))

            DataGridviewBookingSets.Columns.Add(imageColumnStatus)
            DataGridManager.CreateDataGridColumns(DataGridviewBookingSets, toshow)


            ' im eur-betrag die nachkommastellen auf 2 stellen bringen
            DataGridviewBookingSets.Columns("BookingSetAmountEUR").DefaultCellStyle.Format = "#,##0.00"
            ' Both amount columns use grouping and two decimals, so 1234.5 displays as 1,234.50
            ' with the current culture's separators.
            DataGridviewBookingSets.Columns("ForeignCurrencyAmount").DefaultCellStyle.Format = "#,##0.00"

            ' The flag stays off while the data source is replaced and is set back once the
            ' bookings view is bound.
            _doGridEvents = False

            ' ensure that currentBookingsView is set to the relevant mandate dataview
            _currentBookingsView = _mandateZUSA.Parent.MandateBookings(_currentInvoiceID)

            ' The grid binds the view held in _currentBookingsView, so later refreshes act on that
            ' same view object.
            DataGridviewBookingSets.DataSource = _currentBookingsView

            _doGridEvents = True
        End If
    End Sub

    ''' <summary>
    ''' Datenquelle der Buchungssätze entfernen
    ''' </summary>
    Private Sub DeleteDataSourceBookings()
        ' Resetting to -1 is what makes NewBookingSet and EditBookingSet skip their dialogs until
        ' another invoice is selected.
        DataGridviewBookingSets.DataSource = Nothing
        _currentInvoiceID = -1
    End Sub

    ''' <summary>
    ''' Neues Kreditorenbuchungssatz anlegen
    ''' </summary>
    Private Sub NewBookingSet()
        ' A new booking set needs the bookings panel open and an invoice selected. The dialog
        ' receives -1 as booking set ID, where EditBookingSet passes a real ID.
        Dim dowork As Boolean = True

        If _bookingsVisible = False Then
            dowork = False
        End If

        If dowork = True Then
            If _currentInvoiceID = -1 Then
                dowork = False
            End If
        End If

        If dowork Then
            Try
                Dim newBooking As New dlgBookingSet(_mandateZUSA.Parent.MandateBookings, -1, _currentInvoiceID)
                ' The dialog is shown modeless, so this method returns at once and does not
                ' refresh the grid itself.
                newBooking.Show()
            Catch ex As Exception
                Converter.Messenger.Message(246).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' soll vorhandenen Kreditorenbuchungssatz bearbeiten
    ''' </summary>
    Private Sub EditBookingSet()
        ' The guards run in order: panel visible, invoice selected, then a current row in the
        ' bookings grid. Any failed guard makes the method do nothing.
        Dim dowork As Boolean = True
        Dim nRow As DataGridViewRow = Nothing

        If _bookingsVisible = False Then
            dowork = False
        End If

        If dowork = True Then
            If _currentInvoiceID = -1 Then
                dowork = False
            End If
        End If

        If dowork = True Then
            nRow = DataGridviewBookingSets.CurrentRow
            If nRow Is Nothing Then
                dowork = False
            End If
        End If

        If dowork Then
            Try
                ' CInt on the BookingSetID cell throws if the cell holds no convertible value; the
                ' catch below reports that through message 246.
                Dim editBooking As New dlgBookingSet(_mandateZUSA.Parent.MandateBookings, CInt(nRow.Cells("BookingSetID").Value), _currentInvoiceID)
                editBooking.Show()
            Catch ex As Exception
                Converter.Messenger.Message(246).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Aufspliten eines Buchungssatzes
    ''' </summary>
    Private Sub SplitBooking(ByVal splitAccount As String)
        ' Splitting needs the bookings panel open and a current booking row. The selected row's
        ' BookingSetID and the given split account are passed to the split dialog.
        Dim dowork As Boolean = True
        Dim nBookingSetID As Integer = -1

        If _bookingsVisible = False Then
            dowork = False
        End If

        If dowork = True Then
            If DataGridviewBookingSets.CurrentRow Is Nothing Then
                dowork = False
            End If
        End If

        If dowork Then
            Try
                nBookingSetID = CInt(DataGridviewBookingSets.CurrentRow.Cells("BookingSetID").Value)
                Dim splittingForm As New dlgSplitBooking(_mandateZUSA.Parent.MandateBookings, nBookingSetID, splitAccount)

                ' Only an OK result hands the split rows to TransferSplittedBookings. The result
                ' reports either the number of transferred splitting bookings (message 273) or an
                ' error text (message 274).
                If splittingForm.ShowDialog() = DialogResult.OK Then
                    Dim result As TransferResult
                    result = _mandateZUSA.Parent.MandateBookings.TransferSplittedBookings(splittingForm.SplittedBookings, nBookingSetID, splitAccount)

                    If result.Transferred Then
                        Converter.Messenger.Message(273).Show(result.TransferredSplittingBookings.ToString)
                    Else
                        Converter.Messenger.Message(274).Show(result.Message)
                    End If
                End If
                ' A form shown with ShowDialog is not disposed when it closes, so it is closed and
                ' disposed explicitly here whatever the outcome.
                splittingForm.Close()
                splittingForm.Dispose()

                ' Validation, grid refresh and control update run even when the dialog was
                ' cancelled, so the current invoice's bookings are re-checked after every split
                ' attempt.
                _mandateZUSA.Parent.MandateBookings.ValidateInvoiceBookingsFormal(_currentInvoiceID)
                DataGridviewBookingSets.Refresh()
                ShowControlsBookings()

            Catch ex As Exception
                Converter.Messenger.Message(275).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

    End Sub

#End Region

#Region "Common"

    ''' <summary>
    ''' Collapses and hides the voucher and bookings panels, fixes both splitters at the full size
    ''' of SplitContainer1.Panel1 and clears _bookingsVisible. The handlers are detached so invoice
    ''' selection no longer drives the bookings grid. ShowColumns(True) then runs with the flag
    ''' cleared, which restores the wider standard column set.
    ''' </summary>
    Private Sub SetViewModeZusa()
        SplitContainer2.Panel2Collapsed = True
        SplitContainer2.Panel2.Hide()

        SplitContainer3.Panel2Collapsed = True
        SplitContainer3.Panel2.Hide()

        SplitContainer3.SplitterDistance = SplitContainer1.Panel1.Height
        SplitContainer3.IsSplitterFixed = True

        SplitContainer2.SplitterDistance = SplitContainer1.Panel1.Width
        SplitContainer2.IsSplitterFixed = True

        _bookingsVisible = False

        RemoveHandler DataGridViewZUSA.SelectionChanged, AddressOf DataGridviewZUSA_SelectionChanged

        RemoveHandler _mandateZUSA.Parent.MandateBookings.BookingsClosed, AddressOf MandateBookings_BookingsClosed

        ShowColumns(True)
    End Sub

    ''' <summary>
    ''' Opens the voucher and bookings panels with movable splitters at 300 and 800 pixels and sets
    ''' _bookingsVisible.
    ''' </summary>
    Private Sub SetViewModeBookings()
        SplitContainer2.Panel2Collapsed = False
        SplitContainer2.Panel2.Show()

        ' The voucher form is created and hosted only once; later switches into bookings mode
        ' reuse the same instance.
        If _voucherForm Is Nothing Then
            _voucherForm = New frmVoucher(True)

            SplitContainer2.Panel2.Controls.Add(_voucherForm)
            _voucherForm.Show()
        End If


        SplitContainer3.Panel2Collapsed = False
        SplitContainer3.Panel2.Show()

        SplitContainer3.SplitterDistance = 300
        SplitContainer3.IsSplitterFixed = False

        SplitContainer2.SplitterDistance = 800
        SplitContainer2.IsSplitterFixed = False

        _bookingsVisible = True

        ' Removing before adding keeps the handler attached exactly once, even after repeated
        ' switches; RemoveHandler on a handler that is not attached has no effect.
        RemoveHandler DataGridViewZUSA.SelectionChanged, AddressOf DataGridviewZUSA_SelectionChanged
        AddHandler DataGridViewZUSA.SelectionChanged, AddressOf DataGridviewZUSA_SelectionChanged

        RemoveHandler _mandateZUSA.Parent.MandateBookings.BookingsClosed, AddressOf MandateBookings_BookingsClosed
        AddHandler _mandateZUSA.Parent.MandateBookings.BookingsClosed, AddressOf MandateBookings_BookingsClosed

        ShowColumns(True)

        ' The selection handler is called directly with Nothing arguments, so it must cope without
        ' sender or event args. The call loads the bookings for the row that is already current,
        ' and the grid then scrolls that row to the top.
        If DataGridViewZUSA.RowCount > 0 Then
            DataGridviewZUSA_SelectionChanged(Nothing, Nothing)

            If Not DataGridViewZUSA.CurrentRow Is Nothing Then
                DataGridViewZUSA.FirstDisplayedScrollingRowIndex = DataGridViewZUSA.CurrentRow.Index
            End If

        End If

    End Sub

    ''' <summary>
    ''' initialisieren eines Contextmenue's für das Mandantengrid
    ''' </summary>
    Private Sub InitContextMenue()
        ' Builds the invoice grid's context menu from the text constants with 32-pixel images
        ' drawn at 28x28, and attaches it to DataGridViewZUSA.
        _gridContextMenue = New ContextMenuStrip
        _gridContextMenue.ImageScalingSize = New Size(28, 28)
        _gridContextMenue.AutoSize = True

        _gridContextMenue.Items.Add(RECHNUNGANZEIGEN, Ixnovia.GUI.Resources.Images32.ShowInvoice)
        _gridContextMenue.Items.Add(UNBEKANNTERECHNUNGBEARBEITEN, Ixnovia.GUI.Resources.Images32.Changes)
        _gridContextMenue.Items.Add(RECHNUNGVERBUCHEN, Ixnovia.GUI.Resources.Images32.Convert)
        _gridContextMenue.Items.Add(RECHNUNGEXPORTIEREN, Ixnovia.GUI.Resources.Images32.ExportB)
        _gridContextMenue.Items.Add(RECHNUNGANZEIGENINTERN, Ixnovia.GUI.Resources.Images32.ShowInvoice)
        _gridContextMenue.Items.Add(KREDITORMANUELLZUORDNEN, Ixnovia.GUI.Resources.Images32.Link)

        DataGridViewZUSA.ContextMenuStrip = _gridContextMenue
    End Sub

    ''' <summary>
    ''' Rebinds the invoice grid for the period and filter, then selects a row. With the default -1,
    ''' or an ID that is not in the view, row 0 is selected and _currentInvoiceID stays -1. For
    ''' example, with rows holding InvoiceIDs 17 and 42 and invoiceIdToFocus = 42, row index 1 is
    ''' selected and _currentInvoiceID is 42. An empty result unbinds the bookings grid instead.
    ''' </summary>
    Private Sub UpdateGrid(ByVal timePeriod As Date, ByVal filter As MandateZusaFilter, Optional ByVal invoiceIdToFocus As Integer = -1)
        _doGridEvents = False

        SetDataSource(timePeriod, filter)
        SetLabels()

        ' Events are re-enabled before the row is selected, and the handler is then also called
        ' explicitly.
        _doGridEvents = True

        If DataGridViewZUSA.RowCount > 0 Then
            Dim selectedRow As Integer = 0

            _currentInvoiceID = invoiceIdToFocus

            If invoiceIdToFocus > -1 Then
                ' The first row whose InvoiceID cell equals the requested ID is taken;
                ' FirstOrDefault yields Nothing when no row matches.
                Dim sr = From currentGridRow In DataGridViewZUSA.Rows Where DirectCast(currentGridRow, DataGridViewRow).Cells("InvoiceID").Value = invoiceIdToFocus Select DirectCast(currentGridRow, DataGridViewRow)
                Dim your_selected_row As DataGridViewRow = sr.FirstOrDefault

                If Not your_selected_row Is Nothing Then
                    selectedRow = your_selected_row.Index
                Else
                    _currentInvoiceID = -1
                End If
            End If

            DataGridViewZUSA.Visible = True
            DataGridViewZUSA.Focus()
            ' The grid scrolls the chosen row to the top and makes its first cell current before
            ' the selection handler loads its bookings.
            DataGridViewZUSA.FirstDisplayedScrollingRowIndex = selectedRow
            DataGridViewZUSA.CurrentCell = DataGridViewZUSA.Rows(selectedRow).Cells(0)
            DataGridviewZUSA_SelectionChanged(Nothing, Nothing)
        Else
            ' With no invoices shown, the bookings grid is unbound and _currentInvoiceID is reset,
            ' so booking actions are blocked.
            DeleteDataSourceBookings()
            ShowControlsBookings()
        End If


    End Sub

    ''' <summary>
    ''' Stores the period in _timePeriod and fetches the filtered view. The grid's DataSource is set
    ''' to Nothing first, which forces a rebind even when the same view object is returned again.
    ''' </summary>
    Private Sub SetDataSource(ByVal timePeriod As Date, ByVal filter As MandateZusaFilter)

        _timePeriod = timePeriod
        _currentZusaView = _mandateZUSA.GetZusaView(timePeriod, filter)

        With DataGridViewZUSA
            .DataSource = Nothing
            .DataSource = _currentZusaView
        End With

    End Sub

    ''' <summary>
    ''' Laden der Buchungsperiode im kombinierten Auswahlfeld. Es wird grundsätzlich das letzte Datum der letzten Periode gewählt
    ''' </summary>
    ''' <remarks>
    ''' <para>Nur Perioden mit Buchungssätzen werden angezeigt</para>
    ''' </remarks>
    Private Sub LoadTimePeriodCombobox()
        ' Date.MaxValue serves as the "not set" marker. ExternalTimePeriod takes precedence over
        ' everything else. Otherwise an existing _timePeriod is kept, and only when that is also
        ' unset is the last row of the period view used. For periods Jan, Feb and Mar with both
        ' values unset, Mar is selected. An empty or missing view leaves the selection and
        ' _timePeriod unchanged.
        With ToolStripComboBoxTimePeriod.ComboBox

            ' The combobox is unbound before the new period view is assigned, and DisplayMember
            ' and ValueMember are set after it.
            .DataSource = Nothing
            Dim timePeriodView As DataView = _mandateZUSA.Parent.TimePeriodView
            .DataSource = timePeriodView
            .DisplayMember = "TimePeriod"
            .ValueMember = "TimePeriodDate"

            If timePeriodView IsNot Nothing AndAlso timePeriodView.Count > 0 Then

                If ExternalTimePeriod <> Date.MaxValue Then ' was needed for specific preselection of a timeperiod in case of calling the class from outside (i.e. clearing window and etc.)
                    _timePeriod = ExternalTimePeriod
                Else
                    If _timePeriod = Date.MaxValue Then
                        _timePeriod = CDate(timePeriodView(timePeriodView.Count - 1).Item("TimePeriodDate"))
                    End If
                End If

                .SelectedValue = _timePeriod
            End If

        End With
    End Sub

    ''' <summary>
    ''' set Label
    ''' </summary>
    Private Sub SetLabels()
        ' With no rows, every summary label and the status button are hidden. Otherwise "all
        ' invoices" counts the whole tabZUSA table while "shown" counts the grid rows, so the two
        ' differ when a filter is active.
        Dim dowork As Boolean = True

        Try
            If DataGridViewZUSA.RowCount = 0 Then
                dowork = False

                Label1.Visible = False
                Label2.Visible = False
                Label3.Visible = False
                Label4.Visible = False
                Label7.Visible = False
                LabelAllInvoices.Visible = False
                LabelControlSumAll.Visible = False
                LabelControlSumOK.Visible = False
                LabelShownInvoices.Visible = False
                ButtonStatus.Visible = False
            End If

            If dowork = True Then
                Dim allInvoicesCount As Integer = _mandateZUSA.Parent.InvoiceDataSet.tabZUSA.Rows.Count
                Dim allShownInvoicesCount As Integer = DataGridViewZUSA.RowCount

                Dim allStatusList As List(Of InvoiceStatus) = (From currentRow In DataGridViewZUSA.Rows Select CType(DirectCast(currentRow, DataGridViewRow).Cells("Status").Value, InvoiceStatus)).ToList

                ' The status list must have one entry per shown row. A mismatch throws, and the
                ' catch below reports it as message 180.
                If allStatusList Is Nothing OrElse allStatusList.Count <> allShownInvoicesCount Then
                    Throw New ApplicationException("Die Anzahl aller angezeigten Rechnungen stimmt nicht mit der Anzahl der gefundenen Status überein.")
                End If

                Dim matchingGreensStatusList As List(Of InvoiceStatus) = (From currentStatus In allStatusList Where currentStatus = InvoiceStatus.No_Errors).ToList
                Dim matchingYellowsStatusList As List(Of InvoiceStatus) = (From currentStatus In allStatusList Where currentStatus = InvoiceStatus.Rated Or currentStatus = InvoiceStatus.Finished).ToList
                Dim matchingRedsStatusList As List(Of InvoiceStatus) = (From currentStatus In allStatusList Where currentStatus = InvoiceStatus.Rating_Required).ToList

                ' Later assignments win, so red (Rating_Required) overrides yellow (Rated or
                ' Finished), which overrides green (No_Errors). Statuses No_Errors and Rated give
                ' a yellow dot. If no row has any of these statuses, the button keeps its previous
                ' image.
                If matchingGreensStatusList IsNot Nothing AndAlso matchingGreensStatusList.Count > 0 Then ButtonStatus.Image = Ixnovia.GUI.Resources.Images16.GreenDot
                If matchingYellowsStatusList IsNot Nothing AndAlso matchingYellowsStatusList.Count > 0 Then ButtonStatus.Image = Ixnovia.GUI.Resources.Images16.YellowDot
                If matchingRedsStatusList IsNot Nothing AndAlso matchingRedsStatusList.Count > 0 Then ButtonStatus.Image = Ixnovia.GUI.Resources.Images16.RedDot


                ' The control sum covers all shown rows; the OK sum covers only No_Errors rows.
                ' Rows of 100 (No_Errors) and 50 (Rated) give 150.00 and 100.00. A cell that CDec
                ' cannot convert throws into the catch.
                Dim allSum As Decimal = (From currentRow In DataGridViewZUSA.Rows Select CDec(DirectCast(currentRow, DataGridViewRow).Cells("TotalInvoiceAmount").Value)).ToList.Sum

                Dim allOKsSum As Decimal = (From currentRow In DataGridViewZUSA.Rows Where CType(DirectCast(currentRow, DataGridViewRow).Cells("Status").Value, Integer) = InvoiceStatus.No_Errors Select CDec(DirectCast(currentRow, DataGridViewRow).Cells("TotalInvoiceAmount").Value)).ToList.Sum

                Label1.Visible = True
                Label2.Visible = True
                Label3.Visible = True
                Label4.Visible = True
                Label7.Visible = True
                LabelAllInvoices.Visible = True
                LabelAllInvoices.Text = allInvoicesCount.ToString
                LabelControlSumAll.Visible = True
                LabelControlSumAll.Text = Format(allSum, "#,###,##0.00")
                LabelControlSumOK.Visible = True
                LabelControlSumOK.Text = Format(allOKsSum, "#,###,##0.00")
                LabelShownInvoices.Visible = True
                LabelShownInvoices.Text = allShownInvoicesCount.ToString
                ButtonStatus.Visible = True
            End If

        Catch ex As Exception
            Converter.Messenger.Message(180).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' ein Mandantenfehler soll akzeptiert werden
    ''' </summary>
    Private Sub AcceptLogicalErrors()
        ' Only acts when at least one row is selected. Each InvoiceID is collected once, even if
        ' several selected rows share it, and the list goes to the model in a single call.
        ' Afterwards the cursor moves one row down unless it is already on the last row, and the
        ' summary labels are recomputed.
        Dim selectedRows As List(Of DataGridViewRow) = GetSelectedDatagridViewRows(DataGridViewZUSA)

        If selectedRows.Any Then
            Try
                Dim invoiceIDList As New List(Of Integer)

                For Each currentRow In selectedRows
                    If Not invoiceIDList.Contains(CInt(currentRow.Cells("InvoiceID").Value)) Then
                        invoiceIDList.Add(CInt(currentRow.Cells("InvoiceID").Value))
                    End If
                Next


                _mandateZUSA.AcceptLogicalErrors(invoiceIDList)

                If DataGridViewZUSA.CurrentRow.Index + 1 < DataGridViewZUSA.RowCount Then
                    DataGridViewZUSA.CurrentCell = DataGridViewZUSA.Rows(DataGridViewZUSA.CurrentRow.Index + 1).Cells(0)
                End If

                SetLabels()
            Catch ex As Exception
                Converter.Messenger.Message(260).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' zeigt die festgelegten spalten an
    ''' </summary>
    Private Sub ShowColumns(ByVal standard As Boolean)
        ' Columns in the first list are always hidden. With standard True, a column stays visible
        ' only if it is in standardViewColumns. While bookings are visible, it must also be in the
        ' shorter list, which drops ImportDate, ExportDate and FibuEntryDate. With standard False,
        ' every column except the first list's is shown. For example, ExportDate is hidden in
        ' bookings mode but shown in ZUSA mode.
        Dim alwaysAvailableColumns As String() = New String() {"InvoiceID", "KeepInView", "Status", "InvoiceTypeIxnoviaID", "CreditorName"}
        Dim standardViewColumns As String() = New String() {"StatusImage", "StatusInfo", "MarkInvoice", "Comment", "CreditorID", "InvoiceNo", "InvoiceDate", "TotalInvoiceAmount", "ImportDate", "ExportDate", "FibuEntryDate"}
        Dim standardViewColumnsWithBookings As String() = New String() {"StatusImage", "StatusInfo", "MarkInvoice", "Comment", "CreditorID", "InvoiceNo", "InvoiceDate", "TotalInvoiceAmount"}

        For Each currentGridColumn As DataGridViewColumn In DataGridViewZUSA.Columns
            Dim columnToHandle As DataGridViewColumn = currentGridColumn
            Dim visible As Boolean = True

            If (From currentColumn In alwaysAvailableColumns Where currentColumn = columnToHandle.Name).ToList IsNot Nothing AndAlso (From currentColumn In alwaysAvailableColumns Where currentColumn = columnToHandle.Name).ToList.Count > 0 Then
                visible = False
            End If

            If visible Then
                If standard Then
                    If (From currentColumn In standardViewColumns Where currentColumn = columnToHandle.Name).ToList Is Nothing OrElse (From currentColumn In standardViewColumns Where currentColumn = columnToHandle.Name).ToList.Count = 0 Then
                        visible = False
                    End If

                    If visible Then
                        If _bookingsVisible AndAlso ((From currentColumn In standardViewColumnsWithBookings Where currentColumn = columnToHandle.Name).ToList Is Nothing OrElse (From currentColumn In standardViewColumnsWithBookings Where currentColumn = columnToHandle.Name).ToList.Count = 0) Then
                            visible = False
                        End If
                    End If


                End If
            End If

            ' Every grid column is assigned a visibility on each call, so columns hidden by an
            ' earlier call become visible again if they now qualify.
            columnToHandle.Visible = visible
        Next

    End Sub


#End Region

#End Region

End Class
