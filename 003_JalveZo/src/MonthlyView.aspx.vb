Imports Telerik.WebControls
Imports System.Drawing
Imports JalteNor
Imports ComponentArt.Web.UI
Imports Telerik.WebControls.Base.Calendar.Events
Imports Telerik.WebControls.Base.Calendar
Imports System
Imports System.Web.UI.WebControls
Imports System.Web.UI

Partial Public Class MonthlyView
    Inherits BasePage

    Protected WithEvents hdnGetSetCurrentDate As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents ctlReportHeader As Global.JalveZo.ScheduleReportHeader
    Protected WithEvents Tabstrip1 As Global.ComponentArt.Web.UI.TabStrip
    Protected WithEvents tdHeader As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents trMonthlyView As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents lblOfficerListLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ddlOfficer As Global.JalteNor.ZENMERELDropDown
    Protected WithEvents RadCalendarOfficer As Global.Telerik.WebControls.RadCalendar
    Protected WithEvents rdbtnlstMonthly As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents rdoQuickDate As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents tdDefaultDate As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents rdoCustomRange As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents tdCustomRange As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents qdrDateRange As Global.JalteNor.ZENMERELQuickDateRange
    Protected WithEvents ddlOfficerSetDateType As Global.JalteNor.ZENMERELDropDown
    Protected WithEvents ddlDateTypeOfficer As Global.JalteNor.ZENMERELDropDown
    Protected WithEvents trDateTypeDepartment1 As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ddlDateTypeDepartment As Global.JalteNor.ZENMERELDropDown
    Protected WithEvents trDateTypeDepartment2 As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents btnDateTypeDep As Global.System.Web.UI.WebControls.Button
    Protected WithEvents trClearOfficers1 As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ddlClearOfficers As Global.JalteNor.ZENMERELDropDown
    Protected WithEvents trClearOfficers2 As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents rdbtnlstDeleteShifts As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents trClearOfficers3 As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents btnClearOfficers As Global.System.Web.UI.WebControls.Button
    Protected WithEvents trOTMonthView As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents RadWindowManager1 As Global.Telerik.WebControls.RadWindowManager
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents trOTOfficer As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents td2 As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents ddOfficer As Global.JalteNor.ZENMERELDropDown
    Protected WithEvents RadAjaxPanel1 As Global.Telerik.WebControls.RadAjaxPanel
    Protected WithEvents AjaxLoadingPanel2 As Global.Telerik.WebControls.AjaxLoadingPanel
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents RadCalendarOT As Global.Telerik.WebControls.RadCalendar
    Protected WithEvents RadMenuOT As Global.Telerik.WebControls.RadMenu

