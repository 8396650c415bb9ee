Imports System.ComponentModel
Imports ixnovia.Strings
Imports System.Windows.Forms

Public Class frmExchangeOnlineImport

    Private _exchangeOnlineImport As MandateExchangeOnlineImport
    Private _importID As Integer = -1
    Private _exchangeOnlineImportRow As DataSession.tabExchangeOnlineImportSettingsRow
    Private _errorProvider As ErrorProvider

    ''' <summary>
    ''' Read by TextBox_Validating and set only in the Shown handler.
    ''' </summary>
    Private _doValidateEvents As Boolean

    Private _formClosing As Boolean

    ''' <summary>
    ''' Baut neues Formular auf
    ''' </summary>
    ''' <param name="logicObject">Zugehöriges Logikobjekt</param>
    ''' <param name="importID">ID des Imports</param>
    Friend Sub New(logicObject As MandateExchangeOnlineImport, importID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Form initialisieren
        FormsStandards.SetFormDefaults(Me)

        ' Zugehöriges Driver-Objekt übernehmen
        _exchangeOnlineImport = logicObject

        ' ID des Imports übernehmen
        _importID = importID

        ' Neuen ErrorProvider anmelden
        _errorProvider = New ErrorProvider With {
            .BlinkStyle = ErrorBlinkStyle.NeverBlink
        }

        ' GotFocus-Events für alle Controls anmelden
        AddHandler TextBoxServer.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxPort.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxClientID.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxTenantID.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxAccount.GotFocus, AddressOf FormsStandards.ControlGotFocus

        ' LostFocus-Events für alle Controls anmelden
        AddHandler TextBoxServer.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxPort.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxClientID.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxTenantID.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxAccount.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' Datenbindungen einrichten
        SetDataBindings()

    End Sub

    ''' <summary>
    ''' Richtet Datenbindungen zu Feldern ein
    ''' </summary>
    Private Sub SetDataBindings()

        ' Datenzeile holen
        _exchangeOnlineImportRow = _exchangeOnlineImport(_importID)

        ' Server
        With TextBoxServer.DataBindings
            ' Clear first so that running this again does not add a second binding to Text, which
            ' Add rejects with an exception.
            .Clear()
            ' The text box writes back into the row bound here, so edits land in the stored
            ' settings row when the field is validated.
            .Add("Text", _exchangeOnlineImportRow, "Server")
        End With

        ' Port
        With TextBoxPort.DataBindings
            .Clear()
            .Add("Text", _exchangeOnlineImportRow, "Port")
        End With

        ' TenantID
        With TextBoxTenantID.DataBindings
            .Clear()
            .Add("Text", _exchangeOnlineImportRow, "TenantID")
        End With

        ' ClientID
        With TextBoxClientID.DataBindings
            .Clear()
            .Add("Text", _exchangeOnlineImportRow, "ClientID")
        End With

        ' Account
        With TextBoxAccount.DataBindings
            .Clear()
            .Add("Text", _exchangeOnlineImportRow, "Account")
        End With

    End Sub

    ''' <summary>
    ''' Gibt die bearbeitete EXchange Online Importzeile zurück
    ''' </summary>
    Friend ReadOnly Property ExchangeOnlineImportRow As DataRow
        Get
            ' This is the row the fields are bound to, so it carries the user's edits.
            Return _exchangeOnlineImportRow
        End Get
    End Property

    ''' <summary>
    ''' Validate every field first so that errors in the stored values are marked at once, and only
    ''' then turn on per-field checks.
    ''' </summary>
    Private Sub DlgExchangeOnlineImport_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Form validieren
        If Visible Then

            ' Formular immer dann komplett validieren, wenn es sichtbar wird. 
            ValidateForm()

            ' Jetzt auch bei Validating-Events validieren
            ' On Mono, Shown comes inside Show, which then focuses this form's first box; the dialog takes the focus back.
            ' Checks start only after that, as on .NET, where Shown comes later and Show focuses nothing.
            BeginInvoke(New MethodInvoker(Sub() _doValidateEvents = True))
            ' On Mono, Close runs the checks of every box even after Cancel or Escape has closed the dialog (Form.WmClose calls
            ' ValidateChildren; .NET checks no box when a modal dialog closes): this form then checks none.
            AddHandler ParentForm.FormClosed, Sub(dialog, args) _formClosing = (DirectCast(dialog, Form).DialogResult = DialogResult.Cancel)

        Else

            ' While the form is hidden, leaving a field must not run checks.
            _doValidateEvents = False

        End If

    End Sub

    ''' <summary>
    ''' TextBoxAccount has no handler here, so leaving it runs no check.
    ''' </summary>
    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxServer.Validating, TextBoxPort.Validating,
            TextBoxClientID.Validating, TextBoxTenantID.Validating

        ' Stays off until Shown has validated the whole form, so no field check runs while the
        ' dialog is being set up.
        If Not _formClosing AndAlso _doValidateEvents Then

            ' A failed check cancels Validating, which keeps focus in the field until its value
            ' passes.
            If FormsStandards.TextBoxValidating(sender,
                                             AddressOf _exchangeOnlineImport.ValidateValue, _errorProvider, 144, Nothing, -1) Then
            Else

                ' Validierung fehlerhaft
                e.Cancel = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Validiert das gesamte Formular
    ''' </summary>
    Private Function ValidateForm() As Boolean

        Return FormsStandards.ValidateControls(Controls,
                                            AddressOf _exchangeOnlineImport.ValidateValue,
                                            _errorProvider, 144, Nothing, -1)

    End Function

End Class
