' Shows a master-detail editor for mapping tables. The upper grid lists each table by its field
' and table name, taken from the MappingTables object passed to the constructor. The lower grid
' lists the value pairs of whichever table row is current. Each time the form becomes visible it
' rebinds the tables grid, makes row 0 current, builds the value view and attaches the selection
' handler; each time it is hidden it detaches that handler and clears both data sources. Toolbar
' buttons, Enter, Delete and double-click lead to the create, rename, delete and CSV import/export
' actions, which change data through MappingTables, then rebind the grids and call ShowControls to
' match buttons and placeholder labels to the row count.
Imports Ixnovia.GUI.Resources

Friend Class frmMappingTables

    '---------------------------------------------------------------------------------------------
    ' variables for business logic - should be shared between different forms of (e.g. different Docs) for same document 
    '---------------------------------------------------------------------------------------------
    Private _mappingTables As MappingTables = Nothing

    '---------------------------------------------------------------------------------------------
    ' variables for gui controls - should be private per form (Doc)
    '---------------------------------------------------------------------------------------------
    ' corresponds to selection of gdv, but in programmatically selection we must avoid the backofice logic calls
    Private _doGridEvents As Boolean = False
    ''' <summary>
    ''' Becomes True on the first visible pass and is never reset. The hide branch of the
    ''' Shown/VisibleChanged handler requires it, so a hide before the first show does nothing.
    ''' </summary>
    Private _hasShown As Boolean = False
    ''' <summary>
    ''' Starts True so the first visible pass does the full binding. It is set False once binding is
    ''' done and back to True on hide, so binding and AddHandler run once per visible period, each
    ''' paired with one RemoveHandler.
    ''' </summary>
    Private _hasBeenInvisible As Boolean = True
    ''' <summary>
    ''' Toggled together with _doGridEvents: True while the form is visible and bound, False after
    ''' it is hidden.
    ''' </summary>
    Private _doValidateEvents As Boolean = False


#Region "Construction"

    ''' <summary>
    ''' form initialization (for calling forms)
    ''' </summary>
    ''' <param name="logicObject">for access the business logic</param>
    ''' <remarks></remarks>
    Friend Sub New(logicObject As MappingTables)
        ' This call is required by the designer.
        Me.InitializeComponent()

        'set images for toolstrip

        Me.ToolStripButtonCreateTable.Image = Images32.[New]
        Me.ToolStripButtonEditTable.Image = Images32.Changes
        Me.ToolStripButtonDeleteTable.Image = Images32.Delete
        Me.ToolStripButtonImportValues.Image = Images32.ImportB
        Me.ToolStripButtonExportValues.Image = Images32.ExportB

        ' Grid styling comes first; the column set is built afterwards by SetDataBindings.
        FormsStandards.FormatGrid(Me.DataGridViewTables)
        FormsStandards.FormatGrid(Me.DataGridViewValues)

        ' set first some form defaults ...
        FormsStandards.SetFormDefaults(Me)

        ' assign reference to business core
        _mappingTables = logicObject

        'Init ToolStripRenderer
        Me.ToolStripTables.Renderer = FormsStandards.CreateToolStripRenderer
        Me.ToolStripValues.Renderer = FormsStandards.CreateToolStripRenderer

        ' ... now set the grid columns
        SetDataBindings()

    End Sub

    ''' <summary>
    ''' Builds the fixed columns of both grids before any data source is set. With
    ''' AutoGenerateColumns off, only these columns appear, and each binds by DataPropertyName to
    ''' the view column of the same name.
    ''' </summary>
    Private Sub SetDataBindings()
        SetMappingTablesDataBinding()
        SetValuesDataBinding()
    End Sub

    Private Sub SetMappingTablesDataBinding()

        With Me.DataGridViewTables
            ' set grid properties
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' The data source is cleared first, so the columns are rebuilt on an unbound grid.
            .DataSource = Nothing

            .Columns.Clear()
            .RowTemplate.MinimumHeight = 25
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With

        Dim columnDef_FieldName As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        With columnDef_FieldName
            ' The column Name "FieldName" is how SelectionChanged and the edit, delete, import and
            ' export actions read the current row's field.
            .Name = "FieldName"
            .DataPropertyName = "FieldName"
            .HeaderText = "Feld"
            .MinimumWidth = 200
            ' All cells are read-only. Changes happen only through the toolbar actions and
            ' dialogs, never by in-grid editing.
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim columnDef_TableName As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        With columnDef_TableName
            .Name = "TableName"
            .DataPropertyName = "TableName"
            .HeaderText = "Tabellenname"
            .MinimumWidth = 200
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        With Me.DataGridViewTables.Columns
            .Add(columnDef_FieldName)
            .Add(columnDef_TableName)
        End With

    End Sub

    ''' <summary>
    ''' Lower grid: same settings as the tables grid, with Value and MappedValue columns for the
    ''' pairs of the selected table.
    ''' </summary>
    Private Sub SetValuesDataBinding()

        With Me.DataGridViewValues
            ' set grid properties
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .DataSource = Nothing

            .Columns.Clear()
            .RowTemplate.MinimumHeight = 25
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With

        Dim columnDef_Value As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        With columnDef_Value
            .Name = "Value"
            .DataPropertyName = "Value"
            .HeaderText = "Wert"
            .MinimumWidth = 200
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim columnDef_MappedValue As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        With columnDef_MappedValue
            .Name = "MappedValue"
            .DataPropertyName = "MappedValue"
            .HeaderText = "Umgesetzter Wert"
            .MinimumWidth = 200
            .ReadOnly = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        With Me.DataGridViewValues.Columns
            .Add(columnDef_Value)
            .Add(columnDef_MappedValue)
        End With

    End Sub

#End Region

#Region "Form events"

    ''' <summary>
    ''' Handles both Shown and VisibleChanged, so it runs again each time the shared form is hidden
    ''' and shown again. The outer test lets the first call through even before Visible is True. The
    ''' inner _hasBeenInvisible test stops repeated visible events from rebinding.
    ''' </summary>
    Private Sub frmMappingTables_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown, MyBase.VisibleChanged

        ' this form is shared among all EM3 docs, every doc has an form instance which is shared with the other doc forms
        ' in the event of initialization/shown we must be sure that we have valid data selected for displaying data in grid

        If _hasShown = False OrElse Me.Visible = True Then
            Try

                If _hasBeenInvisible = True Then

                    Me._doGridEvents = True
                    Me._doValidateEvents = True
                    _hasShown = True

                    ' set empty databinding - otherwise we have problems with modifying header text
                    With Me.DataGridViewTables
                        .DataSource = Nothing
                        .DataSource = _mappingTables.TablesView
                    End With

                    _hasShown = True
                    If Me.DataGridViewTables.RowCount > 0 Then
                        ' set focus to grid and set current cell
                        Me.DataGridViewTables.Visible = True
                        Me.DataGridViewTables.Focus()
                        ' Makes row 0 the current row that the SelectionChanged handler reads.
                        ' That handler is then called directly with Nothing arguments because it
                        ' is only attached further down.
                        Me.DataGridViewTables.CurrentCell = Me.DataGridViewTables.Rows(0).Cells(0)
                        ' build view to children
                        DataGridViewTables_SelectionChanged(Nothing, Nothing)
                    End If

                    ' set controls on visible
                    ShowControls()

                    'add sel change events
                    AddHandler DataGridViewTables.SelectionChanged, AddressOf DataGridViewTables_SelectionChanged

                    ' Marks the form as bound for this visible period. If anything above throws,
                    ' the flag stays True and the next visible event retries the whole setup.
                    _hasBeenInvisible = False
                End If

            Catch ex As Exception
                ' Errors are shown through the messenger with message and stack trace, not
                ' rethrown, so a failed bind leaves the form open.
                Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

        ' Hide branch. The handler is detached and grid events are switched off before the data
        ' sources are cleared, so the unbinding below cannot run SelectionChanged.
        If Me.Visible = False AndAlso _hasShown = True Then

            _hasBeenInvisible = True

            'remove sel change events
            RemoveHandler DataGridViewTables.SelectionChanged, AddressOf DataGridViewTables_SelectionChanged

            Me._doGridEvents = False
            Me._doValidateEvents = False

            ' set empty databinding - otherwise we have problems with modifying header text
            With Me.DataGridViewTables
                .DataSource = Nothing
            End With

            ' set empty databinding - otherwise we have problems with modifying header text
            With Me.DataGridViewValues
                .DataSource = Nothing
            End With

        End If

    End Sub

    Private Sub ToolStripButtonCreateTable_Click(sender As Object, e As EventArgs) Handles ToolStripButtonCreateTable.Click

        NewMappingTable()

    End Sub

    Private Sub ToolStripButtonDeleteTable_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteTable.Click

        Me.DeleteMappingTable()

    End Sub

    Private Sub ToolStripButtonEditTable_Click(sender As Object, e As EventArgs) Handles ToolStripButtonEditTable.Click

        Me.EditMappingTable()

    End Sub

    Private Sub ToolStripButtonExportValues_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExportValues.Click

        Me.ExportTableValues()

    End Sub

    Private Sub ToolStripButtonImportValues_Click(sender As Object, e As EventArgs) Handles ToolStripButtonImportValues.Click

        Me.ImportTableValues()

    End Sub

