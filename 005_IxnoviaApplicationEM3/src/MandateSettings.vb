''' <summary>
''' Logikklasse für Mandanteneinstellungen.
''' </summary>
Friend Class MandateSettings
    Implements IDisposable

#Region "Class Private Member"

    ''' <summary>
    ''' The owning session, kept from construction; every row access goes through its DataSet, and
    ''' the MandateNo and MandateName checks also reach its Parent's mandate list.
    ''' </summary>
    Private _session As Session = Nothing
    ''' <summary>
    ''' The same settings table that MandateSettingsRow reads from. It is kept as a field so that
    ''' Dispose can detach the ColumnChanged handler from the exact table it was attached to.
    ''' </summary>
    Private _tabMandateSettings As DataSession.tabMandateSettingsDataTable = Nothing

    ''' <summary>
    ''' Validators are built once in the constructor and reused by ValidateValue. Each
    ''' GeneralMessage becomes the MessageID of a failed result, and the integer bounds become its
    ''' MsgParams.
    ''' </summary>
    Private _mandateNoValidator As ixnoviaUniversal.Validators.IntegerValidator = Nothing
    Private _mandateNameValidator As ixnoviaUniversal.Validators.StringValidator = Nothing
    Private _datevAdviserNoValidator As ixnoviaUniversal.Validators.IntegerValidator = Nothing
    Private _impersonalAccountsLengthValidator As ixnoviaUniversal.Validators.IntegerValidator = Nothing

    ''' <summary>
    ''' The four creditor validators and the two debitor validators get no bounds here.
    ''' ValidateValue overwrites LowerBound and UpperBound on every call, using the current
    ''' ImpersonalAccountsLength or the current creditor range.
    ''' </summary>
    Private _creditorAccountFromValidator As ixnoviaUniversal.Validators.IntegerValidator = Nothing
    Private _creditorAccountToValidator As ixnoviaUniversal.Validators.IntegerValidator = Nothing
    Private _creditorAccountAutomaticallyFrom As ixnoviaUniversal.Validators.IntegerValidator = Nothing
    Private _creditorAccountAutomaticallyTo As ixnoviaUniversal.Validators.IntegerValidator = Nothing

    Private _debitorAccountFromValidator As ixnoviaUniversal.Validators.IntegerValidator = Nothing
    Private _debitorAccountToValidator As ixnoviaUniversal.Validators.IntegerValidator = Nothing
    ''' <summary>
    ''' Holds a Decimal rather than an Integer. ValidateValue reports only its message, with no
    ''' MsgParams.
    ''' </summary>
    Private _allocateDifferenceUpperBoundValidator As ixnoviaUniversal.Validators.DecimalValidator = Nothing
    Private _basePathValidator As ixnoviaUniversal.Validators.PathValidator = Nothing

    ''' <summary>
    ''' Gate for _tabMandateSettings_ColumnChanged. It is False until the constructor finishes, and
    ''' the handler turns it off while it writes to the row itself, so nested ColumnChanged events
    ''' are ignored.
    ''' </summary>
    Private _enableTabEvents As Boolean = False
    ''' <summary>
    ''' Set by Dispose(Boolean) so that the handler is removed at most once.
    ''' </summary>
    Private _disposedValue As Boolean = False
    ''' <summary>
    ''' Recursion guard for the paired From/To checks in ValidateValue. While it is False, a nested
    ''' ValidateValue call skips its own cross-check against the partner column, so From and To do
    ''' not validate each other endlessly.
    ''' </summary>
    Private _doRevalidate As Boolean = True
#End Region

