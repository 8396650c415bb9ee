Imports System.Globalization
Imports System.Runtime.CompilerServices

''' <summary>
''' AsDataView for LINQ queries over DataTables. The runtime the program runs on (Mono) has no
''' LINQ DataView (its AsDataView throws PlatformNotSupportedException). These extensions are found
''' before the framework's: they build a DataView over the query's table that shows exactly the rows
''' the query returns, chosen by primary key (a table without one gets a copy of the rows). Edits in
''' the view reach the table. The order of the query is given as a DataView sort where it matters.
''' </summary>
Friend Module RowCollectionViews

    <Extension()>
    Friend Function AsDataView(Of T As DataRow)(source As EnumerableRowCollection(Of T)) As DataView
        Return AsDataView(source, "")
    End Function

    <Extension()>
    Friend Function AsDataView(Of T As DataRow)(source As EnumerableRowCollection(Of T), sort As String) As DataView
        Dim rows As List(Of T) = source.ToList
        Dim table As DataTable = If(rows.Count > 0, rows(0).Table, GetSourceTable(source))
        Dim keys As DataColumn() = table.PrimaryKey
        If keys.Length <> 1 Then
            Dim copy As DataTable = If(rows.Count > 0, rows.CopyToDataTable(), table.Clone())
            Return New DataView(copy, "", sort, DataViewRowState.CurrentRows)
        End If
        Dim filter As String = "0 = 1"
        If rows.Count > 0 Then
            filter = "[" & keys(0).ColumnName & "] IN (" & String.Join(",", rows.Select(Function(row) KeyLiteral(row(keys(0))))) & ")"
        End If
        Return New DataView(table, filter, sort, DataViewRowState.CurrentRows)
    End Function

    Private Function KeyLiteral(value As Object) As String
        If TypeOf value Is String OrElse TypeOf value Is Guid Then Return "'" & value.ToString.Replace("'", "''") & "'"
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The table of an empty query (kept by the query itself).</summary>
    Private Function GetSourceTable(Of T As DataRow)(source As EnumerableRowCollection(Of T)) As DataTable
        Dim type As Type = source.GetType()
        Do While type IsNot Nothing
            Dim tableField As Reflection.FieldInfo = type.GetField("_table", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If tableField IsNot Nothing Then Return DirectCast(tableField.GetValue(source), DataTable)
            type = type.BaseType
        Loop
        Throw New InvalidOperationException("Die Tabelle der Abfrage ist unbekannt.")
    End Function
End Module
