' Shows a mandate's imports in a read-only grid and lets the user create, edit and delete them,
' with a side pane showing details for the current row. All data comes from the MandateImports
' object handed to the constructor. Each time the form becomes visible it validates that object,
' binds the grid to its MandateImportsView and attaches the SelectionChanged handler. When the
' form is hidden, it detaches the handler and unbinds the grid. The _doGridEvents flag gates
' SelectionChanged so that rebinding and code-driven cell changes do not re-enter it, and every
' dialog or delete ends with SetDataSource followed by ShowControls so that visibility and button
' state follow the new row count.
Option Explicit On

Imports System.Windows.Forms

Public Class frmMandateImports
    ''' <summary>
    ''' Set once in the constructor and used by every handler, so it must be non-null before the
    ''' form is shown.
    ''' </summary>
    Private _mandateImports As MandateImports = Nothing
    ''' <summary>
    ''' While False, SelectionChanged returns without touching the info pane. It is cleared inside
    ''' that handler, during deletion and while the form is hidden.
    ''' </summary>
    Private _doGridEvents As Boolean = False
    ''' <summary>
    ''' Becomes True after the first binding; together with Visible it tells the shared
    ''' Shown/VisibleChanged handler whether an event is a hide.
    ''' </summary>
    Private _hasShown As Boolean = False
    ''' <summary>
    ''' Starts True so the first show binds. It is reset to False after binding, so a second event
    ''' while visible does not bind again or add the SelectionChanged handler twice.
    ''' </summary>
    Private _hasBeenInvisible As Boolean = True
    ''' <summary>
    ''' Raised and cleared together with _doGridEvents at show and hide.
    ''' </summary>
    Private _doValidateEvents As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first because it creates every control used below. Only the
    ''' columns are built here; data is bound when the form becomes visible.
    ''' </summary>
    Friend Sub New(logicObject As MandateImports)

        InitializeComponent()

        ToolStripButtonNewImport.Image = GUI.Resources.Images32.[New]
        ToolStripButtonEditImport.Image = GUI.Resources.Images32.Changes
        ToolStripButtonDeleteImport.Image = GUI.Resources.Images32.Delete

        FormsStandards.FormatGrid(DataGridViewMandateImports)
        FormsStandards.SetFormDefaults(Me)

        _mandateImports = logicObject

        Me.ToolStrip1.Renderer = FormsStandards.CreateToolStripRenderer()
        Me.ToolStrip2.Renderer = FormsStandards.CreateToolStripRenderer()

        SetDataBindings()

    End Sub

    ''' <summary>
    ''' With AutoGenerateColumns off, only these five columns appear. Their Name values are the keys
    ''' used by CellFormatting and the Cells("...") lookups, so renaming a column breaks those
    ''' handlers. DataPropertyName must match the field names of MandateImportsView.
    ''' </summary>
    Private Sub SetDataBindings()

        With Me.DataGridViewMandateImports
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            .DataSource = Nothing

            .Columns.Clear()

            .RowTemplate.MinimumHeight = 25
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells

            ' Single selection together with full-row selection means at most one row is ever
            ' selected, so DeleteImport removes at most one import per call.
            .MultiSelect = False
            .ReadOnly = True

            'setting the columns'

            Dim columnIsActive As New DataGridViewCheckBoxColumn
            columnIsActive.Name = "IsActive"
            columnIsActive.DataPropertyName = "IsActive"
            columnIsActive.HeaderText = "Import" & vbNewLine & "aktiv"
            columnIsActive.FlatStyle = FlatStyle.Flat
            columnIsActive.SortMode = DataGridViewColumnSortMode.Automatic

            Dim columnDescription As New DataGridViewTextBoxColumn
            columnDescription.Name = "Description"
            columnDescription.DataPropertyName = "Description"
            columnDescription.HeaderText = "Bezeichnung"
            columnDescription.Width = 200
            columnDescription.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            Dim columnImportType As New DataGridViewTextBoxColumn
            columnImportType.Name = "ImportType"
            columnImportType.DataPropertyName = "ImportType"
            columnImportType.HeaderText = "Import-Art"
            columnImportType.Width = 300
            columnImportType.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            Dim columnComment As New DataGridViewTextBoxColumn
            columnComment.Name = "Comment"
            columnComment.DataPropertyName = "Comment"
            columnComment.HeaderText = "Bemerkung"
            columnComment.Width = 100
            columnComment.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Kept as a hidden column so the row handlers can read the key of each import.
            Dim columnImportID As New DataGridViewTextBoxColumn
            columnImportID.Name = "ImportID"
            columnImportID.DataPropertyName = "ImportID"
            columnImportID.HeaderText = "ImportID"
            columnImportID.Width = 20
            With columnImportID
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With

            ' The order of the Add calls fixes the display order, so Cells(0), used elsewhere to
            ' set the current cell, is the IsActive check box.
            With .Columns
                .Add(columnIsActive)
                .Add(columnDescription)
                .Add(columnImportType)
                .Add(columnComment)
                .Add(columnImportID)
            End With

        End With

    End Sub



    ''' <summary>
    ''' Handles both events. On the first display, VisibleChanged (Visible True) binds the grid, and
    ''' the later Shown finds _hasBeenInvisible False and does nothing. A hide skips the first block
    ''' because _hasShown is True and Visible is False, and then runs the teardown. A later reshow
    ''' binds again because the teardown set _hasBeenInvisible back to True.
    ''' </summary>
    Private Sub FrmMandateImports_Shown(sender As Object, e As EventArgs) Handles Me.Shown, Me.VisibleChanged
        If Not _hasShown OrElse Me.Visible Then
            Try
                If _hasBeenInvisible Then
                    Me._doGridEvents = True
                    Me._doValidateEvents = True

                    _hasShown = True
                    ' Validation runs before binding. If it throws, the code below is skipped and
                    ' _hasBeenInvisible stays True, so the next time the form becomes visible it
                    ' retries.
                    _mandateImports.Validate(ValidationLevel.Edit)
                    SetDataSource()

                    _hasShown = True

                    ' The handler is not attached yet, so it is called directly to fill the info
                    ' pane for row 0.
                    If DataGridViewMandateImports.RowCount > 0 Then
                        DataGridViewMandateImports.Visible = True
                        DataGridViewMandateImports.Focus()
                        DataGridViewMandateImports.CurrentCell = DataGridViewMandateImports.Rows(0).Cells(0)
                        DataGridViewMandateImports_SelectionChanged(Nothing, Nothing)
                    End If

                    ShowControls()
                    ' Attached here rather than with Handles so the hide branch can detach it.
                    AddHandler Me.DataGridViewMandateImports.SelectionChanged, AddressOf DataGridViewMandateImports_SelectionChanged

                    _hasBeenInvisible = False
                End If
            Catch ex As Exception
                Converter.Messenger.Message(Texts.Texts_QS.TEXT10144).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try

        End If

        ' Unbinds and clears the info text so a reshow starts from fresh data rather than stale
        ' details.
        If Not Me.Visible AndAlso _hasShown Then
            Me._hasBeenInvisible = True
            RemoveHandler Me.DataGridViewMandateImports.SelectionChanged, AddressOf DataGridViewMandateImports_SelectionChanged
            Me._doGridEvents = False
            Me._doValidateEvents = False
            Me.DataGridViewMandateImports.DataSource = Nothing

            Me.TextBoxImportInfo.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Enter opens the editor and Delete removes the selected import. Setting Handled stops the
    ''' grid's default Enter behaviour of moving to the next row. Keys.Enter and Keys.Return are the
    ''' same key code.
    ''' </summary>
    Private Sub DataGridViewMandateImports_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewMandateImports.KeyDown
        e.Handled = False
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            e.Handled = True
            EditImport()
        End If

        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            DeleteImport()
        End If
    End Sub

    ''' <summary>
    ''' Only double-clicks that hit a cell or a row header open the editor. Double-clicks on column
    ''' headers or empty grid space are ignored.
    ''' </summary>
    Private Sub DataGridViewMandateImports_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridViewMandateImports.MouseDoubleClick
        Dim dgv As DataGridView = sender
        Dim info As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)

        If (info.Type = DataGridViewHitTestType.Cell) Or
            (info.Type = DataGridViewHitTestType.RowHeader) Then

            EditImport()
        End If
    End Sub

    Private Sub ToolStripButtonNewImport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNewImport.Click
        NewImport()
    End Sub

    Private Sub ToolStripButtonEditImport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonEditImport.Click
        EditImport()
    End Sub

    Private Sub ToolStripButtonDeleteImport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteImport.Click
        DeleteImport()
    End Sub

    ''' <summary>
    ''' Replaces the numeric enum value in the ImportType column with display text. For example,
    ''' VouchersFromImap is shown as "IMAP-Import". Other columns, and enum values not listed, keep
    ''' the grid's default formatting.
    ''' </summary>
    Private Sub DataGridViewMandateImports_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridViewMandateImports.CellFormatting
        Dim cell As DataGridViewCell = Nothing
        e.FormattingApplied = False

        ' Indexes outside the rows leave cell as Nothing, so formatting is skipped for them.
        Try
            cell = Me.DataGridViewMandateImports.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Catch ex As Exception
        End Try


        If cell IsNot Nothing Then
            Dim propertyName As String = cell.OwningColumn.Name
            Select Case propertyName
                Case "ImportType"
                    If e.Value IsNot Nothing Then
                        Try
                            Select Case CType(e.Value, MandateImportTypes)
                                Case MandateImportTypes.VouchersFromFtp
                                    e.Value = "FTP-Import"
                                    e.FormattingApplied = True
                                Case MandateImportTypes.CreditorsFromPriretro
                                    e.Value = "Priretro-Lieferanten"
                                    e.FormattingApplied = True
                                Case MandateImportTypes.VouchersFromDirectory
                                    e.Value = "Import-Verzeichnis"
                                    e.FormattingApplied = True
                                Case MandateImportTypes.VouchersFromExchange
                                    e.Value = "Exchange-Import"
                                    e.FormattingApplied = True
                                Case MandateImportTypes.VouchersFromImap
                                    e.Value = "IMAP-Import"
                                    e.FormattingApplied = True
                                Case MandateImportTypes.VouchersFromExchangeOnline
                                    e.Value = "Exchange-Online-Import"
                                    e.FormattingApplied = True
                            End Select
                        Catch ex As Exception
                            e.Value = ""
                            e.FormattingApplied = True
                        End Try
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Called by the grid and also directly with Nothing arguments after code sets CurrentCell. It
    ''' reads the raw cell values rather than the formatted text, so the ImportType cast gets the
    ''' enum value and not the display string.
    ''' </summary>
    Private Sub DataGridViewMandateImports_SelectionChanged(sender As Object, e As EventArgs)
        Dim success As Boolean = True
        Dim currentGridRow As DataGridViewRow = Nothing

        If Not (Me._doGridEvents) Then success = False

        If success Then
            currentGridRow = DataGridViewMandateImports.CurrentRow
            If currentGridRow Is Nothing Then success = False
        End If

        If success Then
            Try
                ' Cleared while the pane and label are updated so that any selection change raised
                ' meanwhile is ignored. It is restored on both the success path and the error
                ' path.
                Me._doGridEvents = False

                Me.TextBoxImportInfo.Text = _mandateImports.GetImportInfo(CType(currentGridRow.Cells("ImportID").Value, Integer),
                                                                         CType(currentGridRow.Cells("ImportType").Value, MandateImportTypes))
                Me.ToolStripLabelImportInfo.Text = currentGridRow.Cells("Description").Value.ToString

                Me._doGridEvents = True
                ShowControls()
            Catch ex As Exception
                Me._doGridEvents = True
                Converter.Messenger.Message(Texts.Texts_QS.TEXT10144).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' First resets everything to the empty state, then enables what the data allows. With zero
    ''' rows, the label shows and the grid, detail panel and buttons are hidden or disabled. With
    ''' rows but no current row, the grid shows but Edit and Delete stay disabled.
    ''' </summary>
    Private Sub ShowControls()

        Me.LabelNoImports.Visible = True
        Me.DataGridViewMandateImports.Visible = False
        Me.SplitContainer1.Panel2.Visible = False
        Me.ToolStripButtonEditImport.Enabled = False
        Me.ToolStripButtonDeleteImport.Enabled = False

        If Me.DataGridViewMandateImports.RowCount > 0 Then
            Me.LabelNoImports.Visible = False
            Me.DataGridViewMandateImports.Visible = True
            Me.SplitContainer1.Panel2.Visible = True
            If Me.DataGridViewMandateImports.CurrentRow IsNot Nothing Then
                Me.ToolStripButtonEditImport.Enabled = True
                Me.ToolStripButtonDeleteImport.Enabled = True
            End If

        End If


    End Sub


    ''' <summary>
    ''' Setting Nothing first forces a full rebind even when MandateImportsView returns the same
    ''' object, so added or deleted rows appear.
    ''' </summary>
    Private Sub SetDataSource()
        With DataGridViewMandateImports
            .DataSource = Nothing
            .DataSource = _mandateImports.MandateImportsView
        End With
    End Sub

    ''' <summary>
    ''' Passes -1 as the ID for a new import. The grid is rebound whatever the dialog returns, but
    ''' the new row is selected only on OK.
    ''' </summary>
    Private Sub NewImport()

        Try
            Dim dlg As New dlgMandateImport(Me._mandateImports, -1)
            dlg.ShowDialog()
            dlg.Close()
            dlg.Dispose()

            SetDataSource()
            ShowControls()

            If dlg.DialogResult = DialogResult.OK Then
                If DataGridViewMandateImports.RowCount > 0 Then


                    ' Finds the grid indexes whose hidden ImportID equals the ID the dialog
                    ' reports. The first match becomes the current row, and the info pane is
                    ' refreshed through the handler.
                    Dim indexBoxMatch As List(Of Integer) = (From currentRow In DataGridViewMandateImports.Rows.Cast(Of Object)()
                                                             Where CType(CType(currentRow, DataGridViewRow).Cells("ImportID").Value, Integer) = dlg.ImportID
                                                             Select CType(currentRow, DataGridViewRow).Index).ToList

                    If indexBoxMatch IsNot Nothing Then
                        If indexBoxMatch.Count > 0 Then
                            DataGridViewMandateImports.Visible = True
                            DataGridViewMandateImports.Focus()
                            DataGridViewMandateImports.CurrentCell = DataGridViewMandateImports.Rows(indexBoxMatch(0)).Cells(0)
                            DataGridViewMandateImports_SelectionChanged(Nothing, Nothing)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Converter.Messenger.Message(Texts.Texts_QS.TEXT10143).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Passes the current row's ImportID to the dialog. After rebinding on OK, the edited import is
    ''' found again by its ID rather than by the old row index, because rebinding may reorder the
    ''' rows.
    ''' </summary>
    Private Sub EditImport()
        Dim success As Boolean = True
        Dim selectedGridRow As DataGridViewRow = Nothing

        selectedGridRow = DataGridViewMandateImports.CurrentRow
        If selectedGridRow Is Nothing Then success = False

        If success Then

            Try
                Dim currentRowIndex As Integer = selectedGridRow.Index

                Dim dlg As New dlgMandateImport(Me._mandateImports, CInt(selectedGridRow.Cells("ImportID").Value))
                dlg.ShowDialog()
                dlg.Close()
                dlg.Dispose()

                SetDataSource()
                ShowControls()

                If dlg.DialogResult = DialogResult.OK Then
                    If DataGridViewMandateImports.RowCount > 0 Then

                        Dim indexBoxMatch As List(Of Integer) = (From currentGridRow In DataGridViewMandateImports.Rows.Cast(Of Object)()
                                                                 Where CInt(CType(currentGridRow, DataGridViewRow).Cells("ImportID").Value) = dlg.ImportID
                                                                 Select CType(currentGridRow, DataGridViewRow).Index).ToList


                        If indexBoxMatch IsNot Nothing Then
                            If indexBoxMatch.Count > 0 Then
                                DataGridViewMandateImports.Visible = True
                                DataGridViewMandateImports.Focus()
                                DataGridViewMandateImports.CurrentCell = DataGridViewMandateImports.Rows(indexBoxMatch(0)).Cells(0)
                                DataGridViewMandateImports_SelectionChanged(Nothing, Nothing)
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                Converter.Messenger.Message(Texts.Texts_QS.TEXT10144).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try


        End If


    End Sub

    ''' <summary>
    ''' Does nothing unless a row is selected and the user answers Yes to the confirmation.
    ''' </summary>
    Private Sub DeleteImport()
        Dim success As Boolean = True
        Dim selectedRowsCount As Integer

        If (DataGridViewMandateImports.SelectedRows Is Nothing) OrElse (DataGridViewMandateImports.SelectedRows.Count = 0) Then
            success = False
        End If

        If success Then
            If Converter.Messenger.Message(Texts.Texts_QS.TEXT10145).Show <> MsgBoxResult.Yes Then success = False
        End If

        If success Then
            Try

                selectedRowsCount = DataGridViewMandateImports.SelectedRows.Count

                ' On Mono the grid raises SelectionChanged while it takes the deleted row away, with that row
                ' still current; the handler then fails. Rebinding below fills the info pane again.
                Me._doGridEvents = False

                For Each currentGridRow As DataGridViewRow In DataGridViewMandateImports.SelectedRows
                    ' Deletes the data row behind the grid row (on Mono, Rows.Remove takes only the
                    ' grid row away). The grid is then rebound and the controls are updated for a
                    ' possibly empty list.
                    CType(currentGridRow.DataBoundItem, DataRowView).Delete()
                Next
                ' Restored before rebinding so that selection changes raised by the new binding
                ' reach the handler again.
                Me._doGridEvents = True


                ' Rebinding and then ShowControls makes the grid, label and buttons reflect the
                ' count left after the delete, including zero.
                SetDataSource()
                ShowControls()
            Catch ex As Exception
                Converter.Messenger.Message(Texts.Texts_QS.TEXT10144).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If
    End Sub
End Class
