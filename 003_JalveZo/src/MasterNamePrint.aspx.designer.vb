Option Strict On
Option Explicit On


Partial Public Class MasterNamePrint

    '''<summary>
    '''ZENMERELBanner1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ZENMERELBanner1 As Global.JalteNor.ZENMERELBanner

    '''<summary>
    '''dlSearchResults control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dlSearchResults As Global.System.Web.UI.WebControls.DataList
End Class
