''' <summary>
''' Maintains the global booking rules of each invoice format in two linked grids: a master grid of
''' invoice formats and a detail grid holding the rules of the selected format. All data comes from
''' the GlobalBookingRules object passed to the constructor; the grid columns are built at
''' construction, but both grids are bound only when the form becomes visible and are unbound again
''' when it is hidden. Selecting a format reloads the detail grid through SetDataSource, after which
''' ShowControls enables the toolbar buttons to match the grid state and ValidateForm marks invalid
''' rules with row error text. Create, edit, copy and delete either open a dialog or call the logic
''' object, and then rebind the detail grid; import and export move a format's rules to and from
''' files chosen through JSON file dialogs, using RuleExportImport. The _doGridEvents flag lets the
''' format selection handler ignore selection changes that the form causes itself.
''' </summary>
Friend Class frmGlobalbookingRules

#Region " declarations "

    ''' <summary>
    ''' Logic object supplied by the caller. Every load, validation, delete, copy and dataset lookup
    ''' in this form goes through it, and the form never replaces it.
    ''' </summary>
    Private _bookingRules As GlobalBookingRules = Nothing
    ''' <summary>
    ''' Only DataGridViewInvoiceFormats_SelectionChanged reads this flag. Code that rebinds or
    ''' accepts grid changes sets it to False first, so that the selection changes this causes do
    ''' not trigger a nested reload, and sets it back to True afterwards.
    ''' </summary>
    Private _doGridEvents As Boolean = False
    ''' <summary>
    ''' Stays False until the form is first displayed. The Shown/VisibleChanged handler uses it to
    ''' tell the first display apart from later hide and show cycles.
    ''' </summary>
    Private _hasShown As Boolean = False
    ''' <summary>
    ''' True when the grids are unbound, which is the case before the first display and after every
    ''' hide. Only in that state does the visibility handler bind the data and attach the selection
    ''' handler, so this work runs once per visible period.
    ''' </summary>
    Private _hasBeenInvisible As Boolean = True
    Private _doValidateEvents As Boolean = False

#End Region

#Region "construction "

    ''' <summary>
    ''' Only builds and styles the grid columns and toolbar. No data is bound here, and both
    ''' DataSource properties stay Nothing until the form becomes visible.
    ''' </summary>
    Friend Sub New(ByVal logicObject As GlobalBookingRules)
        ' This call is required by the designer.
        InitializeComponent()

        ToolStripButtonEditInvoiceFormat.Image = Ixnovia.GUI.Resources.Images32.Changes
        ToolStripButtonCreateBookingRule.Image = Ixnovia.GUI.Resources.Images32.[New]
        ToolStripButtonEditBookingRule.Image = Ixnovia.GUI.Resources.Images32.Changes
        ToolStripButtonDeleteBookingRule.Image = Ixnovia.GUI.Resources.Images32.Delete
        ToolStripButtonCopyRule.Image = Ixnovia.GUI.Resources.Images32.Copy
        ToolStripButtonImportRules.Image = Ixnovia.GUI.Resources.Images32.ImportB
        ToolStripButtonExportRules.Image = Ixnovia.GUI.Resources.Images32.ExportB
        ToolStripButtonExcelExport.Image = Ixnovia.GUI.Resources.Images32.Excel
        ' The shared grid and form defaults are applied before the column setup below. This means
        ' the settings made in SetDataBindings take precedence wherever they overlap with those
        ' defaults.
        FormsStandards.FormatGrid(DataGridViewInvoiceFormats)
        FormsStandards.FormatGrid(DataGridviewBookingRules)
        FormsStandards.SetFormDefaults(Me)
        ' The logic object is stored here and is first read by the visibility handler, so the
        ' constructor itself never needs it.
        _bookingRules = logicObject
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Renderer = FormsStandards.CreateToolStripRenderer()
        Me.ToolStripGlobalBookingRulesBookingRules.Renderer = FormsStandards.CreateToolStripRenderer()

        ' Clears and rebuilds the columns of both grids. Because AutoGenerateColumns is turned
        ' off, only the columns defined there are ever shown.
        SetDataBindings()
    End Sub

#End Region

