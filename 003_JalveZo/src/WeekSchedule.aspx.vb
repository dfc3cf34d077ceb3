Imports System.Web.UI.WebControls
Imports Telerik.WebControls
Imports System.Data.SqlClient


''' <summary>
''' Shows one group's weekly shift schedule in a grid and lets a note be saved on a shift row.
''' Page_Load works out the caller's supervisor, admin and officer roles for the group on every
''' request. On first load it also stores the group id in ViewState, sets the date picker to today
''' and binds the grid. BindGrid fills the grid from a stored procedure using the signed-in user,
''' the picked date and the stored group, and each grid command and each AJAX date change ends by
''' calling it again. ItemDataBound rewrites group header rows, and the print button passes the date
''' and group to a client-side script.
''' </summary>
Public Class WeekSchedule
    Inherits BasePage

    ''' <summary>
    ''' These role flags are plain fields, so they reset on each request and are worked out again in
    ''' Page_Load before any event handler or BindGrid reads them.
    ''' </summary>
    Dim IsSupervisor As Boolean = False
    Dim IsAdmin As Boolean = False
    Dim IsOfficer As Boolean = False
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreInit

    End Sub
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Put user code to initialize the page here
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))
        ' A missing groupid value becomes 0, so the role checks then run against group 0, and a
        ' non-numeric value makes Integer.Parse throw.
        Dim call_GroupID As Integer = Integer.Parse(IIf(Request.Params("groupid") Is Nothing, 0, Request.Params("groupid")))
        Dim CP As JalteNor.ZENMERELPermissions = New JalteNor.ZENMERELPermissions(Session("userguid"), Application("SQLConnectionString"))
        IsSupervisor = CP.GetRolePermission(JalteNor.UserRoleType.Supervisor, call_GroupID)
        IsAdmin = CP.GetRolePermission(JalteNor.UserRoleType.Admin, call_GroupID)
        IsOfficer = CP.GetRolePermission(JalteNor.UserRoleType.Officer, call_GroupID)
        If Not IsPostBack Then
            ' The group id is written to ViewState only on the first load, and later postbacks
            ' read it from there rather than from the query string.
            Me.ViewState.Add("groupid", Integer.Parse(IIf(Request.Params("groupid") Is Nothing, 0, Request.Params("groupid"))))
            ctlReportHeader.GroupId = ViewState("groupid")
            dpCurrentDate.SelectedDate = Date.Today
            BindGrid()

        End If
    End Sub

    Public Sub BindGrid()


        Dim cmd As New SqlCommand
        Dim DT As New DataTable

        DT.Columns.Add("ID", GetType(Integer))
        DT.Columns.Add("Country", GetType(String))

        DT.Columns.Add("City", GetType(String))
        DT.Columns.Add("CompanyName", GetType(String))
        DT.Columns.Add("ContactName", GetType(String))
        DT.Columns.Add("ContactTitle", GetType(String))

        Try
            Dim cmd1 As SqlCommand = New SqlCommand
            With cmd1

                .CommandText = "dbo.[Sch_Schedule_GetWeeklyShifts]"
                .CommandType = CommandType.StoredProcedure
                .Connection = SqlConnection1
                .Parameters.Add("@officerId", SqlDbType.Int, 4)
                .Parameters.Add("@Date", SqlDbType.DateTime)
                .Parameters.Add("@groupid", SqlDbType.Int, 4)
                .Parameters.Add("@IsSupervisor", SqlDbType.Bit)
                .Parameters("@officerId").Value = Session("userguid")
                .Parameters("@Date").Value = dpCurrentDate.SelectedDate

                ' The group parameter gets a value only when a group id was stored on the first
                ' load.
                If (Not Me.ViewState("groupid") Is Nothing) Then .Parameters("@groupid").Value = Me.ViewState("groupid")
                ' An admin is sent to the procedure as a supervisor, so either role gets the
                ' supervisor result, while an officer-only user sends False.
                .Parameters("@IsSupervisor").Value = IsAdmin Or IsSupervisor
            End With

            Dim DTRequests As New DataTable("Sch_OfficerRequst")
            ' Fill opens the connection when it is closed and closes it again afterwards, so
            ' BindGrid needs no explicit Open or Close.
            Dim da As SqlDataAdapter = New SqlDataAdapter(cmd1)
            da.Fill(DTRequests)
            Me.radgWeekScheduleList.DataSource = DTRequests
            Me.radgWeekScheduleList.DataBind()
        Catch ex As SqlException
            Throw
        End Try

    End Sub


    Private Sub SelectionChangeCurrent(ByVal source As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles RadAjaxPanel1.AjaxRequest

        Dim arg As String = e.Argument
        Dim ArgSelected As String 'What is slected in the dropdown list
        Dim ArgDate As Date 'Date selected in Calendar
        Dim ArgArray() As String
        Dim arg_split As Char() = New Char(0) {"$"c}
        ' The client argument is split on "$", and the third field must parse as a date, so an
        ' argument with fewer than three fields throws IndexOutOfRangeException.
        ArgArray = arg.Split(arg_split)
        ArgSelected = ArgArray(0).ToString
        ArgDate = Convert.ToDateTime(ArgArray(2).ToString)

        dpCurrentDate.SelectedDate = ArgDate
        BindGrid()
    End Sub

    Protected Sub radgWeekScheduleList_EditCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles radgWeekScheduleList.EditCommand

        BindGrid()
    End Sub

    Protected Sub radgWeekScheduleList_UpdateCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles radgWeekScheduleList.UpdateCommand

        ' ID and is_any_ot are read from the grid's data keys by item index, so the grid must
        ' declare both as data key names, and is_any_ot's text must convert to Boolean.
        Dim ID As Integer = CType(radgWeekScheduleList.MasterTableView.DataKeyValues(e.Item.ItemIndex)("ID").ToString, Integer)
        Dim IsAnyOT As Boolean = CType(radgWeekScheduleList.MasterTableView.DataKeyValues(e.Item.ItemIndex)("is_any_ot").ToString, Boolean)
        Dim tbNote As TextBox = CType(e.Item.FindControl("tbNotes"), TextBox)

        Dim cmd2 As New SqlCommand
        With cmd2
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Sch_Schedule_UpdateNotes"
            .Connection = SqlConnection1
            .Parameters.Add(New SqlParameter("@ID", SqlDbType.Int))
            .Parameters.Add(New SqlParameter("@IsOT", SqlDbType.Bit))
            .Parameters.Add(New SqlParameter("@Notes", SqlDbType.VarChar, 8000))

            .Parameters("@ID").Value = ID
            .Parameters("@IsOT").Value = IsAnyOT
            ' A note that is empty or only whitespace is stored as an empty string, and any other
            ' note is stored untrimmed.
            If (tbNote.Text.Trim.Length > 0) Then
                .Parameters("@Notes").Value = tbNote.Text
            Else
                .Parameters("@Notes").Value = ""
            End If
        End With
        ' The Finally block closes the shared connection even if the update throws, so a
        ' connection never stays open.
        Try
            SqlConnection1.Open()
            cmd2.ExecuteNonQuery()

        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If

        End Try

        ' Rebinding after the save takes the row out of edit mode and shows the stored note.
        BindGrid()
    End Sub

    Protected Sub radgWeekScheduleList_CancelCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles radgWeekScheduleList.CancelCommand

        BindGrid()
    End Sub

    Protected Sub radgWeekScheduleList_ItemDataBound(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles radgWeekScheduleList.ItemDataBound

        Dim itemDB As DataRowView

        itemDB = e.Item.DataItem


        ' Header and footer items usually have no data item, so they stay visible, and one is
        ' hidden only when its row has IsEditable equal to 0.
        If (e.Item.ItemType = Telerik.WebControls.GridItemType.Header) OrElse (e.Item.ItemType = Telerik.WebControls.GridItemType.Footer) Then
            If itemDB IsNot Nothing AndAlso itemDB("IsEditable") = 0 Then
                e.Item.Visible = False

            End If
        ElseIf e.Item.ItemType = Telerik.WebControls.GridItemType.Item Then

        ElseIf e.Item.ItemType = Telerik.WebControls.GridItemType.GroupHeader Then
            ' A group header whose second cell holds "Day" is rewritten as the day name followed
            ' by the row's date in parentheses, and a DBNull day leaves only the parenthesised
            ' date.
            If CType(e.Item, TableRow).Cells(1).Text.IndexOf("Day") > -1 Then
                e.Item.CssClass = "WeekScheduleRowBG"
                CType(e.Item, TableRow).Cells(1).Text = IIf(IsDBNull(itemDB("Day")), "", itemDB("Day")) & " (" & itemDB("date") & ")"


            End If
            ' The cell-count check keeps rows with only two cells from failing, and a DBNull shift
            ' is shown as "No Shift".
            If CType(e.Item, TableRow).Cells.Count > 2 AndAlso CType(e.Item, TableRow).Cells(2).Text.IndexOf("Shift") > -1 Then
                CType(e.Item, TableRow).Cells(2).Text = IIf(IsDBNull(itemDB("Shift")), "No Shift", itemDB("Shift"))
                e.Item.CssClass = "WeekScheduleShiftRowBG"
            End If
        End If

    End Sub

    Protected Sub radgWeekScheduleList_DataBound(ByVal sender As Object, ByVal e As System.EventArgs) Handles radgWeekScheduleList.DataBound

    End Sub

    Protected Sub radgWeekScheduleList_DetailTableDataBind(ByVal source As Object, ByVal e As Telerik.WebControls.GridDetailTableDataBindEventArgs) Handles radgWeekScheduleList.DetailTableDataBind

    End Sub

    Protected Sub btnPrintReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintReport.Click
        If Page.IsValid = False Then Exit Sub
        Dim fromDate As Date = System.DateTime.MinValue
        Dim nDate As Date = dpCurrentDate.SelectedDate
        If Not nDate.Equals(System.DateTime.MinValue) Then
            fromDate = dpCurrentDate.SelectedDate
        End If
        ' The date is inserted as a quoted string in the server's default format, and the group id
        ' must already be in ViewState, so this depends on the first load having stored it.
        Page.ClientScript.RegisterStartupScript(GetType(String), "OpenReportWindow", "<script language='javascript'>OpenReport('" & fromDate & "'," & Me.ViewState("groupid").ToString & ");</script>")
    End Sub

End Class
