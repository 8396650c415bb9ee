''' <summary>
''' Lists a mandate's export definitions in a read-only grid bound to the view held by the
''' MandateExports object, with a side pane showing details of the selected export. Binding follows
''' visibility: when the form becomes visible after being hidden it validates the logic object,
''' binds the grid, selects the first row and subscribes the selection handler; when hidden it
''' unsubscribes, unbinds and clears the pane. New, edit and delete start from toolbar buttons, keys
''' or a double-click, open dlgMandateExport, then rebind the grid and reselect the affected row by
''' ExportID. ShowControls recomputes which controls are visible or enabled after every such change,
''' and _doGridEvents keeps the selection handler from running during rebinding, deletion or its own
''' updates.
''' </summary>
Public Class frmMandateExports

    ''' <summary>
    ''' Supplies the grid's view, export details and validation, and is handed to every dialog; it
    ''' must be set before the form is shown, since the Shown handler calls Validate on it
    ''' unchecked.
    ''' </summary>
    Private _mandateExports As MandateExports = Nothing
    ''' <summary>
    ''' Gate read by the selection handler; False while hidden, while that handler updates the pane,
    ''' and while rows are being deleted.
    ''' </summary>
    Private _doGridEvents As Boolean = False
    ''' <summary>
    ''' Together with _hasBeenInvisible this makes the Shown/VisibleChanged handler run its setup
    ''' once per hide-show cycle; _hasBeenInvisible starts True so the first event runs setup.
    ''' </summary>
    Private _hasShown As Boolean = False
    Private _hasBeenInvisible As Boolean = True
    ''' <summary>
    ''' Set with _doGridEvents when setup runs and cleared with it on hiding.
    ''' </summary>
    Private _doValidateEvents As Boolean = False

    ''' <summary>
    ''' Only columns are built here; the grid stays unbound until the form is first shown.
    ''' </summary>
    Friend Sub New(logicObject As MandateExports)
        MyBase.New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        '----------------------------------------------------------------------------
        Me.ToolStripButtonNewExport.Image = Ixnovia.GUI.Resources.Images32.[New]
        Me.ToolStripButtonEditExport.Image = Ixnovia.GUI.Resources.Images32.Changes
        Me.ToolStripButtonDeleteExport.Image = Ixnovia.GUI.Resources.Images32.Delete

        ' SetDataBindings runs after this, so its grid settings win over any FormatGrid makes for
        ' the same properties.
        FormsStandards.FormatGrid(Me.DataGridViewMandateExports)
        FormsStandards.SetFormDefaults(Me)

        Me._mandateExports = logicObject

        'Design für ToolStrip aktivieren
        Me.ToolStrip1.Renderer = FormsStandards.CreateToolStripRenderer()
        Me.ToolStrip2.Renderer = FormsStandards.CreateToolStripRenderer()

        SetDataBindings()

    End Sub

    ''' <summary>
    ''' Builds the five columns by hand (AutoGenerateColumns is off, so no others appear); each
    ''' DataPropertyName must match a column of MandateExportsView, and each Name is what the
    ''' Cells(...) lookups and CellFormatting use.
    ''' </summary>
    Private Sub SetDataBindings()
        Dim gridView As DataGridView = Me.DataGridViewMandateExports
        gridView.AutoGenerateColumns = False
        gridView.AllowUserToAddRows = False
        gridView.AllowUserToDeleteRows = False
        ' Unbinding and clearing first lets this run again without duplicating columns.
        gridView.DataSource = Nothing
        gridView.Columns.Clear()

        gridView.RowTemplate.MinimumHeight = 25
        gridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        gridView.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        ' Wrapped text makes rows taller than 25 pixels where needed, with heights computed only
        ' for displayed rows.
        gridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells

        ' With single selection, DeleteExport's SelectedRows loop sees at most one row; editing
        ' happens only through the dialog.
        gridView.MultiSelect = False
        gridView.ReadOnly = True

        Dim cbcIsActive As New DataGridViewCheckBoxColumn
        cbcIsActive.Name = "IsActive"
        cbcIsActive.DataPropertyName = "IsActive"
        cbcIsActive.HeaderText = "Export" & vbCrLf & "aktiv"
        cbcIsActive.FlatStyle = FlatStyle.Flat
        cbcIsActive.SortMode = DataGridViewColumnSortMode.Automatic

        Dim tbcDescription As New DataGridViewTextBoxColumn
        tbcDescription.Name = "Description"
        tbcDescription.DataPropertyName = "Description"
        tbcDescription.HeaderText = "Bezeichnung"
        tbcDescription.Width = 200
        tbcDescription.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' Holds the raw MandateExportTypes value; CellFormatting turns it into a readable label.
        Dim tbcExportType As New DataGridViewTextBoxColumn
        tbcExportType.Name = "ExportType"
        tbcExportType.DataPropertyName = "ExportType"
        tbcExportType.HeaderText = "Export-Art"
        tbcExportType.Width = 300
        tbcExportType.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        Dim tbcComment As New DataGridViewTextBoxColumn
        tbcComment.Name = "Comment"
        tbcComment.DataPropertyName = "Comment"
        tbcComment.HeaderText = "Bemerkung"
        tbcComment.Width = 100
        tbcComment.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' Hidden but required: the selection handler, EditExport and the post-dialog reselection
        ' all read it to identify the record.
        Dim tbcExportID As New DataGridViewTextBoxColumn
        tbcExportID.Name = "ExportID"
        tbcExportID.DataPropertyName = "ExportID"
        tbcExportID.HeaderText = "ExportID"
        tbcExportID.Width = 20

        With tbcExportID
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Visible = False
        End With

        ' Add order sets display order, so IsActive is column 0, the cell made current when a row
        ' is selected in code.
        With Me.DataGridViewMandateExports.Columns
            .Add(cbcIsActive)
            .Add(tbcDescription)
            .Add(tbcExportType)
            .Add(tbcComment)
            .Add(tbcExportID)
        End With

    End Sub

    ''' <summary>
    ''' Because _hasShown is False, the first event always runs setup whatever the visibility; after
    ''' that, setup needs Visible True and a prior hide, so the extra VisibleChanged that
    ''' accompanies Shown does nothing.
    ''' </summary>
    Private Sub FrmMandateExports_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown, Me.VisibleChanged
        If (Me._hasShown = False) OrElse (Me.Visible = True) Then
            Try
                If (Me._hasBeenInvisible = True) Then
                    ' Gates open before binding, but the handler is not attached until after the
                    ' first row is selected, so binding raises nothing into it; the direct call
                    ' below fills the pane instead.
                    Me._doGridEvents = True
                    Me._doValidateEvents = True


                    Me._hasShown = True
                    ' Validation precedes binding; a failure skips the rest, leaving
                    ' _hasBeenInvisible True so the next showing retries setup.
                    Me._mandateExports.Validate(ValidationLevel.Edit)
                    SetDataSource()
                    Me._hasShown = True

                    If Me.DataGridViewMandateExports.RowCount > 0 Then
                        Me.DataGridViewMandateExports.Visible = True
                        Me.DataGridViewMandateExports.Focus()

                        ' With FullRowSelect, making row 0's first cell current selects that whole
                        ' row.
                        Me.DataGridViewMandateExports.CurrentCell = Me.DataGridViewMandateExports.Rows(0).Cells(0)

                        DataGridViewMandateExports_SelectionChanged(Nothing, Nothing)
                    End If

                    ' Runs after the selection so the edit and delete buttons see a current row.
                    Me.ShowControls()
                    ' Paired with the RemoveHandler on hiding, so the handler is attached once per
                    ' visible period.
                    AddHandler DataGridViewMandateExports.SelectionChanged, AddressOf DataGridViewMandateExports_SelectionChanged

                    Me._hasBeenInvisible = False
                End If
            Catch ex As Exception
                Converter.Messenger.Message(153).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If
        ' On hiding, the binding is released and the pane emptied so stale details are not shown
        ' on the next showing, which rebinds anyway.
        If (Me.Visible = False) AndAlso (Me._hasShown = True) Then
            Me._hasBeenInvisible = True
            RemoveHandler DataGridViewMandateExports.SelectionChanged, AddressOf DataGridViewMandateExports_SelectionChanged
            Me._doGridEvents = False
            Me._doValidateEvents = False
            Me.DataGridViewMandateExports.DataSource = Nothing
            Me.TextBoxExportInfo.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Keys.Return and Keys.Enter are the same value (13); marking the key handled stops the grid's
    ''' own Enter move to the next row.
    ''' </summary>
    Private Sub DataGridViewMandateExports_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewMandateExports.KeyDown
        e.Handled = False
        If (e.KeyCode = Keys.Return) OrElse (e.KeyCode = Keys.Enter) Then
            e.Handled = True
            EditExport()
        End If
        If (e.KeyCode = Keys.Delete) Then
            e.Handled = True
            DeleteExport()
        End If
    End Sub
    ''' <summary>
    ''' Only a double-click on a cell or row header edits; column headers, which sort, and empty
    ''' grid area are ignored.
    ''' </summary>
    Private Sub DataGridViewMandateExports_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridViewMandateExports.MouseDoubleClick
        Dim hti As DataGridView.HitTestInfo = DirectCast(sender, DataGridView).HitTest(e.X, e.Y)
        If (hti.Type = DataGridViewHitTestType.Cell) Or (hti.Type = DataGridViewHitTestType.RowHeader) Then
            EditExport()
        End If
    End Sub

    Private Sub ToolStripButtonNewExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNewExport.Click
        NewExport()
    End Sub
    Private Sub ToolStripButtonEditExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonEditExport.Click
        EditExport()
    End Sub
    Private Sub ToolStripButtonDeleteExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteExport.Click
        DeleteExport()
    End Sub

    ''' <summary>
    ''' Only ExportType gets custom text; every other column keeps the grid's default formatting
    ''' because FormattingApplied stays False.
    ''' </summary>
    Private Sub DataGridViewMandateExports_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridViewMandateExports.CellFormatting
        Dim gridCell As DataGridViewCell = Nothing
        e.FormattingApplied = False

        ' A lookup that fails leaves gridCell Nothing and formatting is skipped.
        Try
            gridCell = Me.DataGridViewMandateExports.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Catch ex As Exception
        End Try

        If (gridCell IsNot Nothing) Then
            Select Case gridCell.OwningColumn.Name

                Case "ExportType"
                    ' DBNull passes this check; its cast to the enum throws and the catch shows an
                    ' empty cell.
                    If (e.Value IsNot Nothing) Then
                        Try
                            ' E.g. a value of Datev_Format_2018 displays "Datev-Format 2018
                            ' (7.0)"; a value matching none of the five cases keeps its raw text,
                            ' since FormattingApplied stays False.
                            Select Case CType(e.Value, MandateExportTypes)
                                Case MandateExportTypes.Datev_Format_2015
                                    e.Value = "Datev-Format 2015 (5.1)"
                                    e.FormattingApplied = True
                                Case MandateExportTypes.Datev_Format_2018
                                    e.Value = "Datev-Format 2018 (7.0)"
                                    e.FormattingApplied = True
                                Case MandateExportTypes.Datev_Unternehmen_Online
                                    e.Value = "Datev Unternehmen Online (XML 3.0)"
                                    e.FormattingApplied = True
                                Case MandateExportTypes.Datev_Unternehmen_Online_5
                                    e.Value = "Datev Unternehmen Online (XML 5.0)"
                                    e.FormattingApplied = True
                                Case MandateExportTypes.ELO_Archiv
                                    e.Value = "ELO-Archiv"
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
    ''' Attached only through AddHandler while the form is visible, and also called directly with
    ''' Nothing arguments after code selects a row; it fills the details pane from GetExportInfo
    ''' using the row's ExportID and ExportType, and the label from Description.
    ''' </summary>
    Private Sub DataGridViewMandateExports_SelectionChanged(sender As Object, e As EventArgs)
        Dim doIt As Boolean = True
        Dim currentRow As DataGridViewRow = Nothing

        If (Me._doGridEvents = False) Then
            doIt = False
        End If

        If (doIt = True) Then
            currentRow = Me.DataGridViewMandateExports.CurrentRow
            If (currentRow Is Nothing) Then
                doIt = False
            End If
        End If

        If (doIt = True) Then
            Try
                ' Selection events raised while the pane updates return early; Finally reopens the
                ' gate even if GetExportInfo throws.
                Me._doGridEvents = False
                TextBoxExportInfo.Text = _mandateExports.GetExportInfo(CInt(currentRow.Cells("ExportID").Value), CType(currentRow.Cells("ExportType").Value, MandateExportTypes))
                ToolStripLabelExportInfo.Text = currentRow.Cells("Description").Value.ToString
                Me._doGridEvents = True
                ShowControls()

            Catch ex As Exception
                Converter.Messenger.Message(153).Show(ex.Message & vbCrLf & ex.StackTrace)
            Finally
                Me._doGridEvents = True
            End Try
        End If


    End Sub
    ''' <summary>
    ''' Starts from the empty state (notice shown, grid and details hidden, edit/delete disabled),
    ''' then turns parts on: any rows show the grid and details, and a current row also enables edit
    ''' and delete.
    ''' </summary>
    Private Sub ShowControls()
        Me.LabelNoExports.Visible = True
        Me.DataGridViewMandateExports.Visible = False

        Me.SplitContainer1.Panel2.Visible = False

        Me.ToolStripButtonEditExport.Enabled = False
        Me.ToolStripButtonDeleteExport.Enabled = False

        If (Me.DataGridViewMandateExports.RowCount > 0) Then
            Me.LabelNoExports.Visible = False
            Me.DataGridViewMandateExports.Visible = True

            Me.SplitContainer1.Panel2.Visible = True

            If (Me.DataGridViewMandateExports.CurrentRow IsNot Nothing) Then
                Me.ToolStripButtonEditExport.Enabled = True
                Me.ToolStripButtonDeleteExport.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing first forces a full rebind, so changes made by a dialog or a delete appear even if
    ''' the same view object is returned; it also resets the current row, which callers reselect.
    ''' </summary>
    Private Sub SetDataSource()
        With Me.DataGridViewMandateExports
            .DataSource = Nothing
            .DataSource = Me._mandateExports.MandateExportsView
        End With

    End Sub
    Private Sub NewExport()
        Try
            ' -1 goes where EditExport passes the selected row's ExportID.
            Dim aktPopup = New dlgMandateExport(Me._mandateExports, -1)
            aktPopup.ShowDialog()
            aktPopup.Close()
            aktPopup.Dispose()
            ' The grid is rebound whatever the dialog result.
            SetDataSource()

            ShowControls()

            ' Only after OK is the dialog's ExportID sought; otherwise the current row stays
            ' wherever rebinding left it.
            If (aktPopup.DialogResult = Windows.Forms.DialogResult.OK) Then
                If (Me.DataGridViewMandateExports.RowCount > 0) Then
                    ' Every grid row is scanned for that ExportID; with no match nothing is
                    ' reselected.
                    Dim allRows = From currentRow As DataGridViewRow In Me.DataGridViewMandateExports.Rows Where CInt(currentRow.Cells("ExportID").Value) = aktPopup.ExportID
                    Dim allLineIDs As List(Of Integer) = (From currentRow As DataGridViewRow In allRows Select currentRow.Index).ToList
                    If (allLineIDs IsNot Nothing) AndAlso (allLineIDs.Count > 0) Then
                        Me.DataGridViewMandateExports.Visible = True
                        Me.DataGridViewMandateExports.Focus()

                        Me.DataGridViewMandateExports.CurrentCell = Me.DataGridViewMandateExports.Rows(allLineIDs(0)).Cells(0)

                        DataGridViewMandateExports_SelectionChanged(Nothing, Nothing)
                    End If
                End If
            End If
        Catch ex As Exception
            Converter.Messenger.Message(154).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Needs a current row and does nothing without one; like NewExport, it rebinds after the
    ''' dialog and reselects the saved record by ExportID, not by its former position.
    ''' </summary>
    Private Sub EditExport()
        Dim doIt As Boolean = True

        Dim currentRow As DataGridViewRow = Nothing
        currentRow = Me.DataGridViewMandateExports.CurrentRow
        If (currentRow Is Nothing) Then
            doIt = False
        End If

        If (doIt = True) Then
            Try
                Dim rowIndex As Integer = currentRow.Index
                Dim aktPopup = New dlgMandateExport(Me._mandateExports, CInt(currentRow.Cells("ExportID").Value))
                aktPopup.ShowDialog()
                aktPopup.Close()
                aktPopup.Dispose()
                SetDataSource()

                ShowControls()

                If (aktPopup.DialogResult = Windows.Forms.DialogResult.OK) Then
                    If (Me.DataGridViewMandateExports.RowCount > 0) Then
                        Dim allRows = From currentGridRow As DataGridViewRow In Me.DataGridViewMandateExports.Rows Where CInt(currentGridRow.Cells("ExportID").Value) = aktPopup.ExportID
                        Dim allLineIDs As List(Of Integer) = (From currentGridRow As DataGridViewRow In allRows Select currentGridRow.Index).ToList
                        If (allLineIDs IsNot Nothing) AndAlso (allLineIDs.Count > 0) Then
                            Me.DataGridViewMandateExports.Visible = True
                            Me.DataGridViewMandateExports.Focus()

                            Me.DataGridViewMandateExports.CurrentCell = Me.DataGridViewMandateExports.Rows(allLineIDs(0)).Cells(0)

                            DataGridViewMandateExports_SelectionChanged(Nothing, Nothing)
                        End If
                    End If
                End If
            Catch ex As Exception
                Converter.Messenger.Message(153).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub
    Private Sub DeleteExport()
        Dim doIt As Boolean = True
        Dim rowsCount As Integer = 0

        ' With no selected row there is no confirmation prompt and nothing happens.
        If (Me.DataGridViewMandateExports.SelectedRows Is Nothing OrElse Me.DataGridViewMandateExports.SelectedRows.Count = 0) Then
            doIt = False
        End If

        If (doIt = True) Then
            ' Deletion proceeds only when the confirmation message returns Yes.
            If (Converter.Messenger.Message(151).Show <> MsgBoxResult.Yes) Then
                doIt = False
            End If
        End If

        If (doIt = True) Then
            Try
                rowsCount = Me.DataGridViewMandateExports.SelectedRows.Count

                ' On Mono the grid raises SelectionChanged while it takes the deleted row away, with that row
                ' still current; the handler then fails. Rebinding below fills the info pane again.
                Me._doGridEvents = False
                For Each currentRow As DataGridViewRow In Me.DataGridViewMandateExports.SelectedRows
                    ' The data row behind the grid row is deleted (on Mono, Rows.Remove takes only the grid row away).
                    CType(currentRow.DataBoundItem, DataRowView).Delete()
                Next
                Me._doGridEvents = True

                ' Rebinding drops the deleted row from the grid; ShowControls then switches to the
                ' empty state if it was the last one.
                SetDataSource()
                ShowControls()

            Catch ex As Exception
                Converter.Messenger.Message(153).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If
    End Sub

End Class
