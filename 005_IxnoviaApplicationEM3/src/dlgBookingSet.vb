' A modal dialog that creates or edits one row of the DATEV booking sets table for an invoice,
' with every text box and both combo boxes bound directly to that row's columns, so edits land in
' the row as each box validates. The constructor obtains the row through MandateBookings, and the
' per-box Validating handler normalizes the text and asks the logic object to check it, reporting
' failures through an ErrorProvider. Shown runs a whole-form check and colors the fields the error
' log lists as logical errors. On OK, FormClosing repeats the whole-form check and, only if it
' passes, commits the row and carries voucher date, voucher number, booked state and booking
' period over to the invoice. On Cancel a new row is removed and an existing one is rolled back,
' while the _doValidateEvents and _formClosing flags keep the per-control handlers quiet during
' the first check and while closing.
Imports System.ComponentModel
Imports ixnoviaUniversal

Friend Class dlgBookingSet

#Region "private variables"

    ''' <summary>
    ''' Supplies the row, the lookup views, single-value validation, the error log and the invoice
    ''' updates; every handler in the dialog works through it.
    ''' </summary>
    Private _logicObject As MandateBookings = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    Private _toolTip As ToolTip = Nothing

    ''' <summary>
    ''' Only read when _bookingSetID is -1, as the invoice the new row is created for.
    ''' </summary>
    Private _invoiceID As Integer = -1
    ''' <summary>
    ''' -1 means a new row is created; any other value is the ID of an existing row to load.
    ''' </summary>
    Private _bookingSetID As Integer = -1

    ''' <summary>
    ''' Set once in SetDataBinding and edited in place by the bindings, so AcceptChanges or
    ''' RejectChanges at closing decides what survives.
    ''' </summary>
    Private _bookingSetRow As DataSession.tabDatevBookingSetsRow = Nothing
    Private _allBookingSets As List(Of DataSession.tabDatevBookingSetsRow) = Nothing

    ''' <summary>
    ''' Snapshots taken when the row is loaded; at OK they are compared with the row to decide
    ''' whether the voucher date or number must be pushed to the invoice.
    ''' </summary>
    Private _originalVoucherDate As Date = Date.MinValue
    Private _originalVoucherNo As String = ""

    ''' <summary>
    ''' This variable is true if a logical error is displayed and a control gets the focus (influences the back color of the control).
    ''' </summary>
    Private _hasLogicalError As Boolean = False

    ''' <summary>
    ''' Stays False until Shown has finished the initial whole-form check, so Validating, GotFocus
    ''' and LostFocus do nothing while the form is set up and first checked.
    ''' </summary>
    Private _doValidateEvents As Boolean = False

    ''' <summary>
    ''' While True, Validating and ValidateForm skip their checks, so a box holding a bad value
    ''' cannot hold the form open when it is being closed.
    ''' </summary>
    Private _formClosing As Boolean = False

#End Region

    ''' <summary>
    ''' Initializes a new instance of the <see cref="dlgBookingSet"/> class.
    ''' </summary>
    ''' <param name="logicObject">The logic object.</param>
    ''' <param name="bookingSetID">The booking set identifier.</param>
    ''' <param name="invoiceID">The invoice identifier.</param>
    Friend Sub New(logicObject As MandateBookings, bookingSetID As Integer, invoiceID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        CenterToParent()

        ' Lets the form's KeyDown see Enter, Escape and the keypad minus and plus keys before the
        ' focused control does.
        KeyPreview = True

        _logicObject = logicObject
        _bookingSetID = bookingSetID
        _invoiceID = invoiceID

        _toolTip = New ToolTip()

        ' NeverBlink keeps the error icon static next to the faulty box.
        _errorProvider = New ErrorProvider With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}

        ' DropDownList allows only items from the bound lists, so free text cannot be typed into
        ' either combo box.
        ComboBox13b.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxCurrency.DropDownStyle = ComboBoxStyle.DropDownList

        ' The title depends only on the ID: -1 gives the create caption, any other value the edit
        ' caption.
        Select Case _bookingSetID
            Case = -1
                Text = "Neuen Buchungssatz anlegen"
            Case Else
                Text = "Buchungssatz bearbeiten"
        End Select

        ' Must run after the fields above are set, because it reads _logicObject, _bookingSetID
        ' and _invoiceID.
        SetDataBinding()

    End Sub

    ''' <summary>
    ''' Sets the data bindings.
    ''' </summary>
    Private Sub SetDataBinding()

        ' With -1 a fresh row is created for the invoice; otherwise the stored row is fetched by
        ' its ID.
        If _bookingSetID = -1 Then

            _bookingSetRow = _logicObject.CreateBookingSet(_invoiceID)

        Else

            _bookingSetRow = _logicObject.GetBookingSet(_bookingSetID)

        End If

        ' Only the date part is kept, so a change in the time of day alone does not count as a
        ' changed voucher date at OK.
        _originalVoucherDate = _bookingSetRow.VoucherDate.Date
        _originalVoucherNo = _bookingSetRow.VoucherNo1

        With TextBoxAmountEUR.DataBindings
            .Clear()
            ' Formatting is on and the value is parsed back into the row when the box validates; a
            ' DBNull column shows as 0, and the format gives two decimals with group separators,
            ' so 1234.5 is shown with its thousands separator and two decimal places.
            .Add("Text", _bookingSetRow, "BookingSetAmountEUR", True, DataSourceUpdateMode.OnValidation, 0, "#,##0.00")
        End With

        With TextBoxDebitCredit.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "DebitCredit")
        End With

        With TextBoxBookingKey.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "BookingKey")
        End With

        With TextBoxContraAccount.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "ContraAccount")
        End With

        With TextBoxVoucherNo1.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "VoucherNo1")
        End With

        With TextBoxVoucherNo2.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "VoucherNo2")
        End With

        With TextBoxVoucherDate.DataBindings
            .Clear()
            ' Parsed back on validation; a DBNull column is shown as an empty Date, and values
            ' appear as day.month.four-digit year.
            .Add("Text", _bookingSetRow, "VoucherDate", True, DataSourceUpdateMode.OnValidation, New Date, "dd.MM.yyyy")
        End With

        With TextBoxAccount.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "Account")
        End With

        With TextBoxBookingText.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "BookingText")
        End With

        ' Code serves as both the displayed and the stored member, so the row's Currency column
        ' holds the currency code itself.
        ComboBoxCurrency.DataSource = _logicObject.CurrencyView
        ComboBoxCurrency.DisplayMember = "Code"
        ComboBoxCurrency.ValueMember = "Code"

        With ComboBoxCurrency.DataBindings
            .Clear()
            .Add("SelectedValue", _bookingSetRow, "Currency")
        End With

        With TextBoxForeignAmount.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "ForeignCurrencyAmount", True, DataSourceUpdateMode.OnValidation, 0, "#,##0.00")
        End With

        With TextBoxExchangeRate.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "CurrencyExchangeRate")
        End With

        With TextBoxEUInfo.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "EUInfo")
        End With

        _toolTip.SetToolTip(ComboBox13b, _logicObject.Get_L_L_InfoText)

        ' The box shows DatevLL_No but writes DatevLL_ID into Datev_L_L_Code; the list and members
        ' are set before the binding so SelectedValue can find the row's value.
        ComboBox13b.DataSource = _logicObject.DatevLLCodeView
        ComboBox13b.DisplayMember = "DatevLL_No"
        ComboBox13b.ValueMember = "DatevLL_ID"

        With ComboBox13b.DataBindings
            .Clear()
            .Add("SelectedValue", _bookingSetRow, "Datev_L_L_Code")
        End With

        With TextBoxCostCenter.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "CostCenter")
        End With

        With TextBoxCostUnit.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "CostUnit")
        End With

        With TextBoxTaxRate.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "TaxRate")
        End With

        With TextBoxAdditionalBookingText.DataBindings
            .Clear()
            .Add("Text", _bookingSetRow, "AdditionalBookingText")
        End With

        With TextBoxPerformancePeriod.DataBindings
            .Clear()
            ' One-way binding with formatting off: nothing is written back from here, and the
            ' row's DeliveryDate is set only by TextBox_Validated, which parses and reformats the
            ' text itself.
            .Add("Text", _bookingSetRow, "DeliveryDate", False, DataSourceUpdateMode.Never)
        End With

        ' CDate(Nothing) is Date.MinValue, which marks an unset delivery date; the box is then
        ' blanked instead of showing that minimum date.
        If _bookingSetRow.DeliveryDate = CDate(Nothing) Then

            TextBoxPerformancePeriod.Text = ""

        End If

    End Sub

