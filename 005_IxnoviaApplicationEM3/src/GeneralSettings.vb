' Checks the general-settings table of the converter's data set and offers a list of
' retention-month choices. The constructor sets up the validators for the proxy port, the
' web-service timeout and the auto-import path. Validate walks the table's rows and hands each
' usable row to ValidateRow. ValidateRow sends every column's text through ValidateValue, marks
' failing columns on the row and reports a generic input error.
Option Explicit On
Option Strict On
Option Infer Off

Imports ixnoviaUniversal

Friend Class GeneralSettings

    ''' <summary>
    ''' Gives access to the data set and, through the shared Messenger, to the message texts used
    ''' for column errors.
    ''' </summary>
    Private _converter As Converter = Nothing

    Private _ixnoviaWebServicesTimeOutValidator As Validators.IntegerValidator = Nothing
    Private _ixnoviaProxyPortValidator As Validators.IntegerValidator = Nothing
    Private _autoImportPathValidator As Validators.PathValidator = Nothing

    Friend Sub New(ByVal converter As Converter)
        _converter = converter

        ' Empty is allowed, so a blank auto-import path passes this validator and ValidateValue
        ' then accepts it without the file check.
        _autoImportPathValidator = New Validators.PathValidator("AutoImportPfad")
        With _autoImportPathValidator
            .GeneralMessage = 90
            .EmptyAllowed = True
        End With

        ' Zero is rejected even though the lower bound is 0, so the accepted range is 1 to
        ' 9900000.
        _ixnoviaWebServicesTimeOutValidator = New Validators.IntegerValidator("IxnoviaWebServicesTimeOut")
        With _ixnoviaWebServicesTimeOutValidator
            .BasicType = GetType(Integer)
            .GeneralMessage = 91
            .EmptyAllowed = False
            .ZeroAllowed = False
            .LowerBound = 0
            .UpperBound = 9900000
        End With

        ' Zero is accepted here, so a port from 0 to 9999 passes, but an empty value does not.
        _ixnoviaProxyPortValidator = New Validators.IntegerValidator("ProxyPort")
        With _ixnoviaProxyPortValidator
            .BasicType = GetType(Integer)
            .GeneralMessage = 92
            .LowerBound = 0
            .UpperBound = 9999
            .EmptyAllowed = False
            .ZeroAllowed = True
        End With
    End Sub

    Friend ReadOnly Property GeneralSettingsRow() As DataBase.tabGeneralSettingsRow
        Get
            ' Assumes the table already holds a row; with an empty table the index lookup fails.
            Return CType(_converter.DataSet.tabGeneralSettings.Rows(0), DataBase.tabGeneralSettingsRow)
        End Get
    End Property

    ''' <summary>
    ''' Builds a new table on each read, with 14 entries: 0 shown as "unbegrenzt", then 1 to 12,
    ''' then 24.
    ''' </summary>
    Friend ReadOnly Property RetentionMonthsView As DataView
        Get
            Dim months As DataTable = New DataTable
            months.Columns.Add("Value", GetType(Integer))
            months.Columns.Add("Text", GetType(String))

            Dim monthsRow As DataRow = months.NewRow()
            monthsRow.Item("Value") = 0
            monthsRow.Item("Text") = "unbegrenzt"
            months.Rows.Add(monthsRow)

            ' The loop tests at the end, so the body runs for 1 first and stops after adding 12.
            Dim monthCount As Integer = 1
            Do
                monthsRow = months.NewRow()
                monthsRow.Item("Value") = monthCount
                monthsRow.Item("Text") = monthCount.ToString()
                months.Rows.Add(monthsRow)
                monthCount += 1
            Loop While monthCount <= 12

            monthsRow = months.NewRow()
            monthsRow.Item("Value") = 24
            monthsRow.Item("Text") = "24"
            months.Rows.Add(monthsRow)

            ' Marks the added rows as unchanged, so the view's CurrentRows filter sees them as
            ' committed rows.
            months.AcceptChanges()

            Return New DataView(months, "", "Value", DataViewRowState.CurrentRows)
        End Get

    End Property
    Friend Function Validate(ByVal validationLevel As ValidationLevel) As ValidateResult
        Dim result As New ValidateResult With
            {
                .LogicObject = Me
            }

        ' Other levels skip the row checks and return the result exactly as it was created.
        Select Case validationLevel
            Case ValidationLevel.All,
                 ValidationLevel.Save,
                 ValidationLevel.Export
                '-------------------------------------------
                'Beginn Validierung der Einzeldatensätze
                '-------------------------------------------
                For Each settingsRow As DataBase.tabGeneralSettingsRow In _converter.DataSet.tabGeneralSettings.Rows
                    ' Rows that fail IsValidRow are skipped.
                    If settingsRow.IsValidRow() Then
                        Dim rowResult As ValidateResult = ValidateRow(settingsRow)
                        If rowResult.IsValid = False Then
                            ' When several rows fail, the message of the last failing row is the
                            ' one that remains.
                            result.IsValid = False
                            result.MessageID = rowResult.MessageID
                            result.MsgParams = rowResult.MsgParams
                        End If
                    End If
                Next settingsRow
                '-------------------------------------------
                'Ende Validierung der Einzeldatensätze
                '-------------------------------------------
        End Select

        Return result
    End Function

    Friend Function ValidateRow(ByVal settingsRow As DataBase.tabGeneralSettingsRow) As ValidateResult
        Dim result As New ValidateResult With
            {
                .LogicObject = Me
            }

        ' Clears errors from an earlier run so that columns that are now valid lose their marks.
        settingsRow.ClearErrors()

        For columnCounter As Integer = 0 To _converter.DataSet.tabGeneralSettings.Columns.Count - 1
            Dim column As DataColumn = _converter.DataSet.tabGeneralSettings.Columns(columnCounter)

            ' Every column of the table goes through ValidateValue, so a column added to the table
            ' needs its own case there or validation throws.
            Dim columnResult As ValidateResult = ValidateValue(settingsRow.Item(column.ColumnName).ToString(), column.ColumnName)
            If columnResult.IsValid = False Then
                ' The column error holds at most the first 80 characters of the message text,
                ' while the row result carries only the generic InputNotValid message.
                settingsRow.SetColumnError(column.ColumnName, Microsoft.VisualBasic.Strings.Left(Converter.Messenger.Message(columnResult.MessageID).Text, 80))
                result.IsValid = False
                result.MessageID = Localize.MessageID.InputNotValid
            End If
        Next columnCounter

        Return result
    End Function

    Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional ByVal dummyId As Integer = -1) As ValidateResult

        Dim result As New ValidateResult With
            {
                .LogicObject = Me
            }

        Select Case dataColumnName
            Case "DataRetentionMonths",
                 "ProxyIP",
                 "ProxyPassword",
                 "ProxyUserName" 'Keine weitere Prüfung

            Case "ProxyPort"
                If Not _ixnoviaProxyPortValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = CType(_ixnoviaProxyPortValidator.GeneralMessage, Integer)
                    ' The bounds are passed as message parameters, for example "0" and "9999".
                    result.MsgParams = New String() {_ixnoviaProxyPortValidator.LowerBound.ToString(), _ixnoviaProxyPortValidator.UpperBound.ToString()}
                End If

            Case "IxnoviaWebServicesTimeOut"
                If Not _ixnoviaWebServicesTimeOutValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = CType(_ixnoviaWebServicesTimeOutValidator.GeneralMessage, Integer)
                End If

            Case "DatevAutoImportProgrammPath"
                If Not _autoImportPathValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = CType(_autoImportPathValidator.GeneralMessage, Integer)
                    Exit Select
                End If

                ' An empty path is accepted here, because the validator above allows it.
                If value = "" Then
                    Exit Select
                End If

                ' Removes only one trailing separator, so "C:\Tools\" becomes "C:\Tools" and the
                ' file check then looks for "C:\Tools\KrStapV.exe".
                If value.EndsWith("\") Or
                    value.EndsWith("/") Then
                    value = value.Substring(0, value.Length - 1)
                End If

                If System.IO.File.Exists(value & "\KrStapV.exe") = False Then
                    result.IsValid = False
                    result.MessageID = CType(_autoImportPathValidator.GeneralMessage, Integer)
                End If

            Case Else
                ' Any column name not listed above stops validation with an exception.
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung GeneralSettings.")

        End Select

        Return result
    End Function

End Class
