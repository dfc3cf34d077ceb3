Option Strict On
Option Explicit On


Partial Public Class ModuleToolBarOffline

    '''<summary>
    '''RadTabStrip1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadTabStrip1 As Global.Telerik.WebControls.RadTabStrip
End Class
