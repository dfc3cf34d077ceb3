' Searches Clery review cases for the current user through the CleryReviewSearch stored procedure
' and shows them in a sortable, paged grid with offense totals. Page_Load sets the connection
' string on every request and, on the first request only, sets the default sort, which is kept in
' the grid's Attributes. The search, paging and sort handlers all feed into BindData, which reads
' that sort state back. The print button sends the same filters to a Crystal report, which is held
' in session for a separate viewer page.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class CleryReviewSearch
    Inherits BasePage

    ''' <summary>
    ''' The connection string is assigned in each Page_Load, before any handler uses it for the
    ''' search or for the report logon.
    ''' </summary>
    Private CleryConnecton As New SqlConnection
    Private LoggedInuser As JalteNor.ZENMERELPermissions

    ''' <summary>
    ''' Empty override that does not call the base class, so nothing the base class does in
    ''' Page_PreInit runs for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit

    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CleryConnecton.ConnectionString = Application("SQLConnectionString")
        If Not IsPostBack Then
            LoggedInuser = Session("LoggedInUser")
            CType(Master, MasterPageModule).WindowTitle = "Clery Review"
            CType(Master, MasterPageModule).WindowImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/Form/Images/clery.jpg"
            ' The group list is filled from a procedure that receives the session user id.
            ddlGroups.TableName = "SQL: exec GetGroupsWithCleryAccessByUser " & Session("userguid")

            ' Results start sorted by Reference, newest first ("Reference DESC"). Later handlers
            ' read these attribute values back on postbacks, so they must be set before any sort
            ' or search.
            grdClery.Attributes("SortExpression") = "Reference"
            grdClery.Attributes("SortDirection") = "DESC"
        End If
    End Sub

    Protected Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' A new search goes back to the first page, so an old page index cannot point beyond the
        ' new result set.
        grdClery.CurrentPageIndex = 0
        BindData()

    End Sub

    ''' <summary>
    ''' Runs the search with the current filters and binds the first result set to the grid. The
    ''' second result set, if present, supplies the offense totals.
    ''' </summary>
    Private Sub BindData()
        Try
            Dim MyCommand As New SqlCommand
            MyCommand.CommandText = "dbo.[CleryReviewSearch]"
            MyCommand.CommandType = CommandType.StoredProcedure
            MyCommand.Connection = CleryConnecton

            With MyCommand
                .Parameters.Add("@fk_User", SqlDbType.Int, 4)
                .Parameters.Add("@IsNonCleryReportableCases", SqlDbType.Bit)
                .Parameters.Add("@IsCleryReportableCases", SqlDbType.Bit)
                .Parameters.Add("@StartDate", SqlDbType.DateTime)
                .Parameters.Add("@EndDate", SqlDbType.DateTime)
                .Parameters.Add("@fk_Group", SqlDbType.Int, 4)

                .Parameters("@fk_User").Value = Session("userguid")
                .Parameters("@IsNonCleryReportableCases").Value = chkNonClery.Checked
                .Parameters("@IsCleryReportableCases").Value = cbClery.Checked


                ' Comparing with Nothing tests against the default value of the property's type,
                ' so an empty date selection leaves the parameter without a value. The print path
                ' sends DBNull in the same case.
                If qdDateSelection.StartDate <> Nothing Then
                    .Parameters("@StartDate").Value = qdDateSelection.StartDate
                End If
                If qdDateSelection.EndDate <> Nothing Then
                    .Parameters("@EndDate").Value = qdDateSelection.EndDate
                End If
                ' A selected value of 0 or less means no group filter, and @fk_Group is left
                ' without a value.
                If ddlGroups.SelectedValue > 0 Then
                    .Parameters("@fk_Group").Value = ddlGroups.SelectedValue
                End If

            End With

            Dim MyDataAdapter As New SqlDataAdapter(MyCommand)
            Dim MyDataSet As New DataSet
            ' Fill opens and closes the connection itself when it is closed, so no explicit Open
            ' is needed here.
            MyDataAdapter.Fill(MyDataSet)

            Dim SortDirection As String = grdClery.Attributes("SortDirection").ToString()
            Dim SortExpression As String = grdClery.Attributes("SortExpression").ToString()

            ' With no result sets, the grid and the panels keep their previous visibility.
            If MyDataSet.Tables.Count > 0 Then

                Dim MyDataView As New DataView(MyDataSet.Tables(0))
                ' The sort comes from the grid attributes, for example "CleryOffense ASC", and
                ' must name a column of the first result set.
                MyDataView.Sort = SortExpression & " " & SortDirection

                grdClery.DataSource = MyDataView
                grdClery.DataBind()
                SearchResultsPanel.Visible = True
                ' The grid is always bound, but an empty result hides it, along with the print and
                ' offense rows, and shows the no-results label instead.
                If MyDataSet.Tables(0).Rows.Count > 0 Then
                    lblSearchResults.Visible = False
                    trPrint.Visible = True

                    grdClery.Visible = True
                    trOffenses.Visible = True
                    trTotalOffenses.Visible = True
                Else
                    lblSearchResults.Visible = True
                    trPrint.Visible = False
                    grdClery.Visible = False
                    trOffenses.Visible = False
                    trTotalOffenses.Visible = False

                End If

            End If
            ' The totals are reset on every bind so that values from an earlier search never
            ' remain when the second result set is missing or empty.
            lblTotalAlchRefer.Text = "0"
            lblTotalAlchArrest.Text = "0"
            lblTotalDrugRefer.Text = "0"
            lblTotalDrugArrest.Text = "0"
            lblTotalWeaponRefer.Text = "0"
            lblTotalWeaponArrest.Text = "0"

            If MyDataSet.Tables.Count > 1 Then
                If MyDataSet.Tables(1).Rows.Count > 0 Then
                    ' A database null becomes "" through ToString, so a missing total keeps the
                    ' label at "0". For example, AlcoholReferrals = 3 gives 0 + 3 and the label
                    ' shows "3".
                    If MyDataSet.Tables(1).Rows(0).Item("AlcoholReferrals").ToString() <> "" Then
                        lblTotalAlchRefer.Text = CInt(lblTotalAlchRefer.Text) + CInt(MyDataSet.Tables(1).Rows(0).Item("AlcoholReferrals").ToString())
                    End If
                    If MyDataSet.Tables(1).Rows(0).Item("AlcoholArrests").ToString() <> "" Then
                        lblTotalAlchArrest.Text = CInt(lblTotalAlchArrest.Text) + CInt(MyDataSet.Tables(1).Rows(0).Item("AlcoholArrests").ToString())
                    End If
                    If MyDataSet.Tables(1).Rows(0).Item("drugReferrals").ToString() <> "" Then
                        lblTotalDrugRefer.Text = CInt(lblTotalDrugRefer.Text) + CInt(MyDataSet.Tables(1).Rows(0).Item("drugReferrals").ToString())
                    End If
                    If MyDataSet.Tables(1).Rows(0).Item("DrugArrests").ToString() <> "" Then
                        lblTotalDrugArrest.Text = CInt(lblTotalDrugArrest.Text) + CInt(MyDataSet.Tables(1).Rows(0).Item("DrugArrests").ToString())
                    End If
                    If MyDataSet.Tables(1).Rows(0).Item("weaponReferrals").ToString() <> "" Then
                        lblTotalWeaponRefer.Text = CInt(lblTotalWeaponRefer.Text) + CInt(MyDataSet.Tables(1).Rows(0).Item("weaponReferrals").ToString())
                    End If
                    If MyDataSet.Tables(1).Rows(0).Item("WeaponArrests").ToString() <> "" Then
                        lblTotalWeaponArrest.Text = CInt(lblTotalWeaponArrest.Text) + CInt(MyDataSet.Tables(1).Rows(0).Item("WeaponArrests").ToString())
                    End If
                End If
            End If
        Finally
            ' Closes the connection only if it is still open, including when Fill or the total
            ' conversions throw.
            If CleryConnecton.State = ConnectionState.Open Then
                CleryConnecton.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Marks the sorted column's header with an up or down style. Any direction other than "ASC"
    ''' gets the down style.
    ''' </summary>
    Private Sub grdClery_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdClery.ItemCreated
        If e.Item.ItemType = ListItemType.Header Then
            Dim classString As String
            If grdClery.Attributes("SortDirection") = "ASC" Then
                classString = "GridHeaderSortedUp"
            Else
                classString = "GridHeaderSortedDown"
            End If
            Dim SortExpression As String = grdClery.Attributes("SortExpression")
            ' The cell indexes must follow the column order in the grid markup. A sort expression
            ' not listed here leaves every header unstyled.
            Select Case SortExpression
                Case "Reference"
                    e.Item.Cells(0).CssClass = classString
                Case "IncidentType"
                    e.Item.Cells(1).CssClass = classString
                Case "Location"
                    e.Item.Cells(2).CssClass = classString
                Case "SpecificLocation"
                    e.Item.Cells(3).CssClass = classString
                Case "OutSideAgency"
                    e.Item.Cells(4).CssClass = classString
                Case "CleryLocation"
                    e.Item.Cells(5).CssClass = classString
                Case "CleryOffense"
                    e.Item.Cells(6).CssClass = classString
                Case "AlcoholReferrals"
                    e.Item.Cells(7).CssClass = classString
                Case "DrugReferrals"
                    e.Item.Cells(8).CssClass = classString
                Case "WeaponReferrals"
                    e.Item.Cells(9).CssClass = classString
                Case "AlcoholArrests"
                    e.Item.Cells(10).CssClass = classString
                Case "DrugArrests"
                    e.Item.Cells(11).CssClass = classString
                Case "WeaponArrests"
                    e.Item.Cells(12).CssClass = classString
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Each data row's reference link points to a case report when pk_Report has a value, and
    ''' otherwise to the outside crime page.
    ''' </summary>
    Private Sub grdClery_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdClery.ItemDataBound
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            ' Get The DataRow
            Dim dv As DataRowView = DirectCast(e.Item.DataItem, DataRowView)

            Dim hlnk As HyperLink = DirectCast(e.Item.FindControl("hlnkRef"), HyperLink)

            ' If both keys are empty, NavigateUrl is left unchanged, but the target and tooltip
            ' below are still set.
            If dv.Item("pk_Report").ToString() <> "" Then
                hlnk.NavigateUrl = "../../Reporting/CaseReportMain.aspx?reportid=" & dv.Item("pk_Report").ToString & "&RefreshP=N"
            ElseIf dv.Item("pk_outsidecrime").ToString() <> "" Then
                hlnk.NavigateUrl = "~/Modules/Clery/OutsideCrime.aspx?outsidecrimeid=" & dv.Item("pk_outsidecrime").ToString() & "&Closewindow=1"
            End If
            hlnk.Target = "_blank"
            hlnk.ToolTip = "Open this report in a new window."
        End If
    End Sub

    Private Sub grdClery_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles grdClery.PageIndexChanged
        ' The grid does not rebind on its own, so the new page index is stored before the data is
        ' fetched again.
        grdClery.CurrentPageIndex = e.NewPageIndex
        BindData()
    End Sub

    ''' <summary>
    ''' Clicking the column already sorted toggles its direction, and clicking a new column starts
    ''' it ascending. For example, with "Reference DESC", clicking Reference gives ASC, and clicking
    ''' Location then gives "Location ASC".
    ''' </summary>
    Private Sub grdClery_SortCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridSortCommandEventArgs) Handles grdClery.SortCommand
        Dim SortDirection As String = "ASC"
        Dim SortExpression As String = e.SortExpression
        If (grdClery.Attributes("SortExpression").ToString() = SortExpression) Then
            If grdClery.Attributes("SortDirection").ToString().StartsWith("ASC") Then
                SortDirection = "DESC"
            Else
                SortDirection = "ASC"
            End If
        End If
        grdClery.Attributes("SortExpression") = SortExpression
        grdClery.Attributes("SortDirection") = SortDirection

        BindData()
    End Sub

    ''' <summary>
    ''' Builds the landscape Clery review report with the same filters as the search.
    ''' </summary>
    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim myReportObject As ReportDocument = New ReportDocument()
        myReportObject.Load(Server.MapPath("~\CrystalReports\Clery_Review.rpt"))
        myReportObject.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape
        myReportObject.SetParameterValue("@fk_User", Convert.ToInt32(System.Web.HttpContext.Current.Session("userguid")))
        myReportObject.SetParameterValue("@IsNonCleryReportableCases", chkNonClery.Checked)
        myReportObject.SetParameterValue("@IsCleryReportableCases", cbClery.Checked)

        ' Unlike BindData, the report receives DBNull explicitly for each empty date or group
        ' filter.
        If qdDateSelection.StartDate <> Nothing Then
            myReportObject.SetParameterValue("@StartDate", qdDateSelection.StartDate)
        Else
            myReportObject.SetParameterValue("@StartDate", DBNull.Value)
        End If
        If qdDateSelection.EndDate <> Nothing Then
            myReportObject.SetParameterValue("@EndDate", qdDateSelection.EndDate)
        Else
            myReportObject.SetParameterValue("@EndDate", DBNull.Value)
        End If
        If ddlGroups.SelectedValue > 0 Then
            myReportObject.SetParameterValue("@fk_Group", ddlGroups.SelectedValue)
        Else
            myReportObject.SetParameterValue("@fk_Group", DBNull.Value)
        End If

        ' Logs the report on to the server and database taken from the page connection, which
        ' Page_Load has already configured for this request.
        ZENMERELGlobals.Logon(myReportObject, CleryConnecton.DataSource, CleryConnecton.Database, ZENMERELGlobals.GetConnectionUserId(), ZENMERELGlobals.GetConnectionPassword())
        ' Any earlier session report is cleared before the new one is stored under "MyReport" and
        ' the viewer page is opened.
        ZENMERELGlobals.ClearSessionReport()
        Session("MyReport") = myReportObject
        ZENMERELGlobals.OpenStandardWindow(Me, "../../Reporting/CrystalreportViewer.aspx")
    End Sub
End Class
