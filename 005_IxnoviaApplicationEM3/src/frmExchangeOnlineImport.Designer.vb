<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExchangeOnlineImport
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
        Me.TextBoxPort = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxClientID = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxTenantID = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxServer = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxAccount = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextBoxPort
        '
        Me.TextBoxPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxPort.Location = New System.Drawing.Point(170, 41)
        Me.TextBoxPort.Name = "TextBoxPort"
        Me.TextBoxPort.Size = New System.Drawing.Size(60, 23)
        Me.TextBoxPort.TabIndex = 16
        Me.TextBoxPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Location = New System.Drawing.Point(116, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 15)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Port:"
        '
        'TextBoxClientID
        '
        Me.TextBoxClientID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxClientID.Location = New System.Drawing.Point(170, 100)
        Me.TextBoxClientID.Name = "TextBoxClientID"
        Me.TextBoxClientID.Size = New System.Drawing.Size(295, 23)
        Me.TextBoxClientID.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Location = New System.Drawing.Point(91, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 15)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Client-ID:"
        '
        'TextBoxTenantID
        '
        Me.TextBoxTenantID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxTenantID.Location = New System.Drawing.Point(170, 71)
        Me.TextBoxTenantID.Name = "TextBoxTenantID"
        Me.TextBoxTenantID.Size = New System.Drawing.Size(295, 23)
        Me.TextBoxTenantID.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Location = New System.Drawing.Point(87, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 15)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Tenant-ID:"
        '
        'TextBoxServer
        '
        Me.TextBoxServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxServer.Location = New System.Drawing.Point(170, 12)
        Me.TextBoxServer.Name = "TextBoxServer"
        Me.TextBoxServer.Size = New System.Drawing.Size(295, 23)
        Me.TextBoxServer.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Location = New System.Drawing.Point(106, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 15)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Server:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Location = New System.Drawing.Point(59, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 15)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Email-Account:"
        '
        'TextBoxAccount
        '
        Me.TextBoxAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxAccount.Location = New System.Drawing.Point(170, 131)
        Me.TextBoxAccount.Name = "TextBoxAccount"
        Me.TextBoxAccount.Size = New System.Drawing.Size(295, 23)
        Me.TextBoxAccount.TabIndex = 35
        '
        'frmExchangeOnlineImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(570, 177)
        Me.Controls.Add(Me.TextBoxAccount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxPort)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBoxClientID)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBoxTenantID)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxServer)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmExchangeOnlineImport"
        Me.Text = "frmExchangeOnlineImport"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBoxPort As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBoxClientID As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBoxTenantID As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBoxServer As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBoxAccount As TextBox
End Class
