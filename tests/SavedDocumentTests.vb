''' <summary>
''' Opens saved documents the way the calling page does, inside its dialog frame. The tests check
''' what the page shows, what a re-save and a cancellation store, and that Print and Close act only
''' in the browser. The helpers sign in with a chosen HO code, enter the number and type on the
''' calling page, and switch into the page frame to wait for it to load. They cancel through
''' whichever control the HO's parameter shows. Seeded documents are checked by reading the tables
''' back.
''' </summary>
<Collection("Site")>
Public Class SavedDocumentTests
    Inherits BrowserTest

    ''' <summary>
    ''' This page hosts the laundry page in a dialog, and documents are opened from its form.
    ''' </summary>
    Private Const CallingPageUrl As String = "http://127.0.0.1:8080/stubs/CallingPage.html"

    ''' <summary>Signs in, then opens the page from the calling page's stand-in, inside its dialog.</summary>
    Private Sub OpenFromCallingPage(docNo As Integer, transType As String, Optional hoCode As String = "HO01")
        OpenSignedIn(hoCode:=hoCode)
        Driver.Navigate().GoToUrl(CallingPageUrl)
        ' Number 0 opens a blank page for a new document instead of a saved one.
        If docNo = 0 Then
            Driver.FindElement(By.Id("NewDocument")).Click()
            SwitchToPageFrame()
        Else
            Driver.FindElement(By.Id("DoctrNo")).SendKeys(docNo.ToString())
            Driver.FindElement(By.CssSelector("#TransType option[value=" & transType & "]")).Click()
            Reopen()
        End If
    End Sub

    ''' <summary>Opens the document typed into the calling page's stand-in again.</summary>
    Private Sub Reopen()
        Driver.SwitchTo().DefaultContent()
        Driver.FindElement(By.Id("OpenDocument")).Click()
        SwitchToPageFrame()
    End Sub

    Private Sub SwitchToPageFrame()
        Driver.SwitchTo().Frame(Wait.Until(Function(d) d.FindElement(By.Id("PageFrame"))))
        ' Waiting for the type box and then for the post-back makes sure the framed page has
        ' finished loading before a test touches it.
        Wait.Until(Function(d) d.FindElements(By.Id("cmbType")).Count > 0)
        WaitForPostBack()
    End Sub

    Private Sub CancelWith(reasonOrRemark As String)
        Click(Driver.FindElement(By.Id("cmdCancel")))
        ' The free-remark box is shown only when the HO's parameter asks for it; otherwise the
        ' reason is picked from the list by its text.
        If Driver.FindElement(By.Id("txtCancellationRemark")).Displayed Then
            Driver.FindElement(By.Id("txtCancellationRemark")).SendKeys(reasonOrRemark)
        Else
            Driver.FindElement(By.XPath("//select[@id='ddlRemarks']/option[text()='" & reasonOrRemark & "']")).Click()
        End If
        Driver.FindElement(By.Id("CancelConfirm")).Click()
        ' A message box appears after the confirm whether the cancel succeeds or is refused.
        Wait.Until(Function(d) d.FindElements(By.CssSelector(".MessageBox")).Count > 0)
    End Sub

    ' A saved document opened from the calling page: header and lines, locked header, Print, reasons.
    <Fact>
    Public Sub OpenShowsTheSavedDocumentLocked()
        ' The seeded return document has two lines, read back in listing order.
        Dim docNo As Integer = SeedDocument("V003", "R", "IT04", 2, "IT03", 5)
        OpenFromCallingPage(docNo, "R")
        Assert.Equal(docNo.ToString(), Driver.FindElement(By.Id("txtDocNo")).GetAttribute("value"))
        Assert.Equal("20/11/2026", Driver.FindElement(By.Id("txtDate")).GetAttribute("value"))
        Assert.Equal("City Dry Cleaners", Driver.FindElement(By.Id("txtVendor")).GetAttribute("value"))
        Assert.Equal("it's Bob's lot", Driver.FindElement(By.Id("txtRemarks")).GetAttribute("value"))
        Assert.Equal("R", Driver.FindElement(By.Id("cmbType")).GetAttribute("value"))
        ' An opened document keeps its date, vendor and type locked.
        Assert.All({"txtDate", "txtVendor", "cmbType"}, Sub(id) Assert.False(Driver.FindElement(By.Id(id)).Enabled))
        Dim shown = Lines()
        Assert.Equal({"1", "Coat", "2"}, {shown(0)(0), shown(0)(1), shown(0)(3)})
        Assert.Equal("80.00", shown(0)(8))
        Assert.Equal("Apron", shown(1)(1))
        Assert.True(Driver.FindElement(By.Id("btnPrint")).Displayed)
        ' The reason list is filled for HO01, whose parameter selects listed reasons.
        Assert.Equal(3, Driver.FindElements(By.CssSelector("#ddlRemarks option")).Count)
    End Sub

    ' Lines changed on an opened document replace the saved ones under the same number; the entry time stays.
    <Fact>
    Public Sub UpdateReplacesTheSavedLines()
        Dim docNo As Integer = SeedDocument("V001", "I", "IT01", 1, "IT02", 2)
        ' A fixed entry time lets the test see that the re-save leaves it untouched.
        Site.Query("UPDATE ll_uniform_irv_hdr SET uirvd_entry_time = TIMESTAMP '2026-11-21 09:30' WHERE uirvn_serial = @p0", docNo)
        OpenFromCallingPage(docNo, "I")
        Click(Driver.FindElements(By.CssSelector("input[title='Delete Row']"))(0))
        AddItem("Cap", 6)
        Click(Driver.FindElement(By.Id("cmdSave")))
        Assert.Equal("Data saved successfully", TakeMessage())
        ' count(*) returns a bigint, hence the Long 1. The row must still carry its reference
        ' date, vendor and fixed entry time.
        Assert.Equal(1L, Site.Scalar("SELECT count(*) FROM ll_uniform_irv_hdr WHERE uirvn_serial = @p0 AND uirvd_refdate = DATE '2026-11-20' AND uirvc_vendor_code = 'V001' " &
                                  "AND uirvd_entry_time = TIMESTAMP '2026-11-21 09:30'", docNo))
        Assert.Equal("it's Bob's lot", CStr(Site.Scalar("SELECT uirvc_remarks FROM ll_uniform_irv_hdr WHERE uirvn_serial = @p0", docNo)))
        Dim saved = Site.Query("SELECT uirvc_item_code, uirvn_issued_qty FROM ll_uniform_irv_dtl WHERE uirvn_serial = @p0 ORDER BY uirvn_listing_no", docNo)
        ' The first saved line was deleted, so the second comes first, followed by the added one.
        Assert.Equal({"IT02", "IT05"}, saved.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal(6, saved.Rows(1)(1))
    End Sub

    ' Cancel with a reason from the list; a second cancel is refused.
    <Fact>
    Public Sub CancelWithAReasonThenAgainIsRefused()
        Dim docNo As Integer = SeedDocument("V002", "I", "IT01", 1)
        OpenFromCallingPage(docNo, "I")
        Assert.False(Driver.FindElement(By.Id("txtCancellationRemark")).Displayed)
        CancelWith("Duplicate document")
        Assert.Equal("Uniform Request Cancelled", TakeMessage())
        Assert.Equal({"Y", "TESTER", "Duplicate document"}, Site.Query("SELECT uirvc_cancelled, uirvc_cancel_user, uirvc_cancel_reason FROM ll_uniform_irv_hdr WHERE uirvn_serial = @p0", docNo).Rows(0).ItemArray)
        Driver.SwitchTo().DefaultContent()
        ' Cancelling closes the calling page's dialog, and the test waits for that before opening
        ' the document again.
        Wait.Until(Function(d) Not CBool(Driver.ExecuteScript("return $('#CallingPageDiv').dialog('isOpen')")))
        Reopen()
        CancelWith("Duplicate document")
        ' The repeat is refused because the document is already marked cancelled.
        Assert.Equal("Unable to Cancel Uniform Request", TakeMessage())
    End Sub

    ' Where the HO's laundry parameter is N, the cancellation takes a free remark.
    <Fact>
    Public Sub CancelWithAFreeRemark()
        Dim docNo As Integer = SeedDocument("V002", "I", "IT01", 1)
        OpenFromCallingPage(docNo, "I", "HO02")
        ' No reason list is loaded for HO02.
        Assert.Empty(Driver.FindElements(By.CssSelector("#ddlRemarks option")))
        CancelWith("Vendor closed for the week")
        Assert.Equal("Uniform Request Cancelled", TakeMessage())
        Assert.Equal("Vendor closed for the week", CStr(Site.Scalar("SELECT uirvc_cancel_reason FROM ll_uniform_irv_hdr WHERE uirvn_serial = @p0", docNo)))
    End Sub

    ' Print prints from the browser, without a postback.
    <Fact>
    Public Sub PrintPrintsWithoutPostBack()
        OpenFromCallingPage(SeedDocument("V001", "I", "IT03", 1), "I")
        ' window.print is replaced by a counter, and the start of any partial post-back sets a
        ' flag. This lets the test count prints and detect post-backs.
        Driver.ExecuteScript("window.printed = 0; window.print = function () { window.printed++; };" &
                             "Sys.WebForms.PageRequestManager.getInstance().add_beginRequest(function () { window.posted = true; });")
        Driver.FindElement(By.Id("btnPrint")).Click()
        Assert.Equal(1L, Driver.ExecuteScript("return window.printed"))
        ' The flag stays unset when no post-back began.
        Assert.Null(Driver.ExecuteScript("return window.posted"))
    End Sub

    ' Close closes the calling page's dialog.
    <Fact>
    Public Sub CloseClosesTheCallingPagesDialog()
        ' A blank new-document page is enough to test Close.
        OpenFromCallingPage(0, "I")
        Click(Driver.FindElement(By.Id("cmdClose")))
        Driver.SwitchTo().DefaultContent()
        Assert.False(CBool(Driver.ExecuteScript("return $('#CallingPageDiv').dialog('isOpen')")))
    End Sub
End Class
