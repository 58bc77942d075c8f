Imports System.IO
Imports Npgsql
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI

''' <summary>
''' The started site: the README's start command (start.sh), run here when the page does not answer
''' yet and stopped after the tests, and its PostgreSQL database.
''' </summary>
Public Class Site
    Implements IDisposable

    Public Const PageUrl As String = "http://127.0.0.1:8080/Laundry/UniformIssueReceiptVendor.aspx"
    Public Const ConnectionString As String = "Host=127.0.0.1;Port=5433;Database=laundry;Username=postgres"
    ''' <summary>
    ''' Stays Nothing when the page already answered, so Dispose leaves a site that was started
    ''' elsewhere running.
    ''' </summary>
    Private ReadOnly started As Process

    Public Sub New()
        If Answers() Then Return
        ' Goes four folders up from the build output folder to reach the folder holding start.sh.
        Dim root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../.."))
        started = Process.Start(New ProcessStartInfo("bash", Path.Combine(root, "start.sh")) With {.RedirectStandardOutput = True, .UseShellExecute = False})
        ' Reads the script's output line by line until the line starting "The page:"; end of
        ' output before that means the script exited, and construction fails.
        Do
            Dim line As String = started.StandardOutput.ReadLine()
            If line Is Nothing Then Throw New InvalidOperationException("start.sh stopped before the page answered")
            If line.StartsWith("The page:") Then Exit Do
        Loop
        ' Keeps draining the output in the background so the script cannot block on a full pipe.
        Threading.Tasks.Task.Run(Sub() started.StandardOutput.ReadToEnd())
    End Sub

    Private Shared Function Answers() As Boolean
        Try
            Using client As New Net.Http.HttpClient()
                ' Any HTTP response, error statuses included, counts as answering; only a failed
                ' request, such as a refused connection, reaches the Catch and gives False.
                client.GetAsync(PageUrl).Wait()
                Return True
            End Using
        Catch
            Return False
        End Try
    End Function

    Public Shared Function Query(sql As String, ParamArray values As Object()) As DataTable
        Using con As New NpgsqlConnection(ConnectionString)
            con.Open()
            Using cmd As New NpgsqlCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, values(i))
                Next
                Dim tbl As New DataTable()
                tbl.Load(cmd.ExecuteReader())
                Return tbl
            End Using
        End Using
    End Function

    Public Shared Function Scalar(sql As String, ParamArray values As Object()) As Object
        Dim tbl = Query(sql, values)
        ' Nothing when the query returns no rows; otherwise the first column of the first row.
        Return If(tbl.Rows.Count = 0, Nothing, tbl.Rows(0)(0))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If started Is Nothing Then Return
        ' Sends SIGTERM to the script's process, then waits up to 30 seconds for it to exit.
        Process.Start("kill", "-TERM " & started.Id).WaitForExit()
        started.WaitForExit(30000)
    End Sub
End Class

