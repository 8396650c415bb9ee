<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgMandateBookingRule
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgMandateBookingRule))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TextBoxAccount = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxWholeRule = New System.Windows.Forms.TextBox()
        Me.LabelIsActive = New System.Windows.Forms.Label()
        Me.CheckBoxIsActive = New System.Windows.Forms.CheckBox()
        Me.ComboBoxEuInfo = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckBoxSkipCostUnitInfo = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSkipCostCenterInfo = New System.Windows.Forms.CheckBox()
        Me.TextBoxCostUnit = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboBoxPriority = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxComment = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CheckBoxMarkInvoice = New System.Windows.Forms.CheckBox()
        Me.ComboBoxDatev_L_L_Codes = New System.Windows.Forms.ComboBox()
        Me.TextBoxBookingText = New System.Windows.Forms.TextBox()
        Me.LabelBookingText = New System.Windows.Forms.Label()
        Me.TextBoxUsedCostCenter = New System.Windows.Forms.TextBox()
        Me.LabelUsedCostCenter = New System.Windows.Forms.Label()
        Me.LabelDatevLL = New System.Windows.Forms.Label()
        Me.TextBoxBookingKey = New System.Windows.Forms.TextBox()
        Me.TextBoxContraAccount = New System.Windows.Forms.TextBox()
        Me.LabelBookingKey = New System.Windows.Forms.Label()
        Me.LabelAccount = New System.Windows.Forms.Label()
        Me.ComboBoxYear = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBoxMonth = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridViewSubRules = New ixnoviaUniversal.DataGridview()
        Me.ToolStripSubRules = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabelSubRules = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonCreateSubRule = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonEditSubRule = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDeleteSubRule = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridViewSubRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripSubRules.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(609, 871)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 33)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxAccount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label11)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxWholeRule)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelIsActive)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckBoxIsActive)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ComboBoxEuInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckBoxSkipCostUnitInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckBoxSkipCostCenterInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxCostUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ComboBoxPriority)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxComment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckBoxMarkInvoice)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ComboBoxDatev_L_L_Codes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxBookingText)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelBookingText)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxUsedCostCenter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelUsedCostCenter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelDatevLL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxBookingKey)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxContraAccount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelBookingKey)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelAccount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ComboBoxYear)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ComboBoxMonth)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxDescription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridViewSubRules)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStripSubRules)
        Me.SplitContainer1.Size = New System.Drawing.Size(791, 865)
        Me.SplitContainer1.SplitterDistance = 628
        Me.SplitContainer1.TabIndex = 1
        '
        'TextBoxAccount
        '
        Me.TextBoxAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxAccount.Location = New System.Drawing.Point(414, 130)
        Me.TextBoxAccount.Name = "TextBoxAccount"
        Me.TextBoxAccount.Size = New System.Drawing.Size(123, 23)
        Me.TextBoxAccount.TabIndex = 43
        Me.TextBoxAccount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(348, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 15)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Konto:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(42, 399)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 15)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Text der Gesamtregel:"
        '
        'TextBoxWholeRule
        '
        Me.TextBoxWholeRule.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.TextBoxWholeRule.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxWholeRule.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxWholeRule.Location = New System.Drawing.Point(45, 417)
        Me.TextBoxWholeRule.Multiline = True
        Me.TextBoxWholeRule.Name = "TextBoxWholeRule"
        Me.TextBoxWholeRule.ReadOnly = True
        Me.TextBoxWholeRule.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxWholeRule.Size = New System.Drawing.Size(620, 168)
        Me.TextBoxWholeRule.TabIndex = 32
        Me.TextBoxWholeRule.TabStop = False
        '
        'LabelIsActive
        '
        Me.LabelIsActive.AutoSize = True
        Me.LabelIsActive.Location = New System.Drawing.Point(175, 19)
        Me.LabelIsActive.Name = "LabelIsActive"
        Me.LabelIsActive.Size = New System.Drawing.Size(67, 15)
        Me.LabelIsActive.TabIndex = 34
        Me.LabelIsActive.Text = "Regel aktiv:"
        '
        'CheckBoxIsActive
        '
        Me.CheckBoxIsActive.AutoSize = True
        Me.CheckBoxIsActive.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxIsActive.Location = New System.Drawing.Point(276, 23)
        Me.CheckBoxIsActive.Name = "CheckBoxIsActive"
        Me.CheckBoxIsActive.Size = New System.Drawing.Size(12, 11)
        Me.CheckBoxIsActive.TabIndex = 33
        Me.CheckBoxIsActive.UseVisualStyleBackColor = True
        '
        'ComboBoxEuInfo
        '
        Me.ComboBoxEuInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxEuInfo.FormattingEnabled = True
        Me.ComboBoxEuInfo.Location = New System.Drawing.Point(276, 246)
        Me.ComboBoxEuInfo.Name = "ComboBoxEuInfo"
        Me.ComboBoxEuInfo.Size = New System.Drawing.Size(107, 23)
        Me.ComboBoxEuInfo.TabIndex = 12
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(192, 249)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 15)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "EU-Info:"
        '
        'CheckBoxSkipCostUnitInfo
        '
        Me.CheckBoxSkipCostUnitInfo.AutoSize = True
        Me.CheckBoxSkipCostUnitInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxSkipCostUnitInfo.Location = New System.Drawing.Point(396, 188)
        Me.CheckBoxSkipCostUnitInfo.Name = "CheckBoxSkipCostUnitInfo"
        Me.CheckBoxSkipCostUnitInfo.Size = New System.Drawing.Size(144, 19)
        Me.CheckBoxSkipCostUnitInfo.TabIndex = 10
        Me.CheckBoxSkipCostUnitInfo.Text = "Ohne KTR-Info buchen"
        Me.CheckBoxSkipCostUnitInfo.UseVisualStyleBackColor = True
        '
        'CheckBoxSkipCostCenterInfo
        '
        Me.CheckBoxSkipCostCenterInfo.AutoSize = True
        Me.CheckBoxSkipCostCenterInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxSkipCostCenterInfo.Location = New System.Drawing.Point(396, 159)
        Me.CheckBoxSkipCostCenterInfo.Name = "CheckBoxSkipCostCenterInfo"
        Me.CheckBoxSkipCostCenterInfo.Size = New System.Drawing.Size(143, 19)
        Me.CheckBoxSkipCostCenterInfo.TabIndex = 8
        Me.CheckBoxSkipCostCenterInfo.Text = "Ohne KST-Info buchen"
        Me.CheckBoxSkipCostCenterInfo.UseVisualStyleBackColor = True
        '
        'TextBoxCostUnit
        '
        Me.TextBoxCostUnit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCostUnit.Location = New System.Drawing.Point(276, 188)
        Me.TextBoxCostUnit.Name = "TextBoxCostUnit"
        Me.TextBoxCostUnit.Size = New System.Drawing.Size(83, 23)
        Me.TextBoxCostUnit.TabIndex = 9
        Me.TextBoxCostUnit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(79, 190)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(162, 15)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Für BU-Satz verwendeter KTR:"
        '
        'ComboBoxPriority
        '
        Me.ComboBoxPriority.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxPriority.FormattingEnabled = True
        Me.ComboBoxPriority.Location = New System.Drawing.Point(276, 304)
        Me.ComboBoxPriority.Name = "ComboBoxPriority"
        Me.ComboBoxPriority.Size = New System.Drawing.Size(107, 23)
        Me.ComboBoxPriority.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(190, 307)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 15)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Priorität:"
        '
        'TextBoxComment
        '
        Me.TextBoxComment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxComment.Location = New System.Drawing.Point(276, 351)
        Me.TextBoxComment.Name = "TextBoxComment"
        Me.TextBoxComment.Size = New System.Drawing.Size(389, 23)
        Me.TextBoxComment.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(171, 353)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 15)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Bemerkung:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(122, 333)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 15)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Rechnung markieren:"
        '
        'CheckBoxMarkInvoice
        '
        Me.CheckBoxMarkInvoice.AutoSize = True
        Me.CheckBoxMarkInvoice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxMarkInvoice.Location = New System.Drawing.Point(276, 334)
        Me.CheckBoxMarkInvoice.Name = "CheckBoxMarkInvoice"
        Me.CheckBoxMarkInvoice.Size = New System.Drawing.Size(12, 11)
        Me.CheckBoxMarkInvoice.TabIndex = 16
        Me.CheckBoxMarkInvoice.UseVisualStyleBackColor = True
        '
        'ComboBoxDatev_L_L_Codes
        '
        Me.ComboBoxDatev_L_L_Codes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxDatev_L_L_Codes.FormattingEnabled = True
        Me.ComboBoxDatev_L_L_Codes.Location = New System.Drawing.Point(276, 275)
        Me.ComboBoxDatev_L_L_Codes.Name = "ComboBoxDatev_L_L_Codes"
        Me.ComboBoxDatev_L_L_Codes.Size = New System.Drawing.Size(389, 23)
        Me.ComboBoxDatev_L_L_Codes.TabIndex = 13
        '
        'TextBoxBookingText
        '
        Me.TextBoxBookingText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxBookingText.Location = New System.Drawing.Point(276, 217)
        Me.TextBoxBookingText.Name = "TextBoxBookingText"
        Me.TextBoxBookingText.Size = New System.Drawing.Size(301, 23)
        Me.TextBoxBookingText.TabIndex = 11
        '
        'LabelBookingText
        '
        Me.LabelBookingText.AutoSize = True
        Me.LabelBookingText.Location = New System.Drawing.Point(28, 219)
        Me.LabelBookingText.Name = "LabelBookingText"
        Me.LabelBookingText.Size = New System.Drawing.Size(215, 15)
        Me.LabelBookingText.TabIndex = 24
        Me.LabelBookingText.Text = "Für BU-Satz verwendeter Buchungstext:"
        '
        'TextBoxUsedCostCenter
        '
        Me.TextBoxUsedCostCenter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxUsedCostCenter.Location = New System.Drawing.Point(276, 159)
        Me.TextBoxUsedCostCenter.Name = "TextBoxUsedCostCenter"
        Me.TextBoxUsedCostCenter.Size = New System.Drawing.Size(83, 23)
        Me.TextBoxUsedCostCenter.TabIndex = 7
        Me.TextBoxUsedCostCenter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelUsedCostCenter
        '
        Me.LabelUsedCostCenter.AutoSize = True
        Me.LabelUsedCostCenter.Location = New System.Drawing.Point(84, 161)
        Me.LabelUsedCostCenter.Name = "LabelUsedCostCenter"
        Me.LabelUsedCostCenter.Size = New System.Drawing.Size(157, 15)
        Me.LabelUsedCostCenter.TabIndex = 22
        Me.LabelUsedCostCenter.Text = "Für BU-Satz verwendete KST:"
        '
        'LabelDatevLL
        '
        Me.LabelDatevLL.AutoSize = True
        Me.LabelDatevLL.Location = New System.Drawing.Point(155, 278)
        Me.LabelDatevLL.Name = "LabelDatevLL"
        Me.LabelDatevLL.Size = New System.Drawing.Size(87, 15)
        Me.LabelDatevLL.TabIndex = 26
        Me.LabelDatevLL.Text = "13b-Kennziffer:"
        '
        'TextBoxBookingKey
        '
        Me.TextBoxBookingKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxBookingKey.Location = New System.Drawing.Point(276, 130)
        Me.TextBoxBookingKey.Name = "TextBoxBookingKey"
        Me.TextBoxBookingKey.Size = New System.Drawing.Size(42, 23)
        Me.TextBoxBookingKey.TabIndex = 6
        Me.TextBoxBookingKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxContraAccount
        '
        Me.TextBoxContraAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxContraAccount.Location = New System.Drawing.Point(276, 101)
        Me.TextBoxContraAccount.Name = "TextBoxContraAccount"
        Me.TextBoxContraAccount.Size = New System.Drawing.Size(83, 23)
        Me.TextBoxContraAccount.TabIndex = 5
        Me.TextBoxContraAccount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelBookingKey
        '
        Me.LabelBookingKey.AutoSize = True
        Me.LabelBookingKey.Location = New System.Drawing.Point(216, 132)
        Me.LabelBookingKey.Name = "LabelBookingKey"
        Me.LabelBookingKey.Size = New System.Drawing.Size(25, 15)
        Me.LabelBookingKey.TabIndex = 21
        Me.LabelBookingKey.Text = "BU:"
        '
        'LabelAccount
        '
        Me.LabelAccount.AutoSize = True
        Me.LabelAccount.Location = New System.Drawing.Point(166, 103)
        Me.LabelAccount.Name = "LabelAccount"
        Me.LabelAccount.Size = New System.Drawing.Size(75, 15)
        Me.LabelAccount.TabIndex = 20
        Me.LabelAccount.Text = "Gegenkonto:"
        '
        'ComboBoxYear
        '
        Me.ComboBoxYear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxYear.FormattingEnabled = True
        Me.ComboBoxYear.Location = New System.Drawing.Point(448, 72)
        Me.ComboBoxYear.Name = "ComboBoxYear"
        Me.ComboBoxYear.Size = New System.Drawing.Size(92, 23)
        Me.ComboBoxYear.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(411, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Jahr:"
        '
        'ComboBoxMonth
        '
        Me.ComboBoxMonth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxMonth.FormattingEnabled = True
        Me.ComboBoxMonth.Location = New System.Drawing.Point(324, 72)
        Me.ComboBoxMonth.Name = "ComboBoxMonth"
        Me.ComboBoxMonth.Size = New System.Drawing.Size(59, 23)
        Me.ComboBoxMonth.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(273, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Monat:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(155, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 15)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Gültig ab / seit:"
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxDescription.Location = New System.Drawing.Point(276, 43)
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.Size = New System.Drawing.Size(301, 23)
        Me.TextBoxDescription.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(164, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 15)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Bezeichnung:"
        '
        'DataGridViewSubRules
        '
        Me.DataGridViewSubRules.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridViewSubRules.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridViewSubRules.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridViewSubRules.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewSubRules.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewSubRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewSubRules.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewSubRules.Name = "DataGridViewSubRules"
        Me.DataGridViewSubRules.OpenCombosOnCellMouseClick = True
        Me.DataGridViewSubRules.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewSubRules.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridViewSubRules.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewSubRules.Size = New System.Drawing.Size(791, 194)
        Me.DataGridViewSubRules.TabIndex = 2
        '
        'ToolStripSubRules
        '
        Me.ToolStripSubRules.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripSubRules.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelSubRules, Me.ToolStripSeparator1, Me.ToolStripButtonCreateSubRule, Me.ToolStripButtonEditSubRule, Me.ToolStripButtonDeleteSubRule})
        Me.ToolStripSubRules.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripSubRules.Name = "ToolStripSubRules"
        Me.ToolStripSubRules.Size = New System.Drawing.Size(791, 39)
        Me.ToolStripSubRules.TabIndex = 1
        Me.ToolStripSubRules.Text = "ToolStrip1"
        '
        'ToolStripLabelSubRules
        '
        Me.ToolStripLabelSubRules.Name = "ToolStripLabelSubRules"
        Me.ToolStripLabelSubRules.Size = New System.Drawing.Size(57, 36)
        Me.ToolStripLabelSubRules.Text = "Teilregeln"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonCreateSubRule
        '
        Me.ToolStripButtonCreateSubRule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCreateSubRule.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonCreateSubRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCreateSubRule.Name = "ToolStripButtonCreateSubRule"
        Me.ToolStripButtonCreateSubRule.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonCreateSubRule.ToolTipText = "Neue Teilregel anlegen"
        '
        'ToolStripButtonEditSubRule
        '
        Me.ToolStripButtonEditSubRule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonEditSubRule.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonEditSubRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonEditSubRule.Name = "ToolStripButtonEditSubRule"
        Me.ToolStripButtonEditSubRule.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonEditSubRule.Text = "ToolStripButton2"
        Me.ToolStripButtonEditSubRule.ToolTipText = "Teilregel bearbeiten"
        '
        'ToolStripButtonDeleteSubRule
        '
        Me.ToolStripButtonDeleteSubRule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDeleteSubRule.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonDeleteSubRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDeleteSubRule.Name = "ToolStripButtonDeleteSubRule"
        Me.ToolStripButtonDeleteSubRule.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonDeleteSubRule.Text = "ToolStripButton3"
        Me.ToolStripButtonDeleteSubRule.ToolTipText = "Teilregel löschen"
        '
        'dlgMandateBookingRule
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(791, 918)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgMandateBookingRule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "dlgMandateBookingRule"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridViewSubRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripSubRules.ResumeLayout(False)
        Me.ToolStripSubRules.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TextBoxBookingKey As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxContraAccount As System.Windows.Forms.TextBox
    Friend WithEvents LabelBookingKey As System.Windows.Forms.Label
    Friend WithEvents LabelAccount As System.Windows.Forms.Label
    Friend WithEvents ComboBoxYear As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSubRules As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabelSubRules As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonCreateSubRule As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonEditSubRule As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonDeleteSubRule As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridViewSubRules As ixnoviaUniversal.DataGridview
    Friend WithEvents ComboBoxEuInfo As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSkipCostUnitInfo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSkipCostCenterInfo As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxCostUnit As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxComment As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxMarkInvoice As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxDatev_L_L_Codes As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxBookingText As System.Windows.Forms.TextBox
    Friend WithEvents LabelBookingText As System.Windows.Forms.Label
    Friend WithEvents TextBoxUsedCostCenter As System.Windows.Forms.TextBox
    Friend WithEvents LabelUsedCostCenter As System.Windows.Forms.Label
    Friend WithEvents LabelDatevLL As System.Windows.Forms.Label
    Friend WithEvents LabelIsActive As System.Windows.Forms.Label
    Friend WithEvents CheckBoxIsActive As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxWholeRule As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAccount As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
