''' <summary>
''' Modes for providing generated export files, stored as values 0 to 2.
''' </summary>
Enum DatevFormatExportModeTypes
    Bereitstellung_der_Dateien_für_Import_nach_Datev = 0
    Erzeugte_Dateien_automatisch_nach_Datev_einlesen = 1
    Bereitstellung_der_Dateien_für_Versand_als_Zip_Datei = 2
End Enum
