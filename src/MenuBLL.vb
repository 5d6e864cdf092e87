Namespace Cylaza.Mediware.CAS.Domain
    Public Class MenuBLL
        ' The user's menu rights in that clinic and module, one row each (CMENU_UNIQUEID).
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String,
                                        ByVal moduleCode As String, ByVal menuType As String, ByVal menuId As String) As DataTable
            Return GetTable("SELECT CMENU_UNIQUEID FROM user_menu WHERE Mh_Code = @p0 AND UserCode = @p1 AND Module = @p2",
                            hoCode, userCode, moduleCode)
        End Function
    End Class
End Namespace
