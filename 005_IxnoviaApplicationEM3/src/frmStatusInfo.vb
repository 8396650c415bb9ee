''' <summary>
''' A small window without buttons that tells the user what the program is doing (e.g. "Daten werden
''' gesichert ...") while it works. The caller shows and closes it.
''' </summary>
Public Class frmStatusInfo

    Public Sub New()
        Me.New("")
    End Sub

    Public Sub New(message As String)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        LabelInfo.Text = message
        LabelInfo.ForeColor = FormsStandards.IxnoviaRed
    End Sub

End Class
