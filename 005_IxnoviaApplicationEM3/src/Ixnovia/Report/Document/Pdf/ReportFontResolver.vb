Imports System.IO
Imports PdfSharp.Fonts

Namespace Global.Ixnovia.Report.Document.Pdf

    ''' <summary>
    ''' Hands PDFsharp the TrueType files of the report font: DejaVu Sans from Debian's
    ''' fonts-dejavu-core (/usr/share/fonts/truetype/dejavu), or from the Windows fonts folder,
    ''' where Arial stands in when DejaVu is not installed. Every family name resolves to this
    ''' one font, regular or bold.
    ''' </summary>
    Friend Class ReportFontResolver
        Implements IFontResolver

        Private Const RegularFace As String = "Report-Regular"
        Private Const BoldFace As String = "Report-Bold"

        Private ReadOnly _fontData As New Dictionary(Of String, Byte())

        ''' <summary>Registers the resolver unless the program already has one.</summary>
        Friend Shared Sub Register()
            If GlobalFontSettings.FontResolver Is Nothing Then
                GlobalFontSettings.FontResolver = New ReportFontResolver()
            End If
        End Sub

        Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(If(isBold, BoldFace, RegularFace), False, isItalic)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            SyncLock _fontData
                If Not _fontData.ContainsKey(faceName) Then
                    Dim files = If(faceName = BoldFace,
                                   {"DejaVuSans-Bold.ttf", "arialbd.ttf"},
                                   {"DejaVuSans.ttf", "arial.ttf"})
                    Dim found = (From folder In FontFolders()
                                 From file In files
                                 Let candidate = Path.Combine(folder, file)
                                 Where IO.File.Exists(candidate)
                                 Select candidate).FirstOrDefault()
                    If found Is Nothing Then
                        Throw New FileNotFoundException($"Die Schrift {String.Join(" / ", files)} wurde nicht gefunden (gesucht in {String.Join(", ", FontFolders())}).")
                    End If
                    _fontData(faceName) = IO.File.ReadAllBytes(found)
                End If
                Return _fontData(faceName)
            End SyncLock
        End Function

        Private Shared Function FontFolders() As List(Of String)
            Dim folders As New List(Of String) From {"/usr/share/fonts/truetype/dejavu"}
            Dim windowsFonts = Environment.GetFolderPath(Environment.SpecialFolder.Fonts)
            If Not String.IsNullOrEmpty(windowsFonts) Then folders.Add(windowsFonts)
            Return folders.Where(Function(f) Directory.Exists(f)).ToList()
        End Function

    End Class

End Namespace
