''' <summary>
''' End-to-end tests of the page's search mode, which the constructor opens with the Search=Y query.
''' Each test seeds documents straight into the database through SeedDocument and Site.Query. It
''' then fills all four filter boxes with Search and reads the document numbers back from the grid
''' with GridDocNos. Document numbers come from a shared counter, so expectations are built from the
''' numbers SeedDocument returns, never from fixed values. Vendors from NewVendor keep vendor
''' searches from matching documents that other tests or earlier runs left behind.
''' </summary>
<Collection("Site")>
Public Class SearchTests
    Inherits BrowserTest

    Public Sub New()
        OpenSignedIn("?Search=Y")
    End Sub

    Private Sub Search(docNo As String, refDate As String, entryDate As String, vendor As String)
        For Each box In {("txtDocNoSearch", docNo), ("txtDateSearch", refDate), ("txtEntryDate", entryDate), ("txtVendorSearch", vendor)}
            ' Every call sets all four boxes, and empty strings clear them, so a filter from the
            ' previous search never carries over; values are set by script rather than typed.
            Driver.ExecuteScript("$('#' + arguments[0]).val(arguments[1])", box.Item1, box.Item2)
        Next
        Click(Driver.FindElement(By.Id("btnSearch")))
    End Sub

    Private Function GridDocNos() As String()
        ' Only rows styled grdItemStyle count, and the second cell of each holds the document
        ' number.
        Return Driver.FindElements(By.CssSelector("#grdList tr.grdItemStyle")).Select(Function(r) r.FindElements(By.TagName("td"))(1).Text).ToArray()
    End Function

    ''' <summary>A vendor of its own, so that a search by its name finds only this test's documents.</summary>
    Private Shared Function NewVendor() As String
        ' The code is "T" plus eight hex digits, nine characters, fresh on each call, so repeated
        ' runs against the same database do not collide.
        Dim code As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Site.Query("INSERT INTO ll_vendor VALUES (@p0, @p1)", code, "Test Vendor " & code)
        Return code
    End Function

    ' Each filter finds its document among others; cancelled ones and misses show "No data exists"; a bad date is refused.
    <Fact>
    Public Sub SearchFiltersSavedDocuments()
        Assert.True(Driver.FindElement(By.Id("txtDocNoSearch")).Displayed)
        ' In search mode the new-document date box is not rendered at all.
        Assert.Empty(Driver.FindElements(By.Id("txtDate")))
        Dim vendor As String = NewVendor()
        Dim byRefDate = SeedDocument("V001", "I", "IT01", 2, "IT02", 1)
        Dim byEntryDate = SeedDocument("V001", "I", "IT01", 1)
        Dim byVendor = SeedDocument(vendor, "R", "IT03", 4)
        ' Each part is derived from the serial with Mod, and the day stays within 1 to 28, so the
        ' date is valid for any month; serial 47 gives year 1990+17, month 1+11 and day 1+19, a
        ' year far from the fixed date SeedDocument stores.
        Dim refDate As New DateOnly(1990 + byRefDate Mod 30, 1 + byRefDate Mod 12, 1 + byRefDate Mod 28)
        Site.Query("UPDATE ll_uniform_irv_hdr SET uirvd_refdate = @p1 WHERE uirvn_serial = @p0", byRefDate, refDate)
        ' Only this document's entry time falls on refDate, and its reference date stays fixed, so
        ' each date search matches exactly one document.
        Site.Query("UPDATE ll_uniform_irv_hdr SET uirvd_entry_time = @p1 WHERE uirvn_serial = @p0", byEntryDate, refDate.ToDateTime(New TimeOnly(10, 30)))

        Search(byVendor.ToString(), "", "", "")
        Assert.Equal({byVendor.ToString()}, GridDocNos())
        Search("", refDate.ToString("dd/MM/yyyy"), "", "")
        Assert.Equal({byRefDate.ToString()}, GridDocNos())
        Dim row = Driver.FindElements(By.CssSelector("#grdList tr.grdItemStyle td")).Select(Function(c) c.Text).ToArray()
        ' The expected amounts follow from the master rates of IT01 and IT02.
        Assert.Equal({"Clean Wave Laundry", "2", "3", "0", "56.00", "56.00", "I"}, row.Skip(2).Take(7))
        Search("", "", refDate.ToString("dd/MM/yyyy"), "")
        Assert.Equal({byEntryDate.ToString()}, GridDocNos())
        ' Dropping the first three characters searches by part of the vendor code.
        Search("", "", "", vendor.Substring(3))
        Assert.Equal({byVendor.ToString()}, GridDocNos())

        Site.Query("UPDATE ll_uniform_irv_hdr SET uirvc_cancelled = 'Y' WHERE uirvn_serial = @p0", byVendor)
        Search(byVendor.ToString(), "", "", "")
        Assert.Equal("No data exists", TakeMessage())
        Assert.Empty(GridDocNos())
        ' An impossible day of month.
        Search("", "31/02/2026", "", "")
        Assert.Equal("Invalid Transaction Date", TakeMessage())
    End Sub

    ' More than ten documents page through the grid.
    <Fact>
    Public Sub GridPagesByTen()
        Dim vendor As String = NewVendor()
        ' Eleven documents with quantities 1 to 11, and the first page is expected to list the
        ' first ten in seeding order.
        Dim docs = Enumerable.Range(1, 11).Select(Function(i) SeedDocument(vendor, "I", "IT05", i)).ToArray()
        Search("", "", "", vendor)
        Assert.Equal(docs.Take(10).Select(Function(d) d.ToString()), GridDocNos())
        Click(Driver.FindElement(By.LinkText("2")))
        Assert.Equal({docs(10).ToString()}, GridDocNos())
    End Sub

    ' The grid's edit button opens the document in the form.
    <Fact>
    Public Sub EditOpensTheDocument()
        Dim docNo = SeedDocument("V002", "I", "IT04", 3)
        Search(docNo.ToString(), "", "", "")
        Click(Driver.FindElement(By.CssSelector("#grdList input[title=Edit]")))
        Assert.Equal(docNo.ToString(), Driver.FindElement(By.Id("txtDocNo")).GetAttribute("value"))
        Assert.Equal("Sparkle Linen Services", Driver.FindElement(By.Id("txtVendor")).GetAttribute("value"))
        Assert.Equal({"1", "Coat", "3"}, Lines()(0).Take(3))
        Assert.Empty(Driver.FindElements(By.Id("txtDocNoSearch")))
    End Sub

    ' Close leaves the search for a new document.
    <Fact>
    Public Sub CloseReturnsToANewDocument()
        ' The constructor has already opened search mode.
        Click(Driver.FindElement(By.Id("btnClose")))
        Assert.Empty(Driver.FindElements(By.Id("txtDocNoSearch")))
        Assert.True(Driver.FindElement(By.Id("txtDate")).Displayed)
        Assert.True(Entry("txtITEMS").Displayed)
        Assert.Empty(Lines())
    End Sub
End Class
