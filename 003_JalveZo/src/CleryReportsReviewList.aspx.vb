' Shows the current user's reports that need Clery review in a sortable, paged grid. BindData runs
' a stored procedure that returns reports and their incidents as two result sets, joins each
' report's incident strings into its Incidents column, sorts the rows through a DataView and binds
' the grid. The sort column and direction live in the grid's Attributes, seeded on first load and
' changed by SortCommand. Each sort or page event calls BindData again, and ItemCreated and
' ItemDataBound then style the headers and format each row.
#Region "Imports"

Imports System.Data
Imports System.Data.SqlClient
Imports PeterBlum.PetersDatePackage

#End Region 'Imports

Partial Public Class CleryReportsReviewList
    Inherits BasePage

#Region "Module-level Variables"
    ''' <summary>
    ''' Holds the second result set after BindData so GetIncident can look up incidents; it stays
    ''' Nothing until a call returns more than one table.
    ''' </summary>
    Public dtIncident As DataTable
#End Region 'Module-level Variables

#Region "Page Event Procedures"

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Globals.Page.Licensing = "YOUR-LICENSE-KEY"

        ' Only the first request sets the title and default sort; postbacks rebind through the
        ' grid events instead.
        If Not IsPostBack Then

            CType(Master, MasterPageModule).WindowTitle = "Reports Needing Clery Review"
            CType(Master, MasterPageModule).WindowImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/Form/Images/Clery.jpg"

            'initialize viewstate variables
            grdReportsBrowse.Attributes("SortExpression") = "RecordDate"
            ' Both attributes must exist before BindData, which calls ToString on them.
            grdReportsBrowse.Attributes("SortDirection") = "DESC"

            BindData()
        End If
    End Sub

#End Region 'Page Event Procedures

#Region "Methods Private"

    Private Sub BindData()
        Dim cmdReports As New SqlCommand
        Dim cn As New SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim Reports As DataSet
        Dim Report As DataTable
        Dim oSqa As SqlDataAdapter
        Dim oDataView As DataView
        Dim iCount As Integer
        Dim dtrIncidents As DataRow
        Dim dtrFoundIncidents() As DataRow
        Dim strIncidentList As String

        With cmdReports
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Item(0).Value = Session("userguid")
            .CommandText = "ReportsForCleryReviewList"
            .CommandType = CommandType.StoredProcedure
            .Connection = cn
        End With

        Report = New DataTable
        Reports = New DataSet

        Try
            oSqa = New SqlDataAdapter(cmdReports)
            ' Fill opens and closes a closed connection itself, so the Finally block is only a
            ' guard.
            oSqa.Fill(Reports)

            Dim SortDirection As String
            Dim SortExpression As String

            SortDirection = grdReportsBrowse.Attributes("SortDirection").ToString
            SortExpression = grdReportsBrowse.Attributes("SortExpression").ToString

            ' With fewer than two result sets nothing is bound, and the grid and status label keep
            ' their previous state.
            If Reports.Tables.Count > 1 Then
                dtIncident = Reports.Tables(1)

                Report = Reports.Tables(0)

                iCount = 0
                For iCount = 0 To Report.Rows.Count - 1
                    strIncidentList = ""
                    ' The report key is quoted as a string literal in the filter, and the
                    ' Incidents column must already exist in the first result set.
                    dtrFoundIncidents = dtIncident.Select("Pk_report = '" & Report.Rows(iCount)("pk_Report").ToString & _
                     "'")
                    For Each dtrIncidents In dtrFoundIncidents
                        strIncidentList = strIncidentList + ", " + dtrIncidents("fullstring")
                    Next
                    ' For incidents "Theft" and "Assault" the list is ", Theft, Assault"; Trim
                    ' then Trim(",") leaves " Theft, Assault" with a leading space, and a report
                    ' with no incidents gets "".
                    Report.Rows(iCount)("Incidents") = strIncidentList.Trim.Trim(","c)
                Next
                ' Marks the rewritten rows as unchanged.
                Report.AcceptChanges()

                oDataView = New DataView(Report)
                ' With the defaults this gives "RecordDate DESC".
                oDataView.Sort = SortExpression & " " & SortDirection

                grdReportsBrowse.DataSource = oDataView
                grdReportsBrowse.DataBind()

                ' Items counts only the rows on the current page, while oDataView.Count below
                ' counts rows on all pages.
                If grdReportsBrowse.Items.Count = 0 Then
                    grdReportsBrowse.Visible = False
                    lblStatusMessage.Text = "No reports need Clery review."
                    lblStatusMessage.Visible = True
                Else
                    grdReportsBrowse.Visible = True
                    lblStatusMessage.Text = "Total reports returned: " & CType(oDataView.Count, String)
                    lblStatusMessage.Visible = True
                End If
            End If

        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub

#End Region 'Methods Private

