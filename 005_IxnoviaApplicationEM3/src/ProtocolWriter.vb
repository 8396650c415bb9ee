Imports System.IO
Imports System.Text
Imports EM3.V2
Imports Ixnovia.Report.Document
Imports Ixnovia.Report.Document.Pdf

''' <summary>
''' Klasse zum zentralen erstellen von Berichten zur Protokollierung
''' </summary>
''' <remarks>Wird zumeist von der Klasse <seealso cref="MandateZusa"/> aufgerufen</remarks>
Friend Class ProtocolWriter

    ''' <summary>
    ''' Set once by the constructor; every dataset, setting and archive path used here is
    ''' reached through it.
    ''' </summary>
    Private _mandateZusa As MandateZusa = Nothing

    ''' <summary>ctor</summary>
    ''' <param name="parent"></param>
    Friend Sub New(parent As MandateZusa)
        _mandateZusa = parent
    End Sub

    ''' <summary>
    ''' Bricht einen Text auf einen gegebenen Wert um.
    ''' </summary>
    ''' <param name="textToWrap">zu umbrechender Text</param>
    ''' <param name="allowedLength">max. Anzahl der Zeichen, die in einer Zeile zählen</param>
    ''' <returns>neuen Text mit der Formatierung</returns>
    Private Function WrapString(ByVal textToWrap As String, ByVal allowedLength As Integer) As String

        ' Words are never cut, so a single word longer than allowedLength still ends up on a
        ' line of its own.
        Dim result As New StringBuilder()
        'Text in einzelne Worte zerlegen
        Dim words As String() = textToWrap.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
        'Zeilenstring
        Dim line As String = ""

        ' With allowedLength 20, the words "Müller", "Bau", "GmbH" and "Nord" build "Müller
        ' Bau GmbH " (16 characters). Then 16 + 4 = 20 is not greater than 20, so the result
        ' is one line of 21 characters with a trailing space. Callers therefore trim each
        ' line.
        For Each word As String In words
            ' The test adds the new word to the current line without its trailing space, and
            ' every word already in the line carries one.
            If (line & word).Length > allowedLength Then
                'neue Zeile, wenn die erlaubte Länge überschritten wurde
                result.AppendLine(line)
                ' A word that is too long for an empty line first appends an empty line.
                ' Callers drop it by splitting with RemoveEmptyEntries.
                line = String.Format("{0} ", word)
            Else
                line &= String.Format("{0} ", word)
            End If
        Next

        'letzten Zeilenumbruch ausführen
        If line.Length > 0 Then
            ' AppendLine ends each line with Environment.NewLine, which is why callers split
            ' on Environment.NewLine. Empty or blank input returns "".
            result.AppendLine(line)
        End If

        Return result.ToString()

    End Function


    ''' <summary>
    ''' Ermittelt die Umsatzsteuer-Id des Mandanten aus der DB aus der für die geposteten Daten
    ''' zuständigen Adresse des Mandanten
    ''' </summary>
    ''' <param name="invoiceID"></param>
    ''' <param name="creditorID"></param>
    ''' <returns>DB-Id</returns>
    Private Function GetVatID(invoiceID As Integer, creditorID As Integer) As String

        ' Stays "" when neither a sender address nor the creditor gives a VAT ID.
        Dim vatID As String = ""

        'gibt es eine Tabellenzeile in der sonst leeren Adresstabelle?
        Dim addrTable As Global.EM3.V2.Base.InvoiceDataSet.tabAddressesDataTable = _mandateZusa.Parent.InvoiceDataSet.tabAddresses
        ' Only sender addresses of this one invoice are considered.
        Dim addresses As EnumerableRowCollection(Of Global.EM3.V2.Base.InvoiceDataSet.tabAddressesRow) =
            From row As Global.EM3.V2.Base.InvoiceDataSet.tabAddressesRow In addrTable
            Where row.IsValidRow AndAlso
                  row.InvoiceID = invoiceID AndAlso
                  row.AddressTypeID = Global.EM3.V2.Base.AddressType.SenderAddress.ID

        'evtl. gleiche Einträge auslassen
        Dim addrList As List(Of String) = (From address As Global.EM3.V2.Base.InvoiceDataSet.tabAddressesRow In addresses
                                           Select address.VATID.Trim).Distinct.ToList()
        ' After trimming and Distinct there is at most one "", so this single Remove clears
        ' every blank VAT ID.
        addrList.Remove("")

        ' With several different IDs, the first one in table order is used.
        If addrList IsNot Nothing AndAlso addrList.Count > 0 Then
            'bei mehreren Einträgern  :-O  erst mal den ersten verwenden
            vatID = addrList(0)
        End If

        'Wenn es keinen Eintrag in einem Adresstyp "Absender" gibt, dann holen wir uns den aktuell für die
        'gegebene Zeile geltende Kreditor (deswegen wird die Adresse nach diesem vorgegebenen Eintrag benötigt...)
        If vatID.Trim = "" AndAlso creditorID > -1 Then
            Dim creditor As DataSession.tabCreditorsRow = _mandateZusa.Parent.DataSet.tabCreditors.FindByCreditorID(creditorID)
            ' The creditor's VAT ID is used as stored, without trimming.
            If creditor IsNot Nothing Then vatID = creditor.VatID
        End If

        Return vatID

    End Function

    ''' <summary>
    ''' erzeugt einen Bericht zu einer gegebenen Periode (Datum).
    ''' </summary>
    ''' <param name="timePeriod"></param>
    ''' <returns></returns>
    Friend Function WriteInvoiceProtocollAsTextFile(timePeriod As DateTime) As String

        'Versuch, aus den Rechnungsdaten einen Bericht zu erstellen
        Dim reportFile As String = ""


        'evtl. vorherige Buchungsperiode und Zähler für die gefilterten Zeilen
        Dim lastBookingPeriod As DateTime = DateTime.MinValue

        'Report
        Dim stb As New StringBuilder

        ' The month name follows the current culture, and the timestamp makes each run write a
        ' new file.
        reportFile = Path.Combine(_mandateZusa.Parent.MandateSettings.ArchivePath,
                                          "Rechnungsübersichten",
                                          "Rechnungsübersicht_" & Format(timePeriod, "MMMM_yyyy") & "_" & Universal.TimeStamp & ".log")

        stb.AppendLine("EM3 - Rechnungsübersicht für den Zeitraum " & Format(timePeriod, "MMMM yyyy"))
        stb.AppendLine()

        'in der Debug-Ansicht verwenden wir genauso eine LINQ-Abfrage und sortieren das
        'Ganze nach dem Absender (damit es lesbar wird)
        Dim invoices As List(Of Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow) =
                (From currentRow As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow In _mandateZusa.Parent.InvoiceDataSet.tabZUSA
                 Where currentRow.IsValidRow AndAlso
                       currentRow.InvoiceID <> -1 AndAlso
                       currentRow.InvoiceDate.Month = timePeriod.Month AndAlso
                       currentRow.InvoiceDate.Year = timePeriod.Year
                 Order By currentRow.InvoiceDate,
                          currentRow.CreditorID,
                          currentRow.InvoiceNo).ToList

        ' The count column is left-aligned, 10 wide, with group separators. An empty month
        ' prints 0.
        stb.AppendLine(String.Format("  Anzahl Rechnungen:  {0,-10:###,###,##0}", invoices.Count))
        ' The control sum adds TotalInvoiceAmount over the listed invoices. An empty list sums
        ' to 0.
        stb.AppendLine(String.Format("  Kontrollsumme:      {0,-12:###,###,##0.00}", (From currentInvoice As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow In invoices
                                                                                      Select currentInvoice.TotalInvoiceAmount).Sum))



        stb.AppendLine()
        stb.AppendLine()
        ' These widths must match the row formats below, or the columns no longer line up.
        stb.AppendLine(String.Format(" {0,-12}   {1,-20}   {2,-14}   {3,-15}   {4,-10}   {5,-12}   {6,-10}   {7,-10}   {8,-20}",
                                     "Kreditor-Nr.", "Kreditorname", "USt-ID", "Re-Nr.", "Re-Datum", "Gesamtbetrag", "BU-Periode", "Status", "Bemerkung"))
        For Each invoice As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow In invoices


            'Welche Meldung soll angezeigt werden
            Dim state As String = "unbekannt"
            ' The three checks run in this order, and a later match overrides an earlier one.
            ' So "exportiert" beats "verbucht", which beats "importiert". Status = 2 alone
            ' forces "exportiert", and no match leaves "unbekannt".
            If invoice.StatusInfo.Contains("wurde importiert.") OrElse
               invoice.StatusInfo.Contains("wurde einem Kreditor zugeordnet.") Then
                state = "importiert"

            End If
            If invoice.StatusInfo.Contains("wurde korrekt verbucht.") OrElse
               invoice.StatusInfo.Contains("wurde verbucht, ist aber fehlerhaft.") Then
                state = "verbucht"
            End If
            If invoice.StatusInfo.Contains("wurde exportiert.") OrElse
               invoice.StatusInfo.Contains("wurde in die FIBU eingespielt.") OrElse
               invoice.Status = 2 Then
                state = "exportiert"
            End If


            'Den Namen des Kreditors ermitteln. Wenn einer festgelegt ist, sollte man den auch
            'bekommen. Wenn nicht, wird dieser hier im Programm vergebene Name in den Report geschrieben
            Dim creditorName As String = ""
            ' Any failure here, such as no creditor row for the ID, is swallowed and leaves
            ' the name empty.
            Try
                creditorName = _mandateZusa.Parent.DataSet.tabCreditors.FindByCreditorID(invoice.CreditorID).CreditorName
            Catch ex As Exception
            End Try
            ' The name is wrapped to the 20-character column. The first piece goes into the
            ' main row and the rest into continuation lines.
            Dim creditorNameSplitted As String() = WrapString(creditorName, 20).Split(
                New String() {Environment.NewLine},
                StringSplitOptions.RemoveEmptyEntries)
            ' An empty name yields no pieces. The single "" keeps First and the row count
            ' working.
            If creditorNameSplitted Is Nothing OrElse creditorNameSplitted.Count = 0 Then
                ReDim creditorNameSplitted(0)
                creditorNameSplitted(0) = ""
            End If


            'Die Kreditor-Nr ermitteln
            Dim creditorNr As String = ""
            Try
                ' As with the name, a missing creditor leaves the number blank instead of
                ' aborting the report.
                Dim creditorNrAsNumber As Integer = _mandateZusa.Parent.DataSet.tabCreditors.FindByCreditorID(invoice.CreditorID).CreditorNo
                creditorNr = creditorNrAsNumber.ToString
            Catch ex As Exception

            End Try


            'ggf. zugehörige UmSt-Id ermitteln
            Dim vatID As String = GetVatID(invoice.InvoiceID, invoice.CreditorID)

            'ggf. Buchungsperiode umsetzen
            Dim myBookingPeriod As String = ""
            ' lastBookingPeriod keeps DateTime.MinValue in this method, so the column is blank
            ' only for a period equal to MinValue.
            If Not invoice.BookingPeriod = lastBookingPeriod Then myBookingPeriod = Format(invoice.BookingPeriod, "MM/yyyy")

            'Bemerkung in mehrere Zeilen wrappen
            Dim commentSplitted As String() = WrapString(invoice.Comment, 20).Split(
                New String() {Environment.NewLine},
                StringSplitOptions.RemoveEmptyEntries)
            ' Same guard as for the name: there is always at least one comment piece.
            If commentSplitted Is Nothing OrElse commentSplitted.Count = 0 Then
                ReDim commentSplitted(0)
                commentSplitted(0) = ""
            End If

            stb.AppendLine(String.Format(" {0,12}   {1,-20}   {2,-14}   {3,-15}   {4,10:dd.MM.yyyy}   {5,12:###,###,##0.00}   {6,10}   {7,-10}   {8,-20}",
                                             creditorNr,
                                             creditorNameSplitted.First.Trim,
                                             vatID,
                                             invoice.InvoiceNo,
                                             invoice.InvoiceDate,
                                             invoice.TotalInvoiceAmount,
                                             myBookingPeriod,
                                             state,
                                             commentSplitted.First.Trim))

            ' The shorter array is padded to the longer one. For a 1-piece name and a 3-piece
            ' comment, the name array grows to 3, and its new slots 1 and 2 are Nothing until
            ' the loop sets them to "".
            Dim rowCount As Integer = creditorNameSplitted.Count
            If commentSplitted.Count > rowCount Then
                rowCount = commentSplitted.Count
                ReDim Preserve creditorNameSplitted(rowCount - 1)
            Else
                ReDim Preserve commentSplitted(rowCount - 1)
            End If

            ' Index 0 is already in the main row. Continuation lines fill only the name and
            ' comment columns, and with one piece each the loop does not run.
            For idx As Integer = 1 To rowCount - 1
                If creditorNameSplitted(idx) Is Nothing Then creditorNameSplitted(idx) = ""
                If commentSplitted(idx) Is Nothing Then commentSplitted(idx) = ""
                stb.AppendLine(String.Format(" {0,12}   {1,-20}   {2,-14}   {3,-15}   {4,10:dd.MM.yyyy}   {5,12:###,###,##0.00}   {6,10}   {7,-10}   {8,-20}",
                                                         "",
                                                         creditorNameSplitted(idx).Trim,
                                                         "",
                                                         "",
                                                         "",
                                                         "",
                                                         "",
                                                         "",
                                                         commentSplitted(idx).Trim))

            Next
        Next

        ' Creates the "Rechnungsübersichten" folder under the archive path on first use.
        If Not Directory.Exists(Path.GetDirectoryName(reportFile)) Then Directory.CreateDirectory(Path.GetDirectoryName(reportFile))
        ' WriteAllText overwrites an existing file and writes UTF-8 without a byte order mark.
        File.WriteAllText(reportFile, stb.ToString)

        Return reportFile

    End Function


    ''' <summary>
    ''' erzeugt einen Bericht als pdf zu einer gegebenen Periode (Datum).
    ''' </summary>
    ''' <param name="timePeriod"></param>
    ''' <returns></returns>
    Friend Function WriteInvoiceProtocolAsPdf(timePeriod As Date) As String

        'evtl. vorherige Buchungsperiode und Zähler für die gefilterten Zeilen
        Dim lastBookingPeriod As DateTime = DateTime.MinValue

        'Alles als pdf
        Dim pdfFile As String = Path.Combine(_mandateZusa.Parent.MandateSettings.ArchivePath,
                                          "Rechnungsübersichten",
                                          "Rechnungsübersicht_" & Format(timePeriod, "MMMM_yyyy") & "_" & Universal.TimeStamp & ".pdf")


        'Report
        Dim textDoc As New TextDocument("EM3 - Rechnungsübersicht für den Zeitraum " & Format(timePeriod, "MMMM yyyy"))
        With textDoc
            ' The header records who produced the report and when, using the current culture's
            ' date format.
            .Header = Environment.NewLine & "Erstellt von " & Environment.UserName & " am " & Date.Now.ToString
        End With

        'in der Debug-Ansicht machen wir genauso eine Abfrage und sortieren das
        'Ganze nach dem Absender (damit es lesbar wird)
        Dim invoices As List(Of Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow) =
                (From currentRow As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow In _mandateZusa.Parent.InvoiceDataSet.tabZUSA
                 Where currentRow.IsValidRow AndAlso
                       currentRow.InvoiceID <> -1 AndAlso
                       currentRow.InvoiceDate.Month = timePeriod.Month AndAlso
                       currentRow.InvoiceDate.Year = timePeriod.Year
                 Order By currentRow.InvoiceDate,
                          currentRow.CreditorID,
                          currentRow.InvoiceNo).ToList

        With textDoc
            .AddText(String.Format("Anzahl Rechnungen:  {0,-10:###,###,##0}", invoices.Count))
            .AddText(String.Format("Kontrollsumme:      {0,-12:###,###,##0.00}", (From currentInvoice As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow In invoices
                                                                                  Select currentInvoice.TotalInvoiceAmount).Sum))

            .AddText("")
            ' Each of the three arrays has seven entries, one per column, matching the seven
            ' values passed to AddTableRow. Status and comment appear only in the text report.
            .AddTableHeader({"Kreditor-Nr.", "Kreditorname", "USt-ID", "Re-Nr.", "Re-Datum", "Gesamtbetrag", "BU-Periode"},
                            {1, 2, 1, 1, 1, 1, 1},
                            {"L", "L", "L", "L", "L", "R", "L"})
            For Each invoice As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow In invoices

                'Den Namen des Kreditors ermitteln. Wenn einer festgelegt ist, sollte man den auch
                'bekommen. Wenn nicht, wird dieser hier im Programm vergebene Name in den Report geschrieben
                Dim creditorName As String = ""
                Dim creditorNo As String = ""
                ' Unlike the text report, a missing creditor is detected by Nothing, and name
                ' and number stay blank.
                Dim creditor As DataSession.tabCreditorsRow = _mandateZusa.Parent.DataSet.tabCreditors.FindByCreditorID(invoice.CreditorID)
                If creditor IsNot Nothing Then
                    creditorName = creditor.CreditorName
                    creditorNo = creditor.CreditorNo.ToString
                End If

                'ggf. zugehörige UmSt-Id ermitteln
                Dim vatID As String = GetVatID(invoice.InvoiceID, invoice.CreditorID)

                'ggf. Buchungsperiode umsetzen
                Dim myBookingPeriod As String = ""
                ' As in the text report, only a MinValue period is left blank.
                If Not invoice.BookingPeriod = lastBookingPeriod Then myBookingPeriod = Format(invoice.BookingPeriod, "MM/yyyy")

                .AddTableRow(creditorNo,
                                 creditorName,
                                 vatID,
                                 invoice.InvoiceNo,
                                 invoice.InvoiceDate.ToString("dd.MM.yyyy"),
                                 invoice.TotalInvoiceAmount.ToString("###,###,##0.00"),
                                 myBookingPeriod)

            Next
        End With

        If Not Directory.Exists(Path.GetDirectoryName(pdfFile)) Then Directory.CreateDirectory(Path.GetDirectoryName(pdfFile))

        ' "L" selects landscape, with a 3 cm page header and 8 pt body text.
        Dim pdfParameter As New StyleParameter With {.Orientation = "L",
                                                     .PageHeaderHeightCm = 3,
                                                     .StandardFontSizePoint = 8}
        TextDocumentToPdf.SaveAsPdf(textDoc,
                                    pdfFile,
                                    pdfParameter)

        Return pdfFile

    End Function

End Class
