<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExchangeImport
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode> _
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
    <System.Diagnostics.DebuggerStepThrough> _
    Private Sub InitializeComponent()
        Me.TextBoxExchangeServerURL = New System.Windows.Forms.TextBox()
        Me.LabelExchangeServerURL = New System.Windows.Forms.Label()
        Me.ComboBoxExchangeServerVersion = New System.Windows.Forms.ComboBox()
        Me.TextBoxDomain = New System.Windows.Forms.TextBox()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.TextBoxUserName = New System.Windows.Forms.TextBox()
        Me.TextBoxEmailAdress = New System.Windows.Forms.TextBox()
        Me.LabelDomain = New System.Windows.Forms.Label()
        Me.LabelPassword = New System.Windows.Forms.Label()
        Me.LabelUserName = New System.Windows.Forms.Label()
        Me.LabelEmailAdress = New System.Windows.Forms.Label()
        Me.LabelExchangeServerVersion = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TextBoxExchangeServerURL
        '
        Me.TextBoxExchangeServerURL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxExchangeServerURL.Location = New System.Drawing.Point(167, 51)
        Me.TextBoxExchangeServerURL.Name = "TextBoxExchangeServerURL"
        Me.TextBoxExchangeServerURL.Size = New System.Drawing.Size(121, 23)
        Me.TextBoxExchangeServerURL.TabIndex = 17
        '
        'LabelExchangeServerURL
        '
        Me.LabelExchangeServerURL.AutoSize = True
        Me.LabelExchangeServerURL.Location = New System.Drawing.Point(27, 53)
        Me.LabelExchangeServerURL.Name = "LabelExchangeServerURL"
        Me.LabelExchangeServerURL.Size = New System.Drawing.Size(127, 15)
        Me.LabelExchangeServerURL.TabIndex = 23
        Me.LabelExchangeServerURL.Text = "Exchange Server (URL):"
        '
        'ComboBoxExchangeServerVersion
        '
        Me.ComboBoxExchangeServerVersion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxExchangeServerVersion.FormattingEnabled = True
        Me.ComboBoxExchangeServerVersion.Location = New System.Drawing.Point(167, 12)
        Me.ComboBoxExchangeServerVersion.Name = "ComboBoxExchangeServerVersion"
        Me.ComboBoxExchangeServerVersion.Size = New System.Drawing.Size(121, 23)
        Me.ComboBoxExchangeServerVersion.TabIndex = 16
        '
        'TextBoxDomain
        '
        Me.TextBoxDomain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxDomain.Location = New System.Drawing.Point(167, 170)
        Me.TextBoxDomain.Name = "TextBoxDomain"
        Me.TextBoxDomain.Size = New System.Drawing.Size(121, 23)
        Me.TextBoxDomain.TabIndex = 21
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxPassword.Location = New System.Drawing.Point(167, 138)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.Size = New System.Drawing.Size(121, 23)
        Me.TextBoxPassword.TabIndex = 20
        '
        'TextBoxUserName
        '
        Me.TextBoxUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxUserName.Location = New System.Drawing.Point(167, 109)
        Me.TextBoxUserName.Name = "TextBoxUserName"
        Me.TextBoxUserName.Size = New System.Drawing.Size(121, 23)
        Me.TextBoxUserName.TabIndex = 19
        '
        'TextBoxEmailAdress
        '
        Me.TextBoxEmailAdress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxEmailAdress.Location = New System.Drawing.Point(167, 80)
        Me.TextBoxEmailAdress.Name = "TextBoxEmailAdress"
        Me.TextBoxEmailAdress.Size = New System.Drawing.Size(121, 23)
        Me.TextBoxEmailAdress.TabIndex = 18
        '
        'LabelDomain
        '
        Me.LabelDomain.AutoSize = True
        Me.LabelDomain.Location = New System.Drawing.Point(102, 172)
        Me.LabelDomain.Name = "LabelDomain"
        Me.LabelDomain.Size = New System.Drawing.Size(52, 15)
        Me.LabelDomain.TabIndex = 27
        Me.LabelDomain.Text = "Domain:"
        '
        'LabelPassword
        '
        Me.LabelPassword.AutoSize = True
        Me.LabelPassword.Location = New System.Drawing.Point(97, 140)
        Me.LabelPassword.Name = "LabelPassword"
        Me.LabelPassword.Size = New System.Drawing.Size(57, 15)
        Me.LabelPassword.TabIndex = 26
        Me.LabelPassword.Text = "Passwort:"
        '
        'LabelUserName
        '
        Me.LabelUserName.AutoSize = True
        Me.LabelUserName.Location = New System.Drawing.Point(68, 111)
        Me.LabelUserName.Name = "LabelUserName"
        Me.LabelUserName.Size = New System.Drawing.Size(86, 15)
        Me.LabelUserName.TabIndex = 25
        Me.LabelUserName.Text = "Benutzername:"
        '
        'LabelEmailAdress
        '
        Me.LabelEmailAdress.AutoSize = True
        Me.LabelEmailAdress.Location = New System.Drawing.Point(66, 82)
        Me.LabelEmailAdress.Name = "LabelEmailAdress"
        Me.LabelEmailAdress.Size = New System.Drawing.Size(88, 15)
        Me.LabelEmailAdress.TabIndex = 24
        Me.LabelEmailAdress.Text = "E-Mail Adresse:"
        '
        'LabelExchangeServerVersion
        '
        Me.LabelExchangeServerVersion.AutoSize = True
        Me.LabelExchangeServerVersion.Location = New System.Drawing.Point(17, 15)
        Me.LabelExchangeServerVersion.Name = "LabelExchangeServerVersion"
        Me.LabelExchangeServerVersion.Size = New System.Drawing.Size(136, 15)
        Me.LabelExchangeServerVersion.TabIndex = 22
        Me.LabelExchangeServerVersion.Text = "Exchange Server Version:"
        '
        'frmExchangeImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 226)
        Me.Controls.Add(Me.TextBoxExchangeServerURL)
        Me.Controls.Add(Me.LabelExchangeServerURL)
        Me.Controls.Add(Me.ComboBoxExchangeServerVersion)
        Me.Controls.Add(Me.TextBoxDomain)
        Me.Controls.Add(Me.TextBoxPassword)
        Me.Controls.Add(Me.TextBoxUserName)
        Me.Controls.Add(Me.TextBoxEmailAdress)
        Me.Controls.Add(Me.LabelDomain)
        Me.Controls.Add(Me.LabelPassword)
        Me.Controls.Add(Me.LabelUserName)
        Me.Controls.Add(Me.LabelEmailAdress)
        Me.Controls.Add(Me.LabelExchangeServerVersion)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmExchangeImport"
        Me.Text = "frmExchangeImport"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxExchangeServerURL As TextBox
    Friend WithEvents LabelExchangeServerURL As Label
    Friend WithEvents ComboBoxExchangeServerVersion As ComboBox
    Friend WithEvents TextBoxDomain As TextBox
    Friend WithEvents TextBoxPassword As TextBox
    Friend WithEvents TextBoxUserName As TextBox
    Friend WithEvents TextBoxEmailAdress As TextBox
    Friend WithEvents LabelDomain As Label
    Friend WithEvents LabelPassword As Label
    Friend WithEvents LabelUserName As Label
    Friend WithEvents LabelEmailAdress As Label
    Friend WithEvents LabelExchangeServerVersion As Label
End Class
