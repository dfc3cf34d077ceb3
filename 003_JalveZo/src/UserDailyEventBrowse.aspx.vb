' Lists the signed-in user's daily events for a chosen date range in a grid that can be paged and
' sorted. The first load, the Browse button, page changes and sort clicks all end in BindData.
' BindData runs the stored procedure, copies each reader row into an in-memory table, sorts that
' table through a DataView and binds the grid. The current sort column and direction are kept as
' the grid's SortExpression and SortDirection attributes. BindData, ItemCreated and SortCommand
' all read these attributes, so they must be set before the first bind.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.DataGrid
Imports JalteNor

Public Class UserDailyEventBrowse
    Inherits BasePage

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreInit
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        If IsPostBack = False Then
            ' Sets the starting sort to newest events first. BindData calls ToString on both
            ' attributes, so they need values before its first call.
            grdDailyEvents.Attributes("SortExpression") = "EventStart"
            grdDailyEvents.Attributes("SortDirection") = "DESC"

            ' BindData reads StartDate and EndDate from this control, so the default range has to
            ' be chosen before binding.
            qdDateSelection.SelectedQuickDate = ZENMERELQuickDateRange.QuickDateType.Next90Days
            BindData()
            CType(Master, MasterPageModule).WindowTitle = "Daily Event browse"
            CType(Master, MasterPageModule).WindowImageUrl = "skins/" & Session("skinname") & "/Form/Images/event_log_browse.jpg"

        End If
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Dim tblPermissions As DataTable
        ' Runs on every request, postbacks included, and fetches the user's groups that have write
        ' permission for the daily events module.
        Dim ClsPermission As New ZENMERELPermissions(CType(Session("userguid"), Integer), CType(Application("SQLConnectionString"), String))
        'PopulateGroups Function is overloaded to handle module permissions.
        'Param2 is the permission type required for the usercontrol in question.
        tblPermissions = ClsPermission.GetGroupsByPermissions(ModuleType.DailyEvents, ReadWritePrintType.Write, UserRoleType.None, 0)
        If Not tblPermissions Is Nothing AndAlso tblPermissions.Rows.Count <= 0 Then
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' Returns to the first page because a new date range can return fewer pages than the
        ' current index.
        grdDailyEvents.CurrentPageIndex = 0
        BindData()
    End Sub

    Private Sub grdDailyEvents_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles grdDailyEvents.PageIndexChanged
        ' The grid does not turn the page by itself, so the new index is stored and the data is
        ' bound again.
        grdDailyEvents.CurrentPageIndex = e.NewPageIndex
        BindData()


    End Sub

    Private Sub grdDailyEvents_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdDailyEvents.ItemDataBound
        ' Only data rows have a DataItem and the button cell, so header, footer and pager rows are
        ' skipped.
        If e.Item.ItemType = ListItemType.Item OrElse e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim row As Data.DataRowView = CType(e.Item.DataItem, Data.DataRowView)
            Dim viewbutton As Button

            ' Assumes the first column holds a button as its first control; any other control
            ' makes this cast fail.
            viewbutton = CType(e.Item.Cells(0).Controls(0), Button)
            viewbutton.CssClass = "Button"
            viewbutton.Width = Unit.Parse("50px")
            viewbutton.Text = "View"
            ' The handler ends with "return false" so the click opens a new window and does not
            ' post back. The sixth cell's text is passed as Eventid.
            viewbutton.Attributes.Add("onclick", "window.open('DailyEventSingle.aspx?windowed=1&Eventid=" & e.Item.Cells(5).Text & "&newwindow=true'); return false;")

            ' Notes are cut to 250 characters. For example, a 300-character note is shown as its
            ' first 250 characters plus " ...", 254 characters in all.
            If e.Item.Cells(4).Text.Length > 250 Then
                e.Item.Cells(4).Text = Left(e.Item.Cells(4).Text, 250) & " ..."
            End If
            '' timezone is stored for the repor so it converts user time to reporttime before display 
            e.Item.Cells(1).Text = ZENMERELTimeFormat.formatZENMERELDateTime(DateTime.Parse(e.Item.Cells(1).Text), False)
        End If

    End Sub

    Private Sub grdDailyEvents_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdDailyEvents.ItemCreated
        ' e.Itemtype header is only called when spawned datagrid is getting created(first time) and hence below logic shows 
        'that when the same datagrid is rebound , how to bind the item with a new header class (on the basis of sort direction)
        'and unbind the old header class, which in previous examples was not happning & hence headers were flickering on 2 clicks.
        If e.Item.ItemType = ListItemType.Header Then
            Dim cssClass As String
            ' Any direction other than "ASC", including the default "DESC", gets the sorted-down
            ' header style.
            If grdDailyEvents.Attributes("SortDirection") = "ASC" Then
                cssClass = "GridHeaderSortedUp"
            Else
                cssClass = "GridHeaderSortedDown"
            End If

            Dim SortExpression As String = grdDailyEvents.Attributes("SortExpression")

            ' Maps each sort expression to its header cell. An expression not in this list leaves
            ' every header unstyled.
            If SortExpression = "EventStart" Then
                e.Item.Cells(1).CssClass = cssClass
            ElseIf SortExpression = "IsEditable" Then
                e.Item.Cells(0).CssClass = cssClass
            ElseIf SortExpression = "OfficerName" Then
                e.Item.Cells(2).CssClass = cssClass
            ElseIf SortExpression = "ActivityType" Then
                e.Item.Cells(3).CssClass = cssClass
            ElseIf SortExpression = "Note" Then
                e.Item.Cells(4).CssClass = cssClass
            ElseIf SortExpression = "GroupName" Then
                e.Item.Cells(5).CssClass = cssClass
            End If
        End If

    End Sub

    Private Sub grdDailyEvents_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grdDailyEvents.ItemCommand
    End Sub

    Private Sub qdDateSelection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdDateSelection.SelectedIndexChanged

    End Sub

    Private Sub BindData()
        Dim db As New SqlCommand
        Dim dtDailyEventList As DataTable
        Dim connDailyEvent As New SqlConnection(CStr(Application("SQLConnectionString")))
        Dim dr As SqlDataReader
        Dim sSortExpression As String
        Dim sSortDir As String
        Dim dv As DataView
        Dim drDailyEventRow As DataRow

        With db
            ' Parameters are filled by position below, so the order in which they are added must
            ' match the indexes used.
            .Parameters.Add("@fk_User", Data.SqlDbType.Int, 4)
            .Parameters.Add("@fk_UserToGet", Data.SqlDbType.Int, 4)
            .Parameters.Add("@StartDate", Data.SqlDbType.SmallDateTime, 4)
            .Parameters.Add("@EndDate", Data.SqlDbType.SmallDateTime, 4)

            .Parameters(0).Value = Session("userguid")
            ' Only the "Myself" choice gives @fk_UserToGet a value; for any other choice it stays
            ' unset.
            If rdoList.SelectedValue = "Myself" Then
                .Parameters(1).Value = Session("userguid")
            End If
            .Parameters(2).Value = qdDateSelection.StartDate
            .Parameters(3).Value = qdDateSelection.EndDate


            .CommandText = "UserDailyEventList_ByDateRange"
            .CommandType = Data.CommandType.StoredProcedure
            .Connection = connDailyEvent

        End With

        ' The sort expressions in SortCommand and ItemCreated have to match these column names, or
        ' the DataView sort fails.
        dtDailyEventList = New DataTable

        With dtDailyEventList.Columns
            .Add("pk_UserDailyEvent", GetType(Integer))
            .Add("EventStart", GetType(DateTime))
            .Add("ActivityType", GetType(String))
            .Add("Note", GetType(String))
            .Add("OfficerName", GetType(String))
            .Add("IsEditable", GetType(Boolean))
            .Add("GroupName", GetType(String))
        End With

        Try         ' Open the DB connection and perform the database call
            connDailyEvent.Open()
            ' CloseConnection ties the connection to the reader's lifetime. The Finally block
            ' still closes the connection if it is open.
            dr = db.ExecuteReader(CommandBehavior.CloseConnection)
            While dr.Read
                drDailyEventRow = dtDailyEventList.NewRow
                ' Copies by position: reader columns 0 to 5 go straight into table columns 0 to 5,
                ' and reader column 7 goes into GroupName. The procedure's column order must stay
                ' aligned with these positions.
                drDailyEventRow(0) = dr(0)
                drDailyEventRow(1) = dr(1)
                drDailyEventRow(2) = dr(2)
                drDailyEventRow(3) = dr(3)
                drDailyEventRow(4) = dr(4)
                drDailyEventRow(5) = dr(5)
                '' dr(6) is showing archived rows
                drDailyEventRow(6) = dr(7)

                dtDailyEventList.Rows.Add(drDailyEventRow)
            End While

            sSortDir = grdDailyEvents.Attributes("SortDirection").ToString
            sSortExpression = grdDailyEvents.Attributes("SortExpression").ToString

            dv = New DataView(dtDailyEventList)
            ' Builds a sort string such as "EventStart DESC" from the grid attributes.
            dv.Sort = sSortExpression & " " & sSortDir

            grdDailyEvents.DataSource = dv
            grdDailyEvents.DataBind()

            ' When nothing matches, the grid is hidden and the status label is shown instead of an
            ' empty grid.
            If grdDailyEvents.Items.Count = 0 Then
                grdDailyEvents.Visible = False
                lblStatusMessage.Visible = True
            Else
                grdDailyEvents.Visible = True
                lblStatusMessage.Visible = False
            End If

        Finally

            ' The reader is never closed here, so this step is what releases the connection,
            ' whether binding succeeded or threw.
            If connDailyEvent.State = ConnectionState.Open Then
                connDailyEvent.Close()
            End If
        End Try

    End Sub

    Private Sub grdDailyEvents_SortCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridSortCommandEventArgs) Handles grdDailyEvents.SortCommand
        ViewState("Sort") = e.SortExpression

        ' Clicking a new column sorts it ascending, and clicking the same column again reverses
        ' the direction. For example, with EventStart DESC current, clicking EventStart gives ASC,
        ' while clicking Note gives Note ASC.
        Dim sSortDir As String = "ASC"
        Dim sSortExpression As String

        sSortExpression = e.SortExpression

        'If we are sorting on the same column as we just did .. then change direction else .. leave direction as is
        If grdDailyEvents.Attributes("SortExpression").ToString = sSortExpression Then
            If grdDailyEvents.Attributes("SortDirection").ToString.StartsWith("ASC") Then
                sSortDir = "DESC"
            Else
                sSortDir = "ASC"
            End If
        End If

        ' Save the sorting expression and direction in the Grid
        grdDailyEvents.Attributes("SortExpression") = sSortExpression
        grdDailyEvents.Attributes("SortDirection") = sSortDir
        ' Rebinding recreates the header, so ItemCreated reads the attributes just saved and
        ' styles the new sort column.
        BindData()

    End Sub

End Class
