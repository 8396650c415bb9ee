' Files an imported invoice file into the archive and stamps the matching invoice rows with where
' it went. ArchiveImport registers the file in a monthly import archive under Imports. It writes
' one metadata record per invoice found, closes the folder with the invoice date range, and then
' sets ArchivePath on each row. ArchiveVouchers copies or unzips the file into a new folder under
' Vouchers, grouped by the latest invoice date, and sets VoucherPath. Both methods look invoices
' up by ID in tabZUSA and skip any ID that has no row.
Imports EM3.V2.Base
Imports System.IO
Imports Ixnovia.Framework.Archive
Imports System.IO.Compression

Public Class ImportArchive

    ''' <summary>
    ''' archive import file
    ''' </summary>
    Public Shared Sub ArchiveImport(archiveRootPath As String, filePathToArchive As String, archiveDate As Date, mandate As String, invoiceIds As List(Of Integer), invoiceData As InvoiceDataSet)
        ' prepare import archive
        Dim yearMonth As String = archiveDate.ToString("yyyy-MM")
        ' For an archive date in March 2024 this gives <root>\Imports\2024-03; CreateDirectory
        ' also creates any missing parent folders.
        Dim importArchivePath As String = Path.Combine(archiveRootPath, "Imports", yearMonth)
        If Not Directory.Exists(importArchivePath) Then
            Directory.CreateDirectory(importArchivePath)
        End If

        Dim importArchive As IImportArchive(Of InvoiceArchiveMetadata) = New FileSystemImportArchive(Of InvoiceArchiveMetadata)(importArchivePath, mandate)
        Dim archiveFolder As String = importArchive.ArchiveFolder(filePathToArchive)

        ' collect invoice dates for archive
        Dim invoiceDates As List(Of Date) = New List(Of Date)

        ' add metadata for each invoice
        For Each id In invoiceIds
            Dim invoice = invoiceData.tabZUSA.FindByInvoiceID(id)
            If invoice IsNot Nothing Then
                ' Metadata is added only for IDs that resolve to a row, and only those rows' dates
                ' feed the range passed to CloseElement.
                importArchive.AddVoucherMetadata(archiveFolder, New InvoiceArchiveMetadata() With {.Id = invoice.InvoiceID.ToString(),
                                                                                                   .No = invoice.InvoiceNo,
                                                                                                   .InvoiceDate = invoice.InvoiceDate,
                                                                                                   .ImportDate = invoice.ImportDate,
                                                                                                   .CreditorName = invoice.CreditorName,
                                                                                                   .TotalAmount = invoice.TotalInvoiceAmount})
                invoiceDates.Add(invoice.InvoiceDate)
            End If
        Next

        ' CloseElement runs once, after all metadata for this folder has been added. When no ID
        ' was found, DefaultIfEmpty supplies a default Date, so Min and Max both return that
        ' default instead of throwing on an empty sequence.
        importArchive.CloseElement(archiveFolder, invoiceIds.Count, invoiceDates.DefaultIfEmpty().Min(), invoiceDates.DefaultIfEmpty().Max(), False, "")

        ' Produce the archive path information
        Dim archivePath As String = yearMonth & ":" & archiveFolder

        ' Invoices are marked with the path to voucher
        For Each id In invoiceIds
            Dim invoice = invoiceData.tabZUSA.FindByInvoiceID(id)
            If invoice IsNot Nothing Then
                ' ArchivePath is stored as "yyyy-MM:folder", for example "2024-03:" followed by
                ' the folder name. The part before the colon names the month folder under Imports.
                ' AcceptChanges leaves the row unchanged.
                invoice.ArchivePath = archivePath
                invoice.AcceptChanges()
            End If
        Next

    End Sub

    Public Shared Sub ArchiveVouchers(rootArchive As String, fileName As String, invoiceIDs As List(Of Integer), invoiceData As InvoiceDataSet)
        Dim valueChanged As DateTime = DateTime.MinValue
        Dim ArchivePath As String = System.IO.Path.Combine(rootArchive, "Vouchers")

        ' Determine the latest date of all invoices as critical for the lower structure device
        Dim allInvoiceDates As New List(Of DateTime)
        For Each InvoiceID In invoiceIDs
            Dim foundInvoice = invoiceData.tabZUSA.FindByInvoiceID(InvoiceID)
            If foundInvoice IsNot Nothing Then
                allInvoiceDates.Add(foundInvoice.InvoiceDate)
            End If
        Next

        allInvoiceDates.Sort()
        ' Sorting ascending makes Last the latest date. With no found invoices the MinValue
        ' sentinel is kept, which selects the Unbekannt folder below.
        Dim lastDate As Date = If(allInvoiceDates.Count > 0, allInvoiceDates.Last, valueChanged)

        ' get path of the year/month
        Dim loweredArchivePath As String = ""
        If lastDate = valueChanged Then
            loweredArchivePath = "Unbekannt"
        Else
            ' The month is not zero-padded, so March 2024 becomes 2024\3.
            loweredArchivePath = System.IO.Path.Combine(lastDate.Year.ToString(), lastDate.Month.ToString())
        End If

        ' get path of the file folder
        Dim archivingSubFolder As String = ""
        ' The file name length counts twice because the name can appear in both the folder name
        ' and the copied file's name. Example: a 100-character archive path, a 6-character date
        ' path and a 70-character file name give 100 + 6 + 140 = 246, which is over 240, so only a
        ' GUID is used.
        If Len(ArchivePath) + Len(loweredArchivePath) + 2 * Len(fileName) > 240 Then
            ' Only Guid to avoid a too deep directory structure (followed by an error later)
            archivingSubFolder = System.IO.Path.Combine(loweredArchivePath, Guid.NewGuid().ToString())
        Else
            ' get guid for the filename
            archivingSubFolder = System.IO.Path.Combine(loweredArchivePath, System.IO.Path.GetFileNameWithoutExtension(fileName) & "-" & Guid.NewGuid().ToString())
        End If

        ' compute the whole path for the current file
        Dim fileFolder As String = System.IO.Path.Combine(ArchivePath, archivingSubFolder)


        ' create a folder in archive
        If Directory.Exists(fileFolder) Then
            Universal.CleanDirectory(fileFolder)
        Else
            Directory.CreateDirectory(fileFolder)
        End If

        Dim extension As String = IO.Path.GetExtension(fileName).ToLower()

        If extension = ".zip" Then
            ' A zip file is unpacked into the folder; any other file is copied under its own name.
            ' File.Copy with no overwrite flag throws if that name already exists.
            ZipFile.ExtractToDirectory(fileName, fileFolder)
        Else
            File.Copy(fileName, Path.Combine(fileFolder, IO.Path.GetFileName(fileName)))
        End If

        ' Invoices are marked with the path to voucher
        For Each InvoiceID In invoiceIDs
            Dim foundInvoice = invoiceData.tabZUSA.FindByInvoiceID(InvoiceID)
            If foundInvoice IsNot Nothing Then
                ' VoucherPath holds only the part below Vouchers, that is the date path plus the
                ' folder, not the full path.
                foundInvoice.VoucherPath = archivingSubFolder
                foundInvoice.AcceptChanges()
            End If
        Next
    End Sub

End Class
