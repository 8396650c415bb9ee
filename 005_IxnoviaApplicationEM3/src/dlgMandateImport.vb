' Edits one mandate import row, either a new one or an existing one, and hosts a settings form for
' the chosen import type inside the right panel of a split container. The constructor binds
' description, comment, type and active flag to the row. The Shown handler then attaches the type
' handler and loads the first settings form; every later type choice deletes the previous type's
' settings row and loads the form of the new type. OK validates the dialog's boxes and the hosted
' form's boxes and accepts both rows. Cancel removes a new row, or rejects the edits and restores
' the stored settings row.
Imports System.ComponentModel

Public Class dlgMandateImport
    Private _mandateImports As MandateImports = Nothing
    ''' <summary>
    ''' -1 marks a new import; it selects the title, is passed to ImportRow, and picks the remove
    ''' path on cancel.
    ''' </summary>
    Private _importID As Integer = -1
    ''' <summary>
    ''' Bound to every box of the dialog, and read as the previous type by the type handler until
    ''' its binding is written.
    ''' </summary>
    Private _currentImportRow As DataSession.tabMandateImportsRow = Nothing
    ''' <summary>
    ''' Row of the hosted settings form; it is replaced each time the type handler loads a form.
    ''' </summary>
    Private _currentImportSettingsRow As DataRow = Nothing
    ''' <summary>
    ''' Captured once, on the first type handler run that finds a settings row, before that row is
    ''' deleted, so Cancel can restore the settings as stored.
    ''' </summary>
    Private _originalImportSettingsRow As DataRow = Nothing
    Private _originalImportSettings As Object() = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    ''' <summary>
    ''' Turned on only at the end of Shown, so focus moves during setup trigger no per-box checks.
    ''' </summary>
    Private _doValidateEvents As Boolean = False
    ''' <summary>
    ''' Set by every close path so per-box checks stay quiet while closing; a refused OK check sets
    ''' it back to False.
    ''' </summary>
    Private _formClosing As Boolean = False

    Friend Sub New(ByVal logicObject As MandateImports, ByVal importID As Integer)
        InitializeComponent()
        CenterToParent()
        KeyPreview = True
        _mandateImports = logicObject
        _importID = importID

        _errorProvider = New ErrorProvider With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}

        ' -1 opens the dialog for a new import, and any other ID opens an existing one.
        Select Case importID
            Case -1
                Text = "Neuen Import anlegen"
            Case Else
                Text = "Import bearbeiten"
        End Select

        AddHandler TextBoxDescription.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxComment.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxImportType.GotFocus, AddressOf FormsStandards.ControlGotFocus

        AddHandler TextBoxDescription.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxComment.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxImportType.LostFocus, AddressOf FormsStandards.ControlLostFocus


        ' Only the bindings are set here; the settings form is loaded in Shown, once the dialog is
        ' visible.
        SetDataBindings()
    End Sub
    Private Sub SetDataBindings()
        ' All bindings and both close paths work on this row.
        _currentImportRow = _mandateImports.ImportRow(_importID)

        With TextBoxDescription.DataBindings
            .Clear()
            .Add("Text", _currentImportRow, "Description")
        End With

        With TextBoxComment.DataBindings
            .Clear()
            .Add("Text", _currentImportRow, "Comment")
        End With

        With ComboBoxImportType
            ' DataSource and ValueMember are set before SelectedValue is bound, so the row's
            ' ImportType is matched against ImportTypeEnum and not against the display text.
            .DataSource = _mandateImports.ImportTypeView
            .DisplayMember = "ImportType"
            .ValueMember = "ImportTypeEnum"
        End With
        With ComboBoxImportType.DataBindings
            .Clear()
            .Add("SelectedValue", _currentImportRow, "ImportType")
        End With

        With CheckBoxIsActive.DataBindings
            .Clear()
            .Add("Checked", _currentImportRow, "IsActive")
        End With
    End Sub
    Friend ReadOnly Property ImportID As Integer
        Get
            ' Read from the row and not from _importID, so for a new import the caller gets the
            ' row's ID instead of -1.
            Return _currentImportRow.ImportID
        End Get
    End Property

    Private Sub DlgMandateImport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Visible Then
            Try
                ' Runs before any settings form is hosted, so only the dialog's own boxes are
                ' marked at this point.
                ValidateForm()
                AddHandler ComboBoxImportType.SelectionChangeCommitted, AddressOf _ComboBoxImportType_SelectionChangeCommitted

                ' The combo still shows the stored type, so this call asks no confirmation and
                ' just loads the matching settings form.
                _ComboBoxImportType_SelectionChangeCommitted(Nothing, Nothing)

                TextBoxDescription.Focus()
                ' Enabled after focusing the description, so that focus change does not validate
                ' anything.
                _doValidateEvents = True
            Catch ex As Exception
                Converter.Messenger.Message(144).Show($"{ex.Message}{vbNewLine}{ex.StackTrace}")
            End Try
        Else
            ' The else branch turns validation off and detaches the type handler, so no type
            ' switch runs while the dialog is hidden.
            _doValidateEvents = False
            RemoveHandler ComboBoxImportType.SelectionChangeCommitted, AddressOf _ComboBoxImportType_SelectionChangeCommitted
        End If
    End Sub
    Private Sub DlgCoworker_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Select Case DialogResult
                Case DialogResult.OK
                    Dim ok As Boolean = True
                    ' A failed check cancels the close and resets _formClosing, so the boxes
                    ' validate again while the user corrects them.
                    If Not ValidateForm() Then
                        ok = False
                        e.Cancel = True
                        _formClosing = False
                        Converter.Messenger.Message(146).Show()
                    End If

                    If ok Then
                        ' On Mono a box of the dialog left for a box of the settings form is validated
                        ' only by the Close after this: its binding would write its text after the accept.
                        ValidateChildren()
                        ' Accepting commits the edited values in both rows, so they no longer
                        ' count as pending changes.
                        _currentImportRow.AcceptChanges()
                        If Not _currentImportSettingsRow Is Nothing Then
                            _currentImportSettingsRow.AcceptChanges()
                        End If
                        ' Detached so combo changes during teardown start no type switch.
                        RemoveHandler ComboBoxImportType.SelectionChangeCommitted, AddressOf _ComboBoxImportType_SelectionChangeCommitted
                    End If
                Case DialogResult.Cancel
                    Select Case _importID
                        Case -1
                            ' A new row is removed outright. Its settings row, deleted with it, is committed
                            ' alone, so other pending changes in the session DataSet stay pending.
                            _mandateImports.SessionDataSet.tabMandateImports.Rows.Remove(_currentImportRow)
                            If Not _currentImportSettingsRow Is Nothing Then _currentImportSettingsRow.AcceptChanges()
                        Case Else
                            ' The bound boxes, also those of the settings form, write nothing more into the rows (Mono validates
                            ' them after this).
                            FormsStandards.StopWritingBack(Me, _currentImportRow)
                            ' Each hosted settings form gets the same treatment, so its boxes
                            ' cannot write into the settings row after the rejection.
                            For Each settingsForm As Form In SplitContainer1.Panel2.Controls.OfType(Of Form)
                                FormsStandards.StopWritingBack(settingsForm, _currentImportSettingsRow)
                            Next
                            ' Rejecting restores the values the row had when the dialog opened.
                            _currentImportRow.RejectChanges()
                            If Not _currentImportSettingsRow Is Nothing Then
                                _currentImportSettingsRow.RejectChanges()
                            End If
                            ' A change of the type took the import's settings row out of its table: the row of the new type
                            ' goes, and the settings as stored come back.
                            FormsStandards.RestoreStoredRow(_originalImportSettingsRow, _originalImportSettings, _currentImportSettingsRow)
                    End Select
                    RemoveHandler ComboBoxImportType.SelectionChangeCommitted, AddressOf _ComboBoxImportType_SelectionChangeCommitted
            End Select
        Catch ex As Exception
            Converter.Messenger.Message(144).Show($"{ex.Message}{vbNewLine}{ex.StackTrace}")
        End Try
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        _formClosing = True
        ' On .NET the setter does not close the dialog; Close then raises FormClosing, which runs
        ' the check.
        DialogResult = System.Windows.Forms.DialogResult.OK
        ' On Mono the setter already raises FormClosing, and a refused check sets it back to None:
        ' Close would then close without a check.
        If DialogResult = System.Windows.Forms.DialogResult.OK Then Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        _formClosing = True
        ' Cancel runs no check, so Close always goes ahead.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    Private Sub DlgMandateImport_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview, set in the constructor, lets the form see these keys before the focused
        ' control does.
        e.Handled = False

        ' In WinForms Keys.Enter and Keys.Return have the same value, so one press matches both.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            ' Ctrl+Enter is left to the focused control.
            If Not e.Control Then
                e.Handled = True
                ' Validate pushes the focused box's text through its binding, so the row holds the
                ' value before the close check reads it.
                Validate()
                _formClosing = True
                DialogResult = DialogResult.OK
                ' Same check as in OK_Button_Click: the close happens only if FormClosing did not
                ' set the result back.
                If DialogResult = DialogResult.OK Then Close()
            End If
        End If

        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            _formClosing = True
            DialogResult = DialogResult.Cancel
            Close()
        End If
    End Sub
    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxDescription.Validating, TextBoxComment.Validating
        If Not _formClosing AndAlso _doValidateEvents Then
            ' If the value is refused, Cancel keeps focus in the box until it is corrected.
            If Not FormsStandards.TextBoxValidating(DirectCast(sender, TextBox), AddressOf _mandateImports.ValidateValue, _errorProvider, 144, Nothing, -1) Then
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub _ComboBoxImportType_SelectionChangeCommitted(sender As Object, e As EventArgs)
        Try
            Dim ok As Boolean = True
            Dim importType As MandateImportTypes = MandateImportTypes.VouchersFromFtp
            ' The default above is overwritten at once by the combo's current value.
            importType = CType(ComboBoxImportType.SelectedValue, MandateImportTypes)
            ' The combo binding writes to the row only when the combo is validated or at the end of
            ' this handler, so here the row still holds the previous type. The call from Shown passes
            ' the stored type, so no confirmation is asked then.
            If importType <> _currentImportRow.ImportType Then
                ' Any change of type needs confirmation, because the settings of the old type are
                ' deleted below.
                If Converter.Messenger.Message(147).Show() <> vbYes Then
                    ok = False
                    ' On a refusal the combo goes back to the row's type; ok stays False, so the
                    ' panel and the rows are left as they are.
                    ComboBoxImportType.SelectedValue = _currentImportRow.ImportType

                End If
            End If


            If ok Then
                ' The old form is unloaded before its settings row is deleted, so no visible box
                ' stays bound to a deleted row.
                UnloadPanel()
                ' The import's own settings row and its values as stored, so Cancel can bring them back.
                If _originalImportSettingsRow Is Nothing AndAlso _currentImportSettingsRow IsNot Nothing Then
                    _originalImportSettingsRow = _currentImportSettingsRow
                    _originalImportSettings = FormsStandards.StoredValues(_currentImportSettingsRow)
                End If
                ' The row still holds the previous type. Example: the row says VouchersFromFtp and
                ' the user picks VouchersFromImap; the FTP settings row is deleted and an IMAP
                ' form is loaded.
                Select Case CType(_currentImportRow.ImportType, MandateImportTypes)
                    Case MandateImportTypes.VouchersFromFtp
                        _mandateImports.FtpImport.DeleteFtpRow(_currentImportSettingsRow)
                    Case MandateImportTypes.CreditorsFromPriretro
                        _mandateImports.PriretroCreditorImport.DeletePriretroCreditorImportRow(_currentImportSettingsRow)
                    Case MandateImportTypes.VouchersFromDirectory
                        _mandateImports.DirectoryImport.DeleteDirectoryRow(_currentImportSettingsRow)
                    Case MandateImportTypes.VouchersFromExchange
                        _mandateImports.ExchangeImport.DeleteExchangeRow(_currentImportSettingsRow)
                    Case MandateImportTypes.VouchersFromImap
                        _mandateImports.ImapImport.DeleteImapRow(_currentImportSettingsRow)
                    Case MandateImportTypes.VouchersFromExchangeOnline
                        _mandateImports.ExchangeOnlineImport.DeleteExchangeOnlineRow(_currentImportSettingsRow)
                    Case Else
                        Throw New ApplicationException($"Unbekannte Import-Art: {CType(_currentImportRow.ImportType, MandateImportTypes).ToString}")
                End Select

                ' Each branch builds the form for the chosen type with the import's ID, hosts it
                ' in the panel, and takes its row as the current settings row.
                Select Case importType
                    Case MandateImportTypes.VouchersFromFtp
                        Dim newForm As New frmFtpImport(_mandateImports.FtpImport, _currentImportRow.ImportID)
                        SplitContainer1.Panel2.Controls.Add(newForm)
                        newForm.Show()
                        _currentImportSettingsRow = newForm.FtpImportRow
                    Case MandateImportTypes.CreditorsFromPriretro
                        Dim newForm As New frmPriretroCreditorImport(_mandateImports.PriretroCreditorImport, _currentImportRow.ImportID)
                        SplitContainer1.Panel2.Controls.Add(newForm)
                        newForm.Show()
                        _currentImportSettingsRow = newForm.PriretroCreditorImportRow
                    Case MandateImportTypes.VouchersFromDirectory
                        Dim newForm As New frmDirectoryImport(_mandateImports.DirectoryImport, _currentImportRow.ImportID)
                        SplitContainer1.Panel2.Controls.Add(newForm)
                        newForm.Show()
                        _currentImportSettingsRow = newForm.DirectoryImportRow
                    Case MandateImportTypes.VouchersFromExchange
                        Dim newForm As New frmExchangeImport(_mandateImports.ExchangeImport, _currentImportRow.ImportID)
                        SplitContainer1.Panel2.Controls.Add(newForm)
                        newForm.Show()
                        _currentImportSettingsRow = newForm.ExchangeImportRow
                    Case MandateImportTypes.VouchersFromImap
                        Dim newForm As New frmImapImport(_mandateImports.ImapImport, _currentImportRow.ImportID)
                        SplitContainer1.Panel2.Controls.Add(newForm)
                        newForm.Show()
                        _currentImportSettingsRow = newForm.ImapImportRow
                    Case MandateImportTypes.VouchersFromExchangeOnline
                        Dim newForm As New frmExchangeOnlineImport(_mandateImports.ExchangeOnlineImport, _currentImportRow.ImportID)
                        SplitContainer1.Panel2.Controls.Add(newForm)
                        newForm.Show()
                        _currentImportSettingsRow = newForm.ExchangeOnlineImportRow
                    Case Else
                        Throw New ApplicationException($"Unbekannte Import-Art: {importType.ToString}")
                End Select
                ' The chosen type goes into the row now, so the next change reads it as the old type.
                ComboBoxImportType.DataBindings("SelectedValue").WriteValue()
            End If
        Catch ex As Exception
            Converter.Messenger.Message(144).Show($"{ex.Message}{vbNewLine}{ex.StackTrace}")
        End Try
    End Sub

    ''' <summary>
    ''' Hides each hosted form and takes it out of the panel; the panel's other controls stay.
    ''' </summary>
    Private Sub UnloadPanel()
        For Each ctrl As Control In SplitContainer1.Panel2.Controls
            If TypeOf ctrl Is Form Then
                Dim form As Form = DirectCast(ctrl, Form)
                form.Hide()
                SplitContainer1.Panel2.Controls.Remove(form)
            End If
        Next
    End Sub

    Private Function ValidateForm() As Boolean
        ' Every box is checked instead of stopping at the first failure, so each invalid box gets
        ' its own error icon.
        Dim result As Boolean = True
        Try
            ' Clearing first drops the marks of an earlier run from boxes that are now valid.
            _errorProvider.Clear()
            ' Only the dialog's direct child controls are checked here; the hosted forms are
            ' checked in the loop below.
            For Each ctrl As Control In Controls
                If TypeOf ctrl Is TextBox Then
                    Dim textBox As TextBox = DirectCast(ctrl, TextBox)
                    ' The text is checked against the data property found for the box, with the
                    ' same ValidateValue that the per-box Validating handler uses.
                    Dim validationResult As ValidateResult = _mandateImports.ValidateValue(textBox.Text, Universal.GetControlDataProperty(textBox), -1)
                    If Not validationResult.IsValid Then
                        result = False
                        With _errorProvider
                            .SetError(ctrl, Converter.Messenger.Message(validationResult.MessageID).Text(validationResult.MsgParams))
                            .SetIconAlignment(ctrl, ErrorIconAlignment.MiddleLeft)
                        End With
                    End If
                End If
            Next

            For Each ctrl As Control In SplitContainer1.Panel2.Controls
                If TypeOf ctrl Is Form Then
                    Dim form As Form = DirectCast(ctrl, Form)
                    For Each formCtrl As Control In form.Controls
                        If TypeOf formCtrl Is TextBox Then
                            Dim validationResult As ValidateResult = Nothing
                            ' The validator is chosen by the combo's selected value, which, once
                            ' the type handler has run, is the type of the hosted form.
                            Select Case CType(ComboBoxImportType.SelectedValue, MandateImportTypes)
                                Case MandateImportTypes.VouchersFromFtp
                                    validationResult = _mandateImports.FtpImport.ValidateControl(formCtrl)
                                Case MandateImportTypes.CreditorsFromPriretro
                                    validationResult = _mandateImports.PriretroCreditorImport.ValidateControl(formCtrl)
                                Case MandateImportTypes.VouchersFromDirectory
                                    validationResult = _mandateImports.DirectoryImport.ValidateControl(formCtrl)
                                Case MandateImportTypes.VouchersFromExchange
                                    validationResult = _mandateImports.ExchangeImport.ValidateControl(formCtrl)
                                Case MandateImportTypes.VouchersFromImap
                                    validationResult = _mandateImports.ImapImport.ValidateControl(formCtrl)
                                Case MandateImportTypes.VouchersFromExchangeOnline
                                    validationResult = _mandateImports.ExchangeOnlineImport.ValidateControl(formCtrl)
                                Case Else
                                    Throw New ApplicationException($"Unbekannte Import-Art: {CType(ComboBoxImportType.SelectedValue, MandateImportTypes).ToString}")
                            End Select
                            If Not validationResult.IsValid Then
                                result = False
                                With _errorProvider
                                    .SetError(formCtrl, Converter.Messenger.Message(validationResult.MessageID).Text(validationResult.MsgParams))
                                    .SetIconAlignment(formCtrl, ErrorIconAlignment.MiddleLeft)
                                End With
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' After an exception the result gathered up to that point is returned.
            Converter.Messenger.Message(144).Show($"{ex.Message}{vbNewLine}{ex.StackTrace}")
        End Try

        Return result

    End Function

End Class
