' Windows Forms screen for editing a mandate's booking rules, grouped by invoice format, with all
' data reads and writes going through the MandateBookingRules object passed to the constructor.
' The upper grid lists invoice formats. Selecting a format rebinds the lower grid to that format's
' rules through SetDataSource, then refreshes toolbar state (ShowControls) and per-row validation
' errors (ValidateForm). Both grids are bound only while the form is visible and are unbound when
' it is hidden. The toolbar buttons, Enter, Delete and double-click lead to the create, edit,
' delete, copy, import and export routines, each of which rebinds and reselects rows afterwards.
' The shared flag _doGridEvents mutes the grid event handlers while the code changes the grids
' itself.
#Disable Warning BC42105 ' Funktion legt anhand der Funktionssignatur einen Wert fest, nicht alle Codepfade geben einen Wert zurück
#Disable Warning BC42106 ' Funktion legt anhand der Funktionssignatur einen Wert fest, nicht alle Codepfade geben einen Wert zurück
Friend Class frmMandateBookingRules

    ''' <summary>
    ''' Logic object that supplies the invoice-format view and the rule tables and performs every
    ''' update, delete, copy and validation for this form.
    ''' </summary>
    Private _bookingRules As MandateBookingRules = Nothing
    ''' <summary>
    ''' While False, the SelectionChanged, CellValueChanged and invoice-format RowHeaderMouseClick
    ''' handlers return at once. It is cleared around programmatic rebinding and row selection, so
    ''' those changes do not re-trigger rule loading or IsActive writes.
    ''' </summary>
    Private _doGridEvents As Boolean = False
    ''' <summary>
    ''' Becomes True once the grids have been bound for the first time. From then on, a hidden form
    ''' takes the unbinding path in the Shown/VisibleChanged handler.
    ''' </summary>
    Private _hasShown As Boolean = False
    ''' <summary>
    ''' Starts True so that the first appearance binds the grids. It is set again when the form is
    ''' hidden, so the next appearance rebinds fresh data instead of reusing the old binding.
    ''' </summary>
    Private _hasBeenInvisible As Boolean = True
    ''' <summary>
    ''' Switched on and off together with _doGridEvents when the form is shown and hidden.
    ''' </summary>
    Private _doValidateEvents As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first because every later line works on designer-created
    ''' controls. Only the column layouts are built here. No data is bound until the form becomes
    ''' visible.
    ''' </summary>
    Friend Sub New(ByVal logicObject As MandateBookingRules)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.ToolStripButtonCreateBookingRule.Image = Ixnovia.GUI.Resources.Images32.[New]
        Me.ToolStripButtonEditBookingRule.Image = Ixnovia.GUI.Resources.Images32.Changes
        Me.ToolStripButtonDeleteBookingRule.Image = Ixnovia.GUI.Resources.Images32.Delete
        Me.ToolStripButtonCopyRule.Image = Ixnovia.GUI.Resources.Images32.Copy
        Me.ToolStripButtonImportRules.Image = Ixnovia.GUI.Resources.Images32.ImportB
        Me.ToolStripButtonExportRules.Image = Ixnovia.GUI.Resources.Images32.ExportB
        Me.ToolStripButtonExcelExport.Image = Ixnovia.GUI.Resources.Images32.Excel

        ' Shared grid styling is applied before SetDataBindings sets the grid-specific options and
        ' columns, so those specific settings win where the two overlap.
        FormsStandards.FormatGrid(Me.DataGridViewInvoiceFormats)
        FormsStandards.FormatGrid(Me.DataGridviewBookingRules)

        FormsStandards.SetFormDefaults(Me)

        _bookingRules = logicObject

        ' Each tool strip gets its own renderer instance from the factory.
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Renderer = FormsStandards.CreateToolStripRenderer()
        Me.ToolStripGlobalBookingRulesBookingRules.Renderer = FormsStandards.CreateToolStripRenderer()

        SetDataBindings()

    End Sub

    Private Sub SetDataBindings()

        ' Only column definitions are created here. DataSource stays Nothing until
        ' FrmMandateBookingRules_Shown binds the invoice formats.
        SetInvoiceFormatsDataBinding()
        SetGlobalBookingRulesDataBinding()

    End Sub

    ''' <summary>
    ''' Only the IsActive check box is editable here; every other column is ReadOnly. The column
    ''' Names are looked up by string elsewhere ("IsActive", "InvoiceFormatIxnoviaID",
    ''' "Description", "VoucherNoTrimMode"), so renaming one breaks those lookups.
    ''' </summary>
    Private Sub SetInvoiceFormatsDataBinding()

        With Me.DataGridViewInvoiceFormats
            ' Without this, binding the view would add an automatic column for every field in
            ' addition to the columns defined below.
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' The data source is detached before the columns are cleared, so this method can
            ' rebuild the layout from scratch even if the grid was already bound.
            .DataSource = Nothing
            .Columns.Clear()
            .RowTemplate.MinimumHeight = 25
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Single selection matches the handlers, which treat CurrentRow as the only selected
            ' invoice format.
            .MultiSelect = False
        End With

        Dim dgColumn_IsActive As DataGridViewCheckBoxColumn
        Dim dgColumn_InvoiceFormatIxnoviaID As DataGridViewTextBoxColumn
        Dim dgColumn_Description As DataGridViewTextBoxColumn
        Dim dgColumn_ValidFrom As DataGridViewTextBoxColumn
        Dim dgColumn_MergeBookings As DataGridViewCheckBoxColumn
        Dim dgColumn_VoucherNoTrimMode As DataGridViewTextBoxColumn

        dgColumn_IsActive = New DataGridViewCheckBoxColumn
        With dgColumn_IsActive
            .Name = "IsActive"
            .DataPropertyName = "IsActive"
            ' This column has no ReadOnly setting. It is the one cell the user can toggle, and the
            ' change is saved by the CellValueChanged and RowHeaderMouseClick handlers.
            .HeaderText = "Format" & vbCrLf & "aktiv"
            .FlatStyle = FlatStyle.Flat
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        dgColumn_InvoiceFormatIxnoviaID = New DataGridViewTextBoxColumn
        With dgColumn_InvoiceFormatIxnoviaID
            .Name = "InvoiceFormatIxnoviaID"
            .DataPropertyName = "InvoiceFormatIxnoviaID"
            .HeaderText = "IxnoviaID"
            .Width = 100
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        dgColumn_Description = New DataGridViewTextBoxColumn
        With dgColumn_Description
            .Name = "Description"
            .DataPropertyName = "Description"
            .HeaderText = "Bezeichnung"
            .MinimumWidth = 200
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        dgColumn_ValidFrom = New DataGridViewTextBoxColumn
        With dgColumn_ValidFrom
            .Name = "ValidFrom"
            .DataPropertyName = "ValidFrom"
            .HeaderText = "Gültig ab"
            .Width = 100
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        dgColumn_MergeBookings = New DataGridViewCheckBoxColumn
        With dgColumn_MergeBookings
            .Name = "MergeBookings"
            .DataPropertyName = "MergeBookings"
            .HeaderText = "Buchungen verdichten"
            .FlatStyle = FlatStyle.Flat
            .Width = 100
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        dgColumn_VoucherNoTrimMode = New DataGridViewTextBoxColumn
        With dgColumn_VoucherNoTrimMode
            .Name = "VoucherNoTrimMode"
            .DataPropertyName = "VoucherNoTrimMode"
            .HeaderText = "Belegnummernanpassung"
            .MinimumWidth = 200
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        With Me.DataGridViewInvoiceFormats.Columns
            .Add(dgColumn_IsActive)
            .Add(dgColumn_InvoiceFormatIxnoviaID)
            .Add(dgColumn_Description)
            .Add(dgColumn_ValidFrom)
            .Add(dgColumn_MergeBookings)
            .Add(dgColumn_VoucherNoTrimMode)
        End With

    End Sub

    ''' <summary>
    ''' Builds the rule grid's layout only. Rows arrive later through SetDataSource, and every
    ''' action in this form finds cells by the column Names set here.
    ''' </summary>
    Private Sub SetGlobalBookingRulesDataBinding()

        With Me.DataGridviewBookingRules
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .DataSource = Nothing
            .Columns.Clear()
            ' Together with the wrap mode and DisplayedCells auto-sizing below, rows grow beyond
            ' 35 pixels to fit wrapped rule text, with heights computed only for the rows
            ' currently on screen.
            .RowTemplate.MinimumHeight = 35
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .MultiSelect = False
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Dim dgColumn_IsActive As DataGridViewCheckBoxColumn
        Dim dgColumn_WholeRuleName As DataGridViewTextBoxColumn
        Dim dgColumn_Priority As DataGridViewTextBoxColumn
        Dim dgColumn_WholeRuleText As DataGridViewTextBoxColumn
        Dim dgColumn_ExpenseAccount1 As DataGridViewTextBoxColumn
        Dim dgColumn_ExpenseAccount2 As DataGridViewTextBoxColumn
        Dim dgColumn_BookingKey As DataGridViewTextBoxColumn
        Dim dgColumn_CostCenter As DataGridViewTextBoxColumn
        Dim dgColumn_CostUnit As DataGridViewTextBoxColumn
        Dim dgColumn_BookingText As DataGridViewTextBoxColumn
        Dim dgColumn_EuInfo As DataGridViewTextBoxColumn
        Dim dgColumn_MarkInvoice As DataGridViewCheckBoxColumn
        Dim dgColumn_SkipCostCenterInfo As DataGridViewCheckBoxColumn
        Dim dgColumn_SkipCostUnitInfo As DataGridViewCheckBoxColumn
        Dim dgColumn_Comment As DataGridViewTextBoxColumn
        Dim dgColumn_LastUsedDate As DataGridViewTextBoxColumn
        Dim dgColumn_WholeRuleID As DataGridViewTextBoxColumn

        dgColumn_IsActive = New DataGridViewCheckBoxColumn
        ' IsActive, MarkInvoice, SkipCostCenterInfo and SkipCostUnitInfo are the only rule columns
        ' not marked ReadOnly, so they are the only cells editable directly in the grid.
        With dgColumn_IsActive
            .Name = "IsActive"
            .DataPropertyName = "IsActive"
            .HeaderText = "Regel" & vbCrLf & "aktiv"
            .Width = 60
            .FlatStyle = FlatStyle.Flat
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        dgColumn_WholeRuleName = New DataGridViewTextBoxColumn
        With dgColumn_WholeRuleName
            .Name = "WholeRuleName"
            .DataPropertyName = "WholeRuleName"
            .HeaderText = "Bezeichnung"
            .MinimumWidth = 140
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        dgColumn_Priority = New DataGridViewTextBoxColumn
        With dgColumn_Priority
            .Name = "Priority"
            ' Stored as a number and turned into display text by
            ' DataGridviewBookingRules_CellFormatting.
            .DataPropertyName = "Priority"
            .HeaderText = "Priorität"
            .Width = 60
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        dgColumn_WholeRuleText = New DataGridViewTextBoxColumn
        With dgColumn_WholeRuleText
            .Name = "WholeRuleText"
            .DataPropertyName = "WholeRuleText"
            .HeaderText = "Regeltext"
            .MinimumWidth = 450
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
        End With

        dgColumn_ExpenseAccount1 = New DataGridViewTextBoxColumn
        With dgColumn_ExpenseAccount1
            ' The column is named and bound as ExpenseAccountA, while the next column uses
            ' ExpenseAccount2. The bound table must expose both field names exactly as written.
            .Name = "ExpenseAccountA"
            .DataPropertyName = "ExpenseAccountA"
            .HeaderText = "Gegen" & vbCrLf & "Konto"
            .Width = 50
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        dgColumn_ExpenseAccount2 = New DataGridViewTextBoxColumn
        With dgColumn_ExpenseAccount2
            .Name = "ExpenseAccount2"
            .DataPropertyName = "ExpenseAccount2"
            .HeaderText = "Konto"
            .MinimumWidth = 130
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        dgColumn_BookingKey = New DataGridViewTextBoxColumn
        With dgColumn_BookingKey
            .Name = "BookingKey"
            .DataPropertyName = "BookingKey"
            .HeaderText = "BU-" & vbCrLf & "Schlüssel"
            .Width = 60
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        dgColumn_CostCenter = New DataGridViewTextBoxColumn
        With dgColumn_CostCenter
            .Name = "CostCenter"
            .DataPropertyName = "CostCenter"
            .HeaderText = "KST"
            .MinimumWidth = 30
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        dgColumn_CostUnit = New DataGridViewTextBoxColumn
        With dgColumn_CostUnit
            .Name = "CostUnit"
            .DataPropertyName = "CostUnit"
            .HeaderText = "KTR"
            .MinimumWidth = 30
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        dgColumn_BookingText = New DataGridViewTextBoxColumn
        With dgColumn_BookingText
            .Name = "BookingText"
            .DataPropertyName = "BookingText"
            .HeaderText = "BU-Text"
            .MinimumWidth = 150
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
        End With

        dgColumn_EuInfo = New DataGridViewTextBoxColumn
        With dgColumn_EuInfo
            ' The numeric value is shown as an EuInfoTypes member name by the CellFormatting
            ' handler.
            .Name = "EuInfo"
            .DataPropertyName = "EuInfo"
            .HeaderText = "EU-Info"
            .MinimumWidth = 50
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        dgColumn_MarkInvoice = New DataGridViewCheckBoxColumn
        With dgColumn_MarkInvoice
            .Name = "MarkInvoice"
            .DataPropertyName = "MarkInvoice"
            .HeaderText = "Rechnung" & vbCrLf & "markieren"
            .MinimumWidth = 40
            .FlatStyle = FlatStyle.Flat
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        dgColumn_SkipCostCenterInfo = New DataGridViewCheckBoxColumn
        With dgColumn_SkipCostCenterInfo
            .Name = "SkipCostCenterInfo"
            .DataPropertyName = "SkipCostCenterInfo"
            .HeaderText = "Ohne KST-Info" & vbCrLf & "buchen"
            .MinimumWidth = 50
            .FlatStyle = FlatStyle.Flat
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        dgColumn_SkipCostUnitInfo = New DataGridViewCheckBoxColumn
        With dgColumn_SkipCostUnitInfo
            .Name = "SkipCostUnitInfo"
            .DataPropertyName = "SkipCostUnitInfo"
            .HeaderText = "Ohne KTR-Info" & vbCrLf & "buchen"
            .MinimumWidth = 50
            .FlatStyle = FlatStyle.Flat
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        dgColumn_Comment = New DataGridViewTextBoxColumn
        With dgColumn_Comment
            .Name = "Comment"
            .DataPropertyName = "Comment"
            .HeaderText = "Bemerkung"
            .MinimumWidth = 200
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        dgColumn_LastUsedDate = New DataGridViewTextBoxColumn
        With dgColumn_LastUsedDate
            .Name = "LastUsedDate"
            .DataPropertyName = "LastUsedDate"
            .HeaderText = "Zuletzt verwendet"
            ' The pattern is set on the cell template's style and applies only when the bound
            ' value is a formattable date. Any other value is shown as its plain text.
            .CellTemplate.Style.Format = "dd.MM.yyyy HH:mm:ss"
            .MinimumWidth = 150
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        dgColumn_WholeRuleID = New DataGridViewTextBoxColumn
        With dgColumn_WholeRuleID
            .Name = "WholeRuleID"
            .DataPropertyName = "WholeRuleID"
            .HeaderText = "ID"
            .Width = 50
            .ReadOnly = True
            ' Hidden from the user, but it is the key every action reads: validation, edit,
            ' delete, copy, export, and finding a new or copied row after a rebind.
            .Visible = False
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        With Me.DataGridviewBookingRules.Columns
            .Add(dgColumn_IsActive)
            .Add(dgColumn_WholeRuleName)
            .Add(dgColumn_Priority)
            .Add(dgColumn_WholeRuleText)
            .Add(dgColumn_ExpenseAccount1)
            .Add(dgColumn_ExpenseAccount2)
            .Add(dgColumn_BookingKey)
            .Add(dgColumn_CostCenter)
            .Add(dgColumn_CostUnit)
            .Add(dgColumn_BookingText)
            .Add(dgColumn_EuInfo)
            .Add(dgColumn_MarkInvoice)
            .Add(dgColumn_SkipCostCenterInfo)
            .Add(dgColumn_SkipCostUnitInfo)
            .Add(dgColumn_Comment)
            .Add(dgColumn_LastUsedDate)
            .Add(dgColumn_WholeRuleID)
        End With

    End Sub

    ''' <summary>
    ''' Wired to both Shown and VisibleChanged, so it also runs when the form is hidden and shown
    ''' again. It binds on the first appearance, or on any appearance after being hidden, and
    ''' unbinds whenever the form goes invisible after its first binding.
    ''' </summary>
    Private Sub FrmMandateBookingRules_Shown(sender As Object, e As EventArgs) Handles Me.Shown, Me.VisibleChanged

        ' Entered before the first binding, or whenever the form is visible. The inner
        ' _hasBeenInvisible check stops repeated visible events from rebinding data that is
        ' already bound.
        If (Not _hasShown) OrElse Me.Visible Then
            Try
                If _hasBeenInvisible Then
                    ' The handler is detached during binding, so replacing the DataSource and
                    ' setting CurrentCell cannot load rules halfway through setup. RemoveHandler
                    ' does nothing if the handler was not attached.
                    RemoveHandler Me.DataGridViewInvoiceFormats.SelectionChanged, AddressOf DataGridViewInvoiceFormats_SelectionChanged

                    _doGridEvents = True
                    _doValidateEvents = True
                    _hasShown = True

                    With Me.DataGridViewInvoiceFormats
                        .DataSource = Nothing
                        ' Clearing the DataSource first forces a real rebind even when
                        ' InvoiceFormatsView returns the same view object as before.
                        .DataSource = _bookingRules.InvoiceFormatsView
                    End With

                    '...dataset put into dataview

                    _hasShown = True

                    'to set grid event cell value changed and to make the active changing work
                    If DataGridViewInvoiceFormats.RowCount > 0 Then
                        Me.DataGridViewInvoiceFormats.Visible = True
                        Me.DataGridViewInvoiceFormats.Focus()
                        ' Selects the first format and then calls the selection handler directly,
                        ' with Nothing for both arguments, because the detached handler would not
                        ' fire on its own. This loads that format's rules into the lower grid.
                        Me.DataGridViewInvoiceFormats.CurrentCell = Me.DataGridViewInvoiceFormats.Rows(0).Cells(0)
                        DataGridViewInvoiceFormats_SelectionChanged(Nothing, Nothing)
                    End If
                    ' Runs even when there are no formats. In that case the rule grid has no rows,
                    ' so it is hidden and the "no rules" label is shown.
                    ShowControls()
                    ' The only place the selection handler is attached, because it is not wired
                    ' with Handles. The RemoveHandler above keeps it from being attached twice
                    ' across repeated showings.
                    AddHandler Me.DataGridViewInvoiceFormats.SelectionChanged, AddressOf DataGridViewInvoiceFormats_SelectionChanged

                    _hasBeenInvisible = False
                End If
            Catch ex As Exception
                ' Any binding error is reported with the exception text, and the form stays open.
                Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

        ' Once hidden, both grids are detached and the handlers are muted. _hasBeenInvisible makes
        ' the next appearance reload the data.
        If (Not Me.Visible) AndAlso _hasShown Then
            _hasBeenInvisible = True
            RemoveHandler Me.DataGridViewInvoiceFormats.SelectionChanged, AddressOf DataGridViewInvoiceFormats_SelectionChanged

            _doGridEvents = False
            _doValidateEvents = False

            With Me.DataGridViewInvoiceFormats
                .DataSource = Nothing
            End With
            With Me.DataGridviewBookingRules
                .DataSource = Nothing
            End With

        End If

    End Sub

    Private Sub ToolStripButtonCreateBookingRule_Click(sender As Object, e As EventArgs) Handles ToolStripButtonCreateBookingRule.Click
        NewBookingRule()
    End Sub

    Private Sub ToolStripButtonEditBookingRule_Click(sender As Object, e As EventArgs) Handles ToolStripButtonEditBookingRule.Click
        EditBookingRule()
    End Sub

    Private Sub ToolStripButtonDeleteBookingRule_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteBookingRule.Click
        DeleteBookingRule()
    End Sub

    Private Sub ToolStripButtonCopyRule_Click(sender As Object, e As EventArgs) Handles ToolStripButtonCopyRule.Click
        CopyBookingRule()
    End Sub

    Private Sub ToolStripButtonImportRules_Click(sender As Object, e As EventArgs) Handles ToolStripButtonImportRules.Click
        ImportBookingRules()
    End Sub

    Private Sub ToolStripButtonExportRules_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExportRules.Click
        ExportBookingRules()
    End Sub

    Private Sub ToolStripButtonExcelExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExcelExport.Click

        ' Export runs only when rules are bound and at least one row exists. If not, the click
        ' does nothing.
        If Not Me.DataGridviewBookingRules.DataSource Is Nothing AndAlso Me.DataGridviewBookingRules.Rows.Count > 0 Then
            Try
                Ixnovia.Application.EM3.Universal.DataGridViewToExcel(Me.DataGridviewBookingRules, True)
            Catch ex As Exception
                MsgBox("Das Exportieren der Anzeige nach Excel hat nicht funktioniert." & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    '   Grid Buchungsregeln
    '-----------------------------------------------------------------------------------------------

    Private Sub DataGridviewBookingRules_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridviewBookingRules.CellFormatting

        Dim gridCell As DataGridViewCell = Nothing

        ' Columns other than Priority and EuInfo keep FormattingApplied False, so the grid formats
        ' them as usual.
        e.FormattingApplied = False

        Try
            ' If the row or column index is out of range, the failed lookup leaves gridCell as
            ' Nothing and the cell is left unformatted.
            gridCell = DataGridviewBookingRules.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Catch ex As Exception

        End Try

        If Not gridCell Is Nothing Then
            Select Case gridCell.OwningColumn.Name
                Case "Priority"
                    Try
                        ' For example, 100 displays as "100 - Niedrigste", 199 as "199 - Höchste",
                        ' and 150 as "150". A value that cannot be cast to Integer, such as
                        ' DBNull, lands in the Catch and displays as an empty cell.
                        Dim prio As Integer = CType(e.Value, Integer)
                        If prio = 100 Then
                            e.Value = "100 - Niedrigste"
                        ElseIf prio = 199 Then
                            e.Value = "199 - Höchste"
                        Else
                            e.Value = prio.ToString
                        End If
                        e.FormattingApplied = True
                    Catch ex As Exception
                        e.Value = ""
                        e.FormattingApplied = True
                    End Try
                Case "EuInfo"
                    Try
                        ' The integer is cast to the enum and its member name is shown with
                        ' underscores turned into spaces, so a member named A_B shows as "A B". A
                        ' number that matches no member prints as its digits, because that is what
                        ' Enum.ToString returns.
                        Dim prio As EuInfoTypes = CType(CInt(e.Value), EuInfoTypes)
                        e.Value = prio.ToString.Replace("_", " ")
                        e.FormattingApplied = True
                    Catch ex As Exception
                        e.Value = ""
                        e.FormattingApplied = True
                    End Try

            End Select
        End If

    End Sub

    Private Sub DataGridviewBookingRules_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridviewBookingRules.KeyDown

        e.Handled = False
        ' Enter opens the editor for the current rule, and Delete asks for confirmation and
        ' removes it. Setting Handled tells the grid the key was consumed.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            e.Handled = True
            EditBookingRule()
        End If
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            DeleteBookingRule()
        End If

    End Sub

    Private Sub DataGridviewBookingRules_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridviewBookingRules.MouseDoubleClick
        Dim hti As DataGridView.HitTestInfo = CType(sender, DataGridView).HitTest(e.X, e.Y)
        ' The hit test limits editing to double-clicks on a cell or a row header, so
        ' double-clicking a column header or empty grid space does not open the editor.
        If hti.Type = DataGridViewHitTestType.Cell Or hti.Type = DataGridViewHitTestType.RowHeader Then
            EditBookingRule()
        End If
    End Sub

    Private Sub DataGridviewBookingRules_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridviewBookingRules.RowHeaderMouseClick

        Try
            ' AcceptChanges runs with grid events muted so that any cell events it triggers are
            ' ignored. An exception is swallowed before the flag is set back to True.
            _doGridEvents = False
            DataGridviewBookingRules.AcceptChanges()
            _doGridEvents = True
        Catch ex As Exception

        End Try

    End Sub

    '-----------------------------------------------------------------------------------------------
    '   Grid Rechnungsformate
    '-----------------------------------------------------------------------------------------------

    Private Sub DataGridViewInvoiceFormats_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridViewInvoiceFormats.DataError
        ' Binding and formatting errors in the formats grid are cancelled here instead of being
        ' raised by the grid.
        e.Cancel = True
    End Sub

    Private Sub DataGridViewInvoiceFormats_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewInvoiceFormats.RowHeaderMouseClick

        Try

            ' The change is saved only when events are live, a cell is current, and that cell
            ' holds an uncommitted edit. For example, clicking the row header right after ticking
            ' IsActive, before the cell has lost focus.
            If Not _doGridEvents Then Exit Sub
            If DataGridViewInvoiceFormats.CurrentCell Is Nothing Then Exit Sub
            If Not DataGridViewInvoiceFormats.IsCurrentCellDirty Then Exit Sub

            ' Muting events means any CellValueChanged raised while AcceptChanges commits the edit
            ' returns early, so UpdateIsActive runs only once, from here.
            _doGridEvents = False

            Try
                DataGridViewInvoiceFormats.AcceptChanges()
                ' The new IsActive value is read from the DataRow behind the grid row, so it
                ' reflects the committed edit rather than the cell's display value.
                Dim drTemp As DataRow = CType(Me.DataGridViewInvoiceFormats.CurrentCell.OwningRow.DataBoundItem, System.Data.DataRowView).Row
                If drTemp Is Nothing Then Exit Sub
                ' UpdateIsActive is keyed by the row's "ID" field, not by InvoiceFormatIxnoviaID.
                _bookingRules.UpdateIsActive(CInt(drTemp("ID")), CBool(drTemp("IsActive")))
            Finally
                ' Runs in Finally so that the Exit Sub on a missing row, or an exception, still
                ' turns grid events back on.
                _doGridEvents = True
            End Try

        Catch ex As Exception
            Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub DataGridViewInvoiceFormats_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewInvoiceFormats.CellValueChanged

        If Not _doGridEvents Then Exit Sub

        ' Only IsActive edits are saved. Changes to other columns of the formats grid are ignored
        ' here.
        If Not Me.DataGridViewInvoiceFormats.CurrentCell Is Nothing AndAlso Me.DataGridViewInvoiceFormats.CurrentCell.OwningColumn.Name = "IsActive" Then
            Dim drTemp As DataRow = CType(Me.DataGridViewInvoiceFormats.CurrentCell.OwningRow.DataBoundItem, System.Data.DataRowView).Row
            If Not drTemp Is Nothing Then
                _bookingRules.UpdateIsActive(CInt(drTemp("ID")), CBool(drTemp("IsActive")))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the rules of the newly selected invoice format and shows its description in the tool
    ''' strip label. It is attached by AddHandler in the Shown handler and is also called there
    ''' directly.
    ''' </summary>
    Private Sub DataGridViewInvoiceFormats_SelectionChanged(sender As Object, e As EventArgs)

        Dim testOK As Boolean = True
        Dim dgr As DataGridViewRow = Nothing

        If Not _doGridEvents Then testOK = False

        If testOK Then
            dgr = Me.DataGridViewInvoiceFormats.CurrentRow
            If dgr Is Nothing Then testOK = False
        End If

        If testOK Then
            Try
                ' Muted while the rule grid is rebound, so the rebinding cannot re-enter this
                ' handler or trigger other muted handlers.
                _doGridEvents = False
                Dim tempInvoiceFormatIxnoviaID As Integer = _
                    CInt(dgr.Cells("InvoiceFormatIxnoviaID").Value)
                ' InvoiceFormatIxnoviaID is the key passed to GetBookingRules. UpdateIsActive uses
                ' the row's ID field instead.
                SetDataSource(tempInvoiceFormatIxnoviaID)

                ' The description becomes the label text, and a DBNull description gives an empty
                ' label.
                Dim tempText As String = dgr.Cells("Description").Value.ToString()
                Me.ToolStripLabelDisplayedInvoiceFormat.Text = tempText

                _doGridEvents = True
                ' Toolbar state and row error texts depend on the freshly bound rules, so both are
                ' refreshed after the rebind.
                ShowControls()
                ValidateForm()
            Catch ex As Exception

                Converter.Messenger.Message(48).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

    End Sub

    Private Sub DataGridViewInvoiceFormats_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridViewInvoiceFormats.CellFormatting

        Dim gridCell As DataGridViewCell = Nothing

        ' A column index of -1 is the row header, which has no cell to format here.
        If Not e.ColumnIndex = -1 Then

            Try
                gridCell = Me.DataGridViewInvoiceFormats.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Catch ex As Exception

            End Try

            If Not gridCell Is Nothing Then
                Select Case gridCell.OwningColumn.Name
                    Case "VoucherNoTrimMode"

                        ' A stored 0 displays as "Am Ende abschneiden", and any other value
                        ' displays as "Am Anfang abschneiden".
                        If CInt(e.Value) = 0 Then
                            e.Value = "Am Ende abschneiden"
                        Else
                            e.Value = "Am Anfang abschneiden"
                        End If
                        e.FormattingApplied = True

                End Select

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True when there are no rules, or when ValidateWholeRule accepts every rule. Rejected
    ''' rules get their message text as the row's ErrorText, which the grid shows as an error icon
    ''' in the row header.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        Dim testOK As Boolean = True
        Dim valResult As ValidateResult = Nothing
        Dim dgr As DataGridViewRow = Nothing
        Dim validationSuccessfull As Boolean = True

        'set(s) ersten scheck
        If Me.DataGridviewBookingRules.Rows.Count = 0 Then testOK = False

        'validierung buchungsregeln
        If testOK Then
            Try
                For Each dgr In Me.DataGridviewBookingRules.Rows

                    ' The previous error is cleared first, so a rule that now passes loses its old
                    ' error icon.
                    dgr.ErrorText = ""

                    valResult = _bookingRules.ValidateWholeRule(CInt(dgr.Cells("WholeRuleID").Value))

                    If Not valResult.IsValid Then
                        validationSuccessfull = False

                        ' The message text is built from the validation result's MessageID and
                        ' MsgParams.
                        dgr.ErrorText = Converter.Messenger.Message(valResult.MessageID).Text(valResult.MsgParams)

                        ' One failing rule does not stop the loop, so every row gets its own error
                        ' marker.
                        Continue For
                    End If

                Next

            Catch ex As Exception
                ' An exception stops the remaining checks, and the current value of
                ' validationSuccessfull is returned.
                Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

        Return validationSuccessfull

    End Function

    Private Sub SetDataSource(invoiceFormatIxnoviaID As Integer)

        With Me.DataGridviewBookingRules
            ' Setting the DataSource to Nothing first forces the grid to rebind and rebuild its
            ' rows, even if GetBookingRules returns the same object as before.
            .DataSource = Nothing
            .DataSource = _bookingRules.GetBookingRules(invoiceFormatIxnoviaID)
        End With

    End Sub

    ''' <summary>
    ''' All buttons are first reset to a baseline: create and import always enabled, everything else
    ''' disabled. Then buttons are enabled according to the rule grid's rows. Example: rows but no
    ''' current row gives create, import and export only; rows and a current row enables all six.
    ''' </summary>
    Private Sub ShowControls()

        Me.ToolStripButtonCreateBookingRule.Enabled = True
        Me.ToolStripButtonDeleteBookingRule.Enabled = False
        Me.ToolStripButtonEditBookingRule.Enabled = False
        Me.ToolStripButtonCopyRule.Enabled = False
        Me.ToolStripButtonImportRules.Enabled = True
        Me.ToolStripButtonExportRules.Enabled = False

        Me.LabelNoBookingRules.Visible = True

        ' With no rules, the grid is hidden and the label is shown instead. Export stays disabled,
        ' which matches the row check in ExportBookingRules.
        If DataGridviewBookingRules.RowCount > 0 Then
            Me.LabelNoBookingRules.Visible = False

            Me.DataGridviewBookingRules.Visible = True
            Me.ToolStripButtonExportRules.Enabled = True

            'Row is there
            If Not Me.DataGridviewBookingRules.CurrentRow Is Nothing Then
                Me.ToolStripButtonCreateBookingRule.Enabled = True
                Me.ToolStripButtonDeleteBookingRule.Enabled = True
                Me.ToolStripButtonEditBookingRule.Enabled = True
                Me.ToolStripButtonCopyRule.Enabled = True
                ' Leaving early skips the Else branch. The label was already hidden above.
                Exit Sub
            End If

        Else
            Me.LabelNoBookingRules.Visible = True
            Me.DataGridviewBookingRules.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' New rules are always created for the invoice format selected in the upper grid.
    ''' </summary>
    Private Sub NewBookingRule()

        Dim testOK As Boolean = True
        Dim amw As dlgMandateBookingRule = Nothing
        Dim invoiceFormatIxnoviaID As Integer = -1

        'set(s) ersten scheck
        If Me.DataGridViewInvoiceFormats.CurrentRow Is Nothing Then
            testOK = False
            ' With no format selected, a message is shown and nothing else happens.
            Converter.Messenger.Message(86).Show()
        End If

        'Neues Buchungsregel
        If testOK Then
            Try

                invoiceFormatIxnoviaID = CInt(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
                'create new one
                amw = New dlgMandateBookingRule(_bookingRules, -1, invoiceFormatIxnoviaID)
                ' The dialog is constructed with a rule ID of -1, which is the call used to create
                ' a new rule rather than edit one. The grid is reloaded only when the dialog
                ' returns OK.
                If amw.ShowDialog = DialogResult.OK Then

                    ' The grid is rebound so the new rule appears, and then the row matching the
                    ' dialog's NewRuleID is found and selected.
                    SetDataSource(invoiceFormatIxnoviaID)
                    ' Scans every grid row and keeps the indices whose hidden WholeRuleID equals
                    ' the new ID. Only the first match is used.
                    Dim indexList As List(Of Integer) =
                            (
                                From dgr1 As DataGridViewRow In Me.DataGridviewBookingRules.Rows.Cast(Of Object)()
                                Where CType(dgr1.Cells("WholeRuleID").Value, Integer) = amw.NewRuleID
                                Select dgr1.Index
                            ).ToList()

                    If indexList IsNot Nothing AndAlso indexList.Count > 0 Then
                        Me.DataGridviewBookingRules.Focus()
                        Me.DataGridviewBookingRules.CurrentCell = Me.DataGridviewBookingRules.Rows(indexList(0)).Cells(0)
                    End If
                    ShowControls()
                    ValidateForm()

                End If
                ' Close and Dispose run on both OK and Cancel. They are skipped only if an
                ' exception is thrown first.
                amw.Close()
                amw.Dispose()

            Catch ex As Exception
                Converter.Messenger.Message(66).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Edits the rule in the current row of the rule grid. It is reached from the toolbar, Enter, a
    ''' double-click, and CopyBookingRule after it selects the copy.
    ''' </summary>
    Private Sub EditBookingRule()

        Dim testOK As Boolean = True
        Dim editedRuleID As Integer = -1
        Dim invoiceFormatIxnoviaID As Integer = -1
        Dim currentGridRowIndex As Integer = -1
        Dim dlg As dlgMandateBookingRule = Nothing
        Dim dlResult As DialogResult = Nothing

        'set(s) ersten scheck
        If Me.DataGridViewInvoiceFormats.CurrentRow Is Nothing Then testOK = False
        If Me.DataGridviewBookingRules.CurrentRow Is Nothing Then testOK = False

        'Buchungsregel
        If testOK Then
            Try

                ' The row index is remembered so the same row can be selected again if the dialog
                ' is cancelled.
                currentGridRowIndex = Me.DataGridviewBookingRules.CurrentRow.Index
                invoiceFormatIxnoviaID = CInt(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
                editedRuleID = CInt(Me.DataGridviewBookingRules.CurrentRow.Cells("WholeRuleID").Value)
                ' Passing the existing WholeRuleID, rather than -1, opens the dialog in edit mode
                ' for that rule.
                dlg = New dlgMandateBookingRule(_bookingRules, editedRuleID, invoiceFormatIxnoviaID)
                dlResult = dlg.ShowDialog

                dlg.Close()
                dlg.Dispose()

                ' The grid is repainted, not rebound, so the edited values must already be in the
                ' bound data when the dialog closes.
                Me.DataGridviewBookingRules.Refresh()
                ShowControls()
                ValidateForm()

                If dlResult = DialogResult.OK Then

                    'if current rule is not in grid
                    If Me.DataGridviewBookingRules.RowCount > 0 Then
                        ' After OK, the grid looks for the row whose WholeRuleID equals the
                        ' dialog's NewRuleID and selects it. If no row matches, the selection is
                        ' left unchanged.
                        Dim indexList As List(Of Integer) =
                                 (
                                     From dgr1 As DataGridViewRow In Me.DataGridviewBookingRules.Rows.Cast(Of Object)()
                                     Where CType(dgr1.Cells("WholeRuleID").Value, Integer) = dlg.NewRuleID
                                     Select dgr1.Index
                                 ).ToList()

                        If indexList IsNot Nothing AndAlso indexList.Count > 0 Then
                            Me.DataGridviewBookingRules.Visible = True
                            Me.DataGridviewBookingRules.Focus()
                            Me.DataGridviewBookingRules.CurrentCell = Me.DataGridviewBookingRules.Rows(indexList(0)).Cells(0)
                        End If
                    End If

                Else
                    If Me.DataGridviewBookingRules.RowCount > 0 Then
                        Me.DataGridviewBookingRules.Visible = True
                        Me.DataGridviewBookingRules.Focus()
                        ' After a cancel, the previously current row is selected again by its
                        ' saved index.
                        Me.DataGridviewBookingRules.CurrentCell = Me.DataGridviewBookingRules.Rows(currentGridRowIndex).Cells(0)
                    End If

                End If

            Catch ex As Exception
                Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Deletes the rule in the current row only after the user confirms. The rule's name is passed
    ''' to the confirmation message, and only a Yes answer goes ahead.
    ''' </summary>
    Private Sub DeleteBookingRule()

        Dim testOK As Boolean = True
        Dim invoiceFormatIxnoviaID As Integer = -1

        'set(s) ersten scheck
        If Me.DataGridViewInvoiceFormats.CurrentRow Is Nothing Then testOK = False
        If Me.DataGridviewBookingRules.CurrentRow Is Nothing Then testOK = False

        'Löschausführen
        If testOK Then
            If Not Converter.Messenger.Message(68).Show(Me.DataGridviewBookingRules.CurrentRow.Cells("WholeRuleName").Value.ToString) = MsgBoxResult.Yes Then testOK = False
        End If

        'Buchungsregel
        If testOK Then
            Try
                invoiceFormatIxnoviaID = CInt(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
                ' The delete is keyed by the hidden WholeRuleID of the current row.
                _bookingRules.DeleteWholeRule(CInt(Me.DataGridviewBookingRules.CurrentRow.Cells("WholeRuleID").Value))
                ' Grid events are muted while the reduced rule list is rebound. Afterwards the
                ' first remaining rule, if any, becomes current.
                _doGridEvents = False

                SetDataSource(invoiceFormatIxnoviaID)

                _doGridEvents = True
                If Me.DataGridviewBookingRules.Rows.Count > 0 Then
                    Me.DataGridviewBookingRules.CurrentCell = Me.DataGridviewBookingRules.Rows(0).Cells(0)
                End If
                ShowControls()

            Catch ex As Exception
                Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Copies the current rule and opens the editor on the copy straight away. The grid is
    ''' rebound to the format's rules, so the copied row is found (Refresh alone does not show it on Mono).
    ''' </summary>
    Private Sub CopyBookingRule()

        Dim testOK As Boolean = True
        Dim invoiceFormatIxnoviaID As Integer = -1

        'set(s) ersten scheck
        If Me.DataGridViewInvoiceFormats.CurrentRow Is Nothing Then testOK = False
        If Me.DataGridviewBookingRules.CurrentRow Is Nothing Then testOK = False

        'Buchungsregel
        If testOK Then
            Try
                invoiceFormatIxnoviaID = CInt(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
                ' CopyWholeRule returns the ID of the new copy. That ID is used to find the copy's
                ' row after the rebind.
                Dim copiedRuleID As Integer = _bookingRules.CopyWholeRule(CInt(Me.DataGridviewBookingRules.CurrentRow.Cells("WholeRuleID").Value))
                SetDataSource(invoiceFormatIxnoviaID)
                ShowControls()
                Dim indexList As List(Of Integer) =
                        (
                            From dgr1 As DataGridViewRow In Me.DataGridviewBookingRules.Rows.Cast(Of Object)()
                            Where CType(dgr1.Cells("WholeRuleID").Value, Integer) = copiedRuleID
                            Select dgr1.Index
                        ).ToList()

                If indexList IsNot Nothing AndAlso indexList.Count > 0 Then
                    Me.DataGridviewBookingRules.Focus()
                    ' The grid scrolls so the copy is the first visible row, before it becomes
                    ' current.
                    Me.DataGridviewBookingRules.FirstDisplayedScrollingRowIndex = indexList(0)
                    Me.DataGridviewBookingRules.CurrentCell = Me.DataGridviewBookingRules.Rows(indexList(0)).Cells(0)
                    ' EditBookingRule works on CurrentRow, so the editor opens on the copy. If the
                    ' copy is not found in the grid, no editor opens.
                    EditBookingRule()
                End If

            Catch ex As Exception
                Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Imports rules from a JSON file, but only those whose InvoiceFormatIxnoviaID matches the
    ''' selected format. Other entries in the file are skipped, and only the imported rules are
    ''' counted in the message.
    ''' </summary>
    Private Sub ImportBookingRules()

        If Not Me.DataGridViewInvoiceFormats.CurrentRow Is Nothing Then
            Try
                Dim invoiceFormatIxnoviaID As Integer = CInt(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
                Dim invoiceFormatText As String = CStr(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("Description").Value)
                Dim counter As Integer = 0
                ' The filter lists JSON files first and all files second.
                Dim dlOpen As New OpenFileDialog With {.Filter = "JSON-Dateien (*.json)|*.json|Alle Dateien|*.*"}

                If dlOpen.ShowDialog() = DialogResult.OK Then
                    ' The rule grid is detached while rows are added to the session data set, and
                    ' rebound in the Finally block.
                    Me.DataGridviewBookingRules.DataSource = Nothing

                    Try
                        ' If the file cannot be loaded, the Finally block still rebinds the grid,
                        ' and the outer Catch reports the error. The count message is then
                        ' skipped.
                        Dim rules As List(Of RuleData) = RuleExportImport.LoadRules(dlOpen.FileName)

                        For Each rd As RuleData In rules
                            If rd.InvoiceFormatIxnoviaID = invoiceFormatIxnoviaID Then
                                ' Each matching entry becomes a new rule in SessionDataSet, and
                                ' its new WholeRuleID is returned.
                                Dim newRuleID As Integer = RuleExportImport.MandateBookingRuleFromRuleData(Me._bookingRules.SessionDataSet, rd)
                                ' The readable rule text is generated for the new rule and stored
                                ' on its row in tabMandateBookingRules. AcceptChanges then marks
                                ' that row as unchanged.
                                Dim wholeRuleText As String = Me._bookingRules.WholeRuleText(newRuleID, True).UserText
                                With Me._bookingRules.SessionDataSet.tabMandateBookingRules.FindByWholeRuleID(newRuleID)
                                    .WholeRuleText = wholeRuleText
                                    .AcceptChanges()
                                End With

                                ' For example, a file with 5 entries, 3 of them for the selected
                                ' format, adds 3 rules and reports 3.
                                counter += 1
                            End If
                        Next
                    Finally
                        ' Runs whether the import succeeded or not, so the grid, toolbar state and
                        ' validation markers always reflect what was actually added.
                        SetDataSource(invoiceFormatIxnoviaID)

                        ShowControls()
                        ValidateForm()
                    End Try

                    Converter.Messenger.Message(309).Show(counter.ToString(), invoiceFormatText)
                End If

            Catch ex As Exception
                Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes the rules of the selected invoice format to a JSON file that ImportBookingRules can
    ''' read back.
    ''' </summary>
    Private Sub ExportBookingRules()

        ' Nothing happens when the rule grid is empty. ShowControls also keeps the export button
        ' disabled in that case.
        If Not Me.DataGridviewBookingRules.Rows.Count = 0 Then
            Try
                Dim dlSave As New SaveFileDialog With {.Filter = "JSON-Dateien (*.json)|*.json|Alle Dateien|*.*"}
                If dlSave.ShowDialog() = DialogResult.OK Then
                    Dim invoiceFormatText As String = CStr(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("Description").Value)
                    Dim counter As Integer = 0
                    Dim path As String = dlSave.FileName
                    Dim list As New List(Of RuleData)

                    ' Rules are exported in the grid's current row order, one entry per visible
                    ' grid row. Each entry is built from SessionDataSet by its WholeRuleID.
                    For Each row As DataGridViewRow In Me.DataGridviewBookingRules.Rows
                        Dim wholeRuleID As Integer = CType(row.Cells("WholeRuleID").Value, Integer)
                        list.Add(RuleExportImport.MandateBookingRuleToRuleData(Me._bookingRules.SessionDataSet, wholeRuleID))
                        counter += 1
                    Next

                    ' The counted number of exported rules and the format's description are shown
                    ' after the file is saved.
                    RuleExportImport.SaveRules(path, list)
                    Converter.Messenger.Message(308).Show(counter.ToString(), invoiceFormatText)
                End If

            Catch ex As Exception
                Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub

End Class
#Enable Warning BC42106 ' Funktion legt anhand der Funktionssignatur einen Wert fest, nicht alle Codepfade geben einen Wert zurück
#Enable Warning BC42105 ' Funktion legt anhand der Funktionssignatur einen Wert fest, nicht alle Codepfade geben einen Wert zurück
