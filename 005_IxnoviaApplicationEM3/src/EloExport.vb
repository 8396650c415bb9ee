' Exports invoices to an ELO archive transfer folder. For each invoice row, the voucher file is
' copied under a GUID-suffixed name, and an ISO-8859-1 XML index file next to it describes the
' document, its index fields, its cost-center amounts and its target ELO folder. Export looks up
' the export definition with GetRow, hands the rows to ArchivePDFs (which loops over
' ArchiveInvoice), and returns the count and booking-period range. Validate runs each column of
' the definition row through ValidateValue and records errors on the row itself. EloExportRow
' creates a missing definition row, while GetRow throws when none exists.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports Ixnovia.Application.SQLServer
Imports ixnoviaUniversal
Imports EM3.V2.Base

Public Class EloExport
    Implements IMandateExport

    Private ReadOnly _session As Session
    ''' <summary>
    ''' Checks ExportPath in ValidateValue. The constructor sets it to reject empty paths and to
    ''' report exportpathIsInvalid as the message on failure.
    ''' </summary>
    Private ReadOnly _pathValidator As Validators.PathValidator = Nothing

    Friend Sub New(session As Session)
        _session = session
        ' Verzeichnispfad-Validator
        _pathValidator = New Validators.PathValidator("Exportpfad")
        _pathValidator.GeneralMessage = MsgID.exportpathIsInvalid
        _pathValidator.EmptyAllowed = False
    End Sub


    ''Speichert den Typ der Exportschnittstelle
    Private _ExportType As MandateExportTypes = MandateExportTypes.ELO_Archiv

    ''Speichert die maximal erlaubte Stellenzahl der Belegnr
    Private _MaxVoucherNoLength As Integer = 9999

    Public ReadOnly Property ExportType As MandateExportTypes Implements IMandateExport.ExportType
        Get
            Return _ExportType
        End Get
    End Property

    ''' <summary>
    ''' Gibt die maximale Anzahl an Stellen zurück, die eine Belegnummer in der Exportschnittstelle haben darf.
    ''' </summary>
    Public ReadOnly Property MaxVoucherNoLength As Integer Implements IMandateExport.MaxVoucherNoLength
        Get
            Return _MaxVoucherNoLength
        End Get
    End Property


    ''' <summary>
    ''' Builds a tab-indented two-part summary of the transfer folder and the ELO folder. Any
    ''' failure, including a missing definition row from GetRow, yields an empty string instead of
    ''' an exception.
    ''' </summary>
    Public Function GetExportInfo(exportId As Integer) As String Implements IMandateExport.GetExportInfo

        Dim exportInfo As String = ""

        Try
            Dim exportRow As DataSession.tabEloExportRow = GetRow(exportId)

            exportInfo = $"{vbTab}ELO Übergabeverzeichnis:{vbTab}{exportRow.ExportPath}{vbNewLine}{vbNewLine}{vbTab}Ablagepfad in ELO:{vbTab}{vbTab}{exportRow.EloFolder}"
        Catch e As Exception
        End Try

        Return exportInfo
    End Function

    ''' <summary>
    ''' Validiert den Eintrag. 
    ''' </summary>
    ''' <param name="exportId">ID des Eintrages, der validiert werden soll.</param>
    Public Function Validate(exportId As Integer) As List(Of ValidateResult) Implements IMandateExport.Validate

        ' GetRow throws an ApplicationException when no valid definition exists, so validation
        ' never runs against a missing row.
        Dim exportRow = GetRow(exportId)

        Return ValidateRow(exportRow)
    End Function

    ''' <summary>
    ''' Unlike GetRow, this never fails on a missing definition. It returns the first valid row for
    ''' the ID, or adds a new one with an empty export path and the default ELO folder.
    ''' </summary>
    Friend ReadOnly Property EloExportRow(exportID As Integer) As DataSession.tabEloExportRow

        Get
            Dim eloRow As DataSession.tabEloExportRow = Nothing


            Dim eloRows As List(Of DataSession.tabEloExportRow) = (From currentRow In _session.DataSet.tabEloExport
                                                                   Where currentRow.IsValidRow AndAlso currentRow.ExportID = exportID).ToList

            If eloRows Is Nothing OrElse eloRows.Count = 0 Then
                eloRow = _session.DataSet.tabEloExport.NewtabEloExportRow
                eloRow.ExportID = exportID
                eloRow.ExportPath = ""
                eloRow.EloFolder = "¶Eingangsrechnungen¶"
                _session.DataSet.tabEloExport.AddtabEloExportRow(eloRow)
                ' AcceptChanges marks the freshly added row as unchanged, so it does not show up
                ' as a pending addition.
                eloRow.AcceptChanges()
            Else
                eloRow = eloRows(0)
            End If

            Return eloRow
        End Get
    End Property


    ''' <summary>
    ''' Only ExportPath is really checked. The ID and folder columns pass, and any other column name
    ''' throws, so every column of tabEloExport must carry one of these four names for ValidateRow
    ''' to get through.
    ''' </summary>
    Friend Function ValidateValue(value As String, dataColumnName As String, Optional ByVal dummyId As Integer = -1) As ValidateResult

        Dim validationResult As New ValidateResult
        With validationResult
            .LogicObject = Me
        End With

        Select Case dataColumnName
            Case "EloExportID", "ExportID", "EloFolder"
                ' keine Prüfung

            Case "ExportPath"
                If Not _pathValidator.Validate(value) Then
                    validationResult.IsValid = False
                    validationResult.MessageID = CType(_pathValidator.GeneralMessage, Integer)
                    validationResult.InvalidFieldName = "ExportPath"
                End If

            Case Else
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateExports.")

        End Select

        Return validationResult

    End Function

    ''' <summary>
    ''' Reports the number of archived files and the booking-period range to the caller, and sends
    ''' the same count as an ELO format metric.
    ''' </summary>
    Friend Function Export(exportId As Integer, zusaRows As List(Of InvoiceDataSet.tabZUSARow)) As ExportResult
        Dim newExportResult = New ExportResult

        Dim exportRow As DataSession.tabEloExportRow = GetRow(exportId)

        Dim result As ArchiveResult = ArchivePDFs(zusaRows, exportRow)

        'Erfolgsmeldung
        newExportResult.ExportedInvoiceCount = result.ArchivedPDFsCounter
        newExportResult.FirstBookingPeriod = result.FirstBookingPeriod
        newExportResult.LastBookingPeriod = result.LastBookingPeriod

        _session.Parent.SendExportFormatMetric(result.ArchivedPDFsCounter, "ELO")
        Return newExportResult
    End Function


    Private Function ArchivePDFs(zusaRows As List(Of InvoiceDataSet.tabZUSARow), exportDetails As DataSession.tabEloExportRow) As ArchiveResult
        ' Ignores DateTime.MinValue periods; if none remain, DefaultIfEmpty yields the default
        ' DateTime as the minimum. For example, periods of January, MinValue and March give
        ' January here, and March on the next line, where only MaxValue is excluded.
        Dim firstBookingsPeriod As DateTime = If(zusaRows Is Nothing, DateTime.MinValue, (From inv In zusaRows Where inv.BookingPeriod > DateTime.MinValue Select inv.BookingPeriod).DefaultIfEmpty.Min)
        Dim lastBookingsPeriod As DateTime = If(zusaRows Is Nothing, DateTime.MinValue, (From inv In zusaRows Where inv.BookingPeriod < DateTime.MaxValue Select inv.BookingPeriod).DefaultIfEmpty.Max)

        Dim success As Boolean = True
        Dim counterArchived As Integer = 0
        Dim result As ArchiveResult
        result.ArchivedPDFsCounter = 0

        ' A null or empty list skips archiving, so the counter stays 0 while the periods computed
        ' above are still returned.
        If zusaRows Is Nothing OrElse zusaRows.Count = 0 Then success = False

        If success Then
            Dim originalVoucherFilename As String
            Try
                ' Any exception in this block, including one from a single invoice, ends the loop
                ' and is only logged. Rows already copied stay in the folder and are counted;
                ' later rows are not.
                If Not Directory.Exists(exportDetails.ExportPath) Then Directory.CreateDirectory(exportDetails.ExportPath)
                For Each zusaRow In zusaRows
                    Try
                        originalVoucherFilename = VoucherImageViewer.GetVoucherPath(_session.MandateSettings.ArchivePath, zusaRow.InvoiceID, _session.InvoiceDataSet)
                    Catch exVoucher As Exception
                        ' A voucher lookup failure does not skip the row. ArchiveInvoice is still
                        ' called with an empty file name, File.Copy then throws, and that ends the
                        ' loop as described above.
                        originalVoucherFilename = ""
                    End Try

                    ArchiveInvoice(originalVoucherFilename, zusaRow, exportDetails)
                    counterArchived += 1
                Next

            Catch ex As Exception
                'Fehler beim Archivieren
                _session.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler beim Export nach ELO: " & ex.Message)
            End Try

        End If

        result.ArchivedPDFsCounter = counterArchived
        result.FirstBookingPeriod = firstBookingsPeriod
        result.LastBookingPeriod = lastBookingsPeriod
        Return result
    End Function

    ''' <summary>
    ''' Writes two files per invoice into the transfer folder: the voucher copy and an XML index of
    ''' the same base name, which points to the copy through its docfile element.
    ''' </summary>
    Private Sub ArchiveInvoice(originalVoucherFilename As String, zusaRow As InvoiceDataSet.tabZUSARow, exportDetails As DataSession.tabEloExportRow)

        ' Inserts the invoice GUID before the extension, e.g. R123.pdf becomes R123_<GUID>.pdf, so
        ' vouchers with equal names do not collide. File.Copy does not overwrite, so an existing
        ' target throws.
        Dim newFileName As String = Path.GetFileNameWithoutExtension(originalVoucherFilename) & "_" & zusaRow.InvoiceGUID & Path.GetExtension(originalVoucherFilename)
        Dim pdfExportPath As String = Path.Combine(exportDetails.ExportPath, newFileName)
        File.Copy(originalVoucherFilename, pdfExportPath)

        Dim mandateNo = _session.MandateSettings.MandateSettingsRow.MandateNo

        Dim indexPath As String
        ' The ELO path uses ¶ as its separator. A trailing ¶ is added if missing, then the year,
        ' month and day of the invoice date become three further folder levels.
        indexPath = If(exportDetails.EloFolder.EndsWith("¶"), exportDetails.EloFolder, exportDetails.EloFolder & "¶")
        indexPath = indexPath & $"{zusaRow.InvoiceDate:yyyy}¶{zusaRow.InvoiceDate:MM}¶{zusaRow.InvoiceDate:dd}"

        Dim mapString As String = CreateCostCenterMap(zusaRow.InvoiceID)

        ' FirstOrDefault gives the type's default value when no valid creditor matches, and that
        ' value is then written as VENDOR_NO.
        Dim vendorNo = (From cr In _session.DataSet.tabCreditors Where cr.IsValidRow AndAlso cr.CreditorID = zusaRow.CreditorID Select cr.CreditorNo).FirstOrDefault

        ' Free-text fields pass through SecurityElement.Escape so that characters such as & and <
        ' keep the XML well formed. The cost-center map is inserted as ready-made markup.
        Dim indexXml As String = $"<?xml version=""1.0""  encoding=""ISO-8859-1"" ?>
<eloobjlist ver=""1.0"">
    <obj>
        <desc value=""Rechnung {System.Security.SecurityElement.Escape(zusaRow.CreditorName)} - {System.Security.SecurityElement.Escape(zusaRow.InvoiceNo)}""/>
        <idate value=""{zusaRow.InvoiceDate:yyyyMMdd}""/>
        <xdate value=""{zusaRow.InvoiceDate:yyyyMMdd}""/>
        <type value=""Receipt Document""/>
        <dtype value=""258""/>
        <indexlist>
            <index name=""COMPANY_CODE"" value=""{mandateNo}"" mode=""new""/>
            <index name=""DATEV_GUID"" value=""{zusaRow.InvoiceGUID}"" mode=""new""/>
            <index name=""ACCOUNTING_NUMBER"" value=""{System.Security.SecurityElement.Escape(zusaRow.InvoiceNo)}"" mode=""new""/>
            <index name=""ACCOUNTING_DATE"" value=""{zusaRow.InvoiceDate:yyyyMMdd}"" mode=""new""/>
            <index name=""ACCOUNTING_TOTAL_AMOUNT"" value=""{zusaRow.TotalInvoiceAmount}"" mode=""new""/>
            <index name=""VENDOR_NO"" value=""{vendorNo}"" mode=""new""/>
        </indexlist>
        {mapString}
        <destlist>
            <destination type=""Ordner"" value=""[{System.Security.SecurityElement.Escape(indexPath)}]""/>
        </destlist>
        <docfile name=""{System.Security.SecurityElement.Escape(newFileName)}""/>
    </obj>
</eloobjlist>
"
        Dim xmlExportPath As String = Path.Combine(exportDetails.ExportPath, Path.GetFileNameWithoutExtension(newFileName) & ".xml")
        ' Encoded as ISO-8859-1 to match the encoding named in the XML declaration.
        File.WriteAllText(xmlExportPath, indexXml, Text.Encoding.GetEncoding("iso-8859-1"))

    End Sub

    ''' <summary>
    ''' Returns a map element holding one numbered cost-center and gross-amount pair per distinct
    ''' cost center of the invoice's valid booking sets, sorted by cost center. For example, groups
    ''' 100 with -50 and 200 with 30 give INVI_COST_CENTER_NO1=100, INVI_GROSS_AMOUNT1=-50,
    ''' INVI_COST_CENTER_NO2=200, INVI_GROSS_AMOUNT2=30.
    ''' </summary>
    Private Function CreateCostCenterMap(invoiceId As Integer) As String

        Dim mapString As String = ""

        Dim sqlBuilder = New StringBuilder

        Dim result = (From currentRow In _session.DataSet.tabDatevBookingSets
                      Where currentRow.IsValidRow AndAlso currentRow.InvoiceID = invoiceId
                      Group By cc = currentRow.CostCenter
                                Into ccSum = Group,
                                     GrossSum = Sum(DebitCreditToSigned(currentRow.BookingSetAmountEUR, currentRow.DebitCredit))
                      Order By cc).ToList

        Dim counter As Integer = 1

        ' A single group with a blank cost center means there is no cost-center split, so the
        ' empty string is returned and no map element is written.
        If result.Any AndAlso (result.Count > 1 Or (Not String.IsNullOrWhiteSpace(result(0).cc))) Then

            sqlBuilder.AppendLine("<map>")
            For Each row In result
                sqlBuilder.AppendLine($"<data key=""INVI_COST_CENTER_NO{counter}"" value=""{System.Security.SecurityElement.Escape(row.cc)}""/>")
                sqlBuilder.AppendLine($"<data key=""INVI_GROSS_AMOUNT{counter}"" value=""{row.GrossSum}""/>")
                counter += 1
            Next
            sqlBuilder.AppendLine("</map>")
            mapString = sqlBuilder.ToString
        End If
        Return mapString

    End Function

    ''' <summary>
    ''' Negates amounts marked S in either case, e.g. 120 with s gives -120; any other marker keeps
    ''' the sign.
    ''' </summary>
    Private Function DebitCreditToSigned(value As Decimal, dc As String) As Decimal
        Return If(dc.ToUpper = "S", -value, value)
    End Function

    ''' <summary>
    ''' Liefert den Datensatz des Datenexportes oder löst einen Fehler aus.
    ''' </summary>
    ''' <returns></returns>
    Private Function GetRow(exportId As Integer) As DataSession.tabEloExportRow
        'Exportdefinition suchen
        Dim objEloExportRow As DataSession.tabEloExportRow
        ' When several valid rows match the ID, the first one is used.
        Dim eloRows As List(Of DataSession.tabEloExportRow) = (From currentRow In _session.DataSet.tabEloExport
                                                               Where currentRow.IsValidRow AndAlso currentRow.ExportID = exportId).ToList

        If eloRows IsNot Nothing AndAlso eloRows.Any Then
            objEloExportRow = eloRows(0)
        Else
            'Wenn kein Eintrag vorhanden, dann exception werfen
            Throw New ApplicationException($"Kein ELO-Export gefunden zu ExportID {exportId}")
        End If

        Return objEloExportRow

    End Function

    ''' <summary>
    ''' Clears earlier column errors first so that only current failures remain on the row. Each
    ''' failed column gets the message text as its column error and its result is added to the list,
    ''' so an empty list means the row is valid.
    ''' </summary>
    Private Function ValidateRow(exportRow As DataSession.tabEloExportRow) As List(Of ValidateResult)

        Dim result As New List(Of ValidateResult)

        exportRow.ClearErrors()

        For i As Integer = 0 To _session.DataSet.tabEloExport.Columns.Count - 1
            Dim currentColumn As DataColumn = _session.DataSet.tabEloExport.Columns(i)
            Dim columnResult As ValidateResult = ValidateValue(exportRow(currentColumn).ToString, currentColumn.ColumnName)
            If Not columnResult.IsValid Then
                exportRow.SetColumnError(currentColumn.ColumnName, Messenger.Message(columnResult.MessageID).Text)
                result.Add(columnResult)
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Carries the archived count and booking-period range from ArchivePDFs back to Export.
    ''' </summary>
    Private Structure ArchiveResult
        Dim ArchivedPDFsCounter As Integer
        Dim FirstBookingPeriod As DateTime
        Dim LastBookingPeriod As DateTime
    End Structure


End Class
