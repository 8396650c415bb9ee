Imports System.IO
Imports Ixnovia.Framework.Base.V1
Imports System.Linq
Imports Ixnovia.Base.Models.V1

Friend Class MappingTables
    Friend ReadOnly Property Parent As Session

    Friend Sub New(parent As Session)
        _Parent = parent
    End Sub

    ''' <summary>
    ''' Gibt eine Liste von Feldnamen und Tabellennamen in Form eines DataView zurück.
    ''' </summary>
    Friend ReadOnly Property TablesView As DataView
        Get

            ' DataTable erzeugen und Feldstruktur festlegen
            Dim view As New DataTable
            view.Columns.Add("FieldName", GetType(String))
            view.Columns.Add("TableName", GetType(String))

            ' Tabellen finden
            Dim tables = Parent.DataSet.tabMappingTables.
                Where(Function(t) Extensions.IsValidRow(t)).Select(Function(t) New With {Key t.FieldName, Key t.TableName}).Distinct().ToList()

            ' Zeilen erzeugen und DataTable füllen
            For Each table In tables
                Dim row As DataRow = view.NewRow
                row("FieldName") = table.FieldName
                row("TableName") = table.TableName
                view.Rows.Add(row)
            Next

            view.AcceptChanges()

            ' DefaultView zurückgeben
            Return view.DefaultView

        End Get
    End Property
    ''' <summary>
    ''' Gibt eine Liste mit Werten zur angegebenen Tabelle in Form eines DataView zurück.
    ''' </summary>
    ''' <param name="fieldName">Feldname</param>
    ''' <param name="tableName">Tabellenname</param>
    Friend Function ValuesView(fieldName As String, tableName As String) As DataView
        Return Parent.DataSet.tabMappingTables.Where(Function(t) Extensions.IsValidRow(t) AndAlso t.FieldName = fieldName AndAlso t.TableName = tableName).AsDataView
    End Function
    ''' <summary>
    ''' Gibt ein DataView mit vorhandenen Feldnamen zurück.
    ''' </summary>
    Friend Function FieldNamesView() As DataView

        Dim table As New DataTable
        table.Columns.Add("FieldName", GetType(String))

        Dim FieldName As DataRow = table.NewRow
        ' The only field name offered is this one.
        FieldName("FieldName") = "Filialnummer"
        table.Rows.Add(FieldName)

        table.AcceptChanges()

        Return table.DefaultView

    End Function
    ''' <summary>
    ''' Gibt einen ersetzten Wert aus einer Tabelle zurück.
    ''' </summary>
    ''' <param name="fieldName">Feldname der Tabelle</param>
    ''' <param name="tableName">Name der Tabelle</param>
    ''' <param name="value">Wert der ersetzt werden soll</param>
    Friend Function GetReplacementValue(fieldName As String, tableName As String, value As String) As String

        ' The table name is matched case-insensitively here, but field name and value must match
        ' exactly. Every other method compares table names exactly. The first match wins when
        ' values repeat.
        Dim row As DataSession.tabMappingTablesRow =
            (From t As DataSession.tabMappingTablesRow In Parent.DataSet.tabMappingTables
             Where Extensions.IsValidRow(t) AndAlso
             t.FieldName = fieldName AndAlso
             t.TableName.ToLower = tableName.ToLower AndAlso
             t.Value = value).FirstOrDefault

        ' "No mapping" and "mapped to empty" both come back as "". Looking up "" also finds the
        ' empty placeholder row that AddTable creates.
        If row Is Nothing Then
            Return ""
        Else
            Return row.MappedValue
        End If

    End Function
    ''' <summary>
    ''' Prüft, ob eine Tabelle existiert
    ''' </summary>
    ''' <param name="fieldName">Feld-Name</param>
    ''' <param name="tableName">Tabellen-Name</param>
    Friend Function ExistsTable(fieldName As String, tableName As String) As Boolean

        ' Blank names count as "not existing" without querying the rows.
        If String.IsNullOrWhiteSpace(fieldName) OrElse String.IsNullOrWhiteSpace(tableName) Then
            Return False
        End If

        Return Parent.DataSet.tabMappingTables.Where(Function(t) Extensions.IsValidRow(t) AndAlso t.FieldName = fieldName AndAlso t.TableName = tableName).FirstOrDefault IsNot Nothing

    End Function

    ''' <summary>
    ''' Benennt ein Tabelle um.
    ''' </summary>
    ''' <param name="fieldNameOld">Alt - Feldname</param>
    ''' <param name="tableNameOld">Alt - Tabellenname</param>
    ''' <param name="fieldNameNew">Neu - Feldname</param>
    ''' <param name="tableNameNew">Neu - Tabellenname</param>
    Friend Sub RenameTable(fieldNameOld As String, tableNameOld As String, fieldNameNew As String, tableNameNew As String)

        ' Every row of the old pair is moved to the new names. Unknown pairs leave the data
        ' unchanged.
        Dim rows As List(Of DataSession.tabMappingTablesRow) = Parent.DataSet.tabMappingTables.Where(Function(t) Extensions.IsValidRow(t) AndAlso t.FieldName = fieldNameOld AndAlso t.TableName = tableNameOld).ToList

        If rows.Any Then

            For Each row In rows
                row.FieldName = fieldNameNew
                row.TableName = tableNameNew
            Next

            Parent.DataSet.tabMappingTables.AcceptChanges()

        End If

    End Sub

    ''' <summary>
    ''' Fügt eine Tabelle hinzu.
    ''' </summary>
    ''' <param name="fieldName">Feldname der neuen Tabelle</param>
    ''' <param name="tableName">Name der neuen Tabelle</param>
    Friend Function AddTable(fieldName As String, tableName As String) As Boolean

        ' Werte überprüfen
        If String.IsNullOrWhiteSpace(fieldName) OrElse String.IsNullOrWhiteSpace(tableName) Then
            Return False
        End If

        ' Prüfen, ob Table bereits existiert
        If Parent.DataSet.tabMappingTables.Where(Function(t) Extensions.IsValidRow(t) AndAlso t.FieldName = fieldName AndAlso t.TableName = tableName).FirstOrDefault IsNot Nothing Then
            Return False
        End If

        ' A table only exists through its rows, so a new table gets one placeholder row with empty
        ' Value and MappedValue. Without it, the table would not appear in TablesView or
        ' ExistsTable.
        Dim row As DataSession.tabMappingTablesRow = Parent.DataSet.tabMappingTables.NewtabMappingTablesRow
        row.FieldName = fieldName
        row.TableName = tableName
        row.Value = ""
        row.MappedValue = ""

        Parent.DataSet.tabMappingTables.AddtabMappingTablesRow(row)
        ' The row is accepted at once, so it is not left pending as Added.
        row.AcceptChanges()

        Return True

    End Function

    ''' <summary>
    ''' Löscht eine Tabelle.
    ''' </summary>
    ''' <param name="fieldName">Feldname</param>
    ''' <param name="tableName">Tabellenname</param>
    Friend Sub DeleteTable(fieldName As String, tableName As String)

        If Not String.IsNullOrWhiteSpace(fieldName) AndAlso Not String.IsNullOrWhiteSpace(tableName) Then

            Dim rows As List(Of DataSession.tabMappingTablesRow) = Parent.DataSet.tabMappingTables.Where(Function(t) Extensions.IsValidRow(t) AndAlso t.FieldName = fieldName AndAlso t.TableName = tableName).ToList

            If rows.Any Then

                For Each row In rows
                    row.Delete()
                Next

                Parent.DataSet.tabMappingTables.AcceptChanges()

            End If

        End If

    End Sub

    Friend Sub ExportTableToCsv(filepath As String, fieldName As String, tableName As String)

        Dim data As Dictionary(Of String, String) = ReadMappingTable(fieldName, tableName)

        ' The file is overwritten, not appended to.
        Using writer As New StreamWriter(filepath, False)

            writer.WriteLine("""Wert"";""Umgesetzter Wert""")

            For Each row In data
                writer.WriteLine(String.Format("""{0}"";""{1}""", row.Key.Replace("""", """"""), If(row.Value, "").Replace("""", """""")))
            Next

        End Using

    End Sub

    Friend Sub ImportTableFromCsv(filePath As String, fieldName As String, tableName As String)

        Dim data As New Dictionary(Of String, String)

        ' If the file is missing, nothing happens and the table stays unchanged.
        If File.Exists(filePath) Then

            ' Daten aus CSV-Datei holen
            Try
                Using parser As New FileIO.TextFieldParser(filePath)
                    parser.TextFieldType = FileIO.FieldType.Delimited
                    parser.SetDelimiters(";")
                    parser.TrimWhiteSpace = True

                    If Not parser.EndOfData Then

                        ' Header
                        Dim header As String() = parser.ReadFields()

                        ' Zeilen
                        While Not parser.EndOfData

                            Dim currentRow As String() = parser.ReadFields()

                            ' Blank keys are skipped, so an import drops the placeholder row. If a
                            ' key repeats, its first line wins. A line with fewer than two fields
                            ' throws, and this aborts the import before the table is touched.
                            If Not String.IsNullOrWhiteSpace(currentRow(0)) And Not data.ContainsKey(currentRow(0)) Then
                                data.Add(currentRow(0), currentRow(1))
                            End If

                        End While

                    End If
                End Using
            Catch ex As Exception

                ' Any parse error ends the import here, before WriteMappingTable runs, so the
                ' existing entries stay as they were.
                Throw New ApplicationException("Fehler beim Lesen der Umsetztabelle", ex)

            End Try

            ' Umsetztabelle einlesen und aktualisieren.
            WriteMappingTable(fieldName, tableName, data)

        End If

    End Sub

    ''' <summary>
    ''' Gibt eine Umsetztabelle als Dictionary zurück.
    ''' </summary>
    ''' <param name="fieldName">Feldname der Umsetztabelle</param>
    ''' <param name="tableName">Tabellenname der Umsetztabelle</param>
    Private Function ReadMappingTable(fieldName As String, tableName As String) As Dictionary(Of String, String)

        Dim data As New Dictionary(Of String, String)

        Dim rows As List(Of DataSession.tabMappingTablesRow) = Parent.DataSet.tabMappingTables.
            Where(Function(t) Extensions.IsValidRow(t) AndAlso t.FieldName = fieldName AndAlso t.TableName = tableName).ToList

        For Each row In rows

            ' If Value repeats across rows, only the first row is kept. Export therefore writes
            ' one line per distinct value.
            If Not data.ContainsKey(row.Value) Then
                data.Add(row.Value, row.MappedValue)
            End If

        Next

        Return data

    End Function

    ''' <summary>
    ''' Schreibt die Daten einer Umsetztabelle in die Session.
    ''' </summary>
    ''' <param name="fieldName">Feldname der Umsetztabelle</param>
    ''' <param name="tableName">Tabellenname der Umsetztabelle</param>
    ''' <param name="data">Daten der Umsetztabelle</param>
    Private Sub WriteMappingTable(fieldName As String, tableName As String, data As Dictionary(Of String, String))

        ' Alte Umsetztabelle löschen
        Dim rows As List(Of DataSession.tabMappingTablesRow) = Parent.DataSet.tabMappingTables.
            Where(Function(t) Extensions.IsValidRow(t) AndAlso t.FieldName = fieldName AndAlso t.TableName = tableName).ToList

        ' The rows are collected into a list before Delete, so the loop does not enumerate the
        ' table it is changing.
        If rows.Any Then

            For Each row In rows
                row.Delete()
            Next

            ' After Delete, AcceptChanges removes the rows from the table physically. It also
            ' leaves no pending changes for this table.
            Parent.DataSet.tabMappingTables.AcceptChanges()

        End If

        ' Neue Daten einfügen
        For Each row In data

            Dim newRow As DataSession.tabMappingTablesRow = Parent.DataSet.tabMappingTables.NewtabMappingTablesRow
            newRow.FieldName = fieldName
            newRow.TableName = tableName
            newRow.Value = row.Key
            newRow.MappedValue = row.Value
            Parent.DataSet.tabMappingTables.AddtabMappingTablesRow(newRow)

        Next

        Parent.DataSet.tabMappingTables.AcceptChanges()

    End Sub

End Class
