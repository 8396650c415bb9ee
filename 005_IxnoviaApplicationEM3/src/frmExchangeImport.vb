Public Class frmExchangeImport
    ' fields
    Private _exchangeImport As MandateExchangeImport = Nothing
    Private _importID As Integer = -1
    Private _exchangeImportRow As DataSession.tabExchangeImportSettingsRow = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    Private _doValidateEvents As Boolean = False
    Private _formClosing As Boolean = False

    ' construction and destruction
    Friend Sub New(logicObject As MandateExchangeImport, importID As Integer)
        MyBase.New

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormsStandards.SetFormDefaults(Me)

        ' set instance variables
        _exchangeImport = logicObject
        _importID = importID
        _errorProvider = New ErrorProvider
        ' A BlinkRate of 0 keeps the error icon steady.
        _errorProvider.BlinkStyle = ErrorBlinkStyle.NeverBlink

        ' form controls
        AddHandler ComboBoxExchangeServerVersion.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxExchangeServerURL.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxEmailAdress.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxUserName.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxPassword.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxDomain.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxExchangeServerVersion.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxExchangeServerURL.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxEmailAdress.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxUserName.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxPassword.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxDomain.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' DropDownList allows only versions from the list, never typed text.
        ComboBoxExchangeServerVersion.DropDownStyle = ComboBoxStyle.DropDownList

        ' set bindings
        SetDataBindings()
    End Sub

    ' data binding
    Private Sub SetDataBindings()
        ' settings row
        _exchangeImportRow = _exchangeImport(_importID)

        ' text box
        With TextBoxExchangeServerURL.DataBindings
            ' Clear first, because adding a second binding for the same property throws.
            .Clear()
            .Add("Text", _exchangeImportRow, "ExchangeServerURL")
        End With

        ' text box
        With TextBoxEmailAdress.DataBindings
            .Clear()
            .Add("Text", _exchangeImportRow, "EMailAdress")
        End With

        ' text box
        With TextBoxUserName.DataBindings
            .Clear()
            .Add("Text", _exchangeImportRow, "UserName")
        End With

        ' text box
        With TextBoxDomain.DataBindings
            .Clear()
            .Add("Text", _exchangeImportRow, "Domain")
        End With

        ' zugeschnittenes Passswort
        Me.TextBoxPassword.PasswordChar = "*"c
        ' A stored password that decrypts to "leer" marks an empty password, so the box shows
        ' nothing instead of that marker.
        If Universal.Decrypt(Me._exchangeImportRow.Password) = "leer" Then
            Me.TextBoxPassword.Text = ""
        Else
            Me.TextBoxPassword.Text = Universal.Decrypt(Me._exchangeImportRow.Password.Trim)
        End If

        ' combobox
        With ComboBoxExchangeServerVersion
            ' Resetting DataSource first drops any earlier list before the version view is
            ' attached.
            .DataSource = Nothing
            .DataSource = _exchangeImport.ExchangeVersionView
            .DisplayMember = "ExchangeVersion"
            .ValueMember = "ExchangeVersionEnum"
        End With

        ' SelectedValue is bound only after the list and ValueMember are set, so the row's version
        ' can be matched to an item.
        With ComboBoxExchangeServerVersion.DataBindings
            .Clear()
            .Add("SelectedValue", _exchangeImportRow, "ExchangeServerVersion")
        End With

    End Sub


    ' public properties
    Friend ReadOnly Property ExchangeImportRow As DataRow
        Get
            Return _exchangeImportRow
        End Get
    End Property

    ' form events
    Private Sub FrmExchangeImport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' All controls are checked once here so loaded values get their error icons, and only then
        ' is per-control validation switched on.
        If Me.Visible Then
            ' call validate methods explicitly
            ValidateForm()

            ' set flag to enable automatic validating
            ' On Mono, Shown comes inside Show, which then focuses this form's first box; the dialog takes the focus back.
            ' Checks start only after that, as on .NET, where Shown comes later and Show focuses nothing.
            BeginInvoke(New MethodInvoker(Sub() _doValidateEvents = True))
            ' On Mono, Close runs the checks of every box even after Cancel or Escape has closed the dialog (Form.WmClose calls
            ' ValidateChildren; .NET checks no box when a modal dialog closes): this form then checks none.
            AddHandler ParentForm.FormClosed, Sub(dialog, args) _formClosing = (DirectCast(dialog, Form).DialogResult = DialogResult.Cancel)
        Else
            _doValidateEvents = False
        End If
    End Sub

    Private Sub TextBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxUserName.Validating, TextBoxPassword.Validating, TextBoxEmailAdress.Validating, TextBoxDomain.Validating, TextBoxExchangeServerURL.Validating
        ' this function will be called automatically whenever a bound control
        ' is validating its value
        ' => it checks the new value using the appropriate funktions in the 
        ' logic objects and draws the error provider icon accordingly
        ' if the new value is invalid, the control's value will be rejected
        ' and the control keeps the focus

        ' abort validating if business objects are currently changing state
        ' doing so would cause unexpected behavior
        If _formClosing OrElse Not _doValidateEvents Then
            ' Before Shown and while closing, the row must not be validated or written, so the
            ' event returns without checking and never cancels.
            Exit Sub
        End If

        ' convert control names to friendly names
        Dim friendlyNames As New Dictionary(Of String, String)
        friendlyNames("TextBoxPassword") = "Password"

        ' validating code is standardized due to heavy code reuse
        Dim OK = FormsStandards.TextBoxValidating(DirectCast(sender, TextBox), AddressOf _exchangeImport.ValidateValue, _
            _errorProvider, ValidateLevel.InputValidOnly, friendlyNames, -1)
        If Not OK Then
            ' Cancelling keeps the focus in the control until its value is valid.
            e.Cancel = True
            Exit Sub
        End If

        ' collect user entered data in Pass Object
        If sender Is TextBoxPassword Then
            ' The password box is not data-bound, so this is the only place a changed password
            ' reaches the row, encrypted. It runs only after validation passed and only while
            ' validation events are enabled, so edits made before Shown or while closing are not
            ' stored.
            _exchangeImportRow.Password = Universal.Encrypt(Me.TextBoxPassword.Text)
        End If

    End Sub


    ' private methods
    Private Function ValidateForm() As Boolean
        ' returns true if all data is valid and plausible and thus
        ' could be sent to the server to get saved
        ' the dictionary is needed for friendly field names in error messages
        Dim friendlyNames As New Dictionary(Of String, String)
        friendlyNames("TextBoxPassword") = "Password"

        ' this code can be generalized calling the validation and
        ' updating functions in the form
        ' the individual logic objects are responsible for field checking
        Return FormsStandards.ValidateControls(MyBase.Controls, AddressOf _exchangeImport.ValidateValue, _
             _errorProvider, ValidateLevel.InputValidOnly, friendlyNames, -1)
    End Function

End Class
