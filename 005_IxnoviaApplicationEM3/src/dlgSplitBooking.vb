' Lets the user split one booking set into several split bookings whose amounts must add up to its
' amount, and hands them back as SplitBooking objects. The constructor reads the booking set and
' an editable split table from the MandateBookings object, binds the table to the grid and
' computes the remainder. Each amount edit, deletion or row removal recomputes the remainder in
' _diffAmount, which also becomes the default amount of the next row begun in the table. Cells and
' rows are checked while the user moves through the grid; on Mono, which raises no row validation
' events, the same row check runs after the binding has moved. OK succeeds only at remainder zero
' and after all rows pass the row check again, and SplittedBookings then holds the result.
Imports System.Collections.Generic
Imports System.Data
Imports ixnoviaUniversal
Imports System.Windows.Forms
Friend Class dlgSplitBooking

    ''' <summary>
    ''' Supplies the booking set, the split table and the value checks; set once in the constructor.
    ''' </summary>
    Private _mandateBookings As MandateBookings = Nothing
    ''' <summary>
    ''' Booking set being split; passed to each ValidateValue call so values are checked against it.
    ''' </summary>
    Private _mandateBookingID As Integer = -1
    ''' <summary>
    ''' Compared lower-cased with "gegenkonto": that value shows the BookingKey column and checks
    ''' SplitAccount as a contra account, and any other value hides BookingKey and checks
    ''' SplitAccount as an account.
    ''' </summary>
    Private _splittingAccount As String = ""
    ''' <summary>
    ''' Remainder still to split: the booking set amount minus the sum of the split amounts. OK is
    ''' accepted only when it is zero.
    ''' </summary>
    Private _diffAmount As Decimal = 0
    Private _dtSplit As DataTable
    Private _errorProvider As New ErrorProvider
    ''' <summary>
    ''' Whether the finish question may be asked after the next row validation. It is cleared once
    ''' asked or after a refused row, and set again whenever the remainder turns nonzero.
    ''' </summary>
    Private _askForTakeOver As Boolean = True
    ''' <summary>
    ''' Row left on Mono with a numeric amount, waiting for ValidateRowLeft; Nothing when no row
    ''' needs that check.
    ''' </summary>
    Private _rowLeft As DataGridViewRow = Nothing
    ''' <summary>
    ''' Filled by FillSplitBookings only when OK succeeds; emptied on a failed attempt.
    ''' </summary>
    Private _SplittedBookings As New List(Of SplitBooking)

    Friend Sub New(ByVal logicObject As MandateBookings, ByVal mandateBookingID As Integer, ByVal splittingAccount As String)

        InitializeComponent()

        Me.ToolStripButtonDeleteSplittingBooking.Image = GUI.Resources.Images32.Delete
        Me.CenterToScreen()
        Me.KeyPreview = True

        _mandateBookings = logicObject
        _mandateBookingID = mandateBookingID
        _splittingAccount = splittingAccount
        _errorProvider = New ErrorProvider
        Me.ToolStripSplitBooking.Renderer = FormsStandards.CreateToolStripRenderer()

        ' SetDataBinding must run first, because CalcSplittableAmount parses LabelAmount and sets
        ' a default on _dtSplit, and both are prepared there.
        SetDataBinding()

        CalcSplittableAmount()

    End Sub

    Friend ReadOnly Property SplittedBookings() As List(Of SplitBooking)
        Get
            Return _SplittedBookings
        End Get
    End Property

