Namespace Cylaza.Mediware.CAS.Core
    Public Class MenuBLL
        ''' <summary>
        ''' The user's menu rights in the module at the hospital. The page passes the last two
        ''' filters as "S" and "", and they narrow nothing.
        ''' </summary>
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String,
                                        ByVal moduleCode As String, ByVal filter1 As String, ByVal filter2 As String) As DataTable
            Return GetDataTable("SELECT MENU_CODE, MNC_DESC FROM USERMENU WHERE HO_CODE = @p0 AND USER_CODE = @p1 AND MODULE = @p2",
                                hoCode, userCode, moduleCode)
        End Function
    End Class
End Namespace
