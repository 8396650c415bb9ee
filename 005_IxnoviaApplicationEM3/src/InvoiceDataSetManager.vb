' Fills a new InvoiceDataSet with its starting rows and answers whether a stored database needs
' updating. CreateDataBase writes one version row and four configuration entries with empty
' values, and accepts them as the baseline.
Imports EM3.V2.Base

Friend Class InvoiceDataSetManager

#Region "Create & Update"

    Friend Shared Sub CreateDataBase(dataSetToFill As DataSet)

        ' DirectCast throws InvalidCastException if the caller passes any DataSet that is not an
        ' InvoiceDataSet.
        Dim dataSet As InvoiceDataSet = DirectCast(dataSetToFill, InvoiceDataSet)

        With dataSet.tabDataBaseVersion
            ' Clearing first means repeated calls leave exactly one version row instead of piling
            ' up duplicates.
            .Clear()
            .AddtabDataBaseVersionRow("26.6.1")
            ' AcceptChanges marks the new rows as unchanged, so a later GetChanges does not report
            ' them as pending additions.
            .AcceptChanges()
        End With

        With dataSet.tabConfiguration
            .Clear()
            .AddtabConfigurationRow("AmazonAdvertising.InvoiceAddress.Name", "")
            .AddtabConfigurationRow("AmazonAdvertising.InvoiceAddress.Address", "")
            .AddtabConfigurationRow("AmazonAdvertising.InvoiceAddress.City", "")
            .AddtabConfigurationRow("AmazonAdvertising.InvoiceAddress.PostalCode", "")
            .AcceptChanges()
        End With

    End Sub

    Friend Shared Function UpdateDataBase(datasetFileName As String, currentDataBaseVersion As String, requiredDataBaseVersion As String) As Boolean

        Return True

    End Function

#End Region

End Class
