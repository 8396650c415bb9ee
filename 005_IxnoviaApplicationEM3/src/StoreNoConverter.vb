' Maps store numbers through a table read from Mapping.csv in the mandate's base path. The
' constructor loads the table once from the Session's settings, and GetMappedStoreNo then looks
' keys up in it. A missing file gives an empty table, so every key maps to itself.
Imports Microsoft.VisualBasic.FileIO
Imports System.IO

Friend Class StoreNoConverter

    Private _mapping As Dictionary(Of String, String) = Nothing

#Region "Constructor"

    Friend Sub New(parent As Session)

        'Mandanten-Mapping einlesen
        Me._mapping = ReadMapping(parent.MandateSettings.MandateSettingsRow.BasePath)

    End Sub

#End Region

#Region "Public Methods"

    Friend Function GetMappedStoreNo(key As String) As String
        ' Unknown keys come back unchanged. The lookup uses the default case-sensitive comparer,
        ' and a Nothing key makes ContainsKey throw ArgumentNullException.
        Return If(Me._mapping.ContainsKey(key), Me._mapping(key), key)
    End Function

#End Region

#Region "Private Methods"

    Private Function ReadMapping(mappingPath As String) As Dictionary(Of String, String)

        Dim mapping As New Dictionary(Of String, String)
        Dim mappingFile As String = Path.Combine(mappingPath, "Mapping.csv")

        'Importdatei vorhanden
        If File.Exists(mappingFile) Then

            Try

                Using csvFileParser As New TextFieldParser(mappingFile)
                    csvFileParser.TextFieldType = FieldType.Delimited
                    csvFileParser.SetDelimiters(";")
                    csvFileParser.TrimWhiteSpace = True

                    While Not csvFileParser.EndOfData
                        'auslesen
                        Dim newLine As String() = csvFileParser.ReadFields()
                        ' The first field is the key and the second the value, so the line
                        ' "4711;12" maps "4711" to "12". Blank keys are skipped, and for duplicate
                        ' keys the first line wins. A line with only one field makes newLine(1)
                        ' throw.
                        If Not String.IsNullOrWhiteSpace(newLine(0)) And Not mapping.ContainsKey(newLine(0)) Then
                            mapping.Add(newLine(0), newLine(1))
                        End If
                    End While
                End Using

            Catch ex As Exception
                ' Any read or parse error, including a short line, reaches the caller as this
                ' ApplicationException with the original as its inner exception.
                Throw New ApplicationException("Fehler beim Lesen der Umsetztabelle", ex)
            End Try

        End If

        Return mapping

    End Function

#End Region

End Class
