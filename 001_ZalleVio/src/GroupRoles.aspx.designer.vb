Partial Public Class GroupRoles

    '''<summary>
    '''BannerPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BannerPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''WelcomeLabel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents WelcomeLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PagePanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PagePanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblAvailableModules control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAvailableModules As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblNoAvailableModules control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNoAvailableModules As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AvailableModulesStatusPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AvailableModulesStatusPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''AvailableModulesRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AvailableModulesRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''AvailableModulesPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AvailableModulesPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblModulesInThisGroup control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblModulesInThisGroup As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblNoModulesInThisGroup control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNoModulesInThisGroup As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ModulesInThisGroupStatusPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ModulesInThisGroupStatusPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''ModulesInThisGroupRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ModulesInThisGroupRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''ModulesInThisGroupPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ModulesInThisGroupPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''SqlConnection1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SqlConnection1 As Global.System.Data.SqlClient.SqlConnection

    '''<summary>
    '''Title control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Title As Global.System.Web.UI.WebControls.Label
End Class