#Region "Class Constructor"

    ''' <summary>
    ''' Konstruktor.
    ''' </summary>
    ''' <param name="parent">Übergeordnete Klasse (Session)</param>
    Friend Sub New(parent As Session)

        'Class-Member setzen
        MyBase.New()
        ' The session must already hold a DataSet with tabMandateSettings, because the next line
        ' reads it.
        _session = parent

        _tabMandateSettings = _session.DataSet.tabMandateSettings
        ' Attached before the validators exist, but the handler does nothing until
        ' _enableTabEvents is set at the end of this constructor.
        AddHandler _tabMandateSettings.ColumnChanged, AddressOf _tabMandateSettings_ColumnChanged

        ' Mandate numbers must lie in 1 to 99999999 and may not be empty. ValidateValue adds a
        ' uniqueness check against the other mandates.
        _mandateNoValidator = New ixnoviaUniversal.Validators.IntegerValidator("Mandanten-Nr.")
        With _mandateNoValidator
            .GeneralMessage = 22
            .BasicType = GetType(Integer)
            .LowerBound = 1
            .UpperBound = 99999999
            .EmptyAllowed = False
        End With

        _mandateNameValidator = New ixnoviaUniversal.Validators.StringValidator("Mandantenname")
        _mandateNameValidator.GeneralMessage = 23

        ' The same pattern as the mandate number, but with a lower bound of 1001.
        _datevAdviserNoValidator = New ixnoviaUniversal.Validators.IntegerValidator("DatevAdviserNo")
        With _datevAdviserNoValidator
            .GeneralMessage = 76
            .BasicType = GetType(Integer)
            .LowerBound = 1001
            .UpperBound = 99999999
            .EmptyAllowed = False
        End With

        ' The length must be 4 to 8 and non-zero. This range also keeps the account arithmetic in
        ' GetCreditorsRange within Int32: with length 8, the largest value is 10^9 - 1 =
        ' 999,999,999.
        _impersonalAccountsLengthValidator = New ixnoviaUniversal.Validators.IntegerValidator("ImpersonalAccountsLength")
        With _impersonalAccountsLengthValidator
            .GeneralMessage = 77
            .BasicType = GetType(Integer)
            .LowerBound = 4
            .UpperBound = 8
            .EmptyAllowed = False
            .ZeroAllowed = False
        End With

        ' Only the type, message and EmptyAllowed are fixed here. The bounds depend on
        ' ImpersonalAccountsLength and are assigned just before each validation.
        _creditorAccountFromValidator = New ixnoviaUniversal.Validators.IntegerValidator("CreditorAccountFrom")
        With _creditorAccountFromValidator
            .GeneralMessage = 78
            .BasicType = GetType(Integer)
            .EmptyAllowed = False
        End With

        _creditorAccountToValidator = New ixnoviaUniversal.Validators.IntegerValidator("CreditorAccountTo")
        With _creditorAccountToValidator
            .GeneralMessage = 78
            .BasicType = GetType(Integer)
            .EmptyAllowed = False
        End With

        ' The bounds for the automatic creditor range are taken at validation time from the row's
        ' CreditorAccountFrom and CreditorAccountTo.
        _creditorAccountAutomaticallyFrom = New ixnoviaUniversal.Validators.IntegerValidator("CreditorAccountAutomaticallyFrom")
        With _creditorAccountAutomaticallyFrom
            .GeneralMessage = 79
            .BasicType = GetType(Integer)
            .EmptyAllowed = False
        End With

        _creditorAccountAutomaticallyTo = New ixnoviaUniversal.Validators.IntegerValidator("CreditorAccountAutomaticallyTo")
        With _creditorAccountAutomaticallyTo
            .GeneralMessage = 79
            .BasicType = GetType(Integer)
            .EmptyAllowed = False
        End With

        _debitorAccountFromValidator = New ixnoviaUniversal.Validators.IntegerValidator("DebitorAccountFrom")
        With _debitorAccountFromValidator
            ' EmptyAllowed is True here, but ValidateValue sets it to False before every debitor
            ' check. ZeroAllowed is not touched there, so it stays True.
            .GeneralMessage = 78
            .BasicType = GetType(Integer)
            .EmptyAllowed = True
            .ZeroAllowed = True
        End With

        _debitorAccountToValidator = New ixnoviaUniversal.Validators.IntegerValidator("DebitorAccountTo")
        With _debitorAccountToValidator
            .GeneralMessage = 78
            .BasicType = GetType(Integer)
            .EmptyAllowed = True
            .ZeroAllowed = True
        End With

        ' Unlike the integer validators, this one gets no bounds at all.
        _allocateDifferenceUpperBoundValidator = New ixnoviaUniversal.Validators.DecimalValidator("AllocateDifferenceUpperBoundValidator")
        With _allocateDifferenceUpperBoundValidator
            .GeneralMessage = 80
            .BasicType = GetType(Decimal)
            .EmptyAllowed = False
            .ZeroAllowed = True
        End With

        _basePathValidator = New ixnoviaUniversal.Validators.PathValidator("BasePath")
        With _basePathValidator
            .GeneralMessage = 113
            .EmptyAllowed = False
        End With

        ' Enabled last, so the ColumnChanged handler only runs once every validator it indirectly
        ' depends on exists.
        _enableTabEvents = True

    End Sub

#End Region

