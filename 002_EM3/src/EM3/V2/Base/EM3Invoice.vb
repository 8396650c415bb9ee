Namespace EM3.V2.Base
''' <summary>
''' Holds the enums that SumAmount uses together with the status and message constants.
''' </summary>
Public Class EM3Invoice

    'Invoice
    Public Enum InvoiceStatus
        ''' <summary>
        ''' Unknown is 0, the value of a status that was never set.
        ''' </summary>
        Unknown = 0
        Working = 1
        Complete = 2
        HasError = 3
    End Enum

    Public Enum InvoiceAmountChangingItemTypes
        None = 0
        Bonus = 1
        Discount = 2
        Rebate = 3
        OtherIncreasingItem = 4
        OtherDecreasingItem = 5
    End Enum

    Public Enum SumAmountChangingItemTypes
        None = 0
        WithOutChangingPositionAmount = 1
        WithChangingPositionAmount = 2
    End Enum

    ''' <summary>
    ''' UnKnown (0) is the unset value, and it is separate from None (7).
    ''' </summary>
    Public Enum SumAmountVATTypes
        UnKnown = 0
        VeryReduced = 1
        Reduced1 = 2
        Reduced2 = 3
        Normal = 4
        Intermediate = 5
        All = 6
        None = 7
    End Enum

    Public Enum SumAmountLevels
        None = -1
        Belegsumme = 0
        Gruppensumme = 1

    End Enum

    'VoucherFile
    Public Enum VoucherFileTypes
        None = -1
        OriginalFile = 0
        VoucherImage = 1
        InvoiceDataFile = 2
        OtherVoucherFile = 3
        InvoiceDataSet = 4
        LogFile = 5
        ExportFile = 6
    End Enum

    ''' <summary>
    ''' Public Const values are copied into calling assemblies at compile time, so rebuild every
    ''' project that uses one after changing it.
    ''' </summary>
    Public Const INVOICETYPEUNKNOWN As Integer = 0      'Rechnungsart: noch unklar
    ''' <summary>
    ''' The two unknown markers differ, 0 here and -1 there, so compare against these constants and
    ''' not against a literal.
    ''' </summary>
    Public Const CREDITORIDUNKNOWN As Integer = -1      'Kreditor: noch kein Kreditor zugeordnet

    Public Const UNKNOWNINVOICE As String = "Das Rechnungsformat konnte nicht erkannt werden."

    'Anmerkungen und Fehlermeldungen, die im Grid angezeigt werden
    Public Const IMPORTED As String = "wurde importiert."            'Rechnungs-Datei wurde importiert.
    Public Const NOTMATCHEDCREDITOR As String = "wurde noch keinem Kreditor zugeordnet."
    Public Const MATCHEDCREDITOR As String = "wurde einem Kreditor zugeordnet."        'Kreditor wurde zugeordnet.
    Public Const NOTBOOKED As String = "wurde noch nicht verbucht."
    Public Const BOOKEDCORRECT As String = "wurde korrekt verbucht."
    Public Const BOOKEDWITHERROR As String = "wurde verbucht, ist aber fehlerhaft."    'Buchungssätze korrekt, aber VAT-Summe weicht ab. 
    Public Const NOTEXPORTED As String = "wurde noch nicht exportiert."
    Public Const EXPORTED As String = "wurde exportiert."
    Public Const NOTINFIBU As String = "wurde noch nicht in die FIBU eingespielt."
    Public Const COMPLETE As String = "wurde in die FIBU eingespielt."    'Status wird beim Einspielen gesetzt
    Public Const DUPLICATE As String = "DUPLIKAT: Der Beleg befindet sich mehrfach in der EM3."


End Class
End Namespace
