Imports System.Windows.Forms

''' <summary>
''' Asks for a password. The caller sets Prompt, shows the dialog and reads Password when the result
''' is OK. The field is emptied each time the dialog is shown.
''' </summary>
Public Class dlgGetPassword

    Friend Property Prompt As String
        Get
            Return LabelPrompt.Text
        End Get
        Set(value As String)
            LabelPrompt.Text = value
        End Set
    End Property

    Friend ReadOnly Property Password As String
        Get
            Return TextBoxPassword.Text
        End Get
    End Property

    Private Sub dlgGetPassword_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TextBoxPassword.Text = ""
        TextBoxPassword.Focus()
    End Sub

End Class
