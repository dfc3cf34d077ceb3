Option Strict Off
Option Explicit On

Partial Public Class AutoTypeTextbox

    Public WithEvents Label As Global.System.Web.UI.WebControls.Label

    Protected WithEvents value As Global.System.Web.UI.WebControls.TextBox

    Protected WithEvents text As Global.System.Web.UI.WebControls.TextBox

    Public WithEvents button As Global.System.Web.UI.WebControls.Button

    Protected WithEvents RF1 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    Public WithEvents FineAmountLabel As Global.System.Web.UI.WebControls.Label

    Public WithEvents tbFineAmount As Global.JalteNor.ZENMERELTextBox
End Class
