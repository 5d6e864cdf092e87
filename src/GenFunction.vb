Namespace Cylaza.Mediware.CAS.Domain
    Public Class GenFunction
        ' With no signed-in user, sends the request to web.config's sign-in page, which returns to it.
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserCode") Is Nothing Then
                context.Response.Redirect(FormsAuthentication.LoginUrl & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ' Runs the script in the browser after a full load and after each partial postback.
        ' runAlways: register it under a key of its own, so it runs even when the same script is already registered.
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal runAlways As Boolean)
            Dim key As String = If(runAlways, Guid.NewGuid().ToString(), script)
            ScriptManager.RegisterStartupScript(page, page.GetType(), key, script, True)
        End Sub

        Public Sub ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String)
            value = Date.ParseExact(text, format, CultureInfo.InvariantCulture)
        End Sub

        ' Requests that log at the same time take turns: the file opens for one writer at a time.
        Private Shared ReadOnly logLock As New Object

        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal source As String, ByVal details As String)
            Dim line As String = String.Join(" ", Format(Now, "yyyy-MM-dd HH:mm:ss"), message, source, details, ex.ToString())
            SyncLock logLock
                File.AppendAllText(HttpContext.Current.Server.MapPath("~/App_Data/ErrorLog.txt"), line & vbCrLf)
            End SyncLock
        End Sub
    End Class
End Namespace
