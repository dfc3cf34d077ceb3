Imports System.Web.Mail

''' <summary>
''' An emergency response (report type 160): its synopsis, notes and response level, and the agencies
''' notified of it. Opened with ?groupid= (the menu's link) it starts a new response of that group and
''' reopens on it (?reportid=). Notifications are added, saved and deleted in the list; Send Mail mails
''' the response and the notification on screen to its e-mail address through the site's mail server
''' settings (MailServer, MailPort, MailFrom, MailUserName, MailPassword).
''' </summary>
Partial Public Class EmergencyResponseMain
    Inherits BasePage

    ''' <summary>
    ''' The id of the response being edited, read from the query string on every request. A missing
    ''' key gives Nothing, which VB compares equal to "", so Page_Load treats a missing id the same
    ''' as an empty one.
    ''' </summary>
    Private ReadOnly Property ReportId() As String
        Get
            Return Request.QueryString("reportid")
        End Get
    End Property

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no reportid, a new response is inserted and the browser is sent back to this page
        ' with its id, so every later request and postback works on a stored report.
        ' Response.Redirect with one argument ends the current request, so the code below does not
        ' run on that pass.
        If ReportId = "" Then
            Dim cmd As SqlClient.SqlCommand = NewCommand("EmergencyResponseInsert")
            cmd.Parameters.AddWithValue("@fk_User", Session("userguid"))
            ' Val reads the leading number of groupid and gives 0 for a missing or non-numeric
            ' value; for example "12abc" gives 12, which CInt then turns into an Integer.
            cmd.Parameters.AddWithValue("@fk_Group", CInt(Val(Request.QueryString("groupid"))))
            ' The value Execute returns is used as the new report id in the redirect URL.
            Dim newId As String = Execute(cmd, True).ToString()
            Response.Redirect("EmergencyResponseMain.aspx?reportid=" & newId & "&refreshp=no")
        End If
        ' Loading only on the first request keeps a postback from overwriting what the user has
        ' typed with the stored values.
        If Not IsPostBack Then
            CType(Master, MasterPageModule).WindowImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/Form/Images/investigations.jpg"
            Dim cmd As SqlClient.SqlCommand = NewCommand("EmergencyResponseGet")
            cmd.Parameters.AddWithValue("@fk_Report", ReportId)
            Dim dt As DataTable = Fill(cmd)
            ' When no row comes back, the fields stay empty and only the notification list is
            ' bound.
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                ' Kept in ViewState because btnSendMail_Click runs on a postback, when this block
                ' is skipped, and needs the number for the mail subject.
                ViewState("TrackingNumber") = row("ReferenceNumber").ToString()
                CType(Master, MasterPageModule).WindowTitle = "Emergency Response " & row("ReferenceNumber").ToString()
                txtEmergencySynopsis.Text = row("EmergencySynopsis").ToString()
                txtNotes.Text = row("Notes").ToString()
                ' The list is bound before SelectedValue is set so that the stored level's item
                ' exists. A null level leaves the list's default selection.
                ddlResponseLevel.DataBind()
                If Not row("fk_ResponseLevel") Is DBNull.Value Then ddlResponseLevel.SelectedValue = CInt(row("fk_ResponseLevel"))
            End If
            BindNotifications()
        End If
    End Sub

