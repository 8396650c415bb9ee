''' <summary>
''' Internal diagnostics dialog for a Converter. Its two checkboxes show the converter's
''' licence-bypass and keep-FTP-data flags and write every change straight back, with no undo on
''' closing. Its buttons open frmInternalTables modally on the converter's base DataSet, the session
''' DataSet or the session's InvoiceDataSet.
''' </summary>
Public Class frmInternalFunctions
    Private _converter As Converter = Nothing

    Friend Sub New(converter As Converter)
        'Auf dieser Höhe des Aufrufs wird der Designer-generierte Code ausgeführt.
        InitializeComponent()

        'Fügen Sie Initialisierungscode nach dem InitializeComponent()-Aufruf hinzu.
        Me.TopLevel = True
        Me.CenterToScreen()

        _converter = converter
    End Sub

    ''' <summary>
    ''' The flags are loaded here rather than in New. Setting Checked raises CheckedChanged, which
    ''' writes the same value back to the converter.
    ''' </summary>
    Private Sub FrmInternalFunctions_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _converter IsNot Nothing Then
            Me.CheckBoxByPassLicencing.Checked = _converter.Licencer.BypassLicencing
            Me.CheckBoxDontDeleteFTPData.Checked = _converter.DontDeleteFtpData
        End If

    End Sub

    Private Sub ButtonShowBaseDataSet_Click(sender As Object, e As EventArgs) Handles ButtonShowBaseDataSet.Click
        Dim form As New frmInternalTables(_converter.DataSet)
        ' ShowDialog blocks until the table viewer closes, and the form is then disposed.
        form.ShowDialog()
        form.Close()
        form.Dispose()
        form = Nothing

    End Sub

    Private Sub ButtonShowSessionDataSet_Click(sender As Object, e As EventArgs) Handles ButtonShowSessionDataSet.Click

        ' Without a loaded session there is no session data, so only a message box is shown.
        If _converter.Session Is Nothing Then
            MsgBox("Kein Mandant geladen. Session ist Nothing", vbOKOnly)
            Exit Sub
        End If

        Dim form As New frmInternalTables(_converter.Session.DataSet)
        form.ShowDialog()
        form.Close()
        form.Dispose()
        form = Nothing

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Setting DialogResult gives the caller OK from ShowDialog.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub CheckBoxByPassLicencing_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxByPassLicencing.CheckedChanged
        If _converter IsNot Nothing Then
            _converter.Licencer.BypassLicencing = Me.CheckBoxByPassLicencing.Checked
        End If
    End Sub

    Private Sub CheckBoxDontDeleteFTPData_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxDontDeleteFTPData.CheckedChanged
        If _converter IsNot Nothing Then
            _converter.DontDeleteFtpData = Me.CheckBoxDontDeleteFTPData.Checked
        End If

    End Sub

    ''' <summary>
    ''' Opens the table viewer on the session's invoice DataSet.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If _converter.Session Is Nothing Then
            MsgBox("Kein Mandant geladen. Session ist Nothing", vbOKOnly)
            Exit Sub
        End If

        Dim form As New frmInternalTables(_converter.Session.InvoiceDataSet)
        form.ShowDialog()
        form.Close()
        form.Dispose()
        form = Nothing

    End Sub
End Class
