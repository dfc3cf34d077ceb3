Partial Public Class Investigation
    Inherits BasePage

    ''' <summary>
    ''' ASP.NET assigns each field from the markup control whose ID matches the field name, so
    ''' renaming either side leaves the field Nothing at run time. Fields must stay Protected or
    ''' Public because the page class generated from the markup derives from this class and sets
    ''' them.
    ''' </summary>
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents lblUserText As System.Web.UI.WebControls.Label
    Protected WithEvents lblMakeLead As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Filled once on the first load from members sorted by UserName, with multiple selection
    ''' switched on so several investigators can be added in one click; each item's value is the
    ''' fk_Member column.
    ''' </summary>
    Protected WithEvents lbAvailInvestigators As System.Web.UI.WebControls.ListBox
    Protected WithEvents BtnToInvestigation As System.Web.UI.WebControls.Button
    Protected WithEvents btnRemoveInvestigators As System.Web.UI.WebControls.Button
    Protected WithEvents dlInvestigators As System.Web.UI.WebControls.DataList
    ''' <summary>
    ''' Read only through SelectedValue: "1" makes every investigator added in the same click the
    ''' lead, and any other value adds them without changing the lead.
    ''' </summary>
    Protected WithEvents RblLead As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents pnlInvestigationEvent As System.Web.UI.WebControls.Panel
    Protected WithEvents hdnAddEvent As System.Web.UI.WebControls.HiddenField
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents btnAddEvents As System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Both grids here are the Telerik.WebControls RadGrid type, not the System.Web DataGrid used
    ''' for other lists on this page. Their event and item types differ from DataGrid's, so handlers
    ''' are not interchangeable between the two kinds.
    ''' </summary>
    Protected WithEvents grdInvestigationEvents As Telerik.WebControls.RadGrid
    ''' <summary>
    ''' Shows the sum of the Minutes column of the event list as hours and minutes, and is rewritten
    ''' each time the events are bound.
    ''' </summary>
    Protected WithEvents lblTotalTimespent As System.Web.UI.WebControls.Label
    Protected WithEvents btnPrintEvent As System.Web.UI.WebControls.Button
    Protected WithEvents pnlInvestigationEventAdd As System.Web.UI.WebControls.Panel
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Start date and start time are kept as separate pickers and joined into one value when an
    ''' event is saved; an empty time means midnight of the chosen day.
    ''' </summary>
    Protected WithEvents dtEST As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblAtEST As System.Web.UI.WebControls.Label
    Protected WithEvents tmEST As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents Label8 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' End date and time follow the same rule as the start pair: an empty date sends a database
    ''' null, and an empty time means midnight.
    ''' </summary>
    Protected WithEvents dtEET As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblAtEET As System.Web.UI.WebControls.Label
    Protected WithEvents tmEET As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents Label15 As System.Web.UI.WebControls.Label
    Protected WithEvents ddEvent As JalteNor.ZENMERELDropDown
    Protected WithEvents Label11 As System.Web.UI.WebControls.Label
    Protected WithEvents txtNotes As JalteNor.ZENMERELTextBox
    Protected WithEvents btnOkEvents As System.Web.UI.WebControls.Button
    Protected WithEvents btnCancelEvents As System.Web.UI.WebControls.Button
    Protected WithEvents PnlCaseReports As System.Web.UI.WebControls.Panel
    Protected WithEvents lblReportAssociated As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' This grid and grdInvestigationReports below are bound to the same report table, and either
    ''' grid's remove command deletes the same link.
    ''' </summary>
    Protected WithEvents grdInvestigationReports1 As Telerik.WebControls.RadGrid
    Protected WithEvents grdInvestigationReports As System.Web.UI.WebControls.DataGrid
    Protected WithEvents btnAddCase As System.Web.UI.WebControls.Button
    Protected WithEvents BtnRemoveCases As System.Web.UI.WebControls.Button
    Protected WithEvents pnlSearchCase As System.Web.UI.WebControls.Panel
    Protected WithEvents lblSearchReport As System.Web.UI.WebControls.Label
    Protected WithEvents tbSearchReport As JalteNor.ZENMERELTextBox
    Protected WithEvents btnSearch As System.Web.UI.WebControls.Button
    Protected WithEvents pnlSearchResults As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' Receives the first table of the case search (reports), while grdIntMatches receives the
    ''' second (investigations), so the search procedure must return both result sets.
    ''' </summary>
    Protected WithEvents grdCaseSearch As Telerik.WebControls.RadGrid
    Protected WithEvents grdIntMatches As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblReportAddMessage As System.Web.UI.WebControls.Label
    Protected WithEvents pnlTasks As System.Web.UI.WebControls.Panel
    Protected WithEvents PnlNewTask As System.Web.UI.WebControls.Panel
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents pnlSelectUser As System.Web.UI.WebControls.Panel
    Protected WithEvents lblSearchUser As System.Web.UI.WebControls.Label
    Protected WithEvents tbSearchUser As JalteNor.ZENMERELTextBox
    Protected WithEvents BtnSearchUser As System.Web.UI.WebControls.Button
    Protected WithEvents btnViewTasks As System.Web.UI.WebControls.Button
    Protected WithEvents pnlResults As System.Web.UI.WebControls.Panel
    Protected WithEvents lblSearchResult As System.Web.UI.WebControls.Label
    Protected WithEvents lbTaskUsers As System.Web.UI.WebControls.ListBox
    Protected WithEvents pnlTaskInfo As System.Web.UI.WebControls.Panel
    Protected WithEvents lblTaskDueDate As System.Web.UI.WebControls.Label
    Protected WithEvents dpDueDate As JalteNor.ZENMERELDatePicker

    ''' <summary>
    ''' The investigation shown: Request("InvestigationID"); an empty one makes a new investigation
    ''' of the user (its lead investigator) and reopens the page on it.
    ''' </summary>
    Private ReadOnly Property InvestigationId() As Integer
        Get
            ' CInt of an empty or missing value would fail, which is why Page_Load redirects
            ' before anything reads this property when the ID is absent.
            Return CInt(Request.QueryString("InvestigationID"))
        End Get
    End Property

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no ID, a new investigation row is created first, and the page then reloads on it;
        ' Response.Redirect ends the current request, so the rest of Page_Load never runs with an
        ' empty ID.
        If Request.QueryString("InvestigationID") = "" Then
            Dim cmd As SqlClient.SqlCommand = NewCommand("InvestigationInsert")
            cmd.Parameters.AddWithValue("@fk_User", Session("userguid"))
            ' Val reads only leading digits, so groupid=12abc gives 12, and an absent or
            ' non-numeric groupid gives 0.
            cmd.Parameters.AddWithValue("@fk_Group", CInt(Val(Request.QueryString("groupid"))))
            ' The value Execute returns when called with True is taken as the new investigation's
            ' key.
            Dim newId As Integer = CInt(Execute(cmd, True))
            Response.Redirect("Investigation.aspx?InvestigationID=" & newId)
        End If
        ' Lists and panel states are set only on the first load; on postbacks the controls keep
        ' their contents through view state, and the handlers rebind only what they change.
        If Not IsPostBack Then
            Label3.Text = "Investigation " & InvestigationId
            Dim users As DataTable = ZENMERELPermissions.GetAllUsersByRolePermission(CStr(Application("SQLConnectionString")), UserRoleType.MemberOfAgency)
            users.DefaultView.Sort = "UserName Asc"
            lbAvailInvestigators.SelectionMode = ListSelectionMode.Multiple
            lbAvailInvestigators.DataTextField = "UserName"
            lbAvailInvestigators.DataValueField = "fk_Member"
            lbAvailInvestigators.DataSource = users.DefaultView
            lbAvailInvestigators.DataBind()
            pnlInvestigationEventAdd.Visible = False
            pnlSearchCase.Visible = False
            pnlSearchResults.Visible = False
            pnlSelectUser.Visible = False
            pnlTaskInfo.Visible = False
            BindInvestigators()
            BindEvents()
            BindReports()
        End If
    End Sub

