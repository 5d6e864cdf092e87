<%@ Page Language="VB" %>
<%-- Sign-in stand-in: puts the user's fields, from the form or the query string, into the session
     and goes back to the page that asked for sign-in (ReturnUrl), else to the screen. --%>
<script runat="server">
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        If Request("UserCode") <> "" Then
            For Each field As String In New String() {"UserCode", "UserName", "HoCode", "IndentOutletCode"}
                Session(field) = Request(field)
            Next
            Response.Redirect(If(Request.QueryString("ReturnUrl"), "~/src/StoreRequisitionStatus.aspx"))
        End If
    End Sub
</script>
<!DOCTYPE html>
<html>
<body>
    <form method="post">
        User code <input name="UserCode" /> User name <input name="UserName" />
        Clinic <input name="HoCode" /> Outlet <input name="IndentOutletCode" />
        <input type="submit" value="Sign in" />
    </form>
</body>
</html>
