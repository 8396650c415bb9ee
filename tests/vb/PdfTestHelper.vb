Imports UglyToad.PdfPig.Content
Imports UglyToad.PdfPig.Core
Imports UglyToad.PdfPig.Fonts.Standard14Fonts
Imports UglyToad.PdfPig.Writer

''' <summary>Writes a made-up invoice as a PDF: words at (x, y) in PDF points, origin top left, y downwards,
''' as PdfConverter reports them. One call of Page(...) per page.</summary>
Public Class PdfTestHelper

    Public Structure TextLine
        Public X As Double
        Public Y As Double
        Public Text As String
        Public Sub New(x As Double, y As Double, text As String)
            Me.X = x : Me.Y = y : Me.Text = text
        End Sub
    End Structure

    Public Shared Function Line(x As Double, y As Double, text As String) As TextLine
        Return New TextLine(x, y, text)
    End Function

    ''' <summary>The names of the sender, invoice and delivery address (Nothing where there is none) as the booking reads
    ''' the invoice back: InvoiceDatasetConverter.ReadInvoice, which refuses two addresses of one type for an invoice.</summary>
    Public Shared Function BookedAddresses(data As EM3.V2.Base.InvoiceDataSet) As String()
        Dim invoice = EM3.V2.Base.InvoiceDatasetConverter.ReadInvoice(data, data.tabZUSA(0).InvoiceID)
        Return {invoice.SenderAddress, invoice.InvoiceAddress, invoice.DeliveryAddress}.Select(Function(a) If(a Is Nothing, Nothing, a.Name.Trim())).ToArray()
    End Function

    ''' <summary>Writes the pages to a new PDF file in a temporary folder and returns its path.</summary>
    Public Shared Function WritePdf(fileName As String, ParamArray pages As TextLine()()) As String
        Return WritePdf(fileName, False, 0, 9, pages)
    End Function

    ''' <summary>As WritePdf, with the words in DejaVu Sans (Debian fonts-dejavu-core, embedded) where unicode is set, for
    ''' umlauts and "€", which Helvetica cannot write; pages pageWidth points wide (0: A4), words in fontSize points.</summary>
    Public Shared Function WritePdf(fileName As String, unicode As Boolean, pageWidth As Double, fontSize As Double, ParamArray pages As TextLine()()) As String
        Dim builder As New PdfDocumentBuilder()
        Dim font = If(unicode, builder.AddTrueTypeFont(IO.File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf")),
                      builder.AddStandard14Font(Standard14Font.Helvetica))
        For Each lines In pages
            Dim page = If(pageWidth > 0, builder.AddPage(pageWidth, 842), builder.AddPage(PageSize.A4))
            Dim height = page.PageSize.Height
            For Each l In lines
                page.AddText(l.Text, fontSize, New PdfPoint(l.X, height - l.Y), font)
            Next
        Next
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "em3-pdf-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim path = IO.Path.Combine(folder, fileName)
        IO.File.WriteAllBytes(path, builder.Build())
        Return path
    End Function

End Class
