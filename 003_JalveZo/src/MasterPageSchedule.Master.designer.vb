Option Strict On
Option Explicit On


Partial Public Class MasterPageSchedule

    Protected WithEvents PageTitle As Global.System.Web.UI.HtmlControls.HtmlTitle
    Protected WithEvents ContentHead As Global.System.Web.UI.WebControls.ContentPlaceHolder
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents lnkPrint As Global.System.Web.UI.WebControls.HyperLink
    Protected WithEvents ContentMain As Global.System.Web.UI.WebControls.ContentPlaceHolder
End Class
