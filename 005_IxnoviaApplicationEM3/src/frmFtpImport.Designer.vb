<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFtpImport
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TextBoxExcludeFiles = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxPort = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxUsername = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxDirectory = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxHostName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxTimeout = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CheckBoxUsePassive = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBoxProxyIP = New System.Windows.Forms.TextBox()
        Me.TextBoxProxyPort = New System.Windows.Forms.TextBox()
        Me.TextBoxProxyUserName = New System.Windows.Forms.TextBox()
        Me.TextBoxProxyPassword = New System.Windows.Forms.TextBox()
        Me.TestButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBoxExcludeFiles
        '
        Me.TextBoxExcludeFiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxExcludeFiles.Location = New System.Drawing.Point(170, 157)
        Me.TextBoxExcludeFiles.Name = "TextBoxExcludeFiles"
        Me.TextBoxExcludeFiles.Size = New System.Drawing.Size(199, 23)
        Me.TextBoxExcludeFiles.TabIndex = 22
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 159)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(143, 15)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Ausgeschlossene Dateien:"
        '
        'TextBoxPort
        '
        Me.TextBoxPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxPort.Location = New System.Drawing.Point(170, 41)
        Me.TextBoxPort.Name = "TextBoxPort"
        Me.TextBoxPort.Size = New System.Drawing.Size(60, 23)
        Me.TextBoxPort.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Location = New System.Drawing.Point(94, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 15)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "FTP Port:"
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxPassword.Location = New System.Drawing.Point(170, 128)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.Size = New System.Drawing.Size(141, 23)
        Me.TextBoxPassword.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Location = New System.Drawing.Point(88, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 15)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Passwort:"
        '
        'TextBoxUsername
        '
        Me.TextBoxUsername.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxUsername.Location = New System.Drawing.Point(170, 99)
        Me.TextBoxUsername.Name = "TextBoxUsername"
        Me.TextBoxUsername.Size = New System.Drawing.Size(141, 23)
        Me.TextBoxUsername.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Location = New System.Drawing.Point(63, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 15)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Benutzername:"
        '
        'TextBoxDirectory
        '
        Me.TextBoxDirectory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxDirectory.Location = New System.Drawing.Point(170, 70)
        Me.TextBoxDirectory.Name = "TextBoxDirectory"
        Me.TextBoxDirectory.Size = New System.Drawing.Size(141, 23)
        Me.TextBoxDirectory.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Location = New System.Drawing.Point(80, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 15)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Verzeichnis:"
        '
        'TextBoxHostName
        '
        Me.TextBoxHostName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxHostName.Location = New System.Drawing.Point(170, 12)
        Me.TextBoxHostName.Name = "TextBoxHostName"
        Me.TextBoxHostName.Size = New System.Drawing.Size(199, 23)
        Me.TextBoxHostName.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Location = New System.Drawing.Point(64, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 15)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Server - Name:"
        '
        'TextBoxTimeout
        '
        Me.TextBoxTimeout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxTimeout.Location = New System.Drawing.Point(170, 186)
        Me.TextBoxTimeout.Name = "TextBoxTimeout"
        Me.TextBoxTimeout.Size = New System.Drawing.Size(60, 23)
        Me.TextBoxTimeout.TabIndex = 30
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(62, 188)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 15)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Timeout in ms:"
        '
        'CheckBoxUsePassive
        '
        Me.CheckBoxUsePassive.AutoSize = True
        Me.CheckBoxUsePassive.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxUsePassive.Location = New System.Drawing.Point(170, 219)
        Me.CheckBoxUsePassive.Name = "CheckBoxUsePassive"
        Me.CheckBoxUsePassive.Size = New System.Drawing.Size(12, 11)
        Me.CheckBoxUsePassive.TabIndex = 32
        Me.CheckBoxUsePassive.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(36, 217)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 15)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Passive Verbindung:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(27, 297)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(121, 15)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Proxy-Benutzername:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(81, 273)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 15)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Proxy-Port:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(71, 246)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 15)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Proxy-Server:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(57, 327)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 15)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Proxy-Passwort:"
        '
        'TextBoxProxyIP
        '
        Me.TextBoxProxyIP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxProxyIP.Location = New System.Drawing.Point(170, 238)
        Me.TextBoxProxyIP.Name = "TextBoxProxyIP"
        Me.TextBoxProxyIP.Size = New System.Drawing.Size(199, 23)
        Me.TextBoxProxyIP.TabIndex = 38
        '
        'TextBoxProxyPort
        '
        Me.TextBoxProxyPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxProxyPort.Location = New System.Drawing.Point(170, 267)
        Me.TextBoxProxyPort.Name = "TextBoxProxyPort"
        Me.TextBoxProxyPort.Size = New System.Drawing.Size(60, 23)
        Me.TextBoxProxyPort.TabIndex = 39
        '
        'TextBoxProxyUserName
        '
        Me.TextBoxProxyUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxProxyUserName.Location = New System.Drawing.Point(170, 295)
        Me.TextBoxProxyUserName.Name = "TextBoxProxyUserName"
        Me.TextBoxProxyUserName.Size = New System.Drawing.Size(141, 23)
        Me.TextBoxProxyUserName.TabIndex = 40
        '
        'TextBoxProxyPassword
        '
        Me.TextBoxProxyPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxProxyPassword.Location = New System.Drawing.Point(170, 325)
        Me.TextBoxProxyPassword.Name = "TextBoxProxyPassword"
        Me.TextBoxProxyPassword.Size = New System.Drawing.Size(141, 23)
        Me.TextBoxProxyPassword.TabIndex = 41
        '
        'TestButton
        '
        Me.TestButton.Location = New System.Drawing.Point(12, 376)
        Me.TestButton.Name = "TestButton"
        Me.TestButton.Size = New System.Drawing.Size(82, 23)
        Me.TestButton.TabIndex = 55
        Me.TestButton.Text = "Test"
        Me.TestButton.UseVisualStyleBackColor = True
        '
        'frmFtpImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 411)
        Me.Controls.Add(Me.TestButton)
        Me.Controls.Add(Me.TextBoxProxyPassword)
        Me.Controls.Add(Me.TextBoxProxyUserName)
        Me.Controls.Add(Me.TextBoxProxyPort)
        Me.Controls.Add(Me.TextBoxProxyIP)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CheckBoxUsePassive)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBoxTimeout)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBoxExcludeFiles)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBoxPort)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBoxPassword)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBoxUsername)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxDirectory)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxHostName)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmFtpImport"
        Me.Text = "frmFtpImport"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBoxExcludeFiles As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TextBoxPort As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBoxPassword As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBoxUsername As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBoxDirectory As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBoxHostName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBoxTimeout As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents CheckBoxUsePassive As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents TextBoxProxyIP As TextBox
    Friend WithEvents TextBoxProxyPort As TextBox
    Friend WithEvents TextBoxProxyUserName As TextBox
    Friend WithEvents TextBoxProxyPassword As TextBox
    Friend WithEvents TestButton As Button
End Class
