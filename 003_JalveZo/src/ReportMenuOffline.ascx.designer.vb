Partial Public Class ReportMenuOffline

    '''<summary>
    '''PlaceHolder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PlaceHolder As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''SqlConnection2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SqlConnection2 As Global.System.Data.SqlClient.SqlConnection

End Class