#Region "Class Properties"

    Friend ReadOnly Property MandateSettingsRow() As DataSession.tabMandateSettingsRow
        Get
            ' The settings are always taken from the first row of the table. If the table is
            ' empty, the indexer throws IndexOutOfRangeException, so every member that uses this
            ' property needs a loaded row.
            Return _session.DataSet.tabMandateSettings.Rows(0)
        End Get
    End Property

    ''' <summary>
    ''' Builds a new one-column table on every call and returns it sorted by Day, with all rows
    ''' accepted so they count as unchanged current rows.
    ''' </summary>
    Friend ReadOnly Property DayView(ByVal month As Integer) As DataView
        Get
            ' The fixed year 2001 is not a leap year, so month 2 yields 28 days, not 29. A month
            ' outside 1 to 12 makes Date.DaysInMonth throw ArgumentOutOfRangeException.
            Dim daysInMonth As Integer = Date.DaysInMonth(2001, month)

            Dim DayTable As New DataTable
            DayTable.Columns.Add("Day", GetType(Integer))

            For DaysCounter As Integer = 1 To daysInMonth
                Dim DayRow As DataRow = DayTable.NewRow
                DayRow("Day") = DaysCounter
                DayTable.Rows.Add(DayRow)
            Next
            DayTable.AcceptChanges()

            Dim resultView As DataView _
                = New DataView(DayTable, "", "Day", DataViewRowState.CurrentRows)

            Return resultView
        End Get
    End Property

    ''' <summary>
    ''' The same construction as DayView, with 12 fixed rows for months 1 to 12. A new table is
    ''' created on each call.
    ''' </summary>
    Friend ReadOnly Property MonthView() As DataView
        Get
            Dim MonthTable As New DataTable
            MonthTable.Columns.Add("Month", GetType(Integer))

            For MonthCounter As Integer = 1 To 12
                Dim MonthRow As DataRow = MonthTable.NewRow
                MonthRow("Month") = MonthCounter
                MonthTable.Rows.Add(MonthRow)
            Next
            MonthTable.AcceptChanges()

            Dim resultView As DataView _
                = New DataView(MonthTable, "", "Month", DataViewRowState.CurrentRows)

            Return resultView
        End Get
    End Property

    ''' <summary>
    ''' Gibt das Arbeitsverzeichnis zurück
    ''' </summary>
    ''' <returns></returns>
    Friend ReadOnly Property WorkPath() As String
        Get
            ' The folder name "Work" must match the one created in CreateSubFolders. The same
            ' holds for "Archiv" in ArchivePath.
            Return IO.Path.Combine(Me.MandateSettingsRow.BasePath, "Work")
        End Get
    End Property

    ''' <summary>
    ''' Gibt das Archivverzeichnis zurück
    ''' </summary>
    ''' <returns></returns>
    Friend ReadOnly Property ArchivePath() As String
        Get
            Return IO.Path.Combine(Me.MandateSettingsRow.BasePath, "Archiv")
        End Get
    End Property

#End Region

#Region "Class Events"

    ''' <summary>
    ''' Reacts to edits of MandateNo, MandateName and ImpersonalAccountsLength only. A name or
    ''' number change is passed on to the session, and a length change recomputes both account
    ''' ranges in the row.
    ''' </summary>
    Private Sub _tabMandateSettings_ColumnChanged(sender As Object, e As DataColumnChangeEventArgs)

        Dim doProcessing As Boolean = True
        ' The checks run in sequence so that e.Row is only dereferenced after it is known to be
        ' non-null. Rows for which IsValidRow is False are ignored.
        If Not _enableTabEvents Then doProcessing = False
        If doProcessing AndAlso e.Row Is Nothing Then doProcessing = False
        If doProcessing AndAlso (Not e.Row.IsValidRow) Then doProcessing = False

        If doProcessing Then
            Select Case e.Column.ColumnName

                ' An empty Case: these three columns keep doProcessing True, and every other
                ' column turns it off.
                Case _tabMandateSettings.MandateNoColumn.ColumnName, _
                     _tabMandateSettings.MandateNameColumn.ColumnName, _
                     _tabMandateSettings.ImpersonalAccountsLengthColumn.ColumnName

                Case Else
                    doProcessing = False

            End Select
        End If

        If doProcessing Then
            ' Turned off before the row is written below. Otherwise the assignments to the four
            ' account columns would raise ColumnChanged again while this handler is still running.
            _enableTabEvents = False
            ' This works on the first table row, not on e.Row, which assumes the table holds a
            ' single settings row.
            Dim row As DataSession.tabMandateSettingsRow = _tabMandateSettings.Rows(0)

            ' Nothing happens unless the row's Current value differs from e.ProposedValue.
            If Not row(e.Column, DataRowVersion.Current).Equals(e.ProposedValue) Then
                Select Case e.Column.ColumnName
                    Case _tabMandateSettings.MandateNoColumn.ColumnName, _
                         _tabMandateSettings.MandateNameColumn.ColumnName
                        Dim conversionRow As DataSession.tabMandateSettingsRow = e.Row
                        ' Passes both values from the changed row even if only one of them
                        ' changed, so the session always receives the pair.
                        _session.OnMandateSettingsChanged(conversionRow.MandateNo, conversionRow.MandateName)

                    Case _tabMandateSettings.ImpersonalAccountsLengthColumn.ColumnName
                        ' Both ranges are derived from the length now stored in the row. If that
                        ' length fails validation, both helpers return zeros, and zeros are
                        ' written to all four columns.
                        Dim creditorAccountRange As GetAccountRangeResult = GetCreditorsRange()
                        Dim debitorAccountRange As GetAccountRangeResult = GetDebitorsRange()

                        ' Example with length 5: creditors become 700000 to 999999, and debitors
                        ' become 100000 to 699999.
                        row.CreditorAccountFrom = creditorAccountRange.MinAccountNo
                        row.CreditorAccountTo = creditorAccountRange.MaxAccountNo

                        row.DebitorAccountFrom = debitorAccountRange.MinAccountNo
                        row.DebitorAccountTo = debitorAccountRange.MaxAccountNo

                        ' DataRow.AcceptChanges commits every pending change in this row, not only
                        ' the four range columns, and leaves its RowState as Unchanged.
                        row.AcceptChanges()
                End Select
            End If
            _enableTabEvents = True
        End If
    End Sub

#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Returns the start of the fiscal year that contains bookingPeriod. The
    ''' FiscalYearMonth/FiscalYearDay date is used in the booking year if the booking date falls on
    ''' or after it, and otherwise in the previous year.
    ''' </summary>
    Public Function GetFiscalYearBegin(ByVal bookingPeriod As Date) As Date
        ' New Date throws ArgumentOutOfRangeException if the stored month and day do not exist in
        ' the booking year, for example day 29 of month 2 in a non-leap year.
        Dim result As Date = New Date(bookingPeriod.Year, MandateSettingsRow.FiscalYearMonth, MandateSettingsRow.FiscalYearDay)

        ' Month and day are encoded as month*100+day so they can be compared without the year.
        ' March 15 gives 315.
        Dim valueBooking As Integer = (bookingPeriod.Month * 100) + bookingPeriod.Day
        Dim valueFY As Integer = (MandateSettingsRow.FiscalYearMonth * 100) + MandateSettingsRow.FiscalYearDay

        ' With a fiscal start of July 1 (701), a booking on March 15 (315) is smaller, so the
        ' result moves back one year to July 1 of the previous year. A booking on July 1 itself
        ' stays in the same year.
        If valueBooking < valueFY Then result = result.AddYears(-1)
        Return result
    End Function

