Option Strict Off
Option Explicit On

Partial Public Class AutoTypeTextBoxLocation

    Public WithEvents Label As Global.System.Web.UI.WebControls.Label

    Protected WithEvents value As Global.System.Web.UI.WebControls.TextBox

    Protected WithEvents text1 As Global.System.Web.UI.WebControls.TextBox

    Public WithEvents Button As Global.System.Web.UI.WebControls.Button

    Protected WithEvents RF1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
End Class
