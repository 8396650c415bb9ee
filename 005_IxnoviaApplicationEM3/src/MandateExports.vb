' Keeps a mandate's export configurations, stored as rows of tabMandateExports in the session
' dataset, and gives the rest of the program typed access to them. The constructor registers one
' IMandateExport handler per export type, and GetExportByType finds the handler for a row's
' ExportType value; the typed accessors, GetExportInfo, the voucher-length query and per-type
' validation all go through that lookup. The delivery-date queries read the active export rows and
' then each one's settings row in its per-type table, joined on ExportID. The delete helpers
' remove single per-type settings rows. Validate collects row and handler results, keyed by each
' export's Description.
Imports ixnoviaUniversal

Friend Class MandateExports

    ''' <summary>
    ''' Handler registry filled once in the constructor; lookups take the first handler whose
    ''' ExportType matches, so each type needs exactly one entry here.
    ''' </summary>
    Private ReadOnly _exports As List(Of IMandateExport)

    ''' <summary>
    ''' Checks the Description column in ValidateValue; its GeneralMessage is the message ID
    ''' reported when that check fails.
    ''' </summary>
    Private _descriptionValidator As Validators.StringValidator = Nothing

    ''' <summary>
    ''' Every query, view and delete in this class reads or changes this dataset, taken from the
    ''' session passed to the constructor.
    ''' </summary>
    Friend ReadOnly Property SessionDataSet() As DataSession
        Get
            Return _SessionDataSet
        End Get
    End Property
    Private _SessionDataSet As DataSession = Nothing

    ''' <summary>
    ''' Each typed accessor throws an ApplicationException from GetExportByType if no handler is
    ''' registered for its type, and an InvalidCastException if the registered handler is not of the
    ''' declared class.
    ''' </summary>
    Friend ReadOnly Property DatevFormat2015Export() As DatevFormat2015Export
        Get
            Return DirectCast(GetExportByType(MandateExportTypes.Datev_Format_2015), DatevFormat2015Export)
        End Get
    End Property

    Friend ReadOnly Property DatevFormat2018Export() As DatevFormat2018Export
        Get
            Return DirectCast(GetExportByType(MandateExportTypes.Datev_Format_2018), DatevFormat2018Export)
        End Get
    End Property

    Friend ReadOnly Property DatevDocumentPackageExport() As DatevDocumentPackageExport
        Get
            Return DirectCast(GetExportByType(MandateExportTypes.Datev_Unternehmen_Online), DatevDocumentPackageExport)
        End Get
    End Property
    Friend ReadOnly Property DatevDocumentPackage5Export() As DatevDocumentPackage5Export
        Get
            Return DirectCast(GetExportByType(MandateExportTypes.Datev_Unternehmen_Online_5), DatevDocumentPackage5Export)
        End Get
    End Property


    Friend ReadOnly Property EloExport() As EloExport
        Get
            Return DirectCast(GetExportByType(MandateExportTypes.ELO_Archiv), EloExport)
        End Get
    End Property

#Region "Views"
    ''' <summary>
    ''' A new view is built on every call, so callers do not share filter state; rows with ExportID
    ''' -1 are filtered out and the rest are sorted by ExportID.
    ''' </summary>
    Friend ReadOnly Property MandateExportsView() As DataView
        Get
            Return New DataView(SessionDataSet.tabMandateExports, "ExportID <> -1", "ExportID", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh two-column lookup table on every call, pairing a display text with its
    ''' MandateExportTypes value, for example for a type selection list.
    ''' </summary>
    Friend ReadOnly Property ExportTypeView() As DataView
        Get
            'Subclassing mit verschiedenen Werten
            Dim MRT As New DataTable
            MRT.Columns.Add("ExportType", GetType(String))
            MRT.Columns.Add("ExportTypeEnum", GetType(MandateExportTypes))

            'Datev-2015Export
            Dim newRow As DataRow = MRT.NewRow
            newRow("ExportType") = "Datev-Format 2015 (5.1)"
            newRow("ExportTypeEnum") = MandateExportTypes.Datev_Format_2015
            MRT.Rows.Add(newRow)

            'Datev-2018Export
            newRow = MRT.NewRow
            newRow("ExportType") = "Datev-Format 2018 (7.0)"
            newRow("ExportTypeEnum") = MandateExportTypes.Datev_Format_2018
            MRT.Rows.Add(newRow)

            'Datev Unternehmen Online
            newRow = MRT.NewRow
            newRow("ExportType") = "Datev Unternehmen Online (XML 3.0)"
            newRow("ExportTypeEnum") = MandateExportTypes.Datev_Unternehmen_Online
            MRT.Rows.Add(newRow)

            'Datev Unternehmen Online 5
            newRow = MRT.NewRow
            newRow("ExportType") = "Datev Unternehmen Online (XML 5.0)"
            newRow("ExportTypeEnum") = MandateExportTypes.Datev_Unternehmen_Online_5
            MRT.Rows.Add(newRow)

            'ELO-Export
            newRow = MRT.NewRow
            newRow("ExportType") = "ELO"
            newRow("ExportTypeEnum") = MandateExportTypes.ELO_Archiv
            MRT.Rows.Add(newRow)

            ' AcceptChanges marks the five added rows Unchanged; they still count as CurrentRows
            ' for the view below, which applies no filter or sort, so rows keep the order they
            ' were added in.
            MRT.AcceptChanges()
            Dim MRTView As New DataView(MRT, "", "", DataViewRowState.CurrentRows)

            Return MRTView
        End Get
    End Property

#End Region


    ''' <summary>
    ''' The session must already carry its dataset, because it is stored here and each handler is
    ''' built from the same session.
    ''' </summary>
    Friend Sub New(session As Session)
        _SessionDataSet = session.DataSet
        _exports = New List(Of IMandateExport)
        _exports.Add(New DatevFormat2015Export(session))
        _exports.Add(New DatevFormat2018Export(session))
        _exports.Add(New DatevDocumentPackageExport(session))
        _exports.Add(New DatevDocumentPackage5Export(session))
        _exports.Add(New EloExport(session))

        _descriptionValidator = New Validators.StringValidator("Bezeichnung") With {.GeneralMessage = 139}
    End Sub

    ''' <summary>
    ''' Default indexer: ID -1 always creates and returns a new blank row, and any other ID must
    ''' already exist in the table.
    ''' </summary>
    Default Friend ReadOnly Property ExportRow(ByVal exportID As Integer) As DataSession.tabMandateExportsRow
        Get
            Dim returnValue As DataSession.tabMandateExportsRow = Nothing
            Select Case exportID
                Case -1
                    ' Each read with -1 appends another row to tabMandateExports, so callers
                    ' should request a new row only once per new export.
                    Dim newRow As DataSession.tabMandateExportsRow = SessionDataSet.tabMandateExports.NewtabMandateExportsRow()
                    newRow.Description = ""
                    ' ExportType 0 is only the initial value; GetExportByType later throws if no
                    ' registered handler has that type.
                    newRow.ExportType = 0
                    newRow.Comment = ""
                    SessionDataSet.tabMandateExports.AddtabMandateExportsRow(newRow)
                    ' AcceptChanges leaves the new row Unchanged rather than Added, so the dataset
                    ' no longer reports it as a pending insert.
                    newRow.AcceptChanges()
                    returnValue = newRow
                Case Else
                    Dim dataRow As DataSession.tabMandateExportsRow = SessionDataSet.tabMandateExports.FindByExportID(exportID)
                    ' A missing ID is an error rather than Nothing, so callers of the indexer
                    ' never need a null check.
                    If (dataRow Is Nothing) Then
                        Throw New ApplicationException("Die Zeile des Exports zur ID " & exportID.ToString & " konnte nicht gefunden werden.")
                    Else
                        returnValue = dataRow
                    End If
            End Select
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Prüft, ob und welche Export-Möglichkeit einen Rechnungsnummerlimit von unter 11 Zeichen aktuell besitzt.
    ''' Dies kann dan relevant sein, wenn dann aufrechenbare Formelfelder auf diesen Eigenschaften aufsetzen (ELO-Import z.B.)
    ''' </summary>
    Friend Function GetActiveExportsVoucherNoLength() As Integer

        ' 12 is returned when no row passes the filter below; otherwise it is replaced by the
        ' smallest handler limit.
        GetActiveExportsVoucherNoLength = 12
        ' Unlike the delivery-date queries, this filter does not exclude ExportID -1, so any
        ' valid, active row takes part.
        Dim results As List(Of DataSession.tabMandateExportsRow) = SessionDataSet.tabMandateExports.Where(Function(currentRow As DataSession.tabMandateExportsRow) currentRow.IsValidRow AndAlso currentRow.IsActive).ToList()

        If results IsNot Nothing AndAlso results.Any Then

            ' Each active row is mapped to its handler's MaxVoucherNoLength and the minimum is
            ' kept; for example, limits of 36 and 10 give 10, so the value fits every active
            ' export.
            GetActiveExportsVoucherNoLength = results.Select(Function(row) GetExportByType(row.ExportType).MaxVoucherNoLength).Min()
        End If

    End Function


    ''' <summary>
    ''' Gibt zurück, ob die Lieferdatum-Option aktuell nutzbar ist.
    ''' Sobald ein Export-Typ die Option vorhällt, soll sie genommen werden, damit in den Datensatz was sinnvolles geschrieben wird.
    ''' </summary>
    Friend Function GetDeliveryDateUseable() As Boolean

        GetDeliveryDateUseable = False

        ' Every valid, active row with ExportID other than -1 is checked, and one export with the
        ' option enabled is enough. ELO_Archiv has no branch below, so ELO rows never enable it.
        Dim currentExportIDRes As List(Of DataSession.tabMandateExportsRow) = SessionDataSet.tabMandateExports.Where(Function(currentRow As DataSession.tabMandateExportsRow) currentRow.IsValidRow AndAlso currentRow.ExportID <> -1 AndAlso currentRow.IsActive).ToList()
        ' Having no valid, active export is treated as an error here, not as a False result.
        If currentExportIDRes Is Nothing OrElse currentExportIDRes.Count < 1 Then

            Throw New ApplicationException("Es wurde keine gültige Export-Möglichkeit hinterlegt.")

        End If

        'Finden des richtigen Dependent-Row
        For Each exportRow As DataSession.tabMandateExportsRow In currentExportIDRes
            ' Each DATEV branch joins on ExportID and reads only the first matching settings row;
            ' a missing row throws instead of counting as False.
            If exportRow.ExportType = MandateExportTypes.Datev_Format_2015 Then

                'DATEV 2015
                Dim dependentRows As List(Of DataSession.tabDatevFormat2015ExportRow) = SessionDataSet.tabDatevFormat2015Export.Where(Function(currentRow As DataSession.tabDatevFormat2015ExportRow) currentRow.IsValidRow AndAlso currentRow.ExportID = exportRow.ExportID).ToList()
                If dependentRows Is Nothing OrElse dependentRows.Count = 0 Then Throw New ApplicationException("Die Zeile mit den Einstellungen zum Datev-Format-2015 Export wurde nicht gefunden.")
                If dependentRows(index:=0).UseDeliveryDate = True Then GetDeliveryDateUseable = True
            End If
            If exportRow.ExportType = MandateExportTypes.Datev_Format_2018 Then

                'DATEV 2018
                Dim dependentRows As List(Of DataSession.tabDatevFormat2018ExportRow) = SessionDataSet.tabDatevFormat2018Export.Where(Function(currentRow As DataSession.tabDatevFormat2018ExportRow) currentRow.IsValidRow AndAlso currentRow.ExportID = exportRow.ExportID).ToList()
                If dependentRows Is Nothing OrElse dependentRows.Count = 0 Then Throw New ApplicationException("Die Zeile mit den Einstellungen zum Datev-Format-2018 Export wurde nicht gefunden.")
                If dependentRows(index:=0).UseDeliveryDate = True Then GetDeliveryDateUseable = True
            End If
            If exportRow.ExportType = MandateExportTypes.Datev_Unternehmen_Online Then

                'DATEV Document Package
                Dim dependentRows As List(Of DataSession.tabDatevDocumentPackageExportRow) = SessionDataSet.tabDatevDocumentPackageExport.Where(Function(currentRow As DataSession.tabDatevDocumentPackageExportRow) currentRow.IsValidRow AndAlso currentRow.ExportID = exportRow.ExportID).ToList()
                If dependentRows Is Nothing OrElse dependentRows.Count = 0 Then Throw New ApplicationException("Die Zeile mit den Einstellungen zum Datev-Document-Package Export wurde nicht gefunden.")
                If dependentRows(index:=0).UseDeliveryDate = True Then GetDeliveryDateUseable = True
            End If
            If exportRow.ExportType = MandateExportTypes.Datev_Unternehmen_Online_5 Then

                'DATEV Document Package 5
                Dim dependentRows As List(Of DataSession.tabDatevDocumentPackage5ExportRow) = SessionDataSet.tabDatevDocumentPackage5Export.Where(Function(currentRow As DataSession.tabDatevDocumentPackage5ExportRow) currentRow.IsValidRow AndAlso currentRow.ExportID = exportRow.ExportID).ToList()
                If dependentRows Is Nothing OrElse dependentRows.Count = 0 Then Throw New ApplicationException("Die Zeile mit den Einstellungen zum Datev-Document-Package-5 Export wurde nicht gefunden.")
                If dependentRows(index:=0).UseDeliveryDate = True Then GetDeliveryDateUseable = True
            End If
        Next

    End Function

    Friend Function GetUseAndAdjustDeliveryDate() As UseAndAdjustDeliveryDateResult

        ' Both flags start False and can only be switched to True, so the order in which exports
        ' are visited does not change the result.
        GetUseAndAdjustDeliveryDate = New UseAndAdjustDeliveryDateResult

        GetUseAndAdjustDeliveryDate.UseDeliveryDate = False
        GetUseAndAdjustDeliveryDate.AdjustDeliveryDate = False

        ' Same rule as GetDeliveryDateUseable: every valid, active row with ExportID other than -1
        ' is checked, and one export with an option enabled is enough for it. ELO rows enable none.
        Dim currentExportIDRes As List(Of DataSession.tabMandateExportsRow) = SessionDataSet.tabMandateExports.Where(Function(currentRow As DataSession.tabMandateExportsRow) currentRow.IsValidRow AndAlso currentRow.ExportID <> -1 AndAlso currentRow.IsActive).ToList()
        If currentExportIDRes Is Nothing OrElse currentExportIDRes.Count < 1 Then

            Throw New ApplicationException("Es wurde keine gültige Export-Möglichkeit hinterlegt.")

        End If

        'Finden des richtigen Dependent-Row
        For Each exportRow As DataSession.tabMandateExportsRow In currentExportIDRes
            If exportRow.ExportType = MandateExportTypes.Datev_Format_2015 Then

                'DATEV 2015
                Dim dependentRows As List(Of DataSession.tabDatevFormat2015ExportRow) = SessionDataSet.tabDatevFormat2015Export.Where(Function(currentRow As DataSession.tabDatevFormat2015ExportRow) currentRow.IsValidRow AndAlso currentRow.ExportID = exportRow.ExportID).ToList()
                If dependentRows Is Nothing OrElse dependentRows.Count = 0 Then Throw New ApplicationException("Die Zeile mit den Einstellungen zum Datev-Format-2015 Export wurde nicht gefunden.")
                ' AdjustDeliveryDate is counted only when the same settings row also has
                ' UseDeliveryDate set; for example, export A with Use True and Adjust False plus
                ' export B with Use False and Adjust True gives Use True and Adjust False.
                If dependentRows(index:=0).UseDeliveryDate = True Then
                    GetUseAndAdjustDeliveryDate.UseDeliveryDate = True
                    If dependentRows(index:=0).AdjustDeliveryDate = True Then
                        GetUseAndAdjustDeliveryDate.AdjustDeliveryDate = True
                    End If
                End If
            End If

            If exportRow.ExportType = MandateExportTypes.Datev_Format_2018 Then

                'DATEV 2018
                Dim dependentRows As List(Of DataSession.tabDatevFormat2018ExportRow) = SessionDataSet.tabDatevFormat2018Export.Where(Function(currentRow As DataSession.tabDatevFormat2018ExportRow) currentRow.IsValidRow AndAlso currentRow.ExportID = exportRow.ExportID).ToList()
                If dependentRows Is Nothing OrElse dependentRows.Count = 0 Then Throw New ApplicationException("Die Zeile mit den Einstellungen zum Datev-Format-2018 Export wurde nicht gefunden.")
                If dependentRows(index:=0).UseDeliveryDate = True Then
                    GetUseAndAdjustDeliveryDate.UseDeliveryDate = True
                    If dependentRows(index:=0).AdjustDeliveryDate = True Then
                        GetUseAndAdjustDeliveryDate.AdjustDeliveryDate = True
                    End If
                End If
            End If

            ' Same pattern for the Unternehmen Online table: a missing settings row throws, and
            ' only the first matching row is read.
            If exportRow.ExportType = MandateExportTypes.Datev_Unternehmen_Online Then

                'DATEV Document Package
                Dim dependentRows As List(Of DataSession.tabDatevDocumentPackageExportRow) = SessionDataSet.tabDatevDocumentPackageExport.Where(Function(currentRow As DataSession.tabDatevDocumentPackageExportRow) currentRow.IsValidRow AndAlso currentRow.ExportID = exportRow.ExportID).ToList()
                If dependentRows Is Nothing OrElse dependentRows.Count = 0 Then Throw New ApplicationException("Die Zeile mit den Einstellungen zum Datev-Document-Package Export wurde nicht gefunden.")
                If dependentRows(index:=0).UseDeliveryDate = True Then
                    GetUseAndAdjustDeliveryDate.UseDeliveryDate = True
                    If dependentRows(index:=0).AdjustDeliveryDate = True Then
                        GetUseAndAdjustDeliveryDate.AdjustDeliveryDate = True
                    End If
                End If

            End If
            If exportRow.ExportType = MandateExportTypes.Datev_Unternehmen_Online_5 Then

                'DATEV Document Package 5
                Dim dependentRows As List(Of DataSession.tabDatevDocumentPackage5ExportRow) = SessionDataSet.tabDatevDocumentPackage5Export.Where(Function(currentRow As DataSession.tabDatevDocumentPackage5ExportRow) currentRow.IsValidRow AndAlso currentRow.ExportID = exportRow.ExportID).ToList()
                If dependentRows Is Nothing OrElse dependentRows.Count = 0 Then Throw New ApplicationException("Die Zeile mit den Einstellungen zum Datev-Document-Package-5 Export wurde nicht gefunden.")
                If dependentRows(index:=0).UseDeliveryDate = True Then
                    GetUseAndAdjustDeliveryDate.UseDeliveryDate = True
                    If dependentRows(index:=0).AdjustDeliveryDate = True Then
                        GetUseAndAdjustDeliveryDate.AdjustDeliveryDate = True
                    End If
                End If

            End If
        Next
    End Function

    ''' <summary>
    ''' Passes the ID to the handler chosen by type; the caller must supply a type that matches the
    ''' row, because the two are not checked against each other here.
    ''' </summary>
    Friend Function GetExportInfo(ByVal exportID As Integer, ByVal exportType As MandateExportTypes) As String
        Return GetExportByType(exportType).GetExportInfo(exportID)
    End Function

    ''' <summary>
    ''' Entry point for integer ExportType column values: the value is converted to the enum and
    ''' looked up by the overload below.
    ''' </summary>
    Private Function GetExportByType(ByVal exportType As Integer) As IMandateExport
        Return GetExportByType(CType(exportType, MandateExportTypes))
    End Function

    Private Function GetExportByType(ByVal exportType As MandateExportTypes) As IMandateExport
        ' Linear search of the registry; if two handlers shared a type, the first one added in the
        ' constructor would win.
        Dim export As IMandateExport = _exports.Where(Function(e) e.ExportType = exportType).FirstOrDefault()
        If (export Is Nothing) Then
            ' An unregistered type is a hard error rather than Nothing, which the typed accessors
            ' and the callers above rely on.
            Throw New ApplicationException($"Kein Export gefunden mit Typ {[Enum].GetName(GetType(MandateExportTypes), exportType)}")
        End If
        Return export
    End Function


    ''' <summary>
    ''' Löschen einer bestehenden Datev-Format2015Row welche vorher im UI eingefügt worden ist.
    ''' </summary>
    ''' <param name="datevFormat2015Row"></param>
    Friend Sub DeleteDatevFormat2015Row(ByVal datevFormat2015Row As DataRow)

        Try
            ' CType throws if the row belongs to another table; that exception is caught below, so
            ' a wrong row is silently ignored. A Nothing argument skips the removal.
            Dim datevFormat2015RowToDelete As DataSession.tabDatevFormat2015ExportRow = CType(datevFormat2015Row, DataSession.tabDatevFormat2015ExportRow)
            If datevFormat2015RowToDelete IsNot Nothing Then
                ' Rows.Remove takes the row out of the table entirely instead of marking it
                ' Deleted, so no pending delete remains to be written back.
                Me.SessionDataSet.tabDatevFormat2015Export.Rows.Remove(datevFormat2015RowToDelete)
                ' AcceptChanges applies to the whole table, so it also commits every other pending
                ' change in tabDatevFormat2015Export, not just this removal.
                Me.SessionDataSet.tabDatevFormat2015Export.AcceptChanges()
            End If
        Catch ex As System.Exception
            'Irgend ein Fehler, jedoch hat dies mit der Funktionalität des Löschens einer Zeile nicht viel zu tun, daher einfach mal abweisen
        End Try

    End Sub


    ''' <summary>
    ''' Löschen einer bestehenden Datev-Format2018Row welche vorher im UI eingefügt worden ist.
    ''' </summary>
    ''' <param name="datevFormat2018Row"></param>
    Friend Sub DeleteDatevFormat2018Row(ByVal datevFormat2018Row As DataRow)

        Try
            Dim datevFormat2018RowToDelete As DataSession.tabDatevFormat2018ExportRow = CType(datevFormat2018Row, DataSession.tabDatevFormat2018ExportRow)
            If datevFormat2018RowToDelete IsNot Nothing Then
                ' Same removal pattern for the 2018 table; any exception, including a cast
                ' failure, is swallowed, so the caller gets no sign of failure.
                Me.SessionDataSet.tabDatevFormat2018Export.Rows.Remove(datevFormat2018RowToDelete)
                Me.SessionDataSet.tabDatevFormat2018Export.AcceptChanges()
            End If
        Catch ex As System.Exception
            'Irgend ein Fehler, jedoch hat dies mit der Funktionalität des Löschens einer Zeile nicht viel zu tun, daher einfach mal abweisen
        End Try

    End Sub

    ''' <summary>
    ''' Löschen einer bestehenden DatevDocumentPackageRow welche vorher im UI eingefügt worden ist.
    ''' </summary>
    ''' <param name="datevDocumentPackageRow"></param>
    Friend Sub DeleteDatevDocumentPackageRow(ByVal datevDocumentPackageRow As DataRow)
        Try
            Dim datevDocumentPackageRowToDelete As DataSession.tabDatevDocumentPackageExportRow = CType(datevDocumentPackageRow, DataSession.tabDatevDocumentPackageExportRow)
            If datevDocumentPackageRowToDelete IsNot Nothing Then
                Me.SessionDataSet.tabDatevDocumentPackageExport.Rows.Remove(datevDocumentPackageRowToDelete)
                ' Commits all pending changes of tabDatevDocumentPackageExport, not only the
                ' removed row.
                Me.SessionDataSet.tabDatevDocumentPackageExport.AcceptChanges()
            End If
        Catch ex As System.Exception
            'Irgend ein Fehler, jedoch hat dies mit der Funktionalität des Löschens einer Zeile nicht viel zu tun, daher einfach mal abweisen
        End Try
    End Sub

    ''' <summary>
    ''' Löschen einer bestehenden DatevDocumentPackage5Row welche vorher im UI eingefügt worden ist.
    ''' </summary>
    ''' <param name="datevDocumentPackage5Row"></param>
    Friend Sub DeleteDatevDocumentPackage5Row(ByVal datevDocumentPackage5Row As DataRow)
        Try
            Dim datevDocumentPackage5RowToDelete As DataSession.tabDatevDocumentPackage5ExportRow = CType(datevDocumentPackage5Row, DataSession.tabDatevDocumentPackage5ExportRow)
            If datevDocumentPackage5RowToDelete IsNot Nothing Then
                Me.SessionDataSet.tabDatevDocumentPackage5Export.Rows.Remove(datevDocumentPackage5RowToDelete)
                ' Commits all pending changes of tabDatevDocumentPackage5Export, not only the
                ' removed row.
                Me.SessionDataSet.tabDatevDocumentPackage5Export.AcceptChanges()
            End If
        Catch ex As System.Exception
            'Irgend ein Fehler, jedoch hat dies mit der Funktionalität des Löschens einer Zeile nicht viel zu tun, daher einfach mal abweisen
        End Try
    End Sub

    ''' <summary>
    ''' Removes an ELO settings row in the same way as the DATEV helpers: wrong row types and other
    ''' errors are swallowed, and the whole table is committed.
    ''' </summary>
    Friend Sub DeleteEloExportRow(ByVal eloExportRow As DataRow)

        Try
            Dim eloExportRowToDelete As DataSession.tabEloExportRow = CType(eloExportRow, DataSession.tabEloExportRow)
            If eloExportRowToDelete IsNot Nothing Then
                Me.SessionDataSet.tabEloExport.Rows.Remove(eloExportRowToDelete)
                Me.SessionDataSet.tabEloExport.AcceptChanges()
            End If
        Catch ex As System.Exception
            'Irgend ein Fehler, jedoch hat dies mit der Funktionalität des Löschens einer Zeile nicht viel zu tun, daher einfach mal abweisen
        End Try

    End Sub

#Region "Validate"
    ''' <summary>
    ''' For any level other than Edit, PreUpdate or PostUpdate, an empty dictionary is returned
    ''' without checking anything.
    ''' </summary>
    Friend Function Validate(ByVal validationLevel As ValidationLevel) As Dictionary(Of String, List(Of ValidateResult))
        Dim lvrs As New Dictionary(Of String, List(Of ValidateResult))

        Select Case validationLevel
            Case ValidationLevel.Edit, ValidationLevel.PreUpdate, ValidationLevel.PostUpdate
                Dim currentNr As Integer = 0
                For Each dataRow As DataSession.tabMandateExportsRow In SessionDataSet.tabMandateExports.Rows
                    ' Rows with ExportID -1 are skipped; inactive rows are still validated and
                    ' counted, because IsActive is not checked here.
                    If (Not dataRow.RowState = DataRowState.Deleted) AndAlso (Not dataRow.RowState = DataRowState.Detached) AndAlso (dataRow.ExportID <> -1) Then
                        currentNr += 1

                        'Gleich prüfen, ob die Zeile in Ordnung ist
                        Dim lvrsP As List(Of ValidateResult) = ValidateRow(dataRow)
                        ' Column checks come first, then the handler's own checks for this
                        ' ExportID; both end up in one list for the row.
                        lvrsP.AddRange(Me.GetExportByType(dataRow.ExportType).Validate(dataRow.ExportID))

                        If lvrsP IsNot Nothing AndAlso lvrsP.Count > 0 Then
                            ' The failing row's Description is the key; results of failing rows
                            ' with the same Description are gathered under that one key.
                            lvrs.AddValidateResults(dataRow.Description, lvrsP)
                        End If
                    End If
                Next
                ' At least one export row must remain after the filter above; with none, a single
                ' error with message ID 256 is reported under the key "Kein Export".
                Select Case currentNr
                    Case Is = 0
                        'Exports sind Pflicht, einer muss her.
                        Dim validationResult As New ValidateResult With {.IsValid = False, .MessageID = 256, .LogicObject = Me}
                        Dim lvrsP As New List(Of ValidateResult)
                        lvrsP.Add(validationResult)
                        lvrs.Add("Kein Export", lvrsP)
                End Select
        End Select

        Return lvrs
    End Function

    ''' <summary>
    ''' Runs ValidateValue on every column and sets a column error on the row for each failure, so
    ''' bound UI controls can show them.
    ''' </summary>
    Private Function ValidateRow(ByVal mandateExportsRow As DataSession.tabMandateExportsRow) As List(Of ValidateResult)
        Dim validationResults As New List(Of ValidateResult)
        ' Errors from an earlier run are cleared first, so only current failures stay on the row.
        mandateExportsRow.ClearErrors()

        ' Every column of tabMandateExports is passed on, so a new column needs a case in
        ' ValidateValue or validation will throw.
        For colCount As Integer = 0 To Me.SessionDataSet.tabMandateExports.Columns.Count - 1
            Dim currentCol As DataColumn = Me.SessionDataSet.tabMandateExports.Columns(colCount)
            ' ToString turns DBNull into an empty string, so null cells reach the validator as
            ' text.
            Dim validationResult As ValidateResult = ValidateValue(mandateExportsRow(currentCol).ToString, currentCol.ColumnName)
            If Not validationResult.IsValid Then
                ' The message ID from the result is turned into display text for the column error.
                mandateExportsRow.SetColumnError(currentCol.ColumnName, Converter.Messenger.Message(validationResult.MessageID).Text)
                validationResults.Add(validationResult)
            End If
        Next
        Return validationResults
    End Function

    Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional ByVal dummyId As Integer = -1) As ValidateResult
        Dim returnValue As New ValidateResult With {.LogicObject = Me}
        Select Case dataColumnName
            ' These columns are accepted without any check.
            Case "ExportID", "Comment", "ExportType", "IsActive"
            Case "Description"
                ' Only Description can fail here; the result then carries the validator's message
                ' ID and the field name.
                If Not _descriptionValidator.Validate(value) Then
                    returnValue.IsValid = False
                    returnValue.MessageID = CInt(_descriptionValidator.GeneralMessage)
                    returnValue.InvalidFieldName = "Description"
                End If
            ' Unknown column names throw rather than pass, so schema changes cannot slip past
            ' validation unnoticed.
            Case Else
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateExports.")
        End Select
        Return returnValue
    End Function

#End Region

End Class
