' Reads one rule from the older booking-rule tables and converts it into the RuleData shape that
' RuleExportImport saves and imports. Columns present in the older layout are copied, and the rest
' get fixed defaults. Each sub-rule's operator is rewritten by GetNewFieldOperator. Its field name
' is rebuilt from tabBookingFieldNames by GetNewFieldName, which throws when the translated name
' is not an EM3Mapping rule field name, so one unknown field aborts the whole rule.
Imports System.Data
Imports EM3.V2.Base

Public Class RuleExportImportV1
    ''' <summary>
    ''' All three tables must be present, and the result is Nothing unless exactly one rule row has
    ''' the id. Values are assigned without explicit conversion, relying on VB's implicit conversion
    ''' to each RuleData property type.
    ''' </summary>
    Public Shared Function ReadMandateBookingRuleEM3(ds As DataSet, ruleId As Integer) As RuleData
        Dim rd As RuleData = Nothing
        Dim dtRules = ds.Tables("tabBookingRules")
        If dtRules Is Nothing Then
            Throw New ApplicationException("tabBookingRules not found")
        End If
        Dim dtSubRules = ds.Tables("tabBookingSubRules")
        If dtSubRules Is Nothing Then
            Throw New ApplicationException("tabBookingSubRules not found")
        End If
        Dim dtFieldNames = ds.Tables("tabBookingFieldNames")
        If dtFieldNames Is Nothing Then
            Throw New ApplicationException("tabBookingFieldNames not found")
        End If

        Dim foundRuleRows = dtRules.Select($"WholeRuleID = '{ruleId}'")
        If foundRuleRows.Count <> 1 Then
            Return Nothing
        End If

        Dim rr = foundRuleRows(0)
        rd = New RuleData
        rd.Name = rr("WholeRuleName")
        rd.ExpenseAccountA = rr("ExpenseAccountA")
        rd.ExpenseAccount2 = rr("ExpenseAccount2")
        rd.BookingKey = rr("BookingKey")
        rd.BookingText = rr("BookingText")

        rd.MarkInvoice = False
        rd.InvoiceFormatIxnoviaID = rr("InvoiceTypeID")

        rd.ValidFromMonth = rr("ValidFromMonth")
        rd.ValidFromYear = rr("ValidFromYear")

        rd.Datev_L_L_Code = rr("Datev_L_L_Code")
        rd.Comment = ""
        ' 100 is the lowest value in the mandate band AdjustPriority applies, so a mandate import
        ' keeps it unchanged.
        rd.Priority = 100
        rd.CostCenter = rr("UsedCostCenter")
        rd.CostUnit = ""
        ' Cost-center info is skipped exactly when the copied cost center is blank. Cost-unit info
        ' is always skipped because no cost unit is copied.
        rd.SkipCostCenterInfo = String.IsNullOrWhiteSpace(rd.CostCenter)
        rd.SkipCostUnitInfo = True
        rd.EuInfo = -1
        rd.IsActive = True
        rd.SubRules = New List(Of SubRuleData)
        Dim filterSubRules = $"WholeRuleID = '{ruleId}'"
        Dim foundSubRuleRows = dtSubRules.Select(filterSubRules)
        For Each trow In foundSubRuleRows
            Dim sr As New SubRuleData
            sr.Name = trow("SubRuleName")
            sr.Position = trow("Position")
            sr.ForeRunnerOperator = trow("ForeRunnerOperator")
            sr.OpenBrackets = trow("OpenBrackets")
            sr.FieldOperator = GetNewFieldOperator(trow("FieldOperator"))
            sr.FieldValue = trow("FieldValue")
            ' Field names are looked up by the old sub-rule's own SubRuleID, not by the rule id.
            sr.FieldName = GetNewFieldName(dtFieldNames, trow("SubRuleID"))
            sr.ClosingBrackets = trow("ClosingBrackets")
            rd.SubRules.Add(sr)
        Next
        Return rd
    End Function


    ''' <summary>
    ''' Builds the old name as "main.sub" in lower case. The main part is the field row that is its
    ''' own parent (ParentFieldNameID = FieldNameID), and the sub part is the row that is not. A
    ''' part with zero or several matching rows stays empty, so a lone main field "Belegebene"
    ''' yields "belegebene.".
    ''' </summary>
    Private Shared Function GetNewFieldName(dtFieldNames As DataTable, subRuleId As Integer) As String
        ' Keys are lower case to match the lowered name. A listed name is replaced, e.g.
        ' "positionsebene.bezeichnung" becomes "positionsebene.artikeltext", and any other name
        ' passes through unchanged.
        Dim dictFields = New Dictionary(Of String, String) From {
            {"gruppenebene.bezeichnung des rechnungsändernden postens", "belegebene.bezeichnung des rechnungsändernden postens"},
            {"gruppenebene.bezeichnung der rechnungsändernden posten", "belegebene.bezeichnung des rechnungsändernden postens"},
            {"gruppenebene.steuersatz des rechnungsändernden postens", "belegebene.steuersatz des rechnungsändernden postens"},
            {"positionsebene.bezeichnung des rechnungsändernden postens", "belegebene.bezeichnung des rechnungsändernden postens"},
            {"positionsebene.bezeichnung der rechnungsändernden posten", "belegebene.bezeichnung des rechnungsändernden postens"},
            {"positionsebene.steuersatz des rechnungsändernden postens", "belegebene.steuersatz des rechnungsändernden postens"},
            {"belegebene.lieferadresse", "belegebene.empfängeradresse"},
            {"belegebene.liefername", "belegebene.empfängername"},
            {"belegebene.abrechnungszeitraum / leistungsmonat", "belegebene.leistungszeitraum"},
            {"belegebene.bruttobetrag", "belegebene.brutto"},
            {"belegebene.ust-id nr.", "?? Wessen UstIdnr?"},
            {"gruppenebene.bezeichnung der summe", "gruppenebene.summenbezeichnung"},
            {"positionsebene.artikelbeschreibung", "positionsebene.artikeltext"},
            {"positionsebene.artikel-beschreibung", "positionsebene.artikeltext"},
            {"positionsebene.artikelbezeichnung", "positionsebene.artikeltext"},
            {"positionsebene.artikel", "??"},
            {"positionsebene.carbo-artikelnummer", "??"},
            {"positionsebene.beschreibung", "positionsebene.artikeltext"},
            {"positionsebene.bezeichnung", "positionsebene.artikeltext"},
            {"positionsebene.einheit", "??"},
            {"positionsebene.leistung", "??"},
            {"positionsebene.leistung / bezeichnung", "??"},
            {"positionsebene.leistungsbeschreibung", "??"},
            {"positionsebene.netto-positionsbetrag", "positionsebene.gesamtpreisnetto"},
            {"positionsebene.obj.nr.", "positionsebene.filialnummer"},
            {"positionsebene.store nr. der rechnungsposition", "positionsebene.filialnummer"},
            {"positionsebene.storenr der rechnungsposition", "positionsebene.filialnummer"},
            {"positionsebene.weitere artikel-beschreibung", "positionsebene.artikelzusatztext"},
            {"positionsebene.weitere zeilen ""bezeichnung""", "positionsebene.artikelzusatztext"},
            {"datev-konto.", "kontierposten.konto"},
            {"bruttobetrag.", "??"},
            {"kontensummen.", "??"},
            {"mwst %.", "??"}
         }
        Dim newFieldName = ""
        Dim filterMainField = $"SubRuleID = '{subRuleId}' AND ParentFieldNameID=FieldNameID"
        Dim filterSubField = $"SubRuleID = '{subRuleId}' AND ParentFieldNameID<>FieldNameID"
        ' Valid targets are the RuleFieldName values of every EM3Mapping entry. Contains below
        ' compares them case-sensitively.
        Dim rulenewfieldNames = EM3Mapping.All.Select(Function(e) e.RuleFieldName).ToList

        ' Any failure while reading the field rows, such as a FieldName that cannot convert to
        ' String, is rethrown with the SubRuleId attached.
        Try
            Dim mainFieldName = ""
            Dim subFieldName = ""
            Dim foundRowsMain = dtFieldNames.Select(filterMainField)
            If foundRowsMain.Count = 1 Then
                mainFieldName = foundRowsMain(0)("FieldName")
            End If
            Dim foundRowsSub = dtFieldNames.Select(filterSubField)
            If foundRowsSub.Count = 1 Then
                subFieldName = foundRowsSub(0)("FieldName")
            End If
            newFieldName = mainFieldName.ToLower + "." + subFieldName.ToLower

            If dictFields.ContainsKey(newFieldName) Then
                newFieldName = dictFields(newFieldName)
            End If
        Catch ex As Exception
            Throw New ApplicationException($"tabBookingFieldNames not valid for SubRuleId={subRuleId}", ex)
        End Try

        ' This check sits outside the Try, so its message is not wrapped again. A name that
        ' survives translation but is not a known rule field stops the conversion.
        If Not rulenewfieldNames.Contains(newFieldName) Then
            Throw New ApplicationException($"new field name '{newFieldName}' not valid for SubRuleId={subRuleId}")
        End If
        Return newFieldName

    End Function

    ''' <summary>
    ''' Maps the German phrase operators to their new identifiers, e.g. "ist nicht leer" to
    ''' "NichtLeer". Any value not listed, including one already in the new form, is returned
    ''' unchanged.
    ''' </summary>
    Private Shared Function GetNewFieldOperator(oldFieldOperator As String) As String
        Dim r = oldFieldOperator
        Select Case oldFieldOperator
            Case "enthält"
                r = "enthaelt"
            Case "enthält nicht"
                r = "enthaeltNicht"
            Case "beginnt mit"
                r = "beginntMit"
            Case "beginnt nicht mit"
                r = "beginntNichtMit"
            Case "endet mit"
                r = "endetMit"
            Case "endet nicht mit"
                r = "endetNichtMit"
            Case "ist leer"
                r = "leer"
            Case "ist nicht leer"
                r = "NichtLeer"
        End Select
        Return r
    End Function


End Class
