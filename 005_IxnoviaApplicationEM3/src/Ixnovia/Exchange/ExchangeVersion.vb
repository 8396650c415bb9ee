Namespace Global.Ixnovia.Exchange

    ''' <summary>
    ''' The Exchange server versions an Exchange import can be set to; the setting keeps the
    ''' number (tabExchangeImportSettings.ExchangeServerVersion).
    ''' </summary>
    Public Enum ExchangeVersion
        Exchange2013 = 0
        Exchange2013_SP1 = 1
    End Enum

End Namespace
