' Provides the dialog for editing one mandate's settings by binding its controls to the row held
' by the `MandateSettings` object passed to the constructor. Each time the form becomes visible,
' the bindings are rebuilt, the automatic creditor range controls are shown or hidden, and the
' whole form is validated. After that, `_doValidateEvents` lets the per-textbox `Validating` and
' checkbox handlers run. Hiding the form clears the flag again, so the next show repeats the full
' setup. The fiscal-year month combo reloads the day combo so that the selected day stays within
' the days offered for the new month.
Imports System.ComponentModel
Imports ixnovia.Messenger
Imports Ixnovia.Exceptions.Base
Imports Ixnovia.GUI.Resources

''' <summary>
''' Editing window for the settings of a single mandate.
''' </summary>
''' <remarks></remarks>
Friend Class frmMandateSettings

#Region "Member Variables"
    ''' <summary>
    ''' Supplies the bound row, the day and month views, and the `ValidateValue` callback used by
    ''' every validation path in this form.
    ''' </summary>
    Private _mandateSettings As MandateSettings = Nothing
    ''' <summary>
    ''' Shared by per-textbox validation and whole-form validation, so both mark errors on the same
    ''' provider.
    ''' </summary>
    Private _errorProvider As ErrorProvider = Nothing
    ''' <summary>
    ''' Gate for the `Validating` and `CheckedChanged` handlers. It is False until bindings exist,
    ''' so binding and loading data do not trigger validation or control toggling.
    ''' </summary>
    Private _doValidateEvents As Boolean = False
    ''' <summary>
    ''' Marks that the form has been shown at least once, so the hide branch in the `Shown` handler
    ''' only resets the gate after a real show.
    ''' </summary>
    Private _hasShown As Boolean = False
#End Region

#Region "New"
    Friend Sub New(ByVal logicObject As MandateSettings)
        InitializeComponent()

        ' Sets the icon on the browse button.
        Me.ButtonSelectBasePath.Image = Images32.Directory            'Icons
        FormsStandards.SetFormDefaults(Me)

        _mandateSettings = logicObject

        ' With `DropDownList` the user can only pick listed entries, so `SelectedValue` always
        ' comes from `DayView` or `MonthView` rather than free text.
        ComboBoxFiscalyearDay.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxFiscalyearMonth.DropDownStyle = ComboBoxStyle.DropDownList

        ' Error-Provider mandatory 
        _errorProvider = New ErrorProvider()
        _errorProvider.BlinkStyle = ErrorBlinkStyle.NeverBlink

        ' Shared focus handlers are attached only to the controls listed here. A new input control
        ' needs to be added to both the `GotFocus` and the `LostFocus` blocks to get the same
        ' behaviour.
        AddHandler Me.TextBoxMandateName.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxMandateNo.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxAllocateDifferenceUpperBound.GotFocus, AddressOf FormsStandards.ControlGotFocus

        AddHandler Me.TextBoxCreditorAccountAutomaticallyFrom.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxCreditorAccountFrom.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxCreditorAccountTo.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxDebitorAccountFrom.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxDebitorAccountTo.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxDatevAdviserNo.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxImpersonalAccountsLength.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxBasePath.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxFiscalyearDay.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxFiscalyearMonth.GotFocus, AddressOf FormsStandards.ControlGotFocus

        AddHandler Me.TextBoxMandateName.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxMandateNo.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxAllocateDifferenceUpperBound.LostFocus, AddressOf FormsStandards.ControlLostFocus

        AddHandler Me.TextBoxCreditorAccountAutomaticallyFrom.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxCreditorAccountFrom.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxCreditorAccountTo.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxDebitorAccountFrom.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxDebitorAccountTo.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxDatevAdviserNo.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxImpersonalAccountsLength.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxBasePath.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxFiscalyearDay.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxFiscalyearMonth.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' Clicking the browse button then does not fire `Validating` on the focused textbox, so a
        ' path can be picked even while another field is invalid and would otherwise cancel focus
        ' changes.
        Me.ButtonSelectBasePath.CausesValidation = False

    End Sub
#End Region

