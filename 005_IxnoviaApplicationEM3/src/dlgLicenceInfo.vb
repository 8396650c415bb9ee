''' <summary>
''' Shows the customer number and name of the Licencer passed to the constructor, and lets the user
''' load a new licence from a .LIC file or enter a temporary bridging code. Both toolbar handlers
''' work through the _licencer field. The file handler refreshes the two labels after a valid
''' licence. The bridging handler only reports the time until which licensing is bypassed.
''' KeyPreview lets the form see Escape before focused controls, so Escape closes it like OK.
''' </summary>
Public Class dlgLicenceInfo
    Private _licencer As Licencer = Nothing

    Friend Sub New(licenser As Licencer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.ToolStripButtonReadLicenceFile.Image = GUI.Resources.Images32.LicenseFile
        Me.ToolStripButtonGetLicenceBridgingCode.Image = GUI.Resources.Images32.Period

        ' Add any initialization after the InitializeComponent() call.
        Me.KeyPreview = True
        Me.CenterToScreen()

        _licencer = licenser

        Me.ToolStrip1.Renderer = FormsStandards.CreateToolStripRenderer()
        Me.KeyPreview = True

        ' The labels are cleared first, so if a read throws, the swallowed exception leaves blanks
        ' instead of designer text. If only CustomerName throws, the number still shows.
        LabelCustomerNameInfo.Text = ""
        LabelCustomerNoInfo.Text = ""

        Try
            LabelCustomerNoInfo.Text = _licencer.CustomerNo.ToString()
            LabelCustomerNameInfo.Text = _licencer.CustomerName
        Catch ex As Exception

        End Try

    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    Private Sub DlgLicenceInfo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub ToolStripButtonReadLicenceFile_Click(sender As Object, e As EventArgs) Handles ToolStripButtonReadLicenceFile.Click

        Dim fd As New OpenFileDialog
        fd.Multiselect = False
        fd.CheckFileExists = True
        fd.Filter = "Lizenzdatei | *.LIC"

        Dim dr As DialogResult = fd.ShowDialog()

        If dr = DialogResult.OK Then
            Dim ende As Boolean = False

            ' The loop ends only on a valid licence or when the user declines to retry. A Yes
            ' answer calls GetNewLicence again with the same fd.FileName.
            Do While ende = False

                Dim getResult As GetLicenceResult = _licencer.GetNewLicence(fd.FileName)
                If getResult.LicenceIsValid = True Then

                    Messenger.Message(2176).Show(_licencer.CustomerNo.ToString, _licencer.CustomerName)

                    ende = True
                    LabelCustomerNoInfo.Text = _licencer.CustomerNo.ToString
                    LabelCustomerNameInfo.Text = _licencer.CustomerName

                Else
                    'Wenn es keine gültige Lizenzdatei ist, nachfragen, ob es nochmal probiert werden soll.

                    If Messenger.Message(2100).Show(getResult.MessageToShow) = MsgBoxResult.Yes Then

                    Else

                        ende = True

                    End If

                End If
            Loop

        End If

    End Sub

    Private Sub ToolStripButtonGetLicenceBridgingCode_Click(sender As Object, e As EventArgs) Handles ToolStripButtonGetLicenceBridgingCode.Click

        Dim LicenceBridgingCodeAsString As String = ""

        LicenceBridgingCodeAsString = InputBox("Überbrückungscode eingeben", "Temporäre Lizenzüberbrückung")

        ' InputBox returns an empty string both on Cancel and on OK with no text, so neither case
        ' touches the licencer.
        If LicenceBridgingCodeAsString = "" Then
            Return
        End If

        Try

            ' Any exception from setting the code, reading the bypass time or showing the message
            ' lands in the Catch below.
            _licencer.LicenceBridgingCode = LicenceBridgingCodeAsString

            Dim dateStampUntilLicenceIsBridged As String = Format(_licencer.ByPassLicencingUntilDateTime, "dd.MM.yyyy") & ", " & Format(_licencer.ByPassLicencingUntilDateTime, "HH:mm") & " Uhr."

            Messenger.Message(2200).Show(dateStampUntilLicenceIsBridged)

        Catch ex As Exception

            ' The two TypeOf checks are independent. knownException records whether either one
            ' matched, so only unrecognised exceptions show their raw message.
            Dim knownException As Boolean = False

            'If a known exceptions occurs, these informations are sufficiant
            If TypeOf ex Is LicenceBridgingCodeIsInvalidException Then
                knownException = True
                Messenger.Message(2201).Show()
            End If

            If TypeOf ex Is LicenceBridgingCodeTimeExceededException Then
                knownException = True
                Messenger.Message(2202).Show()
            End If

            '...otherweise inform user about unkown issue.
            If knownException = False Then
                Messenger.Message(2203).Show(ex.Message)
            End If

        End Try


    End Sub


End Class
