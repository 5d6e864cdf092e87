' The browser side, in headless Debian chromium, through chromium-driver, signed in through the stand-in as U1.
Public Class BrowserTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own browser, signed in
    ''' afresh.
    ''' </summary>
    Private ReadOnly driver As ChromeDriver
    Private ReadOnly wait As WebDriverWait

    Public Sub New()
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        ' The extra flags stop chromium's background network, update and sync traffic, so it does
        ' nothing beyond the pages the tests open.
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking", "--disable-component-update", "--disable-sync")
        driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
        wait = New WebDriverWait(driver, TimeSpan.FromSeconds(20))
        ' A partial postback can replace the rows while a wait reads them; the wait then reads them again.
        wait.IgnoreExceptionTypes(GetType(StaleElementReferenceException))
        ' The tests look up the screen's fields at once, so this sign-in must leave the browser on
        ' the requisition screen.
        driver.Navigate().GoToUrl(BaseUrl & "/stubs/Login.aspx?" & SignInFields("U1"))
    End Sub

    ''' <summary>
    ''' Quit closes every window, including any a test opened, and ends the driver process.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        driver.Quit()
    End Sub

    ''' <summary>
    ''' Reads one hidden hidReqNo value per listed row, in page order.
    ''' </summary>
    Private Function RowNumbers() As String()
        Return driver.FindElements(By.CssSelector("input[id*='hidReqNo']")).Select(Function(e) e.GetAttribute("value")).ToArray()
    End Function

    <Fact>
    Public Sub DatePickerSetsFromDateForSearchAndWorksAfterPartialPostback()
        Dim fromBox As IWebElement = driver.FindElement(By.Id("txtFDate"))
        fromBox.Click()
        ' The picker opens on the default from-date's month (today minus 7 days); "prev" then day
        ' 1 gives 01/MM/yyyy of the month before, and a January default gives 01/12 of the year
        ' before.
        driver.FindElement(By.CssSelector(".ui-datepicker-prev")).Click()
        driver.FindElement(By.XPath("//div[@id='ui-datepicker-div']//a[text()='1']")).Click()
        Assert.Equal(Format(Date.Today.AddDays(-7).AddMonths(-1), "01/MM/yyyy"), fromBox.GetAttribute("value"))
        driver.FindElement(By.Id("imgsearch")).Click()
        ' Row 000103 is listed only when the from-date reaches back a month, so its appearance
        ' shows that the search used the picked date.
        wait.Until(Function(d) RowNumbers().Contains("000103"))
        ' After the partial postback has replaced the rows, the to-date picker must still open.
        driver.FindElement(By.Id("txtTDate")).Click()
        Assert.True(driver.FindElement(By.Id("ui-datepicker-div")).Displayed)
    End Sub

    <Fact>
    Public Sub RequisitionNoTakesDigitsOnly()
        Dim docNo As IWebElement = driver.FindElement(By.Id("txtdocno"))
        ' "a1b2-" must come out as "12".
        docNo.SendKeys("a1b2-")
        Assert.Equal("12", docNo.GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub SearchWithoutRowsShowsNoDataFoundDialog()
        ' No requisition is numbered 999; the dialog appears only after the postback returns, so
        ' the wait polls for a displayed one.
        driver.FindElement(By.Id("txtdocno")).SendKeys("999")
        driver.FindElement(By.Id("imgsearch")).Click()
        Dim dialog As IWebElement = wait.Until(Function(d) d.FindElements(By.CssSelector(".ui-dialog")).FirstOrDefault(Function(e) e.Displayed))
        Assert.Contains("No data found", dialog.Text)
        Assert.Contains("Warning", dialog.Text)
    End Sub

    <Fact>
    Public Sub RowClickShowsDetailsAndViewPreviousGoesBack()
        Dim list As IWebElement = driver.FindElement(By.Id("tblStoreRequest"))
        ' The first clickable row of the default list is requisition 000101.
        list.FindElement(By.CssSelector("tr[onclick]")).Click()
        Dim details As IWebElement = driver.FindElement(By.Id("divDisplay"))
        Assert.True(details.Displayed)
        Assert.Contains("000101", details.Text)
        Assert.Contains("Pending", details.Text)
        Assert.False(list.Displayed)
        driver.FindElement(By.Id("viewList")).Click()
        Assert.True(list.Displayed)
        Assert.False(details.Displayed)
        Assert.False(driver.FindElement(By.Id("viewList")).Displayed)
    End Sub

    <Fact>
    Public Sub CloseButtonClosesTheWindow()
        ' The page is opened in a window the script itself created, because browsers let
        ' window.close shut only such windows; the wait then expects just the first window to
        ' remain.
        driver.ExecuteScript("window.open(location.href, 'screen');")
        driver.SwitchTo().Window(driver.WindowHandles.Last())
        driver.FindElement(By.Id("CloseButton")).Click()
        wait.Until(Function(d) d.WindowHandles.Count = 1)
    End Sub
End Class