#Region "Data"
    ''' <summary>
    ''' SqlDataAdapter.Fill opens the command's connection if it is closed and closes it again
    ''' afterwards, so callers do not manage the connection.
    ''' </summary>
    Private Function Fill(ByVal cmd As SqlClient.SqlCommand) As DataTable
        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' Called after each insert and delete so the list matches the stored rows. Each item's value
    ''' is the notification key that btnDeleteNotification_Click reads.
    ''' </summary>
    Private Sub BindNotifications()
        Dim cmd As SqlClient.SqlCommand = NewCommand("EmergencyNotificationList")
        cmd.Parameters.AddWithValue("@fk_Report", ReportId)
        NotificationListBox.DataTextField = "Notification"
        NotificationListBox.DataValueField = "pk_EmergencyNotification"
        NotificationListBox.DataSource = Fill(cmd)
        NotificationListBox.DataBind()
    End Sub

    ' The date of a date box with the time of its time box; DBNull when no date is entered.
    Private Shared Function DateAndTime(ByVal d As ZENMERELDatePicker, ByVal t As ZENMERELNewTimePicker) As Object
        If d.xIsEmpty Then Return DBNull.Value
        ' An empty time box gives the date at 00:00; a time of 14:30 gives the same date at 14:30.
        ' Only the time-of-day part of the time box is used.
        Return d.xDate.Date + If(t.xIsEmpty, TimeSpan.Zero, t.xDateTime.TimeOfDay)
    End Function

    ''' <summary>
    ''' Called before a notification insert and before mailing, so the stored response matches the
    ''' screen at those points.
    ''' </summary>
    Private Sub SaveResponse()
        Dim cmd As SqlClient.SqlCommand = NewCommand("EmergencyResponseUpdate")
        cmd.Parameters.AddWithValue("@fk_Report", ReportId)
        cmd.Parameters.AddWithValue("@EmergencySynopsis", txtEmergencySynopsis.Text)
        cmd.Parameters.AddWithValue("@Notes", txtNotes.Text)
        cmd.Parameters.AddWithValue("@fk_ResponseLevel", ddlResponseLevel.SelectedValue)
        Execute(cmd)
    End Sub

    ''' <summary>
    ''' Resets the notification entry fields so a new one can be typed. The notification method list
    ''' is not reset.
    ''' </summary>
    Private Sub ClearNotification()
        txtDepartment.Text = ""
        txtPhone.Text = ""
        txtContactInfo.Text = ""
        txtEmail.Text = ""
        txtContactName.Text = ""
        cbAgencyCanTransport.Checked = False
        For Each d As ZENMERELDatePicker In New ZENMERELDatePicker() {dtDateNotified, dtDateResponded, dtDateArrived, dtDateDeparted}
            d.Text = ""
        Next
        For Each t As ZENMERELNewTimePicker In New ZENMERELNewTimePicker() {dtTimeNotified, dtTimeResponded, dtTimeArrived, dtTimeDeparted}
            t.Text = ""
        Next
        ctrlLocationSentTo.ClearValue()
    End Sub
#End Region

