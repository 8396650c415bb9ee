Option Explicit On
Option Strict On

Imports Ixnovia.Application.EM3.DataSession

Partial Public Class frmDatevDocumentPackage5

#Region "Member"

    Private _logicObject As DatevDocumentPackage5Export = Nothing
    Private _exportID As Integer = -1

    Private _datevDocumentPackage5Row As tabDatevDocumentPackage5ExportRow = Nothing

    Private _errorProvider As ErrorProvider = Nothing
    Private _doValidateEvents As Boolean = False
    Private _formClosing As Boolean = False

#End Region

    Friend Sub New(ByVal logicObject As DatevDocumentPackage5Export, ByVal exportID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ButtonSelectExportPath.Image = Ixnovia.GUI.Resources.Images32.Directory

        Call FormsStandards.SetFormDefaults(Me)

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Me._logicObject = logicObject
        Me._exportID = exportID

        ' With a rate of zero the error icon does not blink.
        Me._errorProvider = New ErrorProvider() With {
            .BlinkStyle = ErrorBlinkStyle.NeverBlink
        }

        AddHandler TextBoxExportPath.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxAddress.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxAddressname.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxCity.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxPostalCode.GotFocus, AddressOf FormsStandards.ControlGotFocus

        AddHandler TextBoxAddress.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxAddressname.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxCity.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxExportPath.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxPostalCode.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' The folder button does not trigger Validating on the focused text box, so an invalid
        ' entry there does not block choosing a folder.
        ButtonSelectExportPath.CausesValidation = False

        Call SetDataBindings()

    End Sub


    Private Sub SetDataBindings()

        Me._datevDocumentPackage5Row = Me._logicObject(Me._exportID)

        Dim binding As Binding = Nothing
        Dim bindings As ControlBindingsCollection = Nothing

        bindings = Me.TextBoxExportPath.DataBindings
        ' Bindings are cleared first so that a repeated call does not bind the same property
        ' twice.
        bindings.Clear()
        bindings.Add("Text", Me._datevDocumentPackage5Row, "ExportPath")

        bindings = Me.TextBoxAddressname.DataBindings
        bindings.Clear()
        bindings.Add("Text", Me._datevDocumentPackage5Row, "AddressName")

        bindings = Me.TextBoxAddress.DataBindings
        bindings.Clear()
        bindings.Add("Text", Me._datevDocumentPackage5Row, "Address")

        bindings = Me.TextBoxPostalCode.DataBindings
        bindings.Clear()
        bindings.Add("Text", Me._datevDocumentPackage5Row, "PostalCode")

        bindings = Me.TextBoxCity.DataBindings
        bindings.Clear()
        bindings.Add("Text", Me._datevDocumentPackage5Row, "City")

        bindings = Me.CheckBoxUseDeliveryDate.DataBindings
        bindings.Clear()
        ' The check boxes write to the row as soon as they change. The text boxes write with the
        ' default update mode, on validation.
        binding = bindings.Add("Checked", Me._datevDocumentPackage5Row, "UseDeliveryDate", False, DataSourceUpdateMode.OnPropertyChanged)

        bindings = Me.CheckBoxAdjustDeliveryDate.DataBindings
        bindings.Clear()
        binding = bindings.Add("Checked", Me._datevDocumentPackage5Row, "AdjustDeliveryDate", False, DataSourceUpdateMode.OnPropertyChanged)

    End Sub


    Friend ReadOnly Property DatevDocumentPackage5Row As DataRow
        Get
            Return Me._datevDocumentPackage5Row
        End Get
    End Property


    Private Sub FrmDatevDocumentPackage5_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If Me.Visible Then

            ' The adjust option starts visible only when UseDeliveryDate is set. Afterwards it
            ' follows changes of UseDeliveryDate.
            Me.LabelAdjustDeliveryDate.Visible = Me.CheckBoxUseDeliveryDate.Checked
            Me.CheckBoxAdjustDeliveryDate.Visible = Me.CheckBoxUseDeliveryDate.Checked

            Call Me.ValidateForm()

            ' This is set only after the full check, so the CheckedChanged handler also stays
            ' inactive until then.
            ' On Mono, Shown comes inside Show, which then focuses this form's first box; the dialog takes the focus back.
            ' Checks start only after that, as on .NET, where Shown comes later and Show focuses nothing.
            BeginInvoke(New MethodInvoker(Sub() Me._doValidateEvents = True))
            ' On Mono, Close runs the checks of every box even after Cancel or Escape has closed the dialog (Form.WmClose calls
            ' ValidateChildren; .NET checks no box when a modal dialog closes): this form then checks none.
            AddHandler ParentForm.FormClosed, Sub(dialog, args) Me._formClosing = (DirectCast(dialog, Form).DialogResult = DialogResult.Cancel)

        Else

            Me._doValidateEvents = False

        End If

    End Sub


#Region "Validating events"

    Private Sub TextBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxAddress.Validating, TextBoxAddressname.Validating, TextBoxCity.Validating, TextBoxExportPath.Validating, TextBoxPostalCode.Validating

        ' Field checks stay off until Shown has run the full form check, so editing and binding
        ' setup do not raise per-field errors earlier.
        If Me._formClosing OrElse Not Me._doValidateEvents Then
            Exit Sub
        End If

        ' A failed check cancels the event, which keeps focus in the text box.
        If Not FormsStandards.TextBoxValidating(DirectCast(sender, TextBox), AddressOf Me._logicObject.ValidateValue, Me._errorProvider, 153, Nothing, -1) Then
            e.Cancel = True
        End If

    End Sub

#End Region


#Region "Click events"

    Private Sub ButtonSelectExportPath_Click(sender As Object, e As EventArgs) Handles ButtonSelectExportPath.Click

        FormsStandards.SelectPath(Me.TextBoxExportPath, 153)

        ' Because the button skips validation, the chosen path is checked here directly. The
        ' result of the check is shown by the error provider.
        Call FormsStandards.TextBoxValidating(Me.TextBoxExportPath, AddressOf Me._logicObject.ValidateValue, Me._errorProvider, 153, Nothing, -1)

    End Sub


    Private Sub CheckBoxUseDeliveryDate_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxUseDeliveryDate.CheckedChanged

        Dim doValidateEvents As Boolean = True

        ' CheckedChanged also fires while binding. It is ignored until the form has been shown.
        If Not Me._doValidateEvents Then
            doValidateEvents = False
        End If

        If doValidateEvents Then

            If sender Is Nothing Then
                doValidateEvents = False
            End If

        End If

        If doValidateEvents Then

            If Me.CheckBoxUseDeliveryDate.Checked Then

                Me.LabelAdjustDeliveryDate.Visible = True
                Me.CheckBoxAdjustDeliveryDate.Visible = True

            Else

                Me.LabelAdjustDeliveryDate.Visible = False
                Me.CheckBoxAdjustDeliveryDate.Visible = False

            End If

        End If

    End Sub

#End Region


#Region "Validation"

    Friend Function ValidateForm() As Boolean

        Return FormsStandards.ValidateControls(Me.Controls, AddressOf Me._logicObject.ValidateValue, Me._errorProvider, 153, Nothing, -1)

    End Function

#End Region

End Class
