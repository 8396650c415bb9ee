' Defines the shared base for editing the sub-rules of a whole rule, where subclasses own the data
' table and persistence and this class supplies the common logic. The lookup views for the editor
' are built fresh on every call as small in-memory DataTables wrapped in sorted DataViews. Those
' views cover priorities, EU info, preceding logic operators, field operators and opening and
' closing brackets. Each sub-rule row is turned into a user text and a parser text, and a finished
' parser text can be checked with FormulaParser. Sub-rules of one whole rule are ordered by their
' "Position" column in SubRuleDataTable, which the closing-bracket view and the position swaps
' read and change in place.
Imports Ixnovia.Base

Public MustInherit Class SubRuleBase
    Implements ISubRules

#Region "Property"

    ''' <summary>
    ''' Rows of this table must carry "WholeRuleID", "Position", "OpenBrackets" and
    ''' "ClosingBrackets", because GetHighestPosition and ClosingBracketsView filter and count on
    ''' those columns; rows are skipped unless IsValidRow holds.
    ''' </summary>
    Friend MustOverride ReadOnly Property SubRuleDataTable As DataTable

    ''' <summary> Liefert eine Instanz eines Invoiceparsers für die angegebene Rechnungsart </summary>
    Friend MustOverride Function GetInvoiceParser(invoiceFormatIxnoviaID As Integer) As Global.EM3.V2.InvoiceFormats.IInvoiceParser

    ''' <summary>
    ''' Implemented by subclasses and not called from the base; the position and whole-rule ID
    ''' identify which ordering to react to.
    ''' </summary>
    Friend MustOverride Sub PositionAfterChange(position As Integer, wholeRuleID As Integer)

    ''' <summary>
    ''' Both position swaps below require this to return exactly one row for the given position and
    ''' whole rule, otherwise they throw RuleEditFailedException.
    ''' </summary>
    Friend MustOverride Function GetCurrentPositionSubRules(position As Integer, ruleID As Integer) As List(Of DataRow)

    Friend MustOverride Function ValidateWholeRule(ruleID As Integer) As ValidateResult

    Friend MustOverride Sub DeleteWholeRule(ruleID As Integer)

    Friend MustOverride Function CopyWholeRule(ruleID As Integer) As Integer

    ''' <summary>
    ''' ValidateSubRuleFieldNames searches the returned name for the text "kein", so the value must
    ''' be the stored field name of that sub-rule.
    ''' </summary>
    Public MustOverride Function GetSubRuleFieldName(subRuleID As Integer) As String Implements ISubRules.GetSubRuleFieldName

    Public MustOverride ReadOnly Property FieldNameView(invoiceFormatIxnoviaID As Integer) As Dictionary(Of FieldNameTreeView.FieldNameNodeTagInfo, List(Of FieldNameTreeView.FieldNameNodeTagInfo)) Implements ISubRules.FieldNameView

    Public MustOverride ReadOnly Property WholeRuleText(ruleID As Integer, validate As Boolean) As RuleTextResult Implements ISubRules.WholeRuleText

    Public MustOverride Sub SaveFieldName(subRuleID As Integer, fieldName As FieldNameTreeView.FieldNameNodeTagInfo) Implements ISubRules.SaveFieldName

    Public MustOverride Sub DeleteSubRule(subRuleID As Integer) Implements ISubRules.DeleteSubRule
    Public MustOverride ReadOnly Property SubRuleRow(subRuleID As Integer, ruleID As Integer, invoiceFormatIxnoviaID As Integer) As DataRow Implements ISubRules.SubRuleRow


    ''' <summary> Interne Sicht für die Prioritäten </summary>
    Public Function PriorityView(min As Integer, max As Integer) As DataView

        'Tabelle erzeugen
        Dim priorityTable As New DataTable
        ' Display text column; the numeric column below is the sort key of the returned view.
        priorityTable.Columns.Add("EnumName", GetType(String))
        priorityTable.Columns.Add("EnumNo", GetType(Integer))

        ' The loop is inclusive on both ends, so min=1 and max=3 gives three rows; if min is
        ' greater than max the table stays empty.
        For prio As Integer = min To max

            Dim priorityRow As DataRow = priorityTable.NewRow

            ' The min test comes first, so when min equals max the single row gets only the
            ' "Niedrigste" suffix.
            If prio = min Then
                priorityRow("EnumName") = prio.ToString & " - Niedrigste"
            ElseIf prio = max Then
                priorityRow("EnumName") = prio.ToString & " - Höchste"
            Else
                priorityRow("EnumName") = prio.ToString
            End If

            priorityRow("EnumNo") = prio

            priorityTable.Rows.Add(priorityRow)
        Next

        ' Committing leaves every row in the Unchanged state, which DataViewRowState.CurrentRows
        ' still shows; the same pattern is used by all the other views here.
        priorityTable.AcceptChanges()

        Return New DataView(priorityTable, "", "EnumNo", DataViewRowState.CurrentRows)

    End Function

    ''' <summary>
    ''' Builds one row per EuInfoTypes member, with underscores turned into spaces for display, and
    ''' sorts the view by the numeric enum value.
    ''' </summary>
    Public ReadOnly Property EuInfoView As DataView
        Get
            'Tabelle erzeugen
            Dim euInfoTable As New DataTable
            euInfoTable.Columns.Add("EnumName", GetType(String))
            euInfoTable.Columns.Add("EnumType", GetType(Integer))

            Dim euInfoType As EuInfoTypes
            ' Enum.GetValues returns the members in the enum's declared values, so aliases with
            ' equal values would produce duplicate rows.
            For Each euInfoType In [Enum].GetValues(GetType(EuInfoTypes))

                Dim euInfoRow As DataRow = euInfoTable.NewRow

                euInfoRow("EnumName") = euInfoType.ToString.Replace("_", " ")
                euInfoRow("EnumType") = euInfoType

                euInfoTable.Rows.Add(euInfoRow)

            Next

            euInfoTable.AcceptChanges()

            Return New DataView(euInfoTable, "", "EnumType", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Resets a sub-rule at position 0 to have no preceding operator and no brackets, and commits
    ''' that row at once.
    ''' </summary>
    Private Sub CorrectSubRule(subRule As DataRow)

        Dim isFirstPosition As Boolean = True

        If CInt(subRule("Position")) <> 0 Then
            isFirstPosition = False
        End If

        If isFirstPosition = True Then

            subRule("ForeRunnerOperator") = "kein"
            subRule("OpenBrackets") = "keine"
            subRule("ClosingBrackets") = "keine"

            subRule.AcceptChanges()

        End If

    End Sub

    ''' <summary> Liefert eine interne Sicht für die Felder des Rechnungsformats </summary>
    Public Function GetFieldNameTreeViewMapping(invoiceFormatMappings As List(Of Global.EM3.V2.Base.EM3MappingType)) As Dictionary(Of FieldNameTreeView.FieldNameNodeTagInfo, List(Of FieldNameTreeView.FieldNameNodeTagInfo))

        ' Each key is a level node and each value lists the field nodes under it; the trailing
        ' "Kein" entry is the only one with a Nothing value.
        Dim fieldNameMapping As New Dictionary(Of FieldNameTreeView.FieldNameNodeTagInfo, List(Of FieldNameTreeView.FieldNameNodeTagInfo))

        ' Felder nach Ebenen gruppieren
        Dim levels As New Dictionary(Of String, List(Of Global.EM3.V2.Base.EM3Mapping))

        ' Levels are taken from all known mappings by the lower-case prefix of RuleFieldName; a
        ' mapping matching none of the four prefixes does not appear in the result.
        levels("Belegebene") = (From mapping As Global.EM3.V2.Base.EM3Mapping In Global.EM3.V2.Base.EM3Mapping.All
                                Where mapping.RuleFieldName.StartsWith("belegebene")
                                Select mapping).ToList

        levels("Gruppenebene") = (From mapping As Global.EM3.V2.Base.EM3Mapping In Global.EM3.V2.Base.EM3Mapping.All
                                  Where mapping.RuleFieldName.StartsWith("gruppenebene")
                                  Select mapping).ToList

        levels("Positionsebene") = (From mapping As Global.EM3.V2.Base.EM3Mapping In Global.EM3.V2.Base.EM3Mapping.All
                                    Where mapping.RuleFieldName.StartsWith("positionsebene")
                                    Select mapping).ToList

        levels("Kontierposten") = (From mapping As Global.EM3.V2.Base.EM3Mapping In Global.EM3.V2.Base.EM3Mapping.All
                                   Where mapping.RuleFieldName.StartsWith("kontierposten")
                                   Select mapping).ToList

        For Each level As KeyValuePair(Of String, List(Of Global.EM3.V2.Base.EM3Mapping)) In levels

            Dim isValid As Boolean = True
            Dim levelName As String = ""
            Dim nodeType As FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes = FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes.None

            ' A level with no mappings at all is skipped before any node is built.
            If level.Value Is Nothing OrElse level.Value.Count = 0 Then
                isValid = False
            End If

            If isValid Then
                levelName = level.Key
                nodeType = FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes.LevelName

                Dim levelNode As New FieldNameTreeView.FieldNameNodeTagInfo(levelName, nodeType, Nothing)
                Dim columnNodes As New List(Of FieldNameTreeView.FieldNameNodeTagInfo)

                ' Nur Felder, die das Rechnungsformat kennt
                For Each mapping As Global.EM3.V2.Base.EM3Mapping In level.Value
                    ' Keeps a field only when the invoice format supports its mapping type, so a
                    ' level whose fields are all unsupported is also omitted below.
                    If invoiceFormatMappings.Contains(mapping.Type) Then
                        columnNodes.Add(New FieldNameTreeView.FieldNameNodeTagInfo(mapping.RuleFieldName, FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes.ColumName, mapping))
                    End If
                Next

                If columnNodes.Any Then
                    fieldNameMapping.Add(levelNode, columnNodes)
                End If
            End If

        Next

        ' Added after the levels so the tree always offers a "Kein" choice, even when no level
        ' qualifies.
        fieldNameMapping.Add(New FieldNameTreeView.FieldNameNodeTagInfo("Kein", FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes.None, Nothing), Nothing)

        Return fieldNameMapping

    End Function

    ''' <summary>
    ''' Liefert eine Liste der Platzhalter im text
    ''' </summary>
    Friend Shared Function GetPlaceholders(text As String) As List(Of String)

        ' Returns placeholders including their angle brackets, in the order they appear; an empty
        ' text yields an empty list.
        Dim placehodlerList As New List(Of String)

        Dim inPlaceholder As Boolean = False
        Dim currentPlacholderName As String = ""

        For textPos As Integer = 0 To text.Length - 1

            Dim currentChar As String = text.Chars(textPos).ToString()

            ' A new "<" restarts collection and drops any unfinished name, so "<a<b>" yields only
            ' "<b>".
            If currentChar = "<" Then
                inPlaceholder = True
                currentPlacholderName = text.Chars(textPos)
                Continue For

            ElseIf currentChar = ">" Then
                ' A ">" outside a placeholder is ignored, and a "<" that is never closed is not
                ' added; "x <y> z <w" yields just "<y>".
                If inPlaceholder Then
                    currentPlacholderName &= text.Chars(textPos)
                    placehodlerList.Add(currentPlacholderName)
                    currentPlacholderName = ""
                    inPlaceholder = False
                End If

                Continue For

            Else
                If inPlaceholder Then
                    currentPlacholderName &= text.Chars(textPos)
                End If
            End If

        Next

        Return placehodlerList

    End Function

    ''' <summary>
    ''' Position 0 is excluded, so a whole rule whose rows sit at positions 0, 1 and 3 returns 3,
    ''' and one with no rows beyond position 0 returns 0.
    ''' </summary>
    Public Function GetHighestPosition(wholeRuleID As Integer) As Integer

        Dim highestPosition As Integer = 0

        ' Alle Relvant einlesen die die gewünschte WholeRuleID haben
        Dim relevants As EnumerableRowCollection(Of DataRow) = (From currentRow As DataRow In SubRuleDataTable
                                                                Where currentRow.IsValidRow AndAlso CInt(currentRow("WholeRuleID")) = wholeRuleID AndAlso
                                                                CInt(currentRow("Position")) <> 0
                                                                Order By currentRow("Position"))

        Dim listOfPositions = (From currentRow As DataRow In relevants
                               Select CInt(currentRow("Position"))).ToList

        If listOfPositions IsNot Nothing AndAlso listOfPositions.Count > 0 Then
            ' The query is ordered by Position, so the last element is the maximum.
            highestPosition = listOfPositions.Last()
        End If

        Return highestPosition

    End Function

#End Region

#Region "Public Methods"

#Region "Textgenerierungen"

    ''' <summary>
    ''' Erzeugt den Usertext und den Parsertext für die übergebenen Felddaten
    ''' </summary>
    ''' <param name="subRule">Datenreihe entweder CurrentRow oder DefaultRow</param>
    Friend Function SubRuleText(subRule As DataRow) As RuleTextResult

        ' Only read in the function-operator branch below, where it is compared with IsFunction.
        Dim isFirst As Boolean = True
        Dim ruleTexts As RuleTextResult
        ruleTexts.UserText = ""
        ruleTexts.ParserText = ""

        ' Vorläuferoperator
        Dim foreRunner As String = ""
        ' The stored placeholders "kein" and "keine" are compared case-insensitively and become
        ' empty strings, so "Kein" set by the position swaps also counts as none.
        If Not (subRule("ForeRunnerOperator").ToString.ToLower() = "kein") Then
            foreRunner = subRule("ForeRunnerOperator").ToString()
        End If

        ' Auf
        Dim openBrackets As String = ""
        If Not (subRule("OpenBrackets").ToString.ToLower() = "keine") Then
            openBrackets = subRule("OpenBrackets").ToString()
        End If

        ' Zu
        Dim closingBrackets As String = ""
        If Not (subRule("ClosingBrackets").ToString.ToLower() = "keine") Then
            closingBrackets = subRule("ClosingBrackets").ToString()
        End If

        Dim fieldName As String = subRule("FieldName").ToString()
        Dim fieldValue As String = subRule("FieldValue").ToString()
        Dim fomularOperators As New FormulaOperators

        ' Both flags come from the operator definition looked up by the stored operator text; they
        ' pick between function-call syntax and infix syntax for the parser text.
        Dim IsFunction As Boolean = fomularOperators.GetOperator(subRule("FieldOperator").ToString()).IsFunction
        Dim HasParameterList As Boolean = fomularOperators.GetOperator(subRule("FieldOperator").ToString()).HasParameterList
        Dim parserText As String = ""

        If IsFunction Then
            If IsFunction = isFirst Then

                'Text aufbauen
                parserText = LTrim(foreRunner & " ") & openBrackets &
                             subRule("FieldOperator").ToString & "('" & fieldName.Trim & "'"

                If Not fieldValue.Trim = "" Then

                    ' With a parameter list, a value "a|b" and operator F the result becomes und
                    ' (F('Feld';'a';'b')) for foreRunner "und", open "(" and close ")"; empty
                    ' pieces between pipes are dropped.
                    If HasParameterList Then
                        'Bei mehreren Values(ExcludedList) per | in Liste auflösen und mit ; verketten
                        Dim values() As String = fieldValue.Trim.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries)
                        For Each value As String In values
                            parserText &= ";'" & value.Trim() & "'"
                        Next
                    Else
                        ' Without a parameter list the whole trimmed value becomes a single second
                        ' argument, even if it contains pipes.
                        parserText &= ";'" & fieldValue.Trim() & "'"
                    End If

                End If


                parserText &= ")" & closingBrackets
            End If
        Else
            ' Infix form for ordinary operators, for example und ('Feld' = '5') when the operator
            ' text is "=".
            parserText = LTrim(foreRunner & " ") & openBrackets &
                         "'" & fieldName.Trim & "' " & subRule("FieldOperator").ToString & " '" & fieldValue.Trim & "'" &
                         closingBrackets
        End If

        ' The user text always uses the infix form with the operator's display name, even for
        ' function operators, so user and parser texts differ for functions.
        Dim operatorForUser As String = fomularOperators.GetOperator(subRule("FieldOperator").ToString()).OperatorForUser

        Dim userText As String = LTrim(foreRunner & " ") & openBrackets &
                                   "'" & fieldName.Trim & "' " & operatorForUser & " '" & fieldValue.Trim & "'" &
                                   closingBrackets
        ruleTexts.ParserText = parserText
        ruleTexts.UserText = userText

        Return ruleTexts
    End Function

    ''' <summary>
    ''' Returns an empty string when the text is blank or parses without errors; otherwise returns a
    ''' German message followed by one parser error message per line.
    ''' </summary>
    Friend Function ValidateParserRuleText(ruleText As String) As String

        Dim result As String = ""
        Dim expression As FormulaParser.Expression

        ' A blank rule text is never handed to the parser and counts as valid.
        If Not ruleText.Trim = "" Then

            expression = New FormulaParser.Expression(ruleText)

            If expression.Errors.Count > 0 Then
                Dim errors As String = ""
                For Each e As FormulaParser.ParseError In expression.Errors

                    errors &= e.Message & vbCrLf

                Next
                result = "Die Regel ist fehlerhaft. Bitte überarbeiten Sie die Regel." & vbCrLf & "Details:" & vbCrLf & errors
            End If

        End If

        Return result

    End Function

#End Region

    ''' <summary>
    ''' The result comes only from the field-name check; ruleID and invoiceFormatIxnoviaID do not
    ''' affect it.
    ''' </summary>
    Friend Function ValidateSubRule(subRuleID As Integer, ruleID As Integer, invoiceFormatIxnoviaID As Integer) As ValidateResult

        With New ValidateResult
            .LogicObject = Me
        End With

        Return ValidateSubRuleFieldNames(subRuleID)

    End Function

    ''' <summary>
    ''' Valid unless the sub-rule's field name contains "kein"; String.Contains is ordinal and
    ''' case-sensitive here, so only that lower-case spelling triggers message 122.
    ''' </summary>
    Friend Function ValidateSubRuleFieldNames(subRuleID As Integer) As ValidateResult

        Dim result As New ValidateResult With {.LogicObject = Me}

        ' GetSubRuleFieldName is supplied by the subclass.
        If GetSubRuleFieldName(subRuleID).Contains("kein") Then
            result.IsValid = False
            result.MessageID = 122
        End If

        Return result

    End Function

#Region "Funktions-Options"

    ''' <summary>
    ''' Liefert eine interne Sicht für die VorläuferOperatoren
    ''' </summary>
    ''' <returns>DataView</returns>
    Public ReadOnly Property ForeRunnerView(position As Integer) As DataView Implements ISubRules.ForeRunnerView
        Get

            'Tabelle erzeugen
            Dim foreRunnerTable As New DataTable

            foreRunnerTable.Columns.Add("OperatorForUser", GetType(String))
            foreRunnerTable.Columns.Add("OperatorForParser", GetType(String))

            Dim logicOperators As New Dictionary(Of String, String)

            logicOperators.Add("Kein", "")
            ' Positions 0 and 1 offer only "Kein", since a sub-rule with no predecessor cannot be
            ' joined by "oder" or "und"; from position 2 on all three choices appear.
            If Not position <= 1 Then
                logicOperators.Add("Oder", "oder")
                logicOperators.Add("Und", "und")
            End If

            For Each op As KeyValuePair(Of String, String) In logicOperators

                Dim foreRunnerRow As DataRow = foreRunnerTable.NewRow

                foreRunnerRow("OperatorForUser") = op.Key
                foreRunnerRow("OperatorForParser") = op.Value
                foreRunnerTable.Rows.Add(foreRunnerRow)

            Next

            foreRunnerTable.AcceptChanges()

            ' Sorted by display text, giving the order Kein, Oder, Und.
            Return New DataView(foreRunnerTable, "", "OperatorForUser", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Liefert eine interne Sicht für die Feld-Operatoren
    ''' </summary>
    ''' <returns>DataView</returns>
    Public ReadOnly Property FieldOperatorView As DataView Implements ISubRules.FieldOperatorView
        Get
            'Tabelle erzeugen
            Dim fieldOperatorDataTable As New DataTable

            fieldOperatorDataTable.Columns.Add("NameForUser", GetType(String))
            fieldOperatorDataTable.Columns.Add("NameForFormulaParser", GetType(String))

            ' Lists every operator from a new FormulaOperators collection, which is the same
            ' source SubRuleText uses to resolve operator properties.
            For Each [operator] As FormulaOperator In New FormulaOperators

                Dim fieldOperatorRow As DataRow = fieldOperatorDataTable.NewRow

                fieldOperatorRow("NameForUser") = [operator].OperatorForUser
                fieldOperatorRow("NameForFormulaParser") = [operator].OperatorForParser

                fieldOperatorDataTable.Rows.Add(fieldOperatorRow)
            Next

            fieldOperatorDataTable.AcceptChanges()

            Return New DataView(fieldOperatorDataTable, "", "NameForUser", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Liefert eine interne Sicht für die ÖffnendeKlammern
    ''' </summary>
    ''' <returns>DataView</returns>
    Public ReadOnly Property OpenBracketsView As DataView Implements ISubRules.OpenBracketsView
        Get
            'Tabelle erzeugen
            Dim openBracketsDataTable As New DataTable

            ' IDs are the list indexes 0 to 5, and each ID equals the number of opening brackets
            ' in that entry.
            openBracketsDataTable.Columns.Add("ID", GetType(Integer))
            openBracketsDataTable.Columns.Add("Brackets", GetType(String))

            Dim openingBrackets As New List(Of String)

            openingBrackets.Add("Keine")
            openingBrackets.Add("(")
            openingBrackets.Add("((")
            openingBrackets.Add("(((")
            openingBrackets.Add("((((")
            openingBrackets.Add("(((((")

            For Each openingBracket As String In openingBrackets

                Dim openingBracketRow As DataRow = openBracketsDataTable.NewRow

                ' IndexOf is correct for the ID because every entry in the list is distinct.
                openingBracketRow("ID") = openingBrackets.IndexOf(openingBracket)
                openingBracketRow("Brackets") = openingBracket

                openBracketsDataTable.Rows.Add(openingBracketRow)
            Next

            openBracketsDataTable.AcceptChanges()

            Return New DataView(openBracketsDataTable, "", "ID", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Liefert eine interne Sicht für die Schließende Klammern
    ''' </summary>
    ''' <returns>DataView</returns>
    Public ReadOnly Property ClosingBracketsView(subRule As DataRow) As DataView Implements ISubRules.ClosingBracketsView
        Get
            ' Set to False once there are no relevant rows or no opening brackets, so no extra
            ' closing options are offered.
            Dim [continue] As Boolean = True

            ' Anzahl Klammer Auf suchen
            Dim openBracketsCount As Integer = 0

            ' Anzahl Klammer Zu ) suchen
            Dim closingBracketsCount As Integer = 0

            Dim allExistingOpenBrackets As New List(Of String)
            Dim allExistingClosingBrackets As New List(Of String)

            ' Schließende Klammern einlesne
            Dim closingBrackets As New List(Of String)

            ' Alle mögliche schließen Klammern vorbereiten
            closingBrackets.Add("Keine")
            ' Offers closing brackets up to the number still open in the rows before and including
            ' this one, plus enough choices to keep the row's own stored value selectable.
            Dim positionOfCurrentRow As Integer = 0
            ' A SubRuleID of -1 marks an unsaved row, which is treated as being placed after the
            ' current highest position.
            If CInt(subRule("SubRuleID")) = -1 Then
                ' Es handelt sich um eine neue Teigelregel, deswegen den Höchsten Wert  der bereits zugewiesene allfällig Regel holen und plus 1 zu addieren
                positionOfCurrentRow = GetHighestPosition(CInt(subRule("WholeRuleID"))) + 1
            Else
                positionOfCurrentRow = CInt(subRule("Position"))
            End If


            ' Prüfen ob das Feld eingetragen wurden
            ' Teilregeln bis zu dieser
            Dim relevants As List(Of DataRow) = (From currentRow As DataRow In SubRuleDataTable
                                                 Where currentRow.IsValidRow AndAlso CInt(currentRow("WholeRuleID")) = CInt(subRule("WholeRuleID")) AndAlso
                                                 Not CInt(currentRow("Position")) > positionOfCurrentRow).
                                                       ToList

            ' Prüfen ob es schon was mit gültigen Daten gibt. der Eintrag darf jedoch nicht dieser sein
            If relevants IsNot Nothing AndAlso relevants.Count() = 0 Then
                [continue] = False
            End If

            ' Es gibt schon Einträge, dann auch überprüfen ob sie gefüllt wurden 
            If [continue] = True Then
                allExistingOpenBrackets = (From currentRow As DataRow In relevants
                                           Where Not currentRow("OpenBrackets").ToString.ToLower = "keine"
                                           Select CStr(currentRow("OpenBrackets"))).ToList

                If allExistingOpenBrackets IsNot Nothing AndAlso allExistingOpenBrackets.Count = 0 Then
                    [continue] = False
                End If
            End If

            'Prüfen ob ein Eintrag dieser kleiner und ein Gültig Fieldname existiert und nicht auf kein ist
            If [continue] = True Then

                ' Alle Öffnende Klammern zusammen zähen
                For Each open In allExistingOpenBrackets
                    ' Brackets are counted by string length, so "((" adds 2; the open and close
                    ' values hold only bracket characters apart from the "keine" placeholder,
                    ' which is filtered out.
                    openBracketsCount += open.Trim.Length
                Next

                ' Alle Schliessende Klammern zusammen zählen
                allExistingClosingBrackets = (From currentRow As DataRow In relevants
                                              Where Not currentRow("ClosingBrackets").ToString.ToLower = "keine"
                                              Select CStr(currentRow("ClosingBrackets"))).ToList

                If allExistingClosingBrackets IsNot Nothing AndAlso allExistingClosingBrackets.Count > 0 Then
                    For Each closing As String In allExistingClosingBrackets
                        closingBracketsCount += closing.Trim.Length
                    Next
                End If

                ' Differenz der Klammern berechnen
                Dim differenz As Integer = openBracketsCount - closingBracketsCount

                ' For example, earlier opens "((" and "(" make 3 and one earlier ")" makes 1, so
                ' the difference is 2 and the list becomes Keine, ")", "))".
                If differenz = 0 Then
                    ' Es haben gleich viele Klammern geöffnet werden, wie geschlossen werden müssen.
                    ' Es stehen keine offene Klammern zur Verfügung
                Else

                    ' Es restieren noch Klammern die geschlossen werden sollten.
                    If differenz = 1 Then
                        closingBrackets.Add(")")
                    ElseIf differenz = 2 Then
                        closingBrackets.Add(")")
                        closingBrackets.Add("))")
                    ElseIf differenz = 3 Then
                        closingBrackets.Add(")")
                        closingBrackets.Add("))")
                        closingBrackets.Add(")))")
                    ElseIf differenz = 4 Then
                        closingBrackets.Add(")")
                        closingBrackets.Add("))")
                        closingBrackets.Add(")))")
                        closingBrackets.Add("))))")
                    ElseIf differenz >= 5 Then
                        closingBrackets.Add(")")
                        closingBrackets.Add("))")
                        closingBrackets.Add(")))")
                        closingBrackets.Add("))))")
                        closingBrackets.Add(")))))")

                        ' Es sind mehr Klammern zu geschlossen als eröffnet.
                    ElseIf differenz < 0 Then
                        Throw New RuleEditFailedException("Es sind mehr Klammern geschlossen (=" & closingBracketsCount.ToString & ") als geöffnet (=" & openBracketsCount.ToString & ").")
                    End If

                End If

            End If

            ' The row's own ClosingBrackets value is measured by trimmed length, and the options
            ' up to that length are added if they are missing, so its current choice still appears
            ' in the list.
            Dim countOfBrackets As Integer = 0

            'Klammern zu von der Teilregel erfassen
            countOfBrackets = subRule("ClosingBrackets").ToString.Trim.Length


            ' Schließende Klammern anfügen
            If countOfBrackets = 0 Then
                ' Es sind keine Klammern in der Teilregel eingetragen
            ElseIf countOfBrackets = 1 Then
                ' The Contains checks stop duplicates from being added when the open-bracket
                ' difference already supplied the same entries.
                If closingBrackets.Contains(")") = False Then
                    closingBrackets.Add(")")
                End If
            ElseIf countOfBrackets = 2 Then
                If closingBrackets.Contains(")") = False Then
                    closingBrackets.Add(")")
                End If

                If closingBrackets.Contains("))") = False Then
                    closingBrackets.Add("))")
                End If

            ElseIf countOfBrackets = 3 Then
                If closingBrackets.Contains(")") = False Then
                    closingBrackets.Add(")")
                End If

                If closingBrackets.Contains("))") = False Then
                    closingBrackets.Add("))")
                End If

                If closingBrackets.Contains(")))") = False Then
                    closingBrackets.Add(")))")
                End If
            ElseIf countOfBrackets = 4 Then
                If closingBrackets.Contains(")") = False Then
                    closingBrackets.Add(")")
                End If

                If closingBrackets.Contains("))") = False Then
                    closingBrackets.Add("))")
                End If

                If closingBrackets.Contains(")))") = False Then
                    closingBrackets.Add(")))")
                End If

                If closingBrackets.Contains("))))") = False Then
                    closingBrackets.Add("))))")
                End If
            ElseIf countOfBrackets >= 5 Then
                If closingBrackets.Contains(")") = False Then
                    closingBrackets.Add(")")
                End If

                If closingBrackets.Contains("))") = False Then
                    closingBrackets.Add("))")
                End If

                If closingBrackets.Contains(")))") = False Then
                    closingBrackets.Add(")))")
                End If

                If closingBrackets.Contains("))))") = False Then
                    closingBrackets.Add("))))")
                End If

                If closingBrackets.Contains(")))))") = False Then
                    closingBrackets.Add(")))))")
                End If
            End If

            'Tabelle erzeugen
            Dim closingBracketsDataTable As New DataTable
            closingBracketsDataTable.Columns.Add("ID", GetType(Integer))
            closingBracketsDataTable.Columns.Add("Brackets", GetType(String))

            For Each closingBracket As String In closingBrackets

                Dim closingBracketRow As DataRow = closingBracketsDataTable.NewRow

                ' IDs follow list order, so sorting by ID keeps Keine first and then the brackets
                ' by increasing length.
                closingBracketRow("ID") = closingBrackets.IndexOf(closingBracket)
                closingBracketRow("Brackets") = closingBracket

                closingBracketsDataTable.Rows.Add(closingBracketRow)
            Next

            closingBracketsDataTable.AcceptChanges()

            Return New DataView(closingBracketsDataTable, "", "ID", DataViewRowState.CurrentRows)

        End Get
    End Property
#End Region


    ''' <summary>
    ''' Die Positionsebene einer Regel hochstufen
    ''' </summary>
    ''' <param name="position">Position der zu bearbeitenden SubRule</param>
    Public Sub PositionDownRule(position As Integer, subRule As DataRow) Implements ISubRules.PositionDownRule

        'Anzahl Element mit diesem Wert in der TabellePositionsebene auslesen
        Dim subRules As List(Of DataRow) = GetCurrentPositionSubRules(position, CInt(subRule("WholeRuleID")))
        ' Fails unless exactly one row holds that position, which keeps positions unique within a
        ' whole rule.
        If subRules Is Nothing OrElse subRules.Count <> 1 Then
            Throw New RuleEditFailedException("Es wurde nicht genau eine Teilregel mit der Position " & position.ToString & " gefunden.")
        End If

        subRules(0)("Position") = CInt(subRules(0)("Position")) + 1
        subRule("Position") = CInt(subRule("Position")) - 1
        ' When the other row moves from position 1 to 2 it takes over the passed row's preceding
        ' operator, and the row moving to position 1 gets "Kein", because the first sub-rule
        ' cannot have one.
        If position = 1 Then
            subRules(0)("ForeRunnerOperator") = subRule("ForeRunnerOperator")
            subRule("ForeRunnerOperator") = "Kein"
        End If

        ' Both rows are committed so the moved positions are not left as pending changes in
        ' SubRuleDataTable.
        subRule.AcceptChanges()
        subRules(0).AcceptChanges()

    End Sub

    ''' <summary>
    ''' Die Positionsebene einer Regel runterstufen
    ''' </summary>
    ''' <param name="position">Position der zu bearbeitenden SubRule</param>
    Public Sub PositionUpRule(position As Integer, subRule As DataRow) Implements ISubRules.PositionUpRule

        Dim subRulePosition As Integer = CInt(subRule("Position"))
        Dim highestPosition As Integer = GetHighestPosition(CInt(subRule("WholeRuleID")))

        'Anzahl Element mit diesem Wert in der TabellePositionsebene auslesen
        Dim subRules As List(Of DataRow) = GetCurrentPositionSubRules(position, CInt(subRule("WholeRuleID")))
        If subRules Is Nothing OrElse subRules.Count <> 1 Then
            Throw New RuleEditFailedException("Es wurde nicht genau eine Teilregel mit der Position " & position.ToString & " gefunden.")
        End If

        subRules(0)("Position") = CInt(subRules(0)("Position")) - 1
        subRule("Position") = CInt(subRule("Position")) + 1

        ' When the other row moves from position 2 to 1 it hands its preceding operator to the
        ' passed row, which now sits at position 2, and is itself set to "Kein".
        If position = 2 Then
            subRule("ForeRunnerOperator") = subRules(0)("ForeRunnerOperator")
            subRules(0)("ForeRunnerOperator") = "Kein"
        End If

        ' Committing both rows keeps the swap from showing up as pending changes in the shared
        ' table.
        subRule.AcceptChanges()
        subRules(0).AcceptChanges()

    End Sub

#End Region

End Class
