' Exports the session's valid creditors as a business-partner CSV file and keeps a copy in the
' mandate's archive folder. Write_DatevRewePro reads mandate settings and creditor rows from the
' owning Session and maps each row to a BusinessPartner. It hands them, with a FileHeader, to
' BusinessPartnersFileWriter, then copies the written file into the archive. The returned list
' holds the export path, or is empty when no creditor qualifies.
Imports System.IO
Imports System.Text
Imports Ixnovia.Base
Imports Ixnovia.Company.Datev.Rewe.Model.V1
Imports Ixnovia.Company.Datev.Rewe.Writer

Friend Class DatevCreditorMasterData2018Writer

#Region "Declarations"

    ''' <summary>
    ''' Set only by the constructor; every setting and data row the export uses is read through it,
    ''' so the parent Session must be fully loaded before Write_DatevRewePro is called.
    ''' </summary>
    Private _session As Session = Nothing

#End Region

#Region "Constructor"

    Friend Sub New(parent As Session)
        Me._session = parent
    End Sub

#End Region

#Region "Datev-Format"

    'Wird als CSV-Datei geschrieben
    Friend Function Write_DatevRewePro(bookingPeriod As Date, exportPath As String) As List(Of String)

        Dim exportFiles As New List(Of String)

        'Streamwriter
        Dim oFileSreamwriter As StreamWriter = Nothing

        'Encoding als Codepage 1252
        Dim winEncoding As Encoding = Encoding.GetEncoding(1252)

        'Berater-Nr.
        Dim advisorNo As Integer = Me._session.MandateSettings.MandateSettingsRow.MandateNo
        Dim clientNo As Integer = Me._session.MandateSettings.MandateSettingsRow.DatevAdviserNo

        ' Derived from the booking period by the mandate settings; it goes into both the file name
        ' (as yyyyMMdd) and the header.
        Dim fiscalYearBegin As Date = Me._session.MandateSettings.GetFiscalYearBegin(bookingPeriod)


        Dim businessPartners As New List(Of BusinessPartner)

        Try

            'Kreditoren abfragen
            Dim creditorData As List(Of DataSession.tabCreditorsRow) =
                Me._session.DataSet.tabCreditors.Where(Function(e As DataSession.tabCreditorsRow) As Boolean
                                                           ' Only rows flagged valid are exported, and rows
                                                           ' with a CreditorID of -1 are left out.
                                                           Return e.IsValidRow AndAlso e.CreditorID <> -1
                                                       End Function).ToList


            'Gibt es zu exportierende Kreditoren ?
            If creditorData IsNot Nothing AndAlso creditorData.Count > 0 Then

                'Format anwenden und Dateiname erzeugen
                Dim fileName As String = "EXTF_Kreditorenstammdaten_" & Me._session.MandateSettings.MandateSettingsRow.MandateNo.ToString & "_" & Format(fiscalYearBegin, "yyyyMMdd") & "_" & TimeStamp & ".csv"
                ' fileName is made of MandateNo, the fiscal year begin and TimeStamp, and is
                ' joined to exportPath with a literal backslash. That path must match where
                ' BusinessPartnersFileWriter writes fileName in exportPath, because the archive
                ' step copies from it.
                Dim filePath As String = exportPath & "\" & fileName
                exportFiles.Add(filePath)

                ' MandateNo becomes ClientNumber, DatevAdviserNo becomes AdvisorNumber and
                ' ImpersonalAccountsLength becomes LedgerAccountsLength. The fiscal year begin is
                ' the one computed above; the other values are fixed for every export.
                Dim fileHeader = New FileHeader With {
                    .ClientNumber = Me._session.MandateSettings.MandateSettingsRow.MandateNo,
                    .CSVFormatVersionNumber = CSVFormatVersionNumber.V1,
                    .FormatVersion = 5,
                    .AdvisorNumber = Me._session.MandateSettings.MandateSettingsRow.DatevAdviserNo,
                    .DataCategoryID = DataCategoryID.creditors,
                    .AccountingTransactionType = AccountingTransactionType.Documents,
                    .AccountingPurpose = AccountingPurpose.CreditorMasterData,
                    .Comitted = 0,
                    .FiscalYearBegin = fiscalYearBegin,
                    .LedgerAccountsLength = Me._session.MandateSettings.MandateSettingsRow.ImpersonalAccountsLength
                }

                For Each pdfCreditorMasterDataRow In creditorData

                    ' Land und VAT-ID aufsplitten
                    Dim category As String = ""
                    Dim vatIdNumber As String = ""
                    ' A non-blank VatID is split after its second character. The first two,
                    ' trimmed and upper-cased, become EuCountry, and the trimmed rest becomes
                    ' EuVatId. For example, "de 123456789" gives "DE" and "123456789". A non-blank
                    ' VatID needs at least two characters or Substring throws, which ends the
                    ' export through the rethrow below.
                    If pdfCreditorMasterDataRow.VatID.Trim <> "" Then
                        category = pdfCreditorMasterDataRow.VatID.Substring(0, 2).Trim.ToUpper
                        vatIdNumber = pdfCreditorMasterDataRow.VatID.Substring(2).Trim
                    End If

                    'Bezeichnung
                    Dim caption As String = pdfCreditorMasterDataRow.CreditorName.Substring(0, 1)
                    If pdfCreditorMasterDataRow.CreditorName.Trim.Length >= 15 Then
                        caption = pdfCreditorMasterDataRow.CreditorName.Substring(0, 15).Trim
                    ElseIf pdfCreditorMasterDataRow.CreditorName.Trim.Length >= 5 Then
                        caption = pdfCreditorMasterDataRow.CreditorName.Substring(0, 5).Trim
                    End If

                    Dim businessPartner As New BusinessPartner
                    businessPartner.AccountNo = pdfCreditorMasterDataRow.CreditorNo 'We deliver all bp with the same length
                    businessPartner.NameEnterprise = pdfCreditorMasterDataRow.CreditorName.Trim
                    businessPartner.Caption = caption.Trim
                    businessPartner.EuCountry = category
                    businessPartner.EuVatId = vatIdNumber
                    ' Every partner gets the same fixed flags: not a various account, dunning
                    ' procedure 0, no correspondence address.
                    businessPartner.IsVariousAccount = False
                    businessPartner.DunningProcedure = 0
                    businessPartner.IsCorrespondenceAddress = False

                    businessPartners.Add(businessPartner)

                Next

                Dim bpWriter As New BusinessPartnersFileWriter

                ' Header and all partners go to the writer in a single call after the loop, so the
                ' file is written once per export.
                Dim result As List(Of String) = bpWriter.WriteFile(exportPath, fileName, fileHeader, businessPartners)

                If oFileSreamwriter IsNot Nothing Then

                    oFileSreamwriter.Flush()
                    oFileSreamwriter.Close()
                    oFileSreamwriter.Dispose()

                End If

                'Archivieren
                Dim fullExportArchivePath As String = Path.Combine(Me._session.MandateSettings.ArchivePath, "Datev_Rewe_Exportdateien")

                ' CreateDirectory also creates any missing parent folders, so only ArchivePath
                ' itself has to be valid.
                If Not Directory.Exists(fullExportArchivePath) Then
                    Directory.CreateDirectory(fullExportArchivePath)
                End If

                Dim archiveFile As String = Path.Combine(Me._session.MandateSettings.ArchivePath, "Datev_Rewe_Exportdateien", Path.GetFileName(filePath))

                ' File.Copy without the overwrite flag fails if the target exists, so an earlier
                ' archive copy with the same name is deleted first.
                If File.Exists(archiveFile) Then
                    File.Delete(archiveFile)
                End If

                File.Copy(filePath, archiveFile)

            End If

        Catch
            If oFileSreamwriter IsNot Nothing Then
                oFileSreamwriter.Close()
                oFileSreamwriter.Dispose()
            End If
            oFileSreamwriter = Nothing
            ' Throw without an argument rethrows the original exception with its stack trace
            ' intact.
            Throw
        End Try

        ' Empty when no creditor passed the filter, since the path is added only inside that
        ' branch.
        Return exportFiles

    End Function

#End Region

End Class
