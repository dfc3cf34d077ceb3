' Builds an expired-training report from a date range and a group choice, where the group choice
' is either all groups or one picked from a list. The button chooses a Crystal Reports file and
' logs every table in it, and in its subreports, on to the application's database. It then fills
' the report's parameters and stores the report in session before opening a viewer window.
' Page_Load prepares the group list and first-request state, and the radio handlers keep the group
' panel and custom range consistent. printCrystal stops before setting any parameter when Logon
' fails.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO


Public Class TrainingReporting
    Inherits BasePage

    ''' <summary>
    ''' Gets its connection string on every load, and on the first request it is replaced by a new
    ''' instance built from the same application setting.
    ''' </summary>
    Dim SqlConnection1 As New SqlClient.SqlConnection

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As EventArgs)
        ' ** disabled the zenmerel:portalTheme to avoid problems, please use themes and stylesheets.
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"

        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        ' Set on every request, postbacks included, so the group list is always built for the
        ' current session user.
        ddGroups.TableName = "SQL:Exec SubordinateDailyEventGroupsList " & Session("userguid")


        If Not IsPostBack Then


            CType(Master, MasterPageModule).WindowTitle = "Expired Training Reporting"
            CType(Master, MasterPageModule).WindowImageUrl = "skins/" & Session("skinname") & "/Form/Images/Admin_Reporting.jpg"

            ' Query values are kept in ViewState so later postbacks still have them; a reportid
            ' that is not a valid GUID makes the Guid constructor throw here.
            ViewState.Add("groupid", Request.Params("groupid"))
            If Not (Request.Params("reportid") = String.Empty) Then
                ViewState.Add("reportid", New Guid(Request.Params("reportid")))
            End If

            SqlConnection1 = New SqlClient.SqlConnection(Application("SQLConnectionString"))

        End If


        lblError.Visible = False
        lbl_UserName.Text = "Training Count Print Preparation"
        EnableDisable()


    End Sub

    ''' <summary>
    ''' Points each table of one report at the given connection and returns False at the first table
    ''' that cannot connect, so later tables are left untouched.
    ''' </summary>
    Public Function ApplyLogon(ByVal cr As ReportDocument, ByVal ci As ConnectionInfo) As Boolean

        For Each t As Table In cr.Database.Tables
            Dim tLI As TableLogOnInfo = t.LogOnInfo
            tLI.ConnectionInfo = ci
            t.ApplyLogOnInfo(tLI)
            If t.TestConnectivity = True Then
                ' Keeps only the name after the last dot so a qualified location such as
                ' "Db.dbo.Expired" becomes "Expired"; a dot at position 0 or no dot leaves the
                ' location as it is.
                If t.Location.IndexOf(".") > 0 Then
                    t.Location = t.Location.Substring(t.Location.LastIndexOf(".") + 1)
                Else
                    t.Location = t.Location
                End If
            Else
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds one ConnectionInfo and applies it first to the main report, then to each subreport
    ''' object found in the report definition, failing on the first report that cannot connect.
    ''' </summary>
    Public Function Logon(ByVal cr As ReportDocument, ByVal server As String, ByVal db As String, ByVal id As String, ByVal pass As String) As Boolean
        Dim ci As New ConnectionInfo
        ci.ServerName = server
        ci.DatabaseName = db
        ci.UserID = id
        ci.Password = pass

        If ApplyLogon(cr, ci) = False Then
            Return False
        End If

        For Each ro As ReportObject In cr.ReportDefinition.ReportObjects
            If ro.Kind = ReportObjectKind.SubreportObject Then
                Dim r As SubreportObject = CType(ro, SubreportObject)
                If ApplyLogon(cr.OpenSubreport(r.SubreportName), ci) = False Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    Private Sub rbl_GroupSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl_GroupSelect.SelectedIndexChanged
        ' Both choices reset the dropdown to -1, so switching back to all groups never leaves an
        ' earlier selection to be sent by printCrystal.
        If rbl_GroupSelect.SelectedValue = "select" Then
            pnl_Groups.Visible = True
            ddGroups.SelectedValue = -1
        Else
            pnl_Groups.Visible = False
            ddGroups.SelectedValue = -1
        End If
        lblError.Visible = False
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.PreRender

        If Not IsPostBack Then
            Page.ClientScript.RegisterStartupScript(GetType(String), "Startup", "<script Language='javascript'>setfocus('dtIncidentReportTime:DateBox');</script>")

            ' Only a refreshp value of "Y", in any letter case, adds the parent-refresh script,
            ' and it is registered at most once.
            If Not Request.Params("refreshp") Is Nothing Then
                If Request.Params("refreshp").ToString.ToUpper = "Y" Then 'this would force a parent refresh
                    If Not Page.ClientScript.IsStartupScriptRegistered("refresh") Then
                        Page.ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>onLoad=refreshchildparent();</script>")
                    End If
                End If
            End If
        End If

    End Sub


    Private Sub rbReportFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        lblError.Visible = False
    End Sub

    Private Sub SetVistazzoPermissions()

    End Sub

    ''' <summary>
    ''' Maps a three-state dropdown so that -1 becomes DBNull (no filter), 0 becomes False and any
    ''' other value becomes True.
    ''' </summary>
    Private Function GetBooleanValue(ByVal dd As JalteNor.ZENMERELDropDown) As Object
        If dd.SelectedValue = -1 Then
            Return DBNull.Value
        ElseIf dd.SelectedValue = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub EnableDisable()


    End Sub


    Private Sub rdoCustomRange_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoCustomRange.CheckedChanged
        EnableDisable()
        If rdoCustomRange.Checked Then

            ' Choosing the custom range starts it as the whole of today, from 00:00:00 to
            ' 23:59:59.
            qdrDateRange.StartDate = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, 0, 0, 0)
            qdrDateRange.EndDate = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, 23, 59, 59)
        End If
    End Sub


    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A report under Custom takes precedence, and the standard report is used only when that
        ' file does not exist on disk.
        Dim ccp As String = "../CrystalReports/Custom/Training_Expired_Report.rpt"
        Dim fileinfo As New FileInfo(System.Web.HttpContext.Current.Server.MapPath(ccp))


        If Not (fileinfo.Exists) Then
            ccp = "../CrystalReports/Training_Expired_Report.rpt"
        End If
        printCrystal(ccp, True)
    End Sub

    Private Sub printCrystal(ByVal whatreport As String, ByVal SHORTINC As Boolean)
        lblError.Visible = False
        HeaderLandscape.LocalDateTime = formatZENMERELDateTime(GetClientDate, False)
        HeaderLandscape.LocalDateTime = formatZENMERELDateTime(GetClientDate, False)

        Dim objReportDoc As New ReportDocument
        Dim SubReportDoc As New ReportDocument
        Dim subreportobj As New ReportDocument

        objReportDoc.Load(Server.MapPath(whatreport))
        ' The connection object is only used to read the server and database names from the
        ' connection string; it is not opened here.
        Dim connect As New SqlClient.SqlConnection(CStr(HttpContext.Current.Application("SQLConnectionString")))

        If Me.Logon(objReportDoc, connect.DataSource, connect.Database, GetConnectionUserId(), GetConnectionPassword()) = False Then
            lblError.Text = "Unable to connect to the report database."
            lblError.Visible = True
            Return
        End If
        ' The report's procedure takes the range (the custom one when chosen, else the quick date), the
        ' group (-1: all the user's groups) and the description entered on the form.
        Dim range As JalteNor.ZENMERELQuickDateRange = If(rdoCustomRange.Checked, qdrDateRange, qdQuickDate)
        objReportDoc.SetParameterValue("@StartDate", range.StartDate)
        objReportDoc.SetParameterValue("@EndDate", range.EndDate)
        objReportDoc.SetParameterValue("@fk_Group", If(rbl_GroupSelect.SelectedValue = "select", ddGroups.SelectedValue, -1))
        objReportDoc.SetParameterValue("@fk_User", Session("userguid"))
        objReportDoc.SetParameterValue("@Description", tbReportDescription.Text)
        ClearSessionReport()
        ' The configured report is handed to the viewer page through the session key MyReport,
        ' after any earlier session report has been cleared.
        Session("MyReport") = objReportDoc
        OpenStandardWindow(Me, "CrystalreportViewer.aspx")

    End Sub

End Class
