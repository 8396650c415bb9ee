''' <summary>
''' Returns the entry date and remark through FibuEntryDate and Comment; these are set only when OK
''' passes validation.
''' </summary>
Friend Class dlgSetInvoicesCompleted
#Region "Members"
    Private _mandateZUSA As MandateZusa = Nothing
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Klasse erzeugen und Reference auf das "DataObjekt" (MandateZUSA) setzen.
    ''' </summary>
    ''' <param name="mandate"></param>
    Friend Sub New(ByVal mandate As MandateZusa)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.CenterToScreen()
        ' Supplies ValidateValue for both fields; it must not be Nothing when OK is clicked.
        _mandateZUSA = mandate
    End Sub

#End Region

#Region "Properties"

    Friend Property FibuEntryDate As String = ""
    Friend Property Comment As String = ""

#End Region

#Region "Form Events"

    Private Sub DlgSetInvoicesCompleted_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Me.TextBoxFibuEntryDate.Focus()

    End Sub
    ''' <summary>
    ''' OK-Button wurde betätigt; Formulardaten prüfen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim result As ValidateResult
        Dim ok As Boolean = True

        'Feld FibuEntryDate 
        If TextBoxFibuEntryDate.Text <> "" Then
            result = _mandateZUSA.ValidateValue("FibuEntryDate", TextBoxFibuEntryDate.Text)
            If Not result.IsValid Then
                ok = False
                Messenger.Message(result.MessageID).Show(result.MsgParams)
                TextBoxFibuEntryDate.Focus()
            End If
        End If

        'Feld Comment 
        result = _mandateZUSA.ValidateValue("Comment", TextBoxComment.Text)
        ' With both fields invalid, two messages appear and focus ends on the remark.
        If Not result.IsValid Then
            ok = False
            Messenger.Message(result.MessageID).Show(result.MsgParams)
            TextBoxComment.Focus()
        End If


        ' On any failure the dialog stays open with the user's input intact.
        If ok Then

            Me.FibuEntryDate = TextBoxFibuEntryDate.Text
            Me.Comment = TextBoxComment.Text

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Cancel-Button wurde betätigt; Formular beendet mit DialogResult.Cancel; keine Änderungen speichern
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


#End Region


End Class
