' Reads one supplier's mobile-phone invoices and credit notes from a parsed PDF into an Invoice
' object. IsInvoice recognises the layout by a fixed sender text at the top of the first page.
' ConvertParsedPdf then fills the header, the sender and billing addresses, the line items and the
' tax sums, in that order. ConvertHeader sets the shared _amountFactor from the voucher type, and
' the item and sum parsers multiply amounts by it, so the header must be read before either table.
' Fixed page regions and column bounds locate the values, and the lookups of invoice number, store
' number, total and both tables turn failures into ReadInvoiceFailedException.
Imports ixnovia.Formats.PDF.Reader
Imports ixnovia.Formats.PDF.Reader.PDFTable
Imports EM3.V2.Base

''' <summary>
''' Lesen von Vodafone Shop Handy-Rechnungen
''' </summary>
Public Class VodafoneShop
    Inherits PdfParser2

    ''' <summary>
    ''' Sign applied to item and sum amounts: 1 for invoices, -1 for credit notes. ConvertHeader
    ''' sets it and ParseItemsTable and ParseSumsTable read it. Because it lives on the instance, a
    ''' second conversion with the same parser keeps the previous document's value until
    ''' ConvertHeader runs again.
    ''' </summary>
    Private _amountFactor As Integer = 1

    Private _InvoiceTypeName as String = "VodafoneShop"
    Private _InvoiceTypeId as Integer = 108

    Public Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Public Overrides ReadOnly Property InvoiceTypeId As Integer
        Get 
            Return _InvoiceTypeId
        End Get
    End Property

    ''' <summary>
    ''' The invoice fields this format declares to its base class; line items and sums are filled
    ''' separately by the table parsers.
    ''' </summary>
    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType) From
            {
    EM3MappingType.Invoice_Date,
    EM3MappingType.Invoice_VoucherTypeId,
    EM3MappingType.Invoice_No,
    EM3MappingType.Invoice_StoreNo,
    EM3MappingType.Invoice_CustomerNo,
    EM3MappingType.Invoice_ExternalInvoiceNo,
    EM3MappingType.Invoice_PerformancePeriod,
    EM3MappingType.Invoice_PerformancePeriodFrom,
    EM3MappingType.Invoice_PerformancePeriodTo,
    EM3MappingType.Invoice_DueDate,
    EM3MappingType.Invoice_CashAllowPercent,
    EM3MappingType.Invoice_CurrencyCode,
    EM3MappingType.Invoice_TotalAmount,
    EM3MappingType.Invoice_SenderVatId,
    EM3MappingType.Invoice_SenderPhoneNo,
    EM3MappingType.Invoice_SenderEmail,
    EM3MappingType.Invoice_RecipientVatId,
    EM3MappingType.Invoice_RecipientPhoneNo,
    EM3MappingType.Invoice_RecipientEmail
  }
        End Get
    End Property


    ''' <summary>
    ''' Accepts the document when the first or the second line of page one starts with the fixed
    ''' sender text. Or evaluates both sides, so a first page with fewer than two lines throws on
    ''' Lines(1) and returns False even if line one matched. An empty document returns False the
    ''' same way.
    ''' </summary>
    Public Overrides Function IsInvoice(parsedPDF As PDF) As Boolean
        Try
            Return parsedPDF.Pages(0).Lines(0).AllItemsTextToString().StartsWith(
              "VodafoneGmbH,40875Ratingen") Or parsedPDF.Pages(0).Lines(1).AllItemsTextToString().
              StartsWith("VodafoneGmbH,40875Ratingen")
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The call order matters: ConvertHeader sets _amountFactor before ConvertItemsTable and
    ''' ConvertSums scale their amounts with it. The configuration argument is not read here.
    ''' </summary>
    Protected Overrides Function ConvertParsedPdf(parsedPDF As PDF,
    configuration As Dictionary(Of String, String)) As Invoice
        Dim invoice = New Invoice()

        'Kopfdaten
        ConvertHeader(invoice, parsedPDF)
        ConvertSenderAddress(invoice, parsedPDF)
        ConvertBillingAddress(invoice, parsedPDF)
        'Rechnungspositionen
        ConvertItemsTable(invoice, parsedPDF)
        ConvertSums(invoice, parsedPDF)

        Return invoice
    End Function

    ''' <summary>
    ''' Reads number, store number, date, voucher type, performance period, currency and total from
    ''' page one, and fixes the amount sign for the later table parsers.
    ''' </summary>
    Private Sub ConvertHeader(invoice As Invoice, parsedPDF As PDF)
        Dim pdfLineItemList As List(Of PDFLineItem)
        Dim pdfLineList As List(Of PDFLine)
        invoice.InvoiceTypeId = InvoiceTypeId

        'Rechnungsnummer
        Try
            'Rechnungsnummer
            pdfLineItemList = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Rechnungs-Nr.:")
            ' First() throws on an empty result, so a label with nothing to its right ends in the
            ' same ReadInvoiceFailedException as a missing label.
            invoice.No = pdfLineItemList.First().Text
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(
    My.Resources.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        Try
            ' The value to the right of the "Debitoren-Nr.:" label becomes the store number; a
            ' failure here is reported with the invoice-number message.
            pdfLineItemList = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Debitoren-Nr.:")
            invoice.StoreNo = pdfLineItemList.First().Text
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(
    My.Resources.Resources.General_InvoiceNoNotFoundMessage)
        End Try

        ' The date is the first item of the first line found in this fixed region of page one.
        ' DateTime.Parse uses the current culture, and an empty region or unparsable text throws
        ' without being wrapped.
        pdfLineList = parsedPDF.Pages(0).
GetLines(250, 300, 400, 500)

        invoice.Date = DateTime.Parse(pdfLineList(0).Items(0).Text)

        'Rechnungsart
        pdfLineList = parsedPDF.Pages(0).
            GetLines(310, 340, 60, 400)

        ' Maps the first word found in the voucher-type region to the voucher type and sign.
        ' "Rechnung" and "Abrechnung/Gutschrift" give an invoice with factor 1, "Gutschrift" gives
        ' a credit note with factor -1, and any other text stops the conversion.
        Select Case pdfLineList(0).Items(0).Text
            Case "Rechnung",
            "Abrechnung/Gutschrift"

                invoice.VoucherType = VoucherTypeEnum.Invoice
                _amountFactor = 1
            Case "Gutschrift"
                invoice.VoucherType = VoucherTypeEnum.CreditNote
                _amountFactor = -1
            Case Else
                Throw New ReadInvoiceFailedException(
       My.Resources.Resources.General_InvoiceTypeUnknownMessage)
        End Select

        ' The document carries no separate service period here, so both ends equal the invoice
        ' date, and the text form repeats the same short date twice around " - ".
        invoice.PerformancePeriodFrom = invoice.Date
        invoice.PerformancePeriodTo = invoice.Date
        invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") &
      " - " &
      invoice.PerformancePeriodTo.ToString("d")
        invoice.Currency = "EUR"
        ' The total is looked up under "Zahlbetrag" first. Only a PDFWordNotFoundException,
        ' meaning the label is absent, leads to the "Gutschriftsbetrag" fallback. Any other
        ' failure reaches the second Catch and is reported directly.
        Try
            pdfLineItemList = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Zahlbetrag")
            invoice.TotalAmount = pdfLineItemList.First().Text
        Catch ex As PDFWordNotFoundException
            Try
                pdfLineItemList = parsedPDF.Pages(0).GetNextPDFLineItemsRight("Gutschriftsbetrag")
                ' A credit amount is negated, so the total of a credit note is stored as a
                ' negative number, matching the -1 factor used on its items and sums.
                invoice.TotalAmount = pdfLineItemList.First().Text * (-1)
            Catch fallbackException As Exception
                Throw New ReadInvoiceFailedException(
           My.Resources.Resources.General_GrossAmountNotFoundMessage)
            End Try
        Catch exep As Exception
            Throw New ReadInvoiceFailedException(
 My.Resources.Resources.General_GrossAmountNotFoundMessage)
        End Try
    End Sub


    ''' <summary>
    ''' Sender name, city and postal code are fixed. Only the VAT id is read, from the
    ''' second-to-last line of page one: the segment after "Ust-IdNr.:" up to the next comma, with
    ''' spaces removed.
    ''' </summary>
    Private Sub ConvertSenderAddress(invoice As Invoice, parsedPDF As PDF)
        Dim senderVatId As String
        senderVatId = parsedPDF.Pages(0).Lines.item(parsedPDF.Pages(0).Lines.Count - 2).ToString().After("Ust-IdNr.:").Before(",").Replace(" ", "")
        invoice.SenderAddress = New Address() With {
           .Address = "",
           .AddressTypeId = Base.AddressTypeEnum.SupplierAddress,
           .City = "Ratingen",
           .Name = "Vodafone GmbH",
           .PostalCode = "40875",
           .VatId = senderVatId,
           .IBAN = ""
     }
    End Sub

    Private Sub ConvertBillingAddress(invoice As Invoice, parsedPDF As PDF)
        Dim lines As List(Of PDFLine)
        ' The recipient block is taken from a fixed region of page one and split by
        ' Parser2Helper.ParseAddress into its named parts. The billing address gets no VAT id or
        ' IBAN.
        lines = parsedPDF.Pages(0).GetLines(140, 250, 70, 350)

        Dim parsedAddress As (salutation As String,
        name As String,
        additionalName As String,
        street As String,
        city As String,
        postalCode As String) = Parser2Helper.ParseAddress(lines)
        invoice.InvoiceAddress = New Address() With {
           .Address = parsedAddress.street,
         .AddressTypeId = Base.AddressTypeEnum.InvoiceAddress,
         .City = parsedAddress.city,
         .Name = parsedAddress.name,
         .AdditionalName = parsedAddress.additionalName,
         .PostalCode = parsedAddress.postalCode,
         .VatId = "",
         .IBAN = ""
 }
    End Sub

    ''' <summary>
    ''' Two item-table layouts exist. The first description is tried, and when GetTable returns
    ''' Nothing the second one is used. Any exception, including one from ParseItemsTable, is
    ''' rethrown with the inner message and stack trace appended.
    ''' </summary>
    Private Sub ConvertItemsTable(ByVal invoice As Invoice, ByVal parsedPdf As PDF)
        Dim table As Table = Nothing
        Dim tableDescription As TableDescription = CreateTableDescription()

        Try
            table = parsedPdf.GetTable(tableDescription)

            If table Is Nothing Then
                tableDescription = CreateTableDescription2()
                table = parsedPdf.GetTable(tableDescription)
            End If

            ParseItemsTable(invoice, table)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(
      My.Resources.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' First layout: the header must match these eleven tokens exactly, including "Betrag netto".
    ''' The footer is recognised by containing the tax-sum header tokens, so the table ends where
    ''' the sum table begins.
    ''' </summary>
    Private Function CreateTableDescription() As TableDescription
        Dim tableHeaderBegin As New List(Of TableTerminationSequence) From {
    CreateTableTerminationSequence({
        "Pos.", "Artikel-Nr.", "Position", "Preis", "netto", "(EUR)",
        "Menge", "Betrag", "netto", "(EUR)", "USt"},
        TableSequenceLine.TableTerminationSequenceSearchMode.MatchExact, False)}
        Dim tableFooter As New List(Of TableTerminationSequence) From {
    CreateTableTerminationSequence({
        "Steuersatz", "Netto", "(EUR)", "Ust", "(EUR)"},
        TableSequenceLine.TableTerminationSequenceSearchMode.MatchContains, False)}
        Dim columns As New List(Of TableColumnDescription) From {
    New TableColumnDescription(
        name:="Pos",
        leftBound:=70,
        rightBound:=98,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="ArtikelNr",
        leftBound:=99,
        rightBound:=145,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Artikel",
        leftBound:=146,
        rightBound:=340,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Einzelpreis",
        leftBound:=341,
        rightBound:=405,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Anzahl",
        leftBound:=409,
        rightBound:=435,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Summe",
        leftBound:=437,
        rightBound:=505,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Steuer",
        leftBound:=510,
        rightBound:=540,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None)}
        Return New TableDescription(
   "Positionstabelle",
   tableHeaderBegin,
   tableFooter,
   columns) With {.PageUpperBoundAsTableStartAllowed = False,
       .PageLowerBoundAsTableEndAllowed = True}
    End Function
    ''' <summary>
    ''' Second layout: the header lacks "Betrag" and the first "netto" of the amount column, and
    ''' every column from ArtikelNr onward sits further right than in the first layout, e.g. Steuer
    ''' spans 520 to 560 instead of 510 to 540.
    ''' </summary>
    Private Function CreateTableDescription2() As TableDescription
        Dim tableHeaderBegin As New List(Of TableTerminationSequence) From {
    CreateTableTerminationSequence({
        "Pos.", "Artikel-Nr.", "Position", "Preis", "netto", "(EUR)",
        "Menge", "(EUR)", "USt"},
        TableSequenceLine.TableTerminationSequenceSearchMode.MatchExact, False)}
        Dim tableFooter As New List(Of TableTerminationSequence) From {
    CreateTableTerminationSequence({
        "Steuersatz", "Netto", "(EUR)", "Ust", "(EUR)"},
        TableSequenceLine.TableTerminationSequenceSearchMode.MatchContains, False)}
        Dim columns As New List(Of TableColumnDescription) From {
    New TableColumnDescription(
        name:="Pos",
        leftBound:=70,
        rightBound:=93,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="ArtikelNr",
        leftBound:=95,
        rightBound:=135,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Artikel",
        leftBound:=137,
        rightBound:=381,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Einzelpreis",
        leftBound:=383,
        rightBound:=425,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Anzahl",
        leftBound:=427,
        rightBound:=468,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Summe",
        leftBound:=470,
        rightBound:=518,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
    New TableColumnDescription(
        name:="Steuer",
        leftBound:=520,
        rightBound:=560,
        columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None)}
        Return New TableDescription(
   "Positionstabelle",
   tableHeaderBegin,
   tableFooter,
   columns) With {.PageUpperBoundAsTableStartAllowed = False,
       .PageLowerBoundAsTableEndAllowed = True}
    End Function

    ''' <summary>
    ''' Builds items row by row. A row with seven cells starts a full position, a row with four
    ''' cells starts a position of the second layout, and a row with only the Artikel cell continues
    ''' the description of the current item. Any other shape stops the conversion. An item is stored
    ''' only when the next item starts or after the loop.
    ''' </summary>
    Private Sub ParseItemsTable(invoice As Invoice, table As Table)


        invoice.Items = New List(Of InvoiceItem)
        ' Sentinel with PositionNo -1. It never passes the PositionNo > 0 check, so it is never
        ' stored, and continuation text before the first position is discarded with it.
        Dim item As New InvoiceItem With {
   .PositionNo = -1
}

        For Each row As TableRow In table.Rows
            If row.TableCells.Count = 7 Then

                'Handelt es sich um eine neue Rechnungsposition, muss die alte gespeichert(mapping) und eine neue erzeugt werden.
                If item.PositionNo > 0 Then
                    invoice.Items.Add(item)
                End If

                'Neue Rechnungsposition erzeugen
                item = New InvoiceItem
                item.PositionNo = CInt(row.TableCells.item("Pos").CellValue)
                item.SenderArticleNumber = row.TableCells.item("ArtikelNr").CellValue
                item.ArticleDescription = row.TableCells.item("Artikel").ToString()
                item.UnitPriceNet = CDec(row.TableCells.item("Einzelpreis").CellValue) * _amountFactor
                item.Quantity = CDec(row.TableCells.item("Anzahl").CellValue)
                ' Net amounts take the document sign; a credit note's 12.50 becomes -12.50, while
                ' quantity and tax rate stay unsigned.
                item.TotalPriceNet = CDec(row.TableCells.item("Summe").CellValue) * _amountFactor
                ' The tax cell holds a percentage such as "19%". The text before "%" gives 19.
                item.TaxRate = CDec(row.TableCells.item("Steuer").CellValue.Before("%"))
                ' Gross is net times (1 + rate/100), rounded to cents with halves away from zero.
                ' Net 12.50 at 19% gives 14.875, stored as 14.88; a credit of -12.50 gives -14.88.
                item.TotalPriceGross =
               Math.Round(item.TotalPriceNet * (1 + item.TaxRate / 100), 2, MidpointRounding.AwayFromZero)
            ElseIf row.TableCells.Count = 4 Then   'Dieser Block behandelt die zweite Variante
                'Handelt es sich um eine neue Rechnungsposition, muss die alte gespeichert(mapping) und eine neue erzeugt werden.
                If item.PositionNo > 0 Then
                    invoice.Items.Add(item)
                End If

                'Neue Rechnungsposition erzeugen
                Dim previousItem As InvoiceItem = item
                item = New InvoiceItem
                ' These rows carry no position number, so numbering continues from the previous
                ' item. After the sentinel, Max(-1, 0) + 1 gives 1, and after position 3 the next
                ' is 4.
                item.PositionNo = Math.Max(previousItem.PositionNo, 0) + 1
                item.SenderArticleNumber = ""
                item.ArticleDescription = row.TableCells.item("Artikel").ToString()
                item.UnitPriceNet = CDec(row.TableCells.item("Einzelpreis").CellValue) * _amountFactor
                ' These rows have no quantity cell, so the quantity is carried over from the
                ' preceding item.
                item.Quantity = previousItem.Quantity
                item.TotalPriceNet = CDec(row.TableCells.item("Summe").CellValue) * _amountFactor
                item.TaxRate = CDec(row.TableCells.item("Steuer").CellValue.Before("%"))
                item.TotalPriceGross =
               Math.Round(item.TotalPriceNet * (1 + item.TaxRate / 100), 2, MidpointRounding.AwayFromZero)
            ElseIf row.TableCells.Count = 1 AndAlso row.TableCells.item("Artikel") IsNot Nothing Then
                'Text aus der Zweiten Zeile
                If String.IsNullOrEmpty(item.AdditionalArticleDescription) Then
                    ' The first continuation line becomes the additional description, and later
                    ' ones are appended with a single space between them.
                    item.AdditionalArticleDescription = row.TableCells.item("Artikel").CellValue
                Else
                    item.AdditionalArticleDescription += " " & row.TableCells.item("Artikel").CellValue
                End If
            Else
                Throw New ReadInvoiceFailedException(My.Resources.Resources.General_LineTypeUnknownMessage & vbCrLf _
            & " " & row.ToString())
            End If
        Next
        ' The last position has no following row to trigger storing it, so it is added here unless
        ' only the sentinel exists.
        If item.PositionNo > 0 Then
            invoice.Items.Add(item)
        End If
    End Sub

    ''' <summary>
    ''' The sum table starts at the exact header with Steuersatz, Netto, Ust and Brutto, and ends at
    ''' whichever footer label appears: "Zahlbetrag" for invoices or "Gutschriftsbetrag" for credit
    ''' notes. Errors are wrapped like those of the items table.
    ''' </summary>
    Private Sub ConvertSums(ByVal invoice As Invoice, ByVal parsedPdf As PDF)
        Dim table As Table = Nothing

        Dim tableHeaderBegin As New List(Of TableTerminationSequence) From {
      CreateTableTerminationSequence({
          "Steuersatz", "Netto", "(EUR)", "Ust", "(EUR)", "Brutto", "(EUR)"},
          TableSequenceLine.TableTerminationSequenceSearchMode.MatchExact, False)}
        Dim tableFooter As New List(Of TableTerminationSequence) From {
      CreateTableTerminationSequence({
          "Zahlbetrag"},
          TableSequenceLine.TableTerminationSequenceSearchMode.MatchContains, False),
      CreateTableTerminationSequence({
          "Gutschriftsbetrag"},
          TableSequenceLine.TableTerminationSequenceSearchMode.MatchContains, False)}

        Dim columns As New List(Of TableColumnDescription) From {
             New TableColumnDescription(
                 name:="Satz",
                 leftBound:=75,
                 rightBound:=120,
                 columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
             New TableColumnDescription(
                  name:="Netto",
                  leftBound:=210,
                  rightBound:=260,
                  columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
              New TableColumnDescription(
                  name:="Steuer",
                  leftBound:=350,
                  rightBound:=410,
                  columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None),
              New TableColumnDescription(
                  name:="Brutto",
                  leftBound:=490,
                  rightBound:=550,
                  columnValueRequirement:=TableColumnDescription.ColumnValueRequirements.None)}
        Dim tableDescription As New TableDescription(
  "Summentabelle",
  tableHeaderBegin,
  tableFooter,
  columns) With {.PageUpperBoundAsTableStartAllowed = False,
  .PageLowerBoundAsTableEndAllowed = True}
        Try
            table = parsedPdf.GetTable(tableDescription)
            ParseSumsTable(invoice, table)
        Catch ex As Exception
            Throw New ReadInvoiceFailedException(
              My.Resources.Resources.General_InvoiceItemsTableNotCorrectMessage & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Each row becomes one invoice-level, full-tax SumAmount per rate. Net, VAT and gross are
    ''' multiplied by _amountFactor, so a credit-note net of 100 is stored as -100, while the rate
    ''' from "19%" stays 19. After all rows are added, Parser2Helper.CreateTotals is called on the
    ''' invoice.
    ''' </summary>
    Private Sub ParseSumsTable(ByVal invoice As Invoice, ByVal table As Table)
        invoice.SumAmounts = New List(Of SumAmount)

        For Each row As TableRow In table.Rows
            Dim sum As SumAmount = New SumAmount With {
          .VAT = CDec(row.TableCells.item("Steuer").CellValue) * _amountFactor,
          .Net = CDec(row.TableCells.item("Netto").CellValue) * _amountFactor,
          .Gross = CDec(row.TableCells.item("Brutto").CellValue) * _amountFactor,
          .Level = EM3Invoice.SumAmountLevels.InvoiceLevel,
          .ItemType = EM3Invoice.SumAmountChangingItemTypes.None,
          .TaxRate = CDec(row.TableCells.item("Satz").CellValue.Before("%")),
          .VatType = EM3Invoice.SumAmountVATTypes.FullTax
      }

            invoice.SumAmounts.Add(sum)
        Next

        Parser2Helper.CreateTotals(invoice, False, 0)
    End Sub
End Class
