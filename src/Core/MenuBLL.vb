Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The menu rights users hold.
    ''' </summary>
    Public Class MenuBLL
        ''' <summary>
        ''' CMENU_UNIQUEID of each right the user holds in the module and menu type; a blank filter
        ''' gives all of them, else only the right it names.
        ''' </summary>
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String,
                                        ByVal moduleCode As String, ByVal menuType As String, ByVal filter As String) As DataTable
            Return Query("SELECT cmenu_uniqueid FROM user_menu_rights WHERE ho_code = @ho AND user_code = @user " &
                         "AND module_code = @module AND menu_type = @type AND (@filter = '' OR cmenu_uniqueid = @filter)",
                         "ho", hoCode, "user", userCode, "module", moduleCode, "type", menuType, "filter", filter)
        End Function
    End Class
End Namespace
