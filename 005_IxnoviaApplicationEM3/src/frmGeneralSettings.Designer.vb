<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeneralSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBoxDatevautoImportProgramPath = New System.Windows.Forms.TextBox()
        Me.ButtonSelectDatevAutoImportProgFolder = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBoxProxyPassword = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBoxProxyUserName = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBoxProxyPort = New System.Windows.Forms.TextBox()
        Me.LabelProxyPort = New System.Windows.Forms.Label()
        Me.TextBoxProxyServer = New System.Windows.Forms.TextBox()
        Me.LabelProxyIP = New System.Windows.Forms.Label()
        Me.TextBoxIxnoviaWebServicesTimeOut = New System.Windows.Forms.TextBox()
        Me.LabelDekdoWebServicesTimeout = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxDataRetentionMonths = New System.Windows.Forms.ComboBox()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxDatevautoImportProgramPath
        '
        Me.TextBoxDatevautoImportProgramPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxDatevautoImportProgramPath.Location = New System.Drawing.Point(323, 37)
        Me.TextBoxDatevautoImportProgramPath.Name = "TextBoxDatevautoImportProgramPath"
        Me.TextBoxDatevautoImportProgramPath.Size = New System.Drawing.Size(302, 23)
        Me.TextBoxDatevautoImportProgramPath.TabIndex = 2
        '
        'ButtonSelectDatevAutoImportProgFolder
        '
        Me.ButtonSelectDatevAutoImportProgFolder.FlatAppearance.BorderSize = 0
        Me.ButtonSelectDatevAutoImportProgFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectDatevAutoImportProgFolder.Image = My.Resources.Resources._32x32
        Me.ButtonSelectDatevAutoImportProgFolder.Location = New System.Drawing.Point(631, 32)
        Me.ButtonSelectDatevAutoImportProgFolder.Name = "ButtonSelectDatevAutoImportProgFolder"
        Me.ButtonSelectDatevAutoImportProgFolder.Size = New System.Drawing.Size(32, 32)
        Me.ButtonSelectDatevAutoImportProgFolder.TabIndex = 3
        Me.ButtonSelectDatevAutoImportProgFolder.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ButtonSelectDatevAutoImportProgFolder.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBoxProxyPassword)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.TextBoxProxyUserName)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.TextBoxProxyPort)
        Me.GroupBox3.Controls.Add(Me.LabelProxyPort)
        Me.GroupBox3.Controls.Add(Me.TextBoxProxyServer)
        Me.GroupBox3.Controls.Add(Me.LabelProxyIP)
        Me.GroupBox3.Controls.Add(Me.TextBoxIxnoviaWebServicesTimeOut)
        Me.GroupBox3.Controls.Add(Me.LabelDekdoWebServicesTimeout)
        Me.GroupBox3.Location = New System.Drawing.Point(29, 143)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(482, 241)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Einstellungen für Zugriff auf ixnovia-Zentralrechner"
        '
        'TextBoxProxyPassword
        '
        Me.TextBoxProxyPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxProxyPassword.Location = New System.Drawing.Point(276, 185)
        Me.TextBoxProxyPassword.Name = "TextBoxProxyPassword"
        Me.TextBoxProxyPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxProxyPassword.Size = New System.Drawing.Size(181, 23)
        Me.TextBoxProxyPassword.TabIndex = 9
        Me.TextBoxProxyPassword.UseSystemPasswordChar = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(158, 188)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(93, 15)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Proxy Kennwort:"
        '
        'TextBoxProxyUserName
        '
        Me.TextBoxProxyUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxProxyUserName.Location = New System.Drawing.Point(276, 147)
        Me.TextBoxProxyUserName.Name = "TextBoxProxyUserName"
        Me.TextBoxProxyUserName.Size = New System.Drawing.Size(181, 23)
        Me.TextBoxProxyUserName.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(133, 150)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(118, 15)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Proxy Benutzername:"
        '
        'TextBoxProxyPort
        '
        Me.TextBoxProxyPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxProxyPort.Location = New System.Drawing.Point(276, 109)
        Me.TextBoxProxyPort.Name = "TextBoxProxyPort"
        Me.TextBoxProxyPort.Size = New System.Drawing.Size(73, 23)
        Me.TextBoxProxyPort.TabIndex = 5
        Me.TextBoxProxyPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelProxyPort
        '
        Me.LabelProxyPort.AutoSize = True
        Me.LabelProxyPort.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProxyPort.Location = New System.Drawing.Point(150, 112)
        Me.LabelProxyPort.Name = "LabelProxyPort"
        Me.LabelProxyPort.Size = New System.Drawing.Size(101, 15)
        Me.LabelProxyPort.TabIndex = 4
        Me.LabelProxyPort.Text = "Proxy-Server Port:"
        '
        'TextBoxProxyServer
        '
        Me.TextBoxProxyServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxProxyServer.Location = New System.Drawing.Point(276, 71)
        Me.TextBoxProxyServer.Name = "TextBoxProxyServer"
        Me.TextBoxProxyServer.Size = New System.Drawing.Size(129, 23)
        Me.TextBoxProxyServer.TabIndex = 3
        '
        'LabelProxyIP
        '
        Me.LabelProxyIP.AutoSize = True
        Me.LabelProxyIP.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProxyIP.Location = New System.Drawing.Point(175, 74)
        Me.LabelProxyIP.Name = "LabelProxyIP"
        Me.LabelProxyIP.Size = New System.Drawing.Size(76, 15)
        Me.LabelProxyIP.TabIndex = 2
        Me.LabelProxyIP.Text = "Proxy-Server:"
        '
        'TextBoxIxnoviaWebServicesTimeOut
        '
        Me.TextBoxIxnoviaWebServicesTimeOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxIxnoviaWebServicesTimeOut.Location = New System.Drawing.Point(276, 33)
        Me.TextBoxIxnoviaWebServicesTimeOut.Name = "TextBoxIxnoviaWebServicesTimeOut"
        Me.TextBoxIxnoviaWebServicesTimeOut.Size = New System.Drawing.Size(73, 23)
        Me.TextBoxIxnoviaWebServicesTimeOut.TabIndex = 1
        Me.TextBoxIxnoviaWebServicesTimeOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelDekdoWebServicesTimeout
        '
        Me.LabelDekdoWebServicesTimeout.AutoSize = True
        Me.LabelDekdoWebServicesTimeout.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDekdoWebServicesTimeout.Location = New System.Drawing.Point(30, 36)
        Me.LabelDekdoWebServicesTimeout.Name = "LabelDekdoWebServicesTimeout"
        Me.LabelDekdoWebServicesTimeout.Size = New System.Drawing.Size(221, 15)
        Me.LabelDekdoWebServicesTimeout.TabIndex = 0
        Me.LabelDekdoWebServicesTimeout.Text = "Auszeit in ms für ixnovia-Internetdienste:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(272, 15)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Datev-Programmpfad f. autom. Datenübernahme:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(99, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 15)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Daten-Vorhaltezeitraum in Monaten:"
        '
        'ComboBoxDataRetentionMonths
        '
        Me.ComboBoxDataRetentionMonths.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxDataRetentionMonths.FormattingEnabled = True
        Me.ComboBoxDataRetentionMonths.Location = New System.Drawing.Point(323, 75)
        Me.ComboBoxDataRetentionMonths.Name = "ComboBoxDataRetentionMonths"
        Me.ComboBoxDataRetentionMonths.Size = New System.Drawing.Size(107, 23)
        Me.ComboBoxDataRetentionMonths.TabIndex = 34
        '
        'frmGeneralSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(807, 411)
        Me.Controls.Add(Me.ComboBoxDataRetentionMonths)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.ButtonSelectDatevAutoImportProgFolder)
        Me.Controls.Add(Me.TextBoxDatevautoImportProgramPath)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmGeneralSettings"
        Me.Text = "frmSettings"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxDatevautoImportProgramPath As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSelectDatevAutoImportProgFolder As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxProxyPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBoxProxyUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBoxProxyPort As System.Windows.Forms.TextBox
    Friend WithEvents LabelProxyPort As System.Windows.Forms.Label
    Friend WithEvents TextBoxProxyServer As System.Windows.Forms.TextBox
    Friend WithEvents LabelProxyIP As System.Windows.Forms.Label
    Friend WithEvents TextBoxIxnoviaWebServicesTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents LabelDekdoWebServicesTimeout As System.Windows.Forms.Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ComboBoxDataRetentionMonths As ComboBox
End Class
