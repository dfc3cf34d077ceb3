Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports ZENMEREL
Imports System.Data.SqlClient
Imports ZENMERELTimeFormat
Imports ZENMERELGlobals
Imports System.Configuration
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class EmergencyResponseSearch
    Inherits BasePage
    Private dt As New DataTable

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
    End Sub

    'This routine controls the page load event for the EmergencyResponseSearch Page.
    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ViewState("dateFormat") = ZENMERELTimeFormat.GetDateFormatOverride()

        If Not IsPostBack Then
            CType(Me.Master, MasterPageModule).WindowTitle = "Emergency Response Search"
            CType(Me.Master, MasterPageModule).WindowImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/Form/Images/investigations.jpg"

            SearchResultsPanel.Visible = False
            btnPrint.Visible = False
            SearchResultsStatusPanel.Visible = False
        End If
        Dim body As HtmlGenericControl = Master.FindControl("DivScroll")
        ' The scroll container's overflow-x is forced to hidden only if the style is already set.
        If Not body.Style("overflow-x") Is Nothing Then
            body.Style("overflow-x") = "hidden"
        End If
    End Sub

    'This routine controls the actions for the search button
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        GetEmergencyResponseSearchResult()
    End Sub

    'This routine controls the actions for the print button
    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click

        Dim rptDocument As New ReportDocument

        rptDocument.Load(Server.MapPath("~\crystalreports\Search_EmergencyResponse.rpt"))
        Dim CESIds As New DataTable

        ' If no search has run yet, printing does nothing.
        If ViewState("dt") IsNot Nothing Then
            CESIds = CType(ViewState("dt"), DataTable)

            'Using the CESIds table as datasource
            rptDocument.Database.Tables("DataTable1").SetDataSource(CESIds)

            ' This connection is never opened. It only supplies the server and database names from
            ' the connection string for the report logon.
            Dim connstring As New SqlConnection(System.Web.HttpContext.Current.Application("SQLConnectionString"))

            'Set the login credentials for the DB
            JalteNor.ZENMERELGlobals.Logon(rptDocument, connstring.DataSource, connstring.Database, JalteNor.ZENMERELGlobals.GetConnectionUserId(), JalteNor.ZENMERELGlobals.GetConnectionPassword())

            'Cleaning the cached report space
            JalteNor.ZENMERELGlobals.ClearSessionReport()

            'Adds created report to session
            Session("MyReport") = rptDocument

            'Opens the report viewer
            JalteNor.ZENMERELGlobals.OpenStandardWindow(Me, JalteNor.ZENMERELGlobals.GetApplicationBaseUrl & "Reporting/CrystalreportViewer.aspx")
        End If
    End Sub

    'This routine controls the visual flow of the columns in the repeater control
    Private Sub SearchResultRepeater_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles SearchResultRepeater.ItemDataBound

        ' Header, footer and separator items carry no data row and are skipped.
        If ((e.Item.ItemType = ListItemType.AlternatingItem) Or (e.Item.ItemType = ListItemType.Item)) Then

            'Grab the current record data being bound in the repeater
            Dim rvDataRowView As DataRowView

            rvDataRowView = CType(e.Item.DataItem, DataRowView)

            Dim d As HyperLink
            ' Controls are fetched by position (1, 3, 5 … 15), so these indexes must follow the
            ' order of server controls in the item template. Adding or moving markup there breaks
            ' the casts below.
            d = e.Item.Controls(1)

            Dim idValue As String
            idValue = rvDataRowView("ReportId").ToString()

            'Build a hyperlink that when clicked will display the corresponding Report
            d.NavigateUrl = "../../Reporting/EmergencyResponseMain.aspx?reportid=" & idValue & "&refreshp=no"

            ' Once we get the actual data from the dataRowView we need to assign it to the correct cell in the repeater
            Dim o As Object

            ' Tracking Number
            o = rvDataRowView("TrackingNumber")
            ' A DBNull value leaves the cell as the template rendered it.
            If (Not o Is System.DBNull.Value) Then
                Dim DSDiv As HtmlGenericControl
                ' The tracking number becomes the text inside the hyperlink, so it is the
                ' clickable part of the row.
                DSDiv = e.Item.Controls(1).Controls(0)
                DSDiv.InnerText = o.ToString()
            End If

            'Emergency Type
            o = rvDataRowView("EmergencyType")
            If (Not o Is System.DBNull.Value) Then
                Dim AssignedToDiv As HtmlGenericControl
                AssignedToDiv = e.Item.Controls(3)
                AssignedToDiv.InnerText = o.ToString()
            End If

            ' Recieved At
            o = rvDataRowView("RecievedAt")
            If (Not o Is System.DBNull.Value) Then
                Dim ActivityDiv As HtmlGenericControl
                ActivityDiv = e.Item.Controls(5)
                ' This calls the page's own GetDateFormatOverride, not the one in
                ' ZENMERELTimeFormat, so every bound row makes its own database round trip.
                ActivityDiv.InnerText = DateTime.Parse(o.ToString()).ToString(GetDateFormatOverride())
            End If

            'Location
            o = rvDataRowView("Location")
            If (Not o Is System.DBNull.Value) Then
                Dim ReportDiv As HtmlGenericControl
                ReportDiv = e.Item.Controls(7)
                ReportDiv.InnerText = o.ToString()
            End If

            ' Reported By
            o = rvDataRowView("ReportedBy")
            If (Not o Is System.DBNull.Value) Then
                Dim NotificationDiv As HtmlGenericControl
                NotificationDiv = e.Item.Controls(9)
                NotificationDiv.InnerText = o.ToString()
            End If

            'Primary Officer
            o = rvDataRowView("PrimaryOfficer")
            If (Not o Is System.DBNull.Value) Then
                Dim ActivityDiv As HtmlGenericControl
                ActivityDiv = e.Item.Controls(11)
                ActivityDiv.InnerText = o.ToString()
            End If

            'Synopsis
            o = rvDataRowView("EmergencySynopsis")
            If (Not o Is System.DBNull.Value) Then
                Dim ReportDiv As HtmlGenericControl
                ReportDiv = e.Item.Controls(13)
                ReportDiv.InnerText = o.ToString()
            End If

            'Notification Group
            o = rvDataRowView("NotificationGroup")
            If (Not o Is System.DBNull.Value) Then
                Dim NotificationDiv As HtmlGenericControl
                NotificationDiv = e.Item.Controls(15)
                NotificationDiv.InnerText = o.ToString()
            End If
        End If
    End Sub

    'This routine pulls the date format from the database
    Private Function GetDateFormatOverride() As String
        Dim dbConn As SqlConnection
        Dim cmd As SqlCommand

        cmd = New SqlCommand
        dbConn = New SqlConnection(CType(Page.Application("SQLConnectionString"), String))
        With cmd
            .Connection = dbConn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            Try
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
                dbConn.Open()
                .Parameters(0).Value = "DateFormatOverride"
                ' ExecuteScalar returns Nothing when the procedure yields no rows.
                GetDateFormatOverride = .ExecuteScalar()
            Finally
                dbConn.Close()
            End Try
        End With
    End Function

    'This routine resets the search fields
    Private Sub resetpage()
        ' Only the day range, search text and print button are reset. The record limit and any
        ' listed results stay.
        RadioButtonList1.SelectedIndex = 0
        tbSearch.Text = String.Empty
        btnPrint.Visible = False
    End Sub

    'This routine queries the DB
    Private Sub GetEmergencyResponseSearchResult()
        Dim myDataReader As SqlDataReader
        Dim connstring As New SqlConnection(Application("SQLConnectionString"))
        Dim objInvestigationCommand As New SqlCommand
        objInvestigationCommand.CommandText = "[dbo].[EmergencyResponseSearch]"
        objInvestigationCommand.CommandType = CommandType.StoredProcedure
        objInvestigationCommand.Connection = connstring
        objInvestigationCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        objInvestigationCommand.Parameters.Add(New SqlParameter("@SearchString", SqlDbType.VarChar, 500))
        objInvestigationCommand.Parameters.Add(New SqlParameter("@DaysBack", SqlDbType.Int, 4))
        objInvestigationCommand.Parameters.Add(New SqlParameter("@Records", SqlDbType.VarChar, 50))

        With objInvestigationCommand.Parameters
            .Item("@fk_User").Value = Session("userguid")
            .Item("@SearchString").Value = AlterTextForSearch("#$@*(!)$", Trim(tbSearch.Text), "NONE")

            'look to the radiobutton list on how many days back to query and passes that variable to the sproc
            If (RadioButtonList1.SelectedValue.Length >= 1 AndAlso RadioButtonList1.SelectedValue <> "No Limit") Then
                .Item("@DaysBack").Value = Integer.Parse(RadioButtonList1.SelectedValue)
            End If

            If ddRecords.SelectedValue = "-1" Then
                .Item("@Records").Value = " "
            Else
                ' The record limit goes to the procedure as a text fragment. Selecting 50 sends "
                ' TOP 50", and "-1" sends a single space, meaning no limit.
                .Item("@Records").Value = " " & "TOP " & ddRecords.SelectedValue
            End If
        End With

        Try
            connstring.Open()
            ' Closing the reader also closes the connection.
            myDataReader = objInvestigationCommand.ExecuteReader(CommandBehavior.CloseConnection)

            'Setting the search result count
            dt.Load(myDataReader)

            SearchResultsStatusPanel.Visible = True

            ' An empty result still shows the status panel, with the no-results message in place
            ' of the list and no print button.
            If dt.Rows.Count <= 0 Then
                'Display the No Results Found message
                lblNoResults.Visible = True
                lblSearchResults.Visible = False
                SearchResultsPanel.Visible = False
                btnPrint.Visible = False
            Else
                'Display the Search Results
                lblSearchResults.Visible = True
                lblNoResults.Visible = False
                SearchResultsPanel.Visible = True
                btnPrint.Visible = True
            End If

            SearchResultRepeater.DataSource = dt
            SearchResultRepeater.DataBind()
            ' dt is recreated on every request, so the results are kept in ViewState for the print
            ' button to use on a later postback.
            ViewState("dt") = dt

            myDataReader.Close()
        Finally
            If Not (myDataReader Is Nothing) Then
                If Not myDataReader.IsClosed Then
                    myDataReader.Close()
                End If
            End If

            If connstring.State = System.Data.ConnectionState.Open Then
                connstring.Close()
            End If
        End Try
    End Sub

    'This routine clears the search fields
    Private Sub btnClearFields_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearFields.Click
        resetpage()
    End Sub
End Class