#Region "data binding "

    ''' <summary>
    ''' Sets up the invoice format columns first and the booking rule columns second. Neither call
    ''' depends on the other.
    ''' </summary>
    Private Sub SetDataBindings()
        Me.SetInvoiceFormatsDataBinding()
        Me.SetGlobalBookingRulesDataBinding()
    End Sub

    ''' <summary>
    ''' Columns are built by hand. DataPropertyName must match the view's property names. The column
    ''' Names are used elsewhere: "InvoiceFormatIxnoviaID", "Description" and "ID" are read by cell
    ''' name, and "VoucherNoTrimMode" is matched in CellFormatting. Renaming a column breaks those
    ''' lookups.
    ''' </summary>
    Private Sub SetInvoiceFormatsDataBinding()
        With Me.DataGridViewInvoiceFormats
            ' With generated columns turned off, the bound view's properties appear only through
            ' the hand-built columns below. A property that has no column here is not displayed.
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .DataSource = Nothing
            ' Removes every existing column, including any added in the designer, so calling this
            ' method again does not produce duplicate columns.
            .Columns.Clear()
            .RowTemplate.MinimumHeight = 25
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' With full-row selection and a single selected row, CurrentRow always identifies the
            ' one format that every other method in this form works on.
            .MultiSelect = False
            ' This column is not ReadOnly, so the user can toggle it directly in the grid.
            ' MergeBookings further down is ReadOnly and can only be changed through
            ' EditInvoiceFormat.
            Dim gcIsActive As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
            With gcIsActive
                .Name = "IsActive"
                .DataPropertyName = "IsActive"
                .HeaderText = "Format" & ControlChars.CrLf & "aktiv"
                .FlatStyle = FlatStyle.Flat
                .SortMode = DataGridViewColumnSortMode.Automatic
            End With
            Dim gcInvoiceFormatIxnoviaID As New DataGridViewTextBoxColumn
            With gcInvoiceFormatIxnoviaID
                .Name = "InvoiceFormatIxnoviaID"
                .DataPropertyName = "InvoiceFormatIxnoviaID"
                .HeaderText = "IxnoviaID"
                .Width = 100
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            Dim gcDescription As New DataGridViewTextBoxColumn
            With gcDescription
                .Name = "Description"
                .DataPropertyName = "Description"
                .HeaderText = "Bezeichnung"
                .MinimumWidth = 200
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            Dim gcValidFrom As New DataGridViewTextBoxColumn
            With gcValidFrom
                .Name = "ValidFrom"
                .DataPropertyName = "ValidFrom"
                .HeaderText = "Gültig ab"
                .Width = 100
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            Dim gcMergeBookings As New DataGridViewCheckBoxColumn
            With gcMergeBookings
                .Name = "MergeBookings"
                .DataPropertyName = "MergeBookings"
                .HeaderText = "Buchungen verdichten"
                .FlatStyle = FlatStyle.Flat
                .Width = 100
                .ReadOnly = True
                .SortMode = DataGridViewColumnSortMode.Automatic
            End With
            ' Holds an integer mode. DataGridViewInvoiceFormats_CellFormatting shows it as text: 0
            ' means cut at the end, and any other value means cut at the start.
            Dim gcVoucherNoTrimMode As New DataGridViewTextBoxColumn
            With gcVoucherNoTrimMode
                .Name = "VoucherNoTrimMode"
                .DataPropertyName = "VoucherNoTrimMode"
                .HeaderText = "Belegnummernanpassung"
                .MinimumWidth = 200
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            ' Hidden, but EditInvoiceFormat uses it to find the tabInvoiceFormats row.
            ' InvoiceFormatIxnoviaID is used everywhere else.
            Dim gcID As New DataGridViewTextBoxColumn
            With gcID
                .Name = "ID"
                .DataPropertyName = "ID"
                .HeaderText = "ID"
                .Width = 100
                .ReadOnly = True
                .Visible = False
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns
                .Add(gcIsActive)
                .Add(gcInvoiceFormatIxnoviaID)
                .Add(gcDescription)
                .Add(gcValidFrom)
                .Add(gcMergeBookings)
                .Add(gcVoucherNoTrimMode)
                .Add(gcID)
            End With
        End With
    End Sub

    ''' <summary>
    ''' Builds the rule columns. The hidden "WholeRuleID" column is read by validation, edit,
    ''' delete, copy and export. "WholeRuleName" supplies the name in the delete confirmation, and
    ''' "Priority" and "EuInfo" are matched by name in CellFormatting.
    ''' </summary>
    Private Sub SetGlobalBookingRulesDataBinding()
        With Me.DataGridviewBookingRules
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .DataSource = Nothing
            .Columns.Clear()
            .RowTemplate.MinimumHeight = 35
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Together with cell wrapping, this lets each displayed row grow to fit its wrapped
            ' rule text and booking text, with MinimumHeight 35 as the lower limit.
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .MultiSelect = False
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' IsActive, MarkInvoice, SkipCostCenterInfo and SkipCostUnitInfo are the only checkbox
            ' columns here that are not ReadOnly, so these four flags can be toggled in the grid.
            ' Every text column is ReadOnly.
            Dim gcIsActive As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
            With gcIsActive
                .Name = "IsActive"
                .DataPropertyName = "IsActive"
                .HeaderText = "Regel" & ControlChars.CrLf & "aktiv"
                .Width = 60
                .FlatStyle = FlatStyle.Flat
                .SortMode = DataGridViewColumnSortMode.Automatic
            End With
            Dim gcWholeRuleName As New DataGridViewTextBoxColumn
            With gcWholeRuleName
                .Name = "WholeRuleName"
                .DataPropertyName = "WholeRuleName"
                .HeaderText = "Bezeichnung"
                .MinimumWidth = 140
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            Dim gcPriority As New DataGridViewTextBoxColumn
            With gcPriority
                .Name = "Priority"
                .DataPropertyName = "Priority"
                .HeaderText = "Priorität"
                .Width = 60
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            Dim gcWholeRuleText As New DataGridViewTextBoxColumn
            With gcWholeRuleText
                .Name = "WholeRuleText"
                .DataPropertyName = "WholeRuleText"
                .HeaderText = "Regeltext"
                .MinimumWidth = 450
                .ReadOnly = True
                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleLeft
                    .WrapMode = DataGridViewTriState.True
                End With
            End With
            Dim gcExpenseAccountA As New DataGridViewTextBoxColumn
            With gcExpenseAccountA
                .Name = "ExpenseAccountA"
                .DataPropertyName = "ExpenseAccountA"
                .HeaderText = "Konto"
                .Width = 130
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            Dim gcExpenseAccount2 As New DataGridViewTextBoxColumn
            With gcExpenseAccount2
                .Name = "ExpenseAccount2"
                .DataPropertyName = "ExpenseAccount2"
                .HeaderText = "Debitoren" & ControlChars.CrLf & "-Konto"
                .Width = 130
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            Dim gcBookingKey As New DataGridViewTextBoxColumn
            With gcBookingKey
                .Name = "BookingKey"
                .DataPropertyName = "BookingKey"
                .HeaderText = "BU-" & ControlChars.CrLf & "Schlüssel"
                .Width = 60
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            Dim gcCostCenter As New DataGridViewTextBoxColumn
            With gcCostCenter
                .Name = "CostCenter"
                .DataPropertyName = "CostCenter"
                .HeaderText = "KST"
                .MinimumWidth = 30
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            Dim gcCostUnit As New DataGridViewTextBoxColumn
            With gcCostUnit
                .Name = "CostUnit"
                .DataPropertyName = "CostUnit"
                .HeaderText = "KTR"
                .MinimumWidth = 30
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            Dim gcBookingText As New DataGridViewTextBoxColumn
            With gcBookingText
                .Name = "BookingText"
                .DataPropertyName = "BookingText"
                .HeaderText = "BU-Text"
                .MinimumWidth = 150
                .ReadOnly = True
                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleLeft
                    .WrapMode = DataGridViewTriState.True
                End With
            End With
            Dim gcEuInfo As New DataGridViewTextBoxColumn
            With gcEuInfo
                .Name = "EuInfo"
                .DataPropertyName = "EuInfo"
                .HeaderText = "EU-Info"
                .MinimumWidth = 50
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            ' These checkbox columns are set up with object initializers, but apart from their
            ' ReadOnly state they follow the same pattern as the With blocks above.
            Dim gcMarkInvoice As New DataGridViewCheckBoxColumn With {.Name = "MarkInvoice", .DataPropertyName = "MarkInvoice", .HeaderText = "Rechnung" & vbCrLf & "markieren", .MinimumWidth = 40}
            gcMarkInvoice.FlatStyle = FlatStyle.Flat
            gcMarkInvoice.SortMode = DataGridViewColumnSortMode.Automatic

            Dim gcSkipCostCenterInfo As New DataGridViewCheckBoxColumn With {.Name = "SkipCostCenterInfo", .DataPropertyName = "SkipCostCenterInfo", .HeaderText = "Ohne KST-Info" & vbCrLf & "buchen", .MinimumWidth = 50}
            gcSkipCostCenterInfo.FlatStyle = FlatStyle.Flat
            gcSkipCostCenterInfo.SortMode = DataGridViewColumnSortMode.Automatic

            Dim gcSkipCostUnitInfo As New DataGridViewCheckBoxColumn With {.Name = "SkipCostUnitInfo", .DataPropertyName = "SkipCostUnitInfo", .HeaderText = "Ohne KTR-Info" & vbCrLf & "buchen", .MinimumWidth = 50}
            gcSkipCostUnitInfo.FlatStyle = FlatStyle.Flat
            gcSkipCostUnitInfo.SortMode = DataGridViewColumnSortMode.Automatic


            Dim gcComment As New DataGridViewTextBoxColumn With {.Name = "Comment", .DataPropertyName = "Comment", .HeaderText = "Bemerkung", .MinimumWidth = 200, .ReadOnly = True}
            gcComment.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            Dim gcLastUsedDate As New DataGridViewTextBoxColumn With {.Name = "LastUsedDate", .DataPropertyName = "LastUsedDate", .HeaderText = "Zuletzt verwendet"}
            ' The format is set on the cell template, so each cell shows a two-digit day and
            ' month, a four-digit year and the time on a 24-hour clock down to the second.
            gcLastUsedDate.CellTemplate.Style.Format = "dd.MM.yyyy HH:mm:ss"
            gcLastUsedDate.MinimumWidth = 150
            gcLastUsedDate.ReadOnly = True
            gcLastUsedDate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Hidden key that identifies the rule behind each grid row. Every operation on a
            ' single rule passes it to the logic object or to RuleExportImport.
            Dim gcWholeRuleID As New DataGridViewTextBoxColumn
            With gcWholeRuleID
                .Name = "WholeRuleID"
                .DataPropertyName = "WholeRuleID"
                .HeaderText = "ID"
                .Width = 50
                .ReadOnly = True
                .Visible = False
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns
                .Add(gcIsActive)
                .Add(gcWholeRuleName)
                .Add(gcPriority)
                .Add(gcWholeRuleText)
                .Add(gcExpenseAccountA)
                .Add(gcExpenseAccount2)
                .Add(gcBookingKey)
                .Add(gcCostCenter)
                .Add(gcCostUnit)
                .Add(gcBookingText)
                .Add(gcEuInfo)
                .Add(gcMarkInvoice)
                .Add(gcSkipCostCenterInfo)
                .Add(gcSkipCostUnitInfo)
                .Add(gcComment)
                .Add(gcLastUsedDate)
                .Add(gcWholeRuleID)
            End With
        End With
    End Sub

#End Region

#Region " show and goto "

    ''' <summary>
    ''' One handler serves both events. For the first display, VisibleChanged runs before Shown and
    ''' does the binding, and Shown then finds _hasBeenInvisible False and does nothing. When the
    ''' form is hidden, the second block unbinds both grids and detaches the selection handler, so
    ''' the next time the form becomes visible the data is loaded fresh.
    ''' </summary>
    Private Sub FrmGlobalBookingRules_Shown(sender As Object, e As EventArgs) Handles Me.Shown, Me.VisibleChanged
        ' Enters for any event before the first display and for every event while visible. A hide
        ' event after the first display skips this block and reaches only the unbind block below.
        If _hasShown = False OrElse Me.Visible Then
            Try
                If _hasBeenInvisible Then
                    _doGridEvents = True
                    _doValidateEvents = True

                    _hasShown = True
                    With DataGridViewInvoiceFormats
                        .DataSource = Nothing
                        ' Setting DataSource to Nothing first forces a full rebind to the current
                        ' InvoiceFormatsView, even if the same view object is assigned again.
                        .DataSource = _bookingRules.InvoiceFormatsView
                        _hasShown = True
                        If .RowCount > 0 Then
                            .Visible = True
                            .Focus()
                            ' The selection handler is not attached yet, so the selection raised
                            ' here does not load the rules. The explicit call below loads the
                            ' rules of the first format. When there are no formats, that call is
                            ' skipped, and the rules grid stays unbound and is hidden by
                            ' ShowControls.
                            .CurrentCell = .Rows(0).Cells(0)
                            DataGridViewInvoiceFormats_SelectionChanged(Nothing, Nothing)
                        End If
                    End With
                    ShowControls()
                    ' Attached only after the first load and detached again on hide. This keeps
                    ' the binding steps above from raising reloads and stops the handler from
                    ' being attached more than once across hide and show cycles.
                    AddHandler DataGridViewInvoiceFormats.SelectionChanged, AddressOf DataGridViewInvoiceFormats_SelectionChanged
                    _hasBeenInvisible = False
                End If
            Catch ex As Exception
                Messenger.Message(70).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
            End Try
        End If
        If Me.Visible = False AndAlso _hasShown Then
            _hasBeenInvisible = True
            ' The handler is detached before the grids are unbound, so clearing DataSource raises
            ' no selection reload. Together with the AddHandler above, this keeps exactly one
            ' attachment while the form is visible.
            RemoveHandler DataGridViewInvoiceFormats.SelectionChanged, AddressOf DataGridViewInvoiceFormats_SelectionChanged
            _doGridEvents = False
            _doValidateEvents = False
            With DataGridViewInvoiceFormats
                .DataSource = Nothing
            End With
            With DataGridviewBookingRules
                .DataSource = Nothing
            End With
        End If
    End Sub

#End Region

#Region " toolstrip button events "

    Private Sub ToolStripButtonEditInvoiceFormat_Click(sender As Object, e As EventArgs) Handles ToolStripButtonEditInvoiceFormat.Click
        EditInvoiceFormat()
    End Sub

    Private Sub ToolStripButtonCreateBookingRule_Click(sender As Object, e As EventArgs) Handles ToolStripButtonCreateBookingRule.Click
        Try
            ' Booking rules belong to a format through its IxnoviaID rather than through the
            ' hidden ID.
            If DataGridViewInvoiceFormats.CurrentRow IsNot Nothing Then
                ' Booking rules belong to a format by its IxnoviaID, not by the hidden ID.
                Dim currentInvoiceFormatIxnoviaID As Integer = CInt(DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
                Me.NewGlobalBookingRule(currentInvoiceFormatIxnoviaID)
            Else
                ' With no format selected, the user only gets a message and no dialog opens.
                Messenger.Message(86).Show()
            End If
        Catch ex As Exception
            Messenger.Message(66).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
        End Try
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
        ' Exports only when the rules grid is bound and has rows; in every other case the button
        ' does nothing.
        If DataGridviewBookingRules.DataSource IsNot Nothing AndAlso DataGridviewBookingRules.Rows.Count > 0 Then
            Try
                Universal.DataGridViewToExcel(DataGridviewBookingRules, True)
            Catch ex As Exception
                MsgBox("Das Exportieren der Anzeige nach Excel hat nicht funktioniert." & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If
    End Sub

#End Region

#Region " datagrids rules "

    Private Sub DataGridviewBookingRules_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridviewBookingRules.CellFormatting
        Dim gridCell As DataGridViewCell = Nothing

        ' Starts as False, so every column except the two handled below keeps the grid's normal
        ' formatting.
        e.FormattingApplied = False

        Try
            ' For header cells the row index is -1, so this indexer throws; gridCell then stays
            ' Nothing and the cell is left as it is.
            gridCell = Me.DataGridviewBookingRules.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Catch ex As Exception
        End Try

        If gridCell IsNot Nothing Then
            Select Case gridCell.OwningColumn.Name
                Case "Priority"
                    Try
                        Dim priority As Integer = CInt(e.Value)
                        ' Only the two ends of the priority range get a label: 0 shows as "0 -
                        ' Niedrigste" and 99 as "99 - Höchste", while a value such as 42 shows as
                        ' "42". A value that CInt cannot convert shows as an empty cell.
                        If priority = 0 Then
                            e.Value = "0 - Niedrigste"
                        ElseIf priority = 99 Then
                            e.Value = "99 - Höchste"
                        Else
                            e.Value = priority.ToString
                        End If
                        e.FormattingApplied = True
                    Catch ex As Exception
                        e.Value = ""
                        e.FormattingApplied = True
                    End Try
                Case "EuInfo"
                    Try
                        Dim euInfoType As EuInfoTypes = CType(e.Value, EuInfoTypes)
                        ' The enum member name is shown with underscores replaced by spaces. A
                        ' value that cannot be cast shows as an empty cell.
                        e.Value = euInfoType.ToString.Replace("_", " ")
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
        ' Keys.Enter and Keys.Return share one value, so either test matches the Enter key.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            e.Handled = True
            EditBookingRule()
        End If
        ' Delete goes through DeleteBookingRule and its confirmation. AllowUserToDeleteRows is
        ' False, so the grid never removes a row by itself.
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            DeleteBookingRule()
        End If
    End Sub

    Private Sub DataGridviewBookingRules_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridviewBookingRules.MouseDoubleClick
        Dim myHitTest As DataGridView.HitTestInfo = DirectCast(sender, DataGridView).HitTest(e.X, e.Y)
        ' Double-clicks on column headers or empty space are ignored, so clicking a header to sort
        ' does not open the rule editor.
        If myHitTest.Type = DataGridViewHitTestType.Cell Or myHitTest.Type = DataGridViewHitTestType.RowHeader Then
            EditBookingRule()
        End If
    End Sub

    Private Sub DataGridviewBookingRules_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridviewBookingRules.RowHeaderMouseClick
        Try
            ' The flag is turned off around the accept call, so that any selection change it
            ' causes is ignored by the format selection handler. Exceptions from the call are
            ' discarded.
            _doGridEvents = False
            DataGridviewBookingRules.AcceptChanges()
            _doGridEvents = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridViewInvoiceFormats_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridViewInvoiceFormats.DataError
        ' Handling this event keeps the grid from showing its default error dialog when a format
        ' value cannot be displayed or committed.
        e.Cancel = True
    End Sub

    Private Sub DataGridViewInvoiceFormats_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewInvoiceFormats.RowHeaderMouseClick
        Try
            _doGridEvents = False
            DataGridViewInvoiceFormats.AcceptChanges()
            _doGridEvents = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridViewInvoiceFormats_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridViewInvoiceFormats.MouseDoubleClick
        Dim myHitTest As DataGridView.HitTestInfo = DirectCast(sender, DataGridView).HitTest(e.X, e.Y)
        ' Applies the same hit test as the rules grid: only cells and row headers open the format
        ' editor.
        If myHitTest.Type = DataGridViewHitTestType.Cell Or myHitTest.Type = DataGridViewHitTestType.RowHeader Then
            EditInvoiceFormat()
        End If
    End Sub

    ''' <summary>
    ''' Not tied to the event with Handles. The visibility handler attaches and detaches it, and
    ''' also calls it directly with Nothing arguments, which the method never reads. It loads the
    ''' rules of the current format, shows that format's description in the toolbar label, updates
    ''' the buttons and validates the loaded rules.
    ''' </summary>
    Private Sub DataGridViewInvoiceFormats_SelectionChanged(sender As Object, e As EventArgs)
        Dim allowSelectionChange As Boolean = True
        Dim currentRow As DataGridViewRow = Nothing
        ' A False flag means the form itself is changing the selection, so the change is not
        ' treated as a new user choice.
        If _doGridEvents = False Then
            allowSelectionChange = False
        End If
        If allowSelectionChange = True Then
            currentRow = DataGridViewInvoiceFormats.CurrentRow
            If currentRow Is Nothing Then
                allowSelectionChange = False
            End If
        End If
        If allowSelectionChange = True Then
            Try
                ' The flag stays off while the rules grid rebinds, so no nested call can start a
                ' second load before this one ends.
                _doGridEvents = False
                Dim invoiceFormatIxnoviaID As Integer = CInt(currentRow.Cells("InvoiceFormatIxnoviaID").Value)
                SetDataSource(invoiceFormatIxnoviaID)
                ' The description is taken from the same row as the ID, so the label always names
                ' the format whose rules were just loaded.
                Dim displayedInvoiceFormat As String = currentRow.Cells("Description").Value.ToString
                ToolStripLabelDisplayedInvoiceFormat.Text = displayedInvoiceFormat
                _doGridEvents = True
                ShowControls()
                ' Runs after ShowControls so that every newly loaded rule row gets fresh error
                ' text. Its result is not used here.
                ValidateForm()
            Catch ex As Exception
                Messenger.Message(48).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
            End Try
        End If
    End Sub

    Private Sub DataGridViewInvoiceFormats_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridViewInvoiceFormats.CellFormatting
        Dim gridCell As DataGridViewCell = Nothing
        ' Column index -1 is the row header, which has no owning column to check.
        If e.ColumnIndex <> -1 Then

            Try
                gridCell = Me.DataGridViewInvoiceFormats.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Catch ex As Exception
            End Try

            If gridCell IsNot Nothing Then
                Select Case gridCell.OwningColumn.Name
                    Case "VoucherNoTrimMode"
                        ' 0 shows as "Am Ende abschneiden", and any other integer shows as "Am
                        ' Anfang abschneiden".
                        If CType(e.Value, Integer) = 0 Then
                            e.Value = "Am Ende abschneiden"
                        Else
                            e.Value = "Am Anfang abschneiden"
                        End If
                        e.FormattingApplied = True
                End Select
            End If
        End If
    End Sub

#End Region

#Region " private functions "

    ''' <summary>
    ''' Asks the logic object to validate each rule row by its WholeRuleID and writes the message
    ''' text into the row's ErrorText, which the grid shows as an error icon in the row header. It
    ''' returns False if at least one rule is invalid. An empty grid returns True and touches no
    ''' rows.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim allowCurrentPlanSelection As Boolean = True
        Dim isValid As Boolean = True

        If DataGridviewBookingRules.Rows.Count = 0 Then
            allowCurrentPlanSelection = False
        End If

        If allowCurrentPlanSelection Then
            Try
                For Each currentRow As DataGridViewRow In Me.DataGridviewBookingRules.Rows
                    ' Error text from an earlier run is cleared first, so a rule that has become
                    ' valid loses its mark.
                    currentRow.ErrorText = ""
                    Dim validateBookingRule As ValidateResult = _bookingRules.ValidateWholeRule(CInt(currentRow.Cells("WholeRuleID").Value))
                    If Not validateBookingRule.IsValid Then
                        isValid = False
                        ' The message ID and parameters come from the validation result, so the
                        ' row shows the same wording the messenger uses for that message
                        ' elsewhere.
                        currentRow.ErrorText = Messenger.Message(validateBookingRule.MessageID).Text(validateBookingRule.MsgParams)
                    End If
                Next
            Catch ex As Exception
                ' An exception ends the loop; rows already checked keep their new error text.
                Messenger.Message(70).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
            End Try
        End If
        Return isValid
    End Function

    ''' <summary>
    ''' Binds the rules grid to the rules that GetBookingRules returns for the given format. Binding
    ''' to Nothing first makes the grid rebind even when the same list object comes back.
    ''' </summary>
    Private Sub SetDataSource(ByVal invoiceFormatIxnoviaID As Integer)
        With DataGridviewBookingRules
            .DataSource = Nothing
            .DataSource = _bookingRules.GetBookingRules(invoiceFormatIxnoviaID)
        End With
    End Sub

    ''' <summary>
    ''' Each call starts from a fixed default state and then enables buttons according to the rules
    ''' grid. Create and Import are always enabled. Export needs at least one rule row. Edit, Delete
    ''' and Copy also need a current rule row. With no rule rows, the "no booking rules" label
    ''' replaces the grid.
    ''' </summary>
    Private Sub ShowControls()
        Me.ToolStripButtonCreateBookingRule.Enabled = True
        Me.ToolStripButtonDeleteBookingRule.Enabled = False
        Me.ToolStripButtonEditBookingRule.Enabled = False
        Me.ToolStripButtonCopyRule.Enabled = False
        Me.ToolStripButtonImportRules.Enabled = True
        Me.ToolStripButtonExportRules.Enabled = False

        Me.LabelNoBookingRules.Visible = True

        If DataGridviewBookingRules.RowCount > 0 Then
            Me.LabelNoBookingRules.Visible = False
            Me.DataGridviewBookingRules.Visible = True
            Me.ToolStripButtonExportRules.Enabled = True
            ' A grid can have rows but no current cell, for example after a rebind, so the buttons
            ' that act on a single rule are checked separately.
            If Me.DataGridviewBookingRules.CurrentRow IsNot Nothing Then
                Me.ToolStripButtonCreateBookingRule.Enabled = True
                Me.ToolStripButtonDeleteBookingRule.Enabled = True
                Me.ToolStripButtonEditBookingRule.Enabled = True
                Me.ToolStripButtonCopyRule.Enabled = True
            End If
        Else
            Me.LabelNoBookingRules.Visible = True
            Me.DataGridviewBookingRules.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Finds the tabInvoiceFormats row through the hidden ID and edits it in a dialog. Description
    ''' is passed to the dialog, but only IsActive, MergeBookings and VoucherNoTrimMode are copied
    ''' back on OK. If FindByID finds no row, the failure is reported through message 299.
    ''' </summary>
    Private Sub EditInvoiceFormat()
        Try
            If DataGridViewInvoiceFormats.CurrentRow IsNot Nothing Then
                Dim invoiceFormatID As Integer = CInt(DataGridViewInvoiceFormats.CurrentRow.Cells("ID").Value)
                Dim rowInvoiceFormat As DataBase.tabInvoiceFormatsRow
                rowInvoiceFormat = _bookingRules.BaseDataSet.tabInvoiceFormats.FindByID(invoiceFormatID)
                Dim dlgInvoiceFormat As New dlgInvoiceFormat With {
                    .IsActive = rowInvoiceFormat.IsActive,
                    .Description = rowInvoiceFormat.Description,
                    .MergeBookings = rowInvoiceFormat.MergeBookings,
                    .VoucherNoTrimMode = rowInvoiceFormat.VoucherNoTrimMode}

                If dlgInvoiceFormat.ShowDialog() = DialogResult.OK Then
                    ' The dialog values are written directly into the dataset row, so the bound
                    ' format grid shows them without a rebind.
                    rowInvoiceFormat.IsActive = dlgInvoiceFormat.IsActive
                    rowInvoiceFormat.MergeBookings = dlgInvoiceFormat.MergeBookings
                    rowInvoiceFormat.VoucherNoTrimMode = dlgInvoiceFormat.VoucherNoTrimMode
                    ' Sets the row's RowState back to Unchanged once the new values are in place.
                    rowInvoiceFormat.AcceptChanges()
                End If
                dlgInvoiceFormat.Dispose()
            End If
        Catch ex As Exception
            Messenger.Message(299).Show(ex.Message + ControlChars.CrLf + ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the rule dialog in create mode for the given format. After OK, the dialog's NewRuleID
    ''' is looked up in the grid rows to place the current cell, and then the grid is rebound to the
    ''' rules of the format. A cancelled dialog leaves the grid untouched.
    ''' </summary>
    Private Sub NewGlobalBookingRule(ByVal invoiceFormatIxnoviaID As Integer)
        Dim dlgGlobalBookingRules As dlgGlobalBookingRules
        Try
            ' -1 is passed where EditBookingRule passes the current WholeRuleID.
            dlgGlobalBookingRules = New dlgGlobalBookingRules(_bookingRules, -1, invoiceFormatIxnoviaID)
            Dim resultDialog As DialogResult = dlgGlobalBookingRules.ShowDialog()
            If resultDialog = DialogResult.OK Then
                ' DataGridViewRowCollection is not generic, so each item is cast to
                ' DataGridViewRow. Only the index of the first match is used.
                Dim relatedDataGridviewRows = From currentRow In DataGridviewBookingRules.Rows Where CInt(DirectCast(currentRow, DataGridViewRow).Cells("WholeRuleID").Value) = dlgGlobalBookingRules.NewRuleID
                Dim rowIndexes As List(Of Integer) = relatedDataGridviewRows.Select(Function(currentRow) DirectCast(currentRow, DataGridViewRow).Index).ToList()
                If rowIndexes IsNot Nothing AndAlso rowIndexes.Count > 0 Then
                    Me.DataGridviewBookingRules.Focus()
                    Me.DataGridviewBookingRules.CurrentCell = Me.DataGridviewBookingRules.Rows(rowIndexes(0)).Cells(0)
                End If
                SetDataSource(invoiceFormatIxnoviaID)
                Me.ShowControls()
            End If
            ' The dialog is closed and disposed whatever its result, but only when no exception
            ' occurs before this point.
            dlgGlobalBookingRules.Close()
            dlgGlobalBookingRules.Dispose()
        Catch ex As Exception
            Messenger.Message(66).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the rule dialog for the current rule and its format. The dialog result is not checked,
    ''' so the rules grid is rebound and the buttons are updated after every close, including
    ''' Cancel.
    ''' </summary>
    Private Sub EditBookingRule()
        Dim dlgGlobalBookingRules As dlgGlobalBookingRules
        Dim allowEdit As Boolean = True
        Dim currentWholeRuleID As Integer = -1
        Dim currentInvoiceFormatIxnoviaID As Integer = -1

        ' Both grids need a current row, because the dialog gets both the format's IxnoviaID and
        ' the rule's ID. Without either, the method does nothing.
        If Me.DataGridViewInvoiceFormats.CurrentRow Is Nothing Then allowEdit = False
        If Me.DataGridviewBookingRules.CurrentRow Is Nothing Then allowEdit = False
        If allowEdit Then
            Try
                currentInvoiceFormatIxnoviaID = CInt(DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
                currentWholeRuleID = CInt(DataGridviewBookingRules.CurrentRow.Cells("WholeRuleID").Value)
                dlgGlobalBookingRules = New dlgGlobalBookingRules(_bookingRules, currentWholeRuleID, currentInvoiceFormatIxnoviaID)
                dlgGlobalBookingRules.ShowDialog()
                dlgGlobalBookingRules.Close()
                dlgGlobalBookingRules.Dispose()

                SetDataSource(currentInvoiceFormatIxnoviaID)
                Me.ShowControls()
            Catch ex As Exception
                Messenger.Message(70).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current rule only after the user confirms with Yes in message 68, which shows
    ''' the rule's name. It then rebinds the rules of the format, selects the first remaining row
    ''' and updates the buttons.
    ''' </summary>
    Private Sub DeleteBookingRule()
        Dim allowDelete As Boolean = True
        Dim currentInvoiceFormatIxnoviaID As Integer = -1
        If Me.DataGridViewInvoiceFormats.CurrentRow Is Nothing Then allowDelete = False
        If Me.DataGridviewBookingRules.CurrentRow Is Nothing Then allowDelete = False
        If allowDelete Then
            If Messenger.Message(68).Show(Me.DataGridviewBookingRules.CurrentRow.Cells("WholeRuleName").Value.ToString) <> MsgBoxResult.Yes Then
                allowDelete = False
            End If
        End If
        If allowDelete Then
            Try
                currentInvoiceFormatIxnoviaID = CInt(DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
                ' The rule is removed through the logic object by its WholeRuleID. The grid is
                ' then reloaded and rows are never removed from it directly.
                _bookingRules.DeleteWholeRule(CInt(Me.DataGridviewBookingRules.CurrentRow.Cells("WholeRuleID").Value))
                ' Keeps the format selection handler inactive while the rules grid rebinds, as in
                ' DataGridViewInvoiceFormats_SelectionChanged.
                _doGridEvents = False
                SetDataSource(currentInvoiceFormatIxnoviaID)
                _doGridEvents = True
                ' After the last rule of a format is deleted, no row exists to select, and
                ' ShowControls then hides the grid.
                If Me.DataGridviewBookingRules.Rows.Count > 0 Then
                    Me.DataGridviewBookingRules.CurrentCell = Me.DataGridviewBookingRules.Rows(0).Cells(0)
                End If
                Me.ShowControls()
            Catch ex As Exception
                Messenger.Message(69).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the current rule through the logic object, which returns the ID of the copy. The
    ''' method then looks for that ID among the grid rows to scroll to it and select it, and finally
    ''' rebinds the rules of the format.
    ''' </summary>
    Private Sub CopyBookingRule()
        Dim allowCopy As Boolean = True
        If Me.DataGridViewInvoiceFormats.CurrentRow Is Nothing Then allowCopy = False
        If Me.DataGridviewBookingRules.CurrentRow Is Nothing Then allowCopy = False
        If allowCopy Then
            Try
                Dim currentInvoiceFormatIxnoviaID As Integer
                Dim copiedRuleID As Integer

                '+++ kopieren
                currentInvoiceFormatIxnoviaID = CInt(DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
                ' The copy comes from the logic object, so the new rule's ID is available only as
                ' the return value.
                copiedRuleID = _bookingRules.CopyWholeRule(CInt(Me.DataGridviewBookingRules.CurrentRow.Cells("WholeRuleID").Value))

                '+++ aktuelle markieung anzeigen und kein event provozieren
                Dim relatedDataGridviewRows = From currentRow In DataGridviewBookingRules.Rows Where CInt(DirectCast(currentRow, DataGridViewRow).Cells("WholeRuleID").Value) = copiedRuleID
                Dim rowIndexes As List(Of Integer) = relatedDataGridviewRows.Select(Function(currentRow) DirectCast(currentRow, DataGridViewRow).Index).ToList()
                If rowIndexes IsNot Nothing AndAlso rowIndexes.Count > 0 Then
                    Me.DataGridviewBookingRules.Focus()
                    ' The row is scrolled into view before it becomes current, so the copied rule
                    ' is visible as well as selected.
                    Me.DataGridviewBookingRules.FirstDisplayedScrollingRowIndex = rowIndexes(0)
                    Me.DataGridviewBookingRules.CurrentCell = Me.DataGridviewBookingRules.Rows(rowIndexes(0)).Cells(0)
                End If

                '+++ refresh
                Me.SetDataSource(currentInvoiceFormatIxnoviaID)
                Me.ShowControls()
            Catch ex As Exception
                Messenger.Message(70).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only rules in the file whose InvoiceFormatIxnoviaID equals the selected format are imported,
    ''' and the others are skipped without notice. For example, a file with 5 rules, 3 of them for
    ''' this format, imports 3 and reports 3.
    ''' </summary>
    Private Sub ImportBookingRules()
        ' With no format selected, there is no target for the import and no dialog opens.
        If Me.DataGridViewInvoiceFormats.CurrentRow Is Nothing Then Exit Sub

        Try

            Dim currentInvoiceFormatIxnoviaID As Integer = CInt(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("InvoiceFormatIxnoviaID").Value)
            Dim invoiceFormatName As String = CStr(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("Description").Value)
            Dim countSuccess As Integer = 0

            Dim dlgOpenFile As New System.Windows.Forms.OpenFileDialog With {
                .Filter = "JSON-Dateien (*.json)|*.json|Alle Dateien|*.*"
            }

            If dlgOpenFile.ShowDialog() = DialogResult.OK Then
                ' The rules grid is unbound while the imported rules are added to the dataset.
                ' SetDataSource binds it again after the loop.
                Me.DataGridviewBookingRules.DataSource = Nothing

                Dim importingRuleData As List(Of RuleData) = RuleExportImport.LoadRules(dlgOpenFile.FileName)
                For Each rule As RuleData In importingRuleData
                    ' The test compares the IxnoviaID stored in the file with the selected format,
                    ' so rules exported from a different format are skipped.
                    If rule.InvoiceFormatIxnoviaID = currentInvoiceFormatIxnoviaID Then
                        ' Creates the rule in the base dataset from the file data and returns the
                        ' WholeRuleID used for the steps below.
                        Dim wholeRuleID As Integer = RuleExportImport.GlobalBookingRuleFromRuleData(_bookingRules.BaseDataSet, rule)

                        'Text neu generieren
                        Dim wholeRuleText As String = _bookingRules.WholeRuleText(wholeRuleID, True).UserText
                        ' Regenerates the rule text from the newly created rule and stores it in
                        ' its dataset row, so the grid and the dataset show the current text
                        ' instead of the text stored in the file.
                        Dim wholeRuleDataRow As DataBase.tabGlobalBookingRulesRow = _bookingRules.BaseDataSet.tabGlobalBookingRules.FindByWholeRuleID(wholeRuleID)
                        wholeRuleDataRow.WholeRuleText = wholeRuleText
                        ' Marks the updated row as Unchanged after the regenerated text is
                        ' written.
                        wholeRuleDataRow.AcceptChanges()

                        countSuccess = countSuccess + 1
                    End If
                Next

                SetDataSource(currentInvoiceFormatIxnoviaID)
                Me.ShowControls()
                ValidateForm()
                ' Reports the number of imported rules together with the format name. A file with
                ' no matching rules reports 0. An exception inside the loop skips this message,
                ' leaves the rules imported so far in place and leaves the grid unbound.
                Messenger.Message(309).Show(countSuccess.ToString(), invoiceFormatName)
            End If

        Catch ex As Exception
            Messenger.Message(70).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub ExportBookingRules()
        ' An empty rules grid ends the method before any file dialog opens.
        If Me.DataGridviewBookingRules.Rows.Count = 0 Then Exit Sub

        Try
            Dim dlgSaveFile As New System.Windows.Forms.SaveFileDialog With {
                .Filter = "JSON-Dateien (*.json)|*.json|Alle Dateien|*.*"
            }

            If dlgSaveFile.ShowDialog() = DialogResult.OK Then
                ' The format name is used only in the final message; it is the description of the
                ' format whose rules the grid shows.
                Dim invoiceFormatName As String = CStr(Me.DataGridViewInvoiceFormats.CurrentRow.Cells("Description").Value)
                Dim countSuccess As Integer = 0
                Dim fileName As String = dlgSaveFile.FileName
                Dim exportingRuleData As New List(Of RuleData)
                ' Exports every row bound in the grid, inactive rules included, in the grid's
                ' current row order, so the count reported equals the number of grid rows.
                For Each gridRow As DataGridViewRow In Me.DataGridviewBookingRules.Rows
                    Dim wholeRuleID As Integer = CInt(gridRow.Cells("WholeRuleID").Value)
                    exportingRuleData.Add(RuleExportImport.GlobalBookingRuleToRuleData(_bookingRules.BaseDataSet, wholeRuleID))
                    countSuccess = countSuccess + 1
                Next
                ' All rules are written in a single call after the loop, so a failure while
                ' converting a rule leaves no file written and shows message 70 instead.
                RuleExportImport.SaveRules(fileName, exportingRuleData)
                Messenger.Message(308).Show(countSuccess.ToString(), invoiceFormatName)
            End If

        Catch ex As Exception
            Messenger.Message(70).Show(ex.Message & ControlChars.CrLf & ex.StackTrace)
        End Try
    End Sub

#End Region

End Class
