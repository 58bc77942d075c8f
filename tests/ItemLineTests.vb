''' <summary>
''' Drives the page's item entry row in a browser after signing in. The tests check its warnings,
''' the rates filled in from an item suggestion and the amounts computed from them. They also check
''' how the line grid changes on add, edit, delete, clear and a switch to returns. The constructor
''' gives each test a freshly opened, signed-in page. The figures rest on the shirt item's rates:
''' 12.50 for washing and 5.00 for ironing.
''' </summary>
<Collection("Site")>
Public Class ItemLineTests
    Inherits BrowserTest

    Public Sub New()
        OpenSignedIn()
    End Sub

    ' Lines are added with the item's rates and amounts; the entry row's checks hold.
    <Fact>
    Public Sub AddChecksTheEntryRowThenAddsLines()
        Click(Entry("imgAdd"))
        Assert.Equal("Item Name cannot be blank", TakeMessage())

        Choose(Entry("txtITEMS"), "Shi")
        Assert.Equal("12.50", Entry("txtWashingRate").GetAttribute("value"))
        Click(Entry("imgAdd"))
        Assert.Equal("Issued Quantity Should not be zero", TakeMessage())

        Entry("txtIssuedQTY").SendKeys("3")
        ' Washing is 3 × 12.50 = 37.50, and the total of 52.50 adds ironing at 3 × 5.00, so both
        ' services count until one is unticked.
        Assert.Equal("37.50", Entry("txtWashAmt").GetAttribute("value"))
        Assert.Equal("52.50", Entry("txtTotalAmt").GetAttribute("value"))
        Click(Entry("imgAdd"))
        AddItem("Trou", 2)
        Assert.Null(TakeMessage())
        Dim shown = Lines()
        Assert.Equal(2, shown.Count)
        Assert.Equal({"1", "Shirt", "3"}, shown(0).Take(3))
        Assert.Equal({"2", "Trouser", "2"}, shown(1).Take(3))
        ' Columns seven to nine of a line hold the wash, iron and total amounts.
        Assert.Equal({"37.50", "15.00", "52.50"}, shown(0).Skip(6).Take(3))

        ' A second line for an item already listed is refused, whatever its quantity.
        AddItem("Shi", 1)
        Assert.Equal("Item already added", TakeMessage())
        Assert.Equal(2, Lines().Count)
    End Sub

    ' Edit puts a line into the entry row; Add puts it back changed, in its place.
    <Fact>
    Public Sub EditChangesTheLineInPlace()
        AddItem("Shi", 3)
        AddItem("Apr", 1)
        Click(Driver.FindElements(By.CssSelector("input[title='Edit Row']"))(0))
        Assert.Equal("Shirt", Entry("txtITEMS").GetAttribute("value"))
        Entry("txtIssuedQTY").Clear()
        Entry("txtIssuedQTY").SendKeys("5")
        Entry("chkIron").Click()
        Click(Entry("imgAdd"))
        Dim shown = Lines()
        Assert.Equal(2, shown.Count)
        Assert.Equal({"1", "Shirt", "5"}, shown(0).Take(3))
        ' Unticking ironing drops its amount to 0.00, which leaves 5 × 12.50 = 62.50 as the total.
        Assert.Equal({"62.50", "0.00", "62.50"}, shown(0).Skip(6).Take(3))
        Assert.Equal("Apron", shown(1)(1))
    End Sub

    ' Delete drops the line and numbers the others again.
    <Fact>
    Public Sub DeleteDropsTheLine()
        AddItem("Shi", 3)
        AddItem("Apr", 1)
        Click(Driver.FindElements(By.CssSelector("input[title='Delete Row']"))(0))
        Dim shown = Lines()
        Assert.Single(shown)
        ' The remaining line, second before, is renumbered 1.
        Assert.Equal({"1", "Apron"}, shown(0).Take(2))
    End Sub

    ' The entry row's clear button empties it.
    <Fact>
    Public Sub ClearEmptiesTheEntryRow()
        Choose(Entry("txtITEMS"), "Coa")
        Entry("txtIssuedQTY").SendKeys("4")
        Click(Entry("imgClear"))
        Assert.Equal("", Entry("txtITEMS").GetAttribute("value"))
        Assert.Equal("", Entry("txtIssuedQTY").GetAttribute("value"))
        Assert.Equal("", Entry("txtWashingRate").GetAttribute("value"))
        Assert.Equal("", Entry("txtTotalAmt").GetAttribute("value"))
        Click(Entry("imgAdd"))
        Assert.Equal("Item Name cannot be blank", TakeMessage())
    End Sub

    ' Return shows the returned quantity column, drops the lines entered, and checks the returned quantity.
    <Fact>
    Public Sub SwitchingToReturnDropsLinesAndShowsReturnColumns()
        AddItem("Shi", 3)
        SelectType("R")
        Assert.Empty(Lines())
        Assert.True(Entry("txtReturnedQty").Displayed)
        Assert.False(Entry("txtIssuedQTY").Displayed)
        Choose(Entry("txtITEMS"), "Shi")
        Click(Entry("imgAdd"))
        Assert.Equal("Returned Quantity Should not be zero", TakeMessage())
        AddItem("Shi", 2, "txtReturnedQty")
        Assert.Equal({"1", "Shirt", "", "2"}, Lines()(0).Take(4))
        ' The total is 2 × (12.50 + 5.00) = 35.00, priced from the returned quantity.
        Assert.Equal("35.00", Lines()(0)(8))
    End Sub
End Class
