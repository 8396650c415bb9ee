<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class dlgBookingSet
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgBookingSet))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TextBoxPerformancePeriod = New System.Windows.Forms.TextBox()
        Me.LabelPerformancePeriod = New System.Windows.Forms.Label()
        Me.TextBoxAdditionalBookingText = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBoxCostCenter = New System.Windows.Forms.TextBox()
        Me.TextBoxTaxRate = New System.Windows.Forms.TextBox()
        Me.TextBoxCostUnit = New System.Windows.Forms.TextBox()
        Me.ComboBox13b = New System.Windows.Forms.ComboBox()
        Me.TextBoxEUInfo = New System.Windows.Forms.TextBox()
        Me.TextBoxExchangeRate = New System.Windows.Forms.TextBox()
        Me.TextBoxForeignAmount = New System.Windows.Forms.TextBox()
        Me.ComboBoxCurrency = New System.Windows.Forms.ComboBox()
        Me.TextBoxBookingText = New System.Windows.Forms.TextBox()
        Me.TextBoxAccount = New System.Windows.Forms.TextBox()
        Me.TextBoxVoucherDate = New System.Windows.Forms.TextBox()
        Me.TextBoxVoucherNo2 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBoxVoucherNo1 = New System.Windows.Forms.TextBox()
        Me.TextBoxContraAccount = New System.Windows.Forms.TextBox()
        Me.TextBoxBookingKey = New System.Windows.Forms.TextBox()
        Me.TextBoxDebitCredit = New System.Windows.Forms.TextBox()
        Me.TextBoxAmountEUR = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.CausesValidation = False
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(577, 330)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 33)
        Me.TableLayoutPanel1.TabIndex = 19
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(78, 27)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.CausesValidation = False
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel_Button.Location = New System.Drawing.Point(88, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(78, 27)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'TextBoxPerformancePeriod
        '
        Me.TextBoxPerformancePeriod.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxPerformancePeriod.Location = New System.Drawing.Point(643, 155)
        Me.TextBoxPerformancePeriod.Name = "TextBoxPerformancePeriod"
        Me.TextBoxPerformancePeriod.Size = New System.Drawing.Size(78, 23)
        Me.TextBoxPerformancePeriod.TabIndex = 17
        Me.TextBoxPerformancePeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelPerformancePeriod
        '
        Me.LabelPerformancePeriod.AutoSize = True
        Me.LabelPerformancePeriod.Location = New System.Drawing.Point(640, 137)
        Me.LabelPerformancePeriod.Name = "LabelPerformancePeriod"
        Me.LabelPerformancePeriod.Size = New System.Drawing.Size(95, 15)
        Me.LabelPerformancePeriod.TabIndex = 37
        Me.LabelPerformancePeriod.Text = "Leistungsdatum:"
        '
        'TextBoxAdditionalBookingText
        '
        Me.TextBoxAdditionalBookingText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxAdditionalBookingText.Location = New System.Drawing.Point(21, 213)
        Me.TextBoxAdditionalBookingText.Multiline = True
        Me.TextBoxAdditionalBookingText.Name = "TextBoxAdditionalBookingText"
        Me.TextBoxAdditionalBookingText.Size = New System.Drawing.Size(349, 96)
        Me.TextBoxAdditionalBookingText.TabIndex = 18
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(18, 195)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(249, 15)
        Me.Label18.TabIndex = 38
        Me.Label18.Text = "Zusatzinformation - Ergänzung Buchungstext:"
        '
        'TextBoxCostCenter
        '
        Me.TextBoxCostCenter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCostCenter.Location = New System.Drawing.Point(278, 94)
        Me.TextBoxCostCenter.Name = "TextBoxCostCenter"
        Me.TextBoxCostCenter.Size = New System.Drawing.Size(100, 23)
        Me.TextBoxCostCenter.TabIndex = 9
        '
        'TextBoxTaxRate
        '
        Me.TextBoxTaxRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxTaxRate.Location = New System.Drawing.Point(560, 154)
        Me.TextBoxTaxRate.Name = "TextBoxTaxRate"
        Me.TextBoxTaxRate.Size = New System.Drawing.Size(55, 23)
        Me.TextBoxTaxRate.TabIndex = 16
        Me.TextBoxTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxCostUnit
        '
        Me.TextBoxCostUnit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCostUnit.Location = New System.Drawing.Point(395, 94)
        Me.TextBoxCostUnit.Name = "TextBoxCostUnit"
        Me.TextBoxCostUnit.Size = New System.Drawing.Size(100, 23)
        Me.TextBoxCostUnit.TabIndex = 10
        '
        'ComboBox13b
        '
        Me.ComboBox13b.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox13b.FormattingEnabled = True
        Me.ComboBox13b.Location = New System.Drawing.Point(456, 153)
        Me.ComboBox13b.Name = "ComboBox13b"
        Me.ComboBox13b.Size = New System.Drawing.Size(72, 23)
        Me.ComboBox13b.TabIndex = 15
        '
        'TextBoxEUInfo
        '
        Me.TextBoxEUInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxEUInfo.Location = New System.Drawing.Point(278, 155)
        Me.TextBoxEUInfo.Name = "TextBoxEUInfo"
        Me.TextBoxEUInfo.Size = New System.Drawing.Size(153, 23)
        Me.TextBoxEUInfo.TabIndex = 14
        '
        'TextBoxExchangeRate
        '
        Me.TextBoxExchangeRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxExchangeRate.Location = New System.Drawing.Point(155, 155)
        Me.TextBoxExchangeRate.Name = "TextBoxExchangeRate"
        Me.TextBoxExchangeRate.Size = New System.Drawing.Size(100, 23)
        Me.TextBoxExchangeRate.TabIndex = 13
        Me.TextBoxExchangeRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxForeignAmount
        '
        Me.TextBoxForeignAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxForeignAmount.Location = New System.Drawing.Point(21, 155)
        Me.TextBoxForeignAmount.Name = "TextBoxForeignAmount"
        Me.TextBoxForeignAmount.Size = New System.Drawing.Size(100, 23)
        Me.TextBoxForeignAmount.TabIndex = 12
        Me.TextBoxForeignAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxCurrency
        '
        Me.ComboBoxCurrency.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxCurrency.FormattingEnabled = True
        Me.ComboBoxCurrency.Location = New System.Drawing.Point(21, 41)
        Me.ComboBoxCurrency.Name = "ComboBoxCurrency"
        Me.ComboBoxCurrency.Size = New System.Drawing.Size(100, 23)
        Me.ComboBoxCurrency.TabIndex = 0
        '
        'TextBoxBookingText
        '
        Me.TextBoxBookingText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxBookingText.Location = New System.Drawing.Point(517, 94)
        Me.TextBoxBookingText.Name = "TextBoxBookingText"
        Me.TextBoxBookingText.Size = New System.Drawing.Size(204, 23)
        Me.TextBoxBookingText.TabIndex = 11
        '
        'TextBoxAccount
        '
        Me.TextBoxAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxAccount.Location = New System.Drawing.Point(155, 94)
        Me.TextBoxAccount.Name = "TextBoxAccount"
        Me.TextBoxAccount.Size = New System.Drawing.Size(100, 23)
        Me.TextBoxAccount.TabIndex = 8
        Me.TextBoxAccount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxVoucherDate
        '
        Me.TextBoxVoucherDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxVoucherDate.Location = New System.Drawing.Point(21, 94)
        Me.TextBoxVoucherDate.Name = "TextBoxVoucherDate"
        Me.TextBoxVoucherDate.Size = New System.Drawing.Size(100, 23)
        Me.TextBoxVoucherDate.TabIndex = 7
        Me.TextBoxVoucherDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxVoucherNo2
        '
        Me.TextBoxVoucherNo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxVoucherNo2.Location = New System.Drawing.Point(621, 41)
        Me.TextBoxVoucherNo2.Name = "TextBoxVoucherNo2"
        Me.TextBoxVoucherNo2.Size = New System.Drawing.Size(100, 23)
        Me.TextBoxVoucherNo2.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(618, 23)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 15)
        Me.Label17.TabIndex = 26
        Me.Label17.Text = "Beleg 2:"
        '
        'TextBoxVoucherNo1
        '
        Me.TextBoxVoucherNo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxVoucherNo1.Location = New System.Drawing.Point(494, 41)
        Me.TextBoxVoucherNo1.Name = "TextBoxVoucherNo1"
        Me.TextBoxVoucherNo1.Size = New System.Drawing.Size(100, 23)
        Me.TextBoxVoucherNo1.TabIndex = 5
        '
        'TextBoxContraAccount
        '
        Me.TextBoxContraAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxContraAccount.Location = New System.Drawing.Point(395, 41)
        Me.TextBoxContraAccount.Name = "TextBoxContraAccount"
        Me.TextBoxContraAccount.Size = New System.Drawing.Size(72, 23)
        Me.TextBoxContraAccount.TabIndex = 4
        Me.TextBoxContraAccount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxBookingKey
        '
        Me.TextBoxBookingKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxBookingKey.Location = New System.Drawing.Point(335, 41)
        Me.TextBoxBookingKey.Name = "TextBoxBookingKey"
        Me.TextBoxBookingKey.Size = New System.Drawing.Size(27, 23)
        Me.TextBoxBookingKey.TabIndex = 3
        Me.TextBoxBookingKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxDebitCredit
        '
        Me.TextBoxDebitCredit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxDebitCredit.Location = New System.Drawing.Point(278, 41)
        Me.TextBoxDebitCredit.Name = "TextBoxDebitCredit"
        Me.TextBoxDebitCredit.Size = New System.Drawing.Size(27, 23)
        Me.TextBoxDebitCredit.TabIndex = 2
        '
        'TextBoxAmountEUR
        '
        Me.TextBoxAmountEUR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxAmountEUR.Location = New System.Drawing.Point(155, 41)
        Me.TextBoxAmountEUR.Name = "TextBoxAmountEUR"
        Me.TextBoxAmountEUR.Size = New System.Drawing.Size(100, 23)
        Me.TextBoxAmountEUR.TabIndex = 1
        Me.TextBoxAmountEUR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(553, 135)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 15)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Steuersatz:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(275, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 15)
        Me.Label15.TabIndex = 22
        Me.Label15.Text = "S/H:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(392, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 15)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "KOST 2:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(275, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 15)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "KOST 1:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(453, 135)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 15)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "13b Kennz.:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(275, 136)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(137, 15)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "EU-Land/USt.-Ident.-Nr.:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(152, 136)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 15)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Wechselkurs:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(18, 136)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 15)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Umsatz Fremdw.:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(18, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 15)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "WKZ:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(514, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 15)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Buchungstext:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(152, 75)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 15)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Konto:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 15)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Datum:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(491, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 15)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Beleg 1:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(392, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 15)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Gegenkonto:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(332, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 15)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "BU:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(152, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 15)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Umsatz in EUR:"
        '
        'dlgBookingSet
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(759, 375)
        Me.Controls.Add(Me.TextBoxPerformancePeriod)
        Me.Controls.Add(Me.LabelPerformancePeriod)
        Me.Controls.Add(Me.TextBoxAdditionalBookingText)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBoxCostCenter)
        Me.Controls.Add(Me.TextBoxTaxRate)
        Me.Controls.Add(Me.TextBoxCostUnit)
        Me.Controls.Add(Me.ComboBox13b)
        Me.Controls.Add(Me.TextBoxEUInfo)
        Me.Controls.Add(Me.TextBoxExchangeRate)
        Me.Controls.Add(Me.TextBoxForeignAmount)
        Me.Controls.Add(Me.ComboBoxCurrency)
        Me.Controls.Add(Me.TextBoxBookingText)
        Me.Controls.Add(Me.TextBoxAccount)
        Me.Controls.Add(Me.TextBoxVoucherDate)
        Me.Controls.Add(Me.TextBoxVoucherNo2)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBoxVoucherNo1)
        Me.Controls.Add(Me.TextBoxContraAccount)
        Me.Controls.Add(Me.TextBoxBookingKey)
        Me.Controls.Add(Me.TextBoxDebitCredit)
        Me.Controls.Add(Me.TextBoxAmountEUR)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgBookingSet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "dlgBookingSet"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents TextBoxPerformancePeriod As TextBox
    Friend WithEvents LabelPerformancePeriod As Label
    Friend WithEvents TextBoxAdditionalBookingText As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents TextBoxCostCenter As TextBox
    Friend WithEvents TextBoxTaxRate As TextBox
    Friend WithEvents TextBoxCostUnit As TextBox
    Friend WithEvents ComboBox13b As ComboBox
    Friend WithEvents TextBoxEUInfo As TextBox
    Friend WithEvents TextBoxExchangeRate As TextBox
    Friend WithEvents TextBoxForeignAmount As TextBox
    Friend WithEvents ComboBoxCurrency As ComboBox
    Friend WithEvents TextBoxBookingText As TextBox
    Friend WithEvents TextBoxAccount As TextBox
    Friend WithEvents TextBoxVoucherDate As TextBox
    Friend WithEvents TextBoxVoucherNo2 As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents TextBoxVoucherNo1 As TextBox
    Friend WithEvents TextBoxContraAccount As TextBox
    Friend WithEvents TextBoxBookingKey As TextBox
    Friend WithEvents TextBoxDebitCredit As TextBox
    Friend WithEvents TextBoxAmountEUR As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
End Class
