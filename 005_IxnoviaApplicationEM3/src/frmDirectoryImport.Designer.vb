<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDirectoryImport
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
        Me.ButtonSelectImportPath = New System.Windows.Forms.Button()
        Me.TextBoxImportPath = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ButtonSelectImportPath
        '
        Me.ButtonSelectImportPath.FlatAppearance.BorderSize = 0
        Me.ButtonSelectImportPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectImportPath.Image = My.Resources.Resources._32x32
        Me.ButtonSelectImportPath.Location = New System.Drawing.Point(580, 25)
        Me.ButtonSelectImportPath.Name = "ButtonSelectImportPath"
        Me.ButtonSelectImportPath.Size = New System.Drawing.Size(32, 32)
        Me.ButtonSelectImportPath.TabIndex = 31
        Me.ButtonSelectImportPath.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ButtonSelectImportPath.UseVisualStyleBackColor = True
        '
        'TextBoxImportPath
        '
        Me.TextBoxImportPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxImportPath.Location = New System.Drawing.Point(162, 31)
        Me.TextBoxImportPath.Name = "TextBoxImportPath"
        Me.TextBoxImportPath.Size = New System.Drawing.Size(412, 23)
        Me.TextBoxImportPath.TabIndex = 30
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(109, 15)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Import-Verzeichnis:"
        '
        'frmDirectoryImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 107)
        Me.Controls.Add(Me.ButtonSelectImportPath)
        Me.Controls.Add(Me.TextBoxImportPath)
        Me.Controls.Add(Me.Label10)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmDirectoryImport"
        Me.Text = "frmDirectoryImport"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonSelectImportPath As Button
    Friend WithEvents TextBoxImportPath As TextBox
    Friend WithEvents Label10 As Label
End Class
