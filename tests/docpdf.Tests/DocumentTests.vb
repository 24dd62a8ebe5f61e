''' <summary>
''' Turns small scenes from WriteScene into a quote (Presupuesto) or an order (InvoiceSample), then
''' checks the article table (1) and the totals table (2) through TableRows and RowOf. Margins and
''' discounts come from the globals that SetSettings sets. A test that skips SetSettings runs on
''' whatever the test before it left, so only tests that check no amounts skip it.
''' </summary>
Public Class DocumentTests

    <Fact>
    Public Sub QuoteCarriesMarginsAndIvaAndIsSavedInOrders()
        SetSettings(25, 0, 0, 0, 0, "SPEED")
        GIVA = 21
        GInstalacion = 100
        GTransporte = 50
        ' Deleting any earlier file first makes the closing %PDF check prove that SaveToFile wrote
        ' this one.
        Dim pdf As String = ExecutablePath() & "Orders/Pre_Q1.pdf"
        File.Delete(pdf)
        Dim quote As New Presupuesto(WriteScene("Q1", 460, 300))
        Dim doc = quote.CreateDocument()
        quote.SaveToFile()

        ' Furniture through PrecioItemMueble, accessories through PrecioItemAcc and appliances
        ' through PrecioItemEle: each price 25% up. Supplier S2, not the first article's, is left off.
        Dim items = TableRows(doc, 1)
        ' BA60 is 2 × 150 = 300, raised 25% to 375; likewise AL40 goes from 460 to 575, CUB30 from
        ' 2 × 50 = 100 to 125, and HR600 from 300 to 375.
        Assert.Equal("375.00", RowOf(items, 2, "BA60")(8))
        Assert.Equal("575.00", RowOf(items, 2, "AL40")(8))
        Assert.Equal("125.00", RowOf(items, 2, "CUB30")(9))
        Assert.Equal("375.00", RowOf(items, 2, "HR600")(9))
        Assert.DoesNotContain(items, Function(cells) cells(2) = "XX90" Or cells(2) = "CUB40")

        ' As Presupuesto's comments work it out: 1000.00 + 210.00 and 500.00 + 105.00, then
        ' 100.00 and 50.00 with IVA, 181.50.
        Dim totals = TableRows(doc, 2)
        ' S1 furniture is 300 + 4 × 5 + 20 + 460 = 800, raised 25% to 1000; the accessory and the
        ' appliance give 125 + 375 = 500.
        Assert.Equal({"1000.00 €", "500.00 €"}, totals(1).Skip(8))
        Assert.Equal("1815.00 €", RowOf(totals, 0, "TOTAL MOBILIARIO")(9))
        Assert.Equal("1996.50 €", RowOf(totals, 0, "TOTAL PRESUPUESTO")(9))
        Assert.Equal("%PDF", File.ReadAllText(pdf).Substring(0, 4))
    End Sub

    <Fact>
    Public Sub OrderDiscountsFollowTheWorkedExample()
        SetSettings(0, 0.1, 0.05, 0.02, 0.1, "RIO,SPEED")
        Dim pdf As String = ExecutablePath() & "Orders/Ped_P1.pdf"
        File.Delete(pdf)
        Dim order As New InvoiceSample(WriteScene("P1", 660, 100))
        Dim totals = TableRows(order.CreateDocument(), 2)
        order.SaveToFile()

        Assert.Equal({"1000.00 €", "200.00 €"}, totals(1).Skip(8))
        ' On 1000: planning takes 100 and leaves 900, gross takes 45 and leaves 855, and the
        ' model's 2% of 855 is 17.10, giving 837.90; the net 10% comes off the other 200, giving
        ' 180.
        Assert.Equal("100.00 €", RowOf(totals, 0, "Desc. Planificación")(8))
        Assert.Equal("45.00 €", RowOf(totals, 0, "Descuento Bruto")(8))
        Assert.Equal("17.10 €", RowOf(totals, 0, "Desc. Básico Bruto")(8))
        Assert.Equal("20.00 €", RowOf(totals, 0, "Desc. Neto")(9))
        Assert.Equal({"837.90 €", "180.00 €"}, totals.Last(Function(cells) cells(0) = "Subtotal").Skip(8))
        Assert.Equal("1017.90 €", RowOf(totals, 0, "Total")(9))
        Assert.Equal("%PDF", File.ReadAllText(pdf).Substring(0, 4))
    End Sub

    <Fact>
    Public Sub OrderGivesNoModelDiscountToAModelOutOfTheList()
        ' SPEEDY contains SPEED, yet the test expects no model discount: 855 + 180 = 1035.
        SetSettings(0, 0.1, 0.05, 0.02, 0.1, "RIO,SPEEDY")
        Dim totals = TableRows(New InvoiceSample(WriteScene("P2", 660, 100)).CreateDocument(), 2)
        Assert.Equal("0.00 €", RowOf(totals, 0, "Desc. Básico Bruto")(8))
        Assert.Equal("1035.00 €", RowOf(totals, 0, "Total")(9))
    End Sub

    <Fact>
    Public Sub OrderNamedOutOfTheOrdersFolderIsNotWritten()
        ' The name climbs out of Orders; the test expects SaveToFile to throw and no fuera.pdf to
        ' appear beside the program.
        Dim order As New InvoiceSample(WriteScene("\..\..\fuera", 660, 100))
        order.CreateDocument()
        Assert.Throws(Of IOException)(Sub() order.SaveToFile())
        Assert.False(File.Exists(ExecutablePath() & "fuera.pdf"))
    End Sub

    <Fact>
    Public Sub AccessoryListsOnlyItsOwnColour()
        ' CUB30 of S1 shares its reference with an accessory of S2 in another colour.
        Dim scene As String = WriteScene("A1", 460, 300)
        Dim quoteItems = TableRows(New Presupuesto(scene).CreateDocument(), 1)
        Dim orderItems = TableRows(New InvoiceSample(scene).CreateDocument(), 1)
        Assert.Equal("Cubo" & vbLf & "Color: A50 Inox", RowOf(quoteItems, 2, "CUB30")(6))
        Assert.Equal("Cubo" & vbLf & "Color: A50 Inox", RowOf(orderItems, 2, "CUB30")(6))
    End Sub

    <Fact>
    Public Sub SubItemsAreRowsOfTheirArticleAndCountInTheFurnitureTotal()
        SetSettings(25, 0, 0, 0, 0, "")
        Dim quoteItems = TableRows(New Presupuesto(WriteScene("S1", 460, 300)).CreateDocument(), 1)
        Dim orderItems = TableRows(New InvoiceSample(WriteScene("S1", 460, 300)).CreateDocument(), 1)

        ' Position, quantity, reference, code, width, description with its colours (the front's
        ' left out) and the amount; the quote's price through PrecioItemMueble, the order's as it is.
        Dim legs = RowOf(quoteItems, 2, "PT10")
        ' Only C55 is listed because BL60's sole colour, F100, equals the heading's front colour.
        ' The quote's amount is 4 × 5 = 20, raised 25% to 25.00.
        Assert.Equal({"1", "4", "PT10", "2001", "", "100", "Patas" & vbLf & "Color: C55 Negro", "", "25.00", ""}, legs)
        Assert.Equal("Balda", RowOf(quoteItems, 2, "BL60")(6))
        Assert.Equal("25.00", RowOf(quoteItems, 2, "BL60")(8))
        Assert.Equal("20.00", RowOf(orderItems, 2, "PT10")(8))
        Assert.Equal("20.00", RowOf(orderItems, 2, "BL60")(8))
        Assert.Equal("800.00 €", orderItems.First(Function(cells) cells(0) = "Total")(8))
    End Sub
End Class
