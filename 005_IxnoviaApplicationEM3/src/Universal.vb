Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The program's common helpers: its own encryption of stored passwords and files, time stamps for
''' file names, its colours, folder cleaning, voucher names, the text check, the bound column of a
''' control and the export of a grid for Excel.
''' </summary>
Friend Module Universal

    ''' <summary>How the voucher number of a new invoice format is cut: the left part is kept (as VoucherNoTrimMode.TrimEnd).</summary>
    Friend Enum VoucherNoTrimModes
        FiveLeft = VoucherNoTrimMode.TrimEnd
    End Enum

    Private Const CRYPTOPASSPHRASE As String = "EM3.V2-Ixnovia-Application-Universal"
    Private ReadOnly s_cryptoSalt As Byte() = Encoding.UTF8.GetBytes("EM3-Universal-Salt")

    ''' <summary>The program's message file, as Converter.Messenger.</summary>
    Friend ReadOnly Property Messenger As ixnoviaUniversal.Messenger
        Get
            Return Converter.Messenger
        End Get
    End Property

    ''' <summary>One message of the program's message file.</summary>
    Friend Function Message(id As Object) As ixnoviaUniversal.Messenger.MessageItem
        Return Converter.Messenger.Message(id)
    End Function

    ''' <summary>The message with this id, e.g. result.MessageID.Message.Text().</summary>
    <System.Runtime.CompilerServices.Extension()>
    Friend Function Message(id As Integer) As ixnoviaUniversal.Messenger.MessageItem
        Return Converter.Messenger.Message(id)
    End Function

    Friend ReadOnly Property IxnoviaColor As Color
        Get
            Return Ixnovia.GUI.Resources.Colors.IxnoviaRed
        End Get
    End Property

    Friend ReadOnly Property IxnoviaColorLight As Color
        Get
            Return Ixnovia.GUI.Resources.Colors.IxnoviaRedLightShining
        End Get
    End Property

    ''' <summary>Date and time for file names, e.g. 20260615_143005.</summary>
    Friend ReadOnly Property TimeStamp As String
        Get
            Return Format(Now, "yyyyMMdd_HHmmss")
        End Get
    End Property

    ''' <summary>Encrypts a text (AES, random IV in front); Decrypt gives it back.</summary>
    Friend Function Encrypt(plainText As String) As String
        Using aes As Aes = CreateAes()
            aes.GenerateIV()
            Using encryptor As ICryptoTransform = aes.CreateEncryptor()
                Dim plain As Byte() = Encoding.UTF8.GetBytes(If(plainText, ""))
                Dim cipher As Byte() = encryptor.TransformFinalBlock(plain, 0, plain.Length)
                Return Convert.ToBase64String(aes.IV.Concat(cipher).ToArray)
            End Using
        End Using
    End Function

    ''' <summary>Decrypts a text of Encrypt. A text that is not one throws CryptographicException or FormatException.</summary>
    Friend Function Decrypt(cipherText As String) As String
        Dim data As Byte() = Convert.FromBase64String(cipherText.Trim)
        Using aes As Aes = CreateAes()
            If data.Length <= aes.BlockSize \ 8 Then Throw New CryptographicException("Der Text ist nicht verschlüsselt.")
            aes.IV = data.Take(aes.BlockSize \ 8).ToArray
            Using decryptor As ICryptoTransform = aes.CreateDecryptor()
                Dim plain As Byte() = decryptor.TransformFinalBlock(data, aes.BlockSize \ 8, data.Length - aes.BlockSize \ 8)
                Return Encoding.UTF8.GetString(plain)
            End Using
        End Using
    End Function

    Private Function CreateAes() As Aes
        Dim aes As Aes = Aes.Create()
        Using keyDerivation As New Rfc2898DeriveBytes(CRYPTOPASSPHRASE, s_cryptoSalt, 1000)
            aes.Key = keyDerivation.GetBytes(32)
        End Using
        Return aes
    End Function

    ''' <summary>"Rechnung", "Gutschrift" or "Rechnungskorrektur" for a voucher type id.</summary>
    Friend Function GetVoucherNameByID(voucherTypeID As Integer) As String
        Select Case voucherTypeID
            Case 0 : Return "Rechnung"
            Case 1 : Return "Gutschrift"
            Case 2 : Return "Rechnungskorrektur"
            Case Else : Return "Beleg"
        End Select
    End Function

    ''' <summary>True when the text has at most maxLength characters (and is not empty unless allowed).</summary>
    Friend Function ValidateString(value As String, maxLength As Integer, emptyAllowed As Boolean) As Boolean
        If String.IsNullOrEmpty(value) Then Return emptyAllowed
        Return value.Length <= maxLength
    End Function

    ''' <summary>The data column a control is bound to (its first binding), else the control's name.</summary>
    Friend Function GetControlDataProperty(control As Control) As String
        If control.DataBindings.Count > 0 Then Return control.DataBindings(0).BindingMemberInfo.BindingField
        Return control.Name
    End Function

    ''' <summary>Deletes all files and sub folders of a folder; the folder itself stays.</summary>
    Friend Sub CleanDirectory(folder As String)
        If Not Directory.Exists(folder) Then Exit Sub
        For Each fileName As String In Directory.GetFiles(folder)
            File.SetAttributes(fileName, FileAttributes.Normal)
            File.Delete(fileName)
        Next
        For Each subFolder As String In Directory.GetDirectories(folder)
            Directory.Delete(subFolder, True)
        Next
    End Sub

    ''' <summary>
    ''' Writes the visible columns and rows of a grid as a CSV file for Excel (semicolon separated,
    ''' UTF-8) in the temporary folder and, when openFile is set, opens it with the program registered
    ''' for .csv. Returns the file name.
    ''' </summary>
    Friend Function DataGridViewToExcel(grid As DataGridView, openFile As Boolean) As String
        Dim columns As List(Of DataGridViewColumn) = grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
        Dim csv As New StringBuilder()
        csv.AppendLine(String.Join(";", columns.Select(Function(c) CsvField(c.HeaderText))))
        For Each row As DataGridViewRow In grid.Rows
            If row.IsNewRow OrElse Not row.Visible Then Continue For
            csv.AppendLine(String.Join(";", columns.Select(Function(c) CsvField(Convert.ToString(If(TypeOf c Is DataGridViewImageColumn, row.Cells(c.Index).Value, row.Cells(c.Index).FormattedValue))))))
        Next
        Dim fileName As String = Path.Combine(Path.GetTempPath(), "EM3_" & grid.Name & "_" & TimeStamp & ".csv")
        File.WriteAllText(fileName, csv.ToString, New UTF8Encoding(True))
        If openFile Then
            Try
                Process.Start(New ProcessStartInfo(fileName) With {.UseShellExecute = True})
            Catch ex As Exception
                Throw New ApplicationException("Die Datei " & fileName & " wurde geschrieben, kann aber nicht geöffnet werden: " & ex.Message, ex)
            End Try
        End If
        Return fileName
    End Function

    Private Function CsvField(value As String) As String
        If value Is Nothing Then Return ""
        If value.IndexOfAny({";"c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then Return """" & value.Replace("""", """""") & """"
        Return value
    End Function
End Module
