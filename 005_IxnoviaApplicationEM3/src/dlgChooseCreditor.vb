' A modal picker that lists the rows of the Creditors object's CreditorsView and hands back the
' chosen creditor's ID through CreditorID. The constructor only builds the grid's fixed columns.
' Data is bound when the form is shown, and the row matching a preset CreditorID becomes current.
' Typing in the filter box lays a LIKE search over five columns on top of the RowFilter the view
' already carried. The new-creditor button opens dlgCreditor, rebinds, clears the search and
' selects the row it created, while OK or a double-click stores the current row's ID and closes
' with OK.
Imports System.Windows.Forms

Public Class dlgChooseCreditor
    Private _logicObject As Creditors = Nothing
    Private _currentCreditorsView As DataView = Nothing
    ''' <summary>
    ''' Captured in SetDataSource before any search runs, so it can be restored when the search is
    ''' emptied and ANDed into every search expression; each rebind refreshes it.
    ''' </summary>
    Private _originalCreditorViewRowFilter As String = ""

    Friend Sub New(ByVal logicObject As Creditors)
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Kept so that SetDataSource can fetch CreditorsView again after a rebind and the
        ' new-creditor dialog gets the same object.
        _logicObject = logicObject

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ToolStripButtonNewCreditor.Image = Ixnovia.GUI.Resources.Images32.[New]
        CenterToParent()
        Text = "Kreditor auswählen"
        FormatGrid(DataGridViewCreditors)
        ToolStrip1.Renderer = CreateToolStripRenderer()
        ' On Mono a ToolStripTextBox lays out at no width; its text box keeps the designer's width this way.
        ToolStripTextBoxFilter.TextBox.MinimumSize = New Size(174, 0)
        ' Only defines the columns; the grid's DataSource stays Nothing until the Shown handler
        ' binds it.
        SetDataBindings()
    End Sub

    Private Sub SetDataBindings()
        With DataGridViewCreditors
            ' Automatic column generation is off, so only the six columns added below appear, each
            ' bound to the view by DataPropertyName.
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .DataSource = Nothing
            .Columns.Clear()
            .RowTemplate.MinimumHeight = 25
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Together with wrapping, rows grow to fit long text, but only the displayed rows are
            ' measured.
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .MultiSelect = False
            .ReadOnly = True

            Dim creditorNameColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
            creditorNameColumn.Name = "CreditorName"
            creditorNameColumn.DataPropertyName = "CreditorName"
            creditorNameColumn.HeaderText = "Kreditorbezeichnung"
            creditorNameColumn.Width = 200
            creditorNameColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            Dim creditorNumberColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
            creditorNumberColumn.Name = "CreditorNo"
            creditorNumberColumn.DataPropertyName = "CreditorNo"
            creditorNumberColumn.HeaderText = "Kreditorennummer"
            creditorNumberColumn.Width = 120
            creditorNumberColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Dim ustColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
            ustColumn.Name = "VatID"
            ustColumn.DataPropertyName = "VatID"
            ustColumn.HeaderText = "USt-ID"
            ustColumn.Width = 120
            ustColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            Dim debitorColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
            debitorColumn.Name = "DebitorNo"
            debitorColumn.DataPropertyName = "DebitorNo"
            debitorColumn.HeaderText = "Debitorennummer"
            debitorColumn.Width = 120
            debitorColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Dim storeNumberColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
            storeNumberColumn.Name = "StoreNo"
            storeNumberColumn.DataPropertyName = "StoreNo"
            storeNumberColumn.HeaderText = "Filialnummer"
            storeNumberColumn.Width = 120
            storeNumberColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The hidden column exists so that the OK, double-click, Shown and new-creditor
            ' handlers can read the ID by the cell name "CreditorID".
            Dim creditorIDColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
            creditorIDColumn.Name = "CreditorID"
            creditorIDColumn.DataPropertyName = "CreditorID"
            creditorIDColumn.HeaderText = "CreditorID"
            creditorIDColumn.Width = 20
            With CType(creditorIDColumn, DataGridViewTextBoxColumn)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With

            ' Display order follows the Add order, so the number column comes first and Cells(0)
            ' elsewhere means the number cell.
            With DataGridViewCreditors.Columns
                .Add(creditorNumberColumn)
                .Add(creditorNameColumn)
                .Add(ustColumn)
                .Add(debitorColumn)
                .Add(storeNumberColumn)
                .Add(creditorIDColumn)
            End With
        End With ' grid
    End Sub

    ''' <summary>
    ''' A caller may set this before showing the dialog to preselect a row. An unset value is 0,
    ''' which still passes the "&gt; -1" test in the Shown handler. On Cancel it keeps its earlier
    ''' value.
    ''' </summary>
    Friend Property CreditorID() As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' With no current row, for example an empty grid or a search that matches nothing, OK does
        ' nothing and the dialog stays open.
        If DataGridViewCreditors.CurrentRow Is Nothing Then Exit Sub
        CreditorID = DataGridViewCreditors.CurrentRow.Cells("CreditorID").Value
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    Private Sub dlgChooseCreditor_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Anzeigen der Daten
        SetDataSource()

        Dim index As Integer = 0
        ' Example: CreditorID = 42 and the third row holds 42, so index becomes 2; if no row
        ' matches, index stays 0 and the first row is selected.
        If CreditorID > -1 Then
            Dim row As DataGridViewRow = (From currentRow In DataGridViewCreditors.Rows()
                                     Where CInt(CType(currentRow, DataGridViewRow).Cells("CreditorID").Value) = Me.CreditorID
                                     Select CType(currentRow, DataGridViewRow)).FirstOrDefault
            If Not row Is Nothing Then
                index = row.Index
            End If
        End If

        ' Needed because setting the scroll index or reading Rows(0) on an empty grid would throw.
        If DataGridViewCreditors.RowCount > 0 Then
            DataGridViewCreditors.FirstDisplayedScrollingRowIndex = index
            DataGridViewCreditors.CurrentCell = DataGridViewCreditors.Rows(index).Cells(0)
        End If
    End Sub

    Private Sub DataGridViewCreditors_DoubleClick(sender As Object, e As EventArgs) Handles DataGridViewCreditors.DoubleClick
        If Not DataGridViewCreditors.CurrentCell Is Nothing Then
            ' Only a data row's ID is read; the ID comes from the current row, which a
            ' double-click on, say, a header does not change.
            If DataGridViewCreditors.CurrentCell.RowIndex <> -1 Then
                CreditorID = DataGridViewCreditors.CurrentRow.Cells("CreditorID").Value
                DialogResult = System.Windows.Forms.DialogResult.OK
                Close()
            End If
        End If
    End Sub

    'Filtern der Kreditoren
    Private Sub ToolStripTextBoxFilter_TextChanged(sender As Object, e As EventArgs) Handles ToolStripTextBoxFilter.TextChanged
        ' Empty text removes the search, so all rows of the view show again.
        If CType(ToolStripTextBoxFilter, ToolStripTextBox).Text = "" Then
            ' Restores the view's original filter rather than clearing it, so its own restriction
            ' stays in force.
            _currentCreditorsView.RowFilter = _originalCreditorViewRowFilter
        Else

            ' RowFilter throws on an invalid expression, and the message is then shown at the
            ' filter box instead of escaping the handler.
            Try
                ' Wraps [, ], * and % in brackets so they match literally in a DataView LIKE, and
                ' doubles single quotes so the text cannot end the literal; for example O'Neil 50%
                ' becomes O''Neil 50[%].
                Dim strSearchText As String = System.Text.RegularExpressions.Regex.Replace(CType(ToolStripTextBoxFilter, ToolStripTextBox).Text, "[\[\]*%]", "[$0]").Replace("'", "''")
                'Formulieren des Filterausdruckes
                Dim strFilterExpression As String = String.Format("CreditorName LIKE '%{0}%' Or Convert(CreditorNo, 'System.String') LIKE '%{1}%' Or
                                                    Convert(VatID, 'System.String') LIKE '%{2}%' Or Convert(DebitorNo, 'System.String') LIKE '%{3}%' Or StoreNo LIKE '%{4}%'",
                                                    strSearchText,
                                                    strSearchText,
                                                    strSearchText,
                                                    strSearchText,
                                                    strSearchText)
                ' Numeric columns are converted to strings above so that LIKE can match any part
                ' of their digits. The result has the shape "(<original>) And (<search>)", so the
                ' search can only narrow the original filter.
                If _originalCreditorViewRowFilter.Trim <> "" Then strFilterExpression = "(" & _originalCreditorViewRowFilter & ") And (" & strFilterExpression & ")"

                ' The view is the grid's DataSource, so the grid shows the filtered rows as soon
                ' as this is set.
                _currentCreditorsView.RowFilter = strFilterExpression
            Catch ex As Exception
                Messenger.Message(Me.ToolStripTextBoxFilter).Show(ex.Message)
            End Try

        End If
    End Sub
    Private Sub SetDataSource()
        ' Called on Shown and after a new creditor is added; each call takes the view afresh and
        ' re-reads its RowFilter.
        _currentCreditorsView = _logicObject.CreditorsView
        ' The view's own filter (no "Keiner") stays under every search.
        _originalCreditorViewRowFilter = _currentCreditorsView.RowFilter
        With DataGridViewCreditors
            ' Clearing DataSource first makes the grid rebind even when the same view instance
            ' comes back.
            .DataSource = Nothing
            .DataSource = _currentCreditorsView
        End With
    End Sub

    Private Sub ToolStripButtonNewCreditor_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNewCreditor.Click
        Try
            Dim frm As New dlgCreditor(_logicObject, -1)
            frm.ShowDialog()
            ' The dialog is disposed here, but its DialogResult and CreditorID are still read
            ' below.
            frm.Dispose()
            ' The rebind comes before the search text is cleared. Clearing the text fires
            ' TextChanged, which restores the filter just captured, so an old search cannot hide
            ' the new row.
            SetDataSource()
            ShowControls()
            Me.ToolStripTextBoxFilter.Text = ""
            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                If Me.DataGridViewCreditors.RowCount > 0 Then

                    ' Finds each row whose CreditorID equals the ID the dialog reports; the first
                    ' match becomes current.
                    Dim rows As List(Of Integer) = (From currentRow In Me.DataGridViewCreditors.Rows()
                                                      Where CType(currentRow, DataGridViewRow).Cells("CreditorID").Value = frm.CreditorID
                                                      Select CType(currentRow, DataGridViewRow).Index).ToList
                    If Not rows Is Nothing AndAlso rows.Count > 0 Then
                        Me.DataGridViewCreditors.Visible = True
                        Me.DataGridViewCreditors.Focus()
                        ' Focusing first and then setting the current cell selects the whole row,
                        ' because the grid uses full-row selection.
                        Me.DataGridViewCreditors.CurrentCell = Me.DataGridViewCreditors.Rows(rows(0)).Cells(0)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Unlike filter errors, this shows the stack trace too and is anchored to the dialog
            ' itself.
            Messenger.Message(Me).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub
    Private Sub ShowControls()
        ' Hides the grid when the freshly bound view has no rows.
        Me.DataGridViewCreditors.Visible = False
        If Me.DataGridViewCreditors.RowCount > 0 Then
            Me.DataGridViewCreditors.Visible = True
        End If
    End Sub

End Class
