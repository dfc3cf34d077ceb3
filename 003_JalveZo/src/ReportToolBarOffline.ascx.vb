Imports System.Data.SqlClient
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Web
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports JalteNor

Partial Public Class ReportToolBarOffline
    Inherits System.Web.UI.UserControl
    Implements IPostBackEventHandler

    ''' <summary>
    ''' Raised for the Save tab and, before anything else, for the Finish tab; the host page does
    ''' the actual saving in its handler, and the toolbar does not wait for or check any result.
    ''' </summary>
    Public Event MenuSave()
    ''' <summary>
    ''' A handler sets Handled to True to take over completion; if it leaves it False,
    ''' RaisePostBackEvent takes the report out of review and marks it completed itself.
    ''' </summary>
    Public Event MenuMarkComplete(ByRef Handled As Boolean)

    ''' <summary>
    ''' Positions of the tabs in RadTabStrip1 as the Setup methods below show and hide them:
    ''' Save 0, Delete 1, Finish 3; New is the tab no Setup method touches and ReverseSubmit
    ''' the one Page_Load always hides.
    ''' </summary>
    Public Enum ToolBarButton
        Save = 0
        Delete = 1
        Finish = 3
        [New] = 4
        ReverseSubmit = 9
    End Enum

    ''' <summary>
    ''' MessageReason of UserMessageInsert; ReportSync sends 3 for the same review message.
    ''' </summary>
    Public Enum ReviewMessageReason
        SendToReview = 3
    End Enum

    ''' <summary>
    ''' Backed by the "canreview" ViewState key, which DoReviewProcessCheck sets to whether the user
    ''' sits on the report's current review level; the first read of an unset key stores and returns
    ''' False.
    ''' </summary>
    Public Property LoggedInUserCanReview() As Boolean

        Get
            If ViewState("canreview") Is Nothing Then
                ViewState.Add("canreview", False)
                Return ViewState("canreview")
            Else
                Return ViewState("canreview")
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("canreview") = Value
        End Set
    End Property

    ''' <summary>
    ''' An unset key reads as 0, because the Nothing held by ViewState converts to 0 for an Integer
    ''' return.
    ''' </summary>
    Public Property ReportCreator() As Integer
        Get
            Return ViewState("reportcreator")
        End Get
        Set(ByVal Value As Integer)
            ViewState("reportcreator") = Value
        End Set
    End Property

    ''' <summary>
    ''' GetReportInfo fills this from the fk_ReportType column on every SetupButtons or
    ''' GetScreenPermission call; Page_PreRender compares it with JalteNor.ReportType values, and
    ''' IsReportReviewEnabled uses it as the key into the review-enabled table.
    ''' </summary>
    Public Property ReportType() As Integer
        Get
            Return ViewState("reporttype")
        End Get
        Set(ByVal Value As Integer)
            ViewState("reporttype") = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter parses the stored value's text, so any stored value whose ToString is an integer
    ''' reads back correctly; an unset key returns 0. The Setup methods compare it numerically
    ''' against JalteNor.ReportStatus.OrigwasShared, so they depend on the enum's numeric order.
    ''' </summary>
    Public Property ReportStatus() As Integer
        Get
            If ViewState("reportstatus") IsNot Nothing Then
                Return Integer.Parse(ViewState("reportstatus").ToString)
            End If
            Return ViewState("reportstatus")
        End Get
        Set(ByVal Value As Integer)
            ViewState.Add("reportstatus", Value)
        End Set
    End Property

    Public Property PrintID() As String
        Get
            Return ViewState("printid")
        End Get
        Set(ByVal Value As String)
            ViewState("printid") = Value
        End Set
    End Property

    ''' <summary>
    ''' SetupPrintButton builds a default RunReport URL only while this is empty, so a host page
    ''' that sets it first supplies its own print target, and the default, once built, is kept in
    ''' ViewState for later postbacks.
    ''' </summary>
    Public Property PrintUrl() As String
        Get
            Return ViewState("printurl")
        End Get
        Set(ByVal Value As String)
            ViewState("printurl") = Value
        End Set
    End Property

    Public Property HelpID() As Integer
        Get
            Return ViewState("helpid")
        End Get
        Set(ByVal Value As Integer)
            ViewState("helpid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing while unset, which is how GetReportInfo knows to take the id from the
    ''' request. CheckReportInReviewTable later stores a Guid under the same key, and the ToString
    ''' here turns it back into the same text.
    ''' </summary>
    Public Property ReportID() As String
        Get
            If ViewState("reportid") Is Nothing Then
                Return Nothing
            End If
            Return ViewState("reportid").ToString
        End Get
        Set(ByVal Value As String)
            ViewState("reportid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Set from column 0 of ReportGroupAndStatusGet; it scopes the permission checks, the reviewer
    ''' lists, and the review level count.
    ''' </summary>
    Public Property GroupID() As Integer
        Get
            Return ViewState("groupid")
        End Get
        Set(ByVal Value As Integer)
            ViewState("groupid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Set from column 3 of ReportGroupAndStatusGet and compared with the session user to decide
    ''' isCreator.
    ''' </summary>
    Public Property CreatorID() As Integer
        Get
            Return ViewState("creatorid")
        End Get
        Set(ByVal Value As Integer)
            ViewState("creatorid") = Value
        End Set
    End Property

    ''' <summary>
    ''' GetReportInfo first stores the raw column 2 value here, and SetupButtons and
    ''' GetScreenPermission then overwrite it with ReportTypeToModuleType's result. Because
    ''' GetReportInfo runs first on every call, the mapping is always applied to a freshly read
    ''' value, never to an already mapped one.
    ''' </summary>
    Public Property ModuleID() As Integer
        Get
            Return ViewState("moduleid")
        End Get
        Set(ByVal Value As Integer)
            ViewState("moduleid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Set on each SetupButtons or GetScreenPermission call from the Administrator role in the
    ''' report's group; every Setup method lets it override the status rules.
    ''' </summary>
    Private Property isAdmin() As Boolean
        Get
            Return ViewState("isadmin")
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isadmin") = Value
        End Set
    End Property

    Private Property isSupervisor() As Boolean
        Get
            Return ViewState("issupervisor")
        End Get
        Set(ByVal Value As Boolean)
            ViewState("issupervisor") = Value
        End Set
    End Property

    ''' <summary>
    ''' Only GetReportInfo writes this, and only to set it True. Because it lives in ViewState, once
    ''' True it stays True for later postbacks.
    ''' </summary>
    Private Property isCreator() As Boolean
        Get
            Return ViewState("iscreator")
        End Get
        Set(ByVal Value As Boolean)
            ViewState("iscreator") = Value
        End Set
    End Property

    ''' <summary>
    ''' The report's current review level. DoReviewProcessCheck reloads it from ReviewReportGet,
    ''' where 0 means no review row. RaisePostBackEvent moves it up or down by one, and several
    ''' methods read and write the "reviewlevel" key directly rather than through this property.
    ''' </summary>
    Private Property ReviewLevel() As Integer
        Get
            Return ViewState("reviewlevel")
        End Get
        Set(ByVal Value As Integer)
            ViewState("reviewlevel") = Value
        End Set
    End Property

    ''' <summary>
    ''' CheckIfAuthorized resets this to False before applying its rules; an unset key reads as
    ''' False and is stored.
    ''' </summary>
    Private Property isAuthorized() As Boolean
        Get
            If ViewState("isauthorized") Is Nothing Then
                ViewState("isauthorized") = False
                Return ViewState("isauthorized")
            Else
                Return ViewState("isauthorized")
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isauthorized") = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the group's number of review levels, written directly as "numreviewlevels" by
    ''' DoReviewProcessCheck only when the report is in the shared review state.
    ''' </summary>
    Private Property ReviewLevelCount() As Integer
        Get
            Return ViewState("numreviewlevels")
        End Get
        Set(ByVal Value As Integer)
            ViewState("numreviewlevels") = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, and stores that default, so the screen is read-only until SetupSaveButton
    ''' grants editing; host pages read it through GetScreenPermission.
    ''' </summary>
    Public Property IsScreenReadOnly() As Boolean
        Get
            If ViewState("isreadonly") Is Nothing Then
                ViewState("isreadonly") = True
                Return True
            Else
                Return ViewState("isreadonly")
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isreadonly") = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True and stores that default on the first read of an unset key.
    ''' </summary>
    Public Property RenderOfflineContent() As Boolean
        Get
            If ViewState("RenderOfflineContent") Is Nothing Then
                ViewState("RenderOfflineContent") = True
                Return True
            Else
                Return ViewState("RenderOfflineContent")
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("RenderOfflineContent") = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs on every request, first-time or postback, so the skin follows the current session
    ''' value.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadSkin()
        ' Tab 9 is hidden on every load, and none of the Setup methods shows it again.
        RadTabStrip1.Tabs(ToolBarButton.ReverseSubmit).Visible = False
    End Sub

    ''' <summary>
    ''' The buttons are set up here rather than in Load, so they reflect values the host set earlier
    ''' in the page cycle and the result of any postback action this control has just handled.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.PreRender
        ' OnSelected (the tabs' OnClientTabSelecting) posts the chosen tab's text back to this toolbar; Send to
        ' creator first asks ReviewLevelSendToCreator for the reason, which its OK hands to SendToCreatorClose (its Cancel
        ' hands 'close', which leaves the report where it is).
        Dim script As String = "function OnSelected(tab){var t=(tab.innerText||tab.textContent).replace(/^\s+|\s+$/g,'');"
        ' Each caption becomes a client branch that posts that same text back as the event
        ' argument, so it must match both the trimmed tab caption and the string
        ' RaisePostBackEvent compares against; for example, the Save tab calls __doPostBack with
        ' this control's UniqueID and 'Save'.
        For Each text As String In New String() {"Save", "Delete", "Finish", "Send back", "Send forward", "Mark complete"}
            script &= "if(t=='" & text & "'){" & Page.ClientScript.GetPostBackEventReference(Me, text) & ";return false;}"
        Next
        ' The prefix "Send to creator:" is exactly 16 characters, which is the length
        ' RaisePostBackEvent strips with Substring(16) to recover the reason typed in the dialog.
        script &= "if(t=='Send to creator'){OpenDialog('" & ResolveUrl("~/ReviewLevelSendToCreator.aspx") & "',400,200,t,'SendToCreatorClose');return false;}}" & _
            "function SendToCreatorClose(dialog,reason){if(reason!='close')__doPostBack('" & UniqueID & "','Send to creator:'+reason);}"
        ' Both registrations are keyed by this type and a name, so a repeat registration on the
        ' same page with the same key is ignored.
        Page.ClientScript.RegisterClientScriptInclude(GetType(ReportToolBarOffline), "RadWindow", ResolveUrl("~/Javascript/RadWindow.js"))
        Page.ClientScript.RegisterClientScriptBlock(GetType(ReportToolBarOffline), "ReportToolBar", script, True)
        ' SetupButtons runs before the report-type hides below, so those hides win over whatever
        ' the Setup methods decided.
        SetupButtons()
        ' Parking permits lose the Finish tab and tab 2, the tab SetupPrintButton manages.
        If ReportType = JalteNor.ReportType.ParkingPermit Then 'treatitnow
            RadTabStrip1.Tabs(ToolBarButton.Finish).Visible = False
            RadTabStrip1.Tabs(2).Visible = False

        End If
        'if aoul  then kill delete
        If (ReportType = JalteNor.ReportType.DispatchCallReport) Then
            RadTabStrip1.Tabs(2).Visible = False
            RadTabStrip1.Tabs(7).Visible = False
        End If
        ' Clears the selection, so no tab is drawn as selected after the postback.
        RadTabStrip1.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' The skin folder comes from the session's "skinname"; the markup must contain controls with
    ''' the IDs Link1 and Link2, because FindControl returns Nothing otherwise and setting their
    ''' attributes would throw.
    ''' </summary>
    Private Sub LoadSkin()
        Dim lnk As HtmlGenericControl = Me.FindControl("Link1")
        RadTabStrip1.SkinsPath = "~/Skins/" & Session("skinname")
        RadTabStrip1.Skin = "ReportToolBar"
        lnk.Attributes.Add("href", "~/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/ReportToolBar/ReportToolBar.css")
        Dim lnk2 As HtmlGenericControl = Me.FindControl("Link2")
        lnk2.Attributes.Add("href", "~/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/ReportToolBar/Styles.css")
    End Sub

    ''' <summary>
    ''' The branches are tested in order on the same string, so rewriting "Send back" at level 1
    ''' before the forward/back test sends it on to the SendToCreator branch with an empty reason:
    ''' "Send to creator:".Substring(16) gives "".
    ''' </summary>
    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        If eventArgument = "Save" Then RaiseEvent MenuSave()
        ' Finish saves the report first, then hands it on.
        If eventArgument = "Finish" Then
            ' MenuSave is raised synchronously, so the host's save finishes before FinishReport
            ' publishes the report or puts it into review.
            RaiseEvent MenuSave()
            FinishReport()
        End If
        ' Delete closes the report's window and refreshes the page that opened it.
        If eventArgument = "Delete" Then
            ' ReportDelete decides whether to remove the report from review using the ReportStatus
            ' held in ViewState from this control's last PreRender.
            ReportDelete(ReportID)
            ZENMERELGlobals.CloseStandardWindowRefreshParent(Page)
        End If
        ' Send back from the first level returns the report to its creator, as Send to creator does.
        If eventArgument = "Send back" And ReviewLevel = 1 Then eventArgument = "Send to creator:"
        ' The report goes one review level up (its reviewers are told) or down, unless another reviewer
        ' moved it since it was opened; either way the user is shown ReviewLevelChanged.
        If eventArgument = "Send forward" Or eventArgument = "Send back" Then
            ' ReviewLevel in ViewState was loaded when the page was last rendered. For example, if
            ' ViewState holds 2 but another reviewer has since moved the report to 3, nothing is
            ' written here.
            If Not HasReviewLevelChanged() Then
                ' For example, level 2 becomes 3 for Send forward and 1 for Send back;
                ' SaveReviewLevel then writes the ViewState value to ReviewReportUpdate.
                ViewState("reviewlevel") = ReviewLevel + If(eventArgument = "Send forward", 1, -1)
                SaveReviewLevel()
                If eventArgument = "Send forward" Then
                    ' SendMessageToReviewers reads "cansendmessage" from ViewState, so the flag
                    ' must be stored before the call.
                    Me.ViewState("cansendmessage") = CanSendReviewMessages()
                    ' ReviewLevel already holds the new level at this point, so it is the
                    ' reviewers of the level the report moved to who are told.
                    SendMessageToReviewers(ReviewLevel)
                End If
            End If
            ' Response.Redirect with one argument ends the response, so none of the later branches
            ' or this control's PreRender run after it.
            Response.Redirect("~/Reporting/ReviewLevelChanged.aspx")
        End If
        If eventArgument.StartsWith("Send to creator:") Then SendToCreator(eventArgument.Substring(16))
        ' Mark complete is the page's where it handles the master's ReportMarkComplete; otherwise the report is
        ' taken out of review and completed here.
        If eventArgument = "Mark complete" Then
            ' Starts False, so the toolbar's own completion below runs unless a handler claims the
            ' action.
            Dim handled As Boolean
            RaiseEvent MenuMarkComplete(handled)
            If Not handled Then
                RemoveReportFromReview()
                ReportMarkCompleted(ReportID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A report of a reviewed type goes to the review level after the writer's own (the first when
    ''' the writer reviews on none) while there is one, and its reviewers are told; otherwise it is
    ''' completed.
    ''' </summary>
    Private Sub FinishReport()
        ' GetReviewerLevel returns 0 when the user reviews on no level of the group. For example,
        ' with 3 levels and the writer on level 1, the report enters review at level 2; a writer
        ' on level 3 fails currentlevel < reviewlevels and the report is completed.
        Dim currentlevel As Integer = GetReviewerLevel(CInt(Page.Session("userguid")), GroupID)
        Dim reviewlevels As Integer = ReportGetReviewLevelCount(GroupID)
        ' Stored before SendMessageToReviewers runs, because that method gates every message on
        ' this ViewState flag.
        Me.ViewState("cansendmessage") = CanSendReviewMessages()
        ' IsReportOnLastReviewlevel compares the "reviewlevel" held in ViewState with the count,
        ' and it is consulted only for a writer who is a reviewer; with currentlevel 1, three
        ' levels, and a ViewState level of 3, the report is completed instead of entering review.
        If IsReportReviewEnabled() AndAlso currentlevel < reviewlevels AndAlso (currentlevel = 0 OrElse Not IsReportOnLastReviewlevel()) Then
            ' ReportPublish and ReportInsertIntoReview both catch SqlException and continue, so
            ' the reviewers are still messaged when either database call fails.
            ReportPublish()
            ReportInsertIntoReview(currentlevel + 1)
            SendMessageToReviewers(currentlevel + 1)
        Else
            ReportMarkCompleted(ReportID)
        End If
    End Sub

    ''' <summary>
    ''' SetupButtons runs in this control's PreRender and sets tabs 0, 1, 2, 3, 5, 6, 7 and 8 again,
    ''' so a call made earlier in the page cycle can be replaced for those tabs.
    ''' </summary>
    Public Sub ButtonVisibility(ByVal Index As Integer, ByVal IsVisible As Boolean)
        RadTabStrip1.Tabs(Index).Visible = IsVisible
    End Sub

    ''' <summary>
    ''' SetupSaveButton must come before the review-related Setup methods, because its call to
    ''' DoReviewProcessCheck loads the review level, the level count, and "canreview" that they and
    ''' CheckIfAuthorized read.
    ''' </summary>
    Private Sub SetupButtons()
        ' Names the client function that Page_PreRender registers in its script block.
        RadTabStrip1.OnClientTabSelecting = "OnSelected"

        GetReportInfo()
        ' The permissions object is built afresh on each call from the session user and the
        ' application's connection string.
        Dim mypermissions As New JalteNor.ZENMERELPermissions(Page.Session("userguid"), Application("SQLConnectionString"))
        ' ModuleID was just re-read by GetReportInfo, so the mapping is applied to the raw
        ' database value and not to a previously mapped one.
        ModuleID = mypermissions.ReportTypeToModuleType(ModuleID)
        Dim LoggedInUser As ReadWritePrint = mypermissions.GetRoleModulePermission(ModuleID, GroupID)
        Me.isAdmin = mypermissions.GetRolePermission(UserRoleType.Administrator, GroupID)
        Me.isSupervisor = mypermissions.GetRolePermission(UserRoleType.GroupSupervisor, GroupID)
        SetupSaveButton(LoggedInUser)
        SetupCloseButton(LoggedInUser)
        SetupPrintButton(LoggedInUser)
        SetupDeleteButton()
        SetupFinishButton()
        SetupSendForwardButton()
        SetupSendBackButton()
        SetupMarkCompleteButton()
        SetupSendCreatorButton()
        SetupHelpButton()
        ' Runs last, after all the tabs are set; when the user is not authorized it redirects and
        ' ends the response.
        CheckIfAuthorized(mypermissions, LoggedInUser)
    End Sub

    Private Sub SetupSaveButton(ByVal LoggedInUser As ReadWritePrint)
        'first setup permissions
        'save is different than other buttons
        'the thought is that if you can read and could write and save this report
        'if the report is in wip
        'and the person has read or write priv

        'one fail to add is that is cannot save if it is the in review state

        'ok I'm going to kluwge this one
        'CodeWantedReview usercreate report
        'is reporting supervisor p can kill the report
        DoReviewProcessCheck()

        ' The blocks below run in order and later ones override earlier ones: a status below
        ' OrigwasShared allows the creator, a supervisor or an admin; OrigwasShared allows
        ' reviewers of the current level or an admin; Completed blocks everyone but an admin; and
        ' finally an admin always gets Save.
        If LoggedInUser.CanWrite = True Then
            If ReportStatus < JalteNor.ReportStatus.OrigwasShared Then
                If isCreator Or isSupervisor Or isAdmin Then
                    RadTabStrip1.Tabs(ToolBarButton.Save).Visible = True
                    IsScreenReadOnly = False
                Else
                    RadTabStrip1.Tabs(ToolBarButton.Save).Visible = False
                    IsScreenReadOnly = True
                End If
            End If
            If ReportStatus = JalteNor.ReportStatus.OrigwasShared Then
                'this is the custon ROLECODES
                'need two code blocks
                'resolved codes to solve later 3/25/08
                'this is if i can write to this report then i can save and 2
                'is that if i can write to this report then i can make comments
                'need to add to role modulepermssion permission to make comments to a resolved report
                'third need to have role modulepermission in study module that does not give you save or read not until such time as you
                'click the 'shared study create report button'
                If IsUserOnReviewLevel(Session("userguid"), Me.ReviewLevel, Me.GroupID) Or isAdmin Then
                    RadTabStrip1.Tabs(ToolBarButton.Save).Visible = True
                    IsScreenReadOnly = False
                Else
                    RadTabStrip1.Tabs(ToolBarButton.Save).Visible = False
                    IsScreenReadOnly = True
                End If
            End If
            ' For a status that none of these blocks matches, and a user who is not an admin, the
            ' Save tab and IsScreenReadOnly keep whatever values they already had.
            If ReportStatus = JalteNor.ReportStatus.Completed Then
                If isAdmin = False Then
                    RadTabStrip1.Tabs(ToolBarButton.Save).Visible = False
                    IsScreenReadOnly = True
                End If
            End If
            ' Admins are always editable, whatever the report's status.
            If isAdmin Then
                RadTabStrip1.Tabs(ToolBarButton.Save).Visible = True
                IsScreenReadOnly = False
            End If
        Else
            If isAdmin Then
                RadTabStrip1.Tabs(ToolBarButton.Save).Visible = True
                IsScreenReadOnly = False
            Else
                ' IsScreenReadOnly is not touched here, so it keeps its stored value, which
                ' defaults to True.
                RadTabStrip1.Tabs(ToolBarButton.Save).Visible = False

            End If

        End If
    End Sub

    ''' <summary>
    ''' Repeats SetupButtons' preparation but applies only the Save rules, so a host can learn
    ''' whether the screen is read-only before PreRender runs. Through SetupSaveButton it also
    ''' refreshes the review state in ViewState; it performs no authorization check.
    ''' </summary>
    Public Function GetScreenPermission() As Boolean
        GetReportInfo()
        Dim mypermissions As New JalteNor.ZENMERELPermissions(Page.Session("userguid"), Application("SQLConnectionString"))
        ModuleID = mypermissions.ReportTypeToModuleType(ModuleID)
        Dim LoggedInUser As ReadWritePrint = mypermissions.GetRoleModulePermission(ModuleID, GroupID)
        Me.isAdmin = mypermissions.GetRolePermission(UserRoleType.Administrator, GroupID)
        Me.isSupervisor = mypermissions.GetRolePermission(UserRoleType.GroupSupervisor, GroupID)
        SetupSaveButton(LoggedInUser)
        Return Me.IsScreenReadOnly
    End Function

    Private Sub SetupCloseButton(ByVal LoggedInUser As ReadWritePrint)
        Dim onclick As String = "onLoad=refreshchildparent();try{var radWindow = GetRadWindow();if(radWindow != null)radWindow.Close();}/*Else Normal IE Window*/catch(ex){window.opener.focus();window.open('','_self');window.close();} "
    End Sub

    ''' <summary>
    ''' The creator can delete only while the status is below OrigwasShared; the admin check comes
    ''' last, so admins can always delete.
    ''' </summary>
    Private Sub SetupDeleteButton()
        'this has an awkward thing to it's
        'it should be able to delete if the person can only save it and is authorized?
        If (isCreator And ReportStatus < JalteNor.ReportStatus.OrigwasShared) Then
            RadTabStrip1.Tabs(ToolBarButton.Delete).Visible = True
        Else
            RadTabStrip1.Tabs(ToolBarButton.Delete).Visible = False
        End If
        If isAdmin Then
            RadTabStrip1.Tabs(ToolBarButton.Delete).Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Manages tab 2. ReportID must already hold text, which GetReportInfo ensures, because
    ''' ReportID.ToString would throw on Nothing.
    ''' </summary>
    Private Sub SetupPrintButton(ByVal LoggedInUser As ReadWritePrint)
        'do we really need to split print out
        'print means you can see this report
        'you cannot print in a review state 
        If LoggedInUser.CanPrint = True Then
            RadTabStrip1.Tabs(2).Visible = True
            If Me.ReportID.ToString <> "" And Me.PrintUrl = "" Then
                ' The URL is built once and kept in ViewState through PrintUrl, so later postbacks
                ' reuse it without rebuilding it.
                Me.PrintUrl = "~/RunReport.aspx?reportid=" & ReportID & "&format=pdf&IsShowPhoto=false&IsHideJuvenile=false&PrintAddress=true" & _
                    "&IsPrintSupplement=false&IsContacts=false&IsProperty=false&IsVehicles=false&IsNarrative=false&IsJuvenile=true" & _
                    "&IsFullNarrative=false&IsPrintReviewers=true&PrintSSN=false&SupplementIDs="
            End If
            If Me.PrintUrl <> "" Then
                ' The tab opens the print URL in a new window and returns false, and "Print" is
                ' not among the captions that post back.
                RadTabStrip1.Tabs(2).Attributes("onclick") = "window.open('" & ResolveUrl(Me.PrintUrl) & "');return false;"
            End If
        Else
            RadTabStrip1.Tabs(2).Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Finish is offered only before the report reaches OrigwasShared, and only to the creator, a
    ''' supervisor or an admin.
    ''' </summary>
    Private Sub SetupFinishButton()
        If ReportStatus < JalteNor.ReportStatus.OrigwasShared Then
            If isCreator Or isSupervisor Or isAdmin Then
                RadTabStrip1.Tabs(ToolBarButton.Finish).Visible = True
            Else
                RadTabStrip1.Tabs(ToolBarButton.Finish).Visible = False
            End If
        Else
            RadTabStrip1.Tabs(ToolBarButton.Finish).Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Manages tab 6. UserCanReview holds only in the OrigwasShared status, which is also the only
    ''' status in which DoReviewProcessCheck fills "numreviewlevels"; with 3 levels the tab is
    ''' hidden at level 3 and shown at level 2, and with 0 levels it is left unchanged.
    ''' </summary>
    Private Sub SetupSendForwardButton()
        If Me.UserCanReview Then
            If Me.ViewState("numreviewlevels") > 0 Then
                If Me.ViewState("reviewlevel") = Me.ViewState("numreviewlevels") Then
                    RadTabStrip1.Tabs(6).Visible = False
                Else
                    RadTabStrip1.Tabs(6).Visible = True
                End If
            End If
        Else
            RadTabStrip1.Tabs(6).Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Manages tab 5. There is no lower bound, because at level 1 RaisePostBackEvent turns Send
    ''' back into Send to creator.
    ''' </summary>
    Private Sub SetupSendBackButton()
        If Me.UserCanReview Then
            RadTabStrip1.Tabs(5).Visible = True
        Else
            RadTabStrip1.Tabs(5).Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Manages tab 7; a status not listed in the cases leaves the tab's visibility unchanged.
    ''' </summary>
    Private Sub SetupSendCreatorButton()
        Dim LoggedInUserCanReview As Boolean = Me.UserCanReview
        Select Case (Me.ReportStatus)
            Case JalteNor.ReportStatus.WorkInProgress, JalteNor.ReportStatus.Completed
                RadTabStrip1.Tabs(7).Visible = False
            Case JalteNor.ReportStatus.OrigwasShared
                If (LoggedInUserCanReview) Then
                    RadTabStrip1.Tabs(7).Visible = True
                Else
                    RadTabStrip1.Tabs(7).Visible = False
                End If
            Case JalteNor.ReportStatus.Deleted
                If (isAdmin) Then
                    RadTabStrip1.Tabs(7).Visible = True
                Else
                    RadTabStrip1.Tabs(7).Visible = False
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Manages tab 8. UserCanReview already requires OrigwasShared, so an admin always sees Mark
    ''' complete here, while a level reviewer sees it only on the last level; for example, with 2
    ''' levels it shows at level 2.
    ''' </summary>
    Private Sub SetupMarkCompleteButton()
        If Me.UserCanReview Then
            Dim bOnLastReviewLevel As Boolean = Me.IsReportOnLastReviewlevel
            If (isAdmin And ReportStatus = JalteNor.ReportStatus.OrigwasShared) Then
                RadTabStrip1.Tabs(8).Visible = True

            Else
                RadTabStrip1.Tabs(8).Visible = bOnLastReviewLevel
            End If
        Else
            RadTabStrip1.Tabs(8).Visible = False
        End If

    End Sub
    Private Sub SetupHelpButton()

    End Sub

    ''' <summary>
    ''' Grants access in steps: the status rules, then a separate grant for users who hold
    ''' AccessReportinAnyModule and can read. For OrigwasShared, beyond admins, only a supervisor
    ''' whose "canreview" flag is set, meaning they sit on the current level, is let in.
    ''' </summary>
    Private Sub CheckIfAuthorized(ByVal loggedinuser As JalteNor.ZENMERELPermissions, ByVal RWP As ReadWritePrint)
        Me.isAuthorized = False
        'basically if can see this report in WIP
        Select Case Me.ReportStatus
            Case Is = JalteNor.ReportStatus.WorkInProgress, JalteNor.ReportStatus.Completed
                'amything from superisor up can see this report
                If Me.isSupervisor Or Me.isCreator Or Me.isAdmin Then
                    Me.isAuthorized = True
                Else
                    If RWP.CanPrint Or RWP.CanRead Then
                        Me.isAuthorized = True
                    End If
                End If
            Case Is = JalteNor.ReportStatus.OrigwasShared
                'okay in review status the rules get a bit more complicated
                'this cannot be deleted when in review steps
                'need to sort that out
                If isAdmin Then
                    Me.isAuthorized = True
                End If
                If (Me.isSupervisor Or isAdmin) And Me.LoggedInUserCanReview <> False Then
                    Me.isAuthorized = True
                End If
            Case Is = JalteNor.ReportStatus.Deleted
                'first creator
                'plus should be able to delete if you have read or write priv
                If (isAdmin Or isCreator Or isSupervisor) Or RWP.CanPrint = True Or RWP.CanRead Then
                    Me.isAuthorized = True
                End If
        End Select
        'and now our free agent
        If loggedinuser.GetRolePermission(UserRoleType.AccessReportinAnyModule, GroupID) And RWP.CanRead Then
            Me.isAuthorized = True
        End If


        If Me.isAuthorized = False Then
            ' Clear discards any output written so far, and Redirect then ends the response, so
            ' the page is never rendered for an unauthorized user.
            Page.Response.Clear()
            Page.Response.Redirect("~/Reporting/UnauthorizedReportAccess.aspx?rid=" & ReportID)
        End If
    End Sub

    ''' <summary>
    ''' Reads a single row by column position: 0 is the group, 1 the status, 2 the module, 3 the
    ''' creator, and fk_ReportType is read by name. The result of Read is not checked, so a report
    ''' with no row makes the first column read throw, and the Catch passes the exception on
    ''' unchanged.
    ''' </summary>
    Public Sub GetReportInfo()
        If ReportID Is Nothing Then
            ' On the first call the id comes from the "reportid" request value; New Guid then
            ' throws if that value is missing or is not a GUID.
            ReportID = Request.Params("reportid")
        End If
        'this should run just one time
        Dim dr As SqlDataReader
        Dim ex As SqlException
        Dim cn As SqlConnection = New SqlConnection(Page.Application("SQLConnectionString"))

        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "dbo.[ReportGroupAndStatusGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn
        cmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters(0).Value = New Guid(ReportID)
        Try
            cn.Open()
            dr = cmd.ExecuteReader()
            dr.Read()
            ReportType = dr("fk_ReportType")
            GroupID = dr(0)
            ReportStatus = dr(1)
            CreatorID = dr(3)
            ModuleID = dr(2)
            dr.Close()
            cn.Close()
            ' Only sets isCreator to True; a stored True is never reset here.
            If CreatorID = Session("userguid") Then
                Me.isCreator = True
            End If
        Catch ex
            Throw
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' A report still in review has its review row removed first, and then ReportDelete runs with
    ''' the session user.
    ''' </summary>
    Public Sub ReportDelete(ByVal reportid As String)
        If Me.ReportStatus = JalteNor.ReportStatus.OrigwasShared Then
            'remove the report from review
            Me.ReportRemoveFromReview()
        End If

        Dim cn As SqlConnection = New SqlConnection(Page.Application("SQLConnectionString"))
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "dbo.[ReportDelete]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters(0).Value = Page.Session("userguid")
        cmd.Parameters(1).Value = New Guid(reportid)
        Try
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs ReportPublish for the session user; a SqlException is caught and ignored, so
    ''' FinishReport goes on to insert the report into review.
    ''' </summary>
    Private Sub ReportPublish()
        Dim cn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim ex As SqlException
        Dim cmd As New SqlCommand
        With cmd
            .Connection = cn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "dbo.[ReportPublish]"

            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))

            .Parameters(0).Value = Me.Page.Session("userguid")
            .Parameters(1).Value = New Guid(ReportID)
        End With
        Try
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
        Catch ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds the report to the review table at the given level; it reads the id from ViewState,
    ''' which may hold the text or a Guid, and ToString gives the same GUID text either way.
    ''' </summary>
    Private Sub ReportInsertIntoReview(ByVal aReviewLevel As Integer)
        Dim cn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim ex As SqlException
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReviewReportInsert"
            .Connection = cn
            .Parameters.Add(New SqlParameter("@fk_report", SqlDbType.UniqueIdentifier))
            .Parameters.Add(New SqlParameter("@ReviewLevel", SqlDbType.Int))
            .Parameters(0).Value = New Guid(Me.ViewState("reportid").ToString)
            .Parameters(1).Value = aReviewLevel
        End With

        Try
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
        Catch ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the report to in-progress through ReportSetToInProgress for the session user, then
    ''' closes the report window and refreshes the page that opened it.
    ''' </summary>
    Public Sub ReportSendCreator(ByVal reportid As String)
        Dim cn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim cmd As New SqlCommand()

        With cmd
            .CommandText = "dbo.[ReportSetToInProgress]"
            .CommandType = CommandType.StoredProcedure
            .Connection = cn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlParameter("@Message", SqlDbType.VarChar, 500))
            .Parameters(0).Value = Me.Page.Session("userguid")
            .Parameters(1).Value = New Guid(reportid)
        End With
        Try
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
        ZENMERELGlobals.CloseStandardWindowRefreshParent(Page)

    End Sub

    ''' <summary>
    ''' Completion is stamped with ZENMERELGlobals.GetClientDate, passed as a SmallDateTime
    ''' parameter.
    ''' </summary>
    Public Sub ReportMarkCompleted(ByVal reportid As String)
        Dim cn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim cmd As New SqlCommand
        With cmd
            .CommandText = "dbo.[ReportMarkCompleted]"
            .CommandType = CommandType.StoredProcedure
            .Connection = cn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 4))
            .Parameters(0).Value = Me.Page.Session("userguid")
            .Parameters(1).Value = New Guid(reportid)
            .Parameters(2).Value = ZENMERELGlobals.GetClientDate
        End With
        Try
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Sub

