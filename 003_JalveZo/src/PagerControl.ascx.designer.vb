Option Strict On
Option Explicit On


Partial Public Class PagerControl

    '''<summary>
    '''dlstPaging control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dlstPaging As Global.System.Web.UI.WebControls.DataList
End Class
