' Shows the reports that the report named by the request's reportid is a supplement to, or a
' message when there are none. Page_Load stores the id in view state and, on the first request
' only, LoadSupplementData runs a stored procedure and binds its reader to the repeater.
' SupplementsRepeater_ItemDataBound then fills each row's date, location and link. Item rows and
' AlternatingItem rows write to different cells and hyperlinks of the template.
Imports System.Web.UI.WebControls

Public Class SupplementToReports
    Inherits BasePage
    Protected WithEvents ReportSupplementRepeater As System.Web.UI.WebControls.Panel
    Protected WithEvents lblSupplementsinReport As System.Web.UI.WebControls.Label
    Protected WithEvents supplementrepeaterdiv As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents SupplementsRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents btnClose As System.Web.UI.WebControls.Button
    Protected SqlConnection1 As New System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' Overrides the base page's PreInit with an empty body, so none of BasePage's PreInit logic
    ''' runs for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        btnClose.Attributes.Add("onclick", "CloseWindow();")

        ' LoadSupplementData reads the id from view state rather than the request, so this must
        ' happen before it is called.
        Me.ViewState.Add("reportid", Request.Params("reportid"))

        If Not IsPostBack Then

            ' The value "-1" means the report has no parent. Any other value must be a GUID
            ' string, or the Guid constructor in LoadSupplementData throws.
            If Request.Params("reportid") <> "-1" Then
                supplementrepeaterdiv.Visible = True
                LoadSupplementData()
            Else
                'not a supplement to any report.
                lblSupplementsinReport.Text = "This report is not a supplement to any other report"
                supplementrepeaterdiv.Visible = False
            End If
        End If


    End Sub

    Private Sub LoadSupplementData()

        Dim cmdSupplementList As New Data.SqlClient.SqlCommand
        With cmdSupplementList
            .CommandText = "dbo.[ReportSupplementalToList]"
            .CommandType = Data.CommandType.StoredProcedure
            .Connection = SqlConnection1
            .Parameters.Add(New Data.SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
            ' A missing reportid makes ToString fail, and a non-GUID string raises a
            ' FormatException here, before any connection is opened.
            .Parameters(0).Value = New Guid(Me.ViewState("reportid").ToString)
        End With

        Dim rdr As Data.SqlClient.SqlDataReader
        Try
            SqlConnection1.Open()
            ' With CloseConnection, closing the reader also closes the connection. The Finally
            ' block still checks both in case binding throws first.
            rdr = cmdSupplementList.ExecuteReader(Data.CommandBehavior.CloseConnection)

            SupplementsRepeater.DataSource = rdr
            SupplementsRepeater.DataBind()
            ' An empty result set yields no items and produces the same message and hidden div as
            ' the "-1" case.
            If SupplementsRepeater.Items.Count <= 0 Then
                lblSupplementsinReport.Text = "This report is not a supplement to any other report"
                supplementrepeaterdiv.Visible = False
            End If
            rdr.Close()
        Finally
            If ((Not rdr Is Nothing) AndAlso (Not rdr.IsClosed)) Then
                rdr.Close()
            End If
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If

        End Try
    End Sub

    Private Sub SupplementsRepeater_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles SupplementsRepeater.ItemDataBound

        ' Header, footer and separator items have no DataItem, so only data rows are handled.
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            Dim dateCol1 As System.Web.UI.HtmlControls.HtmlTableCell
            Dim dateCol2 As System.Web.UI.HtmlControls.HtmlTableCell
            Dim locCol1 As System.Web.UI.HtmlControls.HtmlTableCell
            Dim locCol2 As System.Web.UI.HtmlControls.HtmlTableCell

            Dim supplemental As Data.Common.DbDataRecord

            Dim hlSupplement As System.Web.UI.WebControls.HyperLink
            Dim hlSupplementAlt As System.Web.UI.WebControls.HyperLink

            dateCol1 = e.Item.FindControl("td1")
            dateCol2 = e.Item.FindControl("td2")
            locCol1 = e.Item.FindControl("td3")
            locCol2 = e.Item.FindControl("td4")


            ' The repeater is bound straight to a SqlDataReader, so each DataItem is a
            ' DbDataRecord. Columns are read by ordinal (2 for the date, 8 for the location) as
            ' well as by name, so the procedure's column order must stay fixed.
            supplemental = e.Item.DataItem
            hlSupplement = e.Item.FindControl("Hyperlink1")
            hlSupplementAlt = e.Item.FindControl("Hyperlink2")


            ' AlternatingItem rows fill td2 and td4, and Item rows fill td1 and td3. The cells
            ' that are not written keep their template content.
            If e.Item.ItemType = ListItemType.AlternatingItem Then
                dateCol2.InnerText = ZENMERELTimeFormat.formatZENMERELDateTime(supplemental.Item(2), False)
            End If

            If e.Item.ItemType = ListItemType.Item Then
                dateCol1.InnerText = ZENMERELTimeFormat.formatZENMERELDateTime(supplemental.Item(2), False)
            End If

            If e.Item.ItemType = ListItemType.AlternatingItem Then
                locCol2.InnerText = supplemental.Item(8)
            End If

            If e.Item.ItemType = ListItemType.Item Then
                locCol1.InnerText = supplemental.Item(8)
            End If

            'add this report to the list of supplements to consider
            If Not ViewState("SupplementList") Is Nothing Then

                Dim suppList As ArrayList
                suppList = ViewState("SupplementList")
                If Not suppList.Contains(supplemental.Item("pk_Report").ToString) Then
                    suppList.Add(supplemental.Item("pk_Report").ToString)
                End If
                ViewState.Item("SupplementList") = suppList
            End If


            Dim urlString As String
            ' Report types with offline support go through Report.aspx with the page name as a
            ' query value. For ReportType "X" and pk "p", that gives
            ' "Report.aspx?url=XMain.aspx&reportid=p", otherwise "XMain.aspx?reportid=p".
            If ZENMERELGlobals.CheckOfflineSupport(CInt(supplemental.Item("fk_ReportType")), True) Then
                urlString = "Report.aspx?url=" & supplemental.Item("ReportType").ToString & "Main.aspx" & "&reportid=" & supplemental.Item("pk_Report").ToString
            Else
                urlString = supplemental.Item("ReportType").ToString & "Main.aspx" & "?reportid=" & supplemental.Item("pk_Report").ToString
            End If

            ' Unlike the cells, AlternatingItem rows set Hyperlink1 and Item rows set Hyperlink2.
            ' The link text is CustomLabel and number joined by a space.
            If e.Item.ItemType = ListItemType.AlternatingItem Then
                hlSupplement.NavigateUrl = urlString
                hlSupplement.Text = supplemental.Item("CustomLabel").ToString & " " & supplemental.Item("number").ToString

            End If
            If e.Item.ItemType = ListItemType.Item Then
                hlSupplementAlt.NavigateUrl = urlString
                hlSupplementAlt.Text = supplemental.Item("CustomLabel").ToString & " " & supplemental.Item("number").ToString

            End If

        End If
    End Sub

End Class
