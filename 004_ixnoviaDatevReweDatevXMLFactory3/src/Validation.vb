
''' <summary>
''' Checks the values that several classes of the invoice and the cash ledger share, following the
''' types of the DATEV XML formats. Each check throws DatevXMLValidationFailedException on a value the
''' format does not take.
''' </summary>
Friend Module Validation

    ''' <summary>
    ''' An amount has at most 10 places before and 2 after the decimal point. It may be 0 or negative
    ''' (credit notes).
    ''' </summary>
    Friend Sub ValidateAmount(ByVal Amount As Decimal)
        If Math.Abs(Amount) >= 10000000000D OrElse Decimal.Round(Amount, 2) <> Amount Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Betrag darf höchstens 10 Stellen vor und 2 Stellen hinter dem Komma haben.")
        End If
    End Sub

    ''' <summary>
    ''' The country is the two-letter ISO 3166 code in capitals, for example DE.
    ''' </summary>
    Friend Sub ValidateCountry(ByVal Country As String)
        If Country Is Nothing OrElse Not Regex.IsMatch(Country, "^[A-Z]{2}$") Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Das Land muss als zweistelliges Länderkennzeichen in Großbuchstaben angegeben werden (z. B. DE).")
        End If
    End Sub

    ''' <summary>
    ''' The currency is the three-letter ISO 4217 code in capitals, for example EUR.
    ''' </summary>
    Friend Sub ValidateCurrency(ByVal Currency As String)
        If Currency Is Nothing OrElse Not Regex.IsMatch(Currency, "^[A-Z]{3}$") Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Währung muss als dreistelliger Währungscode in Großbuchstaben angegeben werden (z. B. EUR).")
        End If
    End Sub

    ''' <summary>
    ''' A date must be given; Nothing (01.01.0001) and dates before 1900 are refused.
    ''' </summary>
    Friend Sub ValidateDate(ByVal TheDate As Date)
        If TheDate.Year < 1900 Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Das Datum muss angegeben werden und darf nicht vor dem 01.01.1900 liegen.")
        End If
    End Sub

    ''' <summary>
    ''' An invoice or reference number has 1 to 36 characters out of 0-9, a-z, A-Z and $ % &amp; * + - /,
    ''' the characters DATEV takes for a voucher number.
    ''' </summary>
    Friend Sub ValidateInvoiceID(ByVal InvoiceID As String)
        If InvoiceID Is Nothing OrElse Not Regex.IsMatch(InvoiceID, "^[0-9a-zA-Z$%&*+\-/]{1,36}$") Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Rechnungsnummer muss angegeben werden und darf max. 36 Zeichen aus 0-9, a-z, A-Z, $, %, &, *, +, -, / haben.")
        End If
    End Sub

    ''' <summary>
    ''' A percentage (tax rate of a line, bonus, discount, rebate) lies between 0 and 100 and has at
    ''' most 2 places after the decimal point.
    ''' </summary>
    Friend Sub ValidatePercentage(ByVal Percentage As Decimal)
        If Percentage < 0D OrElse Percentage > 100D OrElse Decimal.Round(Percentage, 2) <> Percentage Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Prozentsatz muss zwischen 0 und 100 liegen und darf höchstens 2 Stellen hinter dem Komma haben.")
        End If
    End Sub

    ''' <summary>
    ''' The tax rate of a cash book entry lies between 0 and 99.99 with at most 2 places after the
    ''' decimal point.
    ''' </summary>
    Friend Sub ValidateTax(ByVal Tax As Decimal)
        If Tax < 0D OrElse Tax >= 100D OrElse Decimal.Round(Tax, 2) <> Tax Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Steuersatz muss zwischen 0 und 99,99 liegen und darf höchstens 2 Stellen hinter dem Komma haben.")
        End If
    End Sub

End Module
