' Builds the user's daily event report and shows it in a report viewer, either as PDF or as HTML.
' Page_Load sets the group list's query and the name label on every request. btnPrint_Click fills
' the report's date range, user, connection string, group and name, attaches the report to the
' viewer and runs it. The two selection handlers show or hide option panels and hide the viewer,
' so an old report is not left on screen after the options change.
Imports System.Web.UI.Page

Public Class UserDailyEventPrint
    Inherits BasePage

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreInit


    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        ddGroups.TableName = "SQL:Exec UserDailyEventGroupsList " & CInt(Session("userguid")).ToString()
        lbl_UserName.Text = "Daily Events for: " & Session("UserFirstName") & " " & Session("UserLastName")
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Clears the cached report so the viewer does not show output from an earlier run.
        WebViewer1.ClearCachedReport()

        Dim DailyEventLog As New DailyEventLog2

        With DailyEventLog
            ' For "today", both ends of the range are set to the current moment.
            If rbl_dateselection.SelectedValue = "today" Then
                .STARTDATE = DateTime.Now()
                .ENDDATE = DateTime.Now()
            Else
                .STARTDATE = dtp_Fromdate.DateTimeValue
                .ENDDATE = dtp_ToDate.DateTimeValue
            End If

            ' Both user fields take the session user, so the report covers only that user's own
            ' events.
            .USERTOGET = CInt(Session("userguid"))
            .FK_USER = CInt(Session("userguid"))
            '' the report connects to the db based upon the connection string, so we just call the public application variable for that 
            .CONNECTIONSTRING = CStr(Application("SQLConnectionString"))

            .SESSIONID = "123"

            .FK_Group = ddGroups.SelectedValue
            .UserName = CStr(Session("UserFirstName")) & " " & CStr(Session("UserLastName"))
        End With

        ' Any value other than "pdf" falls back to the HTML viewer.
        If RadioButtonList1.SelectedValue = "pdf" Then
            WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.AcrobatReader
        Else
            WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.HtmlViewer
        End If
        WebViewer1.Visible = True
        WebViewer1.Report = DailyEventLog
        DailyEventLog.Run()


    End Sub

    Private Sub rbl_dateselection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl_dateselection.SelectedIndexChanged

        If rbl_dateselection.SelectedValue = "today" Then
            pnl_dates.Visible = False
        Else
            pnl_dates.Visible = True
        End If
        ' Hides any report already shown, because it no longer matches the chosen dates.
        WebViewer1.Visible = False
    End Sub


    Private Sub rbl_GroupSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl_GroupSelect.SelectedIndexChanged

        If rbl_GroupSelect.SelectedValue = "select" Then
            pnl_Groups.Visible = True
            ' Both branches reset the group to -1, so switching the group mode always clears an
            ' earlier choice.
            ddGroups.SelectedValue = -1
        Else
            pnl_Groups.Visible = False
            ddGroups.SelectedValue = -1
        End If

        WebViewer1.Visible = False
    End Sub
End Class
