Option Strict Off
Option Explicit On

Partial Public Class AutoTypeTextBoxIncidentTypes

    Public WithEvents Label As Global.System.Web.UI.WebControls.Label

    Protected WithEvents text1 As Global.System.Web.UI.WebControls.TextBox

    Public WithEvents Button As Global.System.Web.UI.WebControls.Button
End Class
