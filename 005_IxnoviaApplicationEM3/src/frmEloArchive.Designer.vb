<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEloArchive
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEloArchive))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ButtonSelectExportPath = New System.Windows.Forms.Button()
        Me.TextBoxExportPath = New System.Windows.Forms.TextBox()
        Me.TextBoxEloFolder = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonSelectExportPath, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxExportPath, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxEloFolder, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'ButtonSelectExportPath
        '
        Me.ButtonSelectExportPath.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.ButtonSelectExportPath, "ButtonSelectExportPath")
        Me.ButtonSelectExportPath.Image = My.Resources.Resources._32x32
        Me.ButtonSelectExportPath.Name = "ButtonSelectExportPath"
        Me.ButtonSelectExportPath.UseVisualStyleBackColor = True
        '
        'TextBoxExportPath
        '
        Me.TextBoxExportPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.TextBoxExportPath, "TextBoxExportPath")
        Me.TextBoxExportPath.Name = "TextBoxExportPath"
        '
        'TextBoxEloFolder
        '
        Me.TextBoxEloFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.TextBoxEloFolder, "TextBoxEloFolder")
        Me.TextBoxEloFolder.Name = "TextBoxEloFolder"
        '
        'frmEloArchive
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmEloArchive"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ButtonSelectExportPath As Button
    Friend WithEvents TextBoxExportPath As TextBox
    Friend WithEvents TextBoxEloFolder As TextBox
End Class
