' Edits one DATEV document package export row in a form. The constructor looks up the row by
' export ID, binds five text boxes and two check boxes to its columns, and attaches the shared
' focus handlers. When the form is shown, it validates all controls once and shows or hides the
' adjust controls. It turns on per-box checks only after pending messages run, and skips them once
' the parent form closes with Cancel. Each check, whether per box, after picking a path or through
' ValidateForm, goes to the logic object's ValidateValue with the same error provider and the
' value 153.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class frmDatevDocumentPackage


    Friend Sub New(logicObject As DatevDocumentPackageExport, exportID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.ButtonSelectExportPath.Image = Ixnovia.GUI.Resources.Images32.Directory
        FormsStandards.SetFormDefaults(Me)

        _logicObject = logicObject
        _exportID = exportID

        _errorProvider = New ErrorProvider With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}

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

        ' Clicking the browse button then does not raise Validating on the focused text box, so an
        ' invalid path cannot block the button that picks a new one.
        Me.ButtonSelectExportPath.CausesValidation = False


        ' This must follow the assignments to _logicObject and _exportID, because it indexes the
        ' logic object with the ID.
        Me.SetDataBindings()
    End Sub

    ''' <summary>
    ''' Bindet die Datenquellen
    ''' </summary>
    Private Sub SetDataBindings()
        Dim bdg As ControlBindingsCollection
        ' The row from the logic object's default indexer is the binding source, so edits go
        ' straight into it, and the DatevDocumentPackageRow property returns this same row.
        _datevDocumentPackageRow = _logicObject(_exportID)

        bdg = Me.TextBoxExportPath.DataBindings
        ' Clearing first lets this method run again without binding the same property twice, which
        ' Windows Forms rejects.
        bdg.Clear()
        bdg.Add("Text", _datevDocumentPackageRow, "ExportPath")

        bdg = Me.TextBoxAddressname.DataBindings
        bdg.Clear()
        bdg.Add("Text", _datevDocumentPackageRow, "AddressName")

        bdg = Me.TextBoxAddress.DataBindings
        bdg.Clear()
        bdg.Add("Text", _datevDocumentPackageRow, "Address")

        bdg = Me.TextBoxPostalCode.DataBindings
        bdg.Clear()
        bdg.Add("Text", _datevDocumentPackageRow, "PostalCode")

        bdg = Me.TextBoxCity.DataBindings
        bdg.Clear()
        bdg.Add("Text", _datevDocumentPackageRow, "City")

        bdg = Me.CheckBoxUseDeliveryDate.DataBindings
        bdg.Clear()
        ' OnPropertyChanged writes each click into the row at once. The text boxes keep the
        ' default mode and write when they validate.
        bdg.Add("Checked", _datevDocumentPackageRow, "UseDeliveryDate", False, DataSourceUpdateMode.OnPropertyChanged)

        bdg = Me.CheckBoxAdjustDeliveryDate.DataBindings
        bdg.Clear()
        bdg.Add("Checked", _datevDocumentPackageRow, "AdjustDeliveryDate", False, DataSourceUpdateMode.OnPropertyChanged)
    End Sub


    ''' <summary>
    ''' Exportierte Belege
    ''' </summary>
    Friend ReadOnly Property DatevDocumentPackageRow As DataRow
        Get
            Return _datevDocumentPackageRow
        End Get
    End Property



    Private _logicObject As DatevDocumentPackageExport = Nothing
    Private _exportID As Integer = -1
    Private _datevDocumentPackageRow As DataSession.tabDatevDocumentPackageExportRow = Nothing
    Private _errorProvider As ErrorProvider = Nothing

    ''' <summary>
    ''' While False, Validating and CheckedChanged do nothing, so the initial binding and the first
    ''' show raise no checks from single boxes.
    ''' </summary>
    Private _doValidateEvents As Boolean = False
    Private _formClosing As Boolean = False
    Private Sub FrmDatevDocumentPackage_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim valid As Boolean

        If Me.Visible Then
            ' Visibility is set here directly because CheckedChanged ignores changes made before
            ' _doValidateEvents becomes True.
            Me.LabelAdjustDeliveryDate.Visible = Me.CheckBoxUseDeliveryDate.Checked
            Me.CheckBoxAdjustDeliveryDate.Visible = Me.CheckBoxUseDeliveryDate.Checked
            'Validierungen durchführen
            valid = Me.ValidateForm
            ' On Mono, Shown comes inside Show, which then focuses this form's first box; the dialog takes the focus back.
            ' Checks start only after that, as on .NET, where Shown comes later and Show focuses nothing.
            BeginInvoke(New MethodInvoker(Sub() _doValidateEvents = True))
            ' On Mono, Close runs the checks of every box even after Cancel or Escape has closed the dialog (Form.WmClose calls
            ' ValidateChildren; .NET checks no box when a modal dialog closes): this form then checks none.
            AddHandler ParentForm.FormClosed, Sub(dialog, args) _formClosing = (DirectCast(dialog, Form).DialogResult = DialogResult.Cancel)
        Else
            ' A hidden form checks nothing and ignores check box changes.
            _doValidateEvents = False
        End If
    End Sub

    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TextBoxExportPath.Validating, TextBoxAddressname.Validating, TextBoxAddress.Validating, TextBoxPostalCode.Validating, TextBoxCity.Validating
        If Not _formClosing Then
            ' Setting Cancel keeps the focus in the box until ValidateValue accepts its text.
            If _doValidateEvents AndAlso Not FormsStandards.TextBoxValidating(DirectCast(sender, TextBox), AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1) Then e.Cancel = True
        End If
    End Sub

    Private Sub ButtonSelectExportPath_Click(sender As System.Object, e As EventArgs) Handles ButtonSelectExportPath.Click
        FormsStandards.SelectPath(Me.TextBoxExportPath, 153)
        ' The picked path is checked at once, because the focus may not leave the text box. The
        ' result is ignored, so the error shows without blocking anything.
        FormsStandards.TextBoxValidating(Me.TextBoxExportPath, AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1)
    End Sub

    Private Sub CheckBoxUseDeliveryDate_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxUseDeliveryDate.CheckedChanged
        Dim execute As Boolean = True

        ' Skips the visibility toggle until the form has been shown and the queued call has run.
        If Not _doValidateEvents Then
            execute = False
        End If

        If execute Then
            If sender Is Nothing Then execute = False
        End If

        If execute Then
            Me.LabelAdjustDeliveryDate.Visible = If(Me.CheckBoxUseDeliveryDate.Checked, True, False)
            Me.CheckBoxAdjustDeliveryDate.Visible = If(Me.CheckBoxUseDeliveryDate.Checked, True, False)
        End If

    End Sub

    Friend Function ValidateForm() As Boolean
        ' True only if ValidateControls accepts the form's controls. It uses the same callback,
        ' error provider and arguments as the per-box check.
        Return FormsStandards.ValidateControls(Me.Controls, AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1)
    End Function

End Class