#Region "Data"
    ''' <summary>
    ''' Loads every result set the command returns, each as one table in order, so callers pick
    ''' Tables(0), or Tables(0) and Tables(1) for the case search.
    ''' </summary>
    Private Function Fill(ByVal cmd As SqlClient.SqlCommand) As DataSet
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        da.Fill(ds)
        Return ds
    End Function

    Private Function ListCommand(ByVal procedure As String) As SqlClient.SqlCommand
        Dim cmd As SqlClient.SqlCommand = NewCommand(procedure)
        cmd.Parameters.AddWithValue("@pk_Investigation", InvestigationId)
        Return cmd
    End Function

    Private Sub BindInvestigators()
        Dim dt As DataTable = Fill(ListCommand("InvestigationInvestigatorList")).Tables(0)
        dlInvestigators.DataSource = dt
        dlInvestigators.DataBind()
    End Sub

    Private Sub BindEvents()
        Dim cmd As SqlClient.SqlCommand = NewCommand("InvestigationEventList")
        cmd.Parameters.AddWithValue("@fk_Investigation", InvestigationId)
        Dim dt As DataTable = Fill(cmd).Tables(0)
        ' Minutes are summed over every event row, so each row needs a numeric Minutes value; an
        ' empty list gives "0 h 0 min".
        Dim minutes As Integer = 0
        For Each row As DataRow In dt.Rows
            minutes += CInt(row("Minutes"))
        Next
        ' Integer division and Mod split the total, for example 135 minutes gives 135 \ 60 = 2 and
        ' 135 Mod 60 = 15, shown as "2 h 15 min".
        lblTotalTimespent.Text = "Total time spent: " & (minutes \ 60) & " h " & (minutes Mod 60) & " min"
        grdInvestigationEvents.DataSource = dt
        grdInvestigationEvents.DataBind()
    End Sub

    ''' <summary>
    ''' One query feeds both report grids and the count label, so all three always show the same
    ''' number of reports.
    ''' </summary>
    Private Sub BindReports()
        Dim dt As DataTable = Fill(ListCommand("InvestigationReportList")).Tables(0)
        grdInvestigationReports.DataSource = dt
        grdInvestigationReports.DataBind()
        grdInvestigationReports1.DataSource = dt
        grdInvestigationReports1.DataBind()
        lblReportAssociated.Text = dt.Rows.Count & " report(s) associated"
    End Sub

    ''' <summary>
    ''' Rebinds the reports right after the insert so the new link appears without another round
    ''' trip, and sets the confirmation text.
    ''' </summary>
    Private Sub AddReport(ByVal reportId As String)
        Dim cmd As SqlClient.SqlCommand = ListCommand("InvestigationReportInsert")
        cmd.Parameters.AddWithValue("@fk_Report", reportId)
        Execute(cmd)
        lblReportAddMessage.Text = "The report was added to the investigation."
        BindReports()
    End Sub

    ''' <summary>
    ''' Does not rebind; callers call BindReports themselves, which lets BtnRemoveCases delete
    ''' several reports and refresh only once.
    ''' </summary>
    Private Sub RemoveReport(ByVal reportId As String)
        Dim cmd As SqlClient.SqlCommand = ListCommand("InvestigationReportDelete")
        cmd.Parameters.AddWithValue("@fk_Report", reportId)
        Execute(cmd)
    End Sub