#Region "Databind"
    ''' <summary>
    ''' Binds each control to a column of `MandateSettingsRow`. It is called on every show, so each
    ''' block clears first, because WinForms throws when a second binding is added for the same
    ''' control property.
    ''' </summary>
    Private Sub SetDataBindings()

        With Me.TextBoxMandateName.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "MandateName")
        End With

        With Me.TextBoxMandateNo.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "MandateNo")
        End With

        ' The ID box is bound like the others but has no focus or `Validating` handlers attached.
        With Me.TextBoxID.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "MandateID")
        End With

        With Me.TextBoxDatevAdviserNo.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "DatevAdviserNo")
        End With

        With Me.TextBoxImpersonalAccountsLength.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "ImpersonalAccountsLength")
        End With

        'IDs
        With Me.TextBoxCreditorAccountFrom.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "CreditorAccountFrom")
        End With

        With Me.TextBoxCreditorAccountTo.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "CreditorAccountTo")
        End With

        ' The checkbox is bound while `_doValidateEvents` is still False, so a `CheckedChanged`
        ' raised by loading the value is ignored. The `Shown` handler calls `ShowControls` itself
        ' instead.
        With Me.CheckBoxSetCreditorAccountAutomatically.DataBindings
            .Clear()
            .Add("Checked", _mandateSettings.MandateSettingsRow, "SetCreditorAccountAutomatically")
        End With
        With Me.TextBoxCreditorAccountAutomaticallyFrom.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "CreditorAccountAutomaticallyFrom")
        End With
        With Me.TextBoxCreditorAccountAutomaticallyTo.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "CreditorAccountAutomaticallyTo")
        End With

        With Me.TextBoxDebitorAccountFrom.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "DebitorAccountFrom")
        End With

        With Me.TextBoxDebitorAccountTo.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "DebitorAccountTo")
        End With

        With Me.TextBoxAllocateDifferenceUpperBound.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "AllocateDifferenceUpperBound")
        End With

        With Me.TextBoxBasePath.DataBindings
            .Clear()
            .Add("Text", _mandateSettings.MandateSettingsRow, "BasePath")
        End With

        ' The day list depends on the month already stored in the row. It is loaded before the
        ' `SelectedValue` binding below so that the bound day can be found among the items.
        Me.ComboBoxFiscalyearDay.DataSource = _mandateSettings.DayView(_mandateSettings.MandateSettingsRow.FiscalYearMonth)
        Me.ComboBoxFiscalyearDay.DisplayMember = "Day"
        Me.ComboBoxFiscalyearDay.ValueMember = "Day"

        With Me.ComboBoxFiscalyearDay.DataBindings
            .Clear()
            .Add("SelectedValue", _mandateSettings.MandateSettingsRow, "FiscalYearDay")
        End With

        ' Month must be bound to year in order to adjust dates 
        Me.ComboBoxFiscalyearMonth.DataSource = _mandateSettings.MonthView
        Me.ComboBoxFiscalyearMonth.DisplayMember = "Month"
        Me.ComboBoxFiscalyearMonth.ValueMember = "Month"

        With Me.ComboBoxFiscalyearMonth.DataBindings
            .Clear()
            .Add("SelectedValue", _mandateSettings.MandateSettingsRow, "FiscalYearMonth")
        End With

    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' Handles main events of form. (show, initializing)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FrmMandateSettings_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown, Me.VisibleChanged
        ' Runs once each time the form becomes visible, so the bindings are
        ' rebuilt and the whole form revalidated each time it is shown.
        If Me.Visible = True AndAlso Me._doValidateEvents = False Then
            Try
                SetDataBindings()
                Me.ShowControls(_mandateSettings.MandateSettingsRow.SetCreditorAccountAutomatically)

                ' Runs after bindings and visibility are set, so error marks reflect the loaded
                ' row and the correct set of visible controls.
                Me.ValidateForm()
                Me.TextBoxMandateName.Focus() ' First control must have focus or first enter press will not read the input 
            Catch ex As Exception
                ' A binding or validation failure is reported, and the form stays open.
                Converter.Messenger.ShowException(ModuleNumbers.mnEM3, EnumException.DataBindIssue, ex)
            End Try

            Me._doValidateEvents = True
            Me._hasShown = True
        End If

        ' Disable validation events when hiding the form 
        If Me.Visible = False AndAlso _hasShown Then
            ' Re-arms the full setup for the next time the form is shown. The same form instance
            ' can be hidden and shown again.
            Me._doValidateEvents = False
        End If
    End Sub

    ''' <summary>
    ''' handles click event of path select button
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonSelectBasePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectBasePath.Click
        ' `SelectPath` writes the chosen path into the textbox programmatically, which does not
        ' raise `Validating`. The value is therefore checked explicitly against the `BasePath`
        ' column.
        FormsStandards.SelectPath(Me.TextBoxBasePath, 25)
        Me._mandateSettings.ValidateValue(Me.TextBoxBasePath.Text, "BasePath", -1)
    End Sub

    ''' <summary>
    ''' Handles validating event of textboxes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TextBoxBasePath.Validating,
                                                                                                TextBoxAllocateDifferenceUpperBound.Validating,
                                                                                                TextBoxDatevAdviserNo.Validating,
                                                                                                TextBoxImpersonalAccountsLength.Validating,
                                                                                                TextBoxDebitorAccountFrom.Validating,
                                                                                                TextBoxDebitorAccountTo.Validating,
                                                                                                TextBoxCreditorAccountAutomaticallyFrom.Validating,
                                                                                                TextBoxCreditorAccountFrom.Validating,
                                                                                                TextBoxCreditorAccountTo.Validating,
                                                                                                TextBoxMandateNo.Validating,
                                                                                                TextBoxMandateName.Validating
        ' Skipped until the form has been set up, so focus changes during construction or binding
        ' never cancel.
        If _doValidateEvents Then
            ' Validates the sender's text through `_mandateSettings.ValidateValue` and marks
            ' errors on the shared provider. Setting `e.Cancel` keeps focus in the textbox until
            ' its value passes.
            If FormsStandards.TextBoxValidating(CType(sender, TextBox), AddressOf _mandateSettings.ValidateValue, _errorProvider, 25, Nothing, -1) = False Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' handles fiscalyear combobox: if day does not exist for month take next value
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ComboBoxFiscalyear_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxFiscalyearMonth.SelectionChangeCommitted
        ' Only month changes made by the user reach this handler. `SelectionChangeCommitted` is
        ' not raised when the binding sets the month in code.
        Dim doCheck As Boolean = True

        If sender Is Nothing Then doCheck = False
        If doCheck Then
            Try

                ' Read before the next line overwrites the selection, so the user's day can be
                ' restored after the list is rebuilt.
                Dim oldSelectedDay As Integer = CType(Me.ComboBoxFiscalyearDay.SelectedValue, Integer)

                ' 20210301: workaround to make sure the next set does not fail - WinApp bug 
                Me.ComboBoxFiscalyearDay.SelectedValue = 1

                'Day
                Dim dataView As DataView = _mandateSettings.DayView(CType(Me.ComboBoxFiscalyearMonth.SelectedValue, Integer))

                ' Reset datasource all together to avoid combobox bug (value stays although new datasource is applied) 
                Me.ComboBoxFiscalyearDay.DataSource = Nothing
                ' `DisplayMember` and `ValueMember` are set again because they belong to the new
                ' data source.
                Me.ComboBoxFiscalyearDay.DataSource = dataView
                Me.ComboBoxFiscalyearDay.DisplayMember = "Day"
                Me.ComboBoxFiscalyearDay.ValueMember = "Day"

                ' Looks for the previously selected day in the new month's view. For example, with
                ' old day 31 and a view whose highest `Day` is 30, no row matches and the else
                ' branch is taken.
                Dim rows As List(Of Object) = dataView.Cast(Of Object).Where(Function(currentRow) CInt(CType(currentRow, DataRowView).Item("Day")) = oldSelectedDay).ToList
                ' If the day exists in the new month it is kept. Otherwise the first listed day is
                ' selected.
                If rows IsNot Nothing AndAlso rows.Count > 0 Then
                    Me.ComboBoxFiscalyearDay.SelectedValue = oldSelectedDay
                Else
                    ' An empty day view would make `Items(0)` throw, which ends in the `Catch`
                    ' below.
                    Me.ComboBoxFiscalyearDay.SelectedItem = Me.ComboBoxFiscalyearDay.Items(0)
                End If

            Catch ex As Exception
                Messenger.ShowException(ModuleNumbers.mnEM3, EnumException.DataBindIssue, ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' eventhandler of CheckBoxSetCreditorAccountAutomatically click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckBoxSetCreditorAccountAutomatically_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxSetCreditorAccountAutomatically.CheckedChanged
        ' Ignored while the form is being set up or is hidden, since the `Shown` handler then sets
        ' the visibility itself.
        Dim doCheck As Boolean = True

        If Me._doValidateEvents = False Then doCheck = False

        If sender Is Nothing Then doCheck = False
        If doCheck Then
            ' Shows or hides the automatic range controls and then revalidates the whole form,
            ' because the set of visible controls being checked has changed.
            Me.ShowControls(Me.CheckBoxSetCreditorAccountAutomatically.Checked)
            Me.ValidateForm()
        End If
    End Sub
#End Region

#Region "Display"
    ''' <summary>
    ''' Fades controls in / out, depending on setAutomatic parameter
    ''' </summary>
    ''' <param name="setAutomatic">if TRUE, the controls will be shown: if FALSE, they will be hidden</param>
    ''' <remarks></remarks>
    Private Sub ShowControls(ByVal setAutomatic As Boolean)
        ' The automatic "from" and "to" textboxes and their two labels always change visibility
        ' together.
        Select Case setAutomatic
            Case True
                Me.TextBoxCreditorAccountAutomaticallyFrom.Visible = True
                Me.TextBoxCreditorAccountAutomaticallyTo.Visible = True
                Me.Label20.Visible = True
                Me.Label22.Visible = True
            Case Else
                Me.TextBoxCreditorAccountAutomaticallyFrom.Visible = False
                Me.TextBoxCreditorAccountAutomaticallyTo.Visible = False
                Me.Label20.Visible = False
                Me.Label22.Visible = False
        End Select
    End Sub
#End Region

#Region "Validation"
    ''' <summary>
    ''' Validates the complete form
    ''' </summary>
    ''' <returns></returns>
    Private Function ValidateForm() As Boolean
        ' Passes the same callback, error provider and extra arguments as the per-textbox path.
        ' Whole-form and single-field checks therefore produce the same error marks.
        Dim result As Boolean = FormsStandards.ValidateControls(Me.Controls, AddressOf _mandateSettings.ValidateValue, Me._errorProvider, 25, Nothing, -1)
        Return result
    End Function
#End Region

End Class