#Region "Notifications"
    Private Sub btnAddNewNotifications_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNewNotifications.Click
        ClearNotification()
        ' Clearing the selection stops a later Delete from removing the notification that was
        ' selected before.
        NotificationListBox.ClearSelection()
    End Sub

    Private Sub btnSaveNotification_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNotification.Click
        ' The response's own fields are saved first, so edits to them are stored along with the
        ' new notification.
        SaveResponse()
        Dim cmd As SqlClient.SqlCommand = NewCommand("EmergencyNotificationInsert")
        With cmd.Parameters
            .AddWithValue("@fk_Report", ReportId)
            .AddWithValue("@DepartmentName", txtDepartment.Text)
            .AddWithValue("@Phone", txtPhone.Text)
            .AddWithValue("@ContactInfo", txtContactInfo.Text)
            .AddWithValue("@Email", txtEmail.Text)
            .AddWithValue("@ContactName", txtContactName.Text)
            .AddWithValue("@IsAgencyCanTransport", cbAgencyCanTransport.Checked)
            .AddWithValue("@fk_EmergencyNotificationType", ddlNotificationMethod.SelectedValue)
            .AddWithValue("@fk_LocationSentTo", ctrlLocationSentTo.SelectedValue)
            ' DateAndTime gives DBNull for an empty date box, so the date goes to the procedure as
            ' SQL NULL.
            .AddWithValue("@NotifiedDate", DateAndTime(dtDateNotified, dtTimeNotified))
            .AddWithValue("@RespondedDate", DateAndTime(dtDateResponded, dtTimeResponded))
            .AddWithValue("@ArrivedDate", DateAndTime(dtDateArrived, dtTimeArrived))
            .AddWithValue("@DepartedDate", DateAndTime(dtDateDeparted, dtTimeDeparted))
        End With
        Execute(cmd)
        ' The entry fields keep their values after the insert; Add New clears them.
        BindNotifications()
    End Sub

    Private Sub btnDeleteNotification_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteNotification.Click
        ' Each selected item is deleted with its own call, so a multiple selection deletes several
        ' rows. With nothing selected, only the list is rebound.
        For Each item As ListItem In NotificationListBox.Items
            If item.Selected Then
                Dim cmd As SqlClient.SqlCommand = NewCommand("EmergencyNotificationDelete")
                cmd.Parameters.AddWithValue("@pk_EmergencyNotification", CInt(item.Value))
                Execute(cmd)
            End If
        Next
        BindNotifications()
    End Sub

    ''' <summary>The contact picked in the contact window (hdntxtContactName) goes into the contact name.</summary>
    Private Sub btnTemp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTemp.Click
        txtContactName.Text = hdntxtContactName.Value
    End Sub

    ''' <summary>Mails the response and the notification on screen to its e-mail address.</summary>
    Private Sub btnSendMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSendMail.Click
        ' The connection string is read once and passed to each LoadSystemSetting call below.
        Dim connection As String = CStr(Application("SQLConnectionString"))
        SaveResponse()
        Dim Msg As New MailMessage
        ' The mail goes to the address in the e-mail box, whether or not that notification has
        ' been saved.
        Msg.To = txtEmail.Text
        Msg.From = LoadSystemSetting("MailFrom", False, connection)
        Msg.Subject = "Emergency Response " & CStr(ViewState("TrackingNumber"))
        Msg.BodyFormat = MailFormat.Text
        Msg.Body = "Response level: " & ddlResponseLevel.SelectedText & vbCrLf & _
                   "Synopsis: " & txtEmergencySynopsis.Text & vbCrLf & _
                   "Department: " & txtDepartment.Text & vbCrLf & _
                   "Contact: " & txtContactName.Text & " " & txtPhone.Text & " " & txtContactInfo.Text & vbCrLf & _
                   "Notes: " & txtNotes.Text
        ' These message fields carry the SMTP user name, password and port from the site settings.
        Msg.Fields("http://schemas.microsoft.com/cdo/configuration/sendusername") = LoadSystemSetting("MailUserName", False, connection)
        Msg.Fields("http://schemas.microsoft.com/cdo/configuration/sendpassword") = LoadSystemSetting("MailPassword", False, connection)
        Msg.Fields("http://schemas.microsoft.com/cdo/configuration/smtpserverport") = LoadSystemSetting("MailPort", False, connection)
        ' A sendusing value of 2 sends through the network SMTP server named by
        ' SmtpMail.SmtpServer.
        Msg.Fields("http://schemas.microsoft.com/cdo/configuration/sendusing") = 2
        ' SmtpServer is shared by all SmtpMail sends, so it is set again just before each Send.
        SmtpMail.SmtpServer = LoadSystemSetting("MailServer", False, connection)
        SmtpMail.Send(Msg)
        ' Set only after Send returns; a failed send throws before the label changes.
        lblNotification.Text = "The notification was mailed to " & txtEmail.Text & "."
    End Sub
#End Region

#Region "Lists refreshed after their add/edit windows"
    ''' <summary>
    ''' Rebinding picks up items added in the add/edit window without reloading the page, and leaves
    ''' the rest of the form as typed.
    ''' </summary>
    Private Sub ResponseLevelPanel_AjaxRequest(ByVal sender As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles ResponseLevelPanel.AjaxRequest
        ddlResponseLevel.DataBind()
    End Sub

    Private Sub NotificationMethodPanel_AjaxRequest(ByVal sender As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles NotificationMethodPanel.AjaxRequest
        ddlNotificationMethod.DataBind()
    End Sub

    Private Sub RadAjaxPanel1_AjaxRequest(ByVal sender As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles RadAjaxPanel1.AjaxRequest
        ctrlLocationSentTo.LoadTree()
    End Sub
#End Region

End Class
