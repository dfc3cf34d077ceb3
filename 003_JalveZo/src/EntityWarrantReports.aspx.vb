' Lists the reports linked to one warrant. On the first request, Page_Load reads "warrantid" from
' the request and either loads rows or shows a no-reports message. LoadSupplementData binds the
' rows of the WarrantReportsGet stored procedure to SupplementsRepeater through a data reader.
' SupplementsRepeater_ItemDataBound then fills each row's cells and builds the link to that
' report. Normal and alternating rows write to different cells and hyperlinks.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Public Class EntityWarrantReports
    Inherits BasePage
    Protected SqlConnection1 As New System.Data.SqlClient.SqlConnection


    ''' <summary>
    ''' This override has no body and doesn't call MyBase, so the base class's PreInit logic is
    ''' skipped for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set on every request, because LoadSupplementData opens this connection.
        SqlConnection1.ConnectionString = Application("SQLConnectionString") 'Get Connection String

        'Add Javascript when btnClose is clicked, Window should close
        btnClose.Attributes.Add("onclick", "CloseWindow();")
        If (Not Page.IsPostBack) Then
            ' An id of "-1" skips the database call completely.
            If Request.Params("warrantid") <> "-1" Then
                supplementrepeaterdiv.Visible = True
                LoadSupplementData()
            Else
                lblSupplementsinReport.Text = "There are no violation reports for this warrant."
                supplementrepeaterdiv.Visible = False
            End If
        End If

    End Sub

    Private Sub LoadSupplementData()
        'Constuct the query to run
        Dim mycmd As New SqlCommand
        mycmd.CommandText = "dbo.[WarrantReportsGet]"
        mycmd.CommandType = CommandType.StoredProcedure
        mycmd.Connection = SqlConnection1
        mycmd.Parameters.Add(New SqlParameter("@pk_warrant", SqlDbType.Int))
        ' The string is converted to the Int parameter type when the command runs.
        mycmd.Parameters(0).Value = Request.Params("warrantid").ToString
        Dim myReader As SqlDataReader = Nothing

        Try
            SqlConnection1.Open()

            ' CloseConnection makes closing the reader also close SqlConnection1.
            myReader = mycmd.ExecuteReader(CommandBehavior.CloseConnection)
            SupplementsRepeater.DataSource = myReader
            SupplementsRepeater.DataBind()
            ' The repeater is bound straight from the reader, so its item count is the only place
            ' an empty result shows up.
            If SupplementsRepeater.Items.Count <= 0 Then
                Me.lblSupplementsinReport.Text = "There are no violation reports for this warrant."
                supplementrepeaterdiv.Visible = False
            End If

            myReader.Close()
        Finally
            ' This runs if binding threw before the reader was closed above.
            If Not myReader Is Nothing AndAlso myReader.IsClosed = False Then
                myReader.Close()
            End If

            ' Covers a failure in Open or ExecuteReader, before any reader exists to close the
            ' connection.
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    Private Sub SupplementsRepeater_ItemDataBound(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles SupplementsRepeater.ItemDataBound
        'fill the table with the right data
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            ' Only data rows are filled, so header, footer and separator items are skipped.
            Dim td1, td2, td3, td4 As HtmlTableCell
            Dim report As Common.DbDataRecord
            Dim HyperLink1, HyperLink2 As HyperLink
            Dim url As String

            td1 = e.Item.FindControl("td1")
            td2 = e.Item.FindControl("td2")
            td3 = e.Item.FindControl("td3")
            td4 = e.Item.FindControl("td4")
            ' Because the data source is a reader, each DataItem is a DbDataRecord; columns are
            ' read both by position (2, 5) and by name.
            report = e.Item.DataItem
            HyperLink1 = CType(e.Item.FindControl("Hyperlink1"), HyperLink)
            HyperLink2 = CType(e.Item.FindControl("Hyperlink2"), HyperLink)

            ' Alternating rows write to td2, td4 and HyperLink1, and normal rows write to td1, td3
            ' and HyperLink2, so each template only needs its own controls.
            If e.Item.ItemType = ListItemType.AlternatingItem Then
                td2.InnerText = ZENMERELTimeFormat.formatZENMERELDateTime(report(2), False)
            End If
            If e.Item.ItemType = ListItemType.Item Then
                td1.InnerText = ZENMERELTimeFormat.formatZENMERELDateTime(report(2), False)
            End If

            If e.Item.ItemType = ListItemType.AlternatingItem Then
                td4.InnerText = report(5)
            End If

            If e.Item.ItemType = ListItemType.Item Then
                td3.InnerText = report(5)
            End If
            ' Report ids are added only when a list is already stored in ViewState, and duplicates
            ' are skipped.
            If Not Me.ViewState("SupplementList") Is Nothing Then
                Dim reportlist As ArrayList = DirectCast(Me.ViewState("SupplementList"), ArrayList)
                If Not reportlist.Contains(report("pk_Report").ToString) Then
                    reportlist.Add(report("pk_Report").ToString)
                End If
                Me.ViewState("SupplementList") = reportlist
            End If

            ' check to see if this report type has offline support enabled.
            If ZENMERELGlobals.CheckOfflineSupport(CInt(report("fk_ReportType")), True) Then 'Decide what link to use for report
                ' For example, ReportType "Foo" and pk_Report 42 give
                ' "Report.aspx?url=FooMain.aspx&reportid=42" here, and "FooMain.aspx?reportid=42"
                ' in the other branch.
                url = "Report.aspx?url=" & report("ReportType").ToString & "Main.aspx&reportid=" & report("pk_Report").ToString
            Else
                url = report("ReportType").ToString & "Main.aspx?reportid=" & report("pk_Report").ToString
            End If

            ' set text in HyperLink's if it's an item
            If e.Item.ItemType = ListItemType.AlternatingItem Then
                HyperLink1.NavigateUrl = url
                ' The link text is CustomLabel and number joined by a single space.
                HyperLink1.Text = report("CustomLabel").ToString() & " " & report("number").ToString
            End If
            If e.Item.ItemType = ListItemType.Item Then
                HyperLink2.NavigateUrl = url
                HyperLink2.Text = report("CustomLabel").ToString() & " " & report("number").ToString
            End If
        End If
    End Sub
End Class
