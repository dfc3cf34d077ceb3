''' <summary>
''' Master page of the schedule views: a title, the page's content and a Print link that prints
''' the calendar the page hands over in PrintCalender.
''' </summary>
Partial Public Class MasterPageSchedule
    Inherits System.Web.UI.MasterPage

    Private _PrintCalender As Telerik.WebControls.RadCalendar

    Public WriteOnly Property PrintCalender() As Telerik.WebControls.RadCalendar
        Set(ByVal Value As Telerik.WebControls.RadCalendar)
            _PrintCalender = Value
        End Set
    End Property

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Response.Redirect ends the response, so nothing below runs when nobody is logged on.
        If Session("userguid") Is Nothing Then Response.Redirect("~/logon.aspx")
    End Sub

    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        ' The calendar is printed on its own: its HTML goes into a new window that prints itself.
        lnkPrint.Visible = _PrintCalender IsNot Nothing
        If _PrintCalender IsNot Nothing Then
            lnkPrint.NavigateUrl = "javascript:var w=window.open('','_blank');w.document.write(document.getElementById('" & _PrintCalender.ClientID & "').outerHTML);w.document.close();w.print();"
        End If
    End Sub

End Class