#Region "Grid Events"

    ''' <summary>
    ''' Clicking the column already sorted flips its direction, and any other column starts
    ''' ascending. From the default RecordDate DESC, clicking RecordDate gives ASC, and clicking
    ''' Location gives Location ASC.
    ''' </summary>
    Private Sub grdDailyEvents_SortCommand(ByVal source As Object, ByVal e As DataGridSortCommandEventArgs) Handles grdReportsBrowse.SortCommand

        Dim SortDirection As String
        Dim NewSortExpression As String

        ViewState("Sort") = e.SortExpression
        SortDirection = "ASC"
        NewSortExpression = e.SortExpression

        'if the new sort is the same as the old sort, sort descending
        If grdReportsBrowse.Attributes("SortExpression").ToString = NewSortExpression Then
            If grdReportsBrowse.Attributes("SortDirection").ToString.StartsWith("ASC") Then
                SortDirection = "DESC"
            Else
                SortDirection = "ASC"
            End If
        End If

        'set the object's sort state as viewstate variables
        grdReportsBrowse.Attributes("SortExpression") = NewSortExpression
        grdReportsBrowse.Attributes("SortDirection") = SortDirection

        BindData()
    End Sub

    Private Sub grdDailyEvents_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles grdReportsBrowse.PageIndexChanged

        ' The page index is set before rebinding so DataBind renders the chosen page.
        grdReportsBrowse.CurrentPageIndex = e.NewPageIndex
        BindData()

    End Sub


    Private Sub grdDailyEvents_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdReportsBrowse.ItemDataBound

        If e.Item.ItemType = ListItemType.Item OrElse e.Item.ItemType = ListItemType.AlternatingItem Then

            Dim dvwRecord As DataRowView
            Dim hypView As HyperLink

            dvwRecord = CType(e.Item.DataItem, DataRowView)


            ' Cell 0 shows RecordDate passed through ZENMERELTimeFormat.FormatDate.
            e.Item.Cells(0).Text = ZENMERELTimeFormat.FormatDate(dvwRecord("RecordDate"))

            ' Cell 2 must hold a HyperLink as its first control, and the link passes the row's
            ' first column as the reportid.
            hypView = CType(e.Item.Cells(2).Controls(0), HyperLink)
            hypView.NavigateUrl = ("../../Reporting/CaseReportMain.aspx?reportid=" & dvwRecord(0).ToString)
            hypView.Target = "_blank"
            hypView.ToolTip = "Open this report in a new window."
            hypView.ImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/Images/screenView.gif"

        ElseIf e.Item.ItemType = ListItemType.Header Then
            ' Cell 2, the view link column, gets no sort tooltip.
            e.Item.Cells(0).ToolTip = "Click to sort by report creation date."
            e.Item.Cells(1).ToolTip = "Click to sort by case reference number."
            e.Item.Cells(3).ToolTip = "Click to sort by incident type."
            e.Item.Cells(4).ToolTip = "Click to sort by location."
            e.Item.Cells(5).ToolTip = "Click to sort by officer."

        End If
    End Sub

    ''' <summary>
    ''' Joins one report's incident strings the same way as the loop in BindData, so dtIncident must
    ''' already be filled.
    ''' </summary>
    Private Function GetIncident(ByVal pk_report As String) As String
        Dim dtrFoundIncidents() As DataRow
        Dim dtrIncidents As DataRow
        Dim strList As String

        strList = ""
        dtrFoundIncidents = dtIncident.Select("Pk_report = '" & pk_report & "'")
        For Each dtrIncidents In dtrFoundIncidents
            strList = strList + ", " + dtrIncidents("fullstring")
        Next

        Return strList.Trim.Trim(","c)


    End Function

    ''' <summary>
    ''' Runs as each item is created, so the sorted column's header gets its arrow class on every
    ''' bind; any direction other than exactly "ASC" shows the down arrow.
    ''' </summary>
    Private Sub grdDailyEvents_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdReportsBrowse.ItemCreated
        If e.Item.ItemType = ListItemType.Header Then
            Dim SortDirectionClass As String

            If grdReportsBrowse.Attributes("SortDirection") = "ASC" Then
                SortDirectionClass = "GridHeaderSortedUp"
            Else
                SortDirectionClass = "GridHeaderSortedDown"
            End If

            ' Maps sort expressions to the same header cell indexes that the tooltips in
            ' ItemDataBound use.
            Select Case grdReportsBrowse.Attributes("SortExpression")
                Case "RecordDate"
                    e.Item.Cells(0).CssClass = SortDirectionClass
                Case "ReferenceNumber"
                    e.Item.Cells(1).CssClass = SortDirectionClass
                Case "Incidents"
                    e.Item.Cells(3).CssClass = SortDirectionClass
                Case "Location"
                    e.Item.Cells(4).CssClass = SortDirectionClass
                Case "OfficerName"
                    e.Item.Cells(5).CssClass = SortDirectionClass
            End Select
        End If

    End Sub

#End Region 'Grid Events

End Class
