' On the first request, reads a report id from the "rid" parameter and keeps it in view state. It
' then runs the ReportSummary stored procedure for the session user and that report, and binds the
' rows to a data list whose item handler copies five columns into named cells. Without the
' parameter, the page calls CloseStandardWindow instead. Postbacks skip all of this.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext
Imports ZENMERELExtensibility
Imports JalteNor

Public Class UnauthorizedReportAccess
    Inherits BasePage

    ''' <summary>
    ''' The override has an empty body, so BasePage's PreInit logic does not run for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If Not IsPostBack Then
            If Not Request.Params("rid") Is Nothing Then

                Dim strGuid As String = Request.Params("rid")
                ' The id is read back from view state below, where New Guid throws a
                ' FormatException if it is not a valid GUID string.
                ViewState.Add("rid", strGuid)

                ' Bind the originator list

                Dim dtReader As SqlDataReader ' reader for report summary
                Dim cmdCommand As New SqlCommand ' command object to SP
                Dim cnConnection As New SqlConnection(CType(Application.Item("SQLConnectionString"), String))

                cmdCommand.CommandText = "dbo.[ReportSummary]"
                cmdCommand.CommandType = CommandType.StoredProcedure
                cmdCommand.Connection = cnConnection

                cmdCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
                cmdCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

                cmdCommand.Parameters(0).Value = Session("userguid")
                cmdCommand.Parameters(1).Value = New Guid(ViewState.Item("rid").ToString)

                ' Starting from Nothing lets the Finally block tell whether ExecuteReader ever
                ' returned a reader.
                dtReader = Nothing
                Try
                    cnConnection.Open()

                    ' With CloseConnection, closing the reader also closes the connection. The
                    ' later connection-state check therefore matters only when no reader was
                    ' opened.
                    dtReader = cmdCommand.ExecuteReader(CommandBehavior.CloseConnection)

                    dlOriginator.DataSource = dtReader
                    dlOriginator.DataBind()

                    dtReader.Close()

                Finally
                    ' Clean up
                    If Not dtReader Is Nothing Then
                        If Not dtReader.IsClosed Then
                            dtReader.Close()
                        End If
                    End If
                    If cnConnection.State = ConnectionState.Open Then cnConnection.Close()
                End Try
            Else
                CloseStandardWindow(Me)
            End If

            ImageTitle.Src = Request.ApplicationPath & "/Skins/" & Current.Session("skinname") & "/reportscreen/exPointHeader_01.jpg"
            ImageTitleBar.Attributes("background") = Request.ApplicationPath & "/Skins/" & Current.Session("skinname") & "/reportscreen/header_bg_slice_OLD.jpg"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CloseStandardWindow(Me)
    End Sub

    Private Sub dlOriginator_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dlOriginator.ItemDataBound

        ' Header, footer and separator rows carry no data record, so only item and
        ' alternating-item rows are filled.
        If Not e.Item.ItemType = ListItemType.AlternatingItem AndAlso Not e.Item.ItemType = ListItemType.Item Then
            Exit Sub
        End If

        ' Binding a SqlDataReader yields each row as a DbDataRecord, read by position: 0 name, 1
        ' group, 2 type, 3 reference number, 4 status. The procedure's column order must match
        ' this.
        Dim objReportItem As System.Data.Common.DbDataRecord = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)


        ' A DBNull column leaves its cell as the template rendered it, because casting DBNull to
        ' String would throw.
        If Not objReportItem.Item(0) Is DBNull.Value Then ' ReportName
            CType(e.Item.FindControl("CellName"), System.Web.UI.HtmlControls.HtmlTableCell).InnerText = CType(objReportItem.Item(0), String)
        End If

        If Not objReportItem.Item(1) Is DBNull.Value Then ' Group Name
            CType(e.Item.FindControl("CellGroup"), System.Web.UI.HtmlControls.HtmlTableCell).InnerText = CType(objReportItem.Item(1), String)
        End If

        If Not objReportItem.Item(2) Is DBNull.Value Then ' Report Type
            CType(e.Item.FindControl("CellReportType"), System.Web.UI.HtmlControls.HtmlTableCell).InnerText = CType(objReportItem.Item(2), String)
        End If

        If Not objReportItem.Item(3) Is DBNull.Value Then ' Ref No
            CType(e.Item.FindControl("CellReferenceNumber"), System.Web.UI.HtmlControls.HtmlTableCell).InnerText = CType(objReportItem.Item(3), String)
        End If

        If Not objReportItem.Item(4) Is DBNull.Value Then ' Item status.
            CType(e.Item.FindControl("CellStatus"), System.Web.UI.HtmlControls.HtmlTableCell).InnerText = CType(objReportItem.Item(4), String)
        End If

    End Sub ' dlOriginator_ItemDataBound


End Class
