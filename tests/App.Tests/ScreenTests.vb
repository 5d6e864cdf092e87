' Sign-in guard, opening the screen, search, change of clinic (rows from tests/seed.sql).
Public Class ScreenTests
    <Fact>
    Public Sub SignInGuardSendsToSignInPageAndBack()
        ' Redirects are not followed, so that the 302 and its Location can be checked.
        Dim client As HttpClient = NewClient(followRedirects:=False)
        Dim guard As HttpResponseMessage = client.GetAsync(PagePath).Result
        Assert.Equal(HttpStatusCode.Found, guard.StatusCode)
        Dim login As String = guard.Headers.Location.OriginalString
        Assert.StartsWith("/stubs/Login.aspx?ReturnUrl=", login)

        ' Adding the sign-in fields to the return link signs in and redirects back to exactly
        ' PagePath.
        Dim back As HttpResponseMessage = client.GetAsync(login & "&" & SignInFields("U1")).Result
        Assert.Equal(PagePath, back.Headers.Location.OriginalString)
        Assert.Contains("RptrStoreRequestTable", GetText(client, PagePath))
    End Sub

    <Fact>
    Public Sub OpenWithMultiClinicRightListsTheSessionOutletsWeek()
        Dim html As String = GetText(SignIn("U1"), PagePath)
        ' The from-date defaults to a week ago and is read-only, so only the picker can change it.
        Assert.Contains("id=""txtFDate"" type=""text"" readonly=""readOnly"" class=""Mandatory"" tabindex=""1"" style=""width: 100px;"" value=""" & Format(Date.Today.AddDays(-7), "dd/MM/yyyy") & """", html)
        Assert.Contains("value=""" & Format(Date.Today, "dd/MM/yyyy") & """", html)
        ' For U1, the session clinic and outlet come preselected, and only 000101 falls within the
        ' session outlet and the week.
        Assert.Equal({"--Select--", "*North Clinic", "South Clinic"}, Options(html, "ddlClinic"))
        Assert.Equal({"--All--", "*Main Pharmacy", "Ward Store"}, Options(html, "ddlOutlet"))
        Assert.Equal({"000101"}, Rows(html))
    End Sub

    <Fact>
    Public Sub OpenWithoutMultiClinicRightHidesPickersAndListsEveryOutlet()
        ' Without the right, U2 gets no drop-downs and rows from every outlet; their order is not
        ' fixed, so they are sorted before comparing.
        Dim html As String = GetText(SignIn("U2"), PagePath)
        Assert.DoesNotContain("<select", html)
        Assert.DoesNotContain("Span3", html)
        Assert.Equal({"000101", "000102", "000201"}, Rows(html).OrderBy(Function(r) r).ToArray())
    End Sub

    <Fact>
    Public Sub SearchFiltersByDatesOutletAndPaddedRequisitionNo()
        Dim client As HttpClient = SignIn("U1")
        Dim html As String = GetText(client, PagePath)
        Dim monthAgo As String = Format(Date.Today.AddDays(-30), "dd/MM/yyyy")
        ' Moving the from-date 30 days back adds 000103 to the list.
        Assert.Equal({"000103", "000101"}, Rows(PostText(client, html, "txtFDate", monthAgo, "imgsearch", "Search")))
        Assert.Equal({"000102"}, Rows(PostText(client, html, "ddlOutlet", "OU02", "imgsearch", "Search")))
        ' "102" is padded to six digits, both for the search and in the box shown afterwards.
        Dim padded As String = PostText(client, html, "ddlOutlet", "--All--", "txtdocno", "102", "imgsearch", "Search")
        Assert.Equal({"000102"}, Rows(padded))
        Assert.Contains("value=""000102""", padded)
    End Sub

    <Fact>
    Public Sub SearchWarnsWithoutClinicAndWithoutRows()
        Dim client As HttpClient = SignIn("U1")
        Dim html As String = GetText(client, PagePath)
        ' With no clinic chosen, the search warns and lists nothing.
        Dim noClinic As String = PostText(client, html, "ddlClinic", "--Select--", "imgsearch", "Search")
        Assert.Contains("ShowError('Warning','Select a clinic');", noClinic)
        Assert.Empty(Rows(noClinic))
        Dim noRows As String = PostText(client, html, "txtdocno", "999", "imgsearch", "Search")
        ' The expected text keeps the message's trailing space.
        Assert.Contains("ShowError('Warning','No data found ');", noRows)
        Assert.Empty(Rows(noRows))
    End Sub

    <Fact>
    Public Sub ChangingClinicRefillsOrEmptiesTheOutlets()
        Dim client As HttpClient = SignIn("U1")
        Dim html As String = GetText(client, PagePath)
        ' Posting __EVENTTARGET as ddlClinic acts like the drop-down's auto-postback; MH02 refills
        ' the outlets with --All-- selected, and --Select-- leaves only --Select--.
        Assert.Equal({"*--All--", "South Pharmacy"}, Options(PostText(client, html, "__EVENTTARGET", "ddlClinic", "ddlClinic", "MH02"), "ddlOutlet"))
        Assert.Equal({"--Select--"}, Options(PostText(client, html, "__EVENTTARGET", "ddlClinic", "ddlClinic", "--Select--"), "ddlOutlet"))
    End Sub
End Class
