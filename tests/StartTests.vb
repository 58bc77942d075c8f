<Collection("Site")>
Public Class StartTests
    Inherits BrowserTest

    ' Without a signed-in user the page sends the user to sign in, then back to the page.
    <Fact>
    Public Sub WithoutSessionSendsToSignInFirst()
        Driver.Navigate().GoToUrl(Site.PageUrl)
        Assert.Contains("/stubs/SignIn.aspx?ReturnUrl=", Driver.Url)
        Assert.Empty(Driver.FindElements(By.Id("cmbType")))
        Driver.FindElement(By.Id("UserCode")).SendKeys("TESTER")
        Driver.FindElement(By.Id("SignIn")).Click()
        Wait.Until(Function(d) d.FindElements(By.Id("cmbType")).Count > 0)
        Assert.Equal(Site.PageUrl, Driver.Url)
    End Sub

    ' A new document: empty item list with its entry row, Doc # kept back until saved.
    <Fact>
    Public Sub NewDocumentShowsEntryRowAndNoLines()
        OpenSignedIn()
        Assert.Empty(Lines())
        Assert.True(Entry("txtITEMS").Displayed)
        Assert.True(Entry("txtIssuedQTY").Displayed)
        Assert.False(Entry("txtReturnedQty").Displayed)
        Assert.Empty(Driver.FindElements(By.Id("tdDoc")))
        Assert.Equal("Issue", Driver.FindElement(By.CssSelector("#cmbType option:checked")).Text)
        Assert.Equal(Driver.FindElement(By.Id("txtDate")), Driver.SwitchTo().ActiveElement())
    End Sub
End Class
