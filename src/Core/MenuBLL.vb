Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>The menu rights of the signed-in user.</summary>
    Public Class MenuBLL
        ''' <summary>One row a right (column CMENU_UNIQUEID) that the user holds in the module.</summary>
        Public Function GetUserMenuData(hoCode As String, userCode As String, userName As String, moduleCode As String, menuType As String, menuGroup As String) As DataTable
            Return Db.Fill("SELECT cmenu_uniqueid FROM usermenu WHERE ho_code = @p0 AND us_code = @p1 AND mdc_code = @p2", hoCode, userCode, moduleCode)
        End Function
    End Class
End Namespace