#Region "Formular-Daten-Handling"

    Private Sub SetDataBinding()

        Dim mandateBooking As DataSession.tabDatevBookingSetsRow = _mandateBookings.GetBookingSet(_mandateBookingID)

        LabelAccount.Text = mandateBooking.Account.ToString()
        LabelContraAccount.Text = mandateBooking.ContraAccount.ToString()
        LabelAmount.Text = mandateBooking.BookingSetAmountEUR.ToString()
        ' The remainder starts at the full amount, before any split row counts.
        _diffAmount = mandateBooking.BookingSetAmountEUR
        LabelBookingKey.Text = mandateBooking.BookingKey.ToString()
        LabelBookingText.Text = mandateBooking.BookingText.ToString()
        LabelDate.Text = mandateBooking.VoucherDate.ToString("dd.MM.yyyy")
        LabelVoucherNo1.Text = mandateBooking.VoucherNo1.ToString()
        LabelRest.Text = mandateBooking.BookingSetAmountEUR.ToString()
        ' The split table for this booking text must hold the columns SplitAmount, BookingKey,
        ' BookingText and SplitAccount, which are looked up by name below and in the checks.
        _dtSplit = _mandateBookings.SplitTable(mandateBooking.BookingText)
        ' The columns below are looked up by the names of the table from SplitTable, so renaming a
        ' table column breaks these lookups. They are made here, one per table column, as the
        ' grid would generate them: generated columns are dropped again on Mono when the grid
        ' binds anew with AutoGenerateColumns off (as soon as the dialog is shown).
        Me.DataGridViewSplitBookings.AutoGenerateColumns = False
        For Each splitColumn As DataColumn In _dtSplit.Columns
            Me.DataGridViewSplitBookings.Columns.Add(New DataGridViewTextBoxColumn With {.Name = splitColumn.ColumnName, .DataPropertyName = splitColumn.ColumnName, .ValueType = splitColumn.DataType})
        Next
        Me.DataGridViewSplitBookings.DataSource = _dtSplit
        ' Mono raises no RowValidating/RowValidated: the row left is also checked and the finish question asked
        ' when the grid has moved to another row.
        AddHandler Me.BindingContext(_dtSplit).PositionChanged, Sub() If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf ValidateRowLeft))
        With Me.DataGridViewSplitBookings
            .AutoGenerateColumns = False
            ' Adding stays allowed so the grid keeps a new row for entry at the bottom; rows are
            ' removed only through the toolbar button.
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = True
            .RowTemplate.MinimumHeight = 25
            .CellBorderStyle = DataGridViewCellBorderStyle.Single

            Dim dgvc As DataGridViewColumn

            dgvc = Me.DataGridViewSplitBookings.Columns.Item("SplitAmount")


            dgvc.HeaderText = "Aufteilungsbetrag"
            dgvc.Width = 110
            dgvc.DefaultCellStyle.Format = "###,##0.00"
            dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            '' Ausgabe der BU-Spalte 
            dgvc = Me.DataGridViewSplitBookings.Columns.Item("BookingKey")
            dgvc.DataPropertyName = "BookingKey"
            dgvc.HeaderText = "BU"
            dgvc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvc.Width = 30
            dgvc.ReadOnly = False
            dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvc.DefaultCellStyle.Format = "#0"
            If _splittingAccount.Trim().ToLower() = "gegenkonto" Then
                Me.DataGridViewSplitBookings.Columns.Item("BookingKey").Visible = True
            Else
                Me.DataGridViewSplitBookings.Columns.Item("BookingKey").Visible = False
            End If

            '' Ausgabe des Buchungstextes
            dgvc = Me.DataGridViewSplitBookings.Columns.Item("BookingText")
            dgvc.HeaderText = "Buchungstext"
            dgvc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvc.Width = 250
            dgvc.ReadOnly = False
            dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgvc.Visible = True

            '' Ausgabe des Kontos
            dgvc = Me.DataGridViewSplitBookings.Columns.Item("SplitAccount")
            dgvc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvc.Width = 80
            dgvc.ReadOnly = False
            dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvc.Visible = True
            If _splittingAccount.Trim().ToLower() = "gegenkonto" Then
                Me.DataGridViewSplitBookings.Columns.Item("SplitAccount").HeaderText = "Gegenkonto"
            Else
                Me.DataGridViewSplitBookings.Columns.Item("SplitAccount").HeaderText = "Konto"
            End If
        End With

    End Sub

#End Region

