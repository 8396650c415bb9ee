<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMandateSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMandateSettings))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxMandateName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxMandateNo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxDatevAdviserNo = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxAllocateDifferenceUpperBound = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CheckBoxSetCreditorAccountAutomatically = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBoxCreditorAccountAutomaticallyFrom = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxCreditorAccountTo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxCreditorAccountFrom = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxImpersonalAccountsLength = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBoxFiscalyearMonth = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFiscalyearDay = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ButtonSelectBasePath = New System.Windows.Forms.Button()
        Me.TextBoxBasePath = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBoxCreditorAccountAutomaticallyTo = New System.Windows.Forms.TextBox()
        Me.TextBoxID = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBoxDebitorAccountTo = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBoxDebitorAccountFrom = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(151, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 15)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Mandanten-Name:"
        '
        'TextBoxMandateName
        '
        Me.TextBoxMandateName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxMandateName.Location = New System.Drawing.Point(288, 42)
        Me.TextBoxMandateName.Name = "TextBoxMandateName"
        Me.TextBoxMandateName.Size = New System.Drawing.Size(270, 23)
        Me.TextBoxMandateName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(142, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 15)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Mandantennummer:"
        '
        'TextBoxMandateNo
        '
        Me.TextBoxMandateNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxMandateNo.Location = New System.Drawing.Point(288, 72)
        Me.TextBoxMandateNo.Name = "TextBoxMandateNo"
        Me.TextBoxMandateNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxMandateNo.Size = New System.Drawing.Size(57, 23)
        Me.TextBoxMandateNo.TabIndex = 1
        Me.TextBoxMandateNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(158, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 15)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Datev Berater-Nr.:"
        '
        'TextBoxDatevAdviserNo
        '
        Me.TextBoxDatevAdviserNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxDatevAdviserNo.Location = New System.Drawing.Point(288, 101)
        Me.TextBoxDatevAdviserNo.Name = "TextBoxDatevAdviserNo"
        Me.TextBoxDatevAdviserNo.Size = New System.Drawing.Size(57, 23)
        Me.TextBoxDatevAdviserNo.TabIndex = 2
        Me.TextBoxDatevAdviserNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(498, 274)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(25, 15)
        Me.Label22.TabIndex = 26
        Me.Label22.Text = "Bis:"
        '
        'TextBoxAllocateDifferenceUpperBound
        '
        Me.TextBoxAllocateDifferenceUpperBound.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxAllocateDifferenceUpperBound.Location = New System.Drawing.Point(288, 382)
        Me.TextBoxAllocateDifferenceUpperBound.Name = "TextBoxAllocateDifferenceUpperBound"
        Me.TextBoxAllocateDifferenceUpperBound.Size = New System.Drawing.Size(46, 23)
        Me.TextBoxAllocateDifferenceUpperBound.TabIndex = 14
        Me.TextBoxAllocateDifferenceUpperBound.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(55, 384)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(204, 15)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "Ausgleich von Betragsdifferenzen bis:"
        '
        'CheckBoxSetCreditorAccountAutomatically
        '
        Me.CheckBoxSetCreditorAccountAutomatically.AutoSize = True
        Me.CheckBoxSetCreditorAccountAutomatically.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxSetCreditorAccountAutomatically.Location = New System.Drawing.Point(288, 276)
        Me.CheckBoxSetCreditorAccountAutomatically.Name = "CheckBoxSetCreditorAccountAutomatically"
        Me.CheckBoxSetCreditorAccountAutomatically.Size = New System.Drawing.Size(12, 11)
        Me.CheckBoxSetCreditorAccountAutomatically.TabIndex = 9
        Me.CheckBoxSetCreditorAccountAutomatically.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(351, 274)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(30, 15)
        Me.Label20.TabIndex = 25
        Me.Label20.Text = "Von:"
        '
        'TextBoxCreditorAccountAutomaticallyFrom
        '
        Me.TextBoxCreditorAccountAutomaticallyFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCreditorAccountAutomaticallyFrom.Location = New System.Drawing.Point(404, 270)
        Me.TextBoxCreditorAccountAutomaticallyFrom.Name = "TextBoxCreditorAccountAutomaticallyFrom"
        Me.TextBoxCreditorAccountAutomaticallyFrom.Size = New System.Drawing.Size(72, 23)
        Me.TextBoxCreditorAccountAutomaticallyFrom.TabIndex = 10
        Me.TextBoxCreditorAccountAutomaticallyFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(66, 274)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(193, 15)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Kreditor-Nr. automatisch ergänzen:"
        '
        'TextBoxCreditorAccountTo
        '
        Me.TextBoxCreditorAccountTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCreditorAccountTo.Location = New System.Drawing.Point(288, 239)
        Me.TextBoxCreditorAccountTo.Name = "TextBoxCreditorAccountTo"
        Me.TextBoxCreditorAccountTo.Size = New System.Drawing.Size(75, 23)
        Me.TextBoxCreditorAccountTo.TabIndex = 8
        Me.TextBoxCreditorAccountTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(189, 241)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 15)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Kreditor bis:"
        '
        'TextBoxCreditorAccountFrom
        '
        Me.TextBoxCreditorAccountFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCreditorAccountFrom.Location = New System.Drawing.Point(288, 210)
        Me.TextBoxCreditorAccountFrom.Name = "TextBoxCreditorAccountFrom"
        Me.TextBoxCreditorAccountFrom.Size = New System.Drawing.Size(75, 23)
        Me.TextBoxCreditorAccountFrom.TabIndex = 7
        Me.TextBoxCreditorAccountFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(184, 212)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 15)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Kreditor von:"
        '
        'TextBoxImpersonalAccountsLength
        '
        Me.TextBoxImpersonalAccountsLength.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxImpersonalAccountsLength.Location = New System.Drawing.Point(288, 181)
        Me.TextBoxImpersonalAccountsLength.Name = "TextBoxImpersonalAccountsLength"
        Me.TextBoxImpersonalAccountsLength.Size = New System.Drawing.Size(23, 23)
        Me.TextBoxImpersonalAccountsLength.TabIndex = 6
        Me.TextBoxImpersonalAccountsLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(158, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 15)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Sachkontenlänge:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(340, 386)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 15)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "EUR"
        '
        'ComboBoxFiscalyearMonth
        '
        Me.ComboBoxFiscalyearMonth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxFiscalyearMonth.FormattingEnabled = True
        Me.ComboBoxFiscalyearMonth.Location = New System.Drawing.Point(346, 141)
        Me.ComboBoxFiscalyearMonth.Name = "ComboBoxFiscalyearMonth"
        Me.ComboBoxFiscalyearMonth.Size = New System.Drawing.Size(52, 23)
        Me.ComboBoxFiscalyearMonth.TabIndex = 4
        '
        'ComboBoxFiscalyearDay
        '
        Me.ComboBoxFiscalyearDay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxFiscalyearDay.FormattingEnabled = True
        Me.ComboBoxFiscalyearDay.Location = New System.Drawing.Point(288, 141)
        Me.ComboBoxFiscalyearDay.Name = "ComboBoxFiscalyearDay"
        Me.ComboBoxFiscalyearDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBoxFiscalyearDay.Size = New System.Drawing.Size(52, 23)
        Me.ComboBoxFiscalyearDay.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(53, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(205, 15)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Beginn Wirtschaftsjahr (Tag / Monat):"
        '
        'ButtonSelectBasePath
        '
        Me.ButtonSelectBasePath.FlatAppearance.BorderSize = 0
        Me.ButtonSelectBasePath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectBasePath.Image = My.Resources.Resources._32x32
        Me.ButtonSelectBasePath.Location = New System.Drawing.Point(706, 425)
        Me.ButtonSelectBasePath.Name = "ButtonSelectBasePath"
        Me.ButtonSelectBasePath.Size = New System.Drawing.Size(32, 32)
        Me.ButtonSelectBasePath.TabIndex = 16
        Me.ButtonSelectBasePath.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ButtonSelectBasePath.UseVisualStyleBackColor = True
        '
        'TextBoxBasePath
        '
        Me.TextBoxBasePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxBasePath.Location = New System.Drawing.Point(288, 431)
        Me.TextBoxBasePath.Name = "TextBoxBasePath"
        Me.TextBoxBasePath.Size = New System.Drawing.Size(412, 23)
        Me.TextBoxBasePath.TabIndex = 15
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(164, 437)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 15)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Basisverzeichnis:"
        '
        'TextBoxCreditorAccountAutomaticallyTo
        '
        Me.TextBoxCreditorAccountAutomaticallyTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCreditorAccountAutomaticallyTo.Location = New System.Drawing.Point(540, 270)
        Me.TextBoxCreditorAccountAutomaticallyTo.Name = "TextBoxCreditorAccountAutomaticallyTo"
        Me.TextBoxCreditorAccountAutomaticallyTo.Size = New System.Drawing.Size(72, 23)
        Me.TextBoxCreditorAccountAutomaticallyTo.TabIndex = 11
        Me.TextBoxCreditorAccountAutomaticallyTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxID
        '
        Me.TextBoxID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxID.Enabled = False
        Me.TextBoxID.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.TextBoxID.Location = New System.Drawing.Point(395, 72)
        Me.TextBoxID.Name = "TextBoxID"
        Me.TextBoxID.ReadOnly = True
        Me.TextBoxID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxID.Size = New System.Drawing.Size(33, 23)
        Me.TextBoxID.TabIndex = 31
        Me.TextBoxID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(368, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 15)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "ID:"
        '
        'TextBoxDebitorAccountTo
        '
        Me.TextBoxDebitorAccountTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxDebitorAccountTo.Location = New System.Drawing.Point(288, 326)
        Me.TextBoxDebitorAccountTo.Name = "TextBoxDebitorAccountTo"
        Me.TextBoxDebitorAccountTo.Size = New System.Drawing.Size(75, 23)
        Me.TextBoxDebitorAccountTo.TabIndex = 13
        Me.TextBoxDebitorAccountTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(192, 326)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 15)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "Debitor bis:"
        '
        'TextBoxDebitorAccountFrom
        '
        Me.TextBoxDebitorAccountFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxDebitorAccountFrom.Location = New System.Drawing.Point(288, 297)
        Me.TextBoxDebitorAccountFrom.Name = "TextBoxDebitorAccountFrom"
        Me.TextBoxDebitorAccountFrom.Size = New System.Drawing.Size(75, 23)
        Me.TextBoxDebitorAccountFrom.TabIndex = 12
        Me.TextBoxDebitorAccountFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(187, 299)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 15)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Debitor von:"
        '
        'frmMandateSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(872, 578)
        Me.Controls.Add(Me.TextBoxDebitorAccountTo)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBoxDebitorAccountFrom)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBoxID)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextBoxCreditorAccountAutomaticallyTo)
        Me.Controls.Add(Me.ButtonSelectBasePath)
        Me.Controls.Add(Me.TextBoxBasePath)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ComboBoxFiscalyearMonth)
        Me.Controls.Add(Me.ComboBoxFiscalyearDay)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TextBoxAllocateDifferenceUpperBound)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.CheckBoxSetCreditorAccountAutomatically)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBoxCreditorAccountAutomaticallyFrom)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextBoxCreditorAccountTo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBoxCreditorAccountFrom)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBoxImpersonalAccountsLength)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBoxDatevAdviserNo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxMandateNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxMandateName)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMandateSettings"
        Me.Text = "frmMandateSettings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMandateName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMandateNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDatevAdviserNo As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAllocateDifferenceUpperBound As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSetCreditorAccountAutomatically As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCreditorAccountAutomaticallyFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCreditorAccountTo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCreditorAccountFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxImpersonalAccountsLength As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxFiscalyearMonth As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFiscalyearDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ButtonSelectBasePath As System.Windows.Forms.Button
    Friend WithEvents TextBoxBasePath As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCreditorAccountAutomaticallyTo As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxID As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDebitorAccountTo As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDebitorAccountFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
