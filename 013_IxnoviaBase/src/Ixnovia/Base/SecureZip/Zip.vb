Namespace Ixnovia.Base.SecureZip
''' <summary>
''' Unpacks ZIP archives.
''' </summary>
Public Class Zip

    ''' <summary>
    ''' Unpacks every entry of the archive below the target folder (created if missing), keeping the
    ''' archive's folders and overwriting files that are there. Archives with a password are not
    ''' supported: a password other than Nothing or "" throws.
    ''' </summary>
    Public Shared Sub Unzip(zipFileName As String, targetDirectory As String, password As String)
        If Not String.IsNullOrEmpty(password) Then
            Throw New NotSupportedException("Verschlüsselte ZIP-Archive werden nicht unterstützt: " & zipFileName)
        End If
        Dim root = Path.GetFullPath(targetDirectory)
        Directory.CreateDirectory(root)
        Using archive = ZipFile.OpenRead(zipFileName)
            For Each entry In archive.Entries
                Dim target = Path.GetFullPath(Path.Combine(root, entry.FullName.Replace("\"c, "/"c)))
                If entry.FullName.EndsWith("/") OrElse entry.FullName.EndsWith("\") Then
                    Directory.CreateDirectory(target)
                Else
                    Directory.CreateDirectory(Path.GetDirectoryName(target))
                    entry.ExtractToFile(target, True)
                End If
            Next
        End Using
    End Sub

End Class
End Namespace
