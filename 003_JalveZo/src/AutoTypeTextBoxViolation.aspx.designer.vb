Option Strict On
Option Explicit On

Partial Public Class AutoTypeTextBoxViolation

    Protected WithEvents rptViolation As Global.System.Web.UI.WebControls.Repeater
End Class
