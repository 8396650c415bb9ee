' Keeps one Ixnovia PDF reader, created in the constructor and reused by every ReadPDF call, to
' load a file and judge whether it holds readable text. ReadPDF hands the file to that reader and
' then runs PdfIsReadable on the result. The loaded document is returned even when the check
' fails, so callers must look at IsReadable.
Imports Ixnovia.Formats.PDF

Namespace EM3.V2.Base
Public Class PdfReader
    Public Structure ReadPDFResult
        Public CurrentPDF As Ixnovia.Formats.PDF.Reader.PDF
        Public IsReadable As Boolean
    End Structure

    Private _pdfReader As Ixnovia.Formats.PDF.Reader.PDFReader = Nothing

    Sub New()
        _pdfReader = New Ixnovia.Formats.PDF.Reader.PDFReader
    End Sub

    ''' <summary>
    ''' liest ein konkretes Dokument aus und gibt das Dokument zusammen mit
    ''' der Angabe zurück, ob es lesbar ist
    ''' </summary>
    Public Function ReadPDF(fileName As String) As ReadPDFResult
        Dim myResult As New ReadPDFResult

        myResult.CurrentPDF = Nothing
        myResult.IsReadable = False

        Dim myPDF As Ixnovia.Formats.PDF.Reader.PDF = Nothing
        Dim myReadable As Boolean = False

        myPDF = _pdfReader.AddPDF(fileName, "")
        If PdfIsReadable(myPDF) Then
            myReadable = True
        End If

        myResult.CurrentPDF = myPDF
        myResult.IsReadable = myReadable

        Return myResult
    End Function

    ''' <summary>
    ''' The checks run in order, and each later one is guarded by myReadable, so Pages(0) and
    ''' Lines(0) are read only after the counts before them were found non-zero. For example, a
    ''' one-page file whose first page has no lines fails the second check and returns False without
    ''' touching Lines(0).
    ''' </summary>
    Private Function PdfIsReadable(currentPDF As Ixnovia.Formats.PDF.Reader.PDF) As Boolean
        Dim myResult As Boolean = True

        Dim myReadable As Boolean = True
        'Seitenanzahl?
        If currentPDF.Pages.Count = 0 Then
            myReadable = False
            myResult = False
        End If
        'Elemente?, erster Item-Teil leer 
        If myReadable AndAlso currentPDF.Pages(0).Lines.Count = 0 Then
            myReadable = False
            myResult = False
        End If
        If myReadable AndAlso currentPDF.Pages(0).Lines(0).Items.Count = 0 Then
            myReadable = False
            myResult = False
        End If


        Return myResult
    End Function

End Class
End Namespace
