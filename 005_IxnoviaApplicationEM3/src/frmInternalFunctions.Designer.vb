<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInternalFunctions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInternalFunctions))
        Me.ButtonShowSessionDataSet = New System.Windows.Forms.Button()
        Me.ButtonShowBaseDataSet = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.CheckBoxByPassLicencing = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDontDeleteFTPData = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ButtonShowSessionDataSet
        '
        Me.ButtonShowSessionDataSet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonShowSessionDataSet.Location = New System.Drawing.Point(12, 74)
        Me.ButtonShowSessionDataSet.Name = "ButtonShowSessionDataSet"
        Me.ButtonShowSessionDataSet.Size = New System.Drawing.Size(300, 37)
        Me.ButtonShowSessionDataSet.TabIndex = 11
        Me.ButtonShowSessionDataSet.Text = "Session-Dataset anzeigen"
        Me.ButtonShowSessionDataSet.UseVisualStyleBackColor = True
        '
        'ButtonShowBaseDataSet
        '
        Me.ButtonShowBaseDataSet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonShowBaseDataSet.Location = New System.Drawing.Point(12, 12)
        Me.ButtonShowBaseDataSet.Name = "ButtonShowBaseDataSet"
        Me.ButtonShowBaseDataSet.Size = New System.Drawing.Size(300, 37)
        Me.ButtonShowBaseDataSet.TabIndex = 10
        Me.ButtonShowBaseDataSet.Text = "Base-Dataset anzeigen"
        Me.ButtonShowBaseDataSet.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Location = New System.Drawing.Point(548, 423)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(78, 27)
        Me.OK_Button.TabIndex = 12
        Me.OK_Button.Text = "OK"
        '
        'CheckBoxByPassLicencing
        '
        Me.CheckBoxByPassLicencing.AutoSize = True
        Me.CheckBoxByPassLicencing.Location = New System.Drawing.Point(12, 198)
        Me.CheckBoxByPassLicencing.Name = "CheckBoxByPassLicencing"
        Me.CheckBoxByPassLicencing.Size = New System.Drawing.Size(265, 19)
        Me.CheckBoxByPassLicencing.TabIndex = 41
        Me.CheckBoxByPassLicencing.Text = "Authentifizierung und Abrechnung umgehen"
        Me.CheckBoxByPassLicencing.UseVisualStyleBackColor = True
        '
        'CheckBoxDontDeleteFTPData
        '
        Me.CheckBoxDontDeleteFTPData.AutoSize = True
        Me.CheckBoxDontDeleteFTPData.Location = New System.Drawing.Point(12, 223)
        Me.CheckBoxDontDeleteFTPData.Name = "CheckBoxDontDeleteFTPData"
        Me.CheckBoxDontDeleteFTPData.Size = New System.Drawing.Size(188, 19)
        Me.CheckBoxDontDeleteFTPData.TabIndex = 42
        Me.CheckBoxDontDeleteFTPData.Text = "Daten NICHT vom FTP löschen"
        Me.CheckBoxDontDeleteFTPData.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(318, 74)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(300, 37)
        Me.Button1.TabIndex = 43
        Me.Button1.Text = "Session-InvoiceDataset anzeigen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmInternalFunctions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 462)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CheckBoxDontDeleteFTPData)
        Me.Controls.Add(Me.CheckBoxByPassLicencing)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.ButtonShowSessionDataSet)
        Me.Controls.Add(Me.ButtonShowBaseDataSet)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInternalFunctions"
        Me.Text = "frmInternalFunctions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonShowSessionDataSet As Button
    Friend WithEvents ButtonShowBaseDataSet As Button
    Friend WithEvents OK_Button As Button
    Friend WithEvents CheckBoxByPassLicencing As CheckBox
    Friend WithEvents CheckBoxDontDeleteFTPData As CheckBox
    Friend WithEvents Button1 As Button
End Class
