Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

''' <summary>
''' Lists the current user's citation reports in a grid. Picking one links it to the traffic stop
''' named by ReportId in the request, then closes the window through the client-side CloseWindow
''' function.
''' </summary>
Public Class AssignCitationReport
    Inherits BasePage

    ''' <summary>
    ''' Overriding with an empty body means BasePage's own PreInit logic does not run for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'dim Style1  must be burned in with complete link path or page does not display correctly
        Dim mylink As System.Web.UI.HtmlControls.HtmlLink = CType(Me.FindControl("Style1"), System.Web.UI.HtmlControls.HtmlLink)
        ' Builds the stylesheet path from the application path, page theme and session skin. For
        ' example, "/app" with theme "Blue" and skin "Dark" gives
        ' "/app/App_Themes/Blue/Skins/Dark/AppStyle.css".
        mylink.Href = Request.ApplicationPath & "/App_Themes/" & Me.ThemeName & "/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/AppStyle.css"

        ' Query values are captured only on the first request. Postbacks rely on ViewState and on
        ' the grid's own state.
        If Not IsPostBack Then
            ' Integer.Parse throws if GroupId is missing or not numeric.
            ViewState.Add("groupid", Integer.Parse(Request.Params("GroupId")))
            If Request.Params("ReportId") IsNot Nothing Then
                ' SelectCitation reads ReportId from the request again rather than from this
                ' ViewState entry.
                ViewState.Add("ReportId", New Guid(Request.Params("ReportId").ToString))
            End If
            BindDataList()
        End If

    End Sub

    ''' <summary>
    ''' Fetches every citation report for the session user through CitationReportGetAll and binds
    ''' it. It runs on first load and again after each page change.
    ''' </summary>
    Private Sub BindDataList()
        Dim cmd As SqlCommand = New SqlClient.SqlCommand
        SqlConnection1 = New SqlClient.SqlConnection
        SqlConnection1.ConnectionString = Application("SQLConnectionString")
        cmd.CommandText = "dbo.[CitationReportGetAll]"
        cmd.CommandType = CommandType.StoredProcedure

        cmd.Connection = SqlConnection1
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters(0).Value = Session("userguid")

        Dim dtable As New DataTable("DataTable")
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        ' Fill opens and closes a closed connection by itself, so the table is already filled
        ' before the explicit Open below.
        da.Fill(dtable)
        SqlConnection1.Open()
        GridView1.DataSource = dtable
        GridView1.DataBind()
        SqlConnection1.Close()

    End Sub

    ''' <summary>
    ''' For each data row, sets the View link to call the client ViewReport function with the row's
    ''' pk_Report, and formats the fine.
    ''' </summary>
    Protected Sub GridView1_RowBound(sender As Object, e As GridViewRowEventArgs) Handles GridView1.RowDataBound

        If e.Row.RowType = DataControlRowType.DataRow Then

            Dim drv As DataRowView = CType(e.Row.DataItem, DataRowView)

            ' Cell indexes 4, 5 and 6 must match the column order declared in the grid markup.
            Dim ButtonControl As LinkButton = CType(e.Row.Cells(5).FindControl("View"), LinkButton)
            Dim ButtonSelect As LinkButton = CType(e.Row.Cells(6).FindControl("Select"), LinkButton)
            ButtonControl.Attributes.Add("onclick", "ViewReport('" + drv("pk_Report").ToString() + "');")

            Dim lblFine As Label = CType(e.Row.Cells(4).FindControl("lblFineAmount"), Label)

            ' DBNull converts to an empty string, so a null fine leaves the label unchanged.
            ' Otherwise "F" uses the culture's default decimals, so 25 shows as "$25.00" under
            ' en-US.
            If drv("FineAmount").ToString() <> "" Then
                lblFine.Text = "$" + Decimal.Parse(drv("FineAmount").ToString()).ToString("F")
            End If

        End If

    End Sub

    Protected Sub GridView1_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles GridView1.RowCommand

        ' CommandArgument must hold a Guid string, or the Guid constructor throws.
        If e.CommandName = "SELECT" Then
            'Get the ID from the CommandArgument property 
            SelectCitation(New Guid(e.CommandArgument.ToString()))
        End If

    End Sub


    ''' <summary>
    ''' Rebinds after the index set in PageIndexChanging, so the grid shows the requested page.
    ''' </summary>
    Protected Sub GridView1_PageIndexChanged(sender As Object, e As EventArgs) Handles GridView1.PageIndexChanged
        BindDataList()
    End Sub

    Protected Sub GridView1_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles GridView1.PageIndexChanging
        GridView1.PageIndex = e.NewPageIndex
    End Sub

    ''' <summary>
    ''' Links the chosen citation report to the traffic stop. If the procedure throws, Finally still
    ''' closes the connection, but no close script is registered, so the window stays open.
    ''' </summary>
    Private Sub SelectCitation(ByVal CitationId As Guid)
        Dim cmd As SqlCommand = New SqlClient.SqlCommand
        SqlConnection1 = New SqlClient.SqlConnection
        SqlConnection1.ConnectionString = Application("SQLConnectionString")
        cmd.CommandText = "dbo.[AddCitationToTrafficStopCitation]"
        cmd.CommandType = CommandType.StoredProcedure

        cmd.Connection = SqlConnection1

        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters(0).Value = Session("userguid")
        cmd.Parameters.Add(New SqlParameter("@CitationReportId", SqlDbType.UniqueIdentifier))
        cmd.Parameters(1).Value = CitationId
        cmd.Parameters.Add(New SqlParameter("@TrafficStopId", SqlDbType.UniqueIdentifier))
        ' The traffic stop id comes from the ReportId request value, which must be a valid Guid.
        cmd.Parameters(2).Value = New Guid(Request.Params("ReportId").ToString())
        Try
            SqlConnection1.Open()
            cmd.ExecuteNonQuery()
        Finally
            SqlConnection1.Close()
        End Try
        ClientScript.RegisterStartupScript(GetType(String), "Close", "<script language='javascript'>CloseWindow();</script>")

    End Sub

End Class
