Imports System.ComponentModel
Imports Ixnovia.Base.FormulaParser.V1
Imports EM3.V2.Base

Public Class dlgInvoiceInformation
    Private _invoiceInformation As InvoiceInformation = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    Private _toolTip As ToolTip = Nothing
    Private _invoiceID As Integer = -1
    Private _invoiceRow As InvoiceDataSet.tabZUSARow = Nothing
    Private _invoiceRowCopy As InvoiceDataSet.tabZUSARow = Nothing
    ''' <summary>
    ''' True while the dialog is closing through one of its buttons.
    ''' </summary>
    Private _formClosing As Boolean = False

#Region "Initialization"

    Friend Sub New(ByVal logicObject As InvoiceInformation, ByVal invoiceID As Integer)
        InitializeComponent()
        CenterToParent()
        KeyPreview = True

        _invoiceInformation = logicObject
        _invoiceID = invoiceID

        _toolTip = New ToolTip
        _errorProvider = New ErrorProvider
        ' With a rate of 0 the error icon stays still instead of blinking.
        _errorProvider.BlinkStyle = ErrorBlinkStyle.NeverBlink

        ' Change title
        Text = "Rechnung bearbeiten"

        ' Adds the GotFocus & LostFocus events for all TextBoxes.
        AddHandler Me.TextBoxComment.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxInvoiceDate.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxInvoiceNo.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxPaymentCondition.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxReference.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxStoreNo.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxTotalInvoiceAmount.GotFocus, AddressOf FormsStandards.ControlGotFocus

        AddHandler Me.ComboBoxBookingPeriod.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxCreditor.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxCurrency.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxPaymentMethod.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxVoucherType.GotFocus, AddressOf FormsStandards.ControlGotFocus

        ' Adds the validating (manuelles Validierungs-Event) event for all TextBox-Controls
        AddHandler Me.TextBoxComment.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxInvoiceDate.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxInvoiceNo.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxPaymentCondition.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxReference.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxStoreNo.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxTotalInvoiceAmount.LostFocus, AddressOf FormsStandards.ControlLostFocus

        AddHandler Me.ComboBoxBookingPeriod.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxCreditor.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxCurrency.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxPaymentMethod.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxVoucherType.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' Äussert wichtig, um dies durch den Code zu tun, weil es wiederum zum validieren führen wird.
        ComboBoxBookingPeriod.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxCreditor.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxCurrency.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxPaymentMethod.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxVoucherType.DropDownStyle = ComboBoxStyle.DropDownList

        ' Autocomplete for Creditors ComboBox
        ComboBoxCreditor.AutoCompleteSource = AutoCompleteSource.ListItems
        ' Together with DropDownList, typing only completes to existing creditor names, and no
        ' free text is accepted.
        ComboBoxCreditor.AutoCompleteMode = AutoCompleteMode.SuggestAppend

        SetDataBinding()
    End Sub

    Private Sub SetDataBinding()
        ' The original row is changed only when the dialog closes with OK. All bindings below go
        ' to the copy.
        _invoiceRow = _invoiceInformation.GetInvoice(_invoiceID)
        _invoiceRowCopy = _invoiceInformation.GetInvoiceCopy(_invoiceID)

        ' Durch die Neuanlage können nur unbekannte Rechnungen verarbeitet werden. Falls diese bereits bekannt
        ' sind, muss die Rechnung über die automatische Verarbeitung verbucht werden. Durch diese Überprüfung
        ' sollten Konsistenzprobleme verhideert werden.
        If _invoiceRow.InvoiceTypeIxnoviaID <> 0 Then
            Throw New ApplicationException(My.Resources.OnlyUnknownInvoicesMessage)
        End If

        ' Set on the copy like the edits. The copy-back in FormClosing takes it to the original
        ' row on OK.
        _invoiceRowCopy.InvoiceTypeIxnoviaID = 1

        ' Verfügbare Belegtypen aus Informations-Objekt in die ComboBox ComboBoxVoucherType setzen
        ComboBoxVoucherType.DataSource = _invoiceInformation.VoucherTypeView
        ComboBoxVoucherType.DisplayMember = "Name"
        ComboBoxVoucherType.ValueMember = "ID"

        ' Daten setzen
        With ComboBoxVoucherType.DataBindings
            .Clear()
            .Add("SelectedValue", _invoiceRowCopy, "VoucherTypeID")
        End With

        With TextBoxInvoiceNo.DataBindings
            .Clear()
            .Add("Text", _invoiceRowCopy, "InvoiceNo")
        End With

        With TextBoxInvoiceDate.DataBindings
            .Clear()
            ' Formatting is on and the row is updated only when the box validates, so partly typed
            ' text never reaches the row. Dates are shown and parsed as day.month.year, e.g.
            ' "05.03.2021".
            .Add("Text", _invoiceRowCopy, "InvoiceDate", True, DataSourceUpdateMode.OnValidation, New Date(), "dd.MM.yyyy")
        End With

        ' Verfügbare Kreditoren aus Informations-Objekt in die ComboBox ComboBoxCreditor setzen
        ComboBoxCreditor.DataSource = _invoiceInformation.CreditorView
        ComboBoxCreditor.DisplayMember = "CreditorName"
        ComboBoxCreditor.ValueMember = "CreditorID"

        ' Daten setzen
        With ComboBoxCreditor.DataBindings
            .Clear()
            .Add("SelectedValue", _invoiceRowCopy, "CreditorID")
        End With

        With TextBoxTotalInvoiceAmount.DataBindings
            .Clear()
            .Add("Text", _invoiceRowCopy, "TotalInvoiceAmount")
        End With

        ' Verfügbare Währungen aus Informations-Objekt in die ComboBox ComboBoxCurrency setzen
        ComboBoxCurrency.DataSource = _invoiceInformation.CurrencyView
        ComboBoxCurrency.DisplayMember = "Name"
        ComboBoxCurrency.ValueMember = "ID"

        ' Daten setzen
        With ComboBoxCurrency.DataBindings
            .Clear()
            .Add("SelectedValue", _invoiceRowCopy, "CurrencyID")
        End With

        ' Verfügbare Zahlungsmethoden aus Informations-Objekt in die ComboBox ComboBoxPaymentMethod setzen
        ComboBoxPaymentMethod.DataSource = _invoiceInformation.PaymentMethodView
        ComboBoxPaymentMethod.DisplayMember = "Name"
        ComboBoxPaymentMethod.ValueMember = "ID"

        ' Daten setzen
        With ComboBoxPaymentMethod.DataBindings
            .Clear()
            .Add("SelectedValue", _invoiceRowCopy, "PaymentMethodID")
        End With

        With TextBoxPaymentCondition.DataBindings
            .Clear()
            .Add("Text", _invoiceRowCopy, "PaymentCondition")
        End With

        With TextBoxStoreNo.DataBindings
            .Clear()
            .Add("Text", _invoiceRowCopy, "StoreNo")
        End With

        With TextBoxReference.DataBindings
            .Clear()
            .Add("Text", _invoiceRowCopy, "Reference")
        End With

        ' Verfügbare Buchungsperioden aus Informations-Objekt in die ComboBox ComboBoxBookingPeriod setzen
        ComboBoxBookingPeriod.DataSource = _invoiceInformation.BookingPeriodView
        ComboBoxBookingPeriod.DisplayMember = "BookingPeriod"
        ' The list shows BookingPeriod, but the value written to the row's BookingPeriod is the
        ' BookingPeriodDate of the chosen entry.
        ComboBoxBookingPeriod.ValueMember = "BookingPeriodDate"

        ' Daten setzen
        With ComboBoxBookingPeriod.DataBindings
            .Clear()
            .Add("SelectedValue", _invoiceRowCopy, "BookingPeriod")
        End With

        ' Daten setzen
        With TextBoxComment.DataBindings
            .Clear()
            .Add("Text", _invoiceRowCopy, "Comment")
        End With
    End Sub

#End Region

#Region "Events"

    Private Sub DlgInvoiceInformation_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' If the form is no longer visible there is nothing to validate or focus.
        If Not Me.Visible Then
            Exit Sub
        End If

        ' Validiert das gesamte Formulars
        Try
            Me.ValidateForm()
            Dim textBoxWithFirstError As TextBox = GetFirstTextBoxWithError()

            ' The caller uses this to choose the focus: the first combo box when there are no
            ' errors, otherwise the first TextBox in tab order that has one.
            If textBoxWithFirstError Is Nothing Then
                ' Wenn kein Validierungsfehler besteht, wird als Focus die erste Combobox gesetzt.
                ComboBoxVoucherType.Focus()
            Else
                ' Anderenfalls wird der Focus auf die erste Textbox gesetzt, die einen Fehler hat.
                textBoxWithFirstError.Focus()
            End If
        Catch ex As Exception
            ' Errors are only shown to the user, and the dialog stays open.
            Converter.Messenger.Message(MessageDlg.ErrorIdentifier.FormValidationError).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

    Private Sub DlgInvoiceInformation_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub DlgInvoiceInformation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only OK writes back. Cancel, Escape or the window's close box leave the original row
            ' as it was, because every binding targets the copy.
            If Me.DialogResult <> DialogResult.OK Then
                Exit Sub
            End If

            ' Prüft, ob alle Eingaben valide sind
            If Not Me.ValidateForm() Then
                e.Cancel = True

                ' Da das Formular nun nicht geschlossen wird, werden die Fehler mittels Message-Fenster dem Benutzer gemeldet.
                _formClosing = False
                Converter.Messenger.Message(MessageDlg.ErrorIdentifier.SaveInvoiceValidationError).Show()

            Else
                ' Copy-back is field by field. A field bound in SetDataBinding but missing from
                ' this list is edited in the dialog and then dropped. It is one edit of the row, so
                ' a failure part way is cancelled below and leaves the row as it was.
                _invoiceRow.BeginEdit()
                _invoiceRow.InvoiceTypeIxnoviaID = _invoiceRowCopy.InvoiceTypeIxnoviaID
                _invoiceRow.VoucherTypeID = _invoiceRowCopy.VoucherTypeID
                _invoiceRow.InvoiceNo = _invoiceRowCopy.InvoiceNo
                _invoiceRow.InvoiceDate = _invoiceRowCopy.InvoiceDate
                _invoiceRow.CreditorID = _invoiceRowCopy.CreditorID
                _invoiceRow.CreditorName = _invoiceRowCopy.CreditorName
                _invoiceRow.TotalInvoiceAmount = _invoiceRowCopy.TotalInvoiceAmount
                _invoiceRow.CurrencyID = _invoiceRowCopy.CurrencyID
                _invoiceRow.PaymentMethodID = _invoiceRowCopy.PaymentMethodID
                _invoiceRow.PaymentCondition = _invoiceRowCopy.PaymentCondition
                _invoiceRow.StoreNo = _invoiceRowCopy.StoreNo
                _invoiceRow.Reference = _invoiceRowCopy.Reference
                _invoiceRow.BookingPeriod = _invoiceRowCopy.BookingPeriod
                _invoiceRow.Comment = _invoiceRowCopy.Comment

                ' After AcceptChanges the row's RowState is Unchanged and these values become its
                ' original values.
                _invoiceRow.AcceptChanges()
            End If

        Catch ex As Exception
            ' The dialog stays open, with the original row as it was before OK.
            _invoiceRow.CancelEdit()
            e.Cancel = True
            Converter.Messenger.Message(MessageDlg.ErrorIdentifier.SaveInvoiceError).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Only these three boxes are checked on leaving the field. The other fields are checked only
    ''' by ValidateForm.
    ''' </summary>
    Private Sub TxtBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxInvoiceNo.Validating, _
                                                                                    TextBoxInvoiceDate.Validating, _
                                                                                    TextBoxTotalInvoiceAmount.Validating

        ' While the form is closing through a button, per-field checks are skipped so they cannot
        ' block the close.
        If _formClosing Then
            Exit Sub
            ' Beim Button-Klick muss die Validierung durchgeführt werden. Es soll 
            ' möglich sein, nach wielder zum Feld zu gehen und die Daten zu korrigieren
        End If

        If Not FormsStandards.TextBoxValidating(DirectCast(sender, TextBox), _
                                                AddressOf _invoiceInformation.ValidateValue, _
                                                _errorProvider, _
                                                MessageDlg.ErrorIdentifier.PLSInvoiceInvalidUserInput, _
                                                Nothing, _
                                                -1) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        ' On Mono the setter already raises FormClosing, and a refused check sets it back to None:
        ' Close would then close without a check.
        If Me.DialogResult = DialogResult.OK Then Me.Close()
        ' This runs only after Close returns. Whatever Close raises before that still sees the
        ' flag as False, so a click on OK goes through field validation.
        _formClosing = True
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        ' The flag is set before Close, so TxtBox_Validating returns early while the form closes
        ' and cannot hold the Cancel with e.Cancel.
        _formClosing = True
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub ComboBoxCreditor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxCreditor.SelectedIndexChanged
        If Me.ComboBoxCreditor.SelectedItem IsNot Nothing Then
            ' This writes to the copy, which FormClosing takes back on OK. SelectedItem is Nothing
            ' when nothing is selected, for example when the creditor list is empty.
            _invoiceRowCopy("CreditorName") = CType(Me.ComboBoxCreditor.SelectedItem, System.Data.DataRowView)("CreditorName")
        End If
    End Sub

    Private Function GetFirstTextBoxWithError() As TextBox
        Dim ret As TextBox = Nothing
        ' Only TextBoxes placed directly in TableLayoutPanel1 are searched, so a ComboBox with an
        ' error is never returned. GetError returns "" for a control without an error.
        Dim textBoxesWithError As List(Of TextBox) = (From CurrentControl In Me.TableLayoutPanel1.Controls
                                                      Where TypeOf CurrentControl Is TextBox AndAlso _
                                                      _errorProvider.GetError(DirectCast(CurrentControl, TextBox)) <> ""
                                                      Order By DirectCast(CurrentControl, TextBox).TabIndex
                                                      Select DirectCast(CurrentControl, TextBox)).ToList()
        If textBoxesWithError IsNot Nothing AndAlso textBoxesWithError.Count > 0 Then
            ret = textBoxesWithError(0)
        End If

        ' Nothing means no TextBox has an error.
        Return ret
    End Function


#End Region

#Region "Helpers"

    Private Function ValidateForm() As Boolean

        ' The whole form is checked with the same ValidateValue callback the single fields use.
        ' The result is True only if every control passes.
        Return FormsStandards.ValidateControls(TableLayoutPanel1.Controls, _
                                               AddressOf _invoiceInformation.ValidateValue, _
                                               _errorProvider, _
                                               MessageDlg.ErrorIdentifier.FormValidationError, _
                                               Nothing, _
                                               -1)
    End Function

#End Region

End Class
