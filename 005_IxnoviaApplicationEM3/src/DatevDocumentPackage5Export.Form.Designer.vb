<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDatevDocumentPackage5
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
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
        Me.TextBoxCity = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxPostalCode = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxAddress = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxAddressname = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonSelectExportPath = New System.Windows.Forms.Button()
        Me.TextBoxExportPath = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckBoxAdjustDeliveryDate = New System.Windows.Forms.CheckBox()
        Me.LabelAdjustDeliveryDate = New System.Windows.Forms.Label()
        Me.CheckBoxUseDeliveryDate = New System.Windows.Forms.CheckBox()
        Me.LabelUseDeliveryDate = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TextBoxCity
        '
        Me.TextBoxCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCity.Location = New System.Drawing.Point(311, 128)
        Me.TextBoxCity.Name = "TextBoxCity"
        Me.TextBoxCity.Size = New System.Drawing.Size(216, 23)
        Me.TextBoxCity.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(136, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(148, 15)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Ort der Rechnungsadresse:"
        '
        'TextBoxPostalCode
        '
        Me.TextBoxPostalCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxPostalCode.Location = New System.Drawing.Point(311, 99)
        Me.TextBoxPostalCode.Name = "TextBoxPostalCode"
        Me.TextBoxPostalCode.Size = New System.Drawing.Size(97, 23)
        Me.TextBoxPostalCode.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(133, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(151, 15)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "PLZ der Rechnungsadresse:"
        '
        'TextBoxAddress
        '
        Me.TextBoxAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxAddress.Location = New System.Drawing.Point(311, 70)
        Me.TextBoxAddress.Name = "TextBoxAddress"
        Me.TextBoxAddress.Size = New System.Drawing.Size(216, 23)
        Me.TextBoxAddress.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(105, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(179, 15)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Anschrift der Rechnungsadresse:"
        '
        'TextBoxAddressname
        '
        Me.TextBoxAddressname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxAddressname.Location = New System.Drawing.Point(311, 41)
        Me.TextBoxAddressname.Name = "TextBoxAddressname"
        Me.TextBoxAddressname.Size = New System.Drawing.Size(216, 23)
        Me.TextBoxAddressname.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(121, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 15)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Name der Rechnungsadresse:"
        '
        'ButtonSelectExportPath
        '
        Me.ButtonSelectExportPath.FlatAppearance.BorderSize = 0
        Me.ButtonSelectExportPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectExportPath.Image = Global.Ixnovia.Application.EM3.My.Resources.Resources._32x32
        Me.ButtonSelectExportPath.Location = New System.Drawing.Point(619, 7)
        Me.ButtonSelectExportPath.Name = "ButtonSelectExportPath"
        Me.ButtonSelectExportPath.Size = New System.Drawing.Size(32, 32)
        Me.ButtonSelectExportPath.TabIndex = 12
        Me.ButtonSelectExportPath.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ButtonSelectExportPath.UseVisualStyleBackColor = True
        '
        'TextBoxExportPath
        '
        Me.TextBoxExportPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxExportPath.Location = New System.Drawing.Point(311, 12)
        Me.TextBoxExportPath.Name = "TextBoxExportPath"
        Me.TextBoxExportPath.Size = New System.Drawing.Size(302, 23)
        Me.TextBoxExportPath.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(177, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(107, 15)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Export-Verzeichnis:"
        '
        'CheckBoxAdjustDeliveryDate
        '
        Me.CheckBoxAdjustDeliveryDate.AutoSize = True
        Me.CheckBoxAdjustDeliveryDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxAdjustDeliveryDate.Location = New System.Drawing.Point(312, 191)
        Me.CheckBoxAdjustDeliveryDate.Name = "CheckBoxAdjustDeliveryDate"
        Me.CheckBoxAdjustDeliveryDate.Size = New System.Drawing.Size(12, 11)
        Me.CheckBoxAdjustDeliveryDate.TabIndex = 37
        Me.CheckBoxAdjustDeliveryDate.UseVisualStyleBackColor = True
        '
        'LabelAdjustDeliveryDate
        '
        Me.LabelAdjustDeliveryDate.AutoSize = True
        Me.LabelAdjustDeliveryDate.Location = New System.Drawing.Point(68, 189)
        Me.LabelAdjustDeliveryDate.Name = "LabelAdjustDeliveryDate"
        Me.LabelAdjustDeliveryDate.Size = New System.Drawing.Size(216, 15)
        Me.LabelAdjustDeliveryDate.TabIndex = 39
        Me.LabelAdjustDeliveryDate.Text = "Leistungsdatum automatisch anpassen:"
        '
        'CheckBoxUseDeliveryDate
        '
        Me.CheckBoxUseDeliveryDate.AutoSize = True
        Me.CheckBoxUseDeliveryDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxUseDeliveryDate.Location = New System.Drawing.Point(312, 170)
        Me.CheckBoxUseDeliveryDate.Name = "CheckBoxUseDeliveryDate"
        Me.CheckBoxUseDeliveryDate.Size = New System.Drawing.Size(12, 11)
        Me.CheckBoxUseDeliveryDate.TabIndex = 36
        Me.CheckBoxUseDeliveryDate.UseVisualStyleBackColor = True
        '
        'LabelUseDeliveryDate
        '
        Me.LabelUseDeliveryDate.AutoSize = True
        Me.LabelUseDeliveryDate.Location = New System.Drawing.Point(102, 168)
        Me.LabelUseDeliveryDate.Name = "LabelUseDeliveryDate"
        Me.LabelUseDeliveryDate.Size = New System.Drawing.Size(182, 15)
        Me.LabelUseDeliveryDate.TabIndex = 38
        Me.LabelUseDeliveryDate.Text = "Leistungsdatum berücksichtigen:"
        '
        'frmDatevDocumentPackage5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(806, 252)
        Me.Controls.Add(Me.CheckBoxAdjustDeliveryDate)
        Me.Controls.Add(Me.LabelAdjustDeliveryDate)
        Me.Controls.Add(Me.CheckBoxUseDeliveryDate)
        Me.Controls.Add(Me.LabelUseDeliveryDate)
        Me.Controls.Add(Me.TextBoxCity)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBoxPostalCode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxAddress)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxAddressname)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonSelectExportPath)
        Me.Controls.Add(Me.TextBoxExportPath)
        Me.Controls.Add(Me.Label10)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmDatevDocumentPackage5"
        Me.Text = "frmDatevDocumentPackage5"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxCity As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBoxPostalCode As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBoxAddress As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBoxAddressname As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ButtonSelectExportPath As Button
    Friend WithEvents TextBoxExportPath As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents CheckBoxAdjustDeliveryDate As CheckBox
    Friend WithEvents LabelAdjustDeliveryDate As Label
    Friend WithEvents CheckBoxUseDeliveryDate As CheckBox
    Friend WithEvents LabelUseDeliveryDate As Label
End Class
