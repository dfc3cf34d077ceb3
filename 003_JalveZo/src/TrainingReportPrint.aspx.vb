Imports System
Imports System.Web
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Web
''' <summary>
''' Renders a person's training report in the ActiveReports web viewer, as PDF or HTML. On load it
''' clears the viewer's cached report and stamps the header with the client date. It then applies
''' any application-wide date-format override to the thread culture. Next it fills the report from
''' query parameters, session values and the application connection string. Finally it picks the
''' viewer type, binds the report and runs it. DateFormatConvertion repeats the culture mapping that
''' Page_Load performs.
''' </summary>
Public Class TrainingReportPrint
    Inherits JalveZo.BasePage

    '''<summary>
    '''Form1 control.
    '''</summary>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''WebViewer1 control.
    '''</summary>
    Protected WithEvents WebViewer1 As Global.DataDynamics.ActiveReports.Web.WebViewer

    Dim _person As Integer

    ''' <summary>
    ''' Handles the PreInit event of the Page control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreInit
    End Sub

    ''' <summary>
    ''' Handles the Load event of the Page control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing first keeps an earlier render from being shown instead of one built from this
        ' request's parameters.
        WebViewer1.ClearCachedReport()
        Dim report As New PersonTrainingReport()
        Global.JalveZo.Header.LocalDateTime = CStr(ZENMERELGlobals.GetClientDate())
        ' The override maps a day-first pattern to en-AU and three month-first or year-first
        ' patterns to en-US. Any other value keeps the current culture's name.
        If (Page.Application("DateFormatOverride") IsNot Nothing) Then
            Dim dtstr As String = System.Threading.Thread.CurrentThread.CurrentCulture.Name
            If Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                dtstr = "en-AU"
            ElseIf (Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString = "yyyy/M/d") Then
                dtstr = "en-US"
            End If
            Dim cultureinfo As New Globalization.CultureInfo(dtstr)
            ' This must run before the Date.Parse calls below, because they read the thread
            ' culture. Under en-AU, "3/4/2020" parses as 3 April, while under en-US it parses as 4
            ' March.
            System.Threading.Thread.CurrentThread.CurrentCulture = cultureinfo
            System.Threading.Thread.CurrentThread.CurrentUICulture = cultureinfo
        End If
        With report
            ' Date.Parse throws if sdate or edate is missing or does not match the active culture.
            .STARTDATE = Date.Parse(Request.Params("sdate"))
            .ENDDATE = Date.Parse(Request.Params("edate"))
            .USERTOGET = CType(Request.Params("personid"), Integer)
            .FK_USER = CType(Session("userguid"), Integer)
            .CONNECTIONSTRING = CStr(Application("SQLConnectionString"))
            .SESSIONID = "123"
            .trainingtype = CType(Request.Params("trainingtype"), Integer)
            .UserName = CStr(Session("UserFirstName")) & " " & CStr(Session("UserLastName"))
        End With
        ' The comparison is exact and case-sensitive, so "PDF" or a missing type falls through to
        ' the HTML viewer.
        If Request.Params("type") = "pdf" Then
            WebViewer1.ViewerType = ViewerType.AcrobatReader
        Else
            WebViewer1.ViewerType = ViewerType.HtmlViewer
        End If
        WebViewer1.Visible = True
        ' The report is bound to the viewer before Run so the viewer displays this populated,
        ' executed instance.
        WebViewer1.Report = report
        report.Run()
    End Sub

    ''' <summary>
    ''' Dates the format convertion.
    ''' </summary>
    ''' <param name="dte">The DTE.</param>
    Private Function DateFormatConvertion(ByVal dte As String) As Date
        Dim dta As Date
        If (Page.Application("DateFormatOverride") IsNot Nothing) Then
            Dim dtstr As String
            If Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                dtstr = "en-AU"
            ElseIf (Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString = "yyyy/M/d") Then
                dtstr = "en-US"
            End If
            ' Unlike Page_Load, dtstr has no starting value here, so an unmatched override leaves
            ' it unset when the culture is built.
            Dim cultureinfo As New Globalization.CultureInfo(dtstr)
            System.Threading.Thread.CurrentThread.CurrentCulture = cultureinfo
            System.Threading.Thread.CurrentThread.CurrentUICulture = cultureinfo
        End If
        Return dta
    End Function

End Class
