Namespace Global.Ixnovia.Report.Document

    ''' <summary>
    ''' A report made of text lines and tables, written out by a renderer such as
    ''' Pdf.TextDocumentToPdf. The title and the header stand at the top of every page.
    ''' </summary>
    Public Class TextDocument

        Public Sub New(title As String)
            Me.Title = If(title, "")
        End Sub

        Public ReadOnly Property Title As String

        ''' <summary>Text below the title on every page; may hold line breaks.</summary>
        Public Property Header As String = ""

        ''' <summary>The text lines and tables in the order they were added.</summary>
        Friend ReadOnly Property Blocks As New List(Of DocumentBlock)

        ''' <summary>Adds a line of text (an empty text gives an empty line).</summary>
        Public Sub AddText(text As String)
            Blocks.Add(New TextBlock(If(text, "")))
        End Sub

        ''' <summary>
        ''' Starts a table. widths are relative column widths (1, 2 … of the page width), alignments
        ''' "L", "R" or "C" per column; both may be Nothing for equal, left-aligned columns.
        ''' </summary>
        Public Sub AddTableHeader(headers As String(), Optional widths As Integer() = Nothing, Optional alignments As String() = Nothing)
            If headers Is Nothing OrElse headers.Length = 0 Then Throw New ArgumentException("Eine Tabelle braucht mindestens eine Spalte.", NameOf(headers))
            If widths IsNot Nothing AndAlso widths.Length <> headers.Length Then Throw New ArgumentException("Es müssen so viele Spaltenbreiten wie Spalten angegeben werden.", NameOf(widths))
            If alignments IsNot Nothing AndAlso alignments.Length <> headers.Length Then Throw New ArgumentException("Es müssen so viele Ausrichtungen wie Spalten angegeben werden.", NameOf(alignments))
            Blocks.Add(New TableBlock(headers,
                                      If(widths, Enumerable.Repeat(1, headers.Length).ToArray()),
                                      If(alignments, Enumerable.Repeat("L", headers.Length).ToArray())))
        End Sub

        ''' <summary>Adds a row to the table last started; missing cells stay empty.</summary>
        Public Sub AddTableRow(ParamArray cells As Object())
            Dim table = TryCast(Blocks.LastOrDefault(), TableBlock)
            If table Is Nothing Then Throw New InvalidOperationException("AddTableRow braucht eine Tabelle: zuerst AddTableHeader aufrufen.")
            If cells IsNot Nothing AndAlso cells.Length > table.Headers.Length Then
                Throw New ArgumentException($"Die Zeile hat {cells.Length} Zellen, die Tabelle {table.Headers.Length} Spalten.", NameOf(cells))
            End If
            Dim row(table.Headers.Length - 1) As String
            For i = 0 To row.Length - 1
                row(i) = If(cells IsNot Nothing AndAlso i < cells.Length AndAlso cells(i) IsNot Nothing, cells(i).ToString(), "")
            Next
            table.Rows.Add(row)
        End Sub

    End Class

    Friend MustInherit Class DocumentBlock
    End Class

    Friend Class TextBlock
        Inherits DocumentBlock

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public ReadOnly Property Text As String
    End Class

    Friend Class TableBlock
        Inherits DocumentBlock

        Public Sub New(headers As String(), widths As Integer(), alignments As String())
            Me.Headers = headers
            Me.Widths = widths
            Me.Alignments = alignments
        End Sub

        Public ReadOnly Property Headers As String()
        Public ReadOnly Property Widths As Integer()
        Public ReadOnly Property Alignments As String()
        Public ReadOnly Property Rows As New List(Of String())
    End Class

End Namespace
