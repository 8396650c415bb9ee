''' <summary>
''' Keeps three built-in parsers, created in the constructor, apart from a list of parsers found by
''' reflection in one assembly file. The built-in parsers are available straight after construction.
''' LoadParsers must run before AvailablePdfParsers or AvailableZipParsers are read, because both
''' filter the discovered list. Each read of those two properties builds a new list that holds the
''' same parser instances.
''' </summary>
Public Class InvoiceParserManager

#Region " Fields "

  Private _availableParsers As List(Of IInvoiceParser) = Nothing ' i.e. all parsers in this assembly must implement i.e. IInvoiceParser i.e. EM3.V2.Base\Invoice.vb
  ' do not implement as list in order to initiate internal hard coded parsers prior loaded additional parsers
  Private _ZUGFeRDParser As IZUGFeRDParser
  Private _ZUGFeRD2Parser As IZUGFeRDParser
  Private _UnknownParser As IUnknownParser

#End Region ' fields

#Region " New "

  Public Sub New()
    _ZUGFeRDParser = New ZUGFeRD
    _ZUGFeRD2Parser = New ZUGFeRD2
    _UnknownParser = New Unknown
  End Sub

#End Region ' constructor

#Region " Members "

  Public Sub LoadParsers(parserPath As String)


    ' Each call replaces the list, so parsers from an earlier load are dropped rather than merged.
    _availableParsers = New List(Of IInvoiceParser)

    ' The file name is fixed, so only the folder can vary; LoadFrom throws if the file is missing.
    Dim assemblyInLoadPath As System.Reflection.Assembly = Reflection.Assembly.LoadFrom(System.IO.Path.Combine(parserPath, "EM3.V2.InvoiceFormats.dll"))

    Dim assemblyTypes = assemblyInLoadPath.GetTypes
    For Each parserType In assemblyTypes
      ' Interfaces count as abstract too, so neither can be instantiated here.
      If parserType.IsAbstract Then Continue For

      ' GetInterfaces includes inherited interfaces, so indirect implementers are picked up as
      ' well.
      If parserType.GetInterfaces().Contains(GetType(IInvoiceParser)) Then
        Dim parser = assemblyInLoadPath.CreateInstance(parserType.FullName)
        _availableParsers.Add(DirectCast(parser, IInvoiceParser))
      End If

    Next
  End Sub

#End Region ' members

#Region " Properties "

  Public ReadOnly Property AvailableParsers As List(Of IInvoiceParser)
    Get
      Return _availableParsers
    End Get
  End Property

  Public ReadOnly Property AvailablePdfParsers As List(Of IPdfParser)
    Get
      ' Matching on the runtime type means a parser appears in every filtered list whose interface
      ' it implements.
      Return _availableParsers.Where(Function(e) e.GetType.GetInterfaces.Contains(GetType(IPdfParser))).Select(Function(e)
                                                                                                                  Return CType(e, IPdfParser)
                                                                                                                End Function).ToList
    End Get
  End Property

  Public ReadOnly Property AvailableZipParsers As List(Of IZipParser)
    Get
      Return _availableParsers.Where(Function(e) e.GetType.GetInterfaces.Contains(GetType(IZipParser))).Select(Function(e)
                                                                                                                 Return CType(e, IZipParser)
                                                                                                               End Function).ToList
    End Get
  End Property

  Public ReadOnly Property ZUGFeRDParser As IZUGFeRDParser
    Get
      Return _ZUGFeRDParser
    End Get
  End Property

  Public ReadOnly Property ZUGFeRD2Parser As IZUGFeRDParser
    Get
      Return _ZUGFeRD2Parser
    End Get
  End Property

  Public ReadOnly Property UnknownParser As IUnknownParser
    Get
      Return _UnknownParser
    End Get
  End Property

#End Region

End Class
