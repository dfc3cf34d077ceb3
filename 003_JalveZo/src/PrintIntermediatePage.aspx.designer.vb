Option Strict On
Option Explicit On

Partial Public Class PrintIntermediatePage

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
