<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgCreditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgCreditor))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxCreditorName = New System.Windows.Forms.TextBox()
        Me.TextBoxCreditorNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxVatID = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxDebitorNo = New System.Windows.Forms.TextBox()
        Me.TextBoxStoreNo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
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
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(441, 225)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 33)
        Me.TableLayoutPanel1.TabIndex = 6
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
        Me.Cancel_Button.TabIndex = 6
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(78, 27)
        Me.OK_Button.TabIndex = 5
        Me.OK_Button.Text = "OK"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(72, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Kreditorname:"
        '
        'TextBoxCreditorName
        '
        Me.TextBoxCreditorName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCreditorName.Location = New System.Drawing.Point(173, 29)
        Me.TextBoxCreditorName.Name = "TextBoxCreditorName"
        Me.TextBoxCreditorName.Size = New System.Drawing.Size(260, 23)
        Me.TextBoxCreditorName.TabIndex = 0
        '
        'TextBoxCreditorNo
        '
        Me.TextBoxCreditorNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCreditorNo.Location = New System.Drawing.Point(173, 58)
        Me.TextBoxCreditorNo.Name = "TextBoxCreditorNo"
        Me.TextBoxCreditorNo.Size = New System.Drawing.Size(80, 23)
        Me.TextBoxCreditorNo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(56, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 15)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Kreditornummer:"
        '
        'TextBoxVatID
        '
        Me.TextBoxVatID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxVatID.Location = New System.Drawing.Point(173, 87)
        Me.TextBoxVatID.Name = "TextBoxVatID"
        Me.TextBoxVatID.Size = New System.Drawing.Size(260, 23)
        Me.TextBoxVatID.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(110, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "USt-ID:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(59, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 15)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Debitornummer:"
        '
        'TextBoxDebitorNo
        '
        Me.TextBoxDebitorNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxDebitorNo.Location = New System.Drawing.Point(173, 116)
        Me.TextBoxDebitorNo.Name = "TextBoxDebitorNo"
        Me.TextBoxDebitorNo.Size = New System.Drawing.Size(80, 23)
        Me.TextBoxDebitorNo.TabIndex = 3
        '
        'TextBoxStoreNo
        '
        Me.TextBoxStoreNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxStoreNo.Location = New System.Drawing.Point(173, 145)
        Me.TextBoxStoreNo.Name = "TextBoxStoreNo"
        Me.TextBoxStoreNo.Size = New System.Drawing.Size(80, 23)
        Me.TextBoxStoreNo.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(59, 147)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 15)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Filialnummer:"
        '
        'dlgCreditor
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(623, 270)
        Me.Controls.Add(Me.TextBoxStoreNo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBoxDebitorNo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxVatID)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBoxCreditorNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxCreditorName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgCreditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "dlgCreditor"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBoxCreditorName As TextBox
    Friend WithEvents TextBoxCreditorNo As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBoxVatID As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBoxDebitorNo As TextBox
    Friend WithEvents TextBoxStoreNo As TextBox
    Friend WithEvents Label4 As Label
End Class
