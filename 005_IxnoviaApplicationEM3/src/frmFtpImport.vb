' Edits one FTP import settings row, fetched by ID from the MandateFtpImport logic object, and
' tests a connection with it. Most boxes are data-bound straight to row columns. The two password
' boxes are unbound: they are filled with decrypted values and written back encrypted only after
' they pass validation. Each box is checked through FormsStandards with the logic object's
' ValidateValue. Two flags gate these checks: _doValidateEvents switches them on only after Shown,
' and _formClosing switches them off once the parent dialog closes with Cancel.
Imports Ixnovia.Company.Evritor.Logic
Imports Ixnovia.Application.EM3.DataSession
Imports Ixnovia.Forms.V2
Imports Ixnovia.Web.Ftp

Public Class frmFtpImport
    ''' <summary>
    ''' Source of the settings rows and of the ValidateValue callback used by every check; set once
    ''' in the constructor.
    ''' </summary>
    Private _ftpImport As MandateFtpImport = Nothing
    ''' <summary>
    ''' Stays -1 until the constructor stores the caller's ID, which SetDataBindings then uses to
    ''' fetch the row.
    ''' </summary>
    Private _importID As Integer = -1
    ''' <summary>
    ''' The row being edited, shared by the bindings, the password handling, the connection test and
    ''' FtpImportRow.
    ''' </summary>
    Private _ftpImportRow As tabFtpImportSettingsRow = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    ''' <summary>
    ''' While False, TextBox_Validating does nothing, so no check runs before the form is shown.
    ''' </summary>
    Private _doValidateEvents As Boolean = False
    ''' <summary>
    ''' Once True, every later Validating call returns at once, even if the dialog stays open.
    ''' </summary>
    Private _formClosing As Boolean = False

    Friend Sub New(logicObject As MandateFtpImport, importID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        FormsStandards.SetFormDefaults(Me)

        ' Both fields must be stored before SetDataBindings runs, because it reads them.
        _ftpImport = logicObject
        _importID = importID

        ' NeverBlink leaves the error icons steady beside the boxes that failed.
        _errorProvider = New ErrorProvider With {
            .BlinkStyle = ErrorBlinkStyle.NeverBlink
        }

        'GotFocus-Handler:
        AddHandler TextBoxDirectory.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxExcludeFiles.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxHostName.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxPassword.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxPort.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxUsername.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxTimeout.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler CheckBoxUsePassive.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxProxyIP.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxProxyPort.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxProxyUserName.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxProxyPassword.GotFocus, AddressOf FormsStandards.ControlGotFocus

        'LostFocus-Handler:
        AddHandler TextBoxDirectory.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxExcludeFiles.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxHostName.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxPassword.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxPort.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxUsername.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxTimeout.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler CheckBoxUsePassive.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxProxyIP.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxProxyPort.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxProxyUserName.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxProxyPassword.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' Runs last because it needs _ftpImport and _importID.
        SetDataBindings()

    End Sub
    Private Sub SetDataBindings()

        ' The row is fetched once here, and the bindings below all point at this same object.
        _ftpImportRow = _ftpImport.Item(_importID)

        'Verbinden mit Textboxen
        With TextBoxHostName.DataBindings
            .Clear()
            .Add("Text", _ftpImportRow, "HostName")
        End With

        With TextBoxPort.DataBindings
            .Clear()
            .Add("Text", _ftpImportRow, "Port")
        End With

        With TextBoxDirectory.DataBindings
            .Clear()
            .Add("Text", _ftpImportRow, "Directory")
        End With

        With TextBoxUsername.DataBindings
            .Clear()
            .Add("Text", _ftpImportRow, "UserName")
        End With
        ' The password box has no binding and is filled by hand below, so edits reach the row only
        ' through TextBox_Validating.
        TextBoxPassword.PasswordChar = "*"c

        ' A stored value that decrypts to the literal "leer" is shown as an empty box; any other
        ' value is shown decrypted.
        If Universal.Decrypt(_ftpImportRow.Password) = "leer" Then
            TextBoxPassword.Text = ""
        Else
            TextBoxPassword.Text = Universal.Decrypt(_ftpImportRow.Password)
        End If

        With TextBoxExcludeFiles.DataBindings
            .Clear()
            .Add("Text", _ftpImportRow, "ExcludeFiles")
        End With

        With TextBoxTimeout.DataBindings
            .Clear()
            .Add("Text", _ftpImportRow, "TimeOut_ms")
        End With

        With CheckBoxUsePassive.DataBindings
            .Clear()
            .Add("Checked", _ftpImportRow, "UsePassive")
        End With

        With TextBoxProxyIP.DataBindings
            .Clear()
            .Add("Text", _ftpImportRow, "ProxyIP")
        End With

        With TextBoxProxyPort.DataBindings
            .Clear()
            .Add("Text", _ftpImportRow, "ProxyPort")
        End With

        With TextBoxProxyUserName.DataBindings
            .Clear()
            .Add("Text", _ftpImportRow, "ProxyUserName")
        End With
        TextBoxProxyPassword.PasswordChar = "*"c

        ' Follows the same "leer" rule as the login password.
        If Universal.Decrypt(_ftpImportRow.ProxyPassword) = "leer" Then
            TextBoxProxyPassword.Text = ""
        Else
            TextBoxProxyPassword.Text = Universal.Decrypt(_ftpImportRow.ProxyPassword)
        End If
    End Sub

    ''' <summary>
    ''' Exposes the edited row, typed as a plain DataRow, to code outside the form.
    ''' </summary>
    Friend ReadOnly Property FtpImportRow As DataRow
        Get
            Return _ftpImportRow
        End Get
    End Property

    Private Sub DlgFtpImport_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' A form that is not visible gets no initial check, and its per-box checks stay off.
        If Me.Visible Then
            ' The result is discarded; the call serves to mark every failing box in the error
            ' provider as soon as the form appears.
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


    Private Sub TextBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _
            TextBoxPort.Validating,
            TextBoxHostName.Validating,
            TextBoxDirectory.Validating,
            TextBoxUsername.Validating,
            TextBoxPassword.Validating,
            TextBoxExcludeFiles.Validating,
            TextBoxTimeout.Validating,
            TextBoxProxyIP.Validating,
            TextBoxProxyPort.Validating,
            TextBoxProxyUserName.Validating,
            TextBoxProxyPassword.Validating

        ' Checked before everything else, so that closing the dialog with Cancel neither blocks
        ' the close nor writes passwords to the row.
        If _formClosing Then Return

        If _doValidateEvents Then
            'Texbox validieren
            Dim otherDataPropertyNames As New Dictionary(Of String, String) From {{"TextBoxPassword", "Password"}, {"TextBoxProxyPassword", "ProxyPassword"}}
            ' Setting e.Cancel keeps the focus in the box that failed, so the user cannot leave it
            ' until its value passes.
            If Not FormsStandards.TextBoxValidating(DirectCast(sender, TextBox), AddressOf _ftpImport.ValidateValue, _errorProvider, 144, otherDataPropertyNames, -1) Then
                e.Cancel = True
            Else
                ' Only a value that passed is encrypted and stored. For the bound boxes, the
                ' binding itself writes to the row.
                If sender Is TextBoxPassword Then _ftpImportRow.Password = Universal.Encrypt(TextBoxPassword.Text)
                If sender Is TextBoxProxyPassword Then _ftpImportRow.ProxyPassword = Universal.Encrypt(TextBoxProxyPassword.Text)
            End If
        End If
    End Sub

    Private Function ValidateForm() As Boolean

        Dim otherDataPropertyNames As New Dictionary(Of String, String) From {{"TextBoxPassword", "Password"}, {"TextBoxProxyPassword", "ProxyPassword"}}
        ' Checks every control in Me.Controls with the same callback, mapping and arguments as the
        ' per-box handler.
        Return FormsStandards.ValidateControls(Me.Controls, AddressOf _ftpImport.ValidateValue, _errorProvider, 144, otherDataPropertyNames, -1)

    End Function

    Private Sub TestButton_Click(sender As Object, e As EventArgs) Handles TestButton.Click
        ' Every failure below appends a line to sb, and the final message box shows them all
        ' together.
        Dim ok = True
        Dim sb = New Text.StringBuilder
        If _ftpImportRow Is Nothing Then
            ok = False
            sb.AppendLine("Fehler: FTP-Einstellungen sind leer")
        End If

        Try

            ' The test reads credentials from the row, not from the boxes, so a password that is
            ' typed but not yet validated is not used; "leer" again means empty.
            Dim usedPassword = Universal.Decrypt(_ftpImportRow.Password)
            If usedPassword = "leer" Then usedPassword = ""
            Dim useProxyPassword = Universal.Decrypt(_ftpImportRow.ProxyPassword)
            If useProxyPassword = "leer" Then useProxyPassword = ""

            ' Using disposes the client whether the listing succeeds or throws.
            Using ftpClient = New Ixnovia.Web.Ftp.FtpClient(_ftpImportRow.HostName,
                                                                  _ftpImportRow.Directory,
                                                                  _ftpImportRow.UserName,
                                                                  usedPassword,
                                                                  _ftpImportRow.Port,
                                                                  _ftpImportRow.UsePassive,
                                                                  _ftpImportRow.ProxyIP,
                                                                  _ftpImportRow.ProxyPort,
                                                                  _ftpImportRow.ProxyUserName,
                                                                  useProxyPassword,
                                                                  _ftpImportRow.TimeOut_ms,
                                                                  Nothing,
                                                                  Nothing,
                                                                  Nothing,
                                                                  Nothing,
                                                                  Nothing)
                ' Listing the directory serves as the connection test: any exception it raises is
                ' caught below and reported.
                ftpClient.GetDirectoryContent()
            End Using
        Catch ex As Exception
            ok = False
            sb.AppendLine("Fehler: " & ex.Message)
        End Try

        ' Success is reported only if the row existed and no exception was thrown.
        If ok Then
            MessageBox.Show("FTP-Verbindungstest erfolgreich", "FTP-Verbindungstest", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("FTP-Verbindungstest nicht erfolgreich" & vbCrLf & sb.ToString(), "FTP-Verbindungstest", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub
End Class
