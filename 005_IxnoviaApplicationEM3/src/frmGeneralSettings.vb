' Edits the general settings held by a GeneralSettings object: the text boxes and the
' retention-month combo box are data-bound to its GeneralSettingsRow, while the proxy password is
' decrypted for display and encrypted back by hand. Every validation path sends values through the
' object's ValidateValue callback via FormsStandards, with error icons shown by one shared
' ErrorProvider. Each time the form goes from hidden to visible, the whole form is validated.
' WndProc sets a flag while a close message is handled, so the per-box Validating handler stands
' aside and the form can close.
Imports Ixnovia.GUI
Imports Ixnovia.GUI.Resources
Imports System.ComponentModel

Friend Class frmGeneralSettings

    ''' <summary>
    ''' Supplies the bound row, the retention-month list and the ValidateValue callback. It must be
    ''' set before SetDataBindings runs, because that method dereferences it.
    ''' </summary>
    Private _logicObject As GeneralSettings = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    ''' <summary>
    ''' Together with _hasBeenInvisible, this limits full-form validation to each change from hidden
    ''' to visible. _hasBeenInvisible starts True, so the first showing counts as such a change.
    ''' </summary>
    Private _hasShown As Boolean = False
    ''' <summary>
    ''' True only while a WM_CLOSE message is inside MyBase.WndProc.
    ''' </summary>
    Private _formIsClosing As Boolean = False
    Private _hasBeenInvisible As Boolean = True

    Friend Sub New(ByVal logicObject As GeneralSettings)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Buttons certain image setzen
        ButtonSelectDatevAutoImportProgFolder.Image = Images32.Directory

        'Formular-Standards einstellen
        FormsStandards.SetFormDefaults(Me)
        _errorProvider = New ErrorProvider With {
            .BlinkStyle = ErrorBlinkStyle.NeverBlink
        }
        ' Assigned before the SetDataBindings call at the end of the constructor, which needs it.
        _logicObject = logicObject
        ' focus change SubRoutinen
        AddHandler TextBoxDatevautoImportProgramPath.GotFocus, New EventHandler(AddressOf FormsStandards.ControlGotFocus)
        AddHandler ComboBoxDataRetentionMonths.GotFocus, New EventHandler(AddressOf FormsStandards.ControlGotFocus)
        AddHandler TextBoxIxnoviaWebServicesTimeOut.GotFocus, New EventHandler(AddressOf FormsStandards.ControlGotFocus)
        AddHandler TextBoxProxyPassword.GotFocus, New EventHandler(AddressOf FormsStandards.ControlGotFocus)
        AddHandler TextBoxProxyPort.GotFocus, New EventHandler(AddressOf FormsStandards.ControlGotFocus)
        AddHandler TextBoxProxyServer.GotFocus, New EventHandler(AddressOf FormsStandards.ControlGotFocus)
        AddHandler TextBoxProxyUserName.GotFocus, New EventHandler(AddressOf FormsStandards.ControlGotFocus)
        AddHandler TextBoxDatevautoImportProgramPath.LostFocus, New EventHandler(AddressOf FormsStandards.ControlLostFocus)
        AddHandler ComboBoxDataRetentionMonths.LostFocus, New EventHandler(AddressOf FormsStandards.ControlLostFocus)
        AddHandler TextBoxIxnoviaWebServicesTimeOut.LostFocus, New EventHandler(AddressOf FormsStandards.ControlLostFocus)
        AddHandler TextBoxProxyPassword.LostFocus, New EventHandler(AddressOf FormsStandards.ControlLostFocus)
        AddHandler TextBoxProxyPort.LostFocus, New EventHandler(AddressOf FormsStandards.ControlLostFocus)
        AddHandler TextBoxProxyServer.LostFocus, New EventHandler(AddressOf FormsStandards.ControlLostFocus)
        AddHandler TextBoxProxyUserName.LostFocus, New EventHandler(AddressOf FormsStandards.ControlLostFocus)

        'Validierung bei bestimmten Controls abschalten
        ButtonSelectDatevAutoImportProgFolder.CausesValidation = False

        'Nur Auswahl zugelassen
        Me.ComboBoxDataRetentionMonths.DropDownStyle = ComboBoxStyle.DropDownList

        'Datenbindings vornehmen
        SetDataBindings()

    End Sub

    Private Sub SetDataBindings()
        'Bindings vornehmen
        With TextBoxProxyServer.DataBindings
            ' Clearing first avoids adding a second binding to the same Text property if
            ' SetDataBindings runs again.
            .Clear()
            .Add("Text", _logicObject.GeneralSettingsRow, "ProxyIP")
        End With

        With TextBoxProxyPort.DataBindings
            .Clear()
            .Add("Text", _logicObject.GeneralSettingsRow, "ProxyPort")
        End With

        With TextBoxProxyUserName.DataBindings
            .Clear()
            .Add("Text", _logicObject.GeneralSettingsRow, "ProxyUserName")
        End With

        ' The password is not data-bound. It is decrypted here and encrypted back into the row in
        ' TextBox_Validating. A decrypted value of "leer" is shown as an empty box.
        TextBoxProxyPassword.PasswordChar = "*"c
        If Universal.Decrypt(_logicObject.GeneralSettingsRow.ProxyPassword) = "leer" Then
            TextBoxProxyPassword.Text = ""
        Else
            TextBoxProxyPassword.Text = Universal.Decrypt(_logicObject.GeneralSettingsRow.ProxyPassword)
        End If

        With TextBoxDatevautoImportProgramPath.DataBindings
            .Clear()
            .Add("Text", _logicObject.GeneralSettingsRow, "DatevAutoImportProgrammPath")
        End With

        With TextBoxIxnoviaWebServicesTimeOut.DataBindings
            .Clear()
            .Add("Text", _logicObject.GeneralSettingsRow, "IxnoviaWebServicesTimeOut")
        End With

        'DropDown
        With ComboBoxDataRetentionMonths
            ' DataSource, DisplayMember and ValueMember are set before the SelectedValue binding,
            ' so the bound row value can be matched against the Value column.
            .DataSource = _logicObject.RetentionMonthsView
            .DisplayMember = "Text"
            .ValueMember = "Value"
        End With

        'Binding
        With ComboBoxDataRetentionMonths.DataBindings
            .Clear()
            .Add("SelectedValue", _logicObject.GeneralSettingsRow, "DataRetentionMonths")
        End With
    End Sub


    ''' <summary>
    ''' Trace: on the first show, _hasBeenInvisible is True and Visible is True, so the form is
    ''' validated. On hiding, _hasShown is True and Visible is False, so the flag is set and the sub
    ''' exits. On showing again, the form is validated again.
    ''' </summary>
    Private Sub GeneralSettings_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown, Me.VisibleChanged
        If _hasShown AndAlso Not Me.Visible Then
            _hasBeenInvisible = True
            Exit Sub
        End If

        If _hasBeenInvisible AndAlso Me.Visible Then
            _hasShown = True
            _hasBeenInvisible = False
            Try
                ValidateForm()

                TextBoxDatevautoImportProgramPath.Focus()
            Catch ex As Exception
                Messenger.Message(109).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If

        If Not Me.Visible AndAlso _hasShown Then
            _hasBeenInvisible = True
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' WM_CLOSE: the close validation runs inside this message, so the flag is set around it.
        Dim isCloseMessage As Boolean = (m.Msg = &H10)
        If isCloseMessage Then
            _formIsClosing = True
        End If
        ' Any Validating event raised by the close runs inside this call.
        MyBase.WndProc(m)
        If isCloseMessage Then
            _formIsClosing = False
        End If
    End Sub

    Private Sub ButtonSelectPath_Click(sender As Object, e As EventArgs) Handles ButtonSelectDatevAutoImportProgFolder.Click
        FormsStandards.SelectPath(TextBoxDatevautoImportProgramPath, 109)

        ' The button does not cause validation, so the chosen path is checked here directly.
        _logicObject.ValidateValue(TextBoxDatevautoImportProgramPath.Text, NameOf(_logicObject.GeneralSettingsRow.DatevAutoImportProgrammPath), -1)
    End Sub

    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxIxnoviaWebServicesTimeOut.Validating, TextBoxDatevautoImportProgramPath.Validating, TextBoxProxyServer.Validating, TextBoxProxyPort.Validating, TextBoxProxyPassword.Validating, TextBoxProxyUserName.Validating
        ' While the form is closing, invalid input is not checked, so it cannot set e.Cancel and
        ' block the close.
        If _formIsClosing Then
            Exit Sub
        End If

        Dim specialProperties As New Dictionary(Of String, String)
        ' Maps the password box, which has no data binding, to the ProxyPassword column name for
        ' validation.
        specialProperties("TextBoxProxyPassword") = NameOf(_logicObject.GeneralSettingsRow.ProxyPassword)
        If Not FormsStandards.TextBoxValidating(CType(sender, TextBox), AddressOf _logicObject.ValidateValue, _errorProvider, 109, specialProperties, -1) Then
            e.Cancel = True
        Else
            Dim senderControl = CType(sender, Control)
            ' Only the password is written back by hand, and only after it passes validation. The
            ' other boxes reach the row through their bindings.
            If senderControl.Name = "TextBoxProxyPassword" Then
                _logicObject.GeneralSettingsRow.ProxyPassword = Universal.Encrypt(senderControl.Text)
            End If
        End If
    End Sub

    Private Function ValidateForm() As Boolean
        Dim specialProperties As New Dictionary(Of String, String)
        specialProperties("TextBoxProxyPassword") = NameOf(_logicObject.GeneralSettingsRow.ProxyPassword)
        ' Applies the same per-control checks to the whole control collection and returns the
        ' combined result. The visibility handler ignores that result and relies on the error
        ' icons.
        Return FormsStandards.ValidateControls(Me.Controls, AddressOf _logicObject.ValidateValue, _errorProvider, 109, specialProperties, -1)
    End Function

End Class
