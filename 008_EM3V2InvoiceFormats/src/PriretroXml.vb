' Reads a ZIP archive holding one XML invoice listing and one or more REC PDF images, and turns
' each PDF into an Invoice. IsInvoice checks the archive's entries without extracting it.
' ConvertZipFile unpacks the archive to a sibling folder and loads the XML. For each PDF it finds
' the element whose "datei" child names that file and uses that element's parent as the invoice
' record. ConvertOnePdf then fills header, sender, items, discounts, surcharges and VAT sums in
' that order, parsing amounts with en-US number format.
Imports EM3.V2.Base
Imports EM3.V2.Base.EM3Invoice
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports Ixnovia.Base.SecureZip

Public Class PriretroXml
  Inherits ZipParser2

  ''' <summary>
  ''' Fixed en-US culture so amounts such as "1234.56" parse with a period as decimal separator
  ''' whatever the machine culture is.
  ''' </summary>
  Private ReadOnly _numberCulture As CultureInfo = CultureInfo.GetCultureInfo("en-US")
  Private _InvoiceTypeName As String = "PriretroXml"
  Private _InvoiceTypeId As Int32 = 102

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
  ''' A new list is built on every read, so callers can change the returned list without affecting
  ''' later reads.
  ''' </summary>
  Protected Overrides ReadOnly Property Mappings As List(Of EM3.V2.Base.EM3MappingType)
    Get
      Return New List(Of EM3MappingType) From {EM3MappingType.ZUSA_CurrencyId, EM3MappingType.ZUSA_VoucherTypeId, EM3MappingType.ZUSA_InvoiceNo, EM3MappingType.ZUSA_InvoiceDate, EM3MappingType.ZUSA_PerformancePeriod, EM3MappingType.ZUSA_SumAmountName, EM3MappingType.ZUSA_TaxRate, EM3MappingType.SenderAddress_Name, EM3MappingType.InvoiceItem_PositionNo, EM3MappingType.InvoiceItem_ArticleDescription, EM3MappingType.InvoiceItem_EAN, EM3MappingType.InvoiceItem_Quantity, EM3MappingType.InvoiceItem_TaxRate, EM3MappingType.InvoiceItem_UnitPriceNet, EM3MappingType.InvoiceItem_TotalPriceNet, EM3MappingType.InvoiceItem_TotalPriceGross, EM3MappingType.InvoiceItem_OrderNo, EM3MappingType.ArticleNumberType_SenderArticleNumber, EM3MappingType.InvoiceChangingItem_TaxRate, EM3MappingType.InvoiceChangingItem_Gross, EM3MappingType.InvoiceChangingItem_Name, EM3MappingType.InvoiceItem_PriceUnit}
    End Get
  End Property

  ''' <summary>
  ''' Accepts only a .zip (extension compared case-insensitively) with exactly one XML entry named
  ''' iv* or mv* and at least one PDF entry named rec*.
  ''' </summary>
  Public Overrides Function IsInvoice(ByVal fullFileName As String) As Boolean

    If Not IO.Path.GetExtension(fullFileName).ToLower = ".zip" Then
      Return False
    End If

    Using archive As ZipArchive = ZipFile.Open(fullFileName, ZipArchiveMode.Read)

      ' Two matching XML files reject the archive just as zero do, because ConvertZipFile needs a
      ' single invoice listing.
      If archive.Entries.Where(Function(f) (f.Name.ToLower.EndsWith(".xml") And (f.Name.ToLower.StartsWith("iv") Or f.Name.ToLower.StartsWith("mv")))).Count <> 1 Then
        Return False
      End If

      If archive.Entries.Where(Function(f) (f.Name.ToLower.EndsWith(".pdf") And f.Name.ToLower.StartsWith("rec"))).Count = 0 Then
        Return False
      End If

    End Using

    Return True

  End Function


  Public Overrides Function ConvertZipFile(ByVal fullFileName As String) As List(Of Invoice)
    Dim Rechnungen As New List(Of EM3.V2.Base.Invoice)
    ' Extraction target is a folder beside the archive, named after it without extension, e.g.
    ' C:\in\batch.zip unpacks to C:\in\batch.
    Dim tempFolder = Path.Combine(Path.GetDirectoryName(fullFileName), Path.GetFileNameWithoutExtension(fullFileName))

    ' Clearing an existing folder first keeps leftover files from an earlier run out of the XML
    ' count and PDF loop below.
    If Directory.Exists(tempFolder) Then
      Directory.Delete(tempFolder, True)
    End If

    Zip.Unzip(fullFileName, tempFolder, "")

    Dim rechnungFiles = Directory.GetFiles(tempFolder, "*.xml").ToList
    Dim xRechnung As Xml.Linq.XDocument
    If rechnungFiles Is Nothing OrElse rechnungFiles.Count <> 1 Then
      Throw New ReadInvoiceFailedException("")
    Else
      xRechnung = Xml.Linq.XDocument.Load(rechnungFiles.First())
    End If

    Dim pdfFiles = Directory.GetFiles(tempFolder, "REC*.pdf").ToList
    ' With no REC PDFs the result is an empty list, not an error.
    If pdfFiles IsNot Nothing AndAlso pdfFiles.Any Then

      For Each pdfFile In pdfFiles

        ' Searches the whole XML for a "datei" element whose text equals the PDF's file name; the
        ' first match wins.
        Dim vRechnung = xRechnung.Descendants.Where(Function(e) e.Name = "datei" And e.Value = Path.GetFileName(pdfFile)).FirstOrDefault

        If vRechnung IsNot Nothing Then
          ' The parent of the matched "datei" element is the invoice record all Convert* methods
          ' read from.
          Rechnungen.Add(ConvertOnePdf(pdfFile, vRechnung.Parent))
        Else
          Throw New ReadInvoiceFailedException("")
        End If

      Next

    End If

    ' The folder is removed only when conversion finishes; an exception above leaves it in place,
    ' and the next run clears it.
    Directory.Delete(tempFolder, True)

    Return Rechnungen
  End Function

  Private Function ConvertOnePdf(ByVal filename As String, ByVal xRechnung As Xml.Linq.XElement) As Invoice
    Dim invoice As Invoice = New Invoice()

    invoice.VoucherImageFilename = IO.Path.GetFileName(filename)
    invoice.InvoiceTypeId = Me.InvoiceTypeId

    ' Order matters: ConvertItems creates the Items list that discounts and surcharges then append
    ' to, and ConvertSums runs last.
    ConvertHeader(invoice, xRechnung)
    ConvertSenderAddress(invoice, xRechnung)

    ConvertItems(invoice, xRechnung)
    ConvertDiscounts(invoice, xRechnung)
    ConvertSurcharges(invoice, xRechnung)

    ConvertSums(invoice, xRechnung)

    Return invoice

  End Function

  Private Sub ConvertHeader(invoice As EM3.V2.Base.Invoice, xRechnung As Xml.Linq.XElement)
    ' The sign of "summe" decides the voucher type below; e.g. "-12.50" gives a CREDIT, while "0"
    ' or any positive amount gives an INVOICE.
    invoice.TotalAmount = Decimal.Parse(xRechnung.Element("summe").Value, _numberCulture)

    invoice.No = xRechnung.Attribute("nr").Value
    ' The timestamp must match exactly, with a literal T between date and time; any other format
    ' throws FormatException.
    invoice.Date = Date.ParseExact(xRechnung.Attribute("datum").Value, "yyyyMMddTHH:mm:ss", CultureInfo.InvariantCulture)
    ' Only one date is supplied, so the performance period collapses to the invoice date on both
    ' ends.
    invoice.PerformancePeriodFrom = invoice.Date
    invoice.PerformancePeriodTo = invoice.Date
    invoice.PerformancePeriod = invoice.PerformancePeriodFrom.ToString("d") & " - " & invoice.PerformancePeriodTo.ToString("d")
    invoice.Currency = xRechnung.Element("waehrung").Value

    If invoice.TotalAmount < 0 Then
      invoice.VoucherType = EM3.V2.Base.VoucherTypeEnum.CREDIT
    Else
      invoice.VoucherType = EM3.V2.Base.VoucherTypeEnum.INVOICE
    End If

  End Sub

  Private Sub ConvertSenderAddress(invoice As Invoice, xRechnung As Xml.Linq.XElement)
    ' Only the supplier name is available; the other address fields are set to empty strings and
    ' AddressTypeId to 0.
    Dim name = xRechnung.Element("lieferant").Attribute("name").Value

    invoice.SenderAddress = New EM3.V2.Base.Address() With {
      .Address = "",
      .AddressTypeId = 0,
      .City = "",
      .Name = name,
      .PostalCode = "",
      .VatId = ""
    }

  End Sub

  Private Sub ConvertItems(invoice As Invoice, xRechnung As Xml.Linq.XElement)

    invoice.Items = New List(Of EM3.V2.Base.InvoiceItem)

    ' With no "positionen" block, one item per VAT rate is built from "mwst_liste" instead, so an
    ' invoice still carries items.
    If xRechnung.Elements("positionen").Any Then

      For Each xItem In xRechnung.Elements("positionen").Elements("position")
        ConvertItem(invoice, xItem)
      Next
    Else
      For Each xItem In xRechnung.Elements("mwst_liste").Elements("mwst")
        ConvertItemFromMwstSum(invoice, xItem)
      Next
    End If

  End Sub

  Private Sub ConvertItem(invoice As Invoice, xItem As Xml.Linq.XElement)

    ' "summe" is the net line total; gross is derived from it, e.g. 10.00 at 19 gives Round(11.90,
    ' 2) = 11.90.
    Dim preisNet As Decimal = Decimal.Parse(xItem.Element("summe").Value, _numberCulture)
    Dim taxRate = Decimal.Parse(xItem.Element("mwst").Value, _numberCulture)

    Dim ean As Int64 = 0
    ' A missing or empty "ean" leaves EAN at 0; a non-numeric one throws.
    If xItem.Element("ean") IsNot Nothing AndAlso Not String.IsNullOrEmpty(xItem.Element("ean").Value) Then
      ean = Int64.Parse(xItem.Element("ean").Value)
    End If

    invoice.Items.Add(New EM3.V2.Base.InvoiceItem() With {
      .ArticleDescription = xItem.Element("text").Value,
      .Quantity = Decimal.Parse(xItem.Element("menge").Value, _numberCulture),
      .PositionNo = Int32.Parse(xItem.Attribute("nr").Value),
      .TotalPriceNet = preisNet,
      .UnitPriceNet = Decimal.Parse(xItem.Element("preis").Value, _numberCulture),
      .TaxRate = taxRate,
      .TotalPriceGross = Math.Round(preisNet * (1 + taxRate / 100), 2, MidpointRounding.AwayFromZero),
      .EAN = ean,
      .SenderArticleNumber = xItem.Element("lfr_art_nr").Value
    })

  End Sub

  ''' <summary>
  ''' Gross here is netto plus betrag as given, not recomputed from the rate; the description rounds
  ''' the rate to a whole number, e.g. 19 gives "Summe 19%".
  ''' </summary>
  Private Sub ConvertItemFromMwstSum(invoice As Invoice, xItem As Xml.Linq.XElement)

    Dim net As Decimal = Decimal.Parse(xItem.Attribute("netto").Value, _numberCulture)
    Dim vat As Decimal = Decimal.Parse(xItem.Attribute("betrag").Value, _numberCulture)
    Dim taxRate As Decimal = Decimal.Parse(xItem.Attribute("proz").Value, _numberCulture)

    invoice.Items.Add(New EM3.V2.Base.InvoiceItem() With {
      .ArticleDescription = "Summe " & Format(taxRate, "#0") & "%",
      .Quantity = 1,
      .PositionNo = 1,
      .TotalPriceNet = net,
      .UnitPriceNet = net,
      .TaxRate = taxRate,
      .TotalPriceGross = net + vat
    })

  End Sub

  ''' <summary>
  ''' Runs only when a "zuschlaege" child exists, but then collects every "zuschlag" descendant of
  ''' the invoice element.
  ''' </summary>
  Private Sub ConvertSurcharges(invoice As Invoice, xRechnung As Xml.Linq.XElement)

    If xRechnung.Elements("zuschlaege").Any Then

      For Each xSurcharge In xRechnung.Descendants("zuschlag")

        Dim preisNet As Decimal = Decimal.Parse(xSurcharge.Element("summe").Value, _numberCulture)
        ' "mwst" is read as a percentage rate; e.g. summe 5.00 with mwst 7 gives gross Round(5.35,
        ' 2) = 5.35.
        Dim vat As Decimal = Decimal.Parse(xSurcharge.Element("mwst").Value, _numberCulture)
        Dim text As String = ""

        ' When "prozent" is present the description gets it appended, e.g. typ "Fracht" with
        ' prozent 3 becomes "Fracht 3%".
        If xSurcharge.Element("prozent") IsNot Nothing Then
          text = " " & xSurcharge.Element("prozent").Value & "%"
        End If

        invoice.Items.Add(New EM3.V2.Base.InvoiceItem() With {
        .ArticleDescription = xSurcharge.Element("typ").Value & text,
        .Quantity = 1,
        .PositionNo = Int32.Parse(xSurcharge.Attribute("nr").Value),
        .TotalPriceNet = preisNet,
        .UnitPriceNet = preisNet,
        .TaxRate = vat,
        .TotalPriceGross = Math.Round(preisNet * (1 + vat / 100), 2, MidpointRounding.AwayFromZero)
      })

      Next

    End If


  End Sub
  ''' <summary>
  ''' Mirrors ConvertSurcharges for "abschlaege"/"abschlag"; the amount keeps whatever sign the XML
  ''' gives, since nothing here negates it.
  ''' </summary>
  Private Sub ConvertDiscounts(invoice As Invoice, xRechnung As Xml.Linq.XElement)

    If xRechnung.Elements("abschlaege").Any Then
      For Each xDiscount In xRechnung.Descendants("abschlag")
        Dim preisNet As Decimal = Decimal.Parse(xDiscount.Element("summe").Value, _numberCulture)
        Dim vat As Decimal = Decimal.Parse(xDiscount.Element("mwst").Value, _numberCulture)
        Dim text As String = ""

        If xDiscount.Element("prozent") IsNot Nothing Then
          text = " " & xDiscount.Element("prozent").Value & "%"
        End If

        invoice.Items.Add(New EM3.V2.Base.InvoiceItem() With {
        .ArticleDescription = xDiscount.Element("typ").Value & text,
        .Quantity = 1,
        .PositionNo = Int32.Parse(xDiscount.Attribute("nr").Value),
        .TotalPriceNet = preisNet,
        .UnitPriceNet = preisNet,
        .TaxRate = vat,
        .TotalPriceGross = Math.Round(preisNet * (1 + vat / 100), 2, MidpointRounding.AwayFromZero)
      })
      Next

    End If

  End Sub
  ''' <summary>
  ''' Builds one STANDARD SumAmount per VAT rate from "mwst_liste", each with gross = netto + betrag
  ''' and the rate's text as its name.
  ''' </summary>
  Private Sub ConvertSums(invoice As Invoice, xRechnung As Xml.Linq.XElement)

    invoice.SumAmounts = New List(Of SumAmount)

    Dim net As Decimal = 0
    Dim gross As Decimal = 0
    Dim vat As Decimal = 0

    For Each xsum As Xml.Linq.XElement In xRechnung.Elements("mwst_liste").Elements("mwst")
      Dim myNet As Decimal = Decimal.Parse(xsum.Attribute("netto").Value, _numberCulture)
      Dim myVat As Decimal = Decimal.Parse(xsum.Attribute("betrag").Value, _numberCulture)
      Dim taxRate As Decimal = Decimal.Parse(xsum.Attribute("proz").Value, _numberCulture)
      Dim myGross As Decimal = myNet + myVat

      invoice.SumAmounts.Add(New SumAmount With {
      .Gross = myGross,
      .Net = myNet,
      .VAT = myVat,
      .Name = taxRate.ToString,
      .Level = EM3Invoice.SumAmountLevels.STANDARD,
      .ItemType = EM3Invoice.SumAmountChangingItemTypes.NONE,
      .TaxRate = taxRate,
      .VatType = EM3Invoice.SumAmountVATTypes.STANDARD
      })

      net += myNet
      gross += myGross
      vat += myVat

    Next

    ' Called after every item and sum amount has been added, so it works on the finished invoice.
    Parser2Helper.CreateTotals(invoice, True, 0D)

  End Sub
End Class
