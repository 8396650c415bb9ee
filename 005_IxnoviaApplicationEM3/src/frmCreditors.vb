''' <summary>
''' Shows the creditors of a Creditors logic object in a read-only grid, with toolbar, keyboard and
''' double-click actions to add, edit, delete, import, export to Excel and filter them. After any
''' change to the data, the usual sequence is: validate through the logic object, rebind the grid to
''' its CreditorsView in SetDataSource, then let ShowControls switch between the grid and the "no
''' creditors" label and enable the buttons. SetDataSource also records the view's own RowFilter as
''' the base filter, and the filter box adds its text condition on top of that base filter. The grid
''' is unbound whenever the form becomes hidden and is rebound when it becomes visible again, so the
''' data is reloaded on each showing.
''' </summary>
Public Class frmCreditors
    ''' <summary>
    ''' Logic object given to the constructor; it supplies the view, validation, import, the usage
    ''' check before delete, and the parent data set and mandate settings.
    ''' </summary>
    Private _creditors As Creditors = Nothing
    ''' <summary>
    ''' View currently bound to the grid, replaced on every SetDataSource; the filter box writes its
    ''' RowFilter.
    ''' </summary>
    Private _currentCreditorsView As DataView = Nothing
    ''' <summary>
    ''' RowFilter the view had when it was bound; restored when the filter box is emptied and joined
    ''' with And to any typed filter.
    ''' </summary>
    Private _originalCreditorViewRowFilter As String = ""
    ''' <summary>
    ''' Set to False while the grid is rebound or filtered and back to True afterwards; also follows
    ''' the form's visibility.
    ''' </summary>
    Private _doGridEvents As Boolean = False
    ''' <summary>
    ''' True once the form has been shown; it separates the first showing from later hide/show
    ''' cycles.
    ''' </summary>
    Private _hasShown As Boolean = False
    ''' <summary>
    ''' Starts as True so the first Shown or VisibleChanged event loads the data; set again on
    ''' hiding so the next showing reloads.
    ''' </summary>
    Private _hasBeenInvisible As Boolean = True
    ''' <summary>
    ''' Switched on and off together with _doGridEvents as the form becomes visible or hidden.
    ''' </summary>
    Private _doValidateEvents As Boolean = False


    ' -----------------------------------------------------------------------------------------------------
    ' Initialisierung
    '

    Friend Sub New(ByVal logicObject As Creditors)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ' Hinzufügen eines Icons auf die ToolStrip

        ToolStripButtonNewCreditor.Image = GUI.Resources.Images32.[New]
        ToolStripButtonEditCreditor.Image = GUI.Resources.Images32.Changes
        ToolStripButtonDeleteCreditor.Image = GUI.Resources.Images32.Delete
        ToolStripButtonImportCreditors.Image = GUI.Resources.Images32.ImportB
        ToolStripButtonExcelExport.Image = GUI.Resources.Images32.Excel
        ' On Mono a ToolStripTextBox lays out at no width; its text box keeps the designer's width this way.
        ToolStripTextBoxFilter.TextBox.MinimumSize = New Size(150, 0)


        ' Any columns that FormatGrid might add are cleared again by SetDataBindings, which runs
        ' later.
        FormatGrid(DataGridViewCreditors)
        SetFormDefaults(Me)
        ' Only stored here; nothing is validated or bound until the form becomes visible.
        _creditors = logicObject

        ToolStrip1.Renderer = CreateToolStripRenderer()

        ' Builds the columns only; the DataSource is attached later, in the Shown/VisibleChanged
        ' handler.
        SetDataBindings()
    End Sub

    Private Sub SetDataBindings()
        With DataGridViewCreditors
            ' Without this, every column of the bound view would appear; only the six columns
            ' defined below are shown.
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .DataSource = Nothing
            ' Clearing first means a repeated call does not add the columns twice.
            .Columns.Clear()
            .RowTemplate.MinimumHeight = 25
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            ' Together with FullRowSelect, this lets DeleteSelectedCreditors act on several whole
            ' rows at once.
            .MultiSelect = True
            .ReadOnly = True

            Dim nameColumn As New DataGridViewTextBoxColumn
            With nameColumn
                .Name = "CreditorName"
                .DataPropertyName = "CreditorName"
                .HeaderText = "Kreditorbezeichnung"
                .Width = 200
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            Dim noColumn As New DataGridViewTextBoxColumn
            With noColumn
                .Name = "CreditorNo"
                .DataPropertyName = "CreditorNo"
                .HeaderText = "Kreditorennummer"
                .Width = 150
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            Dim vatColumn As New DataGridViewTextBoxColumn
            With vatColumn
                .Name = "VatID"
                .DataPropertyName = "VatID"
                .HeaderText = "USt-ID"
                .Width = 150
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            Dim debitorNoColumn As New DataGridViewTextBoxColumn
            With debitorNoColumn
                .Name = "DebitorNo"
                .DataPropertyName = "DebitorNo"
                .HeaderText = "Debitorennummer"
                .Width = 150
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            Dim storeNoColumn As New DataGridViewTextBoxColumn
            With storeNoColumn
                .Name = "StoreNo"
                .DataPropertyName = "StoreNo"
                .HeaderText = "Filialnummer"
                .Width = 150
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            ' Hidden key column, read by name as Cells!CreditorID in edit, delete and new-row
            ' lookup; its Name must stay "CreditorID".
            Dim IDColumn As New DataGridViewTextBoxColumn
            With IDColumn
                .Name = "CreditorID"
                .DataPropertyName = "CreditorID"
                .HeaderText = "CreditorID"
                .Width = 20
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With

            With .Columns
                ' Display order comes from the Add order, so the number column comes before the
                ' name column.
                .Add(noColumn)
                .Add(nameColumn)
                .Add(vatColumn)
                .Add(debitorNoColumn)
                .Add(storeNoColumn)
                .Add(IDColumn)
            End With
        End With
    End Sub

    ''' <summary>
    ''' Handles both Shown and VisibleChanged. On the first show, _hasShown is False, so the data is
    ''' loaded. A hidden form skips the first block and is unbound in the second. When the form
    ''' becomes visible again, Visible is True and _hasBeenInvisible is True, so it reloads once.
    ''' </summary>
    Private Sub FrmCreditors_Shown(sender As Object, e As EventArgs) Handles Me.Shown, MyBase.VisibleChanged
        If Not _hasShown OrElse Me.Visible Then
            Try
                ' Makes a second event for the same visible period (for example Shown after
                ' VisibleChanged) skip the reload.
                If _hasBeenInvisible Then
                    _hasBeenInvisible = False
                    _doGridEvents = True
                    _doValidateEvents = True
                    _hasShown = True

                    ' Validation runs before binding, as in the other paths that rebind after the
                    ' data may have changed.
                    _creditors.ValidateAll()
                    SetDataSource()
                    ' The guard is needed because Rows(0) would throw on an empty grid.
                    If DataGridViewCreditors.RowCount > 0 Then
                        DataGridViewCreditors.Visible = True
                        DataGridViewCreditors.Focus()
                        DataGridViewCreditors.CurrentCell = DataGridViewCreditors.Rows(0).Cells(0)
                    End If

                    ShowControls()
                End If
            Catch ex As Exception
                Messenger.Message(167).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If

        ' Drops the binding while hidden; the block above rebinds on the next showing.
        If Not Me.Visible AndAlso _hasShown Then
            _hasBeenInvisible = True
            _doGridEvents = False
            _doValidateEvents = False
            DataGridViewCreditors.DataSource = Nothing
        End If
    End Sub

    Private Sub DataGridViewCreditors_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewCreditors.KeyDown
        ' Setting Handled to True for Enter stops the grid's default move to the next row, so the
        ' edit opens on the current row.
        e.Handled = False

        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            e.Handled = True
            Call EditCreditor()
        End If

        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            Call DeleteSelectedCreditors()
        End If
    End Sub


    ' -----------------------------------------------------------------------------------------------------
    ' ToolStrip 1
    ' 

    Private Sub ToolStripButtonNewCreditor_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNewCreditor.Click
        Call NewCreditor()
    End Sub

    Private Sub ToolStripButtonEditCreditor_Click(sender As Object, e As EventArgs) Handles ToolStripButtonEditCreditor.Click
        Call EditCreditor()
    End Sub

    Private Sub ToolStripButtonDeleteCreditor_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteCreditor.Click
        Call DeleteSelectedCreditors()
    End Sub

    Private Sub ToolStripButtonImportCreditors_Click(sender As Object, e As EventArgs) Handles ToolStripButtonImportCreditors.Click
        Dim doImport As Boolean = True
        Dim fileName As String = ""
        Dim frmStatusInfo As frmStatusInfo = Nothing

        Try
            ' Datei auswählen
            Dim fileOpenDialog As New OpenFileDialog
            With fileOpenDialog
                .Title = "Datev-Datei mit Kreditorenstammdaten auswählen"
                .Multiselect = False
                .CheckFileExists = True
                ' Only OK continues; on Cancel, doImport becomes False and the rest of the method
                ' does nothing.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    fileName = .FileName
                    .Dispose()
                    fileOpenDialog = Nothing
                Else
                    doImport = False
                End If
            End With

            If doImport Then
                ' Daten einlesen
                frmStatusInfo = New frmStatusInfo("Kreditorenstammdaten einlesen ...")
                frmStatusInfo.Width = 455
                ' Show, Refresh and DoEvents let the status window paint before the read blocks
                ' the UI thread.
                frmStatusInfo.Show()
                frmStatusInfo.Refresh()
                Call My.Application.DoEvents()

                Dim log As New Log

                ' Problems found while reading are collected in log. A
                ' CreditorMasterDataReadFailedException goes to message 175 together with the file
                ' name.
                _creditors.ReadCreditorMasterData(log, fileName)
                ' If the mandate settings enable it, creditor accounts are assigned from the
                ' configured From–To range after the import.
                If _creditors.Parent.MandateSettings.MandateSettingsRow.SetCreditorAccountAutomatically Then
                    GlobalSessionMethods.SetCreditorAccounts(_creditors.Parent.MandateSettings.MandateSettingsRow.CreditorAccountAutomaticallyFrom, _creditors.Parent.MandateSettings.MandateSettingsRow.CreditorAccountAutomaticallyTo, _creditors.Parent.DataSet)
                End If

                ' The Finally block closes and disposes it as well, which covers the error paths
                ' after it was shown.
                frmStatusInfo.Close()
                frmStatusInfo.Dispose()

                ' Rebinding happens with grid events switched off; they are switched on again once
                ' the controls are updated.
                _doGridEvents = False
                _creditors.ValidateAll()
                SetDataSource()
                ShowControls()
                _doGridEvents = True

                ' wenn es ein Protokoll gibt
                If log.HasEntries Then
                    Messenger.Message(173).Show()
                    ' Log file goes to ArchivePath\Log\Kreditorenimport_<TimeStamp>.txt. If
                    ' writing or opening it fails, message 174 is shown and the import stays as
                    ' done.
                    Dim logFile As String = IO.Path.Combine(_creditors.Parent.MandateSettings.ArchivePath, "Log", "Kreditorenimport_" & TimeStamp & ".txt")
                    Try
                        log.LogToFile("Protokoll Kreditorenstammdaten", logFile)
                        ' Process.Start on a .txt path opens it with the program the shell
                        ' associates with that file type.
                        Process.Start(logFile)
                    Catch ex As Exception
                        Messenger.Message(174).Show(IO.Path.GetFileName(logFile), ex.Message)
                    End Try
                End If

                'Grid selektieren
                DataGridViewCreditors.Focus()
            End If
        Catch ex As CreditorMasterDataReadFailedException
            Messenger.Message(175).Show(fileName, ex.Message)
        Catch ex As Exception
            Messenger.Message(176).Show(ex.Message & vbNewLine & ex.StackTrace)
        Finally
            If frmStatusInfo IsNot Nothing Then
                frmStatusInfo.Close()
                frmStatusInfo.Dispose()
            End If
        End Try
    End Sub


    ' -----------------------------------------------------------------------------------------------------
    ' Grid Events
    '

    Private Sub DataGridViewCreditors_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridViewCreditors.MouseDoubleClick
        ' The hit test makes double-clicks on column headers or on empty grid space do nothing;
        ' only cells and row headers open the edit dialog.
        Dim hit As DataGridView.HitTestInfo = DirectCast(sender, DataGridView).HitTest(e.X, e.Y)

        If hit.Type = DataGridViewHitTestType.Cell Or hit.Type = DataGridViewHitTestType.RowHeader Then
            Call EditCreditor()
        End If
    End Sub


    ' --------------------------------------------------------------------
    ' Export
    ' 
    Private Sub ToolStripButtonExcelExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExcelExport.Click
        ' Exports only when the grid is bound and has rows; the grid itself is passed, so the rows
        ' it currently shows are exported.
        If DataGridViewCreditors.DataSource IsNot Nothing AndAlso DataGridViewCreditors.Rows.Count > 0 Then
            Try
                DataGridViewToExcel(DataGridViewCreditors, True)
            Catch ex As Exception
                MsgBox("Das Exportieren der Anzeige nach Excel hat nicht funktioniert." & vbNewLine _
                       & ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If
    End Sub


    ' --------------------------------------------------------------------
    ' Filter
    '

    Private Sub ToolStripTextBoxFilter_TextChanged(sender As Object, e As EventArgs) Handles ToolStripTextBoxFilter.TextChanged
        ' An empty filter box restores the base filter and skips building a LIKE expression.
        Dim doChangeFilter As Boolean = True

        _doGridEvents = False

        If ToolStripTextBoxFilter.Text = "" Then
            _currentCreditorsView.RowFilter = _originalCreditorViewRowFilter
            doChangeFilter = False
        End If

        If doChangeFilter Then
            Dim currentRowFilter As String
            Try
                ' Escaping keeps the typed text literal. For example, 50% becomes 50[%] and O'Neil
                ' becomes O''Neil, so neither acts as a wildcard nor ends the quoted string.
                Dim filterText As String = EscapeRowFilterValue(ToolStripTextBoxFilter.Text)
                ' Matches the text anywhere in any of the five shown columns. Convert to
                ' System.String lets LIKE work on these columns whatever their data type.
                currentRowFilter = String.Format("CreditorName LIKE '%{0}%' Or Convert(CreditorNo, 'System.String') LIKE '%{1}%' Or
                                                        Convert(VatID, 'System.String') LIKE '%{2}%' Or Convert(DebitorNo, 'System.String') LIKE '%{3}%' OR StoreNo LIKE '%{4}%'",
                                                        filterText, filterText, filterText, filterText, filterText)

                ' The base filter is wrapped in parentheses and joined with And, so typing can
                ' only narrow the list. For example, a base filter X gives "(X) And (CreditorName
                ' LIKE ...)".
                If _originalCreditorViewRowFilter.Trim <> "" Then currentRowFilter = "(" & _originalCreditorViewRowFilter & ") And (" & currentRowFilter & ")"

                _currentCreditorsView.RowFilter = currentRowFilter
            Catch ex As Exception
                ' If the expression is rejected, message 267 is shown and the view keeps its
                ' previous RowFilter.
                Messenger.Message(267).Show(ex.Message)
            End Try
        End If

        _doGridEvents = True

        ' After each filter change, the first remaining row becomes current.
        If DataGridViewCreditors.RowCount > 0 Then DataGridViewCreditors.CurrentCell = DataGridViewCreditors.Rows(0).Cells(0)

        ' Returns focus to the box so typing can continue after the grid selection changed.
        ToolStripTextBoxFilter.Focus()
    End Sub


    ' -----------------------------------------------------------------------------------------------------
    ' Hilfsfunktionen
    '

    Private Function EscapeRowFilterValue(ByVal value As String) As String
        ' Builds a DataView LIKE literal: apostrophes are doubled, and the bracket and wildcard
        ' characters are each wrapped in [ ].
        Dim result As New System.Text.StringBuilder
        For Each character As Char In value
            Select Case character
                Case "'"c
                    result.Append("''")
                Case "["c, "]"c, "*"c, "%"c
                    result.Append("[").Append(character).Append("]")
                Case Else
                    result.Append(character)
            End Select
        Next
        Return result.ToString
    End Function

    ''' <summary>
    ''' Starts from the empty state (label shown, edit and delete disabled) and turns the grid and
    ''' buttons on only when there are rows and a current row. RowCount must already reflect the new
    ''' binding.
    ''' </summary>
    Private Sub ShowControls()
        LabelNoCreditors.Visible = True
        DataGridViewCreditors.Visible = False

        ToolStripButtonEditCreditor.Enabled = False
        ToolStripButtonDeleteCreditor.Enabled = False

        If DataGridViewCreditors.RowCount > 0 Then
            LabelNoCreditors.Visible = False
            DataGridViewCreditors.Visible = True

            If DataGridViewCreditors.CurrentRow IsNot Nothing Then
                ToolStripButtonEditCreditor.Enabled = True
                ToolStripButtonDeleteCreditor.Enabled = True
            End If
        End If
    End Sub

    Private Sub SetDataSource()
        ' The RowFilter read here becomes the base filter that the filter box restores and
        ' combines with.
        _currentCreditorsView = _creditors.CreditorsView
        _originalCreditorViewRowFilter = _currentCreditorsView.RowFilter

        With DataGridViewCreditors
            ' Setting Nothing first makes the grid rebind even when CreditorsView returns the same
            ' view object.
            .DataSource = Nothing
            .DataSource = _currentCreditorsView
        End With
    End Sub

    Private Sub NewCreditor()
        Try
            ' -1 is passed as the creditor ID here, while EditCreditor passes the ID of the
            ' selected row.
            Dim frmCreditor As New dlgCreditor(_creditors,
                                                 -1)
            frmCreditor.ShowDialog()
            frmCreditor.Close()
            frmCreditor.Dispose()

            SetDataSource()
            ShowControls()
            ' If the box held text, clearing it fires the TextChanged handler, which restores the
            ' base filter and selects row 0. The code below may then move the selection to the new
            ' creditor.
            ToolStripTextBoxFilter.Text = ""

            If frmCreditor.DialogResult = DialogResult.OK Then
                ' --------------------------------------------
                ' Den neuen Kreditor markieren
                '
                ' Diesen in das Grid übertragen
                If DataGridViewCreditors.RowCount > 0 Then
                    Dim rowIndex As List(Of Integer)
                    ' Finds the grid rows whose hidden CreditorID equals the ID reported by the
                    ' dialog. The typed range variable casts each row back to DataGridViewRow.
                    rowIndex = (From currentRow As DataGridViewRow In DataGridViewCreditors.Rows.Cast(Of Object)()
                              Where CInt(currentRow.Cells!CreditorID.Value) = frmCreditor.CreditorID
                              Select currentRow.Index).ToList

                    If rowIndex IsNot Nothing AndAlso rowIndex.Count > 0 Then
                        DataGridViewCreditors.Visible = True
                        DataGridViewCreditors.Focus()
                        DataGridViewCreditors.CurrentCell = DataGridViewCreditors.Rows(rowIndex(0)).Cells(0)
                    End If
                End If
            End If
        Catch ex As Exception
            Messenger.Message(166).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

    Private Sub EditCreditor()
        Dim doEdit As Boolean = True
        Dim editRow As DataGridViewRow = Nothing
        Dim currentRowIndex As Integer = -1
        ' Without a current row there is nothing to edit and the method does nothing.
        editRow = DataGridViewCreditors.CurrentRow
        If editRow Is Nothing Then doEdit = False

        If doEdit Then
            Try
                Dim frmCreditor As dlgCreditor
                currentRowIndex = editRow.Index
                frmCreditor = New dlgCreditor(
                    _creditors,
                    CInt(editRow.Cells!CreditorID.Value))

                frmCreditor.ShowDialog()
                frmCreditor.Close()
                frmCreditor.Dispose()

                ' Unlike NewCreditor, this path runs ValidateAll again before rebinding.
                _creditors.ValidateAll()
                SetDataSource()
                ShowControls()
                ToolStripTextBoxFilter.Text = ""

                ' On OK, the selection follows the creditor's ID through the rebound list.
                If frmCreditor.DialogResult = DialogResult.OK Then
                    If DataGridViewCreditors.RowCount > 0 Then
                        Dim rowIndex As List(Of Integer)
                        rowIndex = (From currentGridRow As DataGridViewRow In DataGridViewCreditors.Rows.Cast(Of Object)()
                              Where CInt(currentGridRow.Cells!CreditorID.Value) = frmCreditor.CreditorID
                              Select currentGridRow.Index).ToList

                        If rowIndex IsNot Nothing AndAlso rowIndex.Count > 0 Then
                            DataGridViewCreditors.Visible = True
                            DataGridViewCreditors.Focus()
                            DataGridViewCreditors.CurrentCell = DataGridViewCreditors.Rows(rowIndex(0)).Cells(0)
                        End If
                    End If
                Else
                    DataGridViewCreditors.Visible = True
                    DataGridViewCreditors.Focus()
                    ' On any other result, the row at the grid position saved before the dialog
                    ' becomes current again, chosen by index rather than by ID.
                    DataGridViewCreditors.CurrentCell = DataGridViewCreditors.Rows(currentRowIndex).Cells(0)
                End If
            Catch ex As Exception
                Messenger.Message(167).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If
    End Sub

    Private Sub DeleteSelectedCreditors()
        Dim maxCount As Integer = 0
        Dim deletedCount As Integer = 0

        ' With nothing selected, the method returns before the confirmation prompt.
        If DataGridViewCreditors.SelectedRows Is Nothing OrElse DataGridViewCreditors.SelectedRows.Count = 0 Then Exit Sub

        ' Only a Yes answer to message 168 deletes anything.
        If Messenger.Message(168).Show = MsgBoxResult.Yes Then
            Try
                ' ---------------------------------------------------------------------------------------------
                ' Gehen wir ein Datagridview von das untere Ende nach vorne durch und löschen alle Zeilen, wenn
                ' die Einträge nicht gebraucht/verwendet werden
                '
                For Each selectedRow As DataGridViewRow In DataGridViewCreditors.SelectedRows
                    Dim creditorID As Integer

                    creditorID = CInt(selectedRow.Cells!CreditorID.Value)
                    ' Creditors still in use are kept and counted in maxCount; only unused ones
                    ' are deleted.
                    If Not _creditors.IsCreditorUsed(creditorID) Then
                        ' Deletes the data row behind the grid row (on Mono, Rows.Remove takes only the grid row away).
                        CType(selectedRow.DataBoundItem, DataRowView).Delete()
                        deletedCount = deletedCount + 1
                    Else
                        maxCount = maxCount + 1
                    End If
                Next

                'sich die Structur aufzureäumen
                _creditors.Parent.DataSet.tabCreditors.AcceptChanges()

                ' Anzeige aktualisieren
                SetDataSource()
                ' Rebinding and clearing the filter show the remaining creditors from the top.
                ShowControls()
                ToolStripTextBoxFilter.Text = ""
                ' Reports both counts. For example, 5 selected rows with 2 in use give "3" deleted
                ' and "2" kept.
                Messenger.Message(300).Show(deletedCount.ToString, maxCount.ToString)
            Catch ex As Exception
                Messenger.Message(167).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If
    End Sub
End Class
