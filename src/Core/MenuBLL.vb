Namespace Cylaza.Mediware.CAS.Core
    Public Class MenuBLL
        ''' <summary>
        ''' The menu entries of ModuleCode that the user has rights to in the hospital HoCode, of the
        ''' kind MenuType ("E" side menu, "S" with Position "TM" top menu), grouped by MenuGroupId in
        ''' display order.
        ''' </summary>
        Public Function GetUserMenuData(ByVal HoCode As String, ByVal UserCode As String, ByVal UserName As String, ByVal ModuleCode As String, ByVal MenuType As String, ByVal Position As String) As DataTable
            Return GetDataTable("SELECT g.wmg_id AS ""MenuGroupId"", g.wmg_name AS ""MenuGroup"", m.wmc_id AS ""MenuId"", m.wmc_name AS ""MenuName"", " &
                                "m.wmc_url AS ""MenuUrl"", m.wmc_report_code AS ""ReportCode"", m.wmc_module AS ""Module"", m.wmc_toolbutton AS ""WMC_TOOLBUTTON"" " &
                                "FROM web_menu_config m JOIN web_menu_group g ON g.wmg_id = m.wmc_group_id " &
                                "JOIN web_user_menu r ON r.wum_menu_id = m.wmc_id AND r.wum_mh_code = @p0 AND r.wum_user_code = @p1 " &
                                "WHERE m.wmc_module = @p2 AND m.wmc_type = @p3 AND m.wmc_position = @p4 " &
                                "ORDER BY g.wmg_order, g.wmg_id, m.wmc_order, m.wmc_id", HoCode, UserCode, ModuleCode, MenuType, Position)
        End Function
    End Class
End Namespace
