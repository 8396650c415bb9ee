''' <summary>
''' Logging contract: writes one message per call as information, warning, failure or empty line.
''' </summary>
Public Interface ILog

    Enum ErrorLogTypes
        Information = 0
        Warning = 1
        Failure = 2
        EmptyLine = 3
    End Enum

    Sub WriteEntry(errorLevel As ErrorLogTypes, message As String)

End Interface
