''' <summary>
''' Shows the program's internal view of one invoice: the fields the booking rule formulas see, the
''' invoice as text and as JSON, each on its own page.
''' </summary>
Public Class frmInvoiceInternal

    Friend Sub New(formulaFields As String, text As String, json As String)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        TextBoxFormulaFields.Text = NormalizeLineBreaks(formulaFields)
        TextBoxText.Text = NormalizeLineBreaks(text)
        TextBoxJson.Text = NormalizeLineBreaks(json)
    End Sub

    Private Shared Function NormalizeLineBreaks(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Function

End Class