''' <summary>
''' The xUnit collection fixture: one Site is built for all classes marked Collection("Site") and
''' disposed after them, and their tests do not run in parallel with each other.
''' </summary>
<CollectionDefinition("Site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of Site)
End Class

''' <summary>A headless Chromium on the page, with the steps a user takes.</summary>
Public MustInherit Class BrowserTest
    Implements IDisposable

    Protected ReadOnly Driver As ChromeDriver
    Protected ReadOnly Wait As WebDriverWait

    Protected Sub New()
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking", "--disable-component-update",
                             "--disable-sync", "--disable-quic", "--no-first-run", "--window-size=1400,1000",
                             "--user-data-dir=" & Directory.CreateTempSubdirectory("chromium").FullName)
        Driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
        Wait = New WebDriverWait(Driver, TimeSpan.FromSeconds(15))
    End Sub

    ''' <summary>Opens the page (with a query when given) and signs in through the sign-in stand-in.</summary>
    Protected Sub OpenSignedIn(Optional query As String = "", Optional hoCode As String = "HO01")
        Driver.Navigate().GoToUrl(Site.PageUrl & query)
        Driver.FindElement(By.Id("UserCode")).SendKeys("TESTER")
        Driver.FindElement(By.Id("HoCode")).SendKeys(hoCode)
        Driver.FindElement(By.Id("SignIn")).Click()
        ' Waits until the page form appears after sign-in, then until the page is idle.
        Wait.Until(Function(d) d.FindElements(By.Id("form1")).Count > 0)
        WaitForPostBack()
    End Sub

    Protected Sub WaitForPostBack()
        ' The page counts as idle only when the document has loaded, the ASP.NET AJAX script is
        ' present, no partial postback is running and jQuery has no pending requests.
        Wait.Until(Function(d) CBool(Driver.ExecuteScript("return document.readyState == 'complete' && window.Sys != null && " &
            "!Sys.WebForms.PageRequestManager.getInstance().get_isInAsyncPostBack() && $.active == 0")))
    End Sub

    Protected Function Entry(name As String) As IWebElement
        ' Matches ids that end in "_" plus the name, so prefixes added by naming containers do not
        ' matter.
        Return Driver.FindElement(By.CssSelector("[id$=_" & name & "]"))
    End Function

    ''' <summary>Types into a box with suggestions and chooses the first one offered.</summary>
    Protected Sub Choose(box As IWebElement, text As String)
        box.Clear()
        box.SendKeys(text)
        ' Waits up to the 15-second limit for a visible suggestion before clicking the first
        ' visible one.
        Wait.Until(Function(d) d.FindElements(By.CssSelector("ul.ui-autocomplete li a")).Any(Function(a) a.Displayed))
        Driver.FindElements(By.CssSelector("ul.ui-autocomplete li a")).First(Function(a) a.Displayed).Click()
    End Sub

    Protected Sub FillHeader(refDate As String, vendor As String)
        Driver.ExecuteScript("$('#txtDate').val(arguments[0])", refDate)
        Choose(Driver.FindElement(By.Id("txtVendor")), vendor)
    End Sub

    ''' <summary>Fills the entry row with an item and a quantity and presses Add.</summary>
    Protected Sub AddItem(item As String, qty As Integer, Optional qtyBox As String = "txtIssuedQTY")
        Choose(Entry("txtITEMS"), item)
        Entry(qtyBox).Clear()
        Entry(qtyBox).SendKeys(qty.ToString())
        Click(Entry("imgAdd"))
    End Sub

    Protected Sub SelectType(value As String)
        Driver.FindElement(By.CssSelector("#cmbType option[value=" & value & "]")).Click()
        WaitForPostBack()
    End Sub

    Protected Sub Click(element As IWebElement)
        element.Click()
        WaitForPostBack()
    End Sub

    ''' <summary>The text of the message dialog the page shows, closed after reading; Nothing when there is none.</summary>
    Protected Function TakeMessage() As String
        Dim boxes = Driver.FindElements(By.CssSelector(".MessageBox"))
        If boxes.Count = 0 Then Return Nothing
        ' Several open dialogs are joined with " | " into one string.
        Dim text As String = String.Join(" | ", boxes.Select(Function(b) b.Text))
        Driver.ExecuteScript("$('.MessageBox').dialog('close')")
        Return text
    End Function

    ''' <summary>The item lines shown: item name and each cell's text.</summary>
    Protected Function Lines() As List(Of String())
        ' The entry row is left out, so a document without lines gives an empty list.
        Return Driver.FindElements(By.CssSelector("#tblItems tbody tr:not(.EntryRow)")).
            Select(Function(r) r.FindElements(By.TagName("td")).Select(Function(c) c.Text.Trim()).ToArray()).ToList()
    End Function

    Protected Function NextDocNo() As Integer
        ' The number after the last one recorded for document type 5, or 1 when none is recorded.
        Return CInt(Site.Scalar("SELECT COALESCE((SELECT last_no FROM ll_doc_number WHERE doc_type = 5), 0) + 1"))
    End Function

    ''' <summary>Stores a document as the page saves one, remark "it's Bob's lot": the items with their quantities and master rates, both boxes ticked.</summary>
    Protected Shared Function SeedDocument(vendorCode As String, transType As String, ParamArray itemQuantities As Object()) As Integer
        ' Inserts the counter at 1 the first time; afterwards it adds one, and RETURNING gives the
        ' number just taken, the same counter NextDocNo reads.
        Dim docNo As Integer = CInt(Site.Scalar("INSERT INTO ll_doc_number VALUES (5, 1) ON CONFLICT (doc_type) DO UPDATE SET last_no = ll_doc_number.last_no + 1 RETURNING last_no"))
        ' The reference number equals the serial, and the entry time is the moment of seeding.
        Site.Query("INSERT INTO ll_uniform_irv_hdr (uirvn_serial, uirvn_reference_no, uirvd_refdate, uirvc_vendor_code, uirvc_remarks, uirvc_user, uirvc_mh_code, uirvd_entry_time) " &
                   "VALUES (@p0, @p0, DATE '2026-11-20', @p1, @p2, 'SEED', 'HO01', now())", docNo, vendorCode, "it's Bob's lot")
        For i As Integer = 0 To itemQuantities.Length - 1 Step 2
            ' The quantity goes into the third value for type "I" and the fourth for "R", with
            ' zero in the other. The amounts are the quantity times the wash rate, the iron rate
            ' and their sum. An item code missing from ll_item adds no line.
            Site.Query("INSERT INTO ll_uniform_irv_dtl SELECT @p0, @p1, item_code, @p2, @p3, @p4, 'HO01', 'Y', wash_rate, 'Y', iron_rate, @p5 * wash_rate, @p5 * iron_rate, @p5 * (wash_rate + iron_rate), @p6 " &
                       "FROM ll_item WHERE item_code = @p7", docNo, i \ 2 + 1, If(transType = "I", itemQuantities(i + 1), 0), If(transType = "R", itemQuantities(i + 1), 0),
                       vendorCode, CDec(itemQuantities(i + 1)), transType, itemQuantities(i))
        Next
        Return docNo
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Quit closes the browser and ends the driver session.
        Driver.Quit()
    End Sub
End Class