#Region "ControlEvents"

    Private Sub FrmBookingSet_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The check and focus handling only run while the form is visible.
        If Not Visible Then

            Return

        End If

        Try

            ' The whole-form check runs with the per-box handlers silenced, so the reformatting
            ' done by ValidateForm does not pop up messages.
            _doValidateEvents = False

            Dim valid As Boolean = ValidateForm()

            ' Field colors are reset first; when the form check failed, the boxes named in the
            ' error log are then colored and given the logged message as a tooltip.
            ValidateLogicalErrors(valid)

            _doValidateEvents = True

            ' Focus changes happen after the handlers are switched back on, so GotFocus highlights
            ' the box; the first box carrying an ErrorProvider message, by TabIndex, then takes
            ' the focus over from the amount box.
            TextBoxAmountEUR.Focus()
            TextBoxAmountEUR.BackColor = Universal.IxnoviaColorLight

            Dim base As TextBox = GetErrorTextBox()
            If base IsNot Nothing Then
                base.Focus()
                base.BackColor = Universal.IxnoviaColorLight
            End If

        Catch ex As Exception

            Messenger.Message(247).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")

        End Try

    End Sub

    ''' <summary>
    ''' Handles the KeyDown event of the frmBookingSet control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="KeyEventArgs"/> instance containing the event data.</param>
    Private Sub FrmBookingSet_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Keys other than the four handled below pass through to the focused control.
        e.Handled = False

        'Navigate: nächstes Textfeld fokussieren
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then

            e.Handled = True

            ' Enter moves to the TextBox or ComboBox with the next higher TabIndex among the
            ' form's direct children; when none follows, focus goes to the form's first control.
            Dim activeTabIndex As Integer = ActiveControl.TabIndex
            Dim allControls = From currentControl In Me.Controls
                              Where (TypeOf (currentControl) Is TextBox OrElse TypeOf (currentControl) Is ComboBox) AndAlso DirectCast(currentControl, Control).TabIndex > activeTabIndex
                              Order By DirectCast(currentControl, Control).TabIndex
                              Select DirectCast(currentControl, Control)

            Dim listAllControls = allControls.ToList

            If listAllControls IsNot Nothing AndAlso listAllControls.Count > 0 Then

                listAllControls(0).Focus()

            Else

                Controls(0).Focus()

            End If

        End If

        'Close Form
        If e.KeyCode = Keys.Escape Then

            ' The flag is set before Close so the Validating of the focused box is skipped and
            ' cannot cancel the close.
            e.Handled = True
            _formClosing = True
            DialogResult = DialogResult.Cancel
            Close()

        End If

        'Navigate: vorheriges Textfeld
        If e.KeyCode = Keys.Subtract Then

            ' SuppressKeyPress keeps the minus sign out of the box, because the key only navigates
            ' backwards.
            e.Handled = True
            e.SuppressKeyPress = True

            Dim activeTabIndex As Integer = ActiveControl.TabIndex
            Dim allControls = From currentControl In Me.Controls
                              Where (TypeOf (currentControl) Is TextBox OrElse TypeOf (currentControl) Is ComboBox) AndAlso DirectCast(currentControl, Control).TabIndex < activeTabIndex
                              Order By DirectCast(currentControl, Control).TabIndex
                              Select DirectCast(currentControl, Control)

            Dim listAllControls = allControls.ToList

            If listAllControls IsNot Nothing AndAlso listAllControls.Count > 0 Then

                ' The candidates are sorted ascending, so the last one is the nearest lower
                ' TabIndex: with the active box at 5 and boxes at 1, 3 and 4, focus goes to 4.
                listAllControls.Last.Focus()

            Else

                Controls(0).Focus()

            End If

        End If

        ' Keypad plus toggles debit and credit while the amount box has focus, and otherwise moves
        ' forward like Enter.
        If e.KeyCode = Keys.Add Then

            e.Handled = True
            e.SuppressKeyPress = True

            Select Case ActiveControl.Name

                Case "TextBoxAmountEUR"

                    ' Only the letters H and S in either case are swapped, so "s" becomes "H"; any
                    ' other text is left as it is.
                    Select Case TextBoxDebitCredit.Text.ToUpper
                        Case "H"
                            TextBoxDebitCredit.Text = "S"
                        Case "S"
                            TextBoxDebitCredit.Text = "H"
                    End Select

                    Exit Sub

                Case Else

                    Dim activeTabIndex As Integer = ActiveControl.TabIndex
                    Dim allControls = From currentControl In Me.Controls
                                      Where (TypeOf (currentControl) Is TextBox OrElse TypeOf (currentControl) Is ComboBox) AndAlso DirectCast(currentControl, Control).TabIndex > activeTabIndex
                                      Order By DirectCast(currentControl, Control).TabIndex
                                      Select DirectCast(currentControl, Control)

                    Dim listAllControls = allControls.ToList

                    If listAllControls IsNot Nothing AndAlso listAllControls.Count > 0 Then

                        listAllControls(0).Focus()

                    Else

                        Controls(0).Focus()

                    End If

            End Select

        End If

    End Sub

    Private Sub DlgBookingSet_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            ' Only OK and Cancel are handled; any other DialogResult closes the form without
            ' accepting or rejecting the row.
            Select Case DialogResult

                Case DialogResult.OK

                    ' Mono checks every bound box before closing and hands a refusal on in e.Cancel (the 13b box
                    ' can't write back a code its list leaves out); .NET checks none here, only ValidateForm decides.
                    e.Cancel = False
                    Dim goOn As Boolean = True

                    ' A failed check keeps the form open, colors the logged fields and clears
                    ' _formClosing so the per-box checks work again; ValidateForm returns True
                    ' unchecked while _formClosing is set, so this relies on the flag being False
                    ' here.
                    If Not ValidateForm() Then

                        goOn = False
                        e.Cancel = True
                        ValidateLogicalErrors(False)
                        _formClosing = False
                        Messenger.Message(249).Show()

                    End If

                    If goOn Then

                        ' Stored errors for this booking set are cleared before the row's edits
                        ' are committed, so the error log no longer reports them.
                        _logicObject.Parent.ErrorLog.ClearBookingSetsErrors(_bookingSetRow.BookingSetID)

                        ' After AcceptChanges a later RejectChanges can no longer undo these
                        ' edits.
                        _bookingSetRow.AcceptChanges()

                        ' The invoice is updated only when the voucher date or voucher number
                        ' differs from the snapshot taken when the dialog loaded.
                        If Not _originalVoucherDate = _bookingSetRow.VoucherDate.Date Then

                            _logicObject.ChangeVoucherDate(_bookingSetRow.VoucherDate, _bookingSetRow.InvoiceID)

                        End If

                        If Not _originalVoucherNo = _bookingSetRow.VoucherNo1 Then

                            _logicObject.ChangeVoucherNo(_bookingSetRow.VoucherNo1, _bookingSetRow.InvoiceID)

                        End If

                        ' The invoice is marked as booked only when ValidateInvoice returns True
                        ' for it.
                        If _logicObject.ValidateInvoice(_bookingSetRow.InvoiceID, True, True) Then

                            _logicObject.SetInvoiceToBooked(_bookingSetRow.InvoiceID)

                        End If

                        ' The booking period is copied to the invoice on every accepted OK,
                        ' whether or not it changed.
                        _logicObject.SetBookingPeriod(_bookingSetRow.InvoiceID, _bookingSetRow.BookingPeriod)

                    End If

                Case DialogResult.Cancel

                    e.Cancel = False
                    Select Case _bookingSetID
                        ' The new row never existed before the dialog, so it is removed;
                        ' AcceptChanges acts on the whole DataSet, so any other pending changes in
                        ' it are committed as well.
                        Case -1
                            _logicObject.Parent.DataSet.tabDatevBookingSets.Rows.Remove(_bookingSetRow)
                            _logicObject.Parent.DataSet.AcceptChanges()
                        Case Else
                            ' The bound boxes write nothing more into the row (Mono validates them after this).
                            FormsStandards.StopWritingBack(Me, _bookingSetRow)
                            ' Restores the row to its last accepted values, undoing everything the
                            ' bindings wrote during this dialog.
                            _bookingSetRow.RejectChanges()
                    End Select

            End Select

        Catch ex As Exception

            Messenger.Message(271).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")

        End Try

    End Sub

    ''' <summary>
    ''' Handles the Closed event of the control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub DlgBookingSet_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

        ' Runs after every close, whichever button or key was used.
        _logicObject.OnBookingsClosed()

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

        DialogResult = DialogResult.OK

        ' On Mono the setter already raises FormClosing, and a refused check sets it back to None:
        ' Close would then close without a check.
        If DialogResult = DialogResult.OK Then Close()

        _formClosing = True

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click

        ' The flag is set before the result and Close so validation of the focused box cannot
        ' block cancelling.
        _formClosing = True

        DialogResult = DialogResult.Cancel

        Close()

    End Sub

    Private Sub TextBox_Validated(sender As Object, e As EventArgs) Handles _
        TextBoxAmountEUR.Validated,
        TextBoxDebitCredit.Validated,
        TextBoxBookingKey.Validated,
        TextBoxContraAccount.Validated,
        TextBoxVoucherDate.Validated,
        TextBoxVoucherNo1.Validated,
        TextBoxVoucherNo2.Validated,
        TextBoxAccount.Validated,
        TextBoxBookingText.Validated,
        TextBoxForeignAmount.Validated,
        TextBoxExchangeRate.Validated,
        TextBoxEUInfo.Validated,
        TextBoxCostCenter.Validated,
        TextBoxCostUnit.Validated,
        TextBoxTaxRate.Validated,
        TextBoxAdditionalBookingText.Validated,
        TextBoxPerformancePeriod.Validated

        ' An empty Date is Date.MinValue, the marker for no delivery date; sender is never read,
        ' so ValidateForm can call this with Nothing to resync the row from the performance period
        ' box.
        Dim empty As Date = Nothing

        ' When the box is hidden, DeliveryDate is left as it is.
        If TextBoxPerformancePeriod.Visible Then

            If Not TextBoxPerformancePeriod.Text = "" Then

                ' The row is written here because the binding never writes back; the text is then
                ' rewritten as day.month.year, or blanked when it parsed to the minimum date.
                _bookingSetRow.DeliveryDate = CDate(TextBoxPerformancePeriod.Text)

                If _bookingSetRow.DeliveryDate = empty Then

                    TextBoxPerformancePeriod.Text = ""

                Else

                    TextBoxPerformancePeriod.Text = Format(_bookingSetRow.DeliveryDate, "dd.MM.yyyy")

                End If

            Else

                _bookingSetRow.DeliveryDate = empty

            End If

        End If

    End Sub

    Private Sub TextBoxAccount_Validating(sender As Object, e As CancelEventArgs) Handles _
        TextBoxContraAccount.Validating,
        TextBoxAccount.Validating,
        TextBoxBookingText.Validating,
        TextBoxForeignAmount.Validating,
        TextBoxExchangeRate.Validating,
        TextBoxEUInfo.Validating,
        TextBoxCostCenter.Validating,
        TextBoxCostUnit.Validating,
        TextBoxTaxRate.Validating,
        TextBoxVoucherDate.Validating,
        TextBoxVoucherNo1.Validating,
        TextBoxVoucherNo2.Validating,
        TextBoxAmountEUR.Validating,
        TextBoxPerformancePeriod.Validating,
        TextBoxDebitCredit.Validating,
        TextBoxBookingKey.Validating,
        TextBoxAdditionalBookingText.Validating

        ' The check is skipped before Shown has finished, while closing, and when there is no
        ' sender.
        Dim goOn = True

        If Not _doValidateEvents Then
            goOn = False
        End If

        If _formClosing Then

            goOn = False

        End If

        If goOn Then
            If sender Is Nothing Then

                goOn = False

            End If
        End If

        If goOn Then

            Try

                ' Normalization runs first, so the value that gets checked is the reformatted
                ' text.
                AdjustDataBeforeValidating(sender)

                With _errorProvider
                    ' A previous error on this box is cleared, so only the outcome of this check
                    ' is shown.
                    .SetError(sender, "")
                    .SetIconAlignment(sender, ErrorIconAlignment.MiddleLeft)
                End With

                Dim senderTextBox As TextBox = DirectCast(sender, TextBox)

                ' The text is checked against the column the helper reports for this box, in the
                ' context of this booking set's ID.
                Dim validateResult = _logicObject.ValidateValue(senderTextBox.Text, Universal.GetControlDataProperty(senderTextBox), _bookingSetRow.BookingSetID)

                If Not validateResult.IsValid Then

                    ' Cancelling keeps the focus in the box; for message IDs 220 and 221 the error
                    ' is still shown, but focus may leave.
                    e.Cancel = True

                    If validateResult.MessageID = 220 Or validateResult.MessageID = 221 Then

                        e.Cancel = False

                    End If

                    With _errorProvider
                        .SetError(sender, Messenger.Message(validateResult.MessageID).Text(validateResult.MsgParams))
                        .SetIconAlignment(sender, ErrorIconAlignment.MiddleLeft)
                    End With

                    ' Besides the icon text, the same message is shown as a dialog.
                    Messenger.Message(validateResult.MessageID).Show(validateResult.MsgParams)

                End If

            Catch ex As Exception

                Messenger.Message(246).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")

            End Try

        End If

    End Sub

    Private Sub TextBox_GotFocus(sender As Object, e As EventArgs) Handles _
        TextBoxAmountEUR.GotFocus,
        TextBoxDebitCredit.GotFocus,
        TextBoxBookingKey.GotFocus,
        TextBoxContraAccount.GotFocus,
        TextBoxVoucherDate.GotFocus,
        TextBoxVoucherNo1.GotFocus,
        TextBoxVoucherNo2.GotFocus,
        TextBoxAccount.GotFocus,
        TextBoxBookingText.GotFocus,
        TextBoxForeignAmount.GotFocus,
        TextBoxExchangeRate.GotFocus,
        ComboBoxCurrency.GotFocus,
        TextBoxEUInfo.GotFocus,
        ComboBox13b.GotFocus,
        TextBoxCostCenter.GotFocus,
        TextBoxCostUnit.GotFocus,
        TextBoxTaxRate.GotFocus,
        TextBoxAdditionalBookingText.GotFocus,
        TextBoxPerformancePeriod.GotFocus

        Dim goOn = True

        If Not _doValidateEvents Then
            goOn = False
        End If

        If goOn Then
            If sender Is Nothing Then

                goOn = False

            End If
        End If

        If goOn Then

            ' LightGoldenrodYellow marks a logical error; remembering it lets LostFocus put that
            ' color back after the focus highlight.
            If DirectCast(sender, Control).BackColor = Color.LightGoldenrodYellow Then

                _hasLogicalError = True

            End If

            DirectCast(sender, Control).BackColor = Universal.IxnoviaColorLight

        End If

    End Sub

    Private Sub TextBox_LostFocus(sender As Object, e As EventArgs) Handles _
        TextBoxAmountEUR.LostFocus,
        TextBoxDebitCredit.LostFocus,
        TextBoxBookingKey.LostFocus,
        TextBoxContraAccount.LostFocus,
        TextBoxVoucherDate.LostFocus,
        TextBoxVoucherNo1.LostFocus,
        TextBoxVoucherNo2.LostFocus,
        TextBoxAccount.LostFocus,
        TextBoxBookingText.LostFocus,
        TextBoxForeignAmount.LostFocus,
        TextBoxExchangeRate.LostFocus,
        ComboBoxCurrency.LostFocus,
        TextBoxEUInfo.LostFocus,
        ComboBox13b.LostFocus,
        TextBoxCostCenter.LostFocus,
        TextBoxCostUnit.LostFocus,
        TextBoxTaxRate.LostFocus,
        TextBoxAdditionalBookingText.LostFocus,
        TextBoxPerformancePeriod.LostFocus

        Dim goOn = True

        If Not _doValidateEvents Then
            goOn = False
        End If

        If goOn Then
            If sender Is Nothing Then

                goOn = False

            End If
        End If

        If goOn Then

            ' A box that had the logical-error color gets it back; any other box returns to the
            ' plain window color.
            If _hasLogicalError Then

                DirectCast(sender, Control).BackColor = Color.LightGoldenrodYellow

                goOn = False

            End If

        End If

        If goOn Then

            DirectCast(sender, Control).BackColor = SystemColors.Window

        End If

        ' Cleared every time, so the flag only carries over from one box's GotFocus to the next
        ' LostFocus.
        _hasLogicalError = False

    End Sub