#Region " Page Properties"
    ''' <summary>
    ''' Set from ZENMERELPermissions on every Page_Load and not kept between requests. Page_Load
    ''' runs before the control events and PreRender, so ShowHideRightPaneControls always reads
    ''' current values. Supervisor or Admin wins over Officer there.
    ''' </summary>
    Private IsSupervisor As Boolean
    Private IsAdmin As Boolean
    Private IsOfficer As Boolean
    ''' <summary>
    ''' The master page, cast on each load. Its PrintCalender is pointed at whichever calendar the
    ''' selected tab shows.
    ''' </summary>
    Private MPS As MasterPageSchedule
    ''' <summary>
    ''' Data for RadCalendarOfficer for this request only. RadCalendarOfficer_PreRender fills these
    ''' fields and RadCalendarOT_DayRender reads them. Unlike the overtime calendar's data, they are
    ''' never put in ViewState.
    ''' </summary>
    Private _officerSchedule As DataSet
    Private _officerOtEvents As DataTable

    ''' <summary>
    ''' Backed by ViewState, so it survives postbacks. Before it is first set, the missing entry
    ''' converts to False. The first and third tabs set it True and the second sets it False;
    ''' ShowHideRightPaneControls reads it.
    ''' </summary>
    Public Property IsOfficerView() As Boolean
        Get
            Return ViewState("IsOfficerView")
        End Get
        Set(ByVal Value As Boolean)
            ViewState.Add("IsOfficerView", Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the overtime calendar's schedule in ViewState, so the DataSet is serialized into the
    ''' page on every round trip. It returns Nothing until BindOTCalendar has stored a month.
    ''' </summary>
    Public Property DSShiftSchedule() As DataSet
        Get
            If ViewState("DSShiftSchedule") Is Nothing Then
                Return Nothing
            Else
                Return CType(ViewState("DSShiftSchedule"), DataSet)
            End If
        End Get
        Set(ByVal Value As DataSet)
            ViewState.Add("DSShiftSchedule", Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the group's overtime events for the month saved in ViewState("OTMonth"). Nothing here
    ''' makes RadCalendarOT_PreRender load the month again.
    ''' </summary>
    Public Property DTOtEvents() As DataTable
        Get
            If ViewState("DTOtEvents") Is Nothing Then
                Return Nothing
            Else
                Return CType(ViewState("DTOtEvents"), DataTable)
            End If
        End Get
        Set(ByVal Value As DataTable)
            ViewState.Add("DTOtEvents", Value)
        End Set
    End Property

    Public Property DTAvailableOtEvents() As DataTable
        Get
            If ViewState("DTAvailableOtEvents") Is Nothing Then
                Return Nothing
            Else
                Return CType(ViewState("DTAvailableOtEvents"), DataTable)
            End If
        End Get
        Set(ByVal Value As DataTable)
            ViewState.Add("DTAvailableOtEvents", Value)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Overrides the BasePage member with an empty body, so none of the base implementation runs
    ''' for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Runs on every request. It applies skins, reads permissions, wires the client scripts and
    ''' restores the date-range cells. On the first request only, it chooses the opening tab.
    ''' Finally it points the print calendar and sets the right pane.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        ' Skin paths follow the current theme. Only NIGHTTHEME and DEFAULTTHEME (compared in upper
        ' case) pick a skin; any other theme keeps the skin the calendars already have.
        RadCalendarOfficer.SkinsPath = "~/App_Themes/" & ThemeName & "/Skins/DayTime/RadControls/Calendar/Skins"
        RadCalendarOT.SkinsPath = "~/App_Themes/" & ThemeName & "/Skins/DayTime/RadControls/Calendar/Skins"
        If ThemeName.ToUpper = "NIGHTTHEME" Then
            RadCalendarOT.Skin = "Inox"
            RadCalendarOfficer.Skin = "Inox"
        ElseIf ThemeName.ToUpper = "DEFAULTTHEME" Then
            RadCalendarOT.Skin = "Default"
            RadCalendarOfficer.Skin = "Default"
        End If
        Dim permissionObj As ZENMERELPermissions

        ' The path is built from the application path, the theme and the session's "skinname". If
        ' that session value is missing, the concatenation gives an empty segment, such as
        ' ".../Skins//Form/formbottom.jpg".
        Dim backgroundImage As String = Request.ApplicationPath & "/App_Themes/" & ThemeName & "/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/Form/" & "formbottom.jpg"
        tdHeader.Attributes("background") = backgroundImage

        Dim intEmployeeGroupID As Integer
        ' Request.Params searches the query string, form, cookies and server variables. A missing
        ' groupid gives 0, and a non-numeric one makes Integer.Parse throw.
        intEmployeeGroupID = Integer.Parse(CStr(IIf(Request.Params("groupid") Is Nothing, 0, Request.Params("groupid"))))
        permissionObj = New ZENMERELPermissions(Session("userguid"), Application("SQLConnectionString"))

        IsSupervisor = permissionObj.GetRolePermission(UserRoleType.Supervisor)
        IsAdmin = permissionObj.GetRolePermission(UserRoleType.Admin)
        IsOfficer = permissionObj.GetRolePermission(UserRoleType.Officer)

        'get master page covtrol
        MPS = CType(Me.Master, MasterPageSchedule)

        ' Attributes on list items are not kept in ViewState, so these onclick handlers are added
        ' again on every load. The list needs at least five items or Items(4) throws.
        rdbtnlstMonthly.Items(0).Attributes.Add("onclick", "OnChangerdbtnlstMonthly();")
        rdbtnlstMonthly.Items(1).Attributes.Add("onclick", "OnChangerdbtnlstMonthly();")
        rdbtnlstMonthly.Items(2).Attributes.Add("onclick", "OnChangerdbtnlstMonthly();")
        rdbtnlstMonthly.Items(3).Attributes.Add("onclick", "OnChangerdbtnlstMonthly();")
        rdbtnlstMonthly.Items(4).Attributes.Add("onclick", "OnChangerdbtnlstMonthly();")

        rdoQuickDate.Attributes.Add("onclick", "ShowDefault();")
        rdoCustomRange.Attributes.Add("onclick", "ShowDateRange();")

        ' Restores which date-range cell shows after a postback. "Default" shows the quick-date
        ' cell, and any other non-empty value shows the custom-range cell. An empty value leaves
        ' both cells as the markup has them.
        If hdnGetSetCurrentDate.Value <> "" Then
            If hdnGetSetCurrentDate.Value = "Default" Then
                tdDefaultDate.Style.Add("display", "")
                tdCustomRange.Style.Add("display", "none")
            Else
                tdDefaultDate.Style.Add("display", "none")
                tdCustomRange.Style.Add("display", "")
            End If
        End If
        ' First request only. The quick date starts at the current month and the first delete
        ' option is selected. The group is stored for the later handlers. The query string
        ' selectedsubmenutab=2 opens the overtime tab directly; anything else opens the first tab.
        If Not IsPostBack Then
            qdrDateRange.SelectedQuickDate = JalteNor.ZENMERELQuickDateRange.QuickDateType.CurrentMonth
            rdbtnlstDeleteShifts.Items(0).Selected = True
            ' Every stored procedure call on later postbacks reads this ViewState value, not the
            ' query string.
            Me.ViewState.Add("groupid", Integer.Parse(CStr(IIf(Request.Params("groupid") Is Nothing, 0, Request.Params("groupid")))))
            ctlReportHeader.GroupId = Me.ViewState("groupid")

            If Request.QueryString("selectedsubmenutab") = "2" Then
                OTTab()
                trMonthlyView.Visible = False
                trOTMonthView.Visible = True
                MPS.PrintCalender = RadCalendarOT
            Else
                Me.IsOfficerView = True
                ' The day-type lists and the two officer lists without a blank item are filled
                ' only in this branch. Because their items are appended, they must be filled just
                ' once.
                FillDropDownLists()
                OfficersTab()
                trMonthlyView.Visible = True
                trOTMonthView.Visible = False
                MPS.PrintCalender = RadCalendarOfficer
                Tabstrip1.SelectedTab = Tabstrip1.Tabs(0)

            End If
        End If
        ' Chooses the print calendar on every request. Only the first tab selects
        ' RadCalendarOfficer; the second and third tabs select RadCalendarOT.
        If Tabstrip1.Tabs(0).IsSelected Then
            MPS.PrintCalender = RadCalendarOfficer
        Else
            MPS.PrintCalender = RadCalendarOT
        End If
        ' Item style attributes are lost between requests like the onclick ones, so visibility is
        ' applied again on each load.
        ShowHideRightPaneControls()
    End Sub

    ''' <summary>
    ''' Tabs are matched by their text, in order; if two tabs had the same text, the first branch
    ''' would win. The first two tabs both show the officer calendar and differ only in
    ''' IsOfficerView.
    ''' </summary>
    Private Sub TabStrip1_ItemSelected(ByVal sender As Object, ByVal e As TabStripTabEventArgs) Handles Tabstrip1.ItemSelected
        Dim TabText As String = Tabstrip1.SelectedTab.Text
        If TabText = Tabstrip1.Tabs(0).Text Then
            Me.IsOfficerView = True
            OfficersTab()
            trMonthlyView.Visible = True
            trOTMonthView.Visible = False
            ' Resetting to today makes RadCalendarOfficer_PreRender load the current month when
            ' the tab is opened.
            RadCalendarOfficer.FocusedDate = Date.Today

        ElseIf TabText = Tabstrip1.Tabs(1).Text Then
            Me.IsOfficerView = False
            OfficersTab()
            trMonthlyView.Visible = True
            trOTMonthView.Visible = False
            RadCalendarOfficer.FocusedDate = Date.Today
        ElseIf TabText = Tabstrip1.Tabs(2).Text Then
            Me.IsOfficerView = True
            trMonthlyView.Visible = False
            trOTMonthView.Visible = True
            ' OTTab also marks the third tab selected. RadCalendarOT_PreRender then loads data
            ' only if the month shown differs from the stored one.
            OTTab()
        End If

    End Sub


    ''' <summary>
    ''' Runs GetUsersByGroup for the query-string group (0 when missing) and binds it, with
    ''' firstname as the text and pk_User as the value. With blNeedEmptyText, a blank item with
    ''' value "-1" is put first.
    ''' </summary>
    Private Sub FillOfficers(ByVal OfficerDropDown As JalteNor.ZENMERELDropDown, ByVal blNeedEmptyText As Boolean)

        ' FillOfficersDropdown reports methods for the GetUsersByGroup Proc Fix 
        Dim dte As SqlClient.SqlDataAdapter
        Dim selectCMD As New SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection(CType(Page.Application("SQLConnectionString"), String))
        Try
        selectCMD.CommandType = CommandType.StoredProcedure
        selectCMD.CommandText = "GetUsersByGroup"
        selectCMD.Connection = myConnection
        selectCMD.Parameters.Add(New SqlClient.SqlParameter("@groupid", SqlDbType.Int))
        ' The string is converted to the Int parameter by ADO.NET. A missing groupid sends 0.
        selectCMD.Parameters("@groupid").Value = CStr(IIf(Request.QueryString("groupid") Is Nothing, 0, Request.QueryString("groupid")))
        myConnection.Open()
        selectCMD.ExecuteNonQuery()
        Dim dte_table As New DataTable("GetUsersByGroup")
        dte = New SqlClient.SqlDataAdapter(selectCMD)
        dte.Fill(dte_table)
        OfficerDropDown.DropDown.DataSource = dte_table
        OfficerDropDown.DropDown.DataTextField = "firstname"
        OfficerDropDown.DropDown.DataValueField = "pk_User"
        OfficerDropDown.DropDown.DataBind()
        Finally
            myConnection.Close()
            If dte IsNot Nothing Then dte.Dispose()
            selectCMD.Dispose()
            myConnection.Dispose()
        End Try
        ' The blank item is inserted after DataBind, so binding cannot remove it. If it is chosen,
        ' "-1" becomes the officer id, which LoadMonth receives as -1.
        If blNeedEmptyText Then
            Dim rcbOfficer As New RadComboBoxItem
            rcbOfficer.Text = ""
            rcbOfficer.Value = "-1"
            OfficerDropDown.DropDown.Items.Insert(0, rcbOfficer)
        End If


    End Sub
    ''' <summary>
    ''' Item 0 is never styled, so it always shows. In the second tab's view, supervisors and admins
    ''' get no style on item 3 for that request. Users with none of the three roles get no item
    ''' styles at all.
    ''' </summary>
    Private Sub ShowHideRightPaneControls()
        If IsSupervisor Or IsAdmin Then
            If Me.IsOfficerView Then
                ' Any display value other than none leaves the item shown.
                rdbtnlstMonthly.Items(1).Attributes.Add("style", "Display:on")
                rdbtnlstMonthly.Items(2).Attributes.Add("style", "Display:on")
                rdbtnlstMonthly.Items(3).Attributes.Add("style", "Display:on")
                rdbtnlstMonthly.Items(4).Attributes.Add("style", "Display:on")
                ddlOfficer.Visible = True
                lblOfficerListLabel.Visible = True
            Else
                ddlOfficer.Visible = False
                lblOfficerListLabel.Visible = False
                rdbtnlstMonthly.Items(1).Attributes.Add("style", "Display:none")
                rdbtnlstMonthly.Items(2).Attributes.Add("style", "Display:none")
                rdbtnlstMonthly.Items(4).Attributes.Add("style", "Display:none")
            End If
        ElseIf IsOfficer Then

            ' Officers see only item 1 besides item 0, and only in the officer view. In the second
            ' tab's view they see item 0 alone.
            If Me.IsOfficerView Then
                rdbtnlstMonthly.Items(1).Attributes.Add("style", "Display:on")
                rdbtnlstMonthly.Items(2).Attributes.Add("style", "Display:none")
                rdbtnlstMonthly.Items(3).Attributes.Add("style", "Display:none")
                rdbtnlstMonthly.Items(4).Attributes.Add("style", "Display:none")

            Else

                rdbtnlstMonthly.Items(1).Attributes.Add("style", "Display:none")
                rdbtnlstMonthly.Items(2).Attributes.Add("style", "Display:none")
                rdbtnlstMonthly.Items(3).Attributes.Add("style", "Display:none")
                rdbtnlstMonthly.Items(4).Attributes.Add("style", "Display:none")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Values 0–2 in the order added. Items are appended, so a second call would duplicate them.
    ''' </summary>
    Private Sub FillDayTypeForOfficer()
        Dim dayOff As New RadComboBoxItem
        Dim sick As New RadComboBoxItem
        Dim OT As New RadComboBoxItem

        dayOff.Value = "0"
        dayOff.Text = "Day Off"

        sick.Value = "1"
        sick.Text = "Sick"

        OT.Value = "2"
        OT.Text = "Over Time"

        ddlDateTypeOfficer.DropDown.Items.Add(dayOff)
        ddlDateTypeOfficer.DropDown.Items.Add(sick)
        ddlDateTypeOfficer.DropDown.Items.Add(OT)


    End Sub
    ''' <summary>
    ''' btnDateTypeDep_Click sends SelectedText, not the value, so these labels are the strings
    ''' Sch_InsertDepartmentDayType receives. Renaming one changes what is stored.
    ''' </summary>
    Private Sub FillDayTypeForDepartment()
        Dim blackOut As New RadComboBoxItem
        Dim noMoreDayOff As New RadComboBoxItem
        Dim holiday As New RadComboBoxItem

        blackOut.Value = "0"
        blackOut.Text = "BlackOut"

        noMoreDayOff.Value = "1"
        noMoreDayOff.Text = "No More Day Off"

        holiday.Value = "2"
        holiday.Text = "Holiday"

        ddlDateTypeDepartment.DropDown.Items.Add(blackOut)
        ddlDateTypeDepartment.DropDown.Items.Add(noMoreDayOff)
        ddlDateTypeDepartment.DropDown.Items.Add(holiday)

    End Sub
    ''' <summary>
    ''' Readies the Officers and Department tabs: the officer list of the group for the calendar.
    ''' </summary>
    Private Sub OfficersTab()
        ' Includes the blank item, so the calendar can start with no officer chosen ("-1").
        FillOfficers(ddlOfficer, True)
    End Sub

    ''' <summary>
    ''' Readies the Over Time tab: the officer list of the group, with the tab selected.
    ''' </summary>
    Private Sub OTTab()
        ' Selecting the tab in code here keeps the tab strip in step when the page opens straight
        ' on overtime.
        FillOfficers(ddOfficer, True)
        Tabstrip1.SelectedTab = Tabstrip1.Tabs(2)
    End Sub

    ''' <summary>
    ''' Both officer lists are bound without a blank item, so an actual officer is preselected in
    ''' each.
    ''' </summary>
    Private Sub FillDropDownLists()

        FillDayTypeForOfficer()
        FillDayTypeForDepartment()
        FillOfficers(ddlOfficerSetDateType, False)
        FillOfficers(ddlClearOfficers, False)

    End Sub

