Option Strict On
Option Explicit On


Partial Public Class InvestigationReports

    '''<summary>
    '''lblSelectReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSelectReport As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkGroupIndependent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkGroupIndependent As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''rdbtnReports control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rdbtnReports As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''trOfficer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents trOfficer As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''ddOfficer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOfficer As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''btnGetReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnGetReport As Global.System.Web.UI.WebControls.Button
End Class
