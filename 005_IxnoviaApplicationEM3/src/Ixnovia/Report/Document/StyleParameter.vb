Namespace Global.Ixnovia.Report.Document

    ''' <summary>Page and font settings of a rendered TextDocument.</summary>
    Public Class StyleParameter

        ''' <summary>"P" portrait, "L" landscape (A4).</summary>
        Public Property Orientation As String = "P"

        ''' <summary>Height of the band with title and header at the top of each page.</summary>
        Public Property PageHeaderHeightCm As Double = 2.5

        ''' <summary>Font size of text and tables; the title is drawn larger.</summary>
        Public Property StandardFontSizePoint As Double = 10

    End Class

End Namespace