#Region " Schedule and overtime calendar"

    ''' <summary>
    ''' Fills DSShiftSchedule (the scheduled days of the officer chosen in ddOfficer, and the department's day
    ''' types) and DTOtEvents (the group's overtime events) for the month RadCalendarOT shows.
    ''' </summary>
    Private Sub BindOTCalendar()
        ' The month start is taken from the calendar's focused date; for example, the 17th of a
        ' month gives the 1st of that month. LoadMonth then reads from that 1st up to the 1st of
        ' the next month.
        Dim monthStart As New Date(RadCalendarOT.FocusedDate.Year, RadCalendarOT.FocusedDate.Month, 1)
        Dim schedule As DataSet = Nothing
        Dim otEvents As DataTable = Nothing
        ' SelectedValue is converted to Integer by LoadMonth's parameter; the blank item's "-1"
        ' becomes -1.
        LoadMonth(monthStart, ddOfficer.SelectedValue, schedule, otEvents)
        DSShiftSchedule = schedule
        DTOtEvents = otEvents
        ' Lets RadCalendarOT_PreRender tell whether the stored data still matches the month shown.
        ViewState("OTMonth") = monthStart
    End Sub

    ''' <summary>
    ''' The scheduled days of an officer (and the department's day types) and the group's overtime events
    ''' of the month that starts on monthStart.
    ''' </summary>
    Private Sub LoadMonth(ByVal monthStart As Date, ByVal officerId As Integer, ByRef schedule As DataSet, ByRef otEvents As DataTable)
        ' Both commands share one closed connection. SqlDataAdapter.Fill opens and closes a closed
        ' connection itself. The ByRef arguments are replaced with new objects.
        Dim myConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))

        Dim scheduleCMD As New SqlClient.SqlCommand("Sch_GetOfficerMonthSchedule", myConnection)
        scheduleCMD.CommandType = CommandType.StoredProcedure
        scheduleCMD.Parameters.Add("@officerId", SqlDbType.Int).Value = officerId
        scheduleCMD.Parameters.Add("@groupid", SqlDbType.Int).Value = Me.ViewState("groupid")
        scheduleCMD.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = monthStart
        ' monthStart is always a 1st, so AddMonths(1) gives the next 1st. From December, this
        ' rolls into January of the next year.
        scheduleCMD.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = monthStart.AddMonths(1)
        schedule = New DataSet("ShiftSchedule")
        Dim da As New SqlClient.SqlDataAdapter(scheduleCMD)
        da.Fill(schedule)

        Dim otCMD As New SqlClient.SqlCommand("Sch_GetOTEventsByGroup", myConnection)
        otCMD.CommandType = CommandType.StoredProcedure
        otCMD.Parameters.Add("@groupid", SqlDbType.Int).Value = Me.ViewState("groupid")
        otCMD.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = monthStart
        otCMD.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = monthStart.AddMonths(1)
        otEvents = New DataTable("OtEvents")
        da = New SqlClient.SqlDataAdapter(otCMD)
        da.Fill(otEvents)
    End Sub

    ''' <summary>
    ''' The Officers (and Department) tab's calendar: the days of the officer chosen in ddlOfficer and the
    ''' group's overtime events, for the month it shows.
    ''' </summary>
    Private Sub RadCalendarOfficer_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadCalendarOfficer.PreRender
        ' Runs on every PreRender with no cache, so the officer calendar always shows current
        ' data, including changes made by the buttons. PreRender comes before rendering, so the
        ' fields are filled before any DayRender reads them.
        LoadMonth(New Date(RadCalendarOfficer.FocusedDate.Year, RadCalendarOfficer.FocusedDate.Month, 1), ddlOfficer.SelectedValue, _officerSchedule, _officerOtEvents)
    End Sub

    Private Sub ddOfficer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddOfficer.SelectedIndexChanged
        ' Reloading here stores the current month in OTMonth, so the PreRender check that follows
        ' finds it matching and skips a second load.
        BindOTCalendar()
    End Sub

    Private Sub RadCalendarOT_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadCalendarOT.PreRender
        ' Loaded again when the calendar shows another month than the one loaded.
        If DTOtEvents Is Nothing OrElse Not New Date(RadCalendarOT.FocusedDate.Year, RadCalendarOT.FocusedDate.Month, 1).Equals(ViewState("OTMonth")) Then
            BindOTCalendar()
        End If
    End Sub

    ''' <summary>
    ''' A day of the overtime calendar lists the officer's shift and day type and the overtime events, each
    ''' event linking to its OTDetails (in the page's OTDetails frame; its Request refreshes this calendar).
    ''' </summary>
    Private Sub RadCalendarOT_DayRender(ByVal sender As Object, ByVal e As DayRenderEventArgs) Handles RadCalendarOT.DayRender, RadCalendarOfficer.DayRender
        Dim html As New System.Text.StringBuilder
        ' Chooses per-request fields for the officer calendar and the ViewState properties for the
        ' overtime calendar. Either source may be Nothing.
        Dim schedule As DataSet = If(sender Is RadCalendarOfficer, _officerSchedule, DSShiftSchedule)
        Dim otEvents As DataTable = If(sender Is RadCalendarOfficer, _officerOtEvents, DTOtEvents)
        If schedule IsNot Nothing AndAlso schedule.Tables.Count > 0 Then
            ' Each day cell scans every row, and only table 0 of the schedule is read. Each
            ' matching row adds "Shift day_type", trimmed, so a row with an empty day type shows
            ' only the shift.
            For Each row As DataRow In schedule.Tables(0).Rows
                If CDate(row("date")).Date = e.Day.Date Then
                    html.Append("<br/>" & HttpUtility.HtmlEncode((row("Shift").ToString & " " & row("day_type").ToString).Trim))
                End If
            Next
        End If
        If otEvents IsNot Nothing Then
            For Each row As DataRow In otEvents.Rows
                If CDate(row("StartTime")).Date = e.Day.Date Then
                    ' Text is HTML-encoded and the date URL-encoded. Inside the attribute, & is
                    ' written as &amp; for valid HTML. The target names the page's OTDetails
                    ' frame.
                    html.Append("<br/><a target=""OTDetails"" href=""" & ResolveUrl("~/Modules/Scheduling/OTDetails.aspx") & "?OTEventID=" & row("pk_OTEventID").ToString & _
                                "&amp;SELECTEDDATE=" & HttpUtility.UrlEncode(e.Day.Date.ToString("M/d/yyyy")) & "&amp;groupid=" & Me.ViewState("groupid").ToString & """>" & _
                                HttpUtility.HtmlEncode(row("OTEvent").ToString) & "</a>")
                End If
            Next
        End If
        ' Days with no matching rows get no control and keep the calendar's default cell.
        If html.Length > 0 Then e.Cell.Controls.Add(New LiteralControl(html.ToString))
    End Sub

    ''' <summary>
    ''' "refresh" loads the calendar again (OTDetails after a request); "AddOT$date$name" adds an overtime
    ''' event of the group on that date (RadMenuOT) and shows its month.
    ''' </summary>
    Private Sub RadAjaxPanel1_AjaxRequest(ByVal sender As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles RadAjaxPanel1.AjaxRequest
        ' "$" separates the parts. Anything other than a complete AddOT, such as "refresh", skips
        ' the insert and only reloads. For "AddOT$<date>$<name>", a name containing "$" keeps only
        ' the part before it.
        Dim args() As String = e.Argument.Split("$"c)
        If args(0) = "AddOT" AndAlso args.Length > 2 Then
            ' The date is parsed with the invariant culture, so it is read month first. An
            ' unparsable date throws before anything is inserted.
            Dim otDate As Date = Convert.ToDateTime(args(1), Globalization.CultureInfo.InvariantCulture)
            Dim myConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
            Dim insertCMD As New SqlClient.SqlCommand("Sch_InsertOTEvent", myConnection)
            insertCMD.CommandType = CommandType.StoredProcedure
            insertCMD.Parameters.Add("@fk_groupid", SqlDbType.Int).Value = Me.ViewState("groupid")
            insertCMD.Parameters.Add("@OTEvent", SqlDbType.VarChar, 100).Value = args(2)
            insertCMD.Parameters.Add("@StartTime", SqlDbType.DateTime).Value = otDate
            insertCMD.Parameters.Add("@fk_ScheduledBy", SqlDbType.Int).Value = Session("userguid")
            Try
                myConnection.Open()
                insertCMD.ExecuteNonQuery()
            Finally
                myConnection.Close()
            End Try
            ' BindOTCalendar reads FocusedDate, so moving it first loads the new event's month.
            RadCalendarOT.FocusedDate = otDate
        End If
        BindOTCalendar()
    End Sub

    ''' <summary>The department day type chosen is set on every day of the date range.</summary>
    Private Sub btnDateTypeDep_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDateTypeDep.Click
        ' Uses the date range from qdrDateRange and the chosen label. The officer calendar shows
        ' the result because it reloads on every PreRender.
        Dim myConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim cmd As New SqlClient.SqlCommand("Sch_InsertDepartmentDayType", myConnection)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@groupid", SqlDbType.Int).Value = Me.ViewState("groupid")
        cmd.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = qdrDateRange.StartDate
        cmd.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = qdrDateRange.EndDate
        cmd.Parameters.Add("@DayType", SqlDbType.VarChar, 50).Value = ddlDateTypeDepartment.SelectedText
        Try
            myConnection.Open()
            cmd.ExecuteNonQuery()
        Finally
            myConnection.Close()
        End Try
    End Sub

    ''' <summary>Removes the chosen officer's scheduled days in the group: all, or those from today on.</summary>
    Private Sub btnClearOfficers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearOfficers.Click
        ' The officer's SelectedValue and a Bit are sent. OnlyFuture is True only when the chosen
        ' option's value is "1"; Page_Load selects the first option on the first request.
        Dim myConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim cmd As New SqlClient.SqlCommand("Sch_DeleteOfficerShifts", myConnection)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@officerId", SqlDbType.Int).Value = ddlClearOfficers.SelectedValue
        cmd.Parameters.Add("@groupid", SqlDbType.Int).Value = Me.ViewState("groupid")
        cmd.Parameters.Add("@OnlyFuture", SqlDbType.Bit).Value = (rdbtnlstDeleteShifts.SelectedValue = "1")
        Try
            myConnection.Open()
            cmd.ExecuteNonQuery()
        Finally
            myConnection.Close()
        End Try
    End Sub

#End Region

End Class
