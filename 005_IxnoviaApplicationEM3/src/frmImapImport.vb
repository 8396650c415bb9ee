Imports System.ComponentModel

Public Class frmImapImport
    Private _imapImport As MandateImapImport = Nothing
    Private _importID As Int32 = -1
    Private _imapImportRow As DataSession.tabImapImportSettingsRow = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    Private _doValidateEvents As Boolean = False
    Private _formClosing As Boolean = False

    Friend Sub New(ByVal logicObject As MandateImapImport,
                   ByVal importID As Int32)

        InitializeComponent()

        FormsStandards.SetFormDefaults(Me)

        ' This must be set before SetDataBindings, which reads the row through it.
        _imapImport = logicObject
        _importID = importID

        ' A BlinkRate of 0 shows the error icon steadily instead of blinking.
        _errorProvider = New ErrorProvider With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}


        ' Form alle Events auf Focus-Wechsel von TextBoxes zuweisen:

        AddHandler TextBoxServer.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxPassword.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxPort.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxUsername.GotFocus, AddressOf FormsStandards.ControlGotFocus


        AddHandler TextBoxServer.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxPassword.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxPort.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxUsername.LostFocus, AddressOf FormsStandards.ControlLostFocus


        ' Typsichere Zugriffe auf die einzelnen Dataset-Tabellen ins Arbeiten bringen:

        SetDataBindings()

    End Sub

    Private Sub SetDataBindings()

        ' ****************************************************************************************************************
        ' ACHTUNG: Der durch SetDataBindings() erzeugte Code wird dem Designer-Code hinzugefügt,
        '          weswegen er bei ReDesign überschrieben und ersetzt wird.
        '          Am Notebook wurde eine Datei "frmDataBindings.txt" abgelegt, welche diesen Code
        '          für jedes Formular enthält und beim ReDesign copy & paste ersetzt werden muss!
        ' ****************************************************************************************************************


        ' Zugriff auf die Datensaetze:

        _imapImportRow = _imapImport(_importID)


        ' DataBinding de jeder Text-Box:

        DirectCast(Me.TextBoxServer, Control).DataBindings.Clear()
        ' Clear comes first because a second binding on "Text" would make Add throw if
        ' SetDataBindings runs again.
        DirectCast(Me.TextBoxServer, Control).DataBindings.Add("Text", _imapImportRow, "Server")

        DirectCast(Me.TextBoxPort, Control).DataBindings.Clear()
        DirectCast(Me.TextBoxPort, Control).DataBindings.Add("Text", _imapImportRow, "Port")

        DirectCast(Me.TextBoxUsername, Control).DataBindings.Clear()
        DirectCast(Me.TextBoxUsername, Control).DataBindings.Add("Text", _imapImportRow, "UserName")

        Me.TextBoxPassword.PasswordChar = "*"c

        ' A stored password that decrypts to "leer" stands for no password and is shown as a blank
        ' box. Any other value is decrypted again and shown masked.
        If Universal.Decrypt(_imapImportRow.Password) = "leer" Then
            Me.TextBoxPassword.Text = ""
        Else
            Me.TextBoxPassword.Text = Universal.Decrypt(_imapImportRow.Password)
        End If

    End Sub

    Friend ReadOnly Property ImapImportRow As DataRow
        Get
            Return _imapImportRow
        End Get
    End Property

    Private Sub DlgImapImport_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The whole form is checked once when it appears, so existing errors are marked at once.
        ' Only then are per-field checks switched on.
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

    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxServer.Validating,
                                                                                   TextBoxPort.Validating,
                                                                                   TextBoxPassword.Validating,
                                                                                   TextBoxUsername.Validating

        ' Validation is skipped while the form is closing and until Shown has enabled it, so
        ' editing is not blocked in those states.
        If _formClosing OrElse Not _doValidateEvents Then
            Return
        End If

        Dim controlNameToDescriptionMap As New Dictionary(Of String, String)
        ' This is the same map as in ValidateForm. Keep the two in sync.
        controlNameToDescriptionMap("TextBoxPassword") = "Password"

        If Not FormsStandards.TextBoxValidating(DirectCast(sender, TextBox),
                                                AddressOf _imapImport.ValidateValue,
                                                _errorProvider,
                                                144,
                                                controlNameToDescriptionMap,
                                                -1) Then
            ' Cancelling keeps the focus in the box until its value passes validation.
            e.Cancel = True
        Else

            If sender Is TextBoxPassword Then
                ' The password box has no data binding, so the row only receives the new password
                ' here, encrypted, after validation passes.
                _imapImportRow.Password = Universal.Encrypt(TextBoxPassword.Text)
            End If

        End If
    End Sub

    Private Function ValidateForm() As Boolean

        Dim controlNameToDescriptionMap As New Dictionary(Of String, String)
        controlNameToDescriptionMap("TextBoxPassword") = "Password"

        Return FormsStandards.ValidateControls(Me.Controls,
                                               AddressOf _imapImport.ValidateValue,
                                               _errorProvider,
                                               144,
                                               controlNameToDescriptionMap,
                                               -1)
    End Function

End Class
