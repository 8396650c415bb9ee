<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatevFormat2015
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
        Me.LabelDocumentlink = New System.Windows.Forms.Label()
        Me.LabelExportMode = New System.Windows.Forms.Label()
        Me.ComboBoxExportMode = New System.Windows.Forms.ComboBox()
        Me.ButtonSelectExportPath = New System.Windows.Forms.Button()
        Me.TextBoxExportPath = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBoxDocumentlink = New System.Windows.Forms.ComboBox()
        Me.CheckBoxAdjustDeliveryDate = New System.Windows.Forms.CheckBox()
        Me.LabelAdjustDeliveryDate = New System.Windows.Forms.Label()
        Me.CheckBoxUseDeliveryDate = New System.Windows.Forms.CheckBox()
        Me.LabelUseDeliveryDate = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelDocumentlink
        '
        Me.LabelDocumentlink.AutoSize = True
        Me.LabelDocumentlink.Location = New System.Drawing.Point(15, 53)
        Me.LabelDocumentlink.Name = "LabelDocumentlink"
        Me.LabelDocumentlink.Size = New System.Drawing.Size(271, 15)
        Me.LabelDocumentlink.TabIndex = 5
        Me.LabelDocumentlink.Text = "Dokumentenpfad mit den Buchungen übergeben:"
        '
        'LabelExportMode
        '
        Me.LabelExportMode.AutoSize = True
        Me.LabelExportMode.Location = New System.Drawing.Point(206, 88)
        Me.LabelExportMode.Name = "LabelExportMode"
        Me.LabelExportMode.Size = New System.Drawing.Size(80, 15)
        Me.LabelExportMode.TabIndex = 6
        Me.LabelExportMode.Text = "Exportmodus:"
        '
        'ComboBoxExportMode
        '
        Me.ComboBoxExportMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxExportMode.FormattingEnabled = True
        Me.ComboBoxExportMode.Location = New System.Drawing.Point(314, 85)
        Me.ComboBoxExportMode.Name = "ComboBoxExportMode"
        Me.ComboBoxExportMode.Size = New System.Drawing.Size(303, 23)
        Me.ComboBoxExportMode.TabIndex = 3
        '
        'ButtonSelectExportPath
        '
        Me.ButtonSelectExportPath.FlatAppearance.BorderSize = 0
        Me.ButtonSelectExportPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectExportPath.Image = Global.Ixnovia.Application.EM3.My.Resources.Resources._32x32
        Me.ButtonSelectExportPath.Location = New System.Drawing.Point(634, 7)
        Me.ButtonSelectExportPath.Name = "ButtonSelectExportPath"
        Me.ButtonSelectExportPath.Size = New System.Drawing.Size(32, 32)
        Me.ButtonSelectExportPath.TabIndex = 1
        Me.ButtonSelectExportPath.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ButtonSelectExportPath.UseVisualStyleBackColor = True
        '
        'TextBoxExportPath
        '
        Me.TextBoxExportPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxExportPath.Location = New System.Drawing.Point(314, 12)
        Me.TextBoxExportPath.Name = "TextBoxExportPath"
        Me.TextBoxExportPath.Size = New System.Drawing.Size(302, 23)
        Me.TextBoxExportPath.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(179, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 15)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Export-Verzeichnis:"
        '
        'ComboBoxDocumentlink
        '
        Me.ComboBoxDocumentlink.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxDocumentlink.FormattingEnabled = True
        Me.ComboBoxDocumentlink.Location = New System.Drawing.Point(314, 50)
        Me.ComboBoxDocumentlink.Name = "ComboBoxDocumentlink"
        Me.ComboBoxDocumentlink.Size = New System.Drawing.Size(303, 23)
        Me.ComboBoxDocumentlink.TabIndex = 2
        '
        'CheckBoxAdjustDeliveryDate
        '
        Me.CheckBoxAdjustDeliveryDate.AutoSize = True
        Me.CheckBoxAdjustDeliveryDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxAdjustDeliveryDate.Location = New System.Drawing.Point(314, 139)
        Me.CheckBoxAdjustDeliveryDate.Name = "CheckBoxAdjustDeliveryDate"
        Me.CheckBoxAdjustDeliveryDate.Size = New System.Drawing.Size(12, 11)
        Me.CheckBoxAdjustDeliveryDate.TabIndex = 33
        Me.CheckBoxAdjustDeliveryDate.UseVisualStyleBackColor = True
        '
        'LabelAdjustDeliveryDate
        '
        Me.LabelAdjustDeliveryDate.AutoSize = True
        Me.LabelAdjustDeliveryDate.Location = New System.Drawing.Point(70, 137)
        Me.LabelAdjustDeliveryDate.Name = "LabelAdjustDeliveryDate"
        Me.LabelAdjustDeliveryDate.Size = New System.Drawing.Size(216, 15)
        Me.LabelAdjustDeliveryDate.TabIndex = 35
        Me.LabelAdjustDeliveryDate.Text = "Leistungsdatum automatisch anpassen:"
        '
        'CheckBoxUseDeliveryDate
        '
        Me.CheckBoxUseDeliveryDate.AutoSize = True
        Me.CheckBoxUseDeliveryDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxUseDeliveryDate.Location = New System.Drawing.Point(314, 118)
        Me.CheckBoxUseDeliveryDate.Name = "CheckBoxUseDeliveryDate"
        Me.CheckBoxUseDeliveryDate.Size = New System.Drawing.Size(12, 11)
        Me.CheckBoxUseDeliveryDate.TabIndex = 32
        Me.CheckBoxUseDeliveryDate.UseVisualStyleBackColor = True
        '
        'LabelUseDeliveryDate
        '
        Me.LabelUseDeliveryDate.AutoSize = True
        Me.LabelUseDeliveryDate.Location = New System.Drawing.Point(104, 116)
        Me.LabelUseDeliveryDate.Name = "LabelUseDeliveryDate"
        Me.LabelUseDeliveryDate.Size = New System.Drawing.Size(182, 15)
        Me.LabelUseDeliveryDate.TabIndex = 34
        Me.LabelUseDeliveryDate.Text = "Leistungsdatum berücksichtigen:"
        '
        'frmDatevFormat2015
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 256)
        Me.Controls.Add(Me.CheckBoxAdjustDeliveryDate)
        Me.Controls.Add(Me.LabelAdjustDeliveryDate)
        Me.Controls.Add(Me.CheckBoxUseDeliveryDate)
        Me.Controls.Add(Me.LabelUseDeliveryDate)
        Me.Controls.Add(Me.ComboBoxDocumentlink)
        Me.Controls.Add(Me.ButtonSelectExportPath)
        Me.Controls.Add(Me.TextBoxExportPath)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LabelDocumentlink)
        Me.Controls.Add(Me.LabelExportMode)
        Me.Controls.Add(Me.ComboBoxExportMode)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmDatevFormat2015"
        Me.Text = "frmDatevFormat2015"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelDocumentlink As Label
    Friend WithEvents LabelExportMode As Label
    Friend WithEvents ComboBoxExportMode As ComboBox
    Friend WithEvents ButtonSelectExportPath As Button
    Friend WithEvents TextBoxExportPath As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents ComboBoxDocumentlink As ComboBox
    Friend WithEvents CheckBoxAdjustDeliveryDate As CheckBox
    Friend WithEvents LabelAdjustDeliveryDate As Label
    Friend WithEvents CheckBoxUseDeliveryDate As CheckBox
    Friend WithEvents LabelUseDeliveryDate As Label
End Class
