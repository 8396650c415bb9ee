<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAddAndEditSubRule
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAddAndEditSubRule))
        Me.LabelSubRuleInformation = New System.Windows.Forms.Label()
        Me.TextBoxSubRuleName = New System.Windows.Forms.TextBox()
        Me.TextBoxFieldValue = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonPositionUp = New System.Windows.Forms.Button()
        Me.ButtonPositionDown = New System.Windows.Forms.Button()
        Me.TextBoxPosition = New System.Windows.Forms.TextBox()
        Me.LabelPosition = New System.Windows.Forms.Label()
        Me.ComboBoxClosingBrackets = New System.Windows.Forms.ComboBox()
        Me.LabelClosingBrackets = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBoxFieldOperator = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBoxOpenBrackets = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxForeRunnerOperator = New System.Windows.Forms.ComboBox()
        Me.LabelForeRunnerOperator = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelSubRuleInformation
        '
        Me.LabelSubRuleInformation.AutoSize = True
        Me.LabelSubRuleInformation.Location = New System.Drawing.Point(12, 9)
        Me.LabelSubRuleInformation.Name = "LabelSubRuleInformation"
        Me.LabelSubRuleInformation.Size = New System.Drawing.Size(98, 15)
        Me.LabelSubRuleInformation.TabIndex = 67
        Me.LabelSubRuleInformation.Text = "LabelInformation"
        '
        'TextBoxSubRuleName
        '
        Me.TextBoxSubRuleName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxSubRuleName.Location = New System.Drawing.Point(305, 45)
        Me.TextBoxSubRuleName.Name = "TextBoxSubRuleName"
        Me.TextBoxSubRuleName.Size = New System.Drawing.Size(276, 23)
        Me.TextBoxSubRuleName.TabIndex = 46
        '
        'TextBoxFieldValue
        '
        Me.TextBoxFieldValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxFieldValue.Location = New System.Drawing.Point(365, 261)
        Me.TextBoxFieldValue.Name = "TextBoxFieldValue"
        Me.TextBoxFieldValue.Size = New System.Drawing.Size(455, 23)
        Me.TextBoxFieldValue.TabIndex = 51
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(15, 209)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(319, 247)
        Me.Panel1.TabIndex = 49
        '
        'ButtonPositionUp
        '
        Me.ButtonPositionUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPositionUp.Image = Global.Ixnovia.Application.EM3.My.Resources.Resources._32x32
        Me.ButtonPositionUp.Location = New System.Drawing.Point(788, 43)
        Me.ButtonPositionUp.Name = "ButtonPositionUp"
        Me.ButtonPositionUp.Size = New System.Drawing.Size(32, 32)
        Me.ButtonPositionUp.TabIndex = 55
        Me.ButtonPositionUp.UseVisualStyleBackColor = True
        '
        'ButtonPositionDown
        '
        Me.ButtonPositionDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPositionDown.Image = Global.Ixnovia.Application.EM3.My.Resources.Resources._32x32
        Me.ButtonPositionDown.Location = New System.Drawing.Point(745, 43)
        Me.ButtonPositionDown.Name = "ButtonPositionDown"
        Me.ButtonPositionDown.Size = New System.Drawing.Size(32, 32)
        Me.ButtonPositionDown.TabIndex = 54
        Me.ButtonPositionDown.UseVisualStyleBackColor = True
        '
        'TextBoxPosition
        '
        Me.TextBoxPosition.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.TextBoxPosition.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxPosition.Location = New System.Drawing.Point(697, 49)
        Me.TextBoxPosition.Name = "TextBoxPosition"
        Me.TextBoxPosition.ReadOnly = True
        Me.TextBoxPosition.Size = New System.Drawing.Size(42, 23)
        Me.TextBoxPosition.TabIndex = 66
        Me.TextBoxPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelPosition
        '
        Me.LabelPosition.AutoSize = True
        Me.LabelPosition.Location = New System.Drawing.Point(638, 51)
        Me.LabelPosition.Name = "LabelPosition"
        Me.LabelPosition.Size = New System.Drawing.Size(53, 15)
        Me.LabelPosition.TabIndex = 65
        Me.LabelPosition.Text = "Position:"
        '
        'ComboBoxClosingBrackets
        '
        Me.ComboBoxClosingBrackets.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxClosingBrackets.FormattingEnabled = True
        Me.ComboBoxClosingBrackets.Location = New System.Drawing.Point(584, 129)
        Me.ComboBoxClosingBrackets.Name = "ComboBoxClosingBrackets"
        Me.ComboBoxClosingBrackets.Size = New System.Drawing.Size(89, 23)
        Me.ComboBoxClosingBrackets.TabIndex = 53
        '
        'LabelClosingBrackets
        '
        Me.LabelClosingBrackets.AutoSize = True
        Me.LabelClosingBrackets.Location = New System.Drawing.Point(447, 132)
        Me.LabelClosingBrackets.Name = "LabelClosingBrackets"
        Me.LabelClosingBrackets.Size = New System.Drawing.Size(131, 15)
        Me.LabelClosingBrackets.TabIndex = 64
        Me.LabelClosingBrackets.Text = "schließende Klammern:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(362, 243)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 15)
        Me.Label6.TabIndex = 63
        Me.Label6.Text = "Feldwert:"
        '
        'ComboBoxFieldOperator
        '
        Me.ComboBoxFieldOperator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxFieldOperator.FormattingEnabled = True
        Me.ComboBoxFieldOperator.Location = New System.Drawing.Point(365, 200)
        Me.ComboBoxFieldOperator.Name = "ComboBoxFieldOperator"
        Me.ComboBoxFieldOperator.Size = New System.Drawing.Size(178, 23)
        Me.ComboBoxFieldOperator.TabIndex = 50
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(362, 182)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 15)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "Operator:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 182)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 15)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "Bezugsfeld:"
        '
        'ComboBoxOpenBrackets
        '
        Me.ComboBoxOpenBrackets.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxOpenBrackets.FormattingEnabled = True
        Me.ComboBoxOpenBrackets.Location = New System.Drawing.Point(305, 129)
        Me.ComboBoxOpenBrackets.Name = "ComboBoxOpenBrackets"
        Me.ComboBoxOpenBrackets.Size = New System.Drawing.Size(89, 23)
        Me.ComboBoxOpenBrackets.TabIndex = 48
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(161, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 15)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "öffnende Klammern:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(199, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 15)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Bezeichnung:"
        '
        'ComboBoxForeRunnerOperator
        '
        Me.ComboBoxForeRunnerOperator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxForeRunnerOperator.FormattingEnabled = True
        Me.ComboBoxForeRunnerOperator.Location = New System.Drawing.Point(305, 86)
        Me.ComboBoxForeRunnerOperator.Name = "ComboBoxForeRunnerOperator"
        Me.ComboBoxForeRunnerOperator.Size = New System.Drawing.Size(89, 23)
        Me.ComboBoxForeRunnerOperator.TabIndex = 47
        '
        'LabelForeRunnerOperator
        '
        Me.LabelForeRunnerOperator.AutoSize = True
        Me.LabelForeRunnerOperator.Location = New System.Drawing.Point(71, 89)
        Me.LabelForeRunnerOperator.Name = "LabelForeRunnerOperator"
        Me.LabelForeRunnerOperator.Size = New System.Drawing.Size(203, 15)
        Me.LabelForeRunnerOperator.TabIndex = 59
        Me.LabelForeRunnerOperator.Text = "Verknüpfung zur vorherigen Teilregel:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.CausesValidation = False
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(662, 435)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 33)
        Me.TableLayoutPanel1.TabIndex = 45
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
        'dlgAddAndEditSubRule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 480)
        Me.Controls.Add(Me.LabelSubRuleInformation)
        Me.Controls.Add(Me.TextBoxSubRuleName)
        Me.Controls.Add(Me.TextBoxFieldValue)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ButtonPositionUp)
        Me.Controls.Add(Me.ButtonPositionDown)
        Me.Controls.Add(Me.TextBoxPosition)
        Me.Controls.Add(Me.LabelPosition)
        Me.Controls.Add(Me.ComboBoxClosingBrackets)
        Me.Controls.Add(Me.LabelClosingBrackets)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboBoxFieldOperator)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBoxOpenBrackets)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBoxForeRunnerOperator)
        Me.Controls.Add(Me.LabelForeRunnerOperator)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAddAndEditSubRule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "dlgSubRule"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelSubRuleInformation As Windows.Forms.Label
    Friend WithEvents TextBoxSubRuleName As Windows.Forms.TextBox
    Friend WithEvents TextBoxFieldValue As Windows.Forms.TextBox
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents ButtonPositionUp As Windows.Forms.Button
    Friend WithEvents ButtonPositionDown As Windows.Forms.Button
    Friend WithEvents TextBoxPosition As Windows.Forms.TextBox
    Friend WithEvents LabelPosition As Windows.Forms.Label
    Friend WithEvents ComboBoxClosingBrackets As Windows.Forms.ComboBox
    Friend WithEvents LabelClosingBrackets As Windows.Forms.Label
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents ComboBoxFieldOperator As Windows.Forms.ComboBox
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents ComboBoxOpenBrackets As Windows.Forms.ComboBox
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents ComboBoxForeRunnerOperator As Windows.Forms.ComboBox
    Friend WithEvents LabelForeRunnerOperator As Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As Windows.Forms.Button
    Friend WithEvents OK_Button As Windows.Forms.Button
End Class
