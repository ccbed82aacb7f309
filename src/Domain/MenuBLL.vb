Namespace Cylaza.Mediware.CAS.Domain

    ' The menu rights of the user_menu table.
    Public Class MenuBLL

        ' The menu entries (CMENU_UNIQUEID) that this user of this hospital may open in that module, of that type.
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String,
                                        ByVal moduleName As String, ByVal menuType As String, ByVal parent As String) As DataTable
            Return Fill(Command("SELECT cmenu_uniqueid FROM user_menu WHERE mh_code = @mh AND us_code = @us " & _
                "AND module = @module AND menu_type = @type", "mh", hoCode, "us", userCode, "module", moduleName, "type", menuType))
        End Function

    End Class

End Namespace
