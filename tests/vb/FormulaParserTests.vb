''' <summary>
''' The formula language of the booking rules (Ixnovia.Base.FormulaParser) as 005 uses it: a mandate
''' rule's sub-rules become a parser text (SessionDatasetConverter), a VoucherRule tests an invoice with
''' it (RuleBase.TestExpression); syntax and evaluation errors reach the rule's caller.
''' </summary>
Public Class FormulaParserTests

    Private Shared Function MakeInvoice(supplier As String, gross As Decimal) As Global.EM3.V2.Base.Invoice
        Return New Global.EM3.V2.Base.Invoice With {
            .InvoiceTypeId = 7,
            .No = "R-1",
            .SenderAddress = New Global.EM3.V2.Base.Address With {.Name = supplier},
            .SumAmounts = New List(Of Global.EM3.V2.Base.SumAmount) From {
                New Global.EM3.V2.Base.SumAmount With {
                    .Gross = gross, .TaxRate = 19D,
                    .Level = Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.InvoiceLevel,
                    .ItemType = Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.None}}}
    End Function

    ''' <summary>A mandate rule "gross over 100 and supplier name contains 'metro'" read as the booking run reads it.</summary>
    Private Shared Function ReadSupplierRule() As Ixnovia.Application.EM3.VoucherRule
        Dim ds As New Ixnovia.Application.EM3.DataSession()
        Dim rule = ds.tabMandateBookingRules.AddtabMandateBookingRulesRow("Metro Wareneinkauf", 3400, 9, "", "Metro", "", False, 7, 1, 2024,
                                                                          0, Date.Today, "", 1, "", False, False, 0, True, "", "3400")
        ds.tabMandateBookingSubRules.AddtabMandateBookingSubRulesRow(rule, "Brutto", 1, "Kein", "Keine", ">", "100", "Keine", "belegebene.brutto")
        ds.tabMandateBookingSubRules.AddtabMandateBookingSubRulesRow(rule, "Lieferant", 2, "und", "Keine", "enthaelt", "metro", "Keine", "belegebene.lieferantenname")
        Dim rules = Ixnovia.Application.EM3.SessionDatasetConverter.ReadBookingRule(ds, rule.WholeRuleID)
        Return DirectCast(rules.Single(), Ixnovia.Application.EM3.VoucherRule)
    End Function

    <Xunit.Fact>
    Public Sub MandateRule_ConditionOverInvoiceFields_MatchesOnlyTheFittingInvoice()
        Dim rule = ReadSupplierRule()

        Xunit.Assert.True(rule.Test(MakeInvoice("METRO Cash & Carry", 119D)))
        Xunit.Assert.False(rule.Test(MakeInvoice("METRO Cash & Carry", 99.5D)))
        Xunit.Assert.False(rule.Test(MakeInvoice("Lekkerland", 119D)))
    End Sub

    <Xunit.Fact>
    Public Sub MandateRule_OverThePositionsEan_MatchesOnlyThatPosition()
        Dim ds As New Ixnovia.Application.EM3.DataSession()
        Dim row = ds.tabMandateBookingRules.AddtabMandateBookingRulesRow("Leergut", 3400, 9, "", "Metro", "", False, 7, 1, 2024,
                                                                         0, Date.Today, "", 1, "", False, False, 0, True, "", "3400")
        ds.tabMandateBookingSubRules.AddtabMandateBookingSubRulesRow(row, "EAN", 1, "Kein", "Keine", "=", "4001234567890", "Keine", "positionsebene.ean")

        Dim rule = DirectCast(Ixnovia.Application.EM3.SessionDatasetConverter.ReadBookingRule(ds, row.WholeRuleID).Single(), Ixnovia.Application.EM3.PositionRule)

        Dim invoice = MakeInvoice("METRO Cash & Carry", 119D)
        Xunit.Assert.True(rule.Test(invoice, New Global.EM3.V2.Base.InvoiceItem With {.EAN = 4001234567890L}))
        Xunit.Assert.False(rule.Test(invoice, New Global.EM3.V2.Base.InvoiceItem With {.EAN = 4001234567891L}))
    End Sub

    <Xunit.Fact>
    Public Sub Arithmetic_PrecedenceBracketsAndDecimalComma()
        Dim context As New Ixnovia.Application.EM3.EvaluationContext With {.Kontierposten_Netto = 100D, .Kontierposten_Steuerbetrag = 19D}

        Dim value = New Ixnovia.Base.FormulaParser.Expression("(Kontierposten_Netto + Kontierposten_Steuerbetrag) * 2 - 0,5 * 4").Eval(context)
        Dim condition = New Ixnovia.Base.FormulaParser.Expression("Kontierposten_Netto / 4 = 25 und nicht Kontierposten_Steuerbetrag >= 19,01").Eval(context)

        Xunit.Assert.Equal(Of Object)(236D, value)
        Xunit.Assert.Equal(Of Object)(True, condition)
    End Sub

    <Xunit.Fact>
    Public Sub SyntaxError_RuleRefusesTheTextWithTheParseErrorMessage()
        Dim expression As New Ixnovia.Base.FormulaParser.Expression("Belegebene_Brutto > 100 und (enthaelt(Belegebene_Lieferantenname; 'metro')")
        Dim rule As New Ixnovia.Application.EM3.VoucherRule With {.Name = "Kaputt"}

        Dim ex = Xunit.Assert.Throws(Of ApplicationException)(Sub() rule.ParserText = expression.Text)

        Xunit.Assert.Equal("Syntaxfehler an Position 75: ')' erwartet, aber das Ende der Formel gefunden.", expression.Errors.Single().Message)
        Xunit.Assert.Equal("Error in rule Kaputt: " & expression.Errors.Single().Message, ex.Message)
    End Sub

    <Xunit.Fact>
    Public Sub UnknownField_ErrorAtEvaluationStopsTheRule()
        Dim rule As New Ixnovia.Application.EM3.VoucherRule With {.Name = "Alt", .InvoiceTypeId = 7}
        rule.ParserText = "Belegebene_Skonto = '2 %'"

        Dim ex = Xunit.Assert.Throws(Of ApplicationException)(Function() rule.Test(MakeInvoice("Metro", 119D)))

        Xunit.Assert.Equal("Error in rule Alt: Unbekanntes Feld 'Belegebene_Skonto'.", ex.Message)
    End Sub

End Class