#End Region

#Region "DataGridViewParent"

    Private Sub DataGridViewTables_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewTables.KeyDown

        e.Handled = False

        ' Enter or Return opens the table dialog for the current row; Delete removes the current
        ' table. Handled keeps the grid's own handling of these keys from running as well.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then

            e.Handled = True
            Me.EditMappingTable()

        End If

        If e.KeyCode = Keys.Delete Then

            e.Handled = True
            Me.DeleteMappingTable()

        End If

    End Sub

    Private Sub DataGridViewTables_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridViewTables.MouseDoubleClick

        Dim hti As DataGridView.HitTestInfo = CType(sender, DataGridView).HitTest(e.X, e.Y)

        ' Only double-clicks on a data cell or a row header open the dialog. Clicks on column
        ' headers or empty grid area are ignored.
        If hti.Type = DataGridViewHitTestType.Cell Or hti.Type = DataGridViewHitTestType.RowHeader Then

            Me.EditMappingTable()

        End If

    End Sub

    ''' <summary>
    ''' if the user selects a mapping table in parent datagridview, we must assign its values
    ''' to the child datagridview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DataGridViewTables_SelectionChanged(sender As Object, e As EventArgs)

        ' doIt stays True only when grid events are enabled and a current row exists. Otherwise
        ' the value grid is left as it is.
        Dim doIt As Boolean = True
        Dim row As DataGridViewRow = Nothing

        ' set flag that we are selecting
        If Not _doGridEvents Then doIt = False
        ' check if parent datagridview eventhander could resume with current row
        If doIt Then
            row = Me.DataGridViewTables.CurrentRow
            If row Is Nothing Then doIt = False
        End If

        If doIt Then

            Try
                ' Grid events are off while the value grid is rebound, so any selection change
                ' raised meanwhile is ignored. If anything here throws, the flag stays False until
                ' the form is hidden and shown again.
                Me._doGridEvents = False

                ' set datasource for data grid
                Dim fieldName As String = CType(row.Cells("FieldName").Value, String)
                Dim tableName As String = CType(row.Cells("TableName").Value, String)

                SetDataSourceChild(fieldName, tableName)

                ToolStripLabelCurrentTable.Text = fieldName & ":" & tableName

                Me._doGridEvents = True

                ShowControls()

            Catch ex As Exception
                Converter.Messenger.Message(48).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Rebinds the tables grid to the current TablesView, then positions it. With either name empty
    ''' it falls back to row 0; otherwise it scans for the row matching both names. Example: after
    ''' adding field A with table T, the loop stops at the row showing A and T and makes it current,
    ''' matching the values SetDataSourceChild then shows.
    ''' </summary>
    Private Sub SetDataSourceParent(fieldName As String, tableName As String)

        With Me.DataGridViewTables
            .DataSource = Nothing
            .DataSource = _mappingTables.TablesView
        End With

        If String.IsNullOrEmpty(fieldName) OrElse String.IsNullOrEmpty(tableName) Then

            ' set default positon
            If Me.DataGridViewTables.Rows.Count > 0 AndAlso Me.DataGridViewTables.CurrentRow.Index <> 0 Then
                ' Default position is row 0. The index test skips this when the first row is
                ' already current.
                Me.DataGridViewTables.Rows(0).Selected = True
            End If

        Else

            ' set current pos in datagrid
            Dim upperBound As Integer = Me.DataGridViewTables.Rows.Count - 1
            Dim idx As Integer
            For idx = 0 To upperBound
                ' Cells(0) and Cells(1) are FieldName and TableName because of the column order
                ' set in SetMappingTablesDataBinding. If no row matches, the current row stays
                ' where the rebinding left it.
                If Me.DataGridViewTables.Rows(idx).Cells(0).Value.ToString = fieldName AndAlso Me.DataGridViewTables.Rows(idx).Cells(1).Value.ToString = tableName Then
                    ' already the same
                    If Me.DataGridViewTables.CurrentRow.Index = idx Then
                        ' do nothing
                    Else
                        ' set current cell on row
                        Me.DataGridViewTables.CurrentCell = Me.DataGridViewTables.Rows(idx).Cells(0)
                    End If
                    Exit For
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Clearing first drops the old binding before the view for this field and table pair is
    ''' attached.
    ''' </summary>
    Private Sub SetDataSourceChild(fieldName As String, tableName As String)
        With Me.DataGridViewValues
            .DataSource = Nothing
            .DataSource = _mappingTables.ValuesView(fieldName, tableName)
        End With
    End Sub

    ''' <summary>
    ''' Resets every button and label to the empty state, then enables edit, delete, import and
    ''' export and shows both grids only when the tables grid has rows. Create stays enabled either
    ''' way. The value grid is shown whenever a table exists, even one with no values, because only
    ''' the tables grid's row count is tested.
    ''' </summary>
    Private Sub ShowControls()

        Me.ToolStripButtonCreateTable.Enabled = True
        Me.ToolStripButtonEditTable.Enabled = False
        Me.ToolStripButtonDeleteTable.Enabled = False
        Me.ToolStripButtonImportValues.Enabled = False
        Me.ToolStripButtonExportValues.Enabled = False
        Me.LabelNoTables.Visible = True
        Me.LabelNoValues.Visible = True

        Me.ToolStripLabelCurrentTable.Text = String.Empty

        If Me.DataGridViewTables.RowCount > 0 Then
            Me.DataGridViewTables.Visible = True
            Me.LabelNoTables.Visible = False
            Me.ToolStripButtonEditTable.Enabled = True
            Me.ToolStripButtonDeleteTable.Enabled = True
            Me.ToolStripButtonImportValues.Enabled = True
            Me.DataGridViewValues.Visible = True
            Me.ToolStripButtonExportValues.Enabled = True
            Me.LabelNoValues.Visible = False
        Else
            Me.DataGridViewTables.Visible = False
            Me.LabelNoTables.Visible = True
            Me.DataGridViewValues.Visible = False
            Me.LabelNoValues.Visible = True
        End If

    End Sub

#End Region

#Region "Mapping table actions"

    ''' <summary>
    ''' Opens the table dialog with empty names. On OK it adds the table; if AddTable returns False
    ''' it shows a message with both names and stops without touching the grids. On success it
    ''' selects the new row and shows its values.
    ''' </summary>
    Private Sub NewMappingTable()

        Dim dlg As New dlgMappingTable(Me._mappingTables, String.Empty, String.Empty)

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then

            If Not _mappingTables.AddTable(dlg.FieldName, dlg.TableName) Then

                Converter.Messenger.Message(313).Show(dlg.FieldName, dlg.TableName)
                Exit Sub

            End If

            SetDataSourceParent(dlg.FieldName, dlg.TableName)
            SetDataSourceChild(dlg.FieldName, dlg.TableName)

            ShowControls()

        End If

        dlg.Close()
        dlg.Dispose()

    End Sub

    ''' <summary>
    ''' Only a change of table name is applied. Nothing happens when the dialog's table name is
    ''' blank or equal to the old one, and a rename onto an existing field/table pair is refused
    ''' with a message. Example: changing A:T to A:U checks ExistsTable(A, U), calls RenameTable(A,
    ''' T, A, U), then reselects A:U and shows its values.
    ''' </summary>
    Private Sub EditMappingTable()

        If Me.DataGridViewTables.CurrentRow Is Nothing Then
            Exit Sub
        End If

        Try
            ' Names are read from the row before the dialog opens; these old names are what
            ' RenameTable uses to find the table.
            Dim fieldName As String = CStr(Me.DataGridViewTables.CurrentRow.Cells("FieldName").Value)
            Dim TableName As String = CStr(Me.DataGridViewTables.CurrentRow.Cells("TableName").Value)

            Dim dlg As New dlgMappingTable(Me._mappingTables, fieldName, TableName)

            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then

                If Not String.IsNullOrWhiteSpace(dlg.TableName) AndAlso dlg.TableName <> TableName Then

                    If _mappingTables.ExistsTable(dlg.FieldName, dlg.TableName) Then
                        Converter.Messenger.Message(313).Show(dlg.FieldName, dlg.TableName)
                        Exit Sub
                    End If

                    _mappingTables.RenameTable(fieldName, TableName, dlg.FieldName, dlg.TableName)

                    SetDataSourceParent(dlg.FieldName, dlg.TableName)
                    SetDataSourceChild(dlg.FieldName, dlg.TableName)

                    ShowControls()

                End If

            End If

            dlg.Close()
            dlg.Dispose()

        Catch ex As Exception
            Converter.Messenger.Message(312).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current table, then rebinds the tables grid at its default first row. If any row
    ''' is left, that row's values are shown. When the last table goes, ShowControls hides both
    ''' grids.
    ''' </summary>
    Private Sub DeleteMappingTable()

        If Me.DataGridViewTables.CurrentRow Is Nothing Then
            Exit Sub
        End If

        Try
            Dim fieldName As String = CStr(Me.DataGridViewTables.CurrentRow.Cells("FieldName").Value)
            Dim TableName As String = CStr(Me.DataGridViewTables.CurrentRow.Cells("TableName").Value)

            _mappingTables.DeleteTable(fieldName, TableName)

            SetDataSourceParent(String.Empty, String.Empty)

            ' After the rebind there may be no current row, for example when no tables are left,
            ' so this test is needed before reading cells.
            If Me.DataGridViewTables.CurrentRow IsNot Nothing Then
                fieldName = CStr(Me.DataGridViewTables.CurrentRow.Cells("FieldName").Value)
                TableName = CStr(Me.DataGridViewTables.CurrentRow.Cells("TableName").Value)
                SetDataSourceChild(fieldName, TableName)
            End If

            ShowControls()

        Catch ex As Exception
            Converter.Messenger.Message(312).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Imports a CSV file into the current table. The value grid is rebound and controls are
    ''' refreshed even when the file dialog is cancelled.
    ''' </summary>
    Private Sub ImportTableValues()

        If Me.DataGridViewTables.CurrentRow Is Nothing Then
            Exit Sub
        End If

        Try
            Dim fieldName As String = CStr(Me.DataGridViewTables.CurrentRow.Cells("FieldName").Value)
            Dim TableName As String = CStr(Me.DataGridViewTables.CurrentRow.Cells("TableName").Value)

            Dim dlg As OpenFileDialog = New OpenFileDialog With {
                .Filter = "CSV-Dateien (*.csv)|*.csv|Alle Dateien|*.*"
            }

            If dlg.ShowDialog() = DialogResult.OK Then
                _mappingTables.ImportTableFromCsv(dlg.FileName, fieldName, TableName)
            End If

            ' Rebinding shows the imported values, since the view is fetched again from
            ' MappingTables.
            SetDataSourceChild(fieldName, TableName)

            ShowControls()

        Catch ex As Exception
            Converter.Messenger.Message(312).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current table's values to a CSV file chosen by the user. Nothing is written if
    ''' the dialog is cancelled, but the grid is still rebound.
    ''' </summary>
    Private Sub ExportTableValues()

        If Me.DataGridViewTables.CurrentRow Is Nothing Then
            Exit Sub
        End If

        Try
            Dim fieldName As String = CStr(Me.DataGridViewTables.CurrentRow.Cells("FieldName").Value)
            Dim TableName As String = CStr(Me.DataGridViewTables.CurrentRow.Cells("TableName").Value)

            Dim dlg As SaveFileDialog = New SaveFileDialog With {
                .Filter = "CSV-Dateien (*.csv)|*.csv|Alle Dateien|*.*"
            }

            If dlg.ShowDialog() = DialogResult.OK Then
                _mappingTables.ExportTableToCsv(dlg.FileName, fieldName, TableName)
            End If

            SetDataSourceChild(fieldName, TableName)

            ShowControls()

        Catch ex As Exception
            Converter.Messenger.Message(312).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

#End Region

End Class