#End Region ' ControlEvents

#Region "functions"

    ''' <summary>
    ''' Gets Error TextBox.
    ''' </summary>
    Private Function GetErrorTextBox() As TextBox

        ' Returns the text box with the lowest TabIndex that has an ErrorProvider message, or
        ' Nothing when there is none; only the form's direct children are searched.
        Dim returnValue As TextBox = Nothing

        Dim listErrorControls = (From currentControl In Me.Controls
                                 Where TypeOf (currentControl) Is TextBox AndAlso Not _errorProvider.GetError(CType(currentControl, TextBox)) = ""
                                 Order By CType(currentControl, TextBox).TabIndex
                                 Select CType(currentControl, TextBox)).ToList

        If listErrorControls IsNot Nothing AndAlso listErrorControls.Count > 0 Then

            returnValue = listErrorControls(0)

        End If

        Return returnValue

    End Function

    ''' <summary>
    ''' Reformatting before validating.
    ''' </summary>
    Private Sub AdjustDataBeforeValidating(sender As Control)

        If TypeOf (sender) Is TextBox Then

            Dim base As TextBox = DirectCast(sender, TextBox)

            Select Case base.Name

                Case "TextBoxForeignAmount", "TextBoxExchangeRate"

                    ' An empty foreign amount or exchange rate becomes "0" before it is checked.
                    If base.Text = "" Then

                        base.Text = "0"

                    End If

                Case "TextBoxVoucherDate"

                    ' Both date boxes are passed through the library's date normalizer and take
                    ' its result as their text.
                    Dim dateValue As String = ixnoviaUniversal.Strings.NormalizeDate(TextBoxVoucherDate.Text)
                    TextBoxVoucherDate.Text = dateValue

                Case "TextBoxPerformancePeriod"

                    Dim dateValue As String = ixnoviaUniversal.Strings.NormalizeDate(TextBoxPerformancePeriod.Text)
                    TextBoxPerformancePeriod.Text = dateValue

                Case "TextBoxAmountEUR"

                    ' An amount typed without a comma gets a comma before its last two digits, so
                    ' "12345" becomes "123,45"; texts of one or two characters, or ones already
                    ' holding a comma, stay unchanged.
                    If Not TextBoxAmountEUR.Text.Contains(",") AndAlso TextBoxAmountEUR.Text.Length > 2 Then

                        Dim amount As String = $"{TextBoxAmountEUR.Text.Substring(0, TextBoxAmountEUR.Text.Length - 2)},{TextBoxAmountEUR.Text.Substring(TextBoxAmountEUR.Text.Length - 2, 2)}"
                        TextBoxAmountEUR.Text = amount

                    End If

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Validates the form.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        ' Starts as valid and returns at once while closing, without clearing errors or checking
        ' anything.
        ValidateForm = True

        If _formClosing Then

            Exit Function

        End If

        ' Errors from earlier checks are cleared so only this pass's findings remain.
        _errorProvider.Clear()

        For Each formControl As Control In Me.Controls

            Try

                ' Only visible text boxes are checked; combo boxes are not checked here, and each
                ' box is normalized the same way as in Validating.
                If formControl.Visible Then

                    If TypeOf (formControl) Is TextBox Then

                        AdjustDataBeforeValidating(formControl)

                        Dim textBoxControl As TextBox = DirectCast(formControl, TextBox)

                        Dim validateResult = _logicObject.ValidateValue(textBoxControl.Text, Universal.GetControlDataProperty(textBoxControl), _bookingSetRow.BookingSetID)

                        If Not validateResult.IsValid Then

                            ValidateForm = False

                            With _errorProvider
                                .SetError(formControl, Messenger.Message(validateResult.MessageID).Text(validateResult.MsgParams))
                                .SetIconAlignment(formControl, ErrorIconAlignment.MiddleLeft)
                            End With

                        End If

                    End If

                End If

            Catch ex As Exception

                ' An exception counts as a failure for that box, and the loop goes on with the
                ' remaining controls.
                ValidateForm = False

                Messenger.Message(246).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")

            End Try

        Next

        ' Brings the row's delivery date into line with the performance period box after the boxes
        ' have been normalized.
        TextBox_Validated(Nothing, Nothing)

    End Function


    Private Sub ValidateLogicalErrors(formalValidating As Boolean)

        Try
            ' Every text box not in the plain window color is first reset, so earlier highlights
            ' do not remain.
            Dim listErrorControls = (From currentControl In Me.Controls
                                     Where TypeOf (currentControl) Is TextBox AndAlso Not DirectCast(currentControl, TextBoxBase).BackColor = SystemColors.Window
                                     Select CType(currentControl, TextBox)).ToList

            If listErrorControls IsNot Nothing AndAlso listErrorControls.Count > 0 Then

                For Each errorControl In listErrorControls

                    errorControl.BackColor = SystemColors.Window

                Next

            End If

            ' Logical errors are fetched for this booking set on each call; they are only shown
            ' when formalValidating is False.
            Dim listLogicalErrors = _logicObject.Parent.ErrorLog.GetBookingSetLogicalErrors(_bookingSetRow.BookingSetID)

            For Each currentRowError In listLogicalErrors

                Dim errorInLogicalError = currentRowError

                If Not formalValidating Then

                    ' A logged error is matched to the text boxes whose Text binding uses the
                    ' column named in the error.
                    Dim listControlWithIssue = (From currentControl In Me.Controls
                                                Where TypeOf (currentControl) Is TextBox AndAlso CType(currentControl, TextBox).DataBindings("Text").BindingMemberInfo.BindingField = errorInLogicalError.BookingSetColumnName
                                                Select CType(currentControl, TextBox)).ToList

                    If listControlWithIssue IsNot Nothing AndAlso listControlWithIssue.Count > 0 Then

                        For Each issueControl In listControlWithIssue

                            issueControl.BackColor = Color.LightGoldenrodYellow
                            _toolTip.SetToolTip(issueControl, currentRowError.ErrorMessage)

                        Next

                    End If

                End If

            Next

        Catch ex As Exception

            Messenger.Message(246).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")

        End Try

    End Sub

#End Region ' functions

End Class
