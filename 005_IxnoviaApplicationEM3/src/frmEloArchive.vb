Imports System.Windows.Forms
Imports System.ComponentModel
Public Class frmEloArchive


    Friend Sub New(logicObject As EloExport, exportID As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ButtonSelectExportPath.Image = Ixnovia.GUI.Resources.Images32.Directory
        FormsStandards.SetFormDefaults(Me)
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _logicObject = logicObject
        _exportID = exportID
        ' A blink rate of 0 shows the error icon steadily.
        _errorProvider = New ErrorProvider() With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}
        AddHandler TextBoxExportPath.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxEloFolder.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxExportPath.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxEloFolder.LostFocus, AddressOf FormsStandards.ControlLostFocus
        ' Clicking the picker must not fire Validating on the focused text box, or a cancelled
        ' check would keep focus there and block the click.
        ButtonSelectExportPath.CausesValidation = False
        SetDataBindings()
    End Sub

    Private _logicObject As EloExport = Nothing
    Private _exportID As Integer = -1

    Private _eloExportRow As DataSession.tabEloExportRow = Nothing
    Private Sub SetDataBindings()
        _eloExportRow = _logicObject.EloExportRow(_exportID)
        With TextBoxExportPath.DataBindings
            ' Clearing first lets this run again without binding the same property twice, which
            ' Windows Forms rejects.
            .Clear()
            .Add("Text", _eloExportRow, "ExportPath")
        End With
        With TextBoxEloFolder.DataBindings
            .Clear()
            .Add("Text", _eloExportRow, "EloFolder")
        End With
    End Sub

    Friend ReadOnly Property EloExportRow As DataRow
        Get
            Return _eloExportRow
        End Get
    End Property

    Private _errorProvider As ErrorProvider = Nothing

    Private _doValidateEvents As Boolean = False
    Private _formClosing As Boolean = False

    ''' <summary>
    ''' Runs one full check when the form appears, then enables per-field checks; before that,
    ''' Validating never cancels.
    ''' </summary>
    Private Sub FrmDatevArchiveClassicExport_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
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

    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxExportPath.Validating,
                                                                              TextBoxEloFolder.Validating

        ' Cancelling keeps focus in the field until its value passes.
        If Not _formClosing AndAlso _doValidateEvents AndAlso Not FormsStandards.TextBoxValidating(CType(sender, TextBox), AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub ButtonSelectExportPath_Click(sender As Object, e As EventArgs) Handles ButtonSelectExportPath.Click
        FormsStandards.SelectPath(TextBoxExportPath, 153)
        ' The button causes no validation, so the export path is checked here once the picker
        ' returns.
        _logicObject.ValidateValue(TextBoxExportPath.Text, "ExportPath", -1)
    End Sub

    Friend Function ValidateForm() As Boolean
        Return FormsStandards.ValidateControls(Controls, AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1)
    End Function
End Class
