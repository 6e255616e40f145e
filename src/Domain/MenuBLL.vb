Namespace Cylaza.Mediware.CAS.Domain
    Public Class MenuBLL

        ''' <summary>
        ''' The menus of a module and type (E menu items, S special rights) that the user has rights
        ''' to in the hospital, in the category (PM patient menu, DM discharge menu, "" all), each
        ''' group's items together.
        ''' </summary>
        Public Function GetUserMenuData(ByVal HoCode As String, ByVal UserCode As String, ByVal UserName As String, ByVal ModuleCode As String, ByVal MenuType As String, ByVal Category As String) As DataTable
            Return GetTable("SELECT m.menuid, m.menuname, m.menuurl, m.menugroupid, g.menugroup, m.cmenu_uniqueid" &
                            " FROM menu m JOIN menu_group g ON g.menugroupid = m.menugroupid" &
                            " JOIN user_menu_rights r ON r.menuid = m.menuid AND r.ho_code = @p0 AND r.user_code = @p1" &
                            " WHERE m.cmodule = @p2 AND m.menutype = @p3 AND (@p4 = '' OR m.category = @p4)" &
                            " ORDER BY g.sortorder, g.menugroupid, m.sortorder, m.menuid",
                            HoCode, UserCode, ModuleCode, MenuType, If(Category, ""))
        End Function

        Public Function GetMenuFromUniqId(ByVal UniqueId As String, ByVal ModuleCode As String) As DataTable
            Return GetTable("SELECT * FROM menu WHERE cmenu_uniqueid = @p0 AND cmodule = @p1", UniqueId, ModuleCode)
        End Function

    End Class
End Namespace
