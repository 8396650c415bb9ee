Imports System.IO
Imports System.Xml

Namespace Global.ixnoviaUniversal

    ''' <summary>
    ''' The numbered user messages of a program, read from its message file:
    ''' &lt;Messages&gt;&lt;Message ID="9" Icon="Information" Buttons="OK" Title="…"&gt;Text with {0}, {1} …&lt;/Message&gt;&lt;/Messages&gt;.
    ''' Message(id).Text(args) gives the text with the arguments filled in, Message(id).Show(args) shows it
    ''' in a message box and returns the answer.
    ''' </summary>
    Public Class Messenger

        Private ReadOnly _messages As New Dictionary(Of Integer, MessageItem)

        Public Sub New()
        End Sub

        ''' <summary>Reads (or adds) the messages of a message file.</summary>
        Public Sub LoadMessageFile(path As String)
            Dim document As New XmlDocument()
            document.Load(path)
            For Each node As XmlElement In document.SelectNodes("/Messages/Message")
                Dim id As Integer = Integer.Parse(node.GetAttribute("ID"))
                Dim icon As MsgBoxStyle = ParseStyle(node.GetAttribute("Icon"), MsgBoxStyle.Information)
                Dim buttons As MsgBoxStyle = ParseStyle(node.GetAttribute("Buttons"), MsgBoxStyle.OkOnly)
                Dim defaultButton As MsgBoxStyle = ParseStyle(node.GetAttribute("Default"), MsgBoxStyle.DefaultButton1)
                Dim title As String = node.GetAttribute("Title")
                If title = "" Then title = "EM3"
                _messages(id) = New MessageItem(id, title, node.InnerText.Trim, icon Or buttons Or defaultButton, True)
            Next
        End Sub

        ''' <summary>
        ''' The message with this id (an Integer or an enum value). An id the file does not hold gives a
        ''' message that names the missing id and shows the arguments.
        ''' </summary>
        Public Function Message(id As Object) As MessageItem
            Dim number As Integer = Integer.MinValue
            If id IsNot Nothing AndAlso (TypeOf id Is [Enum] OrElse IsNumeric(id)) Then number = Convert.ToInt32(id)
            Dim found As MessageItem = Nothing
            If _messages.TryGetValue(number, found) Then Return found
            Dim idText As String = If(number = Integer.MinValue, Convert.ToString(id), number.ToString)
            Return New MessageItem(number, "EM3", "Meldung " & idText & " ist in der Meldungsdatei nicht vorhanden.", MsgBoxStyle.Critical, False)
        End Function

        ''' <summary>Shows an exception of a program module with its kind, text and stack trace.</summary>
        Public Sub ShowException(moduleNo As Object, exceptionKind As Object, ex As Exception)
            MsgBox("Modul: " & moduleNo.ToString & vbNewLine & "Fehlerart: " & exceptionKind.ToString & vbNewLine & vbNewLine &
                   ex.Message & vbNewLine & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "Fehler")
        End Sub

        Private Shared Function ParseStyle(value As String, fallback As MsgBoxStyle) As MsgBoxStyle
            If String.IsNullOrEmpty(value) Then Return fallback
            Select Case value
                Case "Information" : Return MsgBoxStyle.Information
                Case "Question" : Return MsgBoxStyle.Question
                Case "Exclamation", "Warning" : Return MsgBoxStyle.Exclamation
                Case "Critical", "Error" : Return MsgBoxStyle.Critical
                Case "OK" : Return MsgBoxStyle.OkOnly
                Case "OKCancel" : Return MsgBoxStyle.OkCancel
                Case "YesNo" : Return MsgBoxStyle.YesNo
                Case "YesNoCancel" : Return MsgBoxStyle.YesNoCancel
                Case "RetryCancel" : Return MsgBoxStyle.RetryCancel
                Case "AbortRetryIgnore" : Return MsgBoxStyle.AbortRetryIgnore
                Case "Button2" : Return MsgBoxStyle.DefaultButton2
                Case "Button3" : Return MsgBoxStyle.DefaultButton3
                Case Else : Throw New InvalidDataException("Unbekannter Wert in der Meldungsdatei: " & value)
            End Select
        End Function

        ''' <summary>One numbered message.</summary>
        Public Class MessageItem
            Private ReadOnly _id As Integer
            Private ReadOnly _title As String
            Private ReadOnly _text As String
            Private ReadOnly _style As MsgBoxStyle
            Private ReadOnly _isKnown As Boolean

            Friend Sub New(id As Integer, title As String, text As String, style As MsgBoxStyle, isKnown As Boolean)
                _id = id
                _title = title
                _text = text
                _style = style
                _isKnown = isKnown
            End Sub

            Public ReadOnly Property ID As Integer
                Get
                    Return _id
                End Get
            End Property

            ''' <summary>
            ''' The text with {0}, {1} … replaced by the arguments (a String array counts as the list of
            ''' arguments). Placeholders without an argument stay as they are; "\n" in the file is a line break.
            ''' </summary>
            Public Function Text(ParamArray args() As Object) As String
                Dim values As Object() = Flatten(args)
                Dim result As String = _text.Replace("\n", vbNewLine)
                For index As Integer = 0 To values.Length - 1
                    result = result.Replace("{" & index.ToString & "}", Convert.ToString(values(index)))
                Next
                If Not _isKnown AndAlso values.Length > 0 Then
                    result &= vbNewLine & vbNewLine & String.Join(vbNewLine, values.Select(Function(v) Convert.ToString(v)))
                End If
                Return result
            End Function

            ''' <summary>Shows the text in a message box and returns the answer.</summary>
            Public Function Show(ParamArray args() As Object) As MsgBoxResult
                Return MsgBox(Text(args), _style, _title & " (" & _id.ToString & ")")
            End Function

            Private Shared Function Flatten(args() As Object) As Object()
                If args Is Nothing Then Return New Object() {}
                If args.Length = 1 AndAlso TypeOf args(0) Is String() Then Return DirectCast(args(0), String()).Cast(Of Object).ToArray
                Return args
            End Function
        End Class
    End Class
End Namespace
