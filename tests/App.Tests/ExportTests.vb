' The XLS, Word and posted-list exports, with the hospital's header and the printed user.
Public Class ExportTests
    ''' <summary>
    ''' Every export must carry the given file name, the hospital header and the printed user; the
    ''' body is returned so that callers can read its rows.
    ''' </summary>
    Private Shared Function Export(ByVal response As HttpResponseMessage, ByVal fileName As String) As String
        Assert.Equal(fileName, response.Content.Headers.ContentDisposition.FileName)
        Dim content As String = response.Content.ReadAsStringAsync().Result
        Assert.Contains("<b>CITY HOSPITAL</b><br/>12 Harbour Road<br />555-0100", content)
        Assert.Matches("Printed User :.*Tester", content)
        Return content
    End Function

    ' Searches every outlet of the session clinic, then posts the button and checks that the list is exported.
    Private Shared Sub AssertExportsTheSearch(ByVal button As String, ByVal value As String, ByVal fileName As String)
        Dim client As HttpClient = SignIn("U1")
        ' The export postback is made from the search's result page, so it carries the outlet
        ' choice and the listed rows of that search.
        Dim searched As String = PostText(client, GetText(client, PagePath), "ddlOutlet", "--All--", "imgsearch", "Search")
        ' Both outlets' requisitions are expected, 000102 before 000101.
        Assert.Equal({"000102", "000101"}, Rows(Export(PostBack(client, searched, button, value), fileName)))
    End Sub

    <Fact>
    Public Sub XlsThroughMsgButtonExportsTheCurrentSearch()
        AssertExportsTheSearch("MsgButton", "", "RequisitionStatus.xls")
    End Sub

    <Fact>
    Public Sub WordExportsTheCurrentSearch()
        AssertExportsTheSearch("btnWord", "Word", "RequisitionStatus.doc")
    End Sub

    <Fact>
    Public Sub HiddenButtonExportsThePostedList()
        Dim client As HttpClient = SignIn("U1")
        Dim posted As String = "<table><tr><td>Posted row 42</td></tr></table>"
        ' The HTML posted in hdn_value is exported as it stands, so it contains no hidReqNo rows.
        Dim content As String = Export(PostBack(client, GetText(client, PagePath), "hidden_button", "", "hdn_value", posted), "PendingPrerequestList.doc")
        Assert.Contains(posted, content)
        Assert.Empty(Rows(content))
    End Sub
End Class
