Partial Public Class MasterPageModuleOffline

    '''<summary>
    '''Head1 control.
    '''</summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''PageTitle control.
    '''</summary>
    Protected WithEvents PageTitle As Global.System.Web.UI.HtmlControls.HtmlTitle

    '''<summary>
    '''Style1 control.
    '''</summary>
    Protected WithEvents Style1 As Global.System.Web.UI.HtmlControls.HtmlLink

    '''<summary>
    '''NavMenu1_Style1 control.
    '''</summary>
    Protected WithEvents NavMenu1_Style1 As Global.System.Web.UI.HtmlControls.HtmlLink

    '''<summary>
    '''PeteDate control.
    '''</summary>
    Protected WithEvents PeteDate As Global.System.Web.UI.HtmlControls.HtmlLink

    '''<summary>
    '''TabStripLink control.
    '''</summary>
    Protected WithEvents TabStripLink As Global.System.Web.UI.HtmlControls.HtmlLink

    '''<summary>
    '''Div1 control.
    '''</summary>
    Protected WithEvents Div1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Div2 control.
    '''</summary>
    Protected WithEvents Div2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''tbClientDateTime control.
    '''</summary>
    Protected WithEvents tbClientDateTime As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''tblHeader control.
    '''</summary>
    Protected WithEvents tblHeader As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''Img1 control.
    '''</summary>
    Protected WithEvents Img1 As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''TD1 control.
    '''</summary>
    Protected WithEvents TD1 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblCompanyName control.
    '''</summary>
    Protected WithEvents lblCompanyName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TD2 control.
    '''</summary>
    Protected WithEvents TD2 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''MenuHolder control.
    '''</summary>
    Public WithEvents MenuHolder As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Menu1 control.
    '''</summary>
    Public WithEvents Menu1 As Global.ComponentArt.Web.UI.Menu

    '''<summary>
    '''FormTable control.
    '''</summary>
    Protected WithEvents FormTable As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''X1 control.
    '''</summary>
    Protected WithEvents X1 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''X4 control.
    '''</summary>
    Protected WithEvents X4 As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''X2 control.
    '''</summary>
    Protected WithEvents X2 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Image1 control.
    '''</summary>
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Title control.
    '''</summary>
    Protected WithEvents Title As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''X3 control.
    '''</summary>
    Protected WithEvents X3 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''X5 control.
    '''</summary>
    Protected WithEvents X5 As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''X10 control.
    '''</summary>
    Protected WithEvents X10 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''DivScroll control.
    '''</summary>
    Protected WithEvents DivScroll As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ContentPlaceHolder1 control.
    '''</summary>
    Protected WithEvents ContentPlaceHolder1 As Global.System.Web.UI.WebControls.ContentPlaceHolder

    '''<summary>
    '''X11 control.
    '''</summary>
    Protected WithEvents X11 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''X12 control.
    '''</summary>
    Protected WithEvents X12 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''X13 control.
    '''</summary>
    Protected WithEvents X13 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''X14 control.
    '''</summary>
    Protected WithEvents X14 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Div3 control.
    '''</summary>
    Protected WithEvents Div3 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ContentPlaceHolder2 control.
    '''</summary>
    Protected WithEvents ContentPlaceHolder2 As Global.System.Web.UI.WebControls.ContentPlaceHolder

    '''<summary>
    '''hdnStopAutoWindowMaximize control.
    '''</summary>
    Protected WithEvents hdnStopAutoWindowMaximize As Global.System.Web.UI.HtmlControls.HtmlInputHidden
End Class
