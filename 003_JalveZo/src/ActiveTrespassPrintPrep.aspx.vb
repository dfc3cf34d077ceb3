' Lets a user pick one of their trespass groups and an export format. It packages those choices,
' with the user and connection settings, into a PrintableReportCrit held in session, then opens a
' popup window for that report. The crit's Guid is the link between the session entry and the
' popup's reportid query value.
Option Explicit On

Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports ZENMEREL.Configuration

Public Class ActiveTrespassPrintPrep
    Inherits BasePage

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Empty override: no base-class Page_PreInit logic runs for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            ' Set only on first load, so postbacks keep the list. Its source is a SQL text command
            ' that carries the current user's guid.
            ddGroups.TableName = "SQL:Exec UserTrespassGroupList " & Session("userguid")

            CType(Me.Master, MasterPageModule).WindowTitle = "Active Trespass Print Preparation"
            CType(Me.Master, MasterPageModule).WindowImageUrl = "skins/" & Session("skinname") & "/Form/Images/trespass_current.jpg"
        End If
    End Sub

    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click
        ' A selected value of -1 ends the click with no report built and no popup opened.
        If ddGroups.SelectedValue = -1 Then Exit Sub

        JalveZo.Header.LocalDateTime = CStr(ZENMERELGlobals.GetClientDate())

        'Crit
        Dim ReportCrit As New PrintableReportCrit("Active Group Trespasser Report", PrintableReportType.GroupActiveTrespasser)

        With ReportCrit
            ' Any other value leaves ExportFormat at the enum's default value.
            Select Case rdlExportFormat.SelectedValue
                Case "PDF"
                    .ExportFormat = PrintableReportExportFormat.PDF
                Case "HTML"
                    .ExportFormat = PrintableReportExportFormat.HTML
                Case "RTF"
                    .ExportFormat = PrintableReportExportFormat.RTF
            End Select

            .Settings.Add("UserId", Session("userguid"))
            .Settings.Add("GroupId", ddGroups.SelectedValue)
            .Settings.Add("SQLConnectionString", Application("SQLConnectionString"))

        End With

        ' Stored under the crit's Guid string, which is the same value placed in the popup URL as
        ' reportid.
        Session.Add(ReportCrit.Id.ToString, ReportCrit)

        'Calls the Popup
        Page.ClientScript.RegisterStartupScript(GetType(String), "showreport", "<script language=""javascript"">window.open('../PrintReport.aspx?reportid=" & ReportCrit.Id.ToString & "');</script>")

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Response.Redirect("../DashBoard.aspx")
    End Sub
End Class
