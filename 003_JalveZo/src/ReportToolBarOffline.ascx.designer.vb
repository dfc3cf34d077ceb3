Partial Public Class ReportToolBarOffline

    '''<summary>
    '''Link1 control.
    '''</summary>
    Protected WithEvents Link1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Link2 control.
    '''</summary>
    Protected WithEvents Link2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Link3 control.
    '''</summary>
    Protected WithEvents Link3 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''RadTabStrip1 control.
    '''</summary>
    Protected WithEvents RadTabStrip1 As Global.Telerik.WebControls.RadTabStrip

    '''<summary>
    '''Tab1 control.
    '''</summary>
    Protected WithEvents Tab1 As Global.Telerik.WebControls.Tab

    '''<summary>
    '''Tab2 control.
    '''</summary>
    Protected WithEvents Tab2 As Global.Telerik.WebControls.Tab

    '''<summary>
    '''Tab3 control.
    '''</summary>
    Protected WithEvents Tab3 As Global.Telerik.WebControls.Tab

    '''<summary>
    '''Tab4 control.
    '''</summary>
    Protected WithEvents Tab4 As Global.Telerik.WebControls.Tab
End Class