#End Region

#Region "Investigators"
    Private Sub BtnToInvestigation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnToInvestigation.Click
        ' Each selected user is inserted with its own command; when several are selected and Make
        ' Lead is chosen, the lead is set for each in list order, so the last one in the list is
        ' set last.
        For Each item As ListItem In lbAvailInvestigators.Items
            If item.Selected Then
                Dim cmd As SqlClient.SqlCommand = ListCommand("InvestigationInvestigatorInsert")
                cmd.Parameters.AddWithValue("@fk_User", CInt(item.Value))
                Execute(cmd)
                ' "Make Lead": the investigator added becomes the lead.
                If RblLead.SelectedValue = "1" Then
                    cmd = ListCommand("InvestigationLeadSet")
                    cmd.Parameters.AddWithValue("@fk_User", CInt(item.Value))
                    Execute(cmd)
                End If
            End If
        Next
        BindInvestigators()
    End Sub

    Private Sub btnRemoveInvestigators_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveInvestigators.Click
        ' The checkboxes and hidden user IDs come from the template items filled in
        ' dlInvestigators_ItemDataBound; the user key is read from the hidden field, not from the
        ' checkbox text.
        For Each item As DataListItem In dlInvestigators.Items
            If CType(item.FindControl("chkInvestigator"), CheckBox).Checked Then
                Dim cmd As SqlClient.SqlCommand = ListCommand("InvestigationInvestigatorDelete")
                cmd.Parameters.AddWithValue("@fk_User", CInt(CType(item.FindControl("hdnUserId"), HiddenField).Value))
                Execute(cmd)
            End If
        Next
        BindInvestigators()
    End Sub

    Private Sub dlInvestigators_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dlInvestigators.ItemDataBound
        ' Header, footer and separator items carry no data row, so only data items are filled.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim row As DataRowView = CType(e.Item.DataItem, DataRowView)
            CType(e.Item.FindControl("hdnUserId"), HiddenField).Value = CStr(row("fk_User"))
            ' The label joins the user name with " (Lead)" when IsLead is true, for example "Smith
            ' (Lead)".
            CType(e.Item.FindControl("chkInvestigator"), CheckBox).Text = CStr(row("UserName")) & If(CBool(row("IsLead")), " (Lead)", "")
        End If
    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' Showing the panel is all this does; the event is written only by btnOkEvents, and
    ''' btnCancelEvents hides the panel again without saving.
    ''' </summary>
    Private Sub btnAddEvents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddEvents.Click
        pnlInvestigationEventAdd.Visible = True
    End Sub

    Private Sub btnCancelEvents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelEvents.Click
        pnlInvestigationEventAdd.Visible = False
    End Sub

    Private Sub btnOkEvents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkEvents.Click
        Dim cmd As SqlClient.SqlCommand = NewCommand("InvestigationEventInsert")
        cmd.Parameters.AddWithValue("@fk_User", Session("userguid"))
        cmd.Parameters.AddWithValue("@fk_Investigation", InvestigationId)
        cmd.Parameters.AddWithValue("@fk_Event", ddEvent.SelectedValue)
        ' CObj gives both branches of If the type Object so DBNull and a DateTime can share it; a
        ' chosen date with time 14:30 becomes that day at 14:30, an empty time gives midnight, and
        ' an empty date sends a null whatever the time picker holds.
        cmd.Parameters.AddWithValue("@EventStart", If(dtEST.xIsEmpty, CObj(DBNull.Value), dtEST.xDate.Date + If(tmEST.xIsEmpty, TimeSpan.Zero, tmEST.xDateTime.TimeOfDay)))
        cmd.Parameters.AddWithValue("@EventEnd", If(dtEET.xIsEmpty, CObj(DBNull.Value), dtEET.xDate.Date + If(tmEET.xIsEmpty, TimeSpan.Zero, tmEET.xDateTime.TimeOfDay)))
        cmd.Parameters.AddWithValue("@Notes", txtNotes.Text)
        Execute(cmd)
        ' Notes are cleared and the panel is hidden so the next add starts blank, and BindEvents
        ' refreshes the grid and the total time.
        txtNotes.Text = ""
        pnlInvestigationEventAdd.Visible = False
        BindEvents()
    End Sub

    ''' <summary>The events through ViewReport.aspx (rpt=InvestigationEvents).</summary>
    Private Sub btnPrintEvent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintEvent.Click
        ' The report page is opened two folders up with this investigation's ID as the
        ' investigationid parameter.
        ZENMERELGlobals.OpenStandardWindow(Me, "../../ViewReport.aspx?rpt=InvestigationEvents&investigationid=" & InvestigationId)
    End Sub

    Private Sub grdInvestigationEvents_ItemCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles grdInvestigationEvents.ItemCommand
        ' Only the Delete command is handled here; its argument is the event key placed on
        ' lnkDeleteEvent in grdInvestigationEvents_ItemDataBound.
        If e.CommandName = "Delete" Then
            Dim cmd As SqlClient.SqlCommand = NewCommand("InvestigationEventDelete")
            cmd.Parameters.AddWithValue("@pk_InvestigationEvent", CInt(e.CommandArgument))
            Execute(cmd)
            ' Canceling stops the grid's own delete handling after the row has already been
            ' removed through the procedure, and the list is then rebound with a new total.
            e.Canceled = True
            BindEvents()
        End If
    End Sub

    Private Sub grdInvestigationEvents_ItemDataBound(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles grdInvestigationEvents.ItemDataBound
        If e.Item.ItemType = Telerik.WebControls.GridItemType.Item Or e.Item.ItemType = Telerik.WebControls.GridItemType.AlternatingItem Then
            ' The delete link carries the event's primary key, which the Delete command reads back
            ' through CommandArgument.
            CType(e.Item.FindControl("lnkDeleteEvent"), LinkButton).CommandArgument = CStr(CType(e.Item.DataItem, DataRowView)("pk_InvestigationEvent"))
        End If
    End Sub
#End Region

#Region "Cases"
    Private Sub btnAddCase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCase.Click
        pnlSearchCase.Visible = True
    End Sub

    ''' <summary>
    ''' The search is sent with the current user and the typed text; the search panel stays open and
    ''' the results panel is shown even when nothing matches.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim cmd As SqlClient.SqlCommand = NewCommand("InvestigationCaseSearch")
        cmd.Parameters.AddWithValue("@fk_User", Session("userguid"))
        cmd.Parameters.AddWithValue("@SearchString", tbSearchReport.Text)
        Dim ds As DataSet = Fill(cmd)
        pnlSearchCase.Visible = True
        pnlSearchResults.Visible = True
        grdCaseSearch.DataSource = ds.Tables(0)
        grdCaseSearch.DataBind()
        grdIntMatches.DataSource = ds.Tables(1)
        grdIntMatches.DataBind()
        ' The message is set only for an empty report table; otherwise it is cleared so an old "No
        ' reports found." does not remain.
        lblReportAddMessage.Text = If(ds.Tables(0).Rows.Count = 0, "No reports found.", "")
    End Sub

    Private Sub BtnRemoveCases_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnRemoveCases.Click
        ' Only the DataGrid version of the report list is scanned for ticked boxes; the RadGrid
        ' list removes reports one at a time through its RemoveCase command.
        For Each item As DataGridItem In grdInvestigationReports.Items
            If CType(item.FindControl("chkRemoveCase"), CheckBox).Checked Then
                RemoveReport(CType(item.FindControl("hdnReportId"), HiddenField).Value)
            End If
        Next
        BindReports()
    End Sub

    Private Sub grdCaseSearch_ItemCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles grdCaseSearch.ItemCommand
        ' The argument is the pk_Report placed on lnkAddCase by grdCaseSearch_ItemDataBound; after
        ' the add, the search panel is closed.
        If e.CommandName = "AddCase" Then
            AddReport(CStr(e.CommandArgument))
            pnlSearchCase.Visible = False
        End If
    End Sub

    Private Sub grdCaseSearch_ItemDataBound(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles grdCaseSearch.ItemDataBound
        If e.Item.ItemType = Telerik.WebControls.GridItemType.Item Or e.Item.ItemType = Telerik.WebControls.GridItemType.AlternatingItem Then
            CType(e.Item.FindControl("lnkAddCase"), LinkButton).CommandArgument = CType(e.Item.DataItem, DataRowView)("pk_Report").ToString()
        End If
    End Sub

    Private Sub grdIntMatches_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grdIntMatches.ItemCommand
        ' Opening a matched investigation reloads this same page on that investigation's ID, so
        ' all lists are bound afresh for it.
        If e.CommandName = "Open" Then
            Response.Redirect("Investigation.aspx?InvestigationID=" & CStr(e.CommandArgument))
        End If
    End Sub

    Private Sub grdIntMatches_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdIntMatches.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim link As LinkButton = CType(e.Item.FindControl("lnkOpenInvestigation"), LinkButton)
            ' The link text repeats the key, for example an argument of 42 shows "Investigation
            ' 42".
            link.CommandArgument = CStr(CType(e.Item.DataItem, DataRowView)("pk_Investigation"))
            link.Text = "Investigation " & link.CommandArgument
        End If
    End Sub

    Private Sub grdInvestigationReports_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grdInvestigationReports.ItemCommand
        ' Removes one report and rebinds at once, unlike the checkbox path, which rebinds once
        ' after its loop.
        If e.CommandName = "RemoveCase" Then
            RemoveReport(CStr(e.CommandArgument))
            BindReports()
        End If
    End Sub

    Private Sub grdInvestigationReports_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdInvestigationReports.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim row As DataRowView = CType(e.Item.DataItem, DataRowView)
            ' The same pk_Report goes into the hidden field used by BtnRemoveCases, the remove
            ' link's argument and the report link, so all three act on the same report.
            CType(e.Item.FindControl("hdnReportId"), HiddenField).Value = row("pk_Report").ToString()
            CType(e.Item.FindControl("lnkRemoveCase"), LinkButton).CommandArgument = row("pk_Report").ToString()
            Dim link As HyperLink = CType(e.Item.FindControl("hlnkReport"), HyperLink)
            ' Each report opens CaseReportMain in a new window with its reportid and RefreshP=N.
            link.NavigateUrl = "../../Reporting/CaseReportMain.aspx?reportid=" & row("pk_Report").ToString() & "&RefreshP=N"
            link.Target = "_blank"
        End If
    End Sub

    Private Sub grdInvestigationReports1_ItemCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles grdInvestigationReports1.ItemCommand
        If e.CommandName = "RemoveCase" Then
            RemoveReport(CStr(e.CommandArgument))
            ' As with the event grid, the grid's own handling is canceled because the removal has
            ' already been done through the procedure.
            e.Canceled = True
            BindReports()
        End If
    End Sub

    Private Sub grdInvestigationReports1_ItemDataBound(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles grdInvestigationReports1.ItemDataBound
        If e.Item.ItemType = Telerik.WebControls.GridItemType.Item Or e.Item.ItemType = Telerik.WebControls.GridItemType.AlternatingItem Then
            Dim row As DataRowView = CType(e.Item.DataItem, DataRowView)
            ' Fills the remove link and report link of the RadGrid list the same way as
            ' grdInvestigationReports_ItemDataBound, using the controls with the 1 suffix.
            CType(e.Item.FindControl("lnkRemoveCase1"), LinkButton).CommandArgument = row("pk_Report").ToString()
            Dim link As HyperLink = CType(e.Item.FindControl("hlnkReport1"), HyperLink)
            link.NavigateUrl = "../../Reporting/CaseReportMain.aspx?reportid=" & row("pk_Report").ToString() & "&RefreshP=N"
            link.Target = "_blank"
        End If
    End Sub
#End Region

#Region "Tasks"
    Private Sub BtnSearchUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSearchUser.Click
        ' Users are searched by the typed text alone, with no investigation or current-user
        ' parameter; each list item's value is pk_User.
        Dim cmd As SqlClient.SqlCommand = NewCommand("InvestigationUserSearch")
        cmd.Parameters.AddWithValue("@SearchString", tbSearchUser.Text)
        Dim dt As DataTable = Fill(cmd).Tables(0)
        pnlSelectUser.Visible = True
        lbTaskUsers.DataTextField = "UserName"
        lbTaskUsers.DataValueField = "pk_User"
        lbTaskUsers.DataSource = dt
        lbTaskUsers.DataBind()
        lblSearchResult.Text = dt.Rows.Count & " user(s) found"
    End Sub

    Private Sub lbTaskUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTaskUsers.SelectedIndexChanged
        ' The due-date panel is shown only while a user is selected in the list.
        pnlTaskInfo.Visible = lbTaskUsers.SelectedIndex >= 0
        lblTaskDueDate.Text = "Task due date for " & lbTaskUsers.SelectedItem.Text
    End Sub

    Private Sub btnViewTasks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnViewTasks.Click
        ' Leaves this page for the task list; no investigation ID is passed along.
        Response.Redirect("../Tasks/TaskBrowse.aspx")
    End Sub
#End Region

End Class
