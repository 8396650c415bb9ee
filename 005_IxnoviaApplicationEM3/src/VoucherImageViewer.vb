' Resolves the file on disk to show for an invoice's voucher. It needs exactly one voucher file
' entry of type 1 (the page file) and exactly one of type 0 (the original) for the invoice, plus
' that invoice's ZUSA row. The folder is built from the archive base, a "Vouchers" subfolder and
' the row's voucher path. The file names of the two entries and the original's extension then
' decide which path is returned.
Imports System.IO

Imports EM3.V2.Base.InvoiceDataSet

Public Class VoucherImageViewer

  Public Shared Function GetVoucherPath(ByVal archiveBase As String, ByVal invoiceID As Integer, ByVal invoiceData As Global.EM3.V2.Base.InvoiceDataSet) As String
    Dim voucherPagesPath As String = "", ocrFilePath As String = ""
    Dim currentZUSARow As tabZUSARow
    Dim voucherPagesFiles As List(Of tabVoucherFilesRow), ocrFiles As List(Of tabVoucherFilesRow)
    Dim returnValue As String = ""

    voucherPagesFiles = (From currentRow As tabVoucherFilesRow In invoiceData.tabVoucherFiles Where currentRow.IsValidRow AndAlso currentRow.InvoiceID = invoiceID AndAlso currentRow.VoucherFileType = 1).ToList
    ' A count other than one covers both no entry and several entries for the invoice.
    If voucherPagesFiles Is Nothing = True OrElse voucherPagesFiles.Count <> 1 Then
      Throw New ApplicationException("Für die Rechnung wurde kein Belegbild zum Anzeigen gefunden.")
    End If
    ocrFiles = (From currentRow As tabVoucherFilesRow In invoiceData.tabVoucherFiles Where currentRow.IsValidRow AndAlso currentRow.InvoiceID = invoiceID AndAlso currentRow.VoucherFileType = 0).ToList
    If ocrFiles Is Nothing = True OrElse ocrFiles.Count <> 1 Then
      Throw New ApplicationException("Die Originaldatei zur Rechnung wurde nicht gefunden.")
    End If
    currentZUSARow = invoiceData.tabZUSA.FindByInvoiceID(invoiceID)
    If currentZUSARow Is Nothing Then
      Throw New ApplicationException("Die Zeile der Rechnung zur ID " & invoiceID.ToString & " konnte nicht gefunden werden.")
    Else
      voucherPagesPath = Path.Combine(archiveBase, "Vouchers", currentZUSARow.VoucherPath)
      Dim invoiceNo = currentZUSARow.InvoiceNo
      ' When both entries name the same file, that file is shown directly; if it is missing, the
      ' result stays empty instead of raising an error.
      If ocrFiles(0).VoucherFileName = voucherPagesFiles(0).VoucherFileName Then
        ocrFilePath = Path.Combine(voucherPagesPath, ocrFiles(0).VoucherFileName)
        If File.Exists(ocrFilePath) Then returnValue = ocrFilePath
      Else
        Select Case Path.GetExtension(Path.Combine(voucherPagesPath, ocrFiles(0).VoucherFileName)).ToLower
          Case ".zip"
            If File.Exists(Path.Combine(voucherPagesPath, voucherPagesFiles(0).VoucherFileName)) = True Then
              returnValue = Path.Combine(voucherPagesPath, voucherPagesFiles(0).VoucherFileName)
            Else
              Throw New ApplicationException("Die anzuzeigende Datei " & vbCrLf & Path.Combine(voucherPagesPath, voucherPagesFiles(0).VoucherFileName) & vbCrLf & "existiert nicht.")
            End If
          ' An original without an extension falls through here and leaves the result empty.
          Case ""
          Case Else
            Throw New ApplicationException("Unbekannte Dateiendung: " & Path.GetExtension(Path.Combine(voucherPagesPath, ocrFiles(0).VoucherFileName)).ToLower)
        End Select
      End If
    End If
    ' An empty string means no file was chosen, so callers must check for it before opening.
    Return returnValue
  End Function

End Class
