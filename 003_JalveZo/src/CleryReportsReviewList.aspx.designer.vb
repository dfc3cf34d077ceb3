Partial Public Class CleryReportsReviewList

    '''<summary>
    '''lblStatusMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStatusMessage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''grdReportsBrowse control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grdReportsBrowse As Global.System.Web.UI.WebControls.DataGrid
End Class
