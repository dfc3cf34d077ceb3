' Shows a grid of contacts for one report, lets the user pick rows, and prints the picked rows
' through a Crystal Reports document. Page_Load keeps the report id from the request in ViewState
' and, on the first request only, binds the grid from a stored procedure. Every row starts checked
' because of RowDataBound. The print handler turns the chosen rows into comma lists, loads and
' parameterises the report, stores it in Session and redirects to the viewer page that reads it.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports JalveZo.ZENMERELGlobals


Partial Class ReportContactPrint
    Inherits BasePage

#Region " Data Members "

    Dim SqlConnection1 As SqlConnection
    Private WithEvents MPR As MasterPageReport
    Dim RptDoc As ReportDocument


    ''' <summary>
    ''' Overrides the base PreInit with an empty body and does not call the base implementation.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

#End Region

#Region " Page Controls "


    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Style sheet and image paths are all built from ThemeName, so each theme must supply the
        ' same DayTime/ReportPrint file names.
        NavMenu1_Style1.Href = "~/App_Themes/" & ThemeName & "/Skins/DayTime/AppStyle.css"
        Style1.Href = "~/App_Themes/" & ThemeName & "/Skins/DayTime/ReportPrint/Style.css"

        Image2.ImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/ReportPrint/reportprintlayout_02new.jpg"
        Image3.ImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/ReportPrint/reportprintlayout_04new.jpg"
        Image4.ImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/ReportPrint/reportprintlayout_12new.jpg"
        Image5.ImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/ReportPrint/reportprintlayout_06new.jpg"
        Image6.ImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/ReportPrint/reportprintlayout_15new.jpg"
        

        Me.SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))
        ' Kept in ViewState so that btnPrint_Click can still read the id on postback.
        If (Not Request.Params("reportid") Is Nothing) Then
            Me.ViewState.Add("reportid", Request.Params("reportid"))
        End If

        If (Not IsPostBack) Then

            ' The first request must carry a reportid that parses as a Guid; otherwise ToString on
            ' Nothing or the Guid constructor throws.
            LoadContactData(New Guid(Me.ViewState("reportid").ToString()))

            GetCustomTitles(Me.ViewState("reportid").ToString())

        End If

        ' Runs the client function elmName on click and returns its result; a false result cancels
        ' the click in the browser.
        chkAll.Attributes.Add("onclick", "javascript:return elmName();")
    End Sub


    ''' <summary>
    ''' Binds gvSupplements straight from a data reader over GetReportContacts. The grid is bound
    ''' only when IsPostBack is false, so its rows survive postbacks through its own state.
    ''' </summary>
    Private Sub LoadContactData(ByVal reportId As Guid)
        Try

            Dim selectCMD As New SqlCommand
            Dim results As SqlDataReader


            selectCMD.Connection = Me.SqlConnection1
            selectCMD.CommandText = "GetReportContacts"
            selectCMD.CommandType = CommandType.StoredProcedure
            selectCMD.Parameters.Add("@reportId", SqlDbType.UniqueIdentifier, 16)
            selectCMD.Parameters(0).Value = reportId
            SqlConnection1.Open()

            ' CloseConnection makes results.Close also close SqlConnection1; the Finally block
            ' closes it only if an exception struck before that.
            results = selectCMD.ExecuteReader(CommandBehavior.CloseConnection)

            gvSupplements.DataSource = results
            gvSupplements.DataBind()

            results.Close()

        Finally
            If Me.SqlConnection1.State = ConnectionState.Open Then
                Me.SqlConnection1.Close()
            End If

        End Try


    End Sub
    ''' <summary>
    ''' Passes the report id as a 36-character string, which matches the length of a Guid's standard
    ''' text form.
    ''' </summary>
    Private Sub GetCustomTitles(ByVal ReportID As String)
        Dim dsReportTitle As New DataSet
        Dim cmdTitles As SqlCommand

        Dim cnnTitles As New SqlConnection(Application("SQLConnectionString"))
        cmdTitles = New SqlCommand
        cmdTitles.CommandText = "dbo.[r_superreporttitles]"
        cmdTitles.CommandType = System.Data.CommandType.StoredProcedure
        cmdTitles.Connection = cnnTitles
        cmdTitles.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.VarChar, 36)) 'key
        cmdTitles.Parameters("@pk_Report").Value = ReportID.ToString()
        Try

            cnnTitles.Open()

            Dim da As New SqlDataAdapter(cmdTitles)
            da.Fill(dsReportTitle)

        Catch x As SqlException

            ' A SqlException is swallowed here, so the page goes on loading without any title
            ' data.
            Err.Clear()

        Finally
            If Not cnnTitles.State = ConnectionState.Closed Then
                cnnTitles.Close()
            End If
            dsReportTitle.Dispose()
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim row As GridViewRow
        Dim chk As HtmlInputCheckBox
        Dim hdnPkid As HiddenField
        Dim hdnEaid As HiddenField
        Dim SelIncidents As String = ""
        Dim SelAddressID As String = ""
        Dim reportPath As String = ""
        Dim reportFileInfo As FileInfo

        ' Two parallel lists are built so that the nth id in SelIncidents and SelAddressID comes
        ' from the same row. For example, rows with hdnPkid 5 and 9 and hdnEaidToPrint 11 and 12
        ' give "5,9" and "11,12".
        For Each row In gvSupplements.Rows
            If row.RowType = DataControlRowType.DataRow Then
                chk = CType(row.Cells(0).FindControl("chk"), HtmlInputCheckBox)
                hdnPkid = CType(row.Cells(1).FindControl("hdnPkid"), HiddenField)
                hdnEaid = CType(row.Cells(2).FindControl("hdnEaidToPrint"), HiddenField)
                ' When chkAll is checked, every data row is taken and each row's own checkbox is
                ' ignored.
                If chkAll.Checked = True Then
                    If SelIncidents = "" Then
                        SelIncidents = hdnPkid.Value.Trim
                        SelAddressID = hdnEaid.Value.Trim
                    Else
                        SelIncidents = SelIncidents + "," + hdnPkid.Value.Trim
                        SelAddressID = SelAddressID + "," + hdnEaid.Value.Trim
                    End If
                Else
                    If chk.Checked = True Then
                        If SelIncidents = "" Then
                            SelIncidents = hdnPkid.Value.Trim
                            SelAddressID = hdnEaid.Value.Trim
                        Else
                            SelIncidents = SelIncidents + "," + hdnPkid.Value.Trim
                            SelAddressID = SelAddressID + "," + hdnEaid.Value.Trim
                        End If
                    End If
                End If
            End If
        Next

        RptDoc = New ReportDocument

        ' A report in the Custom folder takes precedence; the stock UseOfForceReport.rpt is used
        ' only when no custom file exists.
        reportPath = "../CrystalReports/Custom/UseOfForceReport.rpt"
        reportFileInfo = New FileInfo(Server.MapPath(reportPath))
        If Not reportFileInfo.Exists Then
            reportPath = "../CrystalReports/UseOfForceReport.rpt"
        End If
        RptDoc.Load(Server.MapPath(reportPath))

        ' This value goes only to the subreport named CRRptIncident.rpt; the calls below set
        ' parameters on the main report.
        RptDoc.SetParameterValue("@sessionID", Session.SessionID, "CRRptIncident.rpt")
        ' The lists are wrapped in single quotes, so "5,9" becomes "'5,9'"; when no row is
        ' selected the value becomes "''".
        RptDoc.SetParameterValue("@entityId", "'" & SelIncidents & "'")
        RptDoc.SetParameterValue("@entityAddressId", "'" & SelAddressID & "'") ' this is for address tab.
        RptDoc.SetParameterValue("@ReportId", "'" & Me.ViewState("reportid").ToString & "'")
        RptDoc.SetParameterValue("@pk_report", "'" & Me.ViewState("reportid").ToString & "'")


        ' Falls back to -1 when the session has no groupid.
        RptDoc.SetParameterValue("@groupId", If(Session("groupid") Is Nothing, -1, Convert.ToInt32(Session("groupid").ToString())))


        ' This connection object is never opened; it is used only to parse the server and database
        ' names from the connection string.
        Dim sqlCon As SqlConnection = New SqlConnection(HttpContext.Current.Application("SQLConnectionString"))


        ZENMERELGlobals.Logon(RptDoc, sqlCon.DataSource, sqlCon.Database, GetConnectionUserId(), GetConnectionPassword())

        ' CrystalReportViewer.aspx is expected to read the loaded report from this session key.
        Session("Myreport") = RptDoc

        ' With its default arguments, Response.Redirect ends the current response, so nothing
        ' after it runs.
        Response.Redirect("CrystalReportViewer.aspx")

    End Sub

    Private Sub gvSupplements_DataBound(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvSupplements.DataBound

    End Sub
#End Region
    ''' <summary>
    ''' Loads addresses for a single entity into a DataTable. A SqlException is swallowed, and the
    ''' table is then returned empty or partly filled rather than the error being raised.
    ''' </summary>
    Public Function GetContactAddress(ByVal entityId As Integer) As DataTable

        Dim allId As String = entityId.ToString
        Dim dt As New DataTable
        Dim dataReader As SqlDataReader
        Dim cmd As SqlCommand
        Dim sqlCon As New SqlConnection(Application("SQLConnectionString"))
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[GetEntityAddressWithTitle]"
        cmd.CommandType = System.Data.CommandType.StoredProcedure
        cmd.Connection = sqlCon
        cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4)) 'key
        cmd.Parameters.Add(New SqlParameter("@groupId", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@entityType", SqlDbType.Int, 4))
        cmd.Parameters(0).Value = entityId
        ' Uses the same -1 fallback for a missing session groupid as the print handler.
        cmd.Parameters(1).Value = If(Session("groupid") Is Nothing, -1, Convert.ToInt32(Session("groupid").ToString()))
        cmd.Parameters(2).Value = 100
        Try
            sqlCon.Open()
            dataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            dt.Load(dataReader)
            dataReader.Close()
        Catch x As SqlException

            Err.Clear()

        Finally
            If sqlCon.State = ConnectionState.Open Then
                sqlCon.Close()
            End If
        End Try

        Return dt
    End Function

    Private Sub gvSupplements_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvSupplements.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim chk As HtmlInputCheckBox
            chk = CType(e.Row.FindControl("chk"), HtmlInputCheckBox)

            ' Pre-checks every data row at bind time, so without user changes all contacts are
            ' printed.
            chk.Checked = True
        End If
    End Sub
End Class
