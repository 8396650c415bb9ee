''' <summary>
''' Shows a read-only grid of export log entries, fetched from the ExportLogLogic object passed to
''' the constructor, with a toolbar button that copies the grid to Excel. The constructor applies
''' shared form defaults and then builds the grid's columns once. Data is loaded only when the form
''' becomes visible and is released when it is hidden, so reopening the form fetches fresh entries.
''' Three flags coordinate this: _hasShown, _hasBeenInvisible, and the event-enable flags
''' _doGridEvents and _doValidateEvents, which are switched on with the load and off with the
''' release.
''' </summary>
Public Class frmExportLog
    ''' <summary>
    ''' Supplies the grid's rows through ExportsView. It is set only in the constructor and is read
    ''' on every load.
    ''' </summary>
    Private ReadOnly _logicObject As ExportLogLogic = Nothing
    Private _doGridEvents As Boolean = False
    ''' <summary>
    ''' Stays False until the first load. Until then, the visibility handler loads even if Visible
    ''' is not yet reported.
    ''' </summary>
    Private _hasShown As Boolean = False
    ''' <summary>
    ''' Starts True so the first showing loads data. It is reset to True on each hide, so the next
    ''' showing reloads instead of reusing a stale binding.
    ''' </summary>
    Private _hasBeenInvisible As Boolean = True
    Private _doValidateEvents As Boolean = False

#Region "Initialization"
    Friend Sub New(ByVal logicObject As ExportLogLogic)
        InitializeComponent()

        ' Controls created by InitializeComponent exist only after that call, so this and every
        ' later control access must follow it.
        ToolStripButtonExcelExport.Image = Ixnovia.GUI.Resources.Images32.Excel

        FormsStandards.FormatGrid(DataGridViewExportLog)
        FormsStandards.SetFormDefaults(Me)

        _logicObject = logicObject

        ToolStripExportLog.Renderer = FormsStandards.CreateToolStripRenderer
        ' Runs after the shared grid formatting. Where both set the same grid property, the values
        ' set here are the ones left in place.
        FormatGrid()
    End Sub

    Private Sub FormatGrid()
        With Me.DataGridViewExportLog
            ' With auto-generation off, only the columns added below appear. Each binds by
            ' DataPropertyName to a same-named property of the items returned by ExportsView.
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' Unbinding and clearing first leaves exactly the columns below, even if columns were
            ' added earlier.
            .DataSource = Nothing
            .Columns.Clear()
            ' Leaves room for the two- and three-line headers built with vbCrLf; count columns are
            ' right-aligned and text columns left-aligned.
            .RowTemplate.MinimumHeight = 35
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            Dim col As DataGridViewTextBoxColumn

            col = New DataGridViewTextBoxColumn
            col.Name = "LogDate"
            col.DataPropertyName = "LogDate"
            col.HeaderText = "Exportdatum"
            col.ReadOnly = True
            col.Width = 150
            With col
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                ' The "G" format shows both date and time, for example 31.01.2024 14:05:00 under a
                ' German culture.
                .DefaultCellStyle.Format = "G"
            End With
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "InvoicingPeriod"
            col.DataPropertyName = "InvoicingPeriod"
            col.HeaderText = "Abrechnungs-" & vbCrLf & "zeitraum"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "CustomerNo"
            col.DataPropertyName = "CustomerNo"
            col.HeaderText = "Kundennr."
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "LogUser"
            col.DataPropertyName = "LogUser"
            col.HeaderText = "Benutzer"
            col.ReadOnly = True
            col.Width = 200
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "LogComputer"
            col.DataPropertyName = "LogComputer"
            col.HeaderText = "Arbeitsplatz"
            col.ReadOnly = True
            col.Width = 200
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "ExportedInvoices"
            col.DataPropertyName = "ExportedInvoices"
            col.HeaderText = "Exportierte" & vbCrLf & "Rechnungen"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "ExportedBookings"
            col.DataPropertyName = "ExportedBookings"
            col.HeaderText = "Exportierte" & vbCrLf & "Buchungen"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "ExportedMergedBookings"
            col.DataPropertyName = "ExportedMergedBookings"
            col.HeaderText = "Verdichtete" & vbCrLf & "Buchungen"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "PayableInvoices"
            col.DataPropertyName = "PayableInvoices"
            col.HeaderText = "Abgerechnete" & vbCrLf & "Rechnungen"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "PayableBookings"
            col.DataPropertyName = "PayableBookings"
            col.HeaderText = "Abgerechnete" & vbCrLf & "Buchungen"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "PayableStores"
            col.DataPropertyName = "PayableStores"
            col.HeaderText = "Abgerechnete" & vbCrLf & "Filialen"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "PayableInvoicesInPeriod"
            col.DataPropertyName = "PayableInvoicesInPeriod"
            col.HeaderText = "Abgerechnete" & vbCrLf & "Rechnungen" & vbCrLf & "(aufgelaufen)"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "PayableBookingsInPeriod"
            col.DataPropertyName = "PayableBookingsInPeriod"
            col.HeaderText = "Abgerechnete" & vbCrLf & "Buchungen" & vbCrLf & "(aufgelaufen)"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridViewExportLog.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.Name = "PayableStoresInPeriod"
            col.DataPropertyName = "PayableStoresInPeriod"
            col.HeaderText = "Abgerechnete" & vbCrLf & "Filialen" & vbCrLf & "(aufgelaufen)"
            col.ReadOnly = True
            col.Width = 100
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridViewExportLog.Columns.Add(col)
        End With
    End Sub
#End Region 'Initialization

#Region "Formhandling"
    ''' <summary>
    ''' Both events are handled because VisibleChanged also fires on every Hide and re-Show, while
    ''' Shown fires only once. On first display, the first event loads and clears _hasBeenInvisible,
    ''' so the second event skips the reload. On Hide, Visible is False and _hasShown is True, so
    ''' only the release block runs. A later Show then finds _hasBeenInvisible True and loads again.
    ''' </summary>
    Private Sub FrmIExportLog_Shown(sender As Object, e As EventArgs) Handles Me.Shown, Me.VisibleChanged
        If Not _hasShown OrElse Me.Visible Then
            Try
                If _hasBeenInvisible Then
                    _hasBeenInvisible = False
                    _doGridEvents = True
                    _doValidateEvents = True
                    _hasShown = True
                    SetDataSource()
                    ' The guard is needed because Rows(0) would throw on an empty result. In that
                    ' case, no cell is selected.
                    If Me.DataGridViewExportLog.RowCount > 0 Then
                        Me.DataGridViewExportLog.Visible = True
                        Me.DataGridViewExportLog.Focus()
                        ' With FullRowSelect, setting the first cell selects and highlights the
                        ' whole first row.
                        Me.DataGridViewExportLog.CurrentCell = Me.DataGridViewExportLog.Rows(0).Cells(0)
                    End If
                    ShowControls()
                End If
            Catch ex As Exception
                ' Load failures are shown to the user with message and stack trace instead of
                ' escaping the event handler.
                Converter.Messenger.Message(167).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

        If Not Me.Visible AndAlso _hasShown Then
            _hasBeenInvisible = True
            _doGridEvents = False
            _doValidateEvents = False
            ' Dropping the binding releases the loaded list while hidden. It also makes the Excel
            ' button do nothing until the next load.
            Me.DataGridViewExportLog.DataSource = Nothing
        End If
    End Sub
#End Region 'Formhandling

#Region "Excel"
    Private Sub ToolStripButtonExcelExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExcelExport.Click
        ' The button only exports when data is bound and non-empty, so a hidden or empty grid is
        ' never exported.
        If Me.DataGridViewExportLog.DataSource IsNot Nothing AndAlso Me.DataGridViewExportLog.Rows.Count > 0 Then
            Try
                Universal.DataGridViewToExcel(Me.DataGridViewExportLog, True)
            Catch ex As Exception
                ' Export errors are reported in a message box, and the form stays usable.
                MsgBox("Das Exportieren der Anzeige nach Excel hat nicht funktioniert." & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If
    End Sub
#End Region 'Excel

#Region "Controls"
    Private Sub ShowControls()
    End Sub

    Private Sub SetDataSource()
        With DataGridViewExportLog
            ' Clearing first forces the grid to rebind even if ExportsView returns the same list
            ' object. Assigning an identical reference alone would not refresh the rows.
            .DataSource = Nothing
            .DataSource = _logicObject.ExportsView()
        End With
    End Sub

#End Region 'Controls

End Class
