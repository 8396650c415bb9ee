<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Progress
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Progress))
        Me.LabelMessage = New System.Windows.Forms.Label()
        Me.IxnoviaProgressBar1 = New ixnovia.Forms.ixnoviaProgressBar()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelMessage
        '
        Me.LabelMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelMessage.Location = New System.Drawing.Point(24, 32)
        Me.LabelMessage.Name = "LabelMessage"
        Me.LabelMessage.Size = New System.Drawing.Size(549, 32)
        Me.LabelMessage.TabIndex = 5
        Me.LabelMessage.Text = "test"
        '
        'IxnoviaProgressBar1
        '
        Me.IxnoviaProgressBar1.Barcolor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.IxnoviaProgressBar1.Location = New System.Drawing.Point(27, 67)
        Me.IxnoviaProgressBar1.Maximum = 100
        Me.IxnoviaProgressBar1.Minimum = 0
        Me.IxnoviaProgressBar1.Name = "IxnoviaProgressBar1"
        Me.IxnoviaProgressBar1.Size = New System.Drawing.Size(546, 31)
        Me.IxnoviaProgressBar1.TabIndex = 7
        Me.IxnoviaProgressBar1.Text = "IxnoviaProgressBar1"
        Me.IxnoviaProgressBar1.Value = 0
        '
        'ButtonCancel
        '
        Me.ButtonCancel.CausesValidation = False
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ButtonCancel.Location = New System.Drawing.Point(428, 126)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(145, 31)
        Me.ButtonCancel.TabIndex = 8
        Me.ButtonCancel.Text = "Abbrechen"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        Me.ButtonCancel.Visible = False
        '
        'Progress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(598, 191)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.IxnoviaProgressBar1)
        Me.Controls.Add(Me.LabelMessage)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Progress"
        Me.Text = "Verlauf"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelMessage As Label
    Friend WithEvents IxnoviaProgressBar1 As Ixnovia.Forms.ixnoviaProgressBar
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
