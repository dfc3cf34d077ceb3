''' <summary>
''' Lets a user choose a header option, then renders a property release report in an HTML viewer.
''' The first load keeps the request's property id in ViewState, or passes the page to
''' ZENMERELGlobals.CloseStandardWindow when no id is given. The print click reads that id back and
''' runs the report with it.
''' </summary>
Public Class PropertyReleaseLetter
    Inherits BasePage

    ''' <summary>
    ''' With an empty body and no base call, BasePage's PreInit logic is not run for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreInit

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            If Not Request.Params("propertyid") Is Nothing Then
                ' Kept in ViewState so the id survives the postback that btnPrint_Click handles.
                Me.ViewState.Add("propertyid", Request.Params("propertyid"))
            Else
                ZENMERELGlobals.CloseStandardWindow(Me)
            End If

            RadioButtonList1.SelectedIndex = 0
            inputpanel.Visible = True
            WebViewer1.Visible = False
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        WebViewer1.Visible = True
        inputpanel.Visible = False


        Dim r As New PropertyReleaseForm()

        WebViewer1.Report = r
        WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.HtmlViewer

        r.CONNECTIONSTRING = Application("SQLConnectionString")
        r.FK_USER = Session("userguid")
        r.SESSIONID = Session.SessionID
        ' Throws if ViewState holds no id or the id is not an integer.
        r.PK_PROPERTYONHAND = Integer.Parse(ViewState("propertyid").ToString())
        r.UserName = String.Concat(Session("UserFirstName"), " ", Session("Userlastname"))
        ' The first list option, selected on first load, is sent unless the user changes it.
        r.ISSHOWHEADER = RadioButtonList1.SelectedValue

        r.Run()

    End Sub
End Class
