Option Strict On
Option Explicit On

Partial Public Class DispatchCallReportMain

    '''<summary>
    '''lbl_Recorder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_Recorder As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_RecordDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_RecordDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_InternalTracking control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_InternalTracking As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblReportedDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReportedDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtReported control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtReported As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''tmReported control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmReported As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Location1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Location1 As Global.ZalleVio.ZENMERELTree
End Class
