''' <summary>
''' Looks up single rows for display by ID, all through the Session passed to the constructor: a
''' booking set through the default indexed property, an invoice row from a named table of the
''' session's InvoiceDataSet, and a booking rule from the session's own DataSet or its parent's.
''' Each lookup throws ApplicationException when it cannot return exactly one row. The one exception
''' is the rule lookup, which returns Nothing for IDs below zero.
''' </summary>
Friend Class ShowMatchingInvoiceItem

    Private _session As Session = Nothing

    Friend Sub New(parent As Session)
        _session = parent
    End Sub

    ''' <summary>
    ''' Ermittelt den Buchungssatz zur gegebenen Id.
    ''' </summary>
    ''' <param name="bookingSetID">Die Id des Datensatzes in der EM3-DB.</param>
    ''' <exception cref="ApplicationException"></exception>
    ''' <returns>den gefundenen Buchungssatz</returns>
    Default Friend ReadOnly Property BookingSet(bookingSetID As Integer) As DataSession.tabDatevBookingSetsRow
        Get

            ' Only -1 is rejected up front; other negative IDs reach FindByBookingSetID and throw
            ' only if no row is found.
            If bookingSetID = -1 Then Throw New ApplicationException("Es wurde keine gültige ID für den Buchungssatz übergeben.")

            Dim currentRow As DataSession.tabDatevBookingSetsRow =
                _session.DataSet.tabDatevBookingSets.FindByBookingSetID(bookingSetID)

            If currentRow Is Nothing Then Throw New ApplicationException("Zur ID " & bookingSetID.ToString & " konnte kein Buchungssatz gefunden werden.")

            Return currentRow

        End Get

    End Property

    ''' <summary>
    ''' Ermittelt die verknüpfte Rechnung zur Anzeige.
    ''' </summary>
    ''' <param name="tableName">Name der Tabelle</param>
    ''' <param name="primaryKeyID">Primärschlüssel</param>
    Friend Function GetMatchingInvoiceItem(tableName As String,
                                  primaryKeyID As Integer) As DataView

        ' A tableName that is not in InvoiceDataSet yields no table here, so the PrimaryKey access
        ' fails with a NullReferenceException instead of the ApplicationException below.
        Dim _invoiceTable As DataTable = _session.InvoiceDataSet.Tables(tableName)
        Dim primaryKeys As DataColumn() = _invoiceTable.PrimaryKey
        ' Only single-column keys are supported, because the filter converts one column with CInt
        ' and compares it to primaryKeyID.
        If primaryKeys Is Nothing OrElse
                primaryKeys.Count <> 1 Then Throw New ApplicationException("In der Tabelle " & tableName & " wurde nicht genau eine Primärschlüssel-Spalte gefunden.")

        ' A linear scan rather than Find, because rows failing IsValidRow must be skipped; a row
        ' with the right key that is filtered out counts as not found.
        Dim result As DataView = (From currentRow As DataRow In _invoiceTable.AsEnumerable
                                  Where currentRow.IsValidRow AndAlso
                                        CInt(currentRow(primaryKeys(0).ColumnName)) = primaryKeyID).AsDataView
        ' With a single-column key this mostly fires when no valid row matches, e.g. an ID of 42
        ' whose row fails IsValidRow gives Count 0.
        If result Is Nothing OrElse
                result.Count <> 1 Then Throw New ApplicationException("In der Tabelle " & tableName & " wurde zur ID " & primaryKeyID.ToString & " nicht genau eine Zeile gefunden.")

        Return result

    End Function

    ''' <summary>
    ''' Ermittelt die verknüpfte Buchungsregel zur Anzeige.
    ''' </summary>
    ''' <param name="tableName">Name der Tabelle</param>
    ''' <param name="primaryKeyID">Primärschlüssel der Regel</param>
    Friend Function GetAccordingBookingRule(tableName As String,
                                  primaryKeyID As Integer) As DataView

        Dim result As DataView = Nothing
        ' An ID of -1 or lower means no rule is linked, and the method returns Nothing instead of
        ' throwing.
        If primaryKeyID > -1 Then
            'Buchungsregel
            Dim _ruleTable As DataTable = Nothing

            ' Mandate rules come from this session's DataSet and global rules from the parent's;
            ' any other name leaves _ruleTable Nothing, so the next PrimaryKey access fails.
            Select Case tableName
                Case "tabMandateBookingRules"
                    _ruleTable = _session.DataSet.Tables(tableName)

                Case "tabGlobalBookingRules"
                    _ruleTable = _session.Parent.DataSet.Tables(tableName)

            End Select

            Dim primaryKeys As DataColumn() = _ruleTable.PrimaryKey
            If primaryKeys Is Nothing OrElse
                primaryKeys.Count <> 1 Then Throw New ApplicationException("In der Tabelle " & tableName & " wurde nicht genau eine Primärschlüssel-Spalte gefunden.")

            Dim _ruleResult As DataView = (From currentRow As DataRow In _ruleTable.AsEnumerable
                                           Where currentRow.IsValidRow AndAlso
                                                 CInt(currentRow(primaryKeys(0).ColumnName)) = primaryKeyID).AsDataView
            If _ruleResult Is Nothing OrElse
                    _ruleResult.Count <> 1 Then Throw New ApplicationException("In der Tabelle " & tableName & " wurde zur ID " & primaryKeyID.ToString & " nicht genau eine Zeile gefunden.")

            result = _ruleResult
        End If

        Return result

    End Function

End Class
