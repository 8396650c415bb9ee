''' <summary>
''' Names of message ids of the message file EM3-Msgs.xml (Converter.Messenger). Each value is the
''' number of the message in the file.
''' </summary>
Friend Enum MsgID As Integer
    exportpathIsInvalid = 157
    invalidBillingaddress = 158
    ChooseTimePeriod = 500
    ProtocolAsPdfFailed = 501
    ImportInvalidMandSetting = 502
    ImportInvalidMandImport = 503
    InvalidCreditors = 504
    ImportOK = 505
    ImportFailedData = 506
    ImportFailed = 507
    LogFileFailed = 508
    FilterInvoicesFailed = 509
    RebookingOK = 510
    AssignCreditorsFailed = 511
    DeleteInvoices = 512
    InvalidPassword = 513
    InvoiceDeleted = 514
    DeleteInvoicesFailed = 515
    CompleteInvoiceQuestion = 516
    InvoicesCompleted = 517
    InvoicesNotCompleted = 518
    GridEventValidatingCellFailed = 519
End Enum

''' <summary>Messages of the program start (Converter.Init).</summary>
Friend Enum MessageIds As Integer
    ConverterInitDataBaseNotLocked = 1
    ConverterInitDataBaseNotUnlocked = 2
    ConverterInitDataBaseErrorWhileUpdating = 3
    ConverterInitDataBaseCreateFailed = 4
    ConverterInitFailed = 10
End Enum

''' <summary>Messages of the data base update (EM3Updater).</summary>
Friend Enum MessageCodes As Integer
    EM3Updater_0005 = 3005
    EM3Updater_0190 = 3190
    EM3Updater_0191 = 3191
End Enum

''' <summary>Messages of the voucher viewer (frmVoucher).</summary>
Friend Enum MessageStrings As Integer
    Message0181 = 181
    Message0182 = 182
End Enum

''' <summary>Texts of the import settings (frmMandateImports).</summary>
Friend NotInheritable Class Texts
    Friend Enum Texts_QS As Integer
        TEXT10143 = 10143
        TEXT10144 = 10144
        TEXT10145 = 10145
    End Enum
End Class

''' <summary>Messages of the invoice information dialog (dlgInvoiceInformation).</summary>
Friend NotInheritable Class MessageDlg
    Friend Enum ErrorIdentifier As Integer
        FormValidationError = 600
        SaveInvoiceValidationError = 601
        SaveInvoiceError = 602
        PLSInvoiceInvalidUserInput = 603
    End Enum
End Class

''' <summary>Messages of the input checks.</summary>
Friend NotInheritable Class Localize
    Friend Enum MessageID As Integer
        InputNotValid = 610
    End Enum
End Class

Partial Friend Class Converter
    ''' <summary>Message ids of the booking rule checks.</summary>
    Friend Enum MessageNumber As Integer
        msg59 = 59
        msg110 = 110
        msg111 = 111
        msg112 = 112
        msg120 = 120
        msg121 = 121
        msg129 = 129
        msg131 = 131
        msg132 = 132
        msg289 = 289
    End Enum
End Class

''' <summary>Message ids of the input checks of the import settings.</summary>
Friend Enum ValidateLevel As Integer
    InputValidOnly = 611
End Enum

''' <summary>Levels of the logical error entries (as ILog.ErrorLogTypes).</summary>
Friend NotInheritable Class Enums
    Friend Enum ErrorLogMsgLevel As Integer
        Information = ILog.ErrorLogTypes.Information
        Warning = ILog.ErrorLogTypes.Warning
        [Error] = ILog.ErrorLogTypes.Failure
    End Enum
End Class
