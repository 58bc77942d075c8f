''' <summary>
''' Runs Save on the signed-in page and reads the tables directly to check the result. The tests
''' cover the header warnings, the pending entry row being saved as a line, and the stored header
''' and line values. They also check that the form clears and that the document counter moves on. A
''' refused Save must leave the counter where it was.
''' </summary>
<Collection("Site")>
Public Class SaveTests
    Inherits BrowserTest

    Public Sub New()
        OpenSignedIn()
    End Sub

    ' Save checks the header, adds the pending entry row, stores header and lines, and clears for the next number.
    <Fact>
    Public Sub SaveStoresTheDocumentAndClearsForTheNextNumber()
        Dim docNo As Integer = NextDocNo()
        AddItem("Shi", 3)
        Click(Driver.FindElement(By.Id("cmdSave")))
        ' The header is checked before anything is stored, even when a line has already been
        ' added.
        Assert.Contains("Reference Date cannot be blank", TakeMessage())

        FillHeader("05/12/2026", "Sparkle")
        Driver.FindElement(By.Id("txtRemarks")).SendKeys("Bob's weekly batch")
        Choose(Entry("txtITEMS"), "Trou")
        Entry("txtIssuedQTY").SendKeys("2")
        ' Unticking washing stores for_wash "N" and prices only ironing, giving 2 × 6.00 = 12.00
        ' on the second line.
        Entry("chkWash").Click()
        Click(Driver.FindElement(By.Id("cmdSave")))
        Assert.Equal("Data saved successfully", TakeMessage())

        Dim header = Site.Query("SELECT to_char(uirvd_refdate, 'DD/MM/YYYY'), uirvc_vendor_code, uirvc_remarks, uirvc_user, uirvc_mh_code FROM ll_uniform_irv_hdr WHERE uirvn_serial = @p0", docNo)
        ' The user and HO code come from the sign-in, not from the form.
        Assert.Equal({"05/12/2026", "V002", "Bob's weekly batch", "TESTER", "HO01"}, header.Rows(0).ItemArray)
        Dim saved = Site.Query("SELECT uirvn_listing_no, uirvc_item_code, uirvn_issued_qty, uirvc_for_wash, uirvc_for_iron, uirvn_wash_amount, uirvn_iron_amount, uirvn_total_amount, uirvc_trans_type " &
                               "FROM ll_uniform_irv_dtl WHERE uirvn_serial = @p0 ORDER BY 1", docNo)
        Assert.Equal(2, saved.Rows.Count)
        Assert.Equal({CObj(1), "IT01", 3, "Y", "Y", 37.5D, 15D, 52.5D, "I"}, saved.Rows(0).ItemArray)
        Assert.Equal({CObj(2), "IT02", 2, "N", "Y", 0D, 12D, 12D, "I"}, saved.Rows(1).ItemArray)

        Assert.Empty(Lines())
        Assert.Equal("", Driver.FindElement(By.Id("txtVendor")).GetAttribute("value"))
        ' The saved number becomes the counter's last value, so the next number is one higher.
        Assert.Equal(docNo + 1, NextDocNo())
    End Sub

    ' A blank vendor or no items stop Save with their warnings, and nothing is stored.
    <Fact>
    Public Sub SaveWithoutVendorOrItemsWarns()
        Dim docNo As Integer = NextDocNo()
        Driver.ExecuteScript("$('#txtDate').val('05/12/2026')")
        Click(Driver.FindElement(By.Id("cmdSave")))
        Dim message As String = TakeMessage()
        Assert.Contains("Vendor Name cannot be blank", message)
        Assert.Contains("Cannot be proceed since items not included", message)
        ' An unchanged next number shows that nothing was saved.
        Assert.Equal(docNo, NextDocNo())
    End Sub

    ' Clear empties the form for a new document.
    <Fact>
    Public Sub ClearEmptiesTheForm()
        FillHeader("05/12/2026", "City")
        AddItem("Cap", 4)
        Click(Driver.FindElement(By.Id("cmdClear")))
        Assert.Empty(Lines())
        Assert.Equal("", Driver.FindElement(By.Id("txtVendor")).GetAttribute("value"))
        Assert.Equal("", Driver.FindElement(By.Id("txtRemarks")).GetAttribute("value"))
    End Sub
End Class
