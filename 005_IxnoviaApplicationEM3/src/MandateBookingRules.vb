' Manages mandate-specific booking rules held in a session data set. Each whole rule is a row in
' tabMandateBookingRules and owns sub rule rows in tabMandateBookingSubRules, linked by
' WholeRuleID and ordered by Position. The indexers either create a row with defaults when given
' ID -1 or look up an existing row. The copy, delete and position methods keep sub rule positions
' consecutive within a rule. The rule text is built by joining each sub rule's text in Position
' order and is checked through the parser text validation. ValidateValue checks single columns
' using the validators set up in the constructor, and ValidateWholeRule checks name, text, sub
' rules and output for a whole rule.
Imports ixnoviaUniversal.Validators
Imports EM3.V2.InvoiceFormats

Friend Class MandateBookingRules
    Inherits SubRuleBase

#Region "Private Fields"

    ''' <summary>
    ''' Base data for invoice formats and Datev_L_L_Codes. This class only reads from it and never
    ''' writes to it.
    ''' </summary>
    Private _baseDataSet As DataBase = Nothing
    ''' <summary>
    ''' Supplies AvailableParsers. GetInvoiceParser and ValidateWholeRule pick a parser whose
    ''' InvoiceTypeId equals a rule's InvoiceFormatIxnoviaID.
    ''' </summary>
    Private _parserManager As InvoiceParserManager = Nothing
    Private _mandateSettings As MandateSettings = Nothing

    ' Validator for Account
    Private _accountValidator As IntegerValidator = Nothing

    ' Validator for BookingKey
    Private _bookingKeyValidator As IntegerValidator = Nothing

    ' Validator for CostCenter
    Private _costCenterValidator As StringValidator = Nothing

    ' Validator for CostUnit
    Private _costUnitValidator As StringValidator = Nothing

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Stores the data sets and the parser manager, then configures the validators. When a check
    ''' fails in ValidateValue, the validator's GeneralMessage becomes the MessageID, and its bounds
    ''' or MaxLength become the message parameters.
    ''' </summary>
    Friend Sub New(sessionDataSet As DataSession,
                   baseDataSet As DataBase,
                   parserManager As InvoiceParserManager,
                   mandateSettings As MandateSettings)

        ' Assigns the backing field of the read-only auto property SessionDataSet. After
        ' construction, that property cannot be set any other way.
        Me._SessionDataSet = sessionDataSet
        Me._baseDataSet = baseDataSet
        Me._parserManager = parserManager
        Me._mandateSettings = mandateSettings

        ' Create Account validator
        Me._accountValidator = New ixnoviaUniversal.Validators.IntegerValidator("Account")
        With Me._accountValidator
            .BasicType = GetType(Integer)
            .GeneralMessage = 164
            .LowerBound = 0
            .EmptyAllowed = False
            .ZeroAllowed = False
        End With

        ' Create BookingKey validator
        Me._bookingKeyValidator = New ixnoviaUniversal.Validators.IntegerValidator("BookingKey")
        With Me._bookingKeyValidator
            .BasicType = GetType(Integer)
            .GeneralMessage = 110
            .LowerBound = 0
            ' The bounds 0 and 9999 are also sent back as MsgParams when a BookingKey fails, so
            ' the message can show the allowed range.
            .UpperBound = 9999
            .ZeroAllowed = True
        End With

        ' Create CostCenter validator
        Me._costCenterValidator = New ixnoviaUniversal.Validators.StringValidator("KST")
        With Me._costCenterValidator
            .GeneralMessage = 111
            .ZeroAllowed = True
            ' The cost center length limit comes from Converter.COSTCENTERMAXLENGTH. ValidateValue
            ' reports this limit as the first message parameter.
            .MaxLength = Converter.COSTCENTERMAXLENGTH
        End With

        ' Create CostUnit validator
        Me._costUnitValidator = New ixnoviaUniversal.Validators.StringValidator("KTR")
        With Me._costUnitValidator
            .GeneralMessage = 289
            .ZeroAllowed = True
            ' Unlike the cost center, the cost unit uses a fixed MaxLength of 8. ValidateValue
            ' reports that 8 as its only message parameter.
            .MaxLength = 8
        End With

    End Sub

#End Region

#Region "Properies"

    ''' <summary>
    ''' Set only in the constructor. Every rule, sub rule and session format row that this class
    ''' reads or changes comes from this data set.
    ''' </summary>
    Friend ReadOnly Property SessionDataSet As DataSession = Nothing

    ''' <summary>
    ''' Builds a new detached table on every read. Edits made through the returned view reach
    ''' neither data set, so changes to IsActive must go through UpdateIsActive.
    ''' </summary>
    Friend ReadOnly Property InvoiceFormatsView As DataView
        Get

            Dim modelTable As New DataTable
            modelTable.Columns.Add("ID", GetType(Integer))
            modelTable.Columns.Add("IsActive", GetType(Boolean))
            modelTable.Columns.Add("InvoiceFormatIxnoviaID", GetType(Integer))
            modelTable.Columns.Add("Description", GetType(String))
            modelTable.Columns.Add("ValidFrom", GetType(String))
            modelTable.Columns.Add("MergeBookings", GetType(Boolean))
            modelTable.Columns.Add("VoucherNoTrimMode", GetType(Integer))

            ' Die Spalte ID der ixnovia-DB benutzen bei allen Funktionen aus DropDownFromDb
            ' wo vormals der Name des Formats benötigt wurde.

            For Each invoiceFormatData As DataBase.tabInvoiceFormatsRow In Me._baseDataSet.tabInvoiceFormats.Where(Function(e) (e.IsActive And e.InvoiceFormatIxnoviaID > 0))

                ' Each format that is active in the base data and has an
                ' InvoiceFormatIxnoviaID above 0 needs a session row with the same ID. The
                ' IsActive shown comes from that session row, not from the base row.
                Dim sessionData As DataSession.tabInvoiceFormatsRow = Me.SessionDataSet.tabInvoiceFormats.FindByID(invoiceFormatData.ID)
                Dim isActive As Boolean = sessionData.IsActive

                Dim newRow As DataRow = modelTable.NewRow
                newRow("ID") = invoiceFormatData.ID
                newRow("IsActive") = isActive
                newRow("InvoiceFormatIxnoviaID") = invoiceFormatData.InvoiceFormatIxnoviaID
                newRow("Description") = invoiceFormatData.Description
                newRow("ValidFrom") = invoiceFormatData.ValidFrom
                newRow("MergeBookings") = invoiceFormatData.MergeBookings
                newRow("VoucherNoTrimMode") = invoiceFormatData.VoucherNoTrimMode
                modelTable.Rows.Add(newRow)

            Next

            ' Rows are accepted, so the model table reports no pending changes. The view is
            ' sorted by InvoiceFormatIxnoviaID.
            modelTable.AcceptChanges()

            ' The empty row filter keeps every row. Because AcceptChanges was called, all rows are
            ' Unchanged and therefore fall under CurrentRows.
            Return New DataView(modelTable, "", "InvoiceFormatIxnoviaID", DataViewRowState.CurrentRows)

        End Get
    End Property

    ''' <summary>
    ''' Offers 0 plus each year from 2017 through next year. With N as the current year, that is N -
    ''' 2017 + 2 rows, and 0 sorts first. The 0 matches the ValidFromYear default that
    ''' BookingRuleRow gives a new rule.
    ''' </summary>
    Friend ReadOnly Property YearView As DataView
        Get
            ' The idea is, to allow validity not for one, but all years of the mandate's secondrun-period, or to allow always.
            Dim modelTable As New DataTable
            modelTable.Columns.Add("Year", GetType(Integer))
            ' The upper bound is read from the clock on each access. The list therefore gains a
            ' year whenever the calendar year changes, without any code change.
            For i As Integer = 2017 To Now.Year + 1
                Dim row As DataRow = modelTable.NewRow
                row("Year") = i
                modelTable.Rows.Add(row)
            Next
            ' add 0 for always valid
            Dim zeroRow As DataRow = modelTable.NewRow
            zeroRow("Year") = 0
            modelTable.Rows.Add(zeroRow)

            modelTable.AcceptChanges()

            Return New DataView(modelTable, "", "Year", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' The loop from 0 to 12 gives thirteen rows. Month 0 matches the ValidFromMonth default that
    ''' BookingRuleRow sets for a new rule.
    ''' </summary>
    Friend ReadOnly Property MonthView As DataView
        Get
            Dim modelTable As New DataTable
            modelTable.Columns.Add("Month", GetType(Integer))
            For i As Integer = 0 To 12

                Dim newRow As DataRow = modelTable.NewRow
                newRow("Month") = i
                modelTable.Rows.Add(newRow)
            Next

            modelTable.AcceptChanges()

            Return New DataView(modelTable, "", "Month", DataViewRowState.CurrentRows)

        End Get
    End Property

    Friend ReadOnly Property Datev_L_L_CodesView As DataView
        Get

            ' Unlike the other views, this one wraps the base table itself rather than a copy. It
            ' therefore shows that table's current rows, with no sort order.
            Return New DataView(Me._baseDataSet.tabDatev_L_L_Codes, "", "", DataViewRowState.CurrentRows)

        End Get
    End Property

    ''' <summary>
    ''' Default indexer. A ruleID of -1 builds, adds and returns a new rule row with defaults for
    ''' the given format. Any other ID returns the stored row, or throws ApplicationException when
    ''' no row has that ID. Each read with -1 adds one more row, so a caller creating a rule should
    ''' read it only once.
    ''' </summary>
    Default Friend ReadOnly Property BookingRuleRow(ByVal ruleID As Integer, ByVal invoiceFormatIxnoviaID As Integer) As DataSession.tabMandateBookingRulesRow
        Get

            Dim resultBookingRuleRow As DataSession.tabMandateBookingRulesRow = Nothing

            Select Case ruleID

                Case -1

                    Dim newRow As DataSession.tabMandateBookingRulesRow = Me.SessionDataSet.tabMandateBookingRules.NewtabMandateBookingRulesRow

                    newRow.WholeRuleName = ""
                    newRow.ValidFromMonth = 0
                    newRow.ValidFromYear = 0
                    newRow.ExpenseAccountA = ""
                    newRow.BookingKey = 0
                    newRow.ExpenseAccount2 = "<Kreditornummer>"
                    newRow.CostCenter = ""
                    ' The default booking text "<Kreditorname>" is one of the placeholders that
                    ' ValidateValue accepts for BookingText, so a new rule passes that check
                    ' unchanged.
                    newRow.BookingText = "<Kreditorname>"
                    newRow.Datev_L_L_Code = -1
                    newRow.WholeRuleText = ""
                    newRow.InvoiceFormatIxnoviaID = invoiceFormatIxnoviaID
                    newRow.MarkInvoice = False
                    newRow.LastUsedDate = Today
                    newRow.Comment = ""
                    newRow.Priority = 199
                    newRow.CostUnit = ""
                    newRow.SkipCostCenterInfo = True
                    newRow.SkipCostUnitInfo = True
                    newRow.EuInfo = -1

                    Me.SessionDataSet.tabMandateBookingRules.AddtabMandateBookingRulesRow(newRow)
                    ' Accepting right after the add marks the row Unchanged. The new rule then
                    ' counts as existing session data rather than as a pending insert.
                    newRow.AcceptChanges()

                    resultBookingRuleRow = newRow


                ' This case covers every ID other than -1, so the indexer either returns a row or
                ' throws. It never returns Nothing.
                Case Is <> -1

                    Dim rowToReturn As DataSession.tabMandateBookingRulesRow = Me.SessionDataSet.tabMandateBookingRules.FindByWholeRuleID(ruleID)
                    If rowToReturn Is Nothing Then

                        Throw New System.ApplicationException("Die Zeile der Buchungsregel mit der ID " & ruleID.ToString & " konnte nicht gefunden werden.")

                    End If

                    resultBookingRuleRow = rowToReturn


            End Select

            Return resultBookingRuleRow

        End Get
    End Property

    ''' <summary>
    ''' A subRuleID of -1 appends a new sub rule after the rule's highest position. For example, if
    ''' the highest position is 3, the new row gets Position 4 and the name "Teilregel Nr. 4". Any
    ''' other ID returns the stored sub rule or throws.
    ''' </summary>
    Public Overrides ReadOnly Property SubRuleRow(ByVal subRuleID As Integer, ByVal ruleID As Integer, ByVal invoiceFormatIxnoviaID As Integer) As DataRow
        Get

            Dim resultSubRuleRow As DataSession.tabMandateBookingSubRulesRow = Nothing

            Select Case subRuleID

                Case -1

                    Dim nextPosition As Integer = Me.GetHighestPosition(ruleID) + 1

                    Dim newRow As DataSession.tabMandateBookingSubRulesRow = Me.SessionDataSet.tabMandateBookingSubRules.NewtabMandateBookingSubRulesRow

                    newRow.WholeRuleID = ruleID
                    newRow.SubRuleName = "Teilregel Nr. " & nextPosition.ToString
                    newRow.Position = nextPosition
                    newRow.ForeRunnerOperator = "kein"
                    newRow.OpenBrackets = "keine"
                    newRow.FieldName = ""
                    ' The default operator is taken from the first row of FieldOperatorView, so
                    ' that view must contain at least one row.
                    newRow.FieldOperator = FieldOperatorView(0)("NameForFormulaParser").ToString
                    newRow.FieldValue = ""
                    newRow.ClosingBrackets = "keine"

                    Me.SessionDataSet.tabMandateBookingSubRules.AddtabMandateBookingSubRulesRow(newRow)
                    newRow.AcceptChanges()

                    resultSubRuleRow = newRow

                Case Is <> -1

                    Dim rowToReturn As DataSession.tabMandateBookingSubRulesRow = Me.SessionDataSet.tabMandateBookingSubRules.FindBySubRuleID(subRuleID)
                    If rowToReturn Is Nothing Then

                        Throw New System.ApplicationException("Die Zeile der Teilregel mit der ID " & subRuleID.ToString & " konnte nicht gefunden werden.")

                    End If

                    resultSubRuleRow = rowToReturn

            End Select

            Return resultSubRuleRow


        End Get
    End Property

    ''' <summary>
    ''' The lookup result is used directly. An unknown subRuleID therefore fails with a
    ''' NullReferenceException instead of a descriptive message.
    ''' </summary>
    Public Overrides Function GetSubRuleFieldName(subRuleID As Integer) As String

        Return Me.SessionDataSet.tabMandateBookingSubRules.FindBySubRuleID(subRuleID).FieldName

    End Function

    ''' <summary>
    ''' Resolves the format's parser through GetInvoiceParser, which throws if no parser matches.
    ''' The parser's Mappings are then turned into the field tree dictionary by
    ''' GetFieldNameTreeViewMapping.
    ''' </summary>
    Public Overrides ReadOnly Property FieldNameView(invoiceFormatIxnoviaID As Integer) As Dictionary(Of FieldNameTreeView.FieldNameNodeTagInfo, List(Of FieldNameTreeView.FieldNameNodeTagInfo))
        Get

            Dim parser As IInvoiceParser = Me.GetInvoiceParser(invoiceFormatIxnoviaID)

            Return Me.GetFieldNameTreeViewMapping(parser.Mappings)

        End Get
    End Property

    ''' <summary>
    ''' Joins the SubRuleText results of the rule's sub rules in Position order. User texts are
    ''' separated by CRLF and parser texts by a space. When validate is True, any nonblank message
    ''' from ValidateParserRuleText is thrown as a RuleEditFailedException.
    ''' </summary>
    Public Overrides ReadOnly Property WholeRuleText(ByVal ruleID As Integer, ByVal validate As Boolean) As RuleTextResult
        Get
            Dim resultStruct As RuleTextResult
            resultStruct.UserText = ""
            resultStruct.ParserText = ""

            Dim ruleTextString As String = ""
            Dim parserString As String = ""

            ' The condition Position >= 1 leaves out sub rules at Position 0, such as those that
            ' CopySubRules keeps at 0. Those sub rules contribute nothing to either text.
            Dim subRulesSelection As List(Of DataSession.tabMandateBookingSubRulesRow) = Me.SessionDataSet.tabMandateBookingSubRules.Where(Function(currentRow As DataSession.tabMandateBookingSubRulesRow) (Extensions.IsValidRow(currentRow) AndAlso currentRow.WholeRuleID = ruleID AndAlso currentRow.Position >= 1)).OrderBy(Function(currentRow) currentRow.Position).ToList

            If subRulesSelection IsNot Nothing AndAlso subRulesSelection.Any Then
                For Each currentCostSplittingRow As DataSession.tabMandateBookingSubRulesRow In subRulesSelection

                    Dim currentResult As RuleTextResult = Me.SubRuleText(currentCostSplittingRow)

                    ' Separators go only between parts. For example, user texts "A" and "B" give
                    ' "A" CRLF "B", and parser texts "x" and "y" give "x y".
                    If Not String.IsNullOrEmpty(ruleTextString) Then
                        ruleTextString &= vbCrLf
                    End If

                    ruleTextString &= currentResult.UserText

                    If Not String.IsNullOrEmpty(parserString) Then
                        parserString &= " "
                    End If

                    parserString &= currentResult.ParserText

                Next
            End If

            ' A rule without sub rules still reaches this check, so an empty parser string is
            ' validated as well.
            If validate Then

                Dim validParse As String = Me.ValidateParserRuleText(parserString)
                If validParse.Trim <> "" Then

                    Throw New RuleEditFailedException(validParse)

                End If

            End If

            resultStruct.UserText = ruleTextString
            resultStruct.ParserText = parserString

            Return resultStruct

        End Get
    End Property

    ''' <summary>
    ''' Gets the datatable holding the subrules data.
    ''' </summary>
    Friend Overrides ReadOnly Property SubRuleDataTable As DataTable
        Get

            ' Returns the session table itself, so changes made through it land directly in the
            ' session data.
            Return Me.SessionDataSet.tabMandateBookingSubRules

        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Writes the flag to the session format row that InvoiceFormatsView reads IsActive from. The
    ''' change is accepted at once, so it is not tracked as pending. An unknown id fails, because
    ''' the lookup result is used without a check.
    ''' </summary>
    Friend Sub UpdateIsActive(ByVal id As Integer, ByVal isActive As Boolean)

        Dim currentSessionRow As DataSession.tabInvoiceFormatsRow = Me.SessionDataSet.tabInvoiceFormats.FindByID(id)
        currentSessionRow.IsActive = isActive
        currentSessionRow.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Deletes the given rule.
    ''' </summary>
    Friend Overrides Sub DeleteWholeRule(ByVal ruleID As Integer)

        Dim validParam As Boolean = True

        Dim selectedWholeRuleRow As DataSession.tabMandateBookingRulesRow = Me.SessionDataSet.tabMandateBookingRules.FindByWholeRuleID(ruleID)
        If selectedWholeRuleRow Is Nothing Then
            validParam = False

            Throw New RuleEditFailedException("Zur ID " & ruleID.ToString & " wurde nicht genau eine Buchungsregel gefunden.")

        End If

        ' The rule is known to exist at this point, because the missing case has already thrown.
        If validParam Then

            ' Make sure no rules are deleted due to relations.
            Me.SessionDataSet.EnforceConstraints = False

            ' Delete all it's subrules
            Dim subRulesList As List(Of DataSession.tabMandateBookingSubRulesRow) = Me.SessionDataSet.tabMandateBookingSubRules.Where(Function(currentRow As DataSession.tabMandateBookingSubRulesRow) (Extensions.IsValidRow(currentRow) AndAlso currentRow.WholeRuleID = selectedWholeRuleRow.WholeRuleID)).ToList

            If subRulesList IsNot Nothing AndAlso subRulesList.Count > 0 Then

                For Each currentSubRule As DataSession.tabMandateBookingSubRulesRow In subRulesList
                    ' The sub rule list was materialized with ToList, so deleting rows does not
                    ' disturb this loop. DeleteSubRule also moves later positions of the same rule
                    ' down by one.
                    Me.DeleteSubRule(currentSubRule.SubRuleID)
                Next

            End If

            ' Delete the wholeRule itself
            Me.SessionDataSet.tabMandateBookingRules.Rows.Remove(selectedWholeRuleRow)
            ' Rows.Remove detaches the rule row outright. Sub rules, by contrast, are removed with
            ' Delete inside DeleteSubRule. AcceptChanges then commits the rules table.
            Me.SessionDataSet.tabMandateBookingRules.AcceptChanges()

            ' Turning constraints back on makes the data set check them again. It throws if any
            ' constraint no longer holds after the removals.
            Me.SessionDataSet.EnforceConstraints = True

        End If

    End Sub

    ''' <summary>
    ''' Copies the given rule.
    ''' </summary>
    Friend Overrides Function CopyWholeRule(ByVal ruleID As Integer) As Integer

        ' Copies every column except the name and LastUsedDate, adds the copy, then duplicates the
        ' sub rules under the copy's ID. Returns the copy's WholeRuleID, or throws
        ' RuleEditFailedException for an unknown ruleID.
        Dim selectedWholeRuleRow As DataSession.tabMandateBookingRulesRow = Me.SessionDataSet.tabMandateBookingRules.FindByWholeRuleID(ruleID)

        If selectedWholeRuleRow Is Nothing Then

            Throw New RuleEditFailedException("Zur ID " & ruleID.ToString & " wurde keine Zuordnungsregel gefunden.")

        End If

        ' Name for the copied rule.
        Dim newName As String = "Neue Buchungsregel"

        ' Set all fields for the new rule that should not be adapted so that the new rule is equal to the copied one.
        Dim newRuleRow As DataSession.tabMandateBookingRulesRow = Me.SessionDataSet.tabMandateBookingRules.NewtabMandateBookingRulesRow

        ' Every copy gets the same fixed name, and WholeRuleText is copied unchanged.
        ' ValidateWholeRule will therefore flag the copy for an equal rule text within the same
        ' format until its sub rules change.
        newRuleRow.WholeRuleName = newName
        newRuleRow.ValidFromMonth = selectedWholeRuleRow.ValidFromMonth
        newRuleRow.ValidFromYear = selectedWholeRuleRow.ValidFromYear
        newRuleRow.ExpenseAccountA = selectedWholeRuleRow.ExpenseAccountA
        newRuleRow.ExpenseAccount2 = selectedWholeRuleRow.ExpenseAccount2
        newRuleRow.BookingKey = selectedWholeRuleRow.BookingKey
        newRuleRow.CostCenter = selectedWholeRuleRow.CostCenter
        newRuleRow.BookingText = selectedWholeRuleRow.BookingText
        newRuleRow.Datev_L_L_Code = selectedWholeRuleRow.Datev_L_L_Code
        newRuleRow.WholeRuleText = selectedWholeRuleRow.WholeRuleText
        newRuleRow.InvoiceFormatIxnoviaID = selectedWholeRuleRow.InvoiceFormatIxnoviaID
        newRuleRow.MarkInvoice = selectedWholeRuleRow.MarkInvoice
        ' LastUsedDate is set to today rather than copied from the source rule.
        newRuleRow.LastUsedDate = Today
        newRuleRow.Comment = selectedWholeRuleRow.Comment
        newRuleRow.Priority = selectedWholeRuleRow.Priority
        newRuleRow.CostUnit = selectedWholeRuleRow.CostUnit
        newRuleRow.SkipCostCenterInfo = selectedWholeRuleRow.SkipCostCenterInfo
        newRuleRow.SkipCostUnitInfo = selectedWholeRuleRow.SkipCostUnitInfo
        newRuleRow.EuInfo = selectedWholeRuleRow.EuInfo

        Me.SessionDataSet.tabMandateBookingRules.Rows.Add(newRuleRow)
        ' The copy's WholeRuleID is read after the row is added. That value links the copied sub
        ' rules and is also the return value.
        Me.SessionDataSet.tabMandateBookingRules.AcceptChanges()

        ' Copy all subrules of the original rule with the new rule_id.
        Dim subRulesIDs As List(Of Integer) = Me.SessionDataSet.tabMandateBookingSubRules.Where(Function(currentRow As DataSession.tabMandateBookingSubRulesRow) (Extensions.IsValidRow(currentRow) AndAlso currentRow.WholeRuleID = selectedWholeRuleRow.WholeRuleID)).Select(Function(currentRow As DataSession.tabMandateBookingSubRulesRow) currentRow.SubRuleID).ToList

        If subRulesIDs IsNot Nothing AndAlso subRulesIDs.Count > 0 Then
            ' CopySubRules throws on an empty list, so it is called only when sub rules exist. A
            ' rule without sub rules is copied alone.
            CopySubRules(newRuleRow.WholeRuleID, subRulesIDs)
        End If

        Return newRuleRow.WholeRuleID

    End Function

    ''' <summary>
    ''' Copys the given subrules using the new ruleID
    ''' </summary>
    Friend Sub CopySubRules(ruleID As Integer, copySubRuleIDs As List(Of Integer))

        ' Copies each listed sub rule under ruleID. Fails on an empty or missing list, and on any
        ' ID that no longer exists. Sub rules copied before that failure stay in the table.
        If copySubRuleIDs Is Nothing OrElse copySubRuleIDs.Count = 0 Then

            Throw New RuleEditFailedException("Es wurden keine IDs für die zu kopierenden Teilregeln übergeben.")

        End If

        For Each currentSubRuleID As Integer In copySubRuleIDs

            ' Get the current subrule row.
            Dim currentSubRuleRow As DataSession.tabMandateBookingSubRulesRow = Me.SessionDataSet.tabMandateBookingSubRules.FindBySubRuleID(currentSubRuleID)
            If currentSubRuleRow Is Nothing Then

                Throw New RuleEditFailedException("Zur ID " & currentSubRuleID.ToString & " wurde keine Teilregel gefunden.")

            End If

            ' Determine next position.
            Dim newPosition As Integer = currentSubRuleRow.Position
            ' Position 0 is kept as 0. Any other source position is replaced by the target rule's
            ' current highest position plus one. The resulting order therefore follows the order
            ' of copySubRuleIDs, not the source positions.
            If newPosition <> 0 Then
                newPosition = Me.GetHighestPosition(ruleID) + 1
            End If

            Dim newSubRuleRow As DataSession.tabMandateBookingSubRulesRow = Me.SessionDataSet.tabMandateBookingSubRules.NewtabMandateBookingSubRulesRow
            newSubRuleRow.WholeRuleID = ruleID
            newSubRuleRow.SubRuleName = currentSubRuleRow.SubRuleName
            newSubRuleRow.Position = newPosition
            newSubRuleRow.ForeRunnerOperator = currentSubRuleRow.ForeRunnerOperator
            newSubRuleRow.OpenBrackets = currentSubRuleRow.OpenBrackets
            newSubRuleRow.FieldName = currentSubRuleRow.FieldName
            newSubRuleRow.FieldOperator = currentSubRuleRow.FieldOperator
            newSubRuleRow.FieldValue = currentSubRuleRow.FieldValue
            newSubRuleRow.ClosingBrackets = currentSubRuleRow.ClosingBrackets
            Me.SessionDataSet.tabMandateBookingSubRules.Rows.Add(newSubRuleRow)
            ' Each copy is accepted at once, like rows created by the indexers, so it does not
            ' appear as a pending insert.
            newSubRuleRow.AcceptChanges()

        Next

    End Sub

    ''' <summary>
    ''' Get parser with given InvoiceFormatIxnoviaID.
    ''' </summary>
    Friend Overrides Function GetInvoiceParser(ByVal invoiceFormatIxnoviaID As Integer) As IInvoiceParser

        ' Get Parser of invoice format
        Dim modelTypeList As List(Of IInvoiceParser) = Me._parserManager.AvailableParsers.Where(Function(currentParser As IInvoiceParser) currentParser.InvoiceTypeId = invoiceFormatIxnoviaID).ToList
        ' Where never yields Nothing, so only an empty match throws. If several parsers share an
        ' InvoiceTypeId, the first one in AvailableParsers order wins.
        If modelTypeList Is Nothing OrElse modelTypeList.Count = 0 Then

            Throw New System.ApplicationException("Das Rechnungsformat zur ixnoviaID '" & invoiceFormatIxnoviaID.ToString & "' konnte nicht gefunden werden.")

        End If

        ' Take first we find
        Return modelTypeList(0)

    End Function

    Public Overrides Sub SaveFieldName(ByVal subRuleID As Integer, ByVal fieldName As FieldNameTreeView.FieldNameNodeTagInfo)

        ' Check whether the FieldName is a voucher field.
        If fieldName Is Nothing Then

            ' Only a node of type ColumName may be stored. Group or other nodes are rejected
            ' before the sub rule is touched.
            Throw New System.ApplicationException("FieldName leer")

        ElseIf fieldName.NodeType <> FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes.ColumName Then

            Throw New System.ApplicationException("FieldName ist kein Belegfeld")

        End If

        ' The sub rule keeps the RuleFieldName of the node's EM3Mapping, not the node text. This
        ' change is not accepted, so it stays a pending modification.
        Me.SessionDataSet.tabMandateBookingSubRules.FindBySubRuleID(subRuleID).FieldName = fieldName.EM3Mapping.RuleFieldName

    End Sub

    ''' <summary>
    ''' Whenever a subrule is deleted move all upper subrule positions down (-1).
    ''' </summary>
    Friend Overrides Sub PositionAfterChange(ByVal position As Integer, ByVal wholeRuleID As Integer)

        Dim validParam As Boolean = True

        ' Selects the rule's sub rules above the removed position, in ascending order, and lowers
        ' each by one. For example, deleting position 2 out of positions 1 to 4 turns 3 and 4 into
        ' 2 and 3. If nothing lies above the removed position, nothing changes.
        Dim newSubRulesList As List(Of DataSession.tabMandateBookingSubRulesRow) = Me.SessionDataSet.tabMandateBookingSubRules.Where(Function(currentRow As DataSession.tabMandateBookingSubRulesRow) (Extensions.IsValidRow(currentRow) AndAlso currentRow.WholeRuleID = wholeRuleID AndAlso currentRow.Position > position)).OrderBy(Function(currentRow) currentRow.Position).ToList
        If newSubRulesList Is Nothing OrElse newSubRulesList.Count = 0 Then
            validParam = False
        End If

        If validParam Then

            ' Special case: If the first subrule is deleted, the new first subrule gets "Kein" as ForeRunnerOperator.
            If position = 1 Then

                ' Because of the ascending sort, newSubRulesList(0) is the lowest remaining
                ' position above the deleted first one. That row becomes the new first sub rule.
                newSubRulesList(0).ForeRunnerOperator = "Kein"

            End If

            ' Move all rules below (position would now be wrong) recursively position - 1.
            For Each currentSubRuleRow As DataSession.tabMandateBookingSubRulesRow In newSubRulesList

                currentSubRuleRow.Position = currentSubRuleRow.Position - 1
                ' Each shift is accepted row by row, so renumbering does not leave pending
                ' modifications.
                currentSubRuleRow.AcceptChanges()

            Next

        End If

    End Sub

    Public Overrides Sub DeleteSubRule(ByVal subRuleID As Integer)

        Dim validParam As Boolean = True

        ' Positions are shifted before the row is deleted. The selected row itself is not shifted,
        ' because PositionAfterChange only takes positions strictly above it.
        Dim selectedSubRuleRow As DataSession.tabMandateBookingSubRulesRow = Me.SessionDataSet.tabMandateBookingSubRules.FindBySubRuleID(subRuleID)
        If selectedSubRuleRow Is Nothing Then
            validParam = False

            Throw New RuleEditFailedException("Zur ID " & subRuleID.ToString & " wurde nicht genau eine Teilregel gefunden.")

        End If

        If validParam Then

            ' Make sure no sub rules are deleted due to relations.
            Me.SessionDataSet.EnforceConstraints = False

            ' A sub rule at Position 0 or below is deleted without renumbering any other sub rule.
            If selectedSubRuleRow.Position > 0 Then

                ' Move all rules below (position would now be wrong) recursively position - 1.
                Me.PositionAfterChange(selectedSubRuleRow.Position, selectedSubRuleRow.WholeRuleID)

            End If

            ' If the row's changes were accepted, Delete only marks it Deleted rather than
            ' removing it. No AcceptChanges follows here.
            selectedSubRuleRow.Delete()

            Me.SessionDataSet.EnforceConstraints = True

        End If

    End Sub

    ''' <summary>
    ''' Returns rows of existing subrules with special position and same WholeRuleID
    ''' </summary>
    Friend Overrides Function GetCurrentPositionSubRules(position As Integer, ruleID As Integer) As List(Of DataRow)

        ' Returns an empty list, not Nothing, when no sub rule of the rule has that position. More
        ' than one entry means that positions are duplicated.
        Dim coll As List(Of DataRow) = Me.SessionDataSet.tabMandateBookingSubRules.Where(Function(currentRow As DataSession.tabMandateBookingSubRulesRow) (Extensions.IsValidRow(currentRow) AndAlso currentRow.WholeRuleID = ruleID AndAlso currentRow.Position = position)).Select(Function(currentRow) CType(currentRow, DataRow)).ToList

        Return coll

    End Function

    ''' <summary>
    ''' Returns a view over the session rules table, filtered to valid rows of the given format. It
    ''' is not a detached copy like InvoiceFormatsView.
    ''' </summary>
    Friend Function GetBookingRules(ixnoviaID As Integer) As DataView
        ' holt alle mandantenspezifischen Buchungsregeln fuer bestimmtes Abrechnungsformat

        Return Me.SessionDataSet.tabMandateBookingRules.Where(Function(currentRule) (Extensions.IsValidRow(currentRule) AndAlso currentRule.InvoiceFormatIxnoviaID = ixnoviaID)).AsDataView

    End Function

    Friend Function GetBelongingSubRulesView(ByVal ruleID As Integer) As DataView

        ' Includes every valid sub rule of the rule, including those at Position 0, ordered by
        ' Position.
        Dim subRulesView As DataView = Me.SessionDataSet.tabMandateBookingSubRules.Where(Function(currentRule As DataSession.tabMandateBookingSubRulesRow) (Extensions.IsValidRow(currentRule) AndAlso currentRule.WholeRuleID = ruleID)).OrderBy(Function(currentRule As DataSession.tabMandateBookingSubRulesRow) currentRule.Position).AsDataView("Position")

        Return subRulesView

    End Function

    ''' <summary>
    ''' Validates all data sets and returns a dictionary (Key is the field name, Value is List with Message).
    ''' </summary>
    Friend Function ValidateAll(ByVal validationLevel As ValidationLevel, invoiceFormatIDs As List(Of Integer)) As Dictionary(Of String, List(Of ValidateResult))

        Dim validateResultDict As New Dictionary(Of String, List(Of ValidateResult))

        ' The Edit level checks the columns of every rule. The Booking level checks only rules of
        ' the given formats and adds the ValidateWholeRule result. Any other level returns an
        ' empty dictionary.
        Select Case validationLevel

            Case ValidationLevel.Edit

                For Each currentRuleRow As DataSession.tabMandateBookingRulesRow In Me.SessionDataSet.tabMandateBookingRules.Rows

                    ' Rows with WholeRuleID -1 are skipped. Results are keyed by
                    ' WholeRuleName, and failing rules with the same name share one
                    ' entry.
                    If Extensions.IsValidRow(currentRuleRow) AndAlso currentRuleRow.WholeRuleID <> -1 Then
                        Dim result As List(Of ValidateResult) = ValidateRow(currentRuleRow)
                        If result IsNot Nothing AndAlso result.Any Then validateResultDict.AddValidateResults(currentRuleRow.WholeRuleName, result)
                    End If
                Next


            Case ValidationLevel.Booking

                ' invoiceFormatIDs is read only in this case, so the Edit level may pass Nothing.
                Dim rulesList As List(Of DataSession.tabMandateBookingRulesRow) = Me.SessionDataSet.tabMandateBookingRules.Where(Function(currentRow) (Extensions.IsValidRow(currentRow) AndAlso currentRow.WholeRuleID <> -1 AndAlso invoiceFormatIDs.Contains(currentRow.InvoiceFormatIxnoviaID))).ToList


                If rulesList IsNot Nothing AndAlso rulesList.Any Then

                    For Each currentRuleRow As DataSession.tabMandateBookingRulesRow In rulesList


                        Dim result As List(Of ValidateResult) = ValidateRow(currentRuleRow)
                        Dim resultWholeRule As ValidateResult = ValidateWholeRule(currentRuleRow.WholeRuleID)
                        ' ValidateRow always returns a list, so the whole-rule failure can be
                        ' appended directly. A missing parser, though, makes ValidateWholeRule
                        ' throw rather than report.
                        If Not resultWholeRule.IsValid Then result.Add(resultWholeRule)
                        If result IsNot Nothing AndAlso result.Any Then validateResultDict.AddValidateResults(currentRuleRow.WholeRuleName, result)


                    Next

                End If

        End Select

        Return validateResultDict

    End Function

    ''' <summary>
    ''' Clears earlier column errors so that only current failures remain on the row. Then runs
    ''' ValidateValue on every column of the rules table, recording each failure both as a column
    ''' error text and in the returned list.
    ''' </summary>
    Friend Function ValidateRow(ByVal ruleRow As DataSession.tabMandateBookingRulesRow) As List(Of ValidateResult)

        Dim validResultList As New List(Of ValidateResult)

        Dim validResult As ValidateResult

        ruleRow.ClearErrors()

        For i As Integer = 0 To Me.SessionDataSet.tabMandateBookingRules.Columns.Count - 1

            Dim valueColumn As DataColumn = Me.SessionDataSet.tabMandateBookingRules.Columns(i)
            ' Each value is passed as text, and DBNull becomes an empty string. A column with no
            ' case in ValidateValue throws, so adding a table column requires a matching case
            ' there.
            validResult = Me.ValidateValue(ruleRow.Item(valueColumn).ToString, valueColumn.ColumnName)
            If Not validResult.IsValid Then

                ' The column error text is the message for MessageID, filled with MsgParams. A
                ' field that fails therefore shows the same text in the grid as in the returned
                ' result.
                ruleRow.SetColumnError(valueColumn.ColumnName, Converter.Messenger.Message(validResult.MessageID).Text(validResult.MsgParams))

                validResultList.Add(validResult)

            End If

        Next

        Return validResultList

    End Function

    ''' <summary>
    ''' Runs the checks in order. A later failing check overwrites the MessageID and MsgParams of an
    ''' earlier one. The sub rule and output checks run only if the equal-text check passed. For
    ''' example, a duplicate name with a unique text and one failing sub rule ends with MessageID
    ''' 132.
    ''' </summary>
    Friend Overrides Function ValidateWholeRule(ByVal ruleID As Integer) As ValidateResult

        Dim validResult As New ValidateResult With {.LogicObject = Me}
        Dim validParam As Boolean = True

        ' Get row
        Dim ruleRow As DataSession.tabMandateBookingRulesRow = Me.SessionDataSet.tabMandateBookingRules.FindByWholeRuleID(ruleID)
        If ruleRow Is Nothing Then

            Throw New System.ApplicationException("Die Gesamtregel zur ID '" & ruleID.ToString & "' konnte nicht gefunden werden.")

        End If

        ' Make sure, the needed parser exists.
        If Me._parserManager.AvailableParsers.Find(Function(currentParser As IInvoiceParser) (currentParser.InvoiceTypeId = ruleRow.InvoiceFormatIxnoviaID)) Is Nothing Then

            ' A missing parser throws instead of producing an invalid result, so callers such as
            ' ValidateAll receive an exception.
            Throw New System.ApplicationException("Der Parser zur ID '" & ruleRow.InvoiceFormatIxnoviaID.ToString & "' konnte nicht gefunden werden.")

        End If

        ' Check whether a rule with the same name exists for the same invoiceformat
        Dim rows As List(Of DataSession.tabMandateBookingRulesRow) = Me.SessionDataSet.tabMandateBookingRules.Where(Function(currentRow) Extensions.IsValidRow(currentRow) AndAlso currentRow.WholeRuleID <> ruleID AndAlso currentRow.InvoiceFormatIxnoviaID = ruleRow.InvoiceFormatIxnoviaID AndAlso currentRow.WholeRuleName.Trim.ToLower = ruleRow.WholeRuleName.Trim.ToLower).ToList
        ' Names are compared ignoring case and surrounding spaces, so "Rule A " and "rule a" count
        ' as equal. Only other rules of the same format are compared. This check does not stop the
        ' later checks.
        If rows IsNot Nothing AndAlso rows.Count > 0 Then

            validResult.IsValid = False
            validResult.MessageID = 129
            validResult.MsgParams = {Converter.Messenger.Message(955).Text, Converter.Messenger.Message(956).Text}

        End If


        ' Check whether a rule with an equal rule text (working definition) exists for the same invoiceformat
        rows = Me.SessionDataSet.tabMandateBookingRules.Where(Function(currentRow) Extensions.IsValidRow(currentRow) AndAlso currentRow.WholeRuleID <> ruleID AndAlso currentRow.InvoiceFormatIxnoviaID = ruleRow.InvoiceFormatIxnoviaID AndAlso currentRow.WholeRuleText.ToLower.Trim = ruleRow.WholeRuleText.ToLower.Trim).ToList
        ' The stored WholeRuleText is compared, not a freshly built one, again ignoring case and
        ' outer whitespace. A match skips the sub rule and output checks.
        If rows IsNot Nothing AndAlso rows.Count > 0 Then

            validParam = False

            validResult.IsValid = False
            validResult.MessageID = 131
            validResult.MsgParams = {Converter.Messenger.Message(955).Text}

        End If

        Dim subRules As List(Of DataSession.tabMandateBookingSubRulesRow) = Me.SessionDataSet.tabMandateBookingSubRules.Where(Function(currentRow As DataSession.tabMandateBookingSubRulesRow) (Extensions.IsValidRow(currentRow) AndAlso currentRow.WholeRuleID = ruleID)).ToList
        If validParam Then

            ' Check whether all sub rules are validate
            Dim anyInValid As Boolean = False

            If subRules IsNot Nothing AndAlso subRules.Count > 0 Then

                For Each subRuleRow As DataSession.tabMandateBookingSubRulesRow In subRules

                    ' Every sub rule is validated even after one has failed. Only the combined
                    ' outcome changes the result, and it does so with a single message.
                    Dim validateResult As ValidateResult = Me.ValidateSubRule(subRuleRow.SubRuleID, ruleRow.WholeRuleID, ruleRow.InvoiceFormatIxnoviaID)
                    If Not validateResult.IsValid Then anyInValid = True

                Next

                If anyInValid Then

                    validParam = False

                    validResult.IsValid = False
                    validResult.MessageID = 132
                    validResult.MsgParams = {Converter.Messenger.Message(955).Text}

                End If

            End If

        End If

        If validParam Then

            ' Check whether the output can be created.
            Try

                ' The built text is discarded; the call is made only for its exceptions. A
                ' RuleEditFailedException, such as one from the parser text check, maps to 120
                ' with its message. Any other exception maps to 121 with its message and stack
                ' trace.
                Dim tmp As RuleTextResult = Me.WholeRuleText(ruleRow.WholeRuleID, True)

            Catch ex As RuleEditFailedException

                validResult.IsValid = False
                validResult.MessageID = 120
                validResult.MsgParams = {ex.Message}

            Catch ex As Exception

                validResult.IsValid = False
                validResult.MessageID = 121
                validResult.MsgParams = {ex.Message & vbCrLf & ex.StackTrace}

            End Try

        End If

        Return validResult

    End Function

    ''' <summary>
    ''' Dispatches on the column name. Listed columns pass without checks, and unknown names throw.
    ''' A blank value for CostCenter, CostUnit or BookingText returns at once with the result
    ''' unchanged.
    ''' </summary>
    Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional ByVal dummyId As Integer = -1) As ValidateResult

        Dim validateResult As New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName

            ' These columns, and an empty name, accept any value. A new column must be added here
            ' or given its own case, otherwise ValidateRow throws.
            Case "WholeRuleID", "MarkInvoice", "InvoiceFormatIxnoviaID", "ValidFromMonth", "ValidFromYear", "LastUsedDate",
                "WholeRuleText", "Datev_L_L_Code", "Comment", "Priority", "IsActive", "ExpenseAccount", "EuInfo",
                "ExpenseAccountA", "SkipCostCenterInfo", "SkipCostUnitInfo", "ExpenseAccount2", ""


            Case "WholeRuleName"

                ' ToLower does not affect this test, so any name made only of whitespace fails
                ' with MessageID 59.
                If value.Trim.ToLower = "" Then

                    validateResult.IsValid = False
                    validateResult.MessageID = 59
                    validateResult.InvalidFieldName = "WholeRuleName"

                End If

            Case "BookingKey"

                If Not Me._bookingKeyValidator.Validate(value) Then

                    validateResult.IsValid = False
                    ' The configured GeneralMessage is converted with CInt, so the message ID is
                    ' 110. The bounds 0 and 9999 are passed as its parameters.
                    validateResult.MessageID = CInt(Me._bookingKeyValidator.GeneralMessage)
                    validateResult.MsgParams = {Me._bookingKeyValidator.LowerBound.ToString, Me._bookingKeyValidator.UpperBound.ToString}

                End If


            Case "CostCenter"

                If value.Trim = "" Then Return validateResult

                ' Placeholders muessen gesondert ueberprueft werden.
                Dim validPlaceholders As New List(Of String) From {"<Filialnummer>", "<FilialnummerUmgesetzt>"}

                ' Ueberpruefen ob es die richtigen Platzhalter sind.
                Dim placeholders As List(Of String) = Me.GetPlaceholders(value)
                ' Any placeholder other than the two allowed ones fails the field. GetPlaceholders
                ' decides what counts as a placeholder in the value.
                If placeholders IsNot Nothing AndAlso placeholders.Count > 0 Then
                    If placeholders.Where(Function(e) (Not validPlaceholders.Contains(e))).Select(Function(e) e).Any Then

                        validateResult.IsValid = False
                        validateResult.MessageID = CInt(Me._costCenterValidator.GeneralMessage)
                        validateResult.MsgParams = {Me._costCenterValidator.MaxLength.ToString, "<Filialnummer>, <FilialnummerUmgesetzt>"}

                    End If
                End If

                ' Platzhalter vor der Validierung entfernen.
                If validateResult.IsValid Then

                    Dim valueWithoutPlaceholders As String = value
                    If placeholders IsNot Nothing AndAlso placeholders.Count > 0 Then
                        For Each placeholder As String In placeholders
                            valueWithoutPlaceholders = valueWithoutPlaceholders.Replace(placeholder, "")
                        Next
                        ' After the placeholders are stripped, "!" is appended. A value made only
                        ' of placeholders therefore never reaches the validator as an empty
                        ' string; for example, "<Filialnummer>" becomes "!". The appended
                        ' character also counts toward MaxLength.
                        valueWithoutPlaceholders &= "!"
                    End If

                    ' This runs only if the placeholder check passed. Both failures report the
                    ' same message ID and parameters.
                    If Not Me._costCenterValidator.Validate(valueWithoutPlaceholders) Then

                        validateResult.IsValid = False
                        validateResult.MessageID = CInt(Me._costCenterValidator.GeneralMessage)
                        validateResult.MsgParams = {Me._costCenterValidator.MaxLength.ToString, "<Filialnummer>, <FilialnummerUmgesetzt>"}

                    End If
                End If

            Case "CostUnit"

                If value.Trim = "" Then Return validateResult

                ' CostUnit has no placeholder handling. The whole value goes to the validator,
                ' with its MaxLength of 8.
                If Not Me._costUnitValidator.Validate(value) Then

                    validateResult.IsValid = False
                    validateResult.MessageID = CInt(Me._costUnitValidator.GeneralMessage)
                    validateResult.MsgParams = {Me._costUnitValidator.MaxLength.ToString}

                End If

            Case "BookingText"

                If value.Trim = "" Then Return validateResult

                ' Placeholders muessen gesondert ueberprueft werden.
                Dim placeholders As List(Of String) = Me.GetPlaceholders(value)
                If placeholders IsNot Nothing AndAlso placeholders.Count > 0 Then

                    ' Any placeholder outside these nine names is wrong. A single wrong
                    ' placeholder fails the field with MessageID 112.
                    Dim wrongPlaceholders As List(Of String) = placeholders.Where(Function(currentPlaceholder As String) (currentPlaceholder <> "<Positionsbezeichnung>" AndAlso currentPlaceholder <> "<Kreditorname>" AndAlso currentPlaceholder <> "<Preiseinheit>" AndAlso currentPlaceholder <> "<Menge>" AndAlso currentPlaceholder <> "<Leistungsdatum>" AndAlso currentPlaceholder <> "<Leistungszeitraum>" AndAlso currentPlaceholder <> "<LeistungszeitraumKurz>" AndAlso currentPlaceholder <> "<LieferadresseOrt>" AndAlso currentPlaceholder <> "<Gruppenname>")).ToList
                    If wrongPlaceholders IsNot Nothing AndAlso wrongPlaceholders.Count > 0 Then
                        validateResult.IsValid = False
                        validateResult.MessageID = 112
                        validateResult.MsgParams = {Converter.BOOKINGTEXTMAXLENGTH.ToString, "<Kreditorname>" & vbCrLf & "<Positionsbezeichnung>" & vbCrLf & "<Menge>" & vbCrLf & "<Preiseinheit>" & vbCrLf & "<Leistungsdatum>" & vbCrLf & "<Leistungszeitraum>" & vbCrLf & "<LeistungszeitraumKurz>" & vbCrLf & "<Gruppenname>" & vbCrLf & "<LieferadresseOrt>"}
                    End If

                End If

                ' Platzhalter vor der Validierung entfernen.
                If validateResult.IsValid Then

                    Dim valueWithoutPlaceholders As String = value
                    If placeholders IsNot Nothing AndAlso placeholders.Count > 0 Then
                        For Each placeholder As String In placeholders
                            valueWithoutPlaceholders = valueWithoutPlaceholders.Replace(placeholder, "")
                        Next
                        ' The same "!" step as for CostCenter applies here. For example,
                        ' "<Kreditorname> X" is checked as " X!".
                        valueWithoutPlaceholders &= "!"
                    End If

                    ' validate
                    If Not Universal.ValidateString(valueWithoutPlaceholders, Converter.BOOKINGTEXTMAXLENGTH, False) Then

                        ' The stripped text is what gets checked against
                        ' Converter.BOOKINGTEXTMAXLENGTH, so placeholder names are not part of
                        ' that length. Both failure paths use MessageID 112.
                        validateResult.IsValid = False
                        validateResult.MessageID = 112
                        validateResult.MsgParams = {Converter.BOOKINGTEXTMAXLENGTH.ToString, "<Kreditorname>" & vbCrLf & "<Positionsbezeichnung>" & vbCrLf & "<Menge>" & vbCrLf & "<Preiseinheit>" & vbCrLf & "<Leistungsdatum>" & vbCrLf & "<Leistungszeitraum>" & vbCrLf & "<Gruppenname>"}

                    End If

                End If

            Case Else

                ' Reached for any column not named above. Through ValidateRow, this makes every
                ' validation of the rules table fail until the column gets a case.
                Throw New System.ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateBookingRules.")

        End Select

        Return validateResult

    End Function

#End Region

End Class
