' Keeps booking rules for invoice formats and their ordered sub-rules in the typed DataBase set
' handed to the constructor, and builds, copies, deletes, renumbers and validates them there. New
' rows come from the two indexer-style properties with fixed defaults, and copying and deleting
' work on the same two tables. Creating, copying, deleting and renumbering accept their changes at
' once, so those rows carry no pending edits. The sub-rules of one rule are ordered by Position
' and their texts are joined into the rule text, and deleting one moves the later positions down.
' Validation runs per column through ValidateValue and per rule through ValidateWholeRule, which
' looks up the rule format's invoice parser through the parser manager.
Imports Ixnovia.Application.EM3.FieldNameTreeView
Imports ixnoviaUniversal.Validators
Imports EM3.V2.InvoiceFormats

''' <summary>
''' Overrides the SubRuleBase members for sub-rule rows, rule text, copying, deleting and validating
''' with versions bound to the global booking rule and sub-rule tables.
''' </summary>
Friend Class GlobalBookingRules
    Inherits SubRuleBase

    ''' <summary>
    ''' Holds the IInvoiceParser list that GetInvoiceParser and ValidateWholeRule search. It is set
    ''' once, in the constructor.
    ''' </summary>
    Private _parserManager As InvoiceParserManager = Nothing
    Private _accountValidator As IntegerValidator = Nothing
    Private _bookingKeyValidator As IntegerValidator = Nothing
    Private _costCenterValidator As StringValidator = Nothing
    Private _bookingTextValidator As StringValidator = Nothing
    Private _costUnitValidator As StringValidator = Nothing
    ''' <summary>
    ''' Shared data set. Every table this class reads or changes belongs to it, and it is set only
    ''' in the constructor.
    ''' </summary>
    Private _BaseDataSet As DataBase = Nothing

    ''' <summary>
    ''' Keeps the data set and the parser manager and configures the validators that ValidateValue
    ''' uses. Their bounds and maximum lengths are also passed as message parameters, so changing a
    ''' limit here changes both the check and the text shown.
    ''' </summary>
    Friend Sub New(ByVal sourceDataSet As DataBase, ByVal parserManager As InvoiceParserManager)
        _BaseDataSet = sourceDataSet
        _parserManager = parserManager

        ' Booking keys are whole numbers from 0 to 9999 inclusive, with 0 allowed, which matches
        ' the 0 that new rules get in BookingRuleRow.
        _bookingKeyValidator = New IntegerValidator("BookingKey")
        With _bookingKeyValidator
            .BasicType = GetType(Integer)
            .GeneralMessage = Converter.MessageNumber.msg110
            .LowerBound = 0
            .UpperBound = 9999
            .ZeroAllowed = True
        End With

        ' Cost-center values reach this validator only after ValidateValue has removed their
        ' placeholders.
        _costCenterValidator = New StringValidator("KST")
        With _costCenterValidator
            .GeneralMessage = Converter.MessageNumber.msg111
            .ZeroAllowed = True
            .MaxLength = Converter.COSTCENTERMAXLENGTH
        End With

        ' Cost units may have at most 8 characters. Blank values never reach this validator.
        _costUnitValidator = New StringValidator("KTR")
        With _costUnitValidator
            .GeneralMessage = Converter.MessageNumber.msg289
            .ZeroAllowed = True
            .MaxLength = 8
        End With

        ' Booking text has no ZeroAllowed setting here, because blank texts are skipped before
        ' this validator is called.
        _bookingTextValidator = New StringValidator("Buchungstext")
        With _bookingTextValidator
            .GeneralMessage = Converter.MessageNumber.msg112
            .MaxLength = Converter.BOOKINGTEXTMAXLENGTH
        End With
    End Sub

    Friend ReadOnly Property BaseDataSet As DataBase
        Get
            Return _BaseDataSet
        End Get
    End Property

    Friend ReadOnly Property InvoiceFormatsView As DataView
        Get
            ' Formats with InvoiceFormatIxnoviaID 0 are left out. Each access builds a new
            ' view, so sorting or filtering by one caller does not affect another.
            Return New DataView(BaseDataSet.tabInvoiceFormats, "InvoiceFormatIxnoviaID <> 0", "", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Lists the selectable years from 2017 through the year after the current one, plus 0. The
    ''' view sorts them ascending, so 0 comes first, and 0 is also the ValidFromYear of a new rule.
    ''' The table is rebuilt on each access.
    ''' </summary>
    Friend ReadOnly Property YearView As DataView
        Get
            Dim table As DataTable = New DataTable
            table.Columns.Add("Year", GetType(Integer))
            Dim myRow As DataRow
            ' The upper bound follows the clock: when Now.Year is Y, the rows run from 2017 to
            ' Y+1, so the list grows by one each new year.
            For yearLoop As Integer = 2017 To Now.Year + 1
                myRow = table.NewRow
                myRow("Year") = yearLoop
                table.Rows.Add(myRow)
            Next
            ' The 0 row is added after the loop, but the Year sort of the view still puts it at
            ' the top.
            myRow = table.NewRow
            myRow("Year") = 0
            table.Rows.Add(myRow)
            ' AcceptChanges leaves the rows Unchanged, so the CurrentRows view shows them as
            ' ordinary rows.
            table.AcceptChanges()
            Return New DataView(table, "", "Year", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Offers months 0 to 12, thirteen rows in all, where 0 matches the ValidFromMonth default of a
    ''' new rule.
    ''' </summary>
    Friend ReadOnly Property MonthView As DataView
        Get
            Dim table As DataTable = New DataTable
            table.Columns.Add("Month", GetType(Integer))

            ' Do ... Loop Until runs the body before testing, so 0 is added first and the loop
            ' stops once 12 has been added.
            Dim monthLoop As Integer = 0
            Do
                Dim myRow As DataRow = table.NewRow
                myRow("Month") = monthLoop
                table.Rows.Add(myRow)
                monthLoop += 1
            Loop Until monthLoop > 12
            table.AcceptChanges()

            Return New DataView(table, "", "Month", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh view with no filter and no sort on each access.
    ''' </summary>
    Friend ReadOnly Property Datev_L_L_CodesView As DataView
        Get
            Return New DataView(BaseDataSet.tabDatev_L_L_Codes, "", "", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' ruleID -1 builds a new rule for the given format with defaults, adds it to the table and
    ''' accepts it at once, so each call with -1 adds a further row. Any other ID must exist,
    ''' otherwise ApplicationException is thrown. invoiceFormatIxnoviaID is used only for new
    ''' rules.
    ''' </summary>
    Friend Default ReadOnly Property BookingRuleRow(ByVal ruleID As Integer, ByVal invoiceFormatIxnoviaID As Integer) As DataBase.tabGlobalBookingRulesRow
        Get
            Dim myRule As DataBase.tabGlobalBookingRulesRow = Nothing
            Select Case ruleID
                Case -1 ' Neue Allegmeine Buchungsregeln
                    ' Sets the defaults of a fresh rule. The -1 in Datev_L_L_Code and EUInfo and
                    ' the priority 99 are its starting values until edited.
                    Dim myRuleNew As DataBase.tabGlobalBookingRulesRow = BaseDataSet.tabGlobalBookingRules.NewtabGlobalBookingRulesRow
                    myRuleNew.WholeRuleName = ""
                    myRuleNew.ValidFromMonth = 0
                    myRuleNew.ValidFromYear = 0
                    myRuleNew.ExpenseAccountA = ""
                    myRuleNew.BookingKey = 0
                    ' The second account starts as placeholder text, not as an account number.
                    myRuleNew.ExpenseAccount2 = "<Kreditornummer>"
                    myRuleNew.CostCenter = ""
                    myRuleNew.BookingText = ""
                    myRuleNew.Datev_L_L_Code = -1
                    myRuleNew.WholeRuleText = ""
                    myRuleNew.InvoiceFormatIxnoviaID = invoiceFormatIxnoviaID
                    myRuleNew.MarkInvoice = False
                    myRuleNew.LastUsedDate = Today
                    myRuleNew.Comment = ""
                    myRuleNew.Priority = 99
                    myRuleNew.CostUnit = ""
                    myRuleNew.SkipCostCenterInfo = True
                    myRuleNew.SkipCostUnitInfo = True
                    myRuleNew.EUInfo = -1
                    ' The row is added and accepted at once, so it is Unchanged and a later
                    ' RejectChanges on the table would not remove it.
                    BaseDataSet.tabGlobalBookingRules.AddtabGlobalBookingRulesRow(myRuleNew)
                    myRuleNew.AcceptChanges()
                    myRule = myRuleNew

                Case Else ' vorhandene
                    ' Looks the rule up by primary key. No row for the ID means the rule is not in
                    ' the table.
                    Dim myRuleEdit As DataBase.tabGlobalBookingRulesRow = BaseDataSet.tabGlobalBookingRules.FindByWholeRuleID(ruleID)
                    If myRuleEdit Is Nothing Then
                        Throw New ApplicationException("Die Zeile der Buchungsregel mit der ID " & ruleID.ToString & " konnte nicht gefunden werden.")
                    Else
                        myRule = myRuleEdit
                    End If
            End Select

            Return myRule
        End Get
    End Property

    ''' <summary>
    ''' subRuleID -1 appends a new sub-rule one above GetHighestPosition for ruleID, e.g.
    ''' highest 3 gives position 4 named "Teilregel Nr. 4". Its field operator is the first
    ''' entry of FieldOperatorView, so that view must not be empty. Any other ID must exist,
    ''' otherwise ApplicationException is thrown. invoiceFormatIxnoviaID is not used here.
    ''' </summary>
    Public Overrides ReadOnly Property SubRuleRow(ByVal subRuleID As Integer, ByVal ruleID As Integer, ByVal invoiceFormatIxnoviaID As Integer) As System.Data.DataRow
        Get
            Dim mySubRule As DataBase.tabBookingSubRulesRow = Nothing
            Select Case subRuleID
                Case -1 ' neue Teilregel
                    ' The position follows the rule's highest one, so a new sub-rule goes after
                    ' every existing position.
                    Dim myPosition As Integer = GetHighestPosition(ruleID) + 1
                    Dim mySubRuleNew As DataBase.tabBookingSubRulesRow = BaseDataSet.tabBookingSubRules.NewtabBookingSubRulesRow
                    mySubRuleNew.WholeRuleID = ruleID
                    mySubRuleNew.SubRuleName = "Teilregel Nr. " & myPosition.ToString
                    mySubRuleNew.Position = myPosition
                    ' A new sub-rule starts with no leading operator and no opening or closing
                    ' brackets, and an empty field and value.
                    mySubRuleNew.ForeRunnerOperator = "kein"
                    mySubRuleNew.OpenBrackets = "keine"
                    mySubRuleNew.FieldName = ""
                    ' Takes the NameForFormulaParser column of the first entry. An empty
                    ' FieldOperatorView makes this index fail.
                    mySubRuleNew.FieldOperator = FieldOperatorView(0)("NameForFormulaParser").ToString
                    mySubRuleNew.FieldValue = ""
                    mySubRuleNew.ClosingBrackets = "keine"
                    ' Accepting at once keeps the new sub-rule from counting as a pending change.
                    BaseDataSet.tabBookingSubRules.AddtabBookingSubRulesRow(mySubRuleNew)
                    mySubRuleNew.AcceptChanges()

                    mySubRule = mySubRuleNew

                Case Else ' bestehende Teilregeln
                    ' Looks the sub-rule up by primary key alone; ruleID is not compared for
                    ' existing sub-rules.
                    Dim mySubRuleExisting As DataBase.tabBookingSubRulesRow = BaseDataSet.tabBookingSubRules.FindBySubRuleID(subRuleID)
                    If mySubRuleExisting Is Nothing Then
                        Throw New ApplicationException("Die Zeile der Teilregel mit der ID " & subRuleID.ToString & " konnte nicht gefunden werden.")
                    Else
                        mySubRule = mySubRuleExisting
                    End If
            End Select
            Return mySubRule
        End Get
    End Property

    ''' <summary>
    ''' Reads FieldName of the sub-rule found by ID, so the ID must exist in tabBookingSubRules.
    ''' </summary>
    Public Overrides Function GetSubRuleFieldName(ByVal subRuleID As Integer) As String
        Return BaseDataSet.tabBookingSubRules.FindBySubRuleID(subRuleID).FieldName
    End Function

    ''' <summary>
    ''' Builds the field tree for one invoice format from its parser's mappings.
    ''' </summary>
    Public Overrides ReadOnly Property FieldNameView(ByVal invoiceFormatIxnoviaID As Integer) As Dictionary(Of FieldNameTreeView.FieldNameNodeTagInfo, List(Of FieldNameTreeView.FieldNameNodeTagInfo))
        Get
            ' An unknown format makes GetInvoiceParser throw before any mapping is built.
            Dim parser As IInvoiceParser = GetInvoiceParser(invoiceFormatIxnoviaID)

            Return GetFieldNameTreeViewMapping(parser.Mappings)
        End Get
    End Property

    ''' <summary>
    ''' Joins the texts of ruleID's sub-rules, in Position order, into one user text and one parser
    ''' text, and can check the parser text. A failed check throws RuleEditFailedException carrying
    ''' the check message.
    ''' </summary>
    Public Overrides ReadOnly Property WholeRuleText(ByVal ruleID As Integer, ByVal doValidate As Boolean) As RuleTextResult
        Get
            Dim myRuleTextResult As RuleTextResult
            myRuleTextResult.UserText = ""
            myRuleTextResult.ParserText = ""

            Dim combinedUserText As String = ""
            Dim combinedParserText As String = ""

            ' Only positions 1 and up take part, so sub-rules at Position 0 or below are left out
            ' of the rule text. ToList fixes the order before the texts are built.
            Dim mySubRules As List(Of DataBase.tabBookingSubRulesRow) = (From myRow As DataBase.tabBookingSubRulesRow In BaseDataSet.tabBookingSubRules
                Where myRow.IsValidRow AndAlso
                myRow.WholeRuleID = ruleID AndAlso
                myRow.Position >= 1
                Order By myRow.Position Ascending).ToList

            If Not mySubRules Is Nothing AndAlso mySubRules.Any Then
                For Each myRow As DataRow In mySubRules
                    Dim mySubRuleTextResult As RuleTextResult = SubRuleText(myRow)
                    ' A separator is added only once some text exists: user texts a and b get a
                    ' line break between them, and parser texts x and y give "x y", with nothing
                    ' leading.
                    If Not String.IsNullOrEmpty(combinedUserText) Then
                        combinedUserText &= vbNewLine
                    End If
                    combinedUserText &= mySubRuleTextResult.UserText

                    If Not String.IsNullOrEmpty(combinedParserText) Then
                        combinedParserText &= " "
                    End If
                    combinedParserText &= mySubRuleTextResult.ParserText
                Next
            End If

            ' With no sub-rules both texts are empty, and the empty parser text is still passed to
            ' ValidateParserRuleText.
            If doValidate Then
                Dim checkMessage As String = ValidateParserRuleText(combinedParserText)
                ' Any non-blank message counts as a failure; a message of only spaces counts as
                ' success.
                If checkMessage.Trim <> "" Then
                    Throw New RuleEditFailedException(checkMessage)
                End If
            End If

            myRuleTextResult.UserText = combinedUserText
            myRuleTextResult.ParserText = combinedParserText

            Return myRuleTextResult
        End Get
    End Property

    ''' <summary>
    ''' Returns the table that holds the sub-rules of all global booking rules.
    ''' </summary>
    Friend Overrides ReadOnly Property SubRuleDataTable As DataTable
        Get
            Return BaseDataSet.tabBookingSubRules
        End Get
    End Property

    ''' <summary>
    ''' Löscht eine ganze Regel mit Teilregeln aus der Tabelle tabGlobalBookingRules und den tabelle BookingSubRules.
    ''' </summary>
    ''' <param name="ruleID">WholeRuleID, die gelöscht werden soll.</param>
    Friend Overrides Sub DeleteWholeRule(ByVal ruleID As Integer)
        Dim success As Boolean = True

        ' ruleID must name an existing rule. Otherwise RuleEditFailedException is thrown before
        ' anything changes.
        Dim myWholeRule As DataBase.tabGlobalBookingRulesRow = BaseDataSet.tabGlobalBookingRules.FindByWholeRuleID(ruleID)

        If myWholeRule Is Nothing Then
            success = False
            Throw New RuleEditFailedException("Zur ID " & ruleID.ToString & " wurde nicht genau eine Buchungsregel gefunden.")
        End If

        Dim mysubRuleRows As List(Of DataBase.tabBookingSubRulesRow)
        If success Then
            ' Constraints are off while the sub-rules and the rule row are removed, so the states
            ' in between, across the parent and child tables, are not checked.
            BaseDataSet.EnforceConstraints = False

            ' ToList copies the matches first, because DeleteSubRule removes rows from the table
            ' being enumerated.
            mysubRuleRows = (From myRow As DataBase.tabBookingSubRulesRow In BaseDataSet.tabBookingSubRules
                             Where myRow.IsValidRow AndAlso
                            myRow.WholeRuleID = myWholeRule.WholeRuleID
                            ).ToList

            If Not mysubRuleRows Is Nothing AndAlso mysubRuleRows.Count > 0 Then
                ' Each DeleteSubRule call also renumbers the rule's remaining sub-rules, so the
                ' positions shrink step by step until none remain.
                For Each myRow As DataBase.tabBookingSubRulesRow In mysubRuleRows
                    DeleteSubRule(myRow.SubRuleID)
                Next
            End If

            ' Rows.Remove takes the row out of the table directly, without leaving a Deleted row
            ' behind, and AcceptChanges then commits the table.
            BaseDataSet.tabGlobalBookingRules.Rows.Remove(myWholeRule)
            BaseDataSet.tabGlobalBookingRules.AcceptChanges()

            ' Setting EnforceConstraints back to True makes the DataSet check all constraints
            ' again and throw ConstraintException if any fail.
            BaseDataSet.EnforceConstraints = True
        End If
    End Sub

    ''' <summary>
    ''' Copies rule ruleID and then its sub-rules, and returns the WholeRuleID of the copy. An
    ''' unknown ID throws RuleEditFailedException.
    ''' </summary>
    Friend Overrides Function CopyWholeRule(ByVal ruleID As Integer) As Integer
        Dim myWholeRule As DataBase.tabGlobalBookingRulesRow = BaseDataSet.tabGlobalBookingRules.FindByWholeRuleID(ruleID)

        If myWholeRule Is Nothing Then
            Throw New RuleEditFailedException("Zur ID " & ruleID.ToString & " wurde keine Buchungsregel gefunden.")
        End If

        ' Daten übertragen und ID speichern
        Dim myRuleName As String = "Neue Buchungsregel"

        ' The name of the copy is fixed. Copying twice in one format therefore gives two rules
        ' with the same name, which ValidateWholeRule reports as a name clash.
        Dim myRuleCopy As DataBase.tabGlobalBookingRulesRow = Me.BaseDataSet.tabGlobalBookingRules.NewtabGlobalBookingRulesRow

        myRuleCopy.WholeRuleName = myRuleName
        myRuleCopy.ValidFromMonth = myWholeRule.ValidFromMonth
        myRuleCopy.ValidFromYear = myWholeRule.ValidFromYear
        myRuleCopy.ExpenseAccountA = myWholeRule.ExpenseAccountA
        myRuleCopy.ExpenseAccount2 = myWholeRule.ExpenseAccount2
        myRuleCopy.BookingKey = myWholeRule.BookingKey
        myRuleCopy.CostCenter = myWholeRule.CostCenter
        myRuleCopy.BookingText = myWholeRule.BookingText
        myRuleCopy.Datev_L_L_Code = myWholeRule.Datev_L_L_Code
        myRuleCopy.WholeRuleText = myWholeRule.WholeRuleText
        myRuleCopy.InvoiceFormatIxnoviaID = myWholeRule.InvoiceFormatIxnoviaID
        myRuleCopy.MarkInvoice = myWholeRule.MarkInvoice
        ' Besides the name, LastUsedDate is the only value not taken from the source.
        myRuleCopy.LastUsedDate = Today
        myRuleCopy.Comment = myWholeRule.Comment
        myRuleCopy.Priority = myWholeRule.Priority
        myRuleCopy.CostUnit = myWholeRule.CostUnit
        myRuleCopy.SkipCostCenterInfo = myWholeRule.SkipCostCenterInfo
        myRuleCopy.SkipCostUnitInfo = myWholeRule.SkipCostUnitInfo
        myRuleCopy.EUInfo = myWholeRule.EUInfo

        ' Neue Buchungsregel speichern
        Me.BaseDataSet.tabGlobalBookingRules.Rows.Add(myRuleCopy)
        Me.BaseDataSet.tabGlobalBookingRules.AcceptChanges()

        ' Teilregel-IDs einsammeln
        Dim subRuleIDList As List(Of Integer) = (From myRow As DataBase.tabBookingSubRulesRow In BaseDataSet.tabBookingSubRules
                                                 Where myRow.IsValidRow AndAlso myRow.WholeRuleID = myWholeRule.WholeRuleID
                                                 Select myRow.SubRuleID).ToList

        ' CopySubRules is called only when sub-rules exist, because it throws on an empty list.
        If Not subRuleIDList Is Nothing AndAlso subRuleIDList.Count > 0 Then
            CopySubRules(myRuleCopy.WholeRuleID, subRuleIDList)
        End If

        ' Returns the ID of the copy, read from the row after it was added to the table.
        Return myRuleCopy.WholeRuleID
    End Function

    ''' <summary>
    ''' Kopiert Teilregeln zur Übergabe-ID
    ''' </summary>
    ''' <param name="ruleID">WholeRuleID in die die Teilregeln kopiert werden</param>
    ''' <param name="copySubRuleIDs">IDs der Teilregeln, die kopiert werden sollen</param>
    Friend Sub CopySubRules(ByVal ruleID As Integer, ByVal copySubRuleIDs As List(Of Integer))
        ' Prüfen, ob Parameter passen
        If copySubRuleIDs Is Nothing OrElse copySubRuleIDs.Count = 0 Then
            ' A missing or empty list is an error here, not a no-op.
            Throw New RuleEditFailedException("Es wurden keine IDs für die zu kopierenden Teilregeln übergeben.")
        End If

        ' Kopieren
        For Each copySubRuleID As Integer In copySubRuleIDs
            ' Each source ID must exist. A missing one throws after the earlier copies in the list
            ' were already added and accepted.
            Dim copySubRule As DataBase.tabBookingSubRulesRow = BaseDataSet.tabBookingSubRules.FindBySubRuleID(copySubRuleID)

            If copySubRule Is Nothing Then
                Throw New RuleEditFailedException("Zur ID " & copySubRuleID.ToString & " wurde keine Teilregel gefunden.")
            End If

            ' neue Position ermitteln
            Dim newPosition As Integer = copySubRule.Position
            ' Position 0 is kept as 0, and any other position is replaced by the next one at the
            ' end of the target. For example, when GetHighestPosition returns 2, the copy gets 3.
            ' Each copy is added before the next lookup, so later copies follow in the order of
            ' copySubRuleIDs, not in the order of the source positions.
            If newPosition <> 0 Then
                newPosition = GetHighestPosition(ruleID) + 1
            End If

            ' neue Teilregel aufbauen
            Dim copiedSubRule As DataBase.tabBookingSubRulesRow = BaseDataSet.tabBookingSubRules.NewtabBookingSubRulesRow
            ' The name is copied as is, so a name such as "Teilregel Nr. 2" can end up at another
            ' position.
            copiedSubRule.WholeRuleID = ruleID
            copiedSubRule.SubRuleName = copySubRule.SubRuleName
            copiedSubRule.Position = newPosition
            copiedSubRule.ForeRunnerOperator = copySubRule.ForeRunnerOperator
            copiedSubRule.OpenBrackets = copySubRule.OpenBrackets
            copiedSubRule.FieldName = copySubRule.FieldName
            copiedSubRule.FieldOperator = copySubRule.FieldOperator
            copiedSubRule.FieldValue = copySubRule.FieldValue
            copiedSubRule.ClosingBrackets = copySubRule.ClosingBrackets

            ' neue Teilregel an BaseDataSet anhängen und committen
            BaseDataSet.tabBookingSubRules.Rows.Add(copiedSubRule)
            ' Accepted at once, like other new sub-rules.
            copiedSubRule.AcceptChanges()
        Next

    End Sub

    ''' <summary>
    ''' Returns the first parser in AvailableParsers whose InvoiceTypeId equals the format ID, and
    ''' throws ApplicationException when none matches.
    ''' </summary>
    Friend Overrides Function GetInvoiceParser(ByVal invoiceFormatIxnoviaID As Integer) As IInvoiceParser
        Dim myParsers As List(Of IInvoiceParser) = (From currentParser In Me._parserManager.AvailableParsers
                                                    Where currentParser.InvoiceTypeId = invoiceFormatIxnoviaID).ToList

        If myParsers Is Nothing OrElse myParsers.Count = 0 Then
            Throw New ApplicationException("Das Rechnungsformat zur ixnoviaID '" & invoiceFormatIxnoviaID.ToString & "' konnte nicht gefunden werden.")
        End If

        ' When several parsers match, the order of AvailableParsers decides which one is returned.
        Return myParsers(0)
    End Function

    ''' <summary>
    ''' Stores a tree node's rule field name on the sub-rule. Only ColumName nodes are accepted, and
    ''' Nothing or any other node type throws ApplicationException.
    ''' </summary>
    Public Overrides Sub SaveFieldName(ByVal subRuleID As Integer, ByVal fieldName As FieldNameTreeView.FieldNameNodeTagInfo)
        If fieldName Is Nothing Then
            Throw New ApplicationException("FieldName leer")
        End If

        If fieldName.NodeType <> FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes.ColumName Then
            Throw New ApplicationException("FieldName ist kein Belegfeld")
        End If

        ' Saves EM3Mapping.RuleFieldName, not the node itself, and the sub-rule ID must exist.
        ' There is no AcceptChanges here, so the change stays pending in the table.
        BaseDataSet.tabBookingSubRules.FindBySubRuleID(subRuleID).FieldName = fieldName.EM3Mapping.RuleFieldName
    End Sub

    ''' <summary>
    ''' Gleicht nach Löschen oder Sortieren die Positionierung der in den WholeRule enthaltenen Teilregeln an.
    ''' </summary>
    ''' <param name="position">Position nach der die Rückgabewerte größer sind als</param>
    ''' <param name="wholeRuleID">WholeRuleID, zu der die Teilregeln gehören müssen</param>
    Friend Overrides Sub PositionAfterChange(ByVal position As Integer, ByVal wholeRuleID As Integer)
        ' Moves every sub-rule of wholeRuleID above the given position down by one, in ascending
        ' order, and accepts each row. For example, removing position 2 of positions 1 to 4 turns
        ' 3 and 4 into 2 and 3. The row at the given position itself is not moved.
        Dim myWholeRuleRows As List(Of DataBase.tabBookingSubRulesRow) = (From currentRow As DataBase.tabBookingSubRulesRow In BaseDataSet.tabBookingSubRules
                                         Where currentRow.IsValidRow AndAlso
                                        currentRow.WholeRuleID = wholeRuleID AndAlso
                                        currentRow.Position > position
                                           Order By currentRow.Position Ascending).ToList

        Dim doAction As Boolean = True

        ' With no later sub-rules there is nothing to renumber and no operator to reset.
        If myWholeRuleRows Is Nothing OrElse myWholeRuleRows.Count = 0 Then
            doAction = False
        End If

        ' Wenn die Teilregel mit der Position 1 gelöscht wurde, den ForeRunnerOperator der Teilregel mit der Position 2 auf "Kein" setzen
        If doAction Then
            ' The lowest row above position 1 becomes the new first sub-rule, and a first sub-rule
            ' takes no leading operator. This is the lowest row found, even if the positions had
            ' gaps.
            If position = 1 Then
                myWholeRuleRows(0).ForeRunnerOperator = "Kein"
            End If
        End If

        ' Datenzeilen im Datenset abgleichen
        If doAction Then
            ' Each row is accepted directly, so renumbering leaves no pending Modified rows.
            For Each currentRow As DataBase.tabBookingSubRulesRow In myWholeRuleRows
                currentRow.Position -= 1
                currentRow.AcceptChanges()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Löscht ein Teilregel aus der datatable.
    ''' </summary>
    ''' <param name="subRuleID">SubRuleID, die gelöscht werden soll.</param>
    Public Overrides Sub DeleteSubRule(ByVal subRuleID As Integer)
        Dim deleteRowCount As Integer = 1

        ' Removes the sub-rule with the given ID and closes the gap in its rule's positions. An
        ' unknown ID throws RuleEditFailedException before anything changes.
        Dim deleteSubRuleRow As DataBase.tabBookingSubRulesRow = BaseDataSet.tabBookingSubRules.FindBySubRuleID(subRuleID)

        If deleteSubRuleRow Is Nothing Then
            Throw New RuleEditFailedException("Zur ID " & subRuleID.ToString & " wurde nicht genau eine Teilregel gefunden.")
        End If

        If deleteRowCount <> 0 Then
            ' Constraints are off during renumbering and removal, and they are checked again when
            ' set back to True.
            BaseDataSet.EnforceConstraints = False

            ' Renumbers first, while the row still has its Position. Rows at 0 are outside the
            ' numbering and shift nothing.
            If deleteSubRuleRow.Position > 0 Then
                PositionAfterChange(deleteSubRuleRow.Position, deleteSubRuleRow.WholeRuleID)
            End If

            ' löschen aus der datatable
            deleteSubRuleRow.Delete()
            ' Delete marks an Unchanged row as Deleted, and AcceptChanges then removes it from the
            ' table.
            BaseDataSet.tabBookingSubRules.AcceptChanges()

            BaseDataSet.EnforceConstraints = True
        End If
    End Sub

    ''' <summary>
    ''' Liefert die Datenemente mit angegebener WholeRuleID und Position
    ''' </summary>
    ''' <param name="position">Favorisierte Position</param>
    ''' <param name="ruleID">WholeRuleID, zu der die Datenzeilen passen müssen</param>
    Friend Overrides Function GetCurrentPositionSubRules(ByVal position As Integer, ByVal ruleID As Integer) As List(Of System.Data.DataRow)
        ' Collects every valid sub-rule of the rule at exactly that position. The result may hold
        ' no rows or several.
        Dim myCurrentSubRules As List(Of DataBase.tabBookingSubRulesRow) = (From currentRow As DataBase.tabBookingSubRulesRow In BaseDataSet.tabBookingSubRules
                                                           Where currentRow.IsValidRow AndAlso
                                                           currentRow.WholeRuleID = ruleID AndAlso
                                                           currentRow.Position = position).ToList

        ' Cast to DataRow so the result fits the base-class return type.
        Return (From currentRow As DataBase.tabBookingSubRulesRow In myCurrentSubRules
                Select (CType(currentRow, DataRow))).ToList
    End Function

    ''' <summary>
    ''' Liefert die Buchungsregeln die für ein bestimmtes InvoiceFormat sind.
    ''' </summary>
    ''' <param name="ixnoviaID">InvoiceFormatIxnoviaID</param>
    Friend Function GetBookingRules(ByVal ixnoviaID As Integer) As DataView

        ' Query over all valid rules of the format, in table order; it is run only when the view
        ' is built.
        Dim myGlobalBookingRules As EnumerableRowCollection(Of DataBase.tabGlobalBookingRulesRow) = From currentRule As DataBase.tabGlobalBookingRulesRow In BaseDataSet.tabGlobalBookingRules
                                                                                                     Where currentRule.IsValidRow AndAlso
                                                                                                     currentRule.InvoiceFormatIxnoviaID = CInt(ixnoviaID)

        ' Returns a DataView built from the query over tabGlobalBookingRules.
        Return myGlobalBookingRules.AsDataView
    End Function

    ''' <summary>
    ''' Liefert die Teilregeln die zu einer Regel gehören.
    ''' </summary>
    ''' <param name="ruleID">WholeRuleID</param>
    Friend Function GetBelongingSubRulesView(ByVal ruleID As Integer) As DataView

        ' Selects the valid sub-rules of one rule, ordered by Position.
        Dim myGlobalBookingRules As EnumerableRowCollection(Of DataBase.tabBookingSubRulesRow) = From currentRule As DataBase.tabBookingSubRulesRow In BaseDataSet.tabBookingSubRules
                                                                                                  Where currentRule.IsValidRow AndAlso
                                                                                                  currentRule.WholeRuleID = CInt(ruleID)
                                                                                                  Order By currentRule.Position

        Return myGlobalBookingRules.AsDataView("Position")
    End Function

    ''' <summary>
    ''' The Edit level validates each column of every rule. The Booking level also runs
    ''' ValidateWholeRule, but only for rules whose format is in invoiceFormatIDs. Results are keyed
    ''' by WholeRuleName, and rules without errors get no entry.
    ''' </summary>
    Friend Function Validate(ByVal currentValidationLevel As ValidationLevel, ByVal invoiceFormatIDs As List(Of Integer)) As Dictionary(Of String, List(Of ValidateResult))
        ' Stays empty when nothing fails, and is returned empty for any level other than Edit or
        ' Booking.
        Dim myValidateResults As New Dictionary(Of String, List(Of ValidateResult))
        Select Case currentValidationLevel
            Case ValidationLevel.Edit
                ' Zeilenvalidierung
                Dim myValidRows As List(Of ValidateResult)
                ' invoiceFormatIDs is not read at this level, so the rules of all formats are
                ' checked.
                For Each currentRow As DataBase.tabGlobalBookingRulesRow In BaseDataSet.tabGlobalBookingRules.Rows
                    ' Rules with ID -1 are skipped at both levels.
                    If currentRow.IsValidRow AndAlso currentRow.WholeRuleID <> -1 Then
                        myValidRows = ValidateRow(currentRow)
                        If Not myValidRows Is Nothing AndAlso myValidRows.Count > 0 Then
                            ' Dictionary.Add throws ArgumentException if two failing rules share
                            ' the same WholeRuleName.
                            myValidateResults.Add(currentRow.WholeRuleName, myValidRows)
                        End If
                    End If
                Next

            Case ValidationLevel.Booking
                ' invoiceFormatIDs must not be Nothing at this level, because Contains is called
                ' on it.
                Dim myGlobalBookingRules As List(Of DataBase.tabGlobalBookingRulesRow) = (From currentRow As DataBase.tabGlobalBookingRulesRow In BaseDataSet.tabGlobalBookingRules
                                                                               Where currentRow.IsValidRow AndAlso
                                                                               (currentRow.WholeRuleID <> -1) AndAlso
                                                                               (invoiceFormatIDs.Contains(currentRow.InvoiceFormatIxnoviaID))).ToList

                If Not myGlobalBookingRules Is Nothing AndAlso myGlobalBookingRules.Count > 0 Then

                    Dim myRowValidation As List(Of ValidateResult)
                    Dim myWholeRuleValidation As ValidateResult

                    For Each currentRow In myGlobalBookingRules
                        myRowValidation = ValidateRow(currentRow)
                        ' The whole-rule result is added only when it is invalid, after the column
                        ' results of the same rule.
                        myWholeRuleValidation = ValidateWholeRule(currentRow.WholeRuleID)
                        If Not myWholeRuleValidation.IsValid Then
                            myRowValidation.Add(myWholeRuleValidation)
                        End If
                        If Not myRowValidation Is Nothing AndAlso myRowValidation.Count > 0 Then
                            ' The results are merged through AddValidateResults under the rule
                            ' name.
                            myValidateResults.AddValidateResults(currentRow.WholeRuleName, myRowValidation)
                        End If
                    Next
                End If
        End Select

        Return myValidateResults
    End Function

    ''' <summary>
    ''' Clears the row's earlier errors, validates each column value through ValidateValue and sets
    ''' the message text as the column error for each failure, so the row errors reflect only this
    ''' check.
    ''' </summary>
    Friend Function ValidateRow(ByVal globalBookingRuleRow As DataBase.tabGlobalBookingRulesRow) As List(Of ValidateResult)
        Dim myErrors As New List(Of ValidateResult)

        Dim myValidateResult As ValidateResult

        globalBookingRuleRow.ClearErrors()

        ' Every column of tabGlobalBookingRules is passed by name, and ValidateValue throws for
        ' names it does not list, so a column added to the table must be added there too.
        For i As Integer = 0 To BaseDataSet.tabGlobalBookingRules.Columns.Count - 1
            Dim myColumn As DataColumn = BaseDataSet.tabGlobalBookingRules.Columns(i)
            ' Values are passed in as strings; a DBNull value becomes an empty string through
            ' ToString.
            myValidateResult = ValidateValue(globalBookingRuleRow.Item(myColumn).ToString(), myColumn.ColumnName)
            If Not myValidateResult.IsValid Then
                ' The message text is filled with the result's parameters, for example the
                ' booking-key bounds 0 and 9999.
                globalBookingRuleRow.SetColumnError(myColumn.ColumnName, Converter.Messenger.Message(myValidateResult.MessageID).Text(myValidateResult.MsgParams))
                myErrors.Add(myValidateResult)
            End If
        Next

        Return myErrors
    End Function

    ''' <summary>
    ''' Checks one rule in a fixed order and reports only the first failure: a name clash, the same
    ''' rule text as another rule, invalid sub-rules, then a rule text the parser rejects. A parser
    ''' must exist for the rule's format, otherwise ApplicationException is thrown before any check.
    ''' </summary>
    Friend Overrides Function ValidateWholeRule(ByVal ruleID As Integer) As ValidateResult
        Dim myResult As New ValidateResult With {.LogicObject = Me}
        ' True means no failure so far, and each later check runs only while it is still True.
        Dim myError As Boolean = True
        Dim myParsers As IInvoiceParser

        Dim subRules As List(Of DataBase.tabBookingSubRulesRow) = (From currentSubRow As DataBase.tabBookingSubRulesRow In BaseDataSet.tabBookingSubRules
                                                                   Where currentSubRow.IsValidRow AndAlso
                                                                   currentSubRow.WholeRuleID = ruleID).ToList

        Dim myCurrentRule As DataBase.tabGlobalBookingRulesRow = BaseDataSet.tabGlobalBookingRules.FindByWholeRuleID(ruleID)

        If myCurrentRule Is Nothing Then
            Throw New ApplicationException("Die Gesamtregel zur ID '" & ruleID.ToString & "' konnte nicht gefunden werden.")
        End If

        ' List.Find returns Nothing when no parser matches, and the next check turns that into an
        ' exception.
        myParsers = _parserManager.AvailableParsers.Find(Function(currentParser) (currentParser.InvoiceTypeId = myCurrentRule.InvoiceFormatIxnoviaID))

        If myParsers Is Nothing Then
            Throw New ApplicationException("Der Parser zur ID '" & myCurrentRule.InvoiceFormatIxnoviaID.ToString & "' konnte nicht gefunden werden.")
        End If

        ' Regelname zulässig?
        Dim sameNameRows As List(Of DataBase.tabGlobalBookingRulesRow) = (From currentRow As DataBase.tabGlobalBookingRulesRow In BaseDataSet.tabGlobalBookingRules
                                                                     Where currentRow.IsValidRow AndAlso
                                                    currentRow.WholeRuleID <> ruleID AndAlso
                                                    currentRow.InvoiceFormatIxnoviaID = myCurrentRule.InvoiceFormatIxnoviaID AndAlso
                                                    currentRow.WholeRuleName.Trim.ToLower = myCurrentRule.WholeRuleName.Trim.ToLower).ToList

        ' Another valid rule of the same format whose name matches after trimming and lower-casing
        ' counts as a clash, for example " Miete" and "miete". Rules of other formats may use the
        ' same name.
        If Not (sameNameRows Is Nothing OrElse sameNameRows.Count = 0) Then
            myError = False
            myResult.IsValid = False
            myResult.MessageID = Converter.MessageNumber.msg129
            myResult.MsgParams = {"Buchungsregel", "Buchungsregeln"}
        End If

        ' Regel bereits vorhanden?
        If myError Then
            Dim myWholeRuleExisting As List(Of DataBase.tabGlobalBookingRulesRow) = (From currentRow As DataBase.tabGlobalBookingRulesRow In BaseDataSet.tabGlobalBookingRules
                                     Where currentRow.IsValidRow AndAlso
                                    currentRow.WholeRuleID <> ruleID AndAlso
                                    currentRow.InvoiceFormatIxnoviaID = myCurrentRule.InvoiceFormatIxnoviaID AndAlso
                                    currentRow.WholeRuleText.ToLower.Trim = myCurrentRule.WholeRuleText.ToLower.Trim).ToList

            ' Uses the same comparison for WholeRuleText: an identical text within the same
            ' format, after lower-casing and trimming, counts as an existing rule.
            If Not (myWholeRuleExisting Is Nothing OrElse myWholeRuleExisting.Count = 0) Then
                myError = False
                myResult.IsValid = False
                myResult.MessageID = Converter.MessageNumber.msg131
                myResult.MsgParams = {"Buchungsregel"}
            End If
        End If

        ' Teilregeln fehlerfrei?
        If myError AndAlso Not (subRules Is Nothing OrElse subRules.Count = 0) Then
            ' Every sub-rule is validated, not just those up to the first failure, and then a
            ' single msg132 is set.
            Dim myIsValid As Boolean = True
            For Each currentSubRule As DataBase.tabBookingSubRulesRow In subRules
                If Not ValidateSubRule(currentSubRule.SubRuleID, myCurrentRule.WholeRuleID, myCurrentRule.InvoiceFormatIxnoviaID).IsValid Then
                    myIsValid = False
                End If
            Next
            If Not myIsValid Then
                myError = False
                myResult.IsValid = False
                myResult.MessageID = Converter.MessageNumber.msg132
                myResult.MsgParams = {"Buchungsregel"}
            End If
        End If

        ' Regel-Text fehlerfrei?
        If myError Then
            Try
                ' Called only for its check: with doValidate True it throws when the parser text
                ' is rejected, and the returned texts are not used.
                Dim myWholeRuleText As RuleTextResult = WholeRuleText(myCurrentRule.WholeRuleID, True)

            Catch ex As RuleEditFailedException
                ' On a parser rejection the check message becomes the parameter of msg120.
                myResult.IsValid = False
                myResult.MessageID = Converter.MessageNumber.msg120
                myResult.MsgParams = {ex.Message}

            Catch ex As Exception
                ' Any other failure reports its message with the stack trace through msg121.
                myResult.IsValid = False
                myResult.MessageID = Converter.MessageNumber.msg121
                myResult.MsgParams = {ex.Message & vbNewLine & ex.StackTrace}
            End Try
        End If


        Return myResult
    End Function

    ''' <summary>
    ''' Validiert einen Wert gegen die Vorschriften in der Tabelle tabGlobalBookingRules.
    ''' </summary>
    ''' <param name="dataColumnName">Spaltenname in Tabelle tabGlobalBookingRules. Es muss ein Pfad vorhanden sein, im anderen Fall wird eine Exception geworfen.</param>
    Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional ByVal dummyId As Integer = -1) As ValidateResult
        ' Checks one value, as a string, against the rules of the named column. Columns without
        ' rules return the untouched result, and an unknown name throws ApplicationException.
        Dim myResult As New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName

            ' The columns listed here, including the empty name, have no check.
            Case "WholeRuleID",
                "MarkInvoice",
                "InvoiceFormatIxnoviaID",
                "ValidFromMonth",
                "ValidFromYear",
                "LastUsedDate",
                "WholeRuleText",
                "Datev_L_L_Code",
                "Comment",
                "Priority",
                "EuInfo",
                "SkipCostCenterInfo",
                "SkipCostUnitInfo",
                "IsActive",
                "ExpenseAccount",
                "ExpenseAccountA",
                "ExpenseAccount2",
                ""
                ' Prüfung entfällt
            Case "WholeRuleName"
                ' A name that is empty or only whitespace fails with msg59.
                If value.Trim.ToLower = "" Then
                    myResult.IsValid = False
                    myResult.MessageID = Converter.MessageNumber.msg59
                    myResult.InvalidFieldName = "WholeRuleName"
                End If
            Case "BookingKey"
                ' The bounds go into the message as parameters, lower bound first.
                If Not _bookingKeyValidator.Validate(value) Then
                    myResult.IsValid = False
                    myResult.MessageID = CType(_bookingKeyValidator.GeneralMessage, Integer)
                    myResult.MsgParams = {
                        _bookingKeyValidator.LowerBound.ToString(),
                        _bookingKeyValidator.UpperBound.ToString()
                    }
                End If
            Case "CostCenter"
                ' Cost centers that are empty or only whitespace pass without checks.
                If Not value.Trim = "" Then
                    ' Only these two placeholders may appear in a cost center.
                    Dim myAllowedPlaceholders As New List(Of String)({"<Filialnummer>", "<FilialnummerUmgesetzt>"})
                    Dim myPlaceholdersInRule As List(Of String) = GetPlaceholders(value)

                    ' Platzhalter <Filialnummer> in KST-Feld zulässig
                    If Not myPlaceholdersInRule Is Nothing AndAlso myPlaceholdersInRule.Count > 0 Then

                        ' Any other placeholder fails with the cost-center message, which carries
                        ' the maximum length and the allowed names.
                        If (From placeholder As String In myPlaceholdersInRule Where Not myAllowedPlaceholders.Contains(placeholder)).Any Then
                            myResult.IsValid = False
                            myResult.MessageID = CType(_costCenterValidator.GeneralMessage, Integer)
                            myResult.MsgParams = {_costCenterValidator.MaxLength.ToString,
                                                  "<Filialnummer>, <FilialnummerUmgesetzt>"}
                        End If
                    End If

                    ' Length and content are checked only if the placeholder check passed.
                    If myResult.IsValid Then
                        Dim myTestValue As String = value
                        If Not myPlaceholdersInRule Is Nothing AndAlso myPlaceholdersInRule.Count > 0 Then
                            For Each placeholder As String In myPlaceholdersInRule
                                myTestValue = myTestValue.Replace(placeholder, "")
                            Next
                            ' After the placeholders are removed, one "!" is appended, so the
                            ' tested string is not empty when the value had placeholders.
                            ' "<Filialnummer>" alone becomes "!", and "<Filialnummer>12" becomes
                            ' "12!", three characters checked against COSTCENTERMAXLENGTH.
                            myTestValue &= "!"
                        End If

                        ' Without placeholders the value is tested unchanged.
                        If Not _costCenterValidator.Validate(myTestValue) Then
                            myResult.IsValid = False
                            myResult.MessageID = CType(_costCenterValidator.GeneralMessage, Integer)
                            myResult.MsgParams = {_costCenterValidator.MaxLength.ToString,
                                                  "<Filialnummer>, <FilialnummerUmgesetzt>"}
                        End If
                    End If
                End If
            Case "CostUnit"
                ' Cost units that are empty or only whitespace are not checked.
                If Not value.Trim = "" Then
                    If Not _costUnitValidator.Validate(value) Then
                        myResult.IsValid = False
                        myResult.MessageID = CType(_costUnitValidator.GeneralMessage, Integer)
                        myResult.MsgParams = {_costUnitValidator.MaxLength.ToString}
                    End If
                End If
            Case "BookingText"
                ' Booking texts that are empty or only whitespace are not checked.
                If Not value.Trim = "" Then
                    ' Platzhalter in Buchungstext geprüft
                    Dim myPlaceholdersInRule As List(Of String) = GetPlaceholders(value)
                    If Not myPlaceholdersInRule Is Nothing AndAlso myPlaceholdersInRule.Count > 0 Then

                        ' Collects the placeholders outside the nine allowed ones. Finding any
                        ' fails the value with msg112, whose parameters are the maximum length and
                        ' the allowed names.
                        Dim myRestrictedPlaceholdersInRule As List(Of String) = (From currentPlaceholder As String In myPlaceholdersInRule
                                                                                 Where currentPlaceholder <> "<Positionsbezeichnung>" AndAlso
                                                                                 currentPlaceholder <> "<Kreditorname>" AndAlso
                                                                                 currentPlaceholder <> "<Preiseinheit>" AndAlso
                                                                                 currentPlaceholder <> "<Menge>" AndAlso
                                                                                 currentPlaceholder <> "<Leistungsdatum>" AndAlso
                                                                                 currentPlaceholder <> "<Leistungszeitraum>" AndAlso
                                                                                 currentPlaceholder <> "<LeistungszeitraumKurz>" AndAlso
                                                                                 currentPlaceholder <> "<LieferadresseOrt>" AndAlso
                                                                                 currentPlaceholder <> "<Gruppenname>"
                                                                                 ).ToList

                        If Not myRestrictedPlaceholdersInRule Is Nothing AndAlso myRestrictedPlaceholdersInRule.Count > 0 Then
                            myResult.IsValid = False
                            myResult.MessageID = CType(_bookingTextValidator.GeneralMessage, Integer)
                            myResult.MsgParams = {_bookingTextValidator.MaxLength.ToString,
                                                  "<Kreditorname>" & vbNewLine &
                                                  "<Positionsbezeichnung>" & vbNewLine &
                                                  "<Menge>" & vbNewLine &
                                                  "<Preiseinheit>" & vbNewLine &
                                                   "<Leistungsdatum>" & vbNewLine &
                                                  "<Leistungszeitraum>" & vbNewLine &
                                                  "<LeistungszeitraumKurz>" & vbNewLine &
                                                  "<Gruppenname>" & vbNewLine &
                                                  "<LieferadresseOrt>"}
                        End If
                    End If

                    ' Formelanteile in Buchungstext analysiert
                    If myResult.IsValid Then
                        ' Builds the same test string as for cost centers, with placeholders
                        ' removed and "!" appended. For example, "<Menge> Stk" becomes " Stk!".
                        Dim myTestValue As String = value
                        If Not myPlaceholdersInRule Is Nothing AndAlso myPlaceholdersInRule.Count > 0 Then
                            For Each placeholder As String In myPlaceholdersInRule
                                myTestValue = myTestValue.Replace(placeholder, "")
                            Next
                            myTestValue &= "!"
                        End If

                        If Not _bookingTextValidator.Validate(myTestValue) Then
                            myResult.IsValid = False
                            myResult.MessageID = CType(_bookingTextValidator.GeneralMessage, Integer)
                            myResult.MsgParams = {
                                    _bookingTextValidator.MaxLength.ToString,
                                    "<Kreditornummer>" & vbNewLine &
                                    "<Debitornummer>" & vbNewLine &
                                    "<Kreditorname>" & vbNewLine &
                                    "<Positionsbezeichnung>" & vbNewLine &
                                    "<Menge>" & vbNewLine &
                                    "<Preiseinheit>" & vbNewLine &
                                    "<Leistungsdatum>" & vbNewLine &
                                    "<Leistungszeitraum>" & vbNewLine &
                                    "<Gruppenname>"}
                        End If
                    End If

                End If
            ' Reached for any column name not listed above.
            Case Else
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung GlobalBookingRules.")
        End Select

        Return myResult
    End Function

End Class
