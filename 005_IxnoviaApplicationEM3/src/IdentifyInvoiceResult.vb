''' <summary>
''' Invoice identification result: matching parser or a message text, plus the parsed PDF.
''' </summary>
Public Structure IdentifyInvoiceResult
    Dim IdentifiedParser As Global.EM3.V2.InvoiceFormats.IInvoiceParser
    Dim NotIdentifiedMessage As String
    Dim ParsedPDF As Ixnovia.Formats.PDF.Reader.PDF
End Structure