#End Region

#Region "Class internal Methods"

    ''' <summary>
    ''' Result of the two range helpers. When Successful is False, the three numbers keep their zero
    ''' defaults.
    ''' </summary>
    Private Structure GetAccountRangeResult
        Friend Successful As Boolean
        Friend MinAccountNo As Integer
        Friend MaxAccountNo As Integer
        Friend ImpAccountsLen As Integer
    End Structure

    ''' <summary>
    ''' Creditor accounts occupy the top part of the number space for the configured length, from
    ''' 7*10^len up to 10^(len+1)-1. The length is validated first, so Pow cannot produce values
    ''' beyond Int32.
    ''' </summary>
    Private Function GetCreditorsRange() As GetAccountRangeResult
        Dim result As New GetAccountRangeResult
        Dim lengthResult As ValidateResult

        result.Successful = False
        result.MinAccountNo = 0
        result.MaxAccountNo = 0
        result.ImpAccountsLen = 0

        ' The length is checked through ValidateValue with the same validator and bounds that
        ' guard it elsewhere. A failure leaves Successful False, and callers report message 81.
        lengthResult = ValidateValue(MandateSettingsRow.ImpersonalAccountsLength.ToString, "ImpersonalAccountsLength")
        If lengthResult.IsValid Then
            Dim impAccountsLen As Integer = MandateSettingsRow.ImpersonalAccountsLength

            result.ImpAccountsLen = impAccountsLen
            ' Length 4 gives 10^4*7 = 70000 as the lowest creditor account.
            result.MinAccountNo = (Convert.ToInt32(System.Math.Pow(10, impAccountsLen))) * 7
            ' Length 4 gives 10^5 - 1 = 99999 as the highest creditor account. With length 8 the
            ' range is 700,000,000 to 999,999,999.
            result.MaxAccountNo = Convert.ToInt32(System.Math.Pow(10, (impAccountsLen + 1)) - 1)

            result.Successful = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' Debitor accounts occupy the lower part of the same number space, from 10^len up to 7*10^len
    ''' - 1. This range ends exactly one below where the creditor range starts, so the two never
    ''' overlap.
    ''' </summary>
    Private Function GetDebitorsRange() As GetAccountRangeResult
        Dim result As New GetAccountRangeResult
        Dim lengthResult As ValidateResult

        result.Successful = False
        result.MinAccountNo = 0
        result.MaxAccountNo = 0
        result.ImpAccountsLen = 0

        lengthResult = ValidateValue(MandateSettingsRow.ImpersonalAccountsLength.ToString, "ImpersonalAccountsLength")
        If lengthResult.IsValid Then
            Dim impAccountsLen As Integer = MandateSettingsRow.ImpersonalAccountsLength

            result.ImpAccountsLen = impAccountsLen
            ' Multiplying by 1 keeps the same form as the creditor helper. Length 4 gives 10000.
            result.MinAccountNo = (Convert.ToInt32(System.Math.Pow(10, impAccountsLen))) * 1
            ' Length 4 gives 10^4*7 - 1 = 69999, directly below the creditor minimum of 70000.
            result.MaxAccountNo = Convert.ToInt32(System.Math.Pow(10, impAccountsLen) * 7 - 1)

            result.Successful = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' Verzeichnisstruktur einer Mandantenbasis anlegen
    ''' </summary>
    ''' <param name="basePath"></param>
    Private Sub CreateSubFolders(basePath As String)

        'Arbeitsverzeichnis anlegen
        Dim path As String = IO.Path.Combine(basePath, "Work")
        If Not IO.Directory.Exists(path) Then
            IO.Directory.CreateDirectory(path)
        End If
        'Archivverzeichnis anlegen 
        path = IO.Path.Combine(basePath, "Archiv")
        If Not IO.Directory.Exists(path) Then
            IO.Directory.CreateDirectory(path)
        End If

        'Importdatei-Verzeichnis anlegen 
        path = IO.Path.Combine(basePath, "Archiv\Imports")
        ' The relative path "Archiv\Imports" uses the Windows separator. Directory.CreateDirectory
        ' would also create Archiv here if it were missing.
        If Not IO.Directory.Exists(path) Then
            IO.Directory.CreateDirectory(path)
        End If

        'Archiv-Vouchers Verzeichnis anlegen 
        path = IO.Path.Combine(basePath, "Archiv\Vouchers")
        If Not IO.Directory.Exists(path) Then
            IO.Directory.CreateDirectory(path)
        End If
    End Sub

