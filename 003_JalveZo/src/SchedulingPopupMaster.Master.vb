' Master page for scheduling popups that sends unauthenticated requests to Logon.aspx and reads
' the group id from the request. On every load it recomputes the user's supervisor, agency admin
' and officer flags for that group into ViewState-backed properties that content pages can read.
' On the first load only, it points stylesheets and form-frame images at the current theme and
' skin. On every load it writes two semicolon-separated date descriptors into hidden fields and
' turns off response caching.
Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports JalteNor
Imports JalveZo.ZENMERELGlobals


Partial Public Class SchedulingPopupMaster
    Inherits System.Web.UI.MasterPage


    Dim _ModuleId As Integer = -1
    Dim _ModuleType As Integer = -1

    ''' <summary>
    ''' Reads the theme from session on each call; with no theme set every themed path becomes
    ''' "~/App_Themes//Skins/...".
    ''' </summary>
    Public ReadOnly Property ThemeName() As String
        Get
            If Session("THEMENAME") <> Nothing Then
                Return (Session("THEMENAME").ToString())
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns -1 only when ViewState holds no value; Page_Load always sets it, to 0 when the
    ''' request has no groupid.
    ''' </summary>
    Public Property GroupID() As Integer
        Get
            If (ViewState("groupid") Is Nothing) Then
                Return -1
            Else
                Return CType(ViewState("groupid"), Integer)
            End If
        End Get
        Set(ByVal Value As Integer)
            ViewState("groupid") = Value
        End Set
    End Property
    Public Property IsOfficer() As Boolean
        Get
            If (ViewState("isofficer") Is Nothing) Then
                Return False
            Else
                Return CType(ViewState("isofficer"), Boolean)
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isofficer") = Value
        End Set
    End Property

    Public Property IsSupervisor() As Boolean
        Get
            If (ViewState("issupervisor") Is Nothing) Then
                Return False
            Else
                Return CBool(ViewState("issupervisor"))
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("issupervisor") = Value
        End Set
    End Property

    Public Property IsAdmin() As Boolean
        Get
            If (ViewState("isadmin") Is Nothing) Then
                Return False
            Else
                Return CType(ViewState("isadmin"), Boolean)
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isadmin") = Value
        End Set
    End Property

    ''' <summary>
    ''' Steps run in a fixed order: the login check comes first, GroupID must be set before the
    ''' permission queries use it, and the date fields are rebuilt on every request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Stored in Application state, so this per-request reload is shared by every user of the
        ' application.
        Application("TimeMode") = ZENMERELGlobals.LoadSystemSetting("TimeMode", True, Nothing)

        ' Or evaluates both tests; Redirect with only a URL ends the response, so nothing below
        ' runs for a request without a connection string or user.
        If Application("SQLConnectionString") Is Nothing Or Session("userguid") Is Nothing Then
            Response.Redirect("Logon.aspx")
        End If

        ' IIf evaluates both branches; a missing groupid parses as 0, and a non-numeric value
        ' makes Integer.Parse throw.
        GroupID = Integer.Parse(CStr(IIf(Request.Params("groupid") Is Nothing, 0, Request.Params("groupid"))))

        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "LICENSE-KEY-PLACEHOLDER"

        ' The role flags are queried again on every request, postbacks included, so the ViewState
        ' values are overwritten each time.
        Dim myPermissions As New ZENMERELPermissions(CInt(Session("userguid")), CStr(Application("SQLConnectionString")))
        IsSupervisor = myPermissions.GetRolePermission(UserRoleType.Supervisor, GroupID)
        IsAdmin = myPermissions.GetRolePermission(UserRoleType.AgencyAdmin, GroupID)
        IsOfficer = myPermissions.GetRolePermission(UserRoleType.Officer, GroupID)

        ' The skin is applied only on the first load and is not reapplied on postback.
        If Not IsPostBack Then
            LoadSkin(Me)
        End If

        Dim dtClientDate As Date = GetClientDate()
        Dim dtNextClientDate As Date = dtClientDate.AddDays(1)
        Dim intClientNextYear As Integer
        Dim intClientMonth As Integer

        intClientNextYear = dtNextClientDate.Year
        hdnClientDate.Value = dtClientDate.Day

        ' Despite its name, intClientMonth holds the year of the previous month: for 2024-01-15 it
        ' is 2023, so the days count below is for December 2023, which is 31.
        If dtClientDate.Month = 1 Then
            intClientMonth = dtClientDate.AddYears(-1).Year
        Else
            intClientMonth = dtClientDate.Year
        End If

        ' Only on a year change: for 2023-12-31 the next date is 2024-01-01, so the year becomes
        ' 2023 and the month before the next date is December 2023, with 31 days.
        If dtClientDate.Year <> dtNextClientDate.Year Then
            If dtNextClientDate.Month = 1 Then
                intClientNextYear = dtNextClientDate.AddYears(-1).Year
            Else
                intClientNextYear = dtNextClientDate.Year
            End If
        End If

        ' Fields are day; zero-based month; year; day of the previous date; one-based previous
        ' month; days in this month; days in the previous month. For 2024-03-01 this gives
        ' "1;2;2024;29;2;31;29".
        hdnClientDate.Value = dtClientDate.Day.ToString & ";" & (dtClientDate.Month - 1).ToString & ";" & dtClientDate.Year.ToString & ";" & dtClientDate.AddDays(-1).Day.ToString & ";" & dtClientDate.AddMonths(-1).Month.ToString & ";" & Date.DaysInMonth(dtClientDate.Year, dtClientDate.Month).ToString & ";" & Date.DaysInMonth(intClientMonth, dtClientDate.AddMonths(-1).Month).ToString
        ' Same layout for the next day, with the fourth field taken from the client date, since it
        ' is the day before the next date.
        hdnClientNextDate.Value = dtNextClientDate.Day.ToString & ";" & (dtNextClientDate.Month - 1).ToString & ";" & dtNextClientDate.Year.ToString & ";" & dtClientDate.Day.ToString & ";" & dtNextClientDate.AddMonths(-1).Month.ToString & ";" & Date.DaysInMonth(dtNextClientDate.Year, dtNextClientDate.Month).ToString & ";" & Date.DaysInMonth(intClientNextYear, dtNextClientDate.AddMonths(-1).Month).ToString
        ' No-cache keeps the browser from reusing a page with old date fields and role flags.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

    End Sub

    ''' <summary>
    ''' Markup must hold a PeteDate link, because its result is used without a null check; the X
    ''' controls are optional and set only when found.
    ''' </summary>
    Public Sub LoadSkin(ByRef aPage As System.Web.UI.MasterPage)
        ' Both links get the same themed AppStyle.css.
        NavMenu1_Style1.Href = "~/App_Themes/" & ThemeName & "/Skins/DayTime/AppStyle.css"
        Link1.Href = "~/App_Themes/" & ThemeName & "/Skins/DayTime/AppStyle.css"

        Link2.Href = "~/App_Themes/" & ThemeName & "/Skins/DayTime/Images/PetersDatePackage/StyleSheet1.css"
        Dim myPeteDate As HtmlControls.HtmlLink = CType(aPage.FindControl("PeteDate"), HtmlControls.HtmlLink)
        ' This stylesheet uses the session "skinname" under /Skins rather than the theme folder.
        myPeteDate.Href = aPage.Request.ApplicationPath & "/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/PetersDatePackage/StyleSheet1.css"

        LoadAppSkinStyleSheet()

        Image1.ImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/Form/Images/search_reports.jpg"

        Dim myX1 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X1"), HtmlControls.HtmlTableCell)
        Dim myX2 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X2"), HtmlControls.HtmlTableCell)
        Dim myX3 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X3"), HtmlControls.HtmlTableCell)
        Dim myX4 As HtmlControls.HtmlImage = CType(aPage.FindControl("X4"), HtmlControls.HtmlImage)
        Dim myX5 As HtmlControls.HtmlImage = CType(aPage.FindControl("X5"), HtmlControls.HtmlImage)
        Dim myX6 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X6"), HtmlControls.HtmlTableCell)
        Dim myX7 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X7"), HtmlControls.HtmlTableCell)
        Dim myX8 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X8"), HtmlControls.HtmlTableCell)
        Dim myX9 As HtmlControls.HtmlImage = CType(aPage.FindControl("X9"), HtmlControls.HtmlImage)
        Dim myX10 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X10"), HtmlControls.HtmlTableCell)
        Dim myX11 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X11"), HtmlControls.HtmlTableCell)
        Dim myX12 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X12"), HtmlControls.HtmlTableCell)
        Dim myX13 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X13"), HtmlControls.HtmlTableCell)
        Dim myX14 As HtmlControls.HtmlTableCell = CType(aPage.FindControl("X14"), HtmlControls.HtmlTableCell)
        Dim myX15 As HtmlControls.HtmlImage = CType(aPage.FindControl("X15"), HtmlControls.HtmlImage)

        ' Built from ApplicationPath because raw attribute values are written to the page
        ' unchanged, so a "~" there would not be resolved.
        Dim mySkinPath As String = aPage.Request.ApplicationPath & "/App_Themes/" & ThemeName & "/Skins/DayTime/Form/"

        ' Cells found by FindControl get a background attribute; the image controls get Src
        ' instead.
        If myX1 IsNot Nothing Then
            myX1.Attributes("background") = mySkinPath & "formTopleft.jpg"
        End If
        If myX2 IsNot Nothing Then
            myX2.Attributes("background") = mySkinPath & "Topform.jpg"
        End If
        If myX3 IsNot Nothing Then
            myX3.Attributes("background") = mySkinPath & "formTopright.jpg"
        End If

        If myX4 IsNot Nothing Then
            myX4.Src = mySkinPath & "formbarleft.jpg"
        End If
        If myX5 IsNot Nothing Then
            myX5.Src = mySkinPath & "formbarright.jpg"
        End If

        If myX6 IsNot Nothing Then
            myX6.Attributes("background") = mySkinPath & "formTopleft.jpg"
        End If
        If myX7 IsNot Nothing Then
            myX7.Attributes("background") = mySkinPath & "formTopRight.jpg"
        End If
        If myX8 IsNot Nothing Then
            myX8.Attributes("background") = mySkinPath & "formTopright.jpg"
        End If
        If myX9 IsNot Nothing Then
            myX9.Src = mySkinPath & "formTop.jpg"
        End If

        If myX10 IsNot Nothing Then
            myX10.Attributes("background") = mySkinPath & "formleft.jpg"
        End If
        If myX11 IsNot Nothing Then
            myX11.Attributes("background") = mySkinPath & "formright.jpg"
        End If
        If myX12 IsNot Nothing Then
            myX12.Attributes("background") = mySkinPath & "formbottomleft.jpg"
        End If
        If myX13 IsNot Nothing Then
            myX13.Attributes("background") = mySkinPath & "formbottom.jpg"
        End If
        If myX14 IsNot Nothing Then
            myX14.Attributes("background") = mySkinPath & "formbottomRight.jpg"
        End If
        If myX15 IsNot Nothing Then
            myX15.Src = mySkinPath & "formbottom.jpg"
        End If

    End Sub

    ''' <summary>
    ''' Looks only inside this master for Style1, which must exist; the skin name comes from session
    ''' as in LoadSkin.
    ''' </summary>
    Public Sub LoadAppSkinStyleSheet()

        Dim appStyleSkin As HtmlControls.HtmlLink = CType(Me.FindControl("Style1"), HtmlControls.HtmlLink)
        appStyleSkin.Href = Request.ApplicationPath & "/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/AppStyle.css"
    End Sub

End Class
