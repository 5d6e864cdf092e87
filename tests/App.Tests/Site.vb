' Talks to the site that test.sh starts (SITE_URL), as a browser would: cookies, sign-in, postbacks.
Public Module Site
    Public ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Public Const PagePath As String = "/src/StoreRequisitionStatus.aspx"

    Public Function NewClient(Optional ByVal followRedirects As Boolean = True) As HttpClient
        Dim handler As New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = followRedirects}
        Return New HttpClient(handler) With {.BaseAddress = New Uri(BaseUrl)}
    End Function

    ' The stand-in's sign-in fields: clinic MH01, outlet OU01; U1 has the ALLOW_MULTICLINIC right, U2 not.
    Public Function SignInFields(ByVal userCode As String) As String
        Return "UserCode=" & userCode & "&UserName=Tester&HoCode=MH01&IndentOutletCode=OU01"
    End Function

    Public Function SignIn(ByVal userCode As String) As HttpClient
        Dim client As HttpClient = NewClient()
        client.GetAsync("/stubs/Login.aspx?" & SignInFields(userCode)).Result.EnsureSuccessStatusCode()
        Return client
    End Function

    Public Function GetText(ByVal client As HttpClient, ByVal url As String) As String
        Return client.GetStringAsync(url).Result
    End Function

    ' Posts the page back as a browser does, with its fields' values but for the given name/value pairs.
    Public Function PostBack(ByVal client As HttpClient, ByVal html As String, ByVal ParamArray fields() As String) As HttpResponseMessage
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(html, "<input[^>]* type=""(?:hidden|text)""[^>]*>")
            form(Regex.Match(m.Value, "name=""([^""]*)""").Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(m.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For Each m As Match In Regex.Matches(html, "<select name=""([^""]+)"".*?</select>", RegexOptions.Singleline)
            Dim picked As Match = Regex.Match(m.Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not picked.Success Then picked = Regex.Match(m.Value, "<option value=""([^""]*)""")
            form(m.Groups(1).Value) = WebUtility.HtmlDecode(picked.Groups(1).Value)
        Next
        For i As Integer = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Dim response As HttpResponseMessage = client.PostAsync(PagePath, New FormUrlEncodedContent(form)).Result
        response.EnsureSuccessStatusCode()
        Return response
    End Function

    Public Function PostText(ByVal client As HttpClient, ByVal html As String, ByVal ParamArray fields() As String) As String
        Return PostBack(client, html, fields).Content.ReadAsStringAsync().Result
    End Function

    ' The requisition numbers listed, in order.
    Public Function Rows(ByVal html As String) As String()
        Return Regex.Matches(html, "hidReqNo[^>]*value=""([^""]*)""").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ' A drop-down's option texts; the selected one is marked with a leading "*".
    Public Function Options(ByVal html As String, ByVal name As String) As String()
        Dim list As Match = Regex.Match(html, "<select name=""" & name & """.*?</select>", RegexOptions.Singleline)
        Return Regex.Matches(list.Value, "<option( selected=""selected"")?[^>]*>([^<]*)</option>").
            Select(Function(m) If(m.Groups(1).Success, "*", "") & m.Groups(2).Value).ToArray()
    End Function
End Module
