Imports System.ComponentModel
Imports EM3.V2.Base.EM3Mandate

''' <summary>
''' Edits ImportDirectory of the settings row selected by importID, through data binding on the
''' text box.
''' </summary>
Friend Class frmDirectoryImport
    Private _directoryImport As MandateDirectoryImport = Nothing
    Private _importID As Integer = -1
    Private _directoryImportRow As DataSession.tabDirectoryImportSettingsRow = Nothing

    Private _errorProvider As ErrorProvider = Nothing

    Private _doValidateEvents As Boolean = False
    Private _formClosing As Boolean = False

    Friend Sub New(logicObject As MandateDirectoryImport, importID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.ButtonSelectImportPath.Image = Ixnovia.GUI.Resources.Images32.Directory

        FormsStandards.SetFormDefaults(Me)

        _directoryImport = logicObject
        _importID = importID
        _errorProvider = New ErrorProvider()
        With _errorProvider
            ' A rate of 0 keeps the error icon steady instead of blinking.
            .BlinkStyle = ErrorBlinkStyle.NeverBlink
        End With

        AddHandler Me.TextBoxImportPath.GotFocus, AddressOf ControlGotFocus
        AddHandler Me.TextBoxImportPath.LostFocus, AddressOf ControlLostFocus


        ' The picker stays clickable while the text box holds an invalid path. Otherwise the
        ' cancelled validation would keep focus in the text box.
        Me.ButtonSelectImportPath.CausesValidation = False

        ' This must come after _directoryImport and _importID are set, because the row is
        ' looked up from them.
        Call Me.SetDataBindings()
    End Sub

    Private Sub SetDataBindings()
        _directoryImportRow = _directoryImport(_importID)

        With Me.TextBoxImportPath.DataBindings
            .Clear()
            ' The binding writes the text to the row only after validation succeeds. A
            ' cancelled validation leaves the row unchanged.
            .Add("Text", _directoryImportRow, "ImportDirectory")
        End With
    End Sub

    Friend ReadOnly Property DirectoryImportRow As DataRow
        Get
            Return _directoryImportRow
        End Get
    End Property

#Region "Form events"

    Private Sub DlgDirectoryImport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.Visible Then
            ' Errors are shown as soon as the form appears. Validating events take effect only
            ' after this.
            Call ValidateForm()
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

#End Region

#Region "ControlEvents"

    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxImportPath.Validating

        If Not _formClosing AndAlso _doValidateEvents Then
            If Not TextBoxValidating(DirectCast(sender, TextBox), AddressOf _directoryImport.ValidateValue, _errorProvider, 144, Nothing, -1) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub ButtonSelectImportPath_Click(sender As Object, e As EventArgs) Handles ButtonSelectImportPath.Click

        Call FormsStandards.SelectPath(Me.TextBoxImportPath, 153)

        ' The button does not cause validation, so the chosen path is checked here directly.
        Call _directoryImport.ValidateControl(Me.TextBoxImportPath)
    End Sub

#End Region

#Region "Private methods"

    Private Function ValidateForm() As Boolean

        Return FormsStandards.ValidateControls(Me.Controls, AddressOf _directoryImport.ValidateValue, _errorProvider, 144, Nothing, -1)
    End Function

#End Region


End Class
