Option Strict On
Option Explicit On


Partial Public Class EntityWarrantReports

    '''<summary>
    '''ReportSupplementRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ReportSupplementRepeater As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblSupplementsinReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSupplementsinReport As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''supplementrepeaterdiv control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents supplementrepeaterdiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''SupplementsRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SupplementsRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''btnClose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnClose As Global.System.Web.UI.WebControls.Button
End Class
