' Manages the creditor rows of the session's dataset: it supplies a filtered, sorted view and row
' lookup, imports creditors from a semicolon-delimited export file, checks whether invoice data
' references a creditor, and validates creditor fields. Four validators are built once in the
' constructor and reused. The two number validators get their bounds from the mandate settings on
' each check. ValidateAll runs every eligible row through ValidateRow, which calls ValidateValue
' per column and writes any error back onto the row. ValidateTextBox sends a single edited control
' through the same ValidateValue, and creditor ID -1 marks a placeholder row that the view and
' ValidateAll skip.
Imports Ixnovia.Base.InvoiceFormats
Imports Ixnovia.Base.InvoiceFormats.ixnoviaProjects
Imports Ixnovia.Base.InvoiceFormats.Report
Imports Ixnovia.Base.InvoiceFormats.ResXLoader
Imports Ixnovia.Company.Datev.UO.DatevXMLFactory_5_0
Imports Ixnovia.Report.Document.V1
Imports Ixnovia.Strings
Imports Ixnovia.Strings.Messages
Imports ixnovia_Framework.Strings
Imports ixnoviaUniversal.Validators
Imports EM3.V2.Base
Imports System.IO

Friend Class Creditors

    ''' <summary>
    ''' The validator instances are shared across all calls, so the bounds set on the two integer
    ''' validators during one check stay in place until the next check overwrites them.
    ''' </summary>
    Private _creditorNameValidator As StringValidator = Nothing
    Private _creditorNoValidator As IntegerValidator = Nothing
    Private _vatIDValidator As UstIDValidator = Nothing
    Private _debitorNoValidator As IntegerValidator = Nothing

    ''' <summary>
    ''' The session provides the creditor dataset, the invoice dataset, the mandate settings and the
    ''' progress callbacks used below.
    ''' </summary>
    Private _Parent As Session

    ''' <summary>
    ''' Each GeneralMessage is the message ID that ValidateValue copies into a failed result.
    ''' </summary>
    Friend Sub New(ByVal parent As Session)

        _Parent = parent

        _creditorNameValidator = New StringValidator("Kreditorname")
        With _creditorNameValidator
            .GeneralMessage = 161
        End With

        _creditorNoValidator = New IntegerValidator("Kreditorennummer")
        With _creditorNoValidator
            .BasicType = GetType(Integer)
            .GeneralMessage = 162
        End With

        _vatIDValidator = New UstIDValidator("USt-ID")
        With _vatIDValidator
            ' A VAT ID may be left blank. ValidateValue also returns early for blank input before
            ' it calls this validator.
            .EmptyAllowed = True
            .GeneralMessage = 263
        End With

        _debitorNoValidator = New IntegerValidator("Debitorennummer")
        With _debitorNoValidator
            .BasicType = GetType(Integer)
            ' Zero is accepted, which matches the DebitorNo of 0 that new and imported rows
            ' receive.
            .EmptyAllowed = False
            .ZeroAllowed = True
            .GeneralMessage = 311
        End With

    End Sub

    Friend ReadOnly Property Parent() As Session
        Get
            Return _Parent
        End Get
    End Property

    ''' <summary>
    ''' A new DataView is built on every access, so callers never share its sort or filter state.
    ''' The filter hides the placeholder row and the sort is by creditor name.
    ''' </summary>
    Friend ReadOnly Property CreditorsView As DataView
        Get
            Return New DataView _
        (Parent.DataSet.tabCreditors, "CreditorID <> -1",
         "CreditorName", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' With ID -1 a blank row is created and returned. Any other ID must already exist in the
    ''' table, or an exception is thrown.
    ''' </summary>
    Default Friend ReadOnly Property CreditorRow(ByVal creditorID As Integer) As DataSession.tabCreditorsRow
        Get
            Select Case creditorID

                Case -1
                    Dim newRow As DataSession.tabCreditorsRow
                    newRow = Parent.DataSet.tabCreditors.NewtabCreditorsRow
                    newRow.CreditorName = ""
                    newRow.CreditorNo = 0
                    newRow.VatID = ""
                    newRow.DebitorNo = 0
                    newRow.StoreNo = ""
                    Parent.DataSet.tabCreditors.AddtabCreditorsRow(newRow)
                    ' AcceptChanges leaves the new row Unchanged, so it does not show up as a
                    ' pending addition.
                    newRow.AcceptChanges()
                    Return newRow

                Case Else
                    Dim currentRow As DataSession.tabCreditorsRow
                    currentRow = Parent.DataSet.tabCreditors.FindByCreditorID(creditorID)
                    If currentRow Is Nothing Then
                        Throw New ApplicationException(
                            "Die Zeile des Kreditors zur ID " & creditorID.ToString &
                            " konnte nicht gefunden werden.")
                    Else
                        Return currentRow
                    End If

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Imports creditors that the table does not have yet. A creditor is new when no valid row has
    ''' the same CreditorNo. Existing creditors are left untouched and each import is logged.
    ''' </summary>
    Friend Sub ReadCreditorMasterData(ByVal creditorLog As Log,
                                   ByVal masterDataFileName As String)

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)   'codepage for Windows-1252

        Try
            ' The whole file is read only to test its length, so an empty file gets a clear
            ' message instead of failing later in ReadFields.
            If File.ReadAllBytes(masterDataFileName).Length = 0 Then
                Throw New CreditorMasterDataReadFailedException(
                    "Die ausgewählte Datei ist leer.")
            End If

            Using tfp As New FileIO.TextFieldParser(masterDataFileName, enc)
                tfp.TextFieldType = FileIO.FieldType.Delimited
                tfp.SetDelimiters(";")
                tfp.TrimWhiteSpace = True
                tfp.HasFieldsEnclosedInQuotes = True

                ' An export that begins with the quoted "DTVF" marker has a preamble line.
                ' Skipping it makes the next line the column header row.
                If tfp.PeekChars(7) = """DTVF"";" Then tfp.ReadLine()

                ' Array.IndexOf matches the header text exactly and returns -1 when a column is
                ' missing. The four indexes are then used for every data row.
                Dim fields() As String = tfp.ReadFields
                Dim creditorNo As Integer = Array.IndexOf(fields, "Konto")
                Dim compNo As Integer = Array.IndexOf(fields, "Name (Adressattyp Unternehmen)")
                Dim ustID As Integer = Array.IndexOf(fields, "EU-UStID")
                Dim countryKey As Integer = Array.IndexOf(fields, "EU-Land")

                ' All four columns are required. If any one is missing, the file is rejected
                ' before any row is imported.
                If creditorNo = -1 Or compNo = -1 Or ustID = -1 Or countryKey = -1 Then
                    Throw New CreditorMasterDataReadFailedException(
                        "Die Datei konnte nicht erkannt werden.
                                                                    Es handelt sich nicht um einen Datev-Kreditoren-Export.")
                End If

                While Not tfp.EndOfData

                    Dim newCreditorNumber As Integer
                    fields = tfp.ReadFields
                    Dim newName As String = fields(compNo)

                    ' Rows with a blank company name are skipped completely.
                    If Not String.IsNullOrWhiteSpace(newName) Then

                        ' CInt throws on a non-numeric account. The exception leaves the method
                        ' through the rethrow below, and rows imported before that point stay in
                        ' the table.
                        newCreditorNumber = CInt(fields(creditorNo))

                        Dim newUstID As String = fields(ustID)
                        Dim newCountry As String = fields(countryKey)

                        Dim existingCreditorRowList As List(Of DataSession.tabCreditorsRow) =
                            Parent.DataSet.tabCreditors.Where(
                            Function(currentRow As DataSession.tabCreditorsRow)
                                Return currentRow.IsValidRow AndAlso
                                        currentRow.CreditorNo = newCreditorNumber
                            End Function).ToList

                        If existingCreditorRowList Is Nothing OrElse existingCreditorRowList.Count = 0 Then

                            Dim newCreditorRow As DataSession.tabCreditorsRow

                            newCreditorRow = Parent.DataSet.tabCreditors.NewtabCreditorsRow
                            newCreditorRow.CreditorName = newName
                            newCreditorRow.CreditorNo = newCreditorNumber
                            ' The country key and the ID are joined with no separator, for example
                            ' "XX" and "123" give "XX123".
                            newCreditorRow.VatID = newCountry & newUstID
                            newCreditorRow.DebitorNo = 0
                            newCreditorRow.StoreNo = ""

                            Parent.DataSet.tabCreditors.AddtabCreditorsRow(newCreditorRow)

                            ' Imported rows are accepted straight away, so they are not pending
                            ' additions.
                            newCreditorRow.AcceptChanges()

                            creditorLog.WriteEntry(ILog.ErrorLogTypes.Information, "Neuer Kreditor" & vbNewLine &
                                                   "Name: " & newCreditorRow.CreditorName)

                        End If

                    End If

                End While

            End Using

        Catch ex As Exception
            ' The rethrow keeps the original exception and stack trace for the caller.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' The placeholder ID always reports as used. Any other ID counts as used when at least one
    ''' tabZUSA row refers to it.
    ''' </summary>
    Friend Function IsCreditorUsed(ByVal creditorId As Integer) As Boolean

        If creditorId = -1 Then Return True

        Return Parent.InvoiceDataSet.tabZUSA.Where(
                Function(e As InvoiceDataSet.tabZUSARow)
                    Return e.CreditorID = creditorId
                End Function).Any

    End Function

    ''' <summary>
    ''' Returns validation failures grouped under a label built as "name, number", for example
    ''' "Sample, 70001". Only rows with at least one failure are added.
    ''' </summary>
    Friend Function ValidateAll() As Dictionary(Of String, List(Of ValidateResult))

        Dim result As New Dictionary(Of String, List(Of ValidateResult))

        ' The progress maximum is the full row count, including rows the loop skips.
        Parent.OnProgressInit("Kreditoren prüfen...", 0,
                              Parent.DataSet.tabCreditors.Rows.Count, False)

        For Each row As DataSession.tabCreditorsRow In Parent.DataSet.tabCreditors.Rows

            If row.IsValidRow AndAlso row.CreditorID <> -1 Then

                Parent.OnProgressNext("Kreditoren prüfen...")

                Dim rowValidationResult As List(Of ValidateResult) = ValidateRow(row)

                If rowValidationResult IsNot Nothing AndAlso rowValidationResult.Count > 0 Then
                    result.AddValidateResults(row.CreditorName & ", " & row.CreditorNo.ToString,
                                              rowValidationResult)
                End If

            End If

        Next

        Parent.OnProgressEnd()

        Return result

    End Function

    ''' <summary>
    ''' Old column errors are cleared first, so only the messages from this run stay on the row.
    ''' Every column of tabCreditors is passed to ValidateValue, so a new column needs its own Case
    ''' there, or validation throws.
    ''' </summary>
    Private Function ValidateRow(ByVal creditorRow As DataSession.tabCreditorsRow) As List(Of ValidateResult)

        Dim result As New List(Of ValidateResult)

        creditorRow.ClearErrors()

        For i As Integer = 0 To Parent.DataSet.tabCreditors.Columns.Count - 1

            Dim tabCol As DataColumn = Parent.DataSet.tabCreditors.Columns(i)
            ' ToString turns a DBNull value into an empty string, which the blank checks in
            ' ValidateValue then handle.
            Dim currentValidationResult As ValidateResult =
                ValidateValue(creditorRow(tabCol).ToString, tabCol.ColumnName, creditorRow.CreditorID)

            If Not currentValidationResult.IsValid Then
                ' The message text is looked up by MessageID and filled with MsgParams, then
                ' stored as the column error on the row.
                creditorRow.SetColumnError _
                    (tabCol.ColumnName,
                     Converter.Messenger.Message _
                            (currentValidationResult.MessageID).Text(currentValidationResult.MsgParams))
                result.Add(currentValidationResult)
            End If

        Next

        Return result

    End Function

    ''' <summary>
    ''' The field name comes from GetControlDataProperty and must match one of the cases in
    ''' ValidateValue.
    ''' </summary>
    Friend Function ValidateTextBox(ByVal tb As TextBox, ByVal creditorID As Integer) As ValidateResult

        If tb Is Nothing Then
            Throw New ApplicationException("Leeres Control übergeben.")
        End If

        Dim value As String = tb.Text
        Dim fieldName As String = GetControlDataProperty(tb)

        Return ValidateValue(value, fieldName, creditorID)

    End Function

    ''' <summary>
    ''' Each case sets IsValid to False only on failure. Columns without checks return the result
    ''' unchanged.
    ''' </summary>
    Private Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, ByVal creditorID As Integer) As ValidateResult

        Dim result As New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName

            Case "CreditorID", "StoreNo"
                'things done with this automatic things -> no validation needed

            Case "CreditorName"
                If Not _creditorNameValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = CInt(_creditorNameValidator.GeneralMessage)
                    result.InvalidFieldName = "CreditorName"
                End If

            Case "CreditorNo"

                ' The bounds are reloaded on every call, so a change to the mandate settings
                ' applies at once. With a range of 70000 to 99999, the value "65000" fails with
                ' MsgParams {"70000", "99999"}.
                With Parent.MandateSettings.MandateSettingsRow
                    _creditorNoValidator.LowerBound = .CreditorAccountFrom
                    _creditorNoValidator.UpperBound = .CreditorAccountTo
                End With

                If Not _creditorNoValidator.Validate(value) Then
                    With result
                        .IsValid = False
                        .MessageID = CInt(_creditorNoValidator.GeneralMessage)
                        .MsgParams = New String() {_creditorNoValidator.LowerBound.ToString,
                                                   _creditorNoValidator.UpperBound.ToString}
                        .InvalidFieldName = "CreditorNo"
                    End With
                    ' Leaving here means the uniqueness check never runs CInt on a value that
                    ' failed validation.
                    Exit Select
                End If

                ' Looks for another valid row with the same number. The row being edited is
                ' excluded by its own CreditorID, so saving it unchanged is not reported as a
                ' duplicate.
                Dim creditorRow As List(Of DataSession.tabCreditorsRow) _
                    = Parent.DataSet.tabCreditors.Where _
                        (Function(currentRow As DataSession.tabCreditorsRow)
                             Return currentRow.IsValidRow AndAlso
                                    currentRow.CreditorID <> creditorID And
                                    currentRow.CreditorNo() = CInt(value)
                         End Function).ToList

                If creditorRow IsNot Nothing AndAlso creditorRow.Count > 0 Then
                    result.IsValid = False
                    result.MessageID = 163
                    result.InvalidFieldName = "CreditorNo"
                End If

            Case "VatID"
                ' A blank VAT ID is valid. A non-blank one must pass the UstID validator.
                If value.Trim = "" Then
                    Exit Select
                ElseIf Not _vatIDValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = CInt(_vatIDValidator.GeneralMessage)
                End If

            Case "DebitorNo"

                ' A blank debitor number is accepted here, before the validator is reached, so its
                ' EmptyAllowed setting does not apply on this path.
                If value.Trim = "" Then
                    Exit Select
                End If

                With Parent.MandateSettings.MandateSettingsRow
                    _debitorNoValidator.LowerBound = .DebitorAccountFrom
                    _debitorNoValidator.UpperBound = .DebitorAccountTo
                End With

                If Not _debitorNoValidator.Validate(value) Then
                    With result
                        .IsValid = False
                        .MessageID = CInt(_debitorNoValidator.GeneralMessage)
                        .MsgParams = New String() {_debitorNoValidator.LowerBound.ToString,
                                                   _debitorNoValidator.UpperBound.ToString}
                        .InvalidFieldName = "DebitorNo"
                    End With

                End If

                'nur weil sie im mandatssez angezeigt wird ist sie noch nicht Pflicht

            Case Else
                ' Reached for any column name that has no Case above, whether it comes from a
                ' table column or from a text box binding.
                Throw New ApplicationException(
                    "Unbekanntes Feld " &
                    dataColumnName &
                    " in Validierung Creditors.")

        End Select

        Return result

    End Function

End Class
