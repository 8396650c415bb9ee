' Collects log messages in memory as rows of a LogDataSet table and can write them out as a
' fixed-width text report. WriteEntry appends a timestamped row, HasEntries and LogToFile read the
' table, and Clear empties it. Nothing reaches disk until LogToFile is called, and it writes only
' when at least one entry exists.
Imports System.IO
Imports System.Text

Public Class Log
    Implements ILog

    ''' <summary>
    ''' This is created in the constructor and never replaced in the code shown, so the other
    ''' members use it without a null check.
    ''' </summary>
    Private _dataSet As LogDataSet = Nothing

    Public Sub New()

        _dataSet = New LogDataSet()

    End Sub

    ''' <summary>
    ''' property to indicate if the log has entries
    ''' </summary>
    ''' <value>true, if log has entries </value>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property HasEntries As Boolean
        Get
            If _dataSet.tabLogs.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' clear log
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear()
        If _dataSet IsNot Nothing Then
            _dataSet.Clear()
            _dataSet.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' write log in given path
    ''' </summary>
    ''' <param name="savingFilePath">path to save logfile</param>
    ''' <remarks>
    '''   1. sort logs with highest warning first than sort after date
    '''   2. write content to log file
    ''' </remarks>
    Public Sub LogToFile(header As String, savingFilePath As String)

        Dim writer As StreamWriter = Nothing
        Dim encoding As Encoding = Encoding.GetEncoding(1252) ' Windows1252 / win1252 / ansi

        Dim sortedLogList As List(Of LogDataSet.tabLogsRow)

        ' An empty log writes nothing and leaves any existing file at savingFilePath untouched.
        If _dataSet.tabLogs.Count > 0 Then
            ' Sorting by ErrorType descending lists errors (2) first, then warnings (1), then
            ' information (0). Within each type the newest entry comes first.
            Try
                ' sort log depends on error type and date 
                sortedLogList = _dataSet.tabLogs.OrderByDescending(Function(row) row.ErrorType).
                                ThenByDescending(Function(row) row.DateOfEntry).
                                ToList()

                ' create folder if not exists
                If Not Directory.Exists(Path.GetDirectoryName(savingFilePath)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(savingFilePath))
                End If

                ' delete file if exists
                If File.Exists(savingFilePath) Then
                    File.Delete(savingFilePath)
                End If

                writer = New StreamWriter(savingFilePath, False, encoding)
                ' The header text is followed by the current local time in dd.MM.yyyy HH:mm:ss
                ' format.
                writer.WriteLine(header & " EM3 vom " & Format(Now, "dd.MM.yyyy HH:mm:ss"))
                writer.WriteLine("-----------------------------------------------------------------------------------------------------------------------------")
                writer.WriteLine("Art            Aufgetreten am           Meldung")
                writer.WriteLine("-----------------------------------------------------------------------------------------------------------------------------")
                writer.WriteLine()

                ' The type column is padded to 15 characters and the date column to 25, so
                ' messages start at column 40. Continuation lines get the same 40 spaces to stay
                ' aligned. Example: "Warnung" (7 characters) gets 8 spaces, and the 19-character
                ' date gets 6.
                Dim messageSpaces = Space(40)
                For Each logRow As LogDataSet.tabLogsRow In sortedLogList
                    ' Only CRLF (vbNewLine) splits a message into lines; a bare line feed stays
                    ' inside one line.
                    Dim messageParts = logRow.Message.Split(New String() {vbNewLine}, System.StringSplitOptions.None)

                    For i As Integer = 0 To messageParts.Length - 1
                        Dim logEntry As String = ""

                        If i = 0 Then
                            Dim errorType As String = ""
                            ' An ErrorType outside 0 to 2 leaves the label empty, so the type
                            ' column is filled with blanks only.
                            Select Case logRow.ErrorType
                                Case 0
                                    errorType = "Information"
                                Case 1
                                    errorType = "Warnung"
                                Case 2
                                    errorType = "* FEHLER *"
                            End Select

                            Dim currentErrorDate As String = Format(logRow.DateOfEntry, "dd.MM.yyyy HH:mm:ss")

                            logEntry = errorType.PadRight(15) + currentErrorDate.PadRight(25) + messageParts(i)
                        Else
                            logEntry = messageSpaces & messageParts(i)
                        End If

                        writer.WriteLine(logEntry)

                    Next

                    writer.WriteLine()
                Next

                If writer IsNot Nothing Then
                    writer.Flush()
                    writer.Close()
                    writer.Dispose()
                End If

            Catch ex As Exception
                If writer IsNot Nothing Then
                    writer.Flush()
                    writer.Close()
                    writer.Dispose()
                End If
                ' After the writer is closed, a bare Throw rethrows the exception and keeps its
                ' original stack trace.
                Throw
            End Try
        End If



    End Sub

    ''' <summary>
    ''' write entry into log datas
    ''' </summary>
    ''' <param name="errorLevel">type of error</param>
    ''' <param name="message">current message</param>
    ''' <remarks></remarks>
    Public Sub WriteEntry(errorLevel As ILog.ErrorLogTypes, message As String) Implements ILog.WriteEntry
        Try
            Dim newLog As LogDataSet.tabLogsRow = _dataSet.tabLogs.NewtabLogsRow()

            newLog.ErrorType = errorLevel
            newLog.DateOfEntry = Now
            newLog.Message = message

            _dataSet.tabLogs.Rows.Add(newLog)
            ' AcceptChanges leaves the new row Unchanged, so the table never holds pending
            ' changes.
            _dataSet.tabLogs.AcceptChanges()

        Catch ex As Exception
            ' Any failure is rethrown as an ApplicationException. Its message carries the resource
            ' text plus the original message and stack trace, but the original exception is not
            ' attached as InnerException.
            Throw New ApplicationException(My.Resources.Msg45ErrorWritingLogFile & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

End Class
