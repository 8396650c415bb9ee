' Declares the application's own exception types, each derived from ApplicationException, so
' callers can catch a specific failure by its type rather than by parsing text. Most of them only
' pass a message through to the base class. Several carry no message at all, so the type alone
' identifies the condition. LicenceDateExceededException also keeps the expiration date for
' whoever handles it.
#Region "Session - Exceptions"

Friend Class ConverterInitFailedException
    Inherits ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class

Friend Class ConverterInitUserAbortedException
    Inherits ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class

Friend Class MandateLockedException
    Inherits ApplicationException

    ''' <summary>
    ''' No base constructor is called explicitly, so the implicit parameterless base constructor
    ''' runs and the default message applies.
    ''' </summary>
    Public Sub New()
    End Sub

End Class

Friend Class SessionInitFailedException
    Inherits ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class

Friend Class CreditorMasterDataReadFailedException
    Inherits ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class

Friend Class ShowVoucherImageFailedException
    Inherits ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class

Friend Class NoLicInfoAvailableException
    Inherits ApplicationException

    Public Sub New()
        MyBase.New()
    End Sub

End Class


''' <summary>
''' The constructor is Friend, so only code in this assembly can raise this exception, even though
''' catching it needs no such access.
''' </summary>
Friend Class WebAuthentificationException
    Inherits ApplicationException

    Friend Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class

Friend Class UnknownCustomerException
    Inherits ApplicationException

    Public Sub New()
        MyBase.New()
    End Sub

End Class

Friend Class LicenceFileDamagedException
    Inherits ApplicationException

    Public Sub New()
        MyBase.New()
    End Sub
End Class

Friend Class LicenceDateExceededException
    Inherits ApplicationException

    Private _ExpirationDate As Date
    ''' <summary>
    ''' The base constructor runs without a message, so ExpirationDate is the only detail a handler
    ''' gets; it is set once here and exposed read-only.
    ''' </summary>
    Friend Sub New(expirationDate As Date)
        _ExpirationDate = expirationDate
    End Sub

    Friend ReadOnly Property ExpirationDate As Date
        Get
            Return _ExpirationDate
        End Get
    End Property
End Class

Friend Class LicenceBridgingCodeIsInvalidException
    Inherits ApplicationException

    Public Sub New()
        MyBase.New()
    End Sub

End Class

Friend Class LicenceBridgingCodeTimeExceededException
    Inherits ApplicationException
    Public Sub New()
        MyBase.New()
    End Sub
End Class

Friend Class GetLicenceFailedException
    Inherits ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class


Friend Class ConverterInitLicenceReadAbortException
    Inherits ApplicationException

    Public Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Public, unlike the Friend types above, so code outside this assembly can catch it by type.
''' </summary>
Public Class FtpCallFailedException
    Inherits ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class


''' <summary>
''' Also Public, so rule-editing failures can be caught by type outside this assembly.
''' </summary>
Public Class RuleEditFailedException
    Inherits ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class

#End Region

#Region "Base Resources"

Friend Class WriteDatevFileFailedException
    Inherits ApplicationException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class

#End Region
