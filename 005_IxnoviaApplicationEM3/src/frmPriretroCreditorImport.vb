Imports System.ComponentModel
Imports EM3.V2.Base

Public Class frmPriretroCreditorImport
    Private _priretroCreditorImport As MandatePriretroCreditorImport = Nothing 'Priretro Creditor Import Mandant
    Private _importID As Integer = -1 'The ID of the import row
    Private _priretroCreditorImportRow As DataSession.tabPriretroCreditorImportSettingsRow = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    Private _doValidateEvents As Boolean = False
    Private _formClosing As Boolean = False

    ''' <summary>
    ''' importID selects the settings row through logicObject.Item when the bindings are set.
    ''' </summary>
    Friend Sub New(logicObject As MandatePriretroCreditorImport, importID As Integer)

        InitializeComponent()
        FormsStandards.SetFormDefaults(Me)

        _priretroCreditorImport = logicObject

        _importID = importID

        _errorProvider = New ErrorProvider With
        {
            .BlinkStyle = ErrorBlinkStyle.NeverBlink
        }

        AddHandler Me.TextBoxPassword.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxUsername.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxPassword.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxUsername.LostFocus, AddressOf FormsStandards.ControlLostFocus

        SetDataBindings()

    End Sub

    Private Sub SetDataBindings()

        'CurrentRow
        _priretroCreditorImportRow = _priretroCreditorImport(_importID)

        'Current Datasets
        Dim objBindingsP As ControlBindingsCollection = Me.TextBoxUsername.DataBindings
        objBindingsP.Clear()
        ' The user name is bound to the row, so edits reach the row without extra code.
        objBindingsP.Add("Text", _priretroCreditorImportRow, "PriretroUserName")

        'Databindings don't work for textboxes when the passwordChar is set
        'Instead check if there is an password in the row, decrypt it and set the PasswordChar afterwards 
        Me.TextBoxPassword.PasswordChar = "*"c
        ' A stored value that decrypts to "leer" means no password and is shown as an empty box.
        If Universal.Decrypt(_priretroCreditorImportRow.PriretroPassword) = "leer" Then
            Me.TextBoxPassword.Text = ""
        Else
            Me.TextBoxPassword.Text = Universal.Decrypt(_priretroCreditorImportRow.PriretroPassword)
        End If

    End Sub

    Friend ReadOnly Property PriretroCreditorImportRow As DataRow
        Get
            Return _priretroCreditorImportRow
        End Get
    End Property

    ''' <summary>
    ''' Validates the whole form once when shown so errors appear at once. Until then the
    ''' per-control Validating events do nothing.
    ''' </summary>
    Private Sub DlgPriretroCreditorImport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.Visible Then
            ValidateForm()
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

    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxPassword.Validating, TextBoxUsername.Validating
        If _formClosing Then Return
        If _doValidateEvents = False Then Return

        ' The password box has no binding, so this maps the control name to its column for
        ' validation.
        Dim controlColumns = New Dictionary(Of String, String) From
            {
                {"TextBoxPassword", "PriretroPassword"}
            }
        If FormsStandards.TextBoxValidating(CType(sender, TextBox), New Func(Of String, String, Integer, ValidateResult)(AddressOf _priretroCreditorImport.ValidateValue), _errorProvider, 144, controlColumns, -1) = False Then
            ' Cancelling keeps focus in the box until the value passes.
            e.Cancel = True
            Return
        End If

        If sender Is TextBoxPassword Then
            ' The row only gets the new password here, encrypted and only after validation passes,
            ' since the box is not data-bound.
            _priretroCreditorImportRow.PriretroPassword = Universal.Encrypt(TextBoxPassword.Text)
        End If

    End Sub

    Private Function ValidateForm() As Boolean

        Dim controlColumns = New Dictionary(Of String, String) From
            {
                {"TextBoxPassword", "PriretroPassword"}
            }

        Return FormsStandards.ValidateControls(Me.Controls, New Func(Of String, String, Integer, ValidateResult)(AddressOf _priretroCreditorImport.ValidateValue), _errorProvider, 144, controlColumns, -1)

    End Function

End Class
