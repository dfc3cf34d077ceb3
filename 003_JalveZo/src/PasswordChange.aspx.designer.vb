Partial Public Class PasswordChange

    Protected WithEvents mainForm As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected WithEvents tbOldPassword As Global.System.Web.UI.WebControls.TextBox

    Protected WithEvents tbNewPassword As Global.System.Web.UI.WebControls.TextBox

    Protected WithEvents tbConfirmPassword As Global.System.Web.UI.WebControls.TextBox

    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button

    Protected WithEvents lblMessage As Global.System.Web.UI.WebControls.Label
End Class
