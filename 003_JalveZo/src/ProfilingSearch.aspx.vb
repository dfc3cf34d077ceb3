' Searches profiling records through a stored procedure and shows the hits in a repeater. Each hit
' links to its profiling report. A search click reads the text box, day-range radio list and
' record-count dropdown into procedure parameters, loads the result rows into the page's
' DataTable, and toggles the result and status panels. A clear button only resets the inputs. Each
' load also stores a date-format override in ViewState.
Imports JalveZo.Globals
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Partial Public Class ProfilingSearch
    Inherits BasePage

#Region "Page Events"
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
    End Sub
    ''' <summary>
    ''' Filled only by GetProfilingSearchResult and then bound and saved to ViewState; a new empty
    ''' table is created for every request.
    ''' </summary>
    Dim dt As New DataTable
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ViewState("dateFormat") = ZENMERELTimeFormat.GetDateFormatOverride
        ' On first load the result panels stay hidden until a search has run.
        If Not IsPostBack Then

            With CType(Master, MasterPageModule)
                .WindowTitle = "Profiling Search"
                .WindowImageUrl = "skins/" & Session("skinname") & "/Form/Images/investigations.jpg"
            End With

            SearchResultsPanel.Visible = False
            SearchResultsStatusPanel.Visible = False

        End If
    End Sub
#End Region

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click


        GetProfilingSearchResult()

    End Sub
    Private Sub SearchResultRepeater_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles SearchResultRepeater.ItemDataBound
        ' Header, footer and separator items carry no data row, so only data items are filled.
        If e.Item.ItemType = ListItemType.AlternatingItem Or _
           e.Item.ItemType = ListItemType.Item Then

            Dim dataItem As DataRowView = DirectCast(e.Item.DataItem, DataRowView)
            ' Template controls are found by position (1, 3, 5, 7), so reordering the repeater's
            ' item markup breaks these casts.
            Dim hlArrow As HyperLink = DirectCast(e.Item.Controls(1), HyperLink)
            Dim sReportID As String = dataItem("ReportId").ToString
            hlArrow.NavigateUrl = "../../Reporting/ProfilingMain.aspx?reportid=" & sReportID & "&refreshp=no"
            hlArrow.CssClass = "reportLinkButton"

            Dim s As Object = dataItem("TrackingNumber")
            ' A null column leaves that cell with whatever text the template already has.
            If s IsNot DBNull.Value Then CType(e.Item.Controls(1).Controls(0), HtmlGenericControl).InnerText = s.ToString
            s = dataItem("ProfileNumber")
            If s IsNot DBNull.Value Then CType(e.Item.Controls(3), HtmlGenericControl).InnerText = s.ToString
            s = dataItem("RecordDate")
            If s IsNot DBNull.Value Then CType(e.Item.Controls(5), HtmlGenericControl).InnerText = s.ToString
            s = dataItem("ReportedBy")
            If s IsNot DBNull.Value Then CType(e.Item.Controls(7), HtmlGenericControl).InnerText = s.ToString
        End If
    End Sub

#Region "Convert dateformat"
    ''' <summary>
    ''' Runs the DataGet procedure with data type "DateFormatOverride" and returns the scalar it
    ''' yields; the Finally block closes the connection even if the query throws.
    ''' </summary>
    Private Function GetDateFormatOverride() As String

        Dim returnvalue As String
        Dim sc As New SqlClient.SqlCommand
        Dim conn As New SqlConnection(Page.Application("SQLConnectionString"))
        With sc
            .Connection = conn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            Try
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
                conn.Open()
                .Parameters(0).Value = "DateFormatOverride"
                returnvalue = .ExecuteScalar

            Finally
                conn.Close()
            End Try
        End With
        Return returnvalue
    End Function

#End Region

    ''' <summary>
    ''' Selects the first day-range option and clears the search text; existing results remain on
    ''' screen.
    ''' </summary>
    Private Sub resetpage()
        RadioButtonList1.SelectedIndex = 0
        tbSearch.Text = String.Empty
    End Sub

    Private Sub GetProfilingSearchResult()
        Dim conn As New SqlConnection(Application("SQLConnectionString"))
        Dim cmd As New SqlCommand
        cmd.CommandText = "[dbo].[ProfilingSearch]"
        cmd.CommandType = System.Data.CommandType.StoredProcedure
        cmd.Connection = conn
        cmd.Parameters.Add(New SqlParameter("@fk_User", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@SearchString", Data.SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New SqlParameter("@DaysBack", Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Records", Data.SqlDbType.VarChar, 50))

        With cmd.Parameters
            .Item("@fk_User").Value = Session("userguid")
            .Item("@SearchString").Value = ZENMERELGlobals.AlterTextForSearch("#$@*(!)$", Trim(tbSearch.Text), "NONE")

            ' With no selection or "No Limit", @DaysBack keeps no value; "30", for example,
            ' becomes the integer 30.
            If RadioButtonList1.SelectedValue.Length >= 1 Then
                If RadioButtonList1.SelectedValue <> "No Limit" Then
                    .Item("@DaysBack").Value = Integer.Parse(RadioButtonList1.SelectedValue)
                End If
            End If

            ' @Records is a text fragment for the procedure: "-1" gives a single space, "50" gives
            ' " TOP 50". Integer.Parse throws on any non-numeric value before the fragment is
            ' built.
            If ddRecords.SelectedValue = "-1" Then
                .Item("@Records").Value = " "
            Else
                .Item("@Records").Value = " TOP " + Integer.Parse(ddRecords.SelectedValue, Global.System.Globalization.CultureInfo.InvariantCulture).ToString(Global.System.Globalization.CultureInfo.InvariantCulture)
            End If

        End With

        Dim dr As SqlDataReader

        Try
            conn.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing the reader
            ' also closes the connection.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            dt.Load(dr)
            SearchResultsStatusPanel.Visible = True
            ' The status panel always shows after a search; an empty result switches to the
            ' no-results label and hides the repeater panel.
            If dt.Rows.Count <= 0 Then
                lblNoResults.Visible = True
                lblSearchResults.Visible = False
                SearchResultsPanel.Visible = False
            Else
                lblSearchResults.Visible = True
                lblNoResults.Visible = False
                SearchResultsPanel.Visible = True
            End If
            SearchResultRepeater.DataSource = dt
            SearchResultRepeater.DataBind()
            ' Keeps the rows in ViewState for later postbacks, which enlarges the page's view
            ' state by the size of the result.
            ViewState("dt") = dt
            dr.Close()
        Finally
            ' These checks cover the case where Open, ExecuteReader or Load throws before the
            ' reader is closed in the Try block.
            If dr IsNot Nothing Then
                If Not dr.IsClosed = True Then
                    dr.Close()
                End If
            End If
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only resets the inputs; the results panels and ViewState table are untouched.
    ''' </summary>
    Private Sub btnClearFields_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearFields.Click
        resetpage()
    End Sub

End Class
