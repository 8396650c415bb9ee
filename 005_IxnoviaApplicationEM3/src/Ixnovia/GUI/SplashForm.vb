Namespace Global.Ixnovia.GUI.SplashScreen

    ''' <summary>
    ''' The about box / start screen: product, module, version, serial number, data base version, data
    ''' folder and the description (the licence texts of the software used). With autoCloseSeconds above
    ''' 0 it closes by itself after that time; a click or a key closes it at once.
    ''' </summary>
    Public Class SplashForm
        Inherits Form

        Private ReadOnly _closeTimer As Timer = Nothing

        Public Sub New(productName As String, serialNo As String, version As String, dbVersion As String, description As String,
                       autoCloseSeconds As Integer, moduleName As String, dataPath As String)
            Me.Text = productName
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterParent
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.KeyPreview = True
            Me.ClientSize = New Size(640, 420)
            Me.BackColor = Color.White

            Dim title As New Label With {.Text = productName, .Font = New Font(Me.Font.FontFamily, 20, FontStyle.Bold),
                .ForeColor = Resources.Colors.IxnoviaRed, .AutoSize = False, .Location = New Point(16, 12), .Size = New Size(608, 40)}
            Dim info As New Label With {.AutoSize = False, .Location = New Point(16, 56), .Size = New Size(608, 96),
                .Text = moduleName & vbNewLine &
                        "Version " & version & "    Seriennummer " & serialNo & vbNewLine &
                        "Datenbankversion " & dbVersion & vbNewLine &
                        "Datenverzeichnis " & dataPath}
            Dim descriptionBox As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical,
                .Location = New Point(16, 156), .Size = New Size(608, 216), .Text = description.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf),
                .BackColor = Color.White}
            Dim closeButton As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(548, 382), .Size = New Size(76, 28)}
            Me.Controls.AddRange(New Control() {title, info, descriptionBox, closeButton})
            Me.AcceptButton = closeButton
            Me.ActiveControl = closeButton
            Me.CancelButton = closeButton
            AddHandler title.Click, AddressOf CloseOnClick
            AddHandler info.Click, AddressOf CloseOnClick
            AddHandler Me.Click, AddressOf CloseOnClick

            If autoCloseSeconds > 0 Then
                _closeTimer = New Timer With {.Interval = autoCloseSeconds * 1000}
                AddHandler _closeTimer.Tick, AddressOf CloseOnClick
                _closeTimer.Start()
            End If
        End Sub

        Private Sub CloseOnClick(sender As Object, e As EventArgs)
            If _closeTimer IsNot Nothing Then _closeTimer.Stop()
            Me.Close()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _closeTimer IsNot Nothing Then _closeTimer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
