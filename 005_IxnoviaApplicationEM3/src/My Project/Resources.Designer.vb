'------------------------------------------------------------------------------
' The resources part of My Project: the program's texts and its images.
' The art of the images is missing: _32x32, _16x16 and Leer_32 are blank placeholders.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>Texts and images of the program (My.Resources).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private ReadOnly s_images As New Global.System.Collections.Generic.Dictionary(Of String, Global.System.Drawing.Bitmap)

        Private Function BlankImage(name As String, size As Integer) As Global.System.Drawing.Bitmap
            Dim image As Global.System.Drawing.Bitmap = Nothing
            If Not s_images.TryGetValue(name, image) Then
                image = New Global.System.Drawing.Bitmap(size, size)
                image.MakeTransparent()
                s_images(name) = image
            End If
            Return image
        End Function

        Friend ReadOnly Property _32x32() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage("_32x32", 32)
            End Get
        End Property

        Friend ReadOnly Property _16x16() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage("_16x16", 16)
            End Get
        End Property

        Friend ReadOnly Property Leer_32() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage("Leer_32", 32)
            End Get
        End Property

        Friend ReadOnly Property CreditorNotFoundMessage As String = "Der Rechnung mit der ID {0} ist kein Kreditor zugeordnet."
        Friend ReadOnly Property DifferentCurrenciesMessage As String = "Die Buchungssätze der Rechnung mit der ID {0} haben unterschiedliche Währungen."
        Friend ReadOnly Property FileIsUsedMultipleTimesMessage As String = "Die Datei {0} wird im Belegpaket mehrfach verwendet."
        Friend ReadOnly Property FileNotAddedMessage As String = "Die Datei wurde dem Belegpaket nicht hinzugefügt."
        Friend ReadOnly Property FileNotFoundMessage As String = "Die Datei {0} wurde nicht gefunden."
        Friend ReadOnly Property IDNotFoundMessage As String = "Zur Rechnungsformat-ID {0} gibt es nicht genau ein gültiges Rechnungsformat."
        Friend ReadOnly Property InvoiceRowNotFoundMessage As String = "Zur Rechnungsformat-ID {0} gibt es nicht genau ein gültiges Rechnungsformat."
        Friend ReadOnly Property Msg379ErrorInFtpImport As String = "Fehler beim FTP-Import vom Server {0}."
        Friend ReadOnly Property Msg45ErrorWritingLogFile As String = "Der Eintrag konnte nicht in das Protokoll geschrieben werden."
        Friend ReadOnly Property NoBookingsMergedMessage As String = "Es wurden keine Buchungen zusammengefasst."
        Friend ReadOnly Property NoExport5FoundMessage As String = "Zur ID {0} gibt es keinen gültigen Export für DATEV-Belegpakete 5.0."
        Friend ReadOnly Property NoInvoicePartyAddressMessage As String = "Die Rechnung mit der ID {0} hat keine Rechnungsadresse."
        Friend ReadOnly Property NoLineTypeMessage As String = "Für die Tabelle {0} ist keine Positionsbezeichnung festgelegt."
        Friend ReadOnly Property NoRowTypeMessage As String = "Für diese Tabelle ist keine Menge festgelegt: "
        Friend ReadOnly Property NoSupplierPartyAdressMessage As String = "Die Rechnung mit der ID {0} hat keine Lieferantenadresse."
        Friend ReadOnly Property NoTaxGroupMessage As String = "Die Rechnung mit der ID {0} hat keine Buchungssätze, die sich nach Steuersätzen gruppieren lassen."
        Friend ReadOnly Property OnlyOneAccountAllowedInDocumentPackageMessage As String = "Die Buchungssätze der Rechnung mit der ID {0} haben verschiedene Konten. Im Belegpaket ist nur ein Konto je Rechnung erlaubt."
        Friend ReadOnly Property OnlyUnknownInvoicesMessage As String = "Nur unbekannte Rechnungen können hier bearbeitet werden. Bekannte Rechnungen werden über die automatische Verarbeitung verbucht."
        Friend ReadOnly Property TotalGrossSumMessage As String = "Die Summe der Rechnungen ({0} EUR) stimmt nicht mit der Summe der exportierten Buchungen ({1} EUR) überein."
        Friend ReadOnly Property UnknownFieldInValidationMessage As String = "Unbekanntes Feld {0} in der Prüfung."
    End Module
End Namespace