#Region "Events and Methods for this Events"

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        ' Commits the open cell edit first, so a value still being typed counts in the sum and in
        ' the rows.
        Me.DataGridViewSplitBookings.EndEdit()
        If FillSplitBookings() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ToolStripButtonDeleteSplittingMandateBooking_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDeleteSplittingBooking.Click
        Dim i As Integer = -1
        Try
            ' CurrentRow is Nothing when no row is current; the exception this raises is caught
            ' and nothing is removed.
            i = DataGridViewSplitBookings.CurrentRow.Index
            ' If dropping the pending edit moves the current row, the index check below removes
            ' nothing, so no row other than the one the user was on is deleted.
            DataGridViewSplitBookings.CancelEdit()
            DataGridViewSplitBookings.CommitEdit(System.Windows.Forms.DataGridViewDataErrorContexts.Commit)
            If DataGridViewSplitBookings.CurrentRow.Index = i Then
                DataGridViewSplitBookings.Rows.Remove(DataGridViewSplitBookings.CurrentRow)
                ' The removed row is no row left to check (ValidateRowLeft).
                Me._rowLeft = Nothing
            End If

            CalcSplittableAmount()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub DlgAccountingSplit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' The split table is released however the dialog closes; the result lives on only in
        ' SplittedBookings.
        _dtSplit.Dispose()

    End Sub

    Private Sub DataGridViewSplitBookings_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewSplitBookings.CellEndEdit

        ' Summed after the edit ends: on Mono the typed value reaches the cell only after CellValidated.
        If DataGridViewSplitBookings.Columns(e.ColumnIndex).Name = "SplitAmount" Then
            CalcSplittableAmount()
        End If

    End Sub

    Private Sub DataGridViewSplitBookings_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridViewSplitBookings.CellValidating
        e.Cancel = False
        ' Only edited cells are checked, so leaving an untouched cell does not show a message
        ' again. IsCellValid shows its own message. Mono never marks the cell dirty: there the edit
        ' is seen by its text.
        If Me.DataGridViewSplitBookings.IsCurrentCellDirty OrElse Not Object.Equals(Me.DataGridViewSplitBookings.CurrentCell.EditedFormattedValue, Me.DataGridViewSplitBookings.CurrentCell.FormattedValue) Then
            ' A message id above zero refuses the value and keeps the focus in the cell.
            If IsCellValid(Me.DataGridViewSplitBookings.CurrentCell) > 0 Then
                e.Cancel = True
            End If
        End If


    End Sub

    Private Sub DataGridViewSplitBookings_RowValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridViewSplitBookings.RowValidating

        e.Cancel = False
        ' Set before the check so that a row which passes allows the finish question in
        ' RowValidated.
        Me._askForTakeOver = True
        ' Where the grid raises this, the row needs no check of ValidateRowLeft.
        Me._rowLeft = Nothing
        ' IsRowValid returns -1 for a valid row, 276 for a zero amount, 277 for a zero account, or
        ' the message id of a failing cell. IsCellValid has already shown the message for a
        ' failing cell, so only 276 and 277 are shown here.
        Dim msgid As Integer = IsRowValid(Me.DataGridViewSplitBookings.Rows(e.RowIndex))
        If msgid > -1 Then
            Me._askForTakeOver = False
            e.Cancel = True
            Select Case msgid
                Case 276
                    MESSENGER.Message(276).Show()
                Case 277
                    MESSENGER.Message(277).Show(_splittingAccount)
            End Select
        End If


    End Sub

    Private Sub DataGridViewSplitBookings_RowValidated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewSplitBookings.RowValidated

        ' Asks whether to finish when the remainder is exactly zero, the question has not been
        ' asked since the remainder last changed, and the row count, which includes the new row
        ' for entry, is above one. Example: amount 100 split into 60 and 40 gives remainder 0, so
        ' the question is asked, and yes runs the OK path.
        If Me._diffAmount = 0 And Me._askForTakeOver = True AndAlso Me.DataGridViewSplitBookings.Rows.Count > 1 Then
            ' Cleared first, so the question is not repeated until CalcSplittableAmount sees a
            ' nonzero remainder.
            Me._askForTakeOver = False
            If MESSENGER.Message(279).Show() = vbYes Then
                ' If OK refuses (remainder or a row check), the dialog stays open after its
                ' message.
                Me.OK_Button_Click(Nothing, Nothing)
            End If

        End If

    End Sub

    Private Sub DlgAccountingSplit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        e.Handled = False
        ' Escape closes the dialog only outside cell edit mode; during an edit the key is left to
        ' the grid. KeyPreview, set in the constructor, lets the form see the key first.
        If Not Me.DataGridViewSplitBookings.IsCurrentCellInEditMode Then
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Escape
                    e.Handled = True
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
            End Select
        End If

    End Sub

    Private Sub DlgAccountingSplit_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        Me.DataGridViewSplitBookings.Focus()
        Try
            ' Starts editing the amount of the last row, the new row for entry, with its text
            ' selected. Any exception here, for instance when that row or cell is missing, is
            ' ignored.
            Me.DataGridViewSplitBookings.CurrentCell = Me.DataGridViewSplitBookings.Rows(Me.DataGridViewSplitBookings.Rows.Count - 1).Cells("SplitAmount")
            Me.DataGridViewSplitBookings.BeginEdit(True)
        Catch ex As Exception

        End Try


    End Sub

    Private Sub DataGridViewSplitBookings_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewSplitBookings.RowEnter

        ' Mono's bound grid begins one new row at a time only so: a row begun before is taken into the table when
        ' the new row is entered (beginning the next one would cancel it), and when the grid drops its new row
        ' while it begins a row in the binding, the new row is set up again below the begun row (following the
        ' binding to that row, the grid would begin a second one there).
        If Me.DataGridViewSplitBookings.Rows(e.RowIndex).IsNewRow Then
            If Me.DataGridViewSplitBookings.Rows(e.RowIndex).DataBoundItem Is Nothing Then
                Me.BindingContext(_dtSplit).EndCurrentEdit()
            Else
                Me.DataGridViewSplitBookings.AllowUserToAddRows = False
                Me.DataGridViewSplitBookings.AllowUserToAddRows = True
            End If
        End If

    End Sub

    Private Sub DataGridViewSplitBookings_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewSplitBookings.RowLeave

        ' Mono raises RowLeave also between the cells of one row: the row is checked when the binding has moved.
        ' A row without an amount is no split booking (see FillSplitBookings).
        If Not Me.DataGridViewSplitBookings.Rows(e.RowIndex).IsNewRow Then
            Me._rowLeft = If(IsNumeric(Me.DataGridViewSplitBookings.Rows(e.RowIndex).Cells("SplitAmount").Value), Me.DataGridViewSplitBookings.Rows(e.RowIndex), Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Runs after the move: while Mono's binding takes a begun row into the table, it moves the grid
    ''' on and back. The row left is checked once; as Mono cannot refuse the move, the grid goes back
    ''' to a refused row (a row begun meanwhile is dropped), which leaves no row to check. Nothing is
    ''' done once the dialog is closed.
    ''' </summary>
    Private Sub ValidateRowLeft()

        If Me.DialogResult <> System.Windows.Forms.DialogResult.None Then Return
        Dim rowLeft As DataGridViewRow = Me._rowLeft
        Me._rowLeft = Nothing
        ' An index of -1 means the row is no longer in the grid, and a row that is still current
        ' means the grid did not really move away.
        If rowLeft IsNot Nothing AndAlso rowLeft.Index > -1 AndAlso rowLeft IsNot Me.DataGridViewSplitBookings.CurrentRow Then
            ' RowValidating reads only the row index of these arguments.
            Dim rowCheck As New DataGridViewCellCancelEventArgs(0, rowLeft.Index)
            DataGridViewSplitBookings_RowValidating(Nothing, rowCheck)
            If rowCheck.Cancel Then
                Me.BindingContext(_dtSplit).CancelCurrentEdit()
                Me.DataGridViewSplitBookings.CurrentCell = rowLeft.Cells("SplitAmount")
                Me._rowLeft = Nothing
            End If
        End If
        ' Runs after each move even with no row to check, so where the grid raises no RowValidated
        ' the finish question still follows once the remainder is zero.
        DataGridViewSplitBookings_RowValidated(Nothing, Nothing)

    End Sub

    Private Sub DataGridViewSplitBookings_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridViewSplitBookings.RowsRemoved

        ' Only a removal that leaves a data row at the old index recomputes here. Example: with
        ' data rows 0 and 1 and the new row 2, removing row 1 puts the new row at index 1, so
        ' nothing is recomputed; the toolbar button recalculates on its own.
        If e.RowIndex < Me.DataGridViewSplitBookings.Rows.Count Then
            If Not Me.DataGridViewSplitBookings.Rows(e.RowIndex).IsNewRow Then
                CalcSplittableAmount()
            End If
        End If


    End Sub

    Private Sub DataGridViewSplitBookings_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridViewSplitBookings.DataError
        ' Handling the event keeps the grid from showing its default error dialog for data errors
        ' such as a value that cannot be converted to the column type.
        e.Cancel = True
    End Sub

#End Region 'Events and Methods for this Events

    Private Function FillSplitBookings() As Boolean

        Dim result As Boolean = True
        ' Emptied first, so a refused attempt leaves no partial result.
        Me.SplittedBookings.Clear()
        ' The remainder is recomputed from the grid after EndEdit and compared unrounded, while
        ' LabelRest shows it rounded to two places.
        CalcSplittableAmount()

        If Me._diffAmount <> 0 Then
            result = False
            MESSENGER.Message(278).Show()
        Else
            For Each dgvr As DataGridViewRow In Me.DataGridViewSplitBookings.Rows
                ' A row without an amount is no split booking (Mono's bound grid adds empty rows on a click).
                If Not dgvr.IsNewRow AndAlso IsNumeric(dgvr.Cells("SplitAmount").Value) Then
                    ' Mono raises no RowValidating: a row that its check refuses is not taken over.
                    Dim rowCheck As New DataGridViewCellCancelEventArgs(0, dgvr.Index)
                    DataGridViewSplitBookings_RowValidating(Nothing, rowCheck)
                    If rowCheck.Cancel Then
                        Me.SplittedBookings.Clear()
                        Return False
                    End If
                    Dim SpBooking As New SplitBooking
                    With SpBooking
                        .SplitAccountName = Me._splittingAccount
                        ' The row check above has already refused a zero amount and a zero
                        ' account.
                        .Amount = CDec(dgvr.Cells("SplitAmount").Value)
                        .SplitAccount = CInt(dgvr.Cells("SplitAccount").Value)
                        ' An empty cell becomes booking key 0, because DBNull gives an empty
                        ' string; whitespace also counts as empty.
                        If dgvr.Cells("BookingKey").Value.ToString.Trim.Length > 0 Then
                            .BookingKEy = CInt(dgvr.Cells("BookingKey").Value)
                        Else
                            .BookingKEy = 0
                        End If
                        ' Whitespace-only text is stored as an empty string; other text is kept
                        ' untrimmed.
                        If dgvr.Cells("BookingText").Value.ToString.Trim.Length > 0 Then
                            .BookingText = dgvr.Cells("BookingText").Value.ToString()
                        Else
                            .BookingText = ""
                        End If
                    End With
                    Me.SplittedBookings.Add(SpBooking)
                End If
            Next
        End If

        Return result

    End Function

    Friend Sub CalcSplittableAmount()

        ' The base amount is parsed back from the label text, which SetDataBinding wrote from the
        ' booking set amount under the current culture.
        Dim baseAmount As Decimal = CDec(Me.LabelAmount.Text)
        Dim amount As Decimal = 0

        For Each dgvr As DataGridViewRow In Me.DataGridViewSplitBookings.Rows
            Try
                ' Amounts are subtracted by adding their negation. A value that CDec cannot
                ' convert throws and is skipped, so it adds nothing to the sum.
                Dim dl As Decimal = CDec(dgvr.Cells("SplitAmount").Value) * (-1)
                amount = amount + dl
            Catch ex As Exception

            End Try
        Next
        ' Example: base 100 with split rows 60 and 30 gives amount -90 and remainder 10; a third
        ' row of 10 brings the remainder to 0.
        _diffAmount = baseAmount + amount
        Me.LabelRest.Text = Format(System.Math.Round(_diffAmount, 2), "###,##0.00")
        Me._errorProvider.SetError(Me.LabelRest, "")

        ' The error sign marks an oversplit in the booking's direction: a negative remainder for a
        ' positive base, and a positive remainder for a zero or negative base. Example: base -100
        ' with a split of -120 gives amount 120 and remainder 20, which is marked.
        If baseAmount > 0 Then
            If _diffAmount < 0 Then
                Me._errorProvider.SetError(Me.LabelRest, "Die Summe der aufgeteilten Beträge ist größer als die Summe des Ursprungsbetrages!")
            End If
        Else
            If _diffAmount > 0 Then
                Me._errorProvider.SetError(Me.LabelRest, "Die Summe der aufgeteilten Beträge ist größer als die Summe des Ursprungsbetrages!")
            End If
        End If

        ' A nonzero remainder enables the finish question again, so it is asked again when the
        ' remainder returns to zero.
        If Me._diffAmount <> 0 Then
            Me._askForTakeOver = True
        End If
        ' The next row begun in the table gets the remainder as its default amount, so with 40
        ' still open a new row starts at 40.
        _dtSplit.Columns("SplitAmount").DefaultValue = _diffAmount

    End Sub

    ''' <summary>
    ''' Checks in order: access to the bound item, each cell while the grid's current row is dirty,
    ''' then a zero amount (276), then a zero account (277). The first failing cell is selected, and
    ''' the cell checks run whichever row is passed.
    ''' </summary>
    Friend Function IsRowValid(ByVal dgvr As DataGridViewRow) As Integer

        Dim result As Integer = -1
        Dim isValid As Boolean = True

        Try
            ' Only an exception from reading DataBoundItem makes the row invalid here; a Nothing
            ' item still passes.
            If Not dgvr.DataBoundItem Is Nothing Then
                isValid = True
            End If
        Catch ex As Exception
            isValid = False
        End Try

        If isValid Then
            If Me.DataGridViewSplitBookings.IsCurrentRowDirty Then
                Try
                    ' The first cell whose check reports a message id stops the loop. An exception
                    ' ends the cell checks without failing the row.
                    For Each dgvc As DataGridViewCell In dgvr.Cells
                        result = Me.IsCellValid(dgvc)
                        If result > -1 Then
                            dgvc.Selected = True
                            isValid = False
                            Exit For
                        End If
                    Next
                Catch ex As Exception

                End Try
            End If
        End If
        If isValid Then
            Select Case System.Convert.ToDecimal(dgvr.Cells("SplitAmount").Value)
                Case 0
                    dgvr.Cells("SplitAmount").Selected = True
                    result = 276
            End Select

            If result = -1 Then
                Select Case System.Convert.ToInt32(dgvr.Cells("SplitAccount").Value)
                    Case 0
                        dgvr.Cells("SplitAccount").Selected = True
                        result = 277
                End Select
            End If
        End If


        Return result

    End Function

    Private Function IsCellValid(ByVal dgc As DataGridViewCell) As Integer
        Dim propertyName As String = Me.DataGridViewSplitBookings.Columns(dgc.ColumnIndex).Name.ToLower
        ' Columns outside the four names below keep this fresh result.
        Dim result As New ValidateResult With {.LogicObject = Me}

        Select Case propertyName
            Case "splitamount"
                result = _mandateBookings.ValidateValue(dgc.EditedFormattedValue.ToString, "BookingSetAmountEUR", Me._mandateBookingID)
            Case "bookingtext"
                result = _mandateBookings.ValidateValue(dgc.EditedFormattedValue.ToString, "BookingText", Me._mandateBookingID)
            Case "bookingkey"
                result = _mandateBookings.ValidateValue(dgc.EditedFormattedValue.ToString, "BookingKey", Me._mandateBookingID)
            Case "splitaccount"
                ' The account column is checked against the booking set's ContraAccount or Account
                ' field, matching the header set in SetDataBinding.
                If _splittingAccount.ToLower() = "gegenkonto" Then
                    result = _mandateBookings.ValidateValue(dgc.EditedFormattedValue.ToString, "ContraAccount", Me._mandateBookingID)
                Else
                    result = _mandateBookings.ValidateValue(dgc.EditedFormattedValue.ToString, "Account", Me._mandateBookingID)
                End If
        End Select
        If Not result.IsValid Then
            ' The message is shown here, so callers only act on the returned id.
            MESSENGER.Message(result.MessageID).Show(result.MsgParams)
        End If

        Return result.MessageID

    End Function

End Class
