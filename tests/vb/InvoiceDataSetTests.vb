''' <summary>002 EM3.V2.Base: an invoice saved with InvoiceDatasetConverter.SaveNewInvoice (as the v2 parsers do), kept
''' as the program keeps the InvoiceDataSet (xmlDBManager: WriteXml/ReadXml without schema), and the relations the
''' program relies on when it deletes an invoice.</summary>
Public Class InvoiceDataSetTests

    Private Shared Function NewInvoice(no As String) As Global.EM3.V2.Base.Invoice
        Dim inv As New Global.EM3.V2.Base.Invoice With {
            .No = no, .Date = New Date(2024, 3, 15), .StoreNo = "4711", .InvoiceTypeId = 106, .Currency = "EUR",
            .VoucherType = Global.EM3.V2.Base.VoucherTypeEnum.Gutschrift, .TotalAmount = 124.95D,
            .VoucherImageFilename = no & ".pdf",
            .PerformancePeriod = "01.03.2024 - 14.03.2024", .PerformancePeriodFrom = New Date(2024, 3, 1), .PerformancePeriodTo = New Date(2024, 3, 14),
            .SenderAddress = New Global.EM3.V2.Base.Address With {.Name = "Frischdienst GmbH", .Address = "Hafenstr. 3", .PostalCode = "20457", .City = "Hamburg", .VatId = "DE111111111", .IBAN = "DE02100100100006820101"},
            .DeliveryAddress = New Global.EM3.V2.Base.Address With {.Name = "Restaurant 4711", .Street = "Marktplatz 1", .PostalCode = "54290", .City = "Trier"},
            .InvoiceAddress = New Global.EM3.V2.Base.Address With {.Name = "Gastro GmbH", .Street = "Ring 2", .PostalCode = "54292", .City = "Trier"},
            .Items = New List(Of Global.EM3.V2.Base.InvoiceItem) From {
                New Global.EM3.V2.Base.InvoiceItem With {.PositionNo = 1, .ArticleDescription = "Tomaten", .Quantity = 10, .PriceUnit = "KG", .UnitPriceNet = 5D, .TaxRate = 7D, .TotalPriceNet = 50D, .TotalPriceGross = 53.5D, .SenderArticleNumber = "T-100", .ManufacturerArticleNumber = "4000001"},
                New Global.EM3.V2.Base.InvoiceItem With {.PositionNo = 2, .ArticleDescription = "Reiniger", .Quantity = 2, .UnitPriceNet = 25D, .TaxRate = 19D, .TotalPriceNet = 50D, .TotalPriceGross = 59.5D, .ReceiverArticleNumber = "R-7"}},
            .SumAmounts = New List(Of Global.EM3.V2.Base.SumAmount) From {
                New Global.EM3.V2.Base.SumAmount With {.Level = Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.Document, .ItemType = Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.PositionRelevantItems, .VatType = Global.EM3.V2.Base.EM3Invoice.SumAmountVATTypes.Normal, .TaxRate = 7D, .Net = 50D, .VAT = 3.5D, .Gross = 53.5D},
                New Global.EM3.V2.Base.SumAmount With {.Level = Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.Document, .ItemType = Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.PositionRelevantItems, .VatType = Global.EM3.V2.Base.EM3Invoice.SumAmountVATTypes.Normal, .TaxRate = 19D, .Net = 50D, .VAT = 9.5D, .Gross = 59.5D},
                New Global.EM3.V2.Base.SumAmount With {.Level = Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.Document, .ItemType = Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.DocumentAmountChangingItems, .VatType = Global.EM3.V2.Base.EM3Invoice.SumAmountVATTypes.AmountInternal, .TaxRate = -1D, .Net = 105D, .VAT = 19.95D, .Gross = 124.95D}},
            .AmountChangingItems = New List(Of Global.EM3.V2.Base.AmountChangingItem) From {
                New Global.EM3.V2.Base.AmountChangingItem With {.Name = "Fracht", .Gross = 11.95D, .TaxRate = 19D, .VatType = Global.EM3.V2.Base.EM3Invoice.SumAmountVATTypes.Normal, .ItemType = Global.EM3.V2.Base.EM3Invoice.InvoiceAmountChangingItemTypes.OtherIncreasingItem}}
        }
        Return inv
    End Function

    ''' <summary>Writes the dataset as xmlDBManager does and reads it into a new one.</summary>
    Private Shared Function SaveAndLoad(ds As Global.EM3.V2.Base.InvoiceDataSet) As Global.EM3.V2.Base.InvoiceDataSet
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "em3-" & Guid.NewGuid().ToString("N") & "-InvoiceDataSet.XML")
        Try
            ds.WriteXml(file, Data.XmlWriteMode.IgnoreSchema)
            Dim loaded As New Global.EM3.V2.Base.InvoiceDataSet
            loaded.ReadXml(file, Data.XmlReadMode.IgnoreSchema)
            Return loaded
        Finally
            IO.File.Delete(file)
        End Try
    End Function

    <Xunit.Fact>
    Public Sub SavedInvoiceReadsBackFromTheXmlFile()
        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim id = Global.EM3.V2.Base.InvoiceDatasetConverter.SaveNewInvoice(ds, NewInvoice("G-2024-17"), "scan-17.pdf")

        Dim loaded = SaveAndLoad(ds)
        Dim inv = Global.EM3.V2.Base.InvoiceDatasetConverter.ReadInvoice(loaded, id)

        Xunit.Assert.Equal("G-2024-17", inv.No)
        Xunit.Assert.Equal(New Date(2024, 3, 15), inv.Date)
        Xunit.Assert.Equal("4711", inv.StoreNo)
        Xunit.Assert.Equal(124.95D, inv.TotalAmount)
        Xunit.Assert.Equal("EUR", inv.Currency)
        Xunit.Assert.Equal(Global.EM3.V2.Base.VoucherTypeEnum.Gutschrift, inv.VoucherType)
        Xunit.Assert.Equal(-1, inv.CreditorId)
        ' Street and Address are one value: the parsers set Address, the converter stores Street.
        Xunit.Assert.Equal("Hafenstr. 3", inv.SenderAddress.Street)
        Xunit.Assert.Equal("DE111111111", inv.SenderAddress.VatId)
        Xunit.Assert.Equal("DE02100100100006820101", inv.SenderAddress.IBAN)
        Xunit.Assert.Equal("Trier", inv.DeliveryAddress.City)
        Xunit.Assert.Equal("Ring 2", inv.InvoiceAddress.Address)
        Xunit.Assert.Equal(New String() {"Tomaten", "Reiniger"}, inv.Items.Select(Function(i) i.ArticleDescription).ToArray())
        Xunit.Assert.Equal("T-100", inv.Items(0).SenderArticleNumber)
        Xunit.Assert.Equal("4000001", inv.Items(0).ManufacturerArticleNumber)
        Xunit.Assert.Equal("R-7", inv.Items(1).ReceiverArticleNumber)
        Xunit.Assert.Equal(59.5D, inv.Items(1).TotalPriceGross)
        ' The booking takes the one document total with the amount changing items.
        Dim total = inv.SumAmounts.Single(Function(s) s.Level = Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.Document AndAlso
                                                     s.ItemType = Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.DocumentAmountChangingItems AndAlso
                                                     s.VatType = Global.EM3.V2.Base.EM3Invoice.SumAmountVATTypes.AmountInternal)
        Xunit.Assert.Equal(124.95D, total.Gross)
        Xunit.Assert.Equal(New Decimal() {7D, 19D}, inv.SumAmounts.Where(Function(s) s.VatType <> Global.EM3.V2.Base.EM3Invoice.SumAmountVATTypes.AmountInternal).Select(Function(s) s.TaxRate).ToArray())
        Xunit.Assert.Equal(11.95D, inv.AmountChangingItems.Single().Gross)
        Xunit.Assert.Equal("Fracht", inv.AmountChangingItems.Single().Name)
        Xunit.Assert.Equal(New Date(2024, 3, 14), inv.PerformancePeriodTo)

        Dim zusa = loaded.tabZUSA.FindByInvoiceID(id)
        Xunit.Assert.Equal("Der Beleg wurde importiert.", zusa.StatusInfo)
        ' The grid shows the status through StatusImage.
        Xunit.Assert.Equal(zusa.Status, CInt(zusa("StatusImage")))
        ' Voucher file 0 is the imported file, 1 the voucher image that is shown and exported.
        Dim files = loaded.tabVoucherFiles.Where(Function(v) v.InvoiceID = id).ToDictionary(Function(v) v.VoucherFileType, Function(v) v.VoucherFileName)
        Xunit.Assert.Equal("scan-17.pdf", files(Global.EM3.V2.Base.EM3Invoice.VoucherFileTypes.OriginalFile))
        Xunit.Assert.Equal("G-2024-17.pdf", files(Global.EM3.V2.Base.EM3Invoice.VoucherFileTypes.VoucherImage))
    End Sub

    <Xunit.Fact>
    Public Sub InvoicesImportedAfterLoadingGetNewIds()
        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim first = Global.EM3.V2.Base.InvoiceDatasetConverter.SaveNewInvoice(ds, NewInvoice("A-1"), "a1.pdf")
        Dim second = Global.EM3.V2.Base.InvoiceDatasetConverter.SaveNewInvoice(ds, NewInvoice("A-2"), "a2.pdf")

        ' The next start of the program loads the file and imports more invoices into it.
        Dim loaded = SaveAndLoad(ds)
        Dim third = Global.EM3.V2.Base.InvoiceDatasetConverter.SaveNewInvoice(loaded, NewInvoice("A-3"), "a3.pdf")

        Xunit.Assert.DoesNotContain(third, {first, second})
        Xunit.Assert.Equal("A-3", Global.EM3.V2.Base.InvoiceDatasetConverter.ReadInvoice(loaded, third).No)
        Xunit.Assert.Equal(2, Global.EM3.V2.Base.InvoiceDatasetConverter.ReadInvoice(loaded, third).Items.Count)
        Xunit.Assert.Equal(6, loaded.tabInvoiceItems.Count)
    End Sub

    <Xunit.Fact>
    Public Sub DeletingTheInvoiceRowDeletesAllRowsOfTheInvoice()
        Dim ds As New Global.EM3.V2.Base.InvoiceDataSet
        Dim keep = Global.EM3.V2.Base.InvoiceDatasetConverter.SaveNewInvoice(ds, NewInvoice("K-1"), "k1.pdf")
        Dim gone = Global.EM3.V2.Base.InvoiceDatasetConverter.SaveNewInvoice(ds, NewInvoice("D-1"), "d1.pdf")
        ds.tabLogicalZUSAErrors.AddtabLogicalZUSAErrorsRow(ds.tabZUSA.FindByInvoiceID(gone), "CreditorID", "Kein Kreditor", 0)

        ' MandateZusa.DeleteInvoice deletes only the tabZUSA row and accepts the changes.
        ds.tabZUSA.FindByInvoiceID(gone).Delete()
        ds.AcceptChanges()

        For Each table As Data.DataTable In ds.Tables
            If table.Columns.Contains("InvoiceID") Then
                Xunit.Assert.DoesNotContain(gone, table.Rows.Cast(Of Data.DataRow).Select(Function(r) CInt(r("InvoiceID"))))
            End If
        Next
        Xunit.Assert.Equal(3, ds.tabArticleNumbers.Count)
        Xunit.Assert.Equal("K-1", Global.EM3.V2.Base.InvoiceDatasetConverter.ReadInvoice(ds, keep).No)
        Xunit.Assert.Equal(2, Global.EM3.V2.Base.InvoiceDatasetConverter.ReadInvoice(ds, keep).Items.Count)
    End Sub

End Class