#End Region

#Region "Validation"

    ''' <summary>
    ''' Objekt gesamt validieren
    ''' </summary>
    ''' <param name="validationLevel">gewünschtes ValidationLevel</param>
    ''' <returns>Gefülltes ValidateResult-Objekt</returns>
    Friend Function Validate(ByVal validationLevel As ValidationLevel) As ValidateResult
        ' Validates every column of the settings row. The result records only the last failing
        ' column's MessageID and MsgParams, because each later failure overwrites the earlier one.
        Dim result As New ValidateResult With {.LogicObject = Me}

        Select Case validationLevel
            ' All four listed levels run the same full check. Any other level skips the loop and
            ' returns the result in its initial state.
            Case validationLevel.Fast, validationLevel.Exhaustive, validationLevel.Save, validationLevel.ExhaustiveAndSave

                ' Every column of tabMandateSettings is passed to ValidateValue, which throws
                ' ApplicationException for a column name it has no Case for. A new table column
                ' therefore needs a matching Case, even an empty one.
                For Each column As DataColumn In _session.DataSet.tabMandateSettings.Columns
                    ' Validation has side effects: the BasePath column creates its subfolders, and
                    ' each range column resets its validator's bounds.
                    Dim validateResultColumn As ValidateResult = ValidateValue(MandateSettingsRow.Item(column.ColumnName).ToString, column.ColumnName)
                    If Not validateResultColumn.IsValid Then
                        result.IsValid = False
                        result.MessageID = validateResultColumn.MessageID
                        result.MsgParams = validateResultColumn.MsgParams
                    End If
                Next

        End Select

        Return result
    End Function

    ''' <summary>
    ''' Checks one value, given as text, against the rules for the named column. Several columns
    ''' depend on other values already stored in the row, such as the length, the creditor range or
    ''' the automatic flag. The caller passes the candidate value, while partner values are read
    ''' from MandateSettingsRow.
    ''' </summary>
    Friend Function ValidateValue(ByVal value As String, _
                                  ByVal dataColumnName As String, _
                                  Optional ByVal dummyId As Integer = -1) As ValidateResult

        Dim result As New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName
            ' These four columns have empty Cases, so any value passes and the result stays as
            ' constructed.
            Case "MandateID"

            Case "SetCreditorAccountAutomatically"

            Case "FiscalYearMonth"

            Case "FiscalYearDay"

            Case "MandateNo"

                ' Range or emptiness failures report the message together with the bounds 1 and
                ' 99999999.
                If Not _mandateNoValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _mandateNoValidator.GeneralMessage
                    result.MsgParams = {_mandateNoValidator.LowerBound.ToString, _
                                        _mandateNoValidator.UpperBound.ToString}

                Else
                    ' Another mandate in the parent's list that passes IsValidRow, has a different
                    ' MandateID and has the same number makes this value invalid. The current
                    ' mandate's own entry is excluded by its ID.
                    Dim foundRows As List(Of DataBase.tabMandateListRow) = _session.Parent.DataSet.tabMandateList.Where(Function(currentRow As DataBase.tabMandateListRow) (currentRow.IsValidRow AndAlso (currentRow.MandateID <> MandateSettingsRow.MandateID) AndAlso (currentRow.MandateNo = value))).ToList
                    If (Not foundRows Is Nothing) AndAlso (foundRows.Count > 0) Then
                        'Vergabe der Mandantennummer ist nicht erlaubt
                        result.IsValid = False
                        ' A duplicate reuses the range message and its bounds, so the result does
                        ' not distinguish it from an out-of-range number.
                        result.MessageID = _mandateNoValidator.GeneralMessage
                        result.MsgParams = {_mandateNoValidator.LowerBound.ToString, _
                                            _mandateNoValidator.UpperBound.ToString}
                    End If

                End If

            Case "MandateName"
                If Not _mandateNameValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _mandateNameValidator.GeneralMessage

                Else
                    ' The same duplicate search as for the number, compared by MandateName. Both
                    ' failure kinds report the same message and no MsgParams.
                    Dim foundRows As List(Of DataBase.tabMandateListRow) = _session.Parent.DataSet.tabMandateList.Where(Function(currentRow As DataBase.tabMandateListRow) (currentRow.IsValidRow AndAlso (currentRow.MandateID <> MandateSettingsRow.MandateID) AndAlso (currentRow.MandateName = value))).ToList
                    If (Not foundRows Is Nothing) AndAlso (foundRows.Count > 0) Then
                        'Vergabe des Mandantennamens ist nicht erlaubt
                        result.IsValid = False
                        result.MessageID = _mandateNameValidator.GeneralMessage
                    End If

                End If

            Case "DatevAdviserNo"
                If Not _datevAdviserNoValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _datevAdviserNoValidator.GeneralMessage
                    result.MsgParams = {_datevAdviserNoValidator.LowerBound.ToString, _
                                        _datevAdviserNoValidator.UpperBound.ToString}
                End If

            Case "ImpersonalAccountsLength"
                If Not _impersonalAccountsLengthValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _impersonalAccountsLengthValidator.GeneralMessage
                    result.MsgParams = {_impersonalAccountsLengthValidator.LowerBound.ToString, _
                                        _impersonalAccountsLengthValidator.UpperBound.ToString}
                End If

            ' A valid base path immediately gets its folder structure, so validating this column,
            ' including through Validate, can create directories.
            Case "BasePath"
                If Not _basePathValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _basePathValidator.GeneralMessage

                Else
                    'Unterverzeichnisse anlegen, wenn noch nicht vorhanden
                    CreateSubFolders(value)

                End If

            ' The validator bounds come from the current ImpersonalAccountsLength, not from fixed
            ' values. If the length is invalid, message 81 is returned before the value itself is
            ' checked.
            Case "CreditorAccountFrom"

                Dim creditorsMinMax As GetAccountRangeResult = GetCreditorsRange()
                If Not creditorsMinMax.Successful Then
                    'Parameter-Fehler!
                    result.IsValid = False
                    result.MessageID = 81
                Else
                    ' The bounds are written into the shared validator before Validate and read
                    ' back for MsgParams, so the message shows the range that was actually
                    ' checked.
                    _creditorAccountFromValidator.LowerBound = creditorsMinMax.MinAccountNo
                    _creditorAccountFromValidator.UpperBound = creditorsMinMax.MaxAccountNo
                    _creditorAccountFromValidator.EmptyAllowed = False
                    If Not _creditorAccountFromValidator.Validate(value) Then
                        result.IsValid = False
                        result.MessageID = _creditorAccountFromValidator.GeneralMessage
                        result.MsgParams = {_creditorAccountFromValidator.LowerBound.ToString, _
                                            _creditorAccountFromValidator.UpperBound.ToString}
                    Else
                        ' Outer call only: when the stored CreditorAccountTo is itself valid, this
                        ' value must be strictly below it, or message 82 is returned. In the
                        ' nested call made from the To branch, the flag is False and this check is
                        ' skipped.
                        If _doRevalidate Then
                            _doRevalidate = False
                            If ValidateValue(MandateSettingsRow.CreditorAccountTo.ToString, "CreditorAccountTo").IsValid Then
                                ' With To = 80000, a From of 80000 fails because the check uses
                                ' >=. A From of 79999 passes.
                                If Convert.ToInt32(value) >= MandateSettingsRow.CreditorAccountTo Then
                                    result.IsValid = False
                                    result.MessageID = 82
                                End If
                            End If
                            _doRevalidate = True
                        End If
                    End If
                End If

            ' The mirror image of CreditorAccountFrom. The value must lie in the creditor range
            ' and be strictly above the stored From, provided that From is valid.
            Case "CreditorAccountTo"

                Dim creditorsMinMax As GetAccountRangeResult = GetCreditorsRange()
                If Not creditorsMinMax.Successful Then
                    'Parameter-Fehler!
                    result.IsValid = False
                    result.MessageID = 81
                Else
                    _creditorAccountToValidator.LowerBound = creditorsMinMax.MinAccountNo
                    _creditorAccountToValidator.UpperBound = creditorsMinMax.MaxAccountNo
                    _creditorAccountToValidator.EmptyAllowed = False
                    If Not _creditorAccountToValidator.Validate(value) Then
                        result.IsValid = False
                        result.MessageID = _creditorAccountToValidator.GeneralMessage
                        result.MsgParams = {_creditorAccountToValidator.LowerBound.ToString, _
                                            _creditorAccountToValidator.UpperBound.ToString}
                    Else
                        If _doRevalidate Then
                            _doRevalidate = False
                            If ValidateValue(MandateSettingsRow.CreditorAccountFrom.ToString, "CreditorAccountFrom").IsValid Then
                                If Convert.ToInt32(value) <= MandateSettingsRow.CreditorAccountFrom Then
                                    result.IsValid = False
                                    result.MessageID = 82
                                End If
                            End If
                            _doRevalidate = True
                        End If
                    End If
                End If

            Case "CreditorAccountAutomaticallyFrom"

                ' Checked only while SetCreditorAccountAutomatically is on. Otherwise any value
                ' passes.
                If MandateSettingsRow.SetCreditorAccountAutomatically Then
                    Dim doCheck As Boolean = True
                    ' Both stored creditor bounds must be valid before the automatic range can be
                    ' checked against them. If either one is invalid, message 83 is returned.
                    If Not ValidateValue(MandateSettingsRow.CreditorAccountFrom.ToString, "CreditorAccountFrom").IsValid Then doCheck = False
                    If Not ValidateValue(MandateSettingsRow.CreditorAccountTo.ToString, "CreditorAccountTo").IsValid Then doCheck = False
                    If Not doCheck Then
                        result.IsValid = False
                        result.MessageID = 83
                    Else
                        ' The automatic range must lie inside the configured creditor range.
                        ' Example: From 70000 and To 79999 allow automatic values between those
                        ' numbers.
                        _creditorAccountAutomaticallyFrom.LowerBound = MandateSettingsRow.CreditorAccountFrom
                        _creditorAccountAutomaticallyFrom.UpperBound = MandateSettingsRow.CreditorAccountTo
                        If Not _creditorAccountAutomaticallyFrom.Validate(value) Then
                            result.IsValid = False
                            result.MessageID = _creditorAccountAutomaticallyFrom.GeneralMessage
                            result.MsgParams = {_creditorAccountAutomaticallyFrom.LowerBound.ToString, _
                                                _creditorAccountAutomaticallyFrom.UpperBound.ToString}
                        Else
                            If _doRevalidate Then
                                _doRevalidate = False
                                If ValidateValue(MandateSettingsRow.CreditorAccountAutomaticallyTo.ToString, "CreditorAccountAutomaticallyTo").IsValid Then
                                    ' Automatic From must be strictly below the stored automatic
                                    ' To, but only when that To validates. It uses the same
                                    ' recursion guard as the plain creditor pair.
                                    If Convert.ToInt32(value) >= MandateSettingsRow.CreditorAccountAutomaticallyTo Then
                                        result.IsValid = False
                                        result.MessageID = 82
                                    End If
                                End If
                                _doRevalidate = True
                            End If
                        End If

                    End If
                End If

            ' The mirror image of the automatic From branch. It is only active with
            ' SetCreditorAccountAutomatically, is bounded by the creditor range, and must be
            ' strictly above the stored automatic From.
            Case "CreditorAccountAutomaticallyTo"
                If MandateSettingsRow.SetCreditorAccountAutomatically Then
                    Dim doCheck As Boolean = True
                    If Not ValidateValue(MandateSettingsRow.CreditorAccountFrom.ToString, "CreditorAccountFrom").IsValid Then doCheck = False
                    If Not ValidateValue(MandateSettingsRow.CreditorAccountTo.ToString, "CreditorAccountTo").IsValid Then doCheck = False
                    If Not doCheck Then
                        result.IsValid = False
                        result.MessageID = 83
                    Else
                        _creditorAccountAutomaticallyTo.LowerBound = MandateSettingsRow.CreditorAccountFrom
                        _creditorAccountAutomaticallyTo.UpperBound = MandateSettingsRow.CreditorAccountTo
                        If Not _creditorAccountAutomaticallyTo.Validate(value) Then
                            result.IsValid = False
                            result.MessageID = _creditorAccountAutomaticallyTo.GeneralMessage
                            result.MsgParams = {_creditorAccountAutomaticallyTo.LowerBound.ToString, _
                                                _creditorAccountAutomaticallyTo.UpperBound.ToString}

                        Else
                            If _doRevalidate Then
                                _doRevalidate = False
                                If ValidateValue(MandateSettingsRow.CreditorAccountAutomaticallyFrom.ToString, "CreditorAccountAutomaticallyFrom").IsValid Then
                                    If Convert.ToInt32(value) <= MandateSettingsRow.CreditorAccountAutomaticallyFrom Then
                                        result.IsValid = False
                                        result.MessageID = 82
                                    End If
                                End If
                                _doRevalidate = True
                            End If
                        End If
                    End If
                End If

            ' Debitor bounds come from GetDebitorsRange. A failed length check yields message 81.
            Case "DebitorAccountFrom"

                Dim debitorsMinMax As GetAccountRangeResult = GetDebitorsRange()
                If Not debitorsMinMax.Successful Then
                    'Parameter-Fehler!
                    result.IsValid = False
                    result.MessageID = 81
                Else
                    _debitorAccountFromValidator.LowerBound = debitorsMinMax.MinAccountNo
                    _debitorAccountFromValidator.UpperBound = debitorsMinMax.MaxAccountNo
                    ' EmptyAllowed is forced to False on every call, overriding the True set in
                    ' the constructor.
                    _debitorAccountFromValidator.EmptyAllowed = False
                    If Not _debitorAccountFromValidator.Validate(value) Then
                        result.IsValid = False
                        result.MessageID = _debitorAccountFromValidator.GeneralMessage
                        result.MsgParams = {_debitorAccountFromValidator.LowerBound.ToString, _
                                            _debitorAccountFromValidator.UpperBound.ToString}
                    Else
                        If _doRevalidate Then
                            _doRevalidate = False
                            If ValidateValue(MandateSettingsRow.DebitorAccountTo.ToString, "DebitorAccountTo").IsValid Then
                                ' A value of 0 skips the ordering check. Any other value must be
                                ' strictly below the stored DebitorAccountTo when that To is
                                ' valid. Example: To 69999 rejects From 69999 and accepts 10000.
                                If (Convert.ToInt32(value) <> 0) AndAlso ((Convert.ToInt32(value) >= MandateSettingsRow.DebitorAccountTo)) Then
                                    result.IsValid = False
                                    result.MessageID = 82
                                End If
                            End If
                            _doRevalidate = True
                        End If
                    End If
                End If

            ' The mirror image of DebitorAccountFrom, using the same debitor range and the same
            ' exemption for 0 in the ordering check.
            Case "DebitorAccountTo"

                Dim debitorsMinMax As GetAccountRangeResult = GetDebitorsRange()
                If Not debitorsMinMax.Successful Then
                    'Parameter-Fehler!
                    result.IsValid = False
                    result.MessageID = 81
                Else
                    _debitorAccountToValidator.LowerBound = debitorsMinMax.MinAccountNo
                    _debitorAccountToValidator.UpperBound = debitorsMinMax.MaxAccountNo
                    _debitorAccountToValidator.EmptyAllowed = False
                    If Not _debitorAccountToValidator.Validate(value) Then
                        result.IsValid = False
                        result.MessageID = _debitorAccountToValidator.GeneralMessage
                        result.MsgParams = {_debitorAccountToValidator.LowerBound.ToString, _
                                            _debitorAccountToValidator.UpperBound.ToString}
                    Else
                        If _doRevalidate Then
                            _doRevalidate = False
                            If ValidateValue(MandateSettingsRow.DebitorAccountFrom.ToString, "DebitorAccountFrom").IsValid Then
                                ' A value of 0 skips the comparison. Otherwise the To value must
                                ' be strictly greater than the stored From.
                                If (Convert.ToInt32(value) <> 0) AndAlso _
                                    ((Convert.ToInt32(value) <= MandateSettingsRow.DebitorAccountFrom)) Then
                                    result.IsValid = False
                                    result.MessageID = 82
                                End If
                            End If
                            _doRevalidate = True
                        End If
                    End If
                End If

            ' Only the validator's own rules apply: not empty, with zero allowed. There is no
            ' cross-check with other columns.
            Case "AllocateDifferenceUpperBound"

                If Not _allocateDifferenceUpperBoundValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _allocateDifferenceUpperBoundValidator.GeneralMessage
                End If

            Case Else
                ' Any column name without a Case throws here. This applies to calls from Validate
                ' as well, so the table's columns and this Select must stay in step.
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateSettings.")
        End Select

        Return result
    End Function

#End Region

#Region "Destructor"

    ''' <summary>
    ''' Standard dispose pattern. Only the managed cleanup step of detaching the table event is
    ''' done, and only when called with disposing True.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me._disposedValue Then
            If disposing Then
                If _tabMandateSettings IsNot Nothing Then
                    ' Without this, the data table would keep a reference to this object through
                    ' the event, and later column edits would still run the handler.
                    RemoveHandler _tabMandateSettings.ColumnChanged, AddressOf _tabMandateSettings_ColumnChanged
                End If
            End If
        End If

        ' Marked as disposed even when disposing is False, so a later Dispose(True) no longer
        ' removes the handler.
        Me._disposedValue = True
    End Sub

    ''' <summary>
    ''' Callers should dispose this object when the session stops using it, so that the
    ''' ColumnChanged subscription ends.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
