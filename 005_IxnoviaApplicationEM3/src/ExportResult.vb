' Collects the counts, booking sum, booking periods and file names of one export run, starting
' from zero, empty lists and the default date. ToString turns them into a German summary. Merge
' folds a second result into this one.
Imports System.Text

Public Class ExportResult
    Public Property Cancel As Boolean = False

    Public Property ExportedInvoiceIDs As List(Of Integer) = New List(Of Integer)

    Public Property ExportedInvoiceCount As Integer = 0

    Public Property PayableInvoiceCount As Integer = 0

    Public Property ExportedBookingSetCount As Integer = 0

    Public Property ExportedMergedBookingSetCount As Integer = 0

    Public Property PayableBookingSetCount As Integer = 0

    Public Property ExportedBookingSetSum As Decimal = 0.0D

    Public Property ExportedVoucherFileCount As Integer = 0

    Public Property ExportedFiles As List(Of String) = New List(Of String)

    ''' <summary>
    ''' The default Date stands for an unset period, and Merge relies on this.
    ''' </summary>
    Public Property FirstBookingPeriod As Date = Nothing
    Public Property LastBookingPeriod As Date = Nothing

    Public Property ExportedCreditorMasterDataFiles As Integer = 0

    Public Overrides Function ToString() As String
        Dim resultString As New StringBuilder
        ' The period line is always written, and with unset periods it shows 01.0001.
        resultString.AppendLine("Exportierter Zeitraum: " & Format(FirstBookingPeriod, "MM.yyyy") & " bis " & Format(LastBookingPeriod, "MM.yyyy"))

        ' The following lines appear only for non-zero values. The file line counts all
        ' ExportedFiles entries, including a zip added by the export.
        If ExportedInvoiceCount > 0 Then
            resultString.AppendLine("Anzahl exportierte Rechnungen: " & ExportedInvoiceCount.ToString)
        End If

        If PayableInvoiceCount > 0 Then
            resultString.AppendLine("Anzahl abgerechnete Rechnungen: " & PayableInvoiceCount.ToString)
        End If

        If ExportedBookingSetCount > 0 Then
            resultString.AppendLine("Anzahl exportierte Buchungen gesamt: " & ExportedBookingSetCount.ToString)
        End If

        If ExportedMergedBookingSetCount > 0 Then
            resultString.AppendLine("Anzahl exportierte Buchungen verdichtet: " & ExportedMergedBookingSetCount.ToString)
        End If

        If PayableBookingSetCount > 0 Then
            resultString.AppendLine("Anzahl abgerechnete Buchungen: " & PayableBookingSetCount.ToString)
        End If

        ' The test is <> rather than >, so a negative sum is shown too.
        If ExportedBookingSetSum <> 0 Then
            resultString.AppendLine("Summe exportierte Buchungen: " & ExportedBookingSetSum.ToString)
        End If

        If ExportedFiles.Count > 0 Then
            resultString.AppendLine("Anzahl exportierte Buchungsdateien: " & ExportedFiles.Count.ToString)
        End If

        If ExportedCreditorMasterDataFiles > 0 Then
            resultString.AppendLine("Anzahl exportierte Stammdatendateien: " & ExportedCreditorMasterDataFiles.ToString)
        End If
        Return resultString.ToString
    End Function

    ''' <summary>
    ''' Counts are not added: each scalar keeps its own value and takes the other's only while it is
    ''' zero. For example, 5 and 3 stay 5, while 0 and 3 give 3. File names are appended, and
    ''' invoice ids are taken over only when this list is empty.
    ''' </summary>
    Public Sub Merge(another As ExportResult)

        ' A default first period counts as unset and is replaced by a set one. Otherwise the other's period
        ' is taken only when it is earlier.
        If another.FirstBookingPeriod <> Nothing AndAlso (FirstBookingPeriod = Nothing OrElse FirstBookingPeriod > another.FirstBookingPeriod) Then
            FirstBookingPeriod = another.FirstBookingPeriod
        End If

        ' The default date is the smallest Date, so an unset last period is replaced by any set
        ' one without a special case.
        If LastBookingPeriod < another.LastBookingPeriod Then
            LastBookingPeriod = another.LastBookingPeriod
        End If

        If ExportedInvoiceCount = 0 Then
            ExportedInvoiceCount = another.ExportedInvoiceCount
        End If

        If PayableInvoiceCount = 0 Then
            PayableInvoiceCount = another.PayableInvoiceCount
        End If

        If ExportedBookingSetCount = 0 Then
            ExportedBookingSetCount = another.ExportedBookingSetCount
        End If

        If ExportedMergedBookingSetCount = 0 Then
            ExportedMergedBookingSetCount = another.ExportedMergedBookingSetCount
        End If

        If PayableBookingSetCount = 0 Then
            PayableBookingSetCount = another.PayableBookingSetCount
        End If

        If ExportedBookingSetSum = 0 Then
            ExportedBookingSetSum = another.ExportedBookingSetSum
        End If

        If ExportedBookingSetCount = 0 Then
            ExportedBookingSetCount = another.ExportedBookingSetCount
        End If

        If ExportedFiles Is Nothing Then
            ' Assigning the other's list shares it, so later additions through either result show
            ' in both.
            ExportedFiles = another.ExportedFiles
        Else
            ' The lists are joined without comparison, so duplicate names are kept.
            ExportedFiles.AddRange(another.ExportedFiles)
        End If

        If ExportedInvoiceIDs Is Nothing OrElse ExportedInvoiceIDs.Count = 0 Then
            ExportedInvoiceIDs = another.ExportedInvoiceIDs
        End If

        If ExportedCreditorMasterDataFiles = 0 Then
            ExportedCreditorMasterDataFiles = another.ExportedCreditorMasterDataFiles
        End If
    End Sub

End Class
