' Edits one creditor row. The constructor gets the row from the logic object by ID, where -1 means
' a new creditor, and binds five text boxes to its columns, so edits go straight into the row.
' Each box is checked on its own through Validating, and all boxes are checked together in
' ValidateForm. Both checks use the logic object's ValidateTextBox and mark failures with an error
' provider. Closing with OK or Enter needs the full check to pass and then accepts the row, while
' Cancel or Escape removes a new row or rolls back an edited one.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Ixnovia.Base.Strings
Imports Ixnovia.Framework.DB.Access
Imports Ixnovia.GUI.SplashScreen
Imports Ixnovia.Strings.Converter

Public Class dlgCreditor
    Private _logicObject As Creditors = Nothing
    ''' <summary>
    ''' -1 marks a new creditor. It sets the title, and on Cancel it makes the row get removed from
    ''' tabCreditors rather than rolled back.
    ''' </summary>
    Private _creditorID As Integer = -1
    Private _currentCreditorRow As DataSession.tabCreditorsRow = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    ''' <summary>
    ''' Stays false until the dialog has been shown and checked once, so Validating events raised
    ''' before then show no messages.
    ''' </summary>
    Private _doValidateEvents As Boolean = False
    ''' <summary>
    ''' Every close path sets this before assigning DialogResult, so leaving a box while closing
    ''' cannot block the close through per-box validation. It is cleared again only when the closing
    ''' check fails.
    ''' </summary>
    Private _formClosing As Boolean = False

    Friend Sub New(ByVal logicObject As Creditors, ByVal creditorID As Integer)
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        Me.CenterToParent()

        Me.KeyPreview = True

        _logicObject = logicObject
        _creditorID = creditorID

        _errorProvider = New ErrorProvider()
        ' The error provider is created in code rather than by the designer, so it is disposed
        ' together with the form.
        AddHandler Me.Disposed, Sub(s, ev) _errorProvider.Dispose()
        _errorProvider.BlinkStyle = ErrorBlinkStyle.NeverBlink
        Select Case creditorID
            Case -1
                Me.Text = "Neuen Kreditor anlegen"
            Case Else
                Me.Text = "Kreditor bearbeiten"
        End Select

        AddHandler TextBoxCreditorName.GotFocus, AddressOf Forms.FormsStandards.ControlGotFocus
        AddHandler TextBoxCreditorNo.GotFocus, AddressOf Forms.FormsStandards.ControlGotFocus
        AddHandler TextBoxVatID.GotFocus, AddressOf Forms.FormsStandards.ControlGotFocus
        AddHandler TextBoxDebitorNo.GotFocus, AddressOf Forms.FormsStandards.ControlGotFocus
        AddHandler TextBoxStoreNo.GotFocus, AddressOf Forms.FormsStandards.ControlGotFocus
        AddHandler TextBoxCreditorName.LostFocus, AddressOf Forms.FormsStandards.ControlLostFocus
        AddHandler TextBoxCreditorNo.LostFocus, AddressOf Forms.FormsStandards.ControlLostFocus
        AddHandler TextBoxVatID.LostFocus, AddressOf Forms.FormsStandards.ControlLostFocus
        AddHandler TextBoxDebitorNo.LostFocus, AddressOf Forms.FormsStandards.ControlLostFocus
        AddHandler TextBoxStoreNo.LostFocus, AddressOf Forms.FormsStandards.ControlLostFocus

        SetDataBindings()

    End Sub

    Private Sub SetDataBindings()

        ' For -1, the row returned here is the same row that the Cancel path later removes from
        ' tabCreditors.
        _currentCreditorRow = _logicObject(_creditorID)

        With TextBoxCreditorName.DataBindings
            ' Adding a second binding for the same "Text" property throws, so each box's bindings
            ' are cleared before its binding is added.
            .Clear()
            .Add("Text", _currentCreditorRow, "CreditorName")
        End With
        With TextBoxCreditorNo.DataBindings
            .Clear()
            .Add("Text", _currentCreditorRow, "CreditorNo")
        End With
        With TextBoxVatID.DataBindings
            .Clear()
            .Add("Text", _currentCreditorRow, "VatID")
        End With
        With TextBoxDebitorNo.DataBindings
            .Clear()
            .Add("Text", _currentCreditorRow, "DebitorNo")
        End With
        With TextBoxStoreNo.DataBindings
            .Clear()
            .Add("Text", _currentCreditorRow, "StoreNo")
        End With

    End Sub

    Friend ReadOnly Property CreditorID() As Integer
        Get
            ' Reads the ID from the row, not from _creditorID, so the caller gets the row's own ID
            ' even when the dialog was opened with -1.
            Return _currentCreditorRow.CreditorID
        End Get
    End Property

    Private Sub DlgCreditor_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        If Me.Visible Then
            Try
                ' The first full check marks invalid boxes before the user types. Its result is
                ' ignored, so the dialog opens even when fields are invalid.
                ValidateForm()
                TextBoxCreditorName.Focus()
                _doValidateEvents = True
            Catch ex As Exception
                Message(167).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        Else
            _doValidateEvents = False
        End If

    End Sub

    Private Sub DlgCreditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            Select Case Me.DialogResult

                ' Retry is handled exactly like OK.
                Case DialogResult.OK, DialogResult.Retry
                    Dim allValid As Boolean = True
                    If Not ValidateForm() Then
                        allValid = False
                        ' Cancelling the close keeps the dialog open, and resetting _formClosing
                        ' lets per-box validation run again.
                        e.Cancel = True
                        _formClosing = False
                        Message(146).Show()
                    End If

                    If allValid Then
                        _currentCreditorRow.AcceptChanges()
                    End If

                Case DialogResult.Cancel
                    Select Case _creditorID
                        Case -1
                            _logicObject.Parent.DataSet.tabCreditors.Rows.Remove(_currentCreditorRow)
                            ' This accepts pending changes for the whole DataSet, not only for
                            ' tabCreditors.
                            _logicObject.Parent.DataSet.AcceptChanges()
                        Case Else
                            ' The bound boxes write nothing more into the row (Mono validates them after this).
                            FormsStandards.StopWritingBack(Me, _currentCreditorRow)
                            ' Restores the values the row held before this dialog changed it.
                            _currentCreditorRow.RejectChanges()
                    End Select


            End Select

        Catch ex As Exception
            Message(167).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        _formClosing = True
        Me.DialogResult = DialogResult.OK
        ' On Mono the setter already raises FormClosing, and a refused check sets it back to None:
        ' Close would then close without a check.
        If Me.DialogResult = DialogResult.OK Then Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        _formClosing = True
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DlgCreditor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        ' Keys other than those below stay unhandled, so they reach the focused control.
        e.Handled = False

        If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Enter Then
            ' Ctrl+Enter is excluded, so it does not close the dialog.
            If Not e.Control Then
                e.Handled = True
                ' Runs while _formClosing is still false, so the focused box goes through its own
                ' Validating and its binding writes the text into the row before the closing check
                ' reads it.
                Me.Validate()
                _formClosing = True
                Me.DialogResult = DialogResult.OK
                If Me.DialogResult = DialogResult.OK Then Me.Close()
            End If
        End If

        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            _formClosing = True
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If

    End Sub

    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxCreditorNo.Validating, TextBoxCreditorName.Validating, TextBoxVatID.Validating, TextBoxDebitorNo.Validating, TextBoxStoreNo.Validating

        Dim comOK As Boolean = True

        ' Per-box checks are skipped while closing, before the dialog has been shown, and when
        ' there is no sender.
        If _formClosing Then comOK = False
        If Not _doValidateEvents Then comOK = False
        If sender Is Nothing Then comOK = False

        If comOK Then
            Try
                With _errorProvider
                    ' Clears this box's previous mark first, so a box that now passes shows no
                    ' stale error.
                    .SetError(sender, "")
                    .SetIconAlignment(sender, ErrorIconAlignment.MiddleLeft)
                End With
                ' The logic object decides validity from the box and the row's ID, and returns a
                ' message ID with parameters for the error text.
                Dim validationResult As ValidateResult = _logicObject.ValidateTextBox(DirectCast(sender, TextBox), _currentCreditorRow.CreditorID)
                If validationResult.IsValid = False Then
                    ' Cancelling Validating keeps the focus in the failing box.
                    e.Cancel = True

                    With _errorProvider
                        .SetError(sender, Message(validationResult.MessageID).Text(validationResult.MsgParams))
                        .SetIconAlignment(sender, ErrorIconAlignment.MiddleLeft)
                    End With
                    ' The same message appears both as the error provider's tooltip and as a
                    ' popup.
                    Message(validationResult.MessageID).Show(validationResult.MsgParams)

                End If
            Catch ex As Exception
                Message(167).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If


    End Sub

    Private Function ValidateForm() As Boolean

        Dim allValid As Boolean = True

        Try
            ' All marks are cleared first, so only boxes that fail in this pass end up marked.
            _errorProvider.Clear()
            ' Only text boxes placed directly on the form are checked; boxes inside container
            ' controls are not visited.
            For Each ctrl As Control In Me.Controls
                If TypeOf ctrl Is TextBox Then
                    Dim validationResult As ValidateResult = _logicObject.ValidateTextBox(DirectCast(ctrl, TextBox), _currentCreditorRow.CreditorID)
                    If validationResult.IsValid = False Then
                        allValid = False
                        With _errorProvider
                            .SetError(ctrl, Message(validationResult.MessageID).Text(validationResult.MsgParams))
                            .SetIconAlignment(ctrl, ErrorIconAlignment.MiddleLeft)
                        End With
                    End If
                End If
            Next
        Catch ex As Exception
            ' An exception ends the loop, so the form is reported as not valid.
            allValid = False
            Message(167).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

        ' True only if every checked box passed and no exception occurred.
        Return allValid
    End Function

End Class