#Region "ReviewLevels"
    ''' <summary>
    ''' Runs the same ReviewReportDelete call as RemoveReportFromReview and has no Try, so a
    ''' database error reaches ReportDelete before the delete is attempted.
    ''' </summary>
    Private Sub ReportRemoveFromReview()
        Dim cn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReviewReportDelete"
            .Connection = cn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier))
            .Parameters("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString)
        End With
        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Returns the level stored in the review table, or 0 when the report has no review row; it
    ''' goes through Parent.Page, so the control must be placed inside a parent.
    ''' </summary>
    Private Function ReportGetReviewLevel() As Integer
        Dim cn As New SqlConnection(Me.Parent.Page.Application("SQLConnectionString"))
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Dim ReturnLevel As Integer
        With cmd
            .Connection = cn
            .CommandText = "dbo.ReviewReportGet"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add(New SqlParameter("@fk_report", SqlDbType.UniqueIdentifier))
        End With
        cmd.Parameters("@fk_Report").Value = New Guid(ViewState("reportid").ToString)
        cn.Open()
        dr = cmd.ExecuteReader()
        dr.Read()
        ReturnLevel = 0
        If dr.HasRows Then
            ReturnLevel = dr("ReviewLevel")
        Else
            'no this no longer holds for we have the option now to take a report out of review
            ReturnLevel = 0
        End If
        dr.Close()
        cn.Close()
        Return ReturnLevel
    End Function
    ''' <summary>
    ''' Maps the first column of ReportCanReviewList, the report type, to the second, whether that
    ''' type is reviewed. Hashtable.Add throws on a duplicate key, and CloseConnection closes the
    ''' connection when the reader is closed.
    ''' </summary>
    Private Function GetReportIsReviewedList() As Hashtable
        Dim aReturnVal As New Hashtable

        Dim dt As DataTable = New DataTable
        Dim dr As DataRow
        Dim dre As SqlDataReader
        Dim cn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim cmd As New SqlCommand
        dt.Columns.Add(New DataColumn("pk_index", GetType(Integer)))
        dt.Columns.Add(New DataColumn("IsReviewed", GetType(Boolean)))
        With cmd
            .CommandText = "dbo.[ReportCanReviewList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = cn
        End With
        cn.Open()

        dre = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        While dre.Read
            dr = dt.NewRow
            aReturnVal.Add(dre(0), dre(1))
        End While
        dre.Close()
        Return aReturnVal
    End Function

    ''' <summary>
    ''' Returns the first column of each reviewer row for the given level in the ViewState group,
    ''' skipping rows where that column is DBNull.
    ''' </summary>
    Public Function GetReviewLevelUsers(ByVal Level As Integer) As ArrayList
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection(Me.Parent.Page.Application("SQLConnectionString"))
        Dim aReturnValue As New ArrayList
        With cmd
            .Connection = cn
            .CommandText = "dbo.[ReviewersGetByLevel]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add("@ReviewLevel", SqlDbType.Int, 4)
            .Parameters(0).Value = Me.ViewState("groupid")
            .Parameters(1).Value = Level
        End With
        cn.Open()
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        While dr.Read
            If dr(0) IsNot System.DBNull.Value Then
                aReturnValue.Add(dr(0))
            End If
        End While
        dr.Close()
        cn.Close()
        Return aReturnValue
    End Function

    ''' <summary>
    ''' ExecuteScalar returns Nothing when there is no row, which converts to 0, meaning the group
    ''' has no review levels.
    ''' </summary>
    Public Function ReportGetReviewLevelCount(ByVal groupid As Integer) As Integer
        Dim cn As New SqlConnection(Me.Parent.Page.Application("SQLConnectionString"))
        Dim cmd As New SqlCommand

        With cmd
            .CommandText = "dbo.[ReviewGroupLevelCount]"
            .CommandType = CommandType.StoredProcedure
            .Connection = cn
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters(0).Value = groupid
        End With

        cn.Open()
        Dim ReturnValue As Integer = cmd.ExecuteScalar()
        cn.Close()
        Return ReturnValue

    End Function
    ''' <summary>
    ''' Returns the fk_User values for the review level currently held in ViewState.
    ''' </summary>
    Private Function LoadUsersOfEachReviewLevel() As ArrayList
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection(Me.Parent.Page.Application("SQLConnectionString"))
        Dim ReturnValue As New ArrayList
        With cmd
            .Parameters.Clear()
            .CommandText = "dbo.[ReviewersGetByLevel]"
            .CommandType = CommandType.StoredProcedure
            .Connection = cn
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add("@ReviewLevel", SqlDbType.Int, 4)
            .Parameters(0).Value = CInt(Me.ViewState("groupid"))
            .Parameters(1).Value = CInt(Me.ViewState("reviewlevel"))
        End With
        cn.Open()
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        While dr.Read
            ReturnValue.Add(dr("fk_User"))
        End While
        dr.Close()
        cn.Close()
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Returns the fk_User values for LevelWanted within the group held in ViewState "groupid";
    ''' IsUserOnReviewLevel scans this list.
    ''' </summary>
    Private Function LoadUsersReviewLevel(ByVal LevelWanted As Integer, ByVal GroupID As Integer) As ArrayList
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection(Me.Parent.Page.Application("SQLConnectionString"))
        Dim ReturnValue As New ArrayList
        With cmd
            .Parameters.Clear()
            .CommandText = "dbo.[ReviewersGetByLevel]"
            .CommandType = CommandType.StoredProcedure
            .Connection = cn
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add("@ReviewLevel", SqlDbType.Int, 4)
            .Parameters(0).Value = CInt(Me.ViewState("groupid"))
            .Parameters(1).Value = LevelWanted
        End With
        cn.Open()
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        While dr.Read
            ReturnValue.Add(dr("fk_User"))
        End While
        dr.Close()
        cn.Close()
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Writes the level held in ViewState, so RaisePostBackEvent changes that value before calling
    ''' this.
    ''' </summary>
    Private Sub SaveReviewLevel()
        Dim cn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim cmd As New SqlCommand
        With cmd
            .CommandText = "dbo.ReviewReportUpdate"
            .CommandType = CommandType.StoredProcedure
            .Connection = cn
            .Parameters.Add(New SqlParameter("@ReviewLevel", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters(0).Value = Me.ViewState("reviewlevel")
            .Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
        End With
        Try
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns 1 when the EnableReviewMessages setting holds a nonzero value and 0 when it is
    ''' DBNull or 0; callers store the result in "cansendmessage", which SendMessageToReviewers
    ''' compares with 1.
    ''' </summary>
    Public Function CanSendReviewMessages() As Integer
        Dim aReturnValue As Integer
        Dim aDataReturnValue As Object
        Dim cn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[DataGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn
        Try
            cmd.Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            cmd.Parameters(0).Value = "EnableReviewMessages"
            cn.Open()
            aDataReturnValue = cmd.ExecuteScalar
            If aDataReturnValue Is DBNull.Value OrElse aDataReturnValue = 0 Then
                aReturnValue = 0
            Else
                aReturnValue = 1
            End If
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
        Return aReturnValue
    End Function
    Public Function CheckReportInReviewTable() As Boolean
        Dim aReturnValue As Boolean
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection(Application("SQLConnectionString"))
        Dim dr As SqlDataReader
        With cmd
            .Parameters.Clear()
            .CommandText = "ReviewReportGet"
            .Connection = cn
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add(New SqlParameter("@fk_report", SqlDbType.UniqueIdentifier))
            .Parameters("@fk_Report").Value = New Guid(ReportID)
        End With
        ' Replaces the "reportid" text in ViewState with a Guid object; the ReportID getter and
        ' the other readers call ToString, so they see the same id text.
        ViewState.Add("reportid", New Guid(ReportID))
        cn.Open()
        dr = cmd.ExecuteReader()
        dr.Read()
        ' With no review row, the level becomes 1 instead of the 0 that ReportGetReviewLevel
        ' gives; the return value says whether a row existed.
        If dr.HasRows Then
            ViewState("reviewlevel") = dr("ReviewLevel")
        Else
            ViewState("reviewlevel") = 1
        End If
        aReturnValue = dr.HasRows
        dr.Close()
        cn.Close()
        Return aReturnValue
    End Function

    ''' <summary>
    ''' When the user's first review level is below the level count, Obj receives the next level,
    ''' that level's reviewers are messaged, and False is returned. For example, user on level 1 of
    ''' 3 gives Obj = 2; user on level 3 of 3 gives True; a non-reviewer gives False with Obj
    ''' unchanged.
    ''' </summary>
    Private Function SetReportReviewLevelByLoggedInUser(ByRef Obj As Object) As Boolean
        Dim aGroupReviewLevel As Integer = GroupReviewerLevel()
        Dim aViewstateLevel As Integer = Me.ViewState("numreviewlevels")
        If aGroupReviewLevel > 0 Then
            If aGroupReviewLevel < aViewstateLevel Then
                Obj = aGroupReviewLevel + 1
                SendMessageToReviewers(Obj)
                Return False
            Else
                Return True
            End If

        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the lowest level, from 1 up to the count, on which the session user appears,
    ''' querying the database once per level checked; for example, a user on levels 2 and 3 gets 2,
    ''' and a user on none gets 0.
    ''' </summary>
    Public Function GroupReviewerLevel() As Integer
        Dim aViewstateLevel As Integer = Me.ViewState("numreviewlevels")
        Dim bIsUserOnReviewLevel As Boolean
        For iCount As Integer = 0 To (aViewstateLevel - 1)
            bIsUserOnReviewLevel = IsUserOnReviewLevel(Me.Parent.Page.Session("userguid"), (iCount + 1), Me.ViewState("groupid"))
            If bIsUserOnReviewLevel Then
                Return iCount + 1
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' At level 1 every reviewer except the current user is messaged; above level 1 everyone, the
    ''' sender included, is messaged. A level of 0 or below matches no case and sends nothing. Each
    ''' message is gated on "cansendmessage" being 1.
    ''' </summary>
    Private Sub SendMessageToReviewers(ByVal Level As Integer)
        Dim CurrentUser As Boolean
        Dim aListOfReviewers As ArrayList = GetReviewLevelUsers(Level)
        For Counter As Integer = 0 To aListOfReviewers.Count - 1
            CurrentUser = False
            Select Case Level
                Case 1
                    If aListOfReviewers.Item(Counter) = Me.Page.Session("userguid") Then
                        CurrentUser = True
                    End If
                    If CurrentUser Then
                    Else
                        If Me.ViewState("cansendmessage") = 1 Then
                            Me.SendMessage(".", ReviewMessageReason.SendToReview, aListOfReviewers.Item(Counter))
                        End If
                    End If
                Case Is > 1
                    If Me.ViewState("cansendmessage") = 1 Then
                        Me.SendMessage(".", ReviewMessageReason.SendToReview, aListOfReviewers.Item(Counter))

                    End If

            End Select

        Next
    End Sub

    ''' <summary>
    ''' Inserts one message from the session user about the report id held in ViewState; database
    ''' errors are not caught and reach the caller.
    ''' </summary>
    Public Sub SendMessage(ByVal MessageText As String, ByVal MessageReason As Integer, ByVal SendToFk_User As Integer)
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection(Me.Parent.Page.Application("SQLConnectionString"))
        cmd.CommandText = "dbo.[UserMessageInsert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn
        With cmd.Parameters
            .Add(New SqlParameter("@fk_UserSender", SqlDbType.Int, 4))
            .Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Add(New SqlParameter("@MessageReason", SqlDbType.Int, 4))
            .Add(New SqlParameter("@humanMessage", SqlDbType.VarChar, 500))
            .Add(New SqlParameter("@fk_ToUser", SqlDbType.Int, 4))
        End With
        cn.Open()
        With cmd.Parameters
            .Item(0).Value = CInt(Me.Parent.Page.Session("userguid"))
            .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
            .Item(2).Value = MessageReason
            .Item(3).Value = MessageText
            .Item(4).Value = SendToFk_User
        End With
        cmd.ExecuteNonQuery()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Returns the first column of the first ReviewerGet row for the user in the group, or 0 when
    ''' the user has no row.
    ''' </summary>
    Public Function GetReviewerLevel(ByVal fk_User As Integer, ByVal fk_Group As Integer) As Integer
        'this would be exact better to check to see if person can logon just to get level )but this isfine for now)
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection(Me.Parent.Page.Application("SQLConnectionString"))
        Dim ReturnValue As New ArrayList
        Dim dr As SqlDataReader
        Dim retLev As Integer = 0

        cmd.Connection = cn
        cmd.CommandText = "dbo.[ReviewerGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@fk_Group", SqlDbType.Int, 4)
        cmd.Parameters.Add("@fk_user", SqlDbType.Int, 4)
        cmd.Parameters(0).Value = fk_Group
        cmd.Parameters(1).Value = fk_User
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.HasRows Then
            dr.Read()
            retLev = dr(0)
        Else
            retLev = 0
        End If

        dr.Close()
        cn.Close()

        Return retLev
    End Function
    Private Sub RemoveReportFromReview()
        Dim cn As New SqlConnection(Me.Page.Application("SQLConnectionString"))
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReviewReportDelete"
            .Connection = cn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier))
            .Parameters("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString)
        End With
        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()
    End Sub
    ''' <summary>
    ''' The review row is removed before the report is set back to in-progress; ReportSendCreator
    ''' itself also closes the window and refreshes the page that opened it.
    ''' </summary>
    Public Sub SendToCreator(ByVal Msg As String)
        RemoveReportFromReview()
        Dim cn As New SqlConnection(Me.Parent.Page.Application("SQLConnectionString"))
        Me.ReportSendCreator(Me.ViewState("reportid").ToString)
        ZENMERELGlobals.CloseStandardWindowRefreshParent(Page)
    End Sub
    ''' <summary>
    ''' A report type missing from the table, or any error while building or reading it, counts as
    ''' not reviewed.
    ''' </summary>
    Public Function IsReportReviewEnabled() As Boolean
        Dim hshReviewEnabled As Hashtable = GetReportIsReviewedList()
        Try
            If hshReviewEnabled(ReportType) IsNot Nothing Then
                Return hshReviewEnabled(ReportType)
            Else

                Return False
            End If
        Catch ex As Exception
            Err.Clear()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A linear scan of that level's users, comparing each entry with Userid.
    ''' </summary>
    Private Function IsUserOnReviewLevel(ByVal Userid As Integer, ByVal LevelToCheck As Integer, ByVal GroupID As Integer) As Boolean
        Dim LevelUsers As ArrayList = LoadUsersReviewLevel(LevelToCheck, GroupID)
        If Not LevelUsers Is Nothing Then
            For Counter As Integer = 0 To LevelUsers.Count - 1
                If Userid = LevelUsers.Item(Counter) Then
                    Return True
                End If
            Next
            Return False
        End If
        Return False
    End Function
    ''' <summary>
    ''' Only an OrigwasShared report can report a change. For example, ViewState 2 against a stored
    ''' 3 gives True; any error is cleared and treated as no change, so the move goes ahead.
    ''' </summary>
    Private Function HasReviewLevelChanged() As Boolean
        Try
            If ReportStatus = JalteNor.ReportStatus.OrigwasShared Then
                Dim ReturnValue As Integer = Me.ReportGetReviewLevel
                If ReturnValue <> CInt(Me.ViewState("reviewlevel")) Then
                    'review level has changed
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch
            Err.Clear()
            Return False
        End Try
    End Function

#End Region
#Region "ReviewHelp"

    ''' <summary>
    ''' True when the ViewState level is at or above the group's level count; with a count of 0, any
    ''' level of 0 or more counts as last.
    ''' </summary>
    Public Function IsReportOnLastReviewlevel() As Boolean
        Dim level As Integer = Me.ReportGetReviewLevelCount(Me.GroupID)
        If Me.ViewState("reviewlevel") >= level Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Resets the "canreview" ViewState key to False, and returns whether the session user appears
    ''' in the first column of the group's ReviewersGet rows; it does not store a True result.
    ''' </summary>
    Private Function CheckUserCanReview(ByVal aGroupId As Integer)
        Dim bCanReview As Boolean
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection(Application("SQLConnectionString"))
        Dim dr As SqlDataReader
        With cmd
            .CommandText = "ReviewersGet"
            .CommandType = CommandType.StoredProcedure
            .Connection = cn
            .Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int))
            .Parameters("@fk_Group").Value = aGroupId
        End With
        cn.Open()
        dr = cmd.ExecuteReader()
        ViewState.Add("canreview", False)
        While dr.Read
            If Page.Session("userguid") = dr(0) Then
                bCanReview = True
            End If
        End While
        dr.Close()
        cn.Close()
        Return bCanReview
    End Function
#End Region
    ''' <summary>
    ''' Only an OrigwasShared report can be reviewed, and only by a user on its current level or by
    ''' an admin.
    ''' </summary>
    Private Function UserCanReview() As Boolean
        If ReportStatus = JalteNor.ReportStatus.OrigwasShared Then
            If IsUserOnReviewLevel(Session("userguid"), ReviewLevel, GroupID) Or isAdmin Then
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The level is reloaded from the review table on every call. The level count and "canreview"
    ''' are refreshed only for OrigwasShared, so for other statuses they keep their earlier
    ''' ViewState values, and CheckReportInReviewTable runs only for a user on the current level.
    ''' </summary>
    Private Sub DoReviewProcessCheck()
        'first is the report on review level
        ReviewLevel = ReportGetReviewLevel()
        'so we are going to have to do some kluwgyness here
        'this is the fact that if you create a research work product you can finish it
        'whether you approved it or not
        'it has now being elevated to a feature
        If Me.ReportStatus = JalteNor.ReportStatus.OrigwasShared Then
            Me.ViewState("numreviewlevels") = ReportGetReviewLevelCount(GroupID)
            If Me.ViewState("numreviewlevels") > 0 Then
                Me.ViewState("canreview") = Me.IsUserOnReviewLevel(Session("userguid"), Me.ReviewLevel, Me.GroupID)
                If ViewState("canreview") = True Then
                    Me.CheckReportInReviewTable()
                End If
            End If

        End If
    End Sub
End Class
