' The main dispatch window. It runs a modal logon, then builds a session: it loads user, location
' and group data, places the active, pending, history and quick call lists in tabs and the
' officers list in the right split panel, and starts the clock, alert and refresh timers. One call
' at a time is hosted below the lists. Open_Call, Close_Current_Call and the toolbar handlers
' replace or release it, and Set_Call_Buttons works out which actions are enabled from whether a
' call is open, whether it is new (Active_Call_ID 0) and GlobalSettings.Read_Only. Every change to
' a call ends in Force_Master_Lists_Refresh, which reloads all lists and the status counts. State
' is shared through GlobalSettings, GroupSettings and UserSettings, so settings load before the
' children are built, and Logout tears the session down before it runs the same logon-then-session
' path again.
Option Strict On
Imports System.Net.Mime.MediaTypeNames
Imports System.Net.Mail
Imports Keyoti.RapidSpell
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose (disposing True), and only
        ' if the designer created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's dispose always runs, whatever the branch above did.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_New As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsslCurrentUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslActiveGroup As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslSupervisor As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents UserSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsslMultiGroups As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Ticks rewrite the clock label in the user's time format.
    ''' </summary>
    Friend WithEvents tmrClock As System.Windows.Forms.Timer
    Friend WithEvents ToolStripButton_Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Complete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Reports As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Search As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Shift As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Settings As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Exit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShiftSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManageDispatchEmployeesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShiftSetupToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripClock As System.Windows.Forms.Label
    Friend WithEvents ToolStripButton_Reopen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Logout As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Close As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsslActive As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslPending As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslHistoric As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ThemesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tslCallStatus As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MintSteelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KhakiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Checks for scheduled events whose time has come; its handler stops it while a check runs.
    ''' </summary>
    Friend WithEvents tmrAlert As System.Windows.Forms.Timer
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ScheduleEventsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSaving As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SendTextMessageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrLicense As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_Review As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The tab control whose pages hold the call list forms added in Start_Session.
    ''' </summary>
    Friend WithEvents tabControl As Dispatch.CustomTabControl
    Friend WithEvents tabActivePanel As System.Windows.Forms.TabPage
    Friend WithEvents tabPendingPanel As System.Windows.Forms.TabPage
    Friend WithEvents tabHistoryPanel As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Each tick reloads every list through Force_Master_Lists_Refresh.
    ''' </summary>
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents tmrActiveCallsRefresh As System.Windows.Forms.Timer
    Friend WithEvents tmrPendingCallsRefresh As System.Windows.Forms.Timer
    Friend WithEvents tmrActiveOfficersRefresh As System.Windows.Forms.Timer
    Friend WithEvents MiscellaneousCallLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrMobileAcknowledge As System.Windows.Forms.Timer
    Friend WithEvents tabQuickPanel As System.Windows.Forms.TabPage
    Friend WithEvents SecurityCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Quick As System.Windows.Forms.ToolStripButton
    Friend WithEvents tmrSessionCheck As System.Windows.Forms.Timer

#Region "Declarations"
    ''                0______________O
    ''                :\             :\
    ''                : \             : \
    ''                :  \             :  \
    ''                :   O______________O
    ''                :   :             :  :
    ''                :   :             :  :
    ''                O   :     CAD     :  :
    ''                 \  :             :  :
    ''                  \ :             :  :
    ''                   \:             :  :
    ''                    O______________: .O
    ''
    Public childActiveSecurityCalls As frmActiveSecurityCalls
    ''' <summary>
    ''' The list forms are created in Start_Session and released in Logout. childActiveSecurityCalls
    ''' also marks a running session: Refresh_Theme and Force_Master_Lists_Refresh skip their child
    ''' work while it is Nothing.
    ''' </summary>
    Private childPendingSecurityCalls As frmPendingSecurityCalls
    Private childHistory As frmHistory
    Public childOfficers As frmOfficers
    ''' <summary>
    ''' The single open call. It is Nothing, or a disposed form, when no call is open (see
    ''' Call_Open).
    ''' </summary>
    Public childCall As frmCall
    Public childQuick As frmQuickCalls

    Private _firstLoad As Boolean
    Private _Emergency_Color As System.Drawing.Color
    Private _Emergency_Exp As Integer
    Public _Call_Type As String
    Private _Last_Call_For_Alcohol As Integer
    Private tabArea As Rectangle
    Private tabTextArea As RectangleF
    Public _Resize_From_Code As Boolean
    Private _Resize_From_MasterForm As Boolean

    ''' <summary>
    ''' Replaced on every Load_Available_Officers and handed to the officers list as its source
    ''' table.
    ''' </summary>
    Private _Available_Officer_Table As DataTable
    Private _Binding As Boolean


    ''' <summary>
    ''' Rebuilt in every Start_Session and attached to the officers grid, because Logout clears the
    ''' panel that holds that grid.
    ''' </summary>
    Private WithEvents _Available_Context_Menu As ContextMenu
    Private WithEvents mnu_Available_HideShow As MenuItem

    Private _Mouse_Location As Point

    Private mMailServer As String
    Private mTo As String
    Private mFrom As String
    Private mMsg As String
    Private mSubject As String
    Private _Closing As Boolean
    Private _Reviewing As Boolean

    Private _Dispatching As Boolean
    Private _Reopened_Call As Boolean

    Private Frodo As clsFrodo
#End Region

    ''' <summary>
    ''' user32 window-menu functions. GetSystemMenu with revert False returns the window menu handle
    ''' that GetMenuItemCount and RemoveMenu work on, and DrawMenuBar repaints the window's menu
    ''' after a change.
    ''' </summary>
    Friend Declare Ansi Function RemoveMenu Lib "user32" Alias "RemoveMenu" (ByVal systemMenu As IntPtr, ByVal itemPosition As Integer, ByVal flag As Integer) As IntPtr
    Friend Declare Ansi Function GetSystemMenu Lib "user32" Alias "GetSystemMenu" (ByVal systemMenu As IntPtr, ByVal revert As Boolean) As IntPtr
    Friend Declare Ansi Function GetMenuItemCount Lib "user32" Alias "GetMenuItemCount" (ByVal systemMenu As IntPtr) As Integer
    Friend Declare Ansi Function DrawMenuBar Lib "user32" Alias "DrawMenuBar" (ByVal currentWindow As IntPtr) As Boolean


#Region "Start"
    ''' <summary>
    ''' The main window: logon first, then the user's settings, the four call lists and the officers.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the logon so that anything reaching the main form through GroupSettings
        ' during logon and session start finds this form.
        GroupSettings.Master_Form = Me
        ' A cancelled logon closes the window without a session being started.
        If Not Show_Logon() Then
            Me.Close()
            Exit Sub
        End If
        Start_Session()
    End Sub

    ''' <summary>
    ''' Shows the logon until the dispatcher logs on (True) or cancels (False).
    ''' </summary>
    Private Function Show_Logon() As Boolean
        Dim logon As New frmLogon
        Dim splash As Form = My.Application.SplashScreen
        ' The application framework runs the splash on its own thread, so Hide is sent through
        ' Invoke. The IsHandleCreated check avoids calling Invoke on a splash that has no window
        ' handle, which would throw.
        If splash IsNot Nothing AndAlso splash.IsHandleCreated Then splash.Invoke(New MethodInvoker(AddressOf splash.Hide))
        ' Only an OK result counts as logged on. Cancel or closing the dialog returns False.
        Return logon.ShowDialog() = DialogResult.OK
    End Function

    ''' <summary>
    ''' Loads what the logged on dispatcher works with and starts the timers.
    ''' </summary>
    Private Sub Start_Session()
        ' User settings load first because the theme, divider positions and child styles below
        ' read them.
        UserSettings.Load_User_Settings()
        GlobalSettings.Get_Location_Master()
        ' Clearing the shared dataset's tables first means a second session after Logout does not
        ' load the same tables again on top of the old ones.
        Group_Generic_Call_DataSet.Tables.Clear()
        Group_Generic_Call_Data.Load_Data()

        ' The list forms are created and added to their tab pages before Refresh_Theme and
        ' Force_Master_Lists_Refresh run, since both do nothing for the children while these are
        ' missing.
        childActiveSecurityCalls = New frmActiveSecurityCalls
        childPendingSecurityCalls = New frmPendingSecurityCalls
        childHistory = New frmHistory
        childQuick = New frmQuickCalls
        tabActivePanel.Controls.Add(childActiveSecurityCalls)
        tabPendingPanel.Controls.Add(childPendingSecurityCalls)
        tabHistoryPanel.Controls.Add(childHistory)
        tabQuickPanel.Controls.Add(childQuick)
        childActiveSecurityCalls.Show()
        childPendingSecurityCalls.Show()
        childHistory.Show()
        childQuick.Show()

        childOfficers = New frmOfficers
        ' A Form must have TopLevel False before it can be added to another control's Controls
        ' collection. Without the border and fill dock it would sit as a framed window inside the
        ' split panel.
        childOfficers.TopLevel = False
        childOfficers.FormBorderStyle = FormBorderStyle.None
        childOfficers.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(childOfficers)
        _Available_Context_Menu = New ContextMenu
        mnu_Available_HideShow = _Available_Context_Menu.MenuItems.Add("Hide/Show Columns")
        childOfficers.dgvOfficers.ContextMenu = _Available_Context_Menu
        ' The officers table is bound before the form is shown, so it opens already filled.
        Load_Available_Officers()
        childOfficers.Show()

        tsslCurrentUser.Text = "User: " & GlobalSettings.UserName
        tsslActiveGroup.Text = "Group: " & GlobalSettings.ActiveGroup.Name
        tsslSupervisor.Text = If(GlobalSettings.ActiveGroup.IsSupervisor, "Supervisor", "Dispatcher")
        ' With three selected groups while dispatching to several groups, the label reads "3
        ' groups".
        tsslMultiGroups.Text = If(GlobalSettings.DispatchingToMultipleGroups, GlobalSettings.SelectedGroupList.Rows.Count & " groups", "1 group")
        ' Theme first, then the lists are filled. No call is open yet, so Set_Call_Buttons
        ' disables every call action. The timers start last, so no tick can refresh before the
        ' children exist.
        Refresh_Theme()
        Force_Master_Lists_Refresh()
        Set_Call_Buttons()
        tmrClock.Start()
        tmrAlert.Start()
        tmrRefresh.Start()
    End Sub

    ''' <summary>
    ''' The officers of the selected groups (Dispatch_V2_Available_Officers) in the officers list, which
    ''' filters them by its group and duty choices.
    ''' </summary>
    Private Sub Load_Available_Officers()
        Dim Parameters As New ArrayList
        ' Each parameter is an object array of name, SQL type, size and value. The group list is
        ' passed as one varchar of up to 500 characters.
        Parameters.Add(New Object() {"@Groups", SqlDbType.VarChar, 500, GlobalSettings.Selected_Group_IDs()})
        _Available_Officer_Table = Data_Fetcher.Get_Data("Dispatch_V2_Available_Officers", Parameters)
        ' The officers list gets the new table each time. Earlier references to the old table are
        ' not updated.
        childOfficers.Master_Officer_Source_Table = _Available_Officer_Table
    End Sub

    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        ToolStrip.BackColor = UserSettings.Toolbar_Background_Color
        ToolStrip.ForeColor = UserSettings.Toolbar_Font_Color
        MenuStrip.BackColor = UserSettings.Toolbar_Background_Color
        MenuStrip.ForeColor = UserSettings.Toolbar_Font_Color
        pnlStatusBand.BackColor = UserSettings.Toolbar_Background_Color
        tslCallStatus.ForeColor = UserSettings.Toolbar_Font_Color
        ToolStripClock.ForeColor = UserSettings.Clock_Fore_Color
        ToolStripClock.BackColor = UserSettings.Clock_Back_Color
        SplitContainer1.BackColor = UserSettings.Call_Background_Color
        ' A saved divider position is used only when it is greater than 0 and falls inside the
        ' container, because an out-of-range SplitterDistance throws. For example, with a width of
        ' 1200 a saved 1500 is ignored, and 0 (unset) keeps the designer position.
        If UserSettings.Vertical_Divider_Position > 0 AndAlso UserSettings.Vertical_Divider_Position < SplitContainer1.Width Then SplitContainer1.SplitterDistance = UserSettings.Vertical_Divider_Position
        If UserSettings.Horizontal_Divider_Position > 0 AndAlso UserSettings.Horizontal_Divider_Position < SplitContainer2.Height Then SplitContainer2.SplitterDistance = UserSettings.Horizontal_Divider_Position
        ' Children exist only between Start_Session and Logout. Outside that window, only the main
        ' form's own colors change.
        If childActiveSecurityCalls IsNot Nothing Then
            childActiveSecurityCalls.Refresh_Theme()
            childPendingSecurityCalls.Refresh_Theme()
            childHistory.Refresh_Theme()
            childQuick.Refresh_Theme()
            childOfficers.Refresh_Style()
        End If
    End Sub

    ''' <summary>
    ''' Applies a stock theme and keeps it as the user's settings.
    ''' </summary>
    Private Sub Change_Theme(ByVal theme As String)
        ' The theme is initialised, then saved, then applied, so the stored settings and the
        ' screen agree.
        UserSettings.Initilize_Theme(theme)
        UserSettings.Save_User_Settings()
        Refresh_Theme()
    End Sub
#End Region

#Region "Master Lists"
    ''' <summary>
    ''' Reloads the four call lists and the officers.
    ''' </summary>
    Public Sub Force_Master_Lists_Refresh()
        ' This does nothing before a session starts or after Logout has cleared the children.
        If childActiveSecurityCalls Is Nothing Then Exit Sub
        childActiveSecurityCalls.Load_Data()
        childPendingSecurityCalls.Load_Data()
        childHistory.Load_Data()
        childQuick.Load_Data()
        Load_Available_Officers()
        ' The counts are read after each list has reloaded, so they match the lists. Quick calls
        ' have no count label.
        tsslActive.Text = "Active: " & childActiveSecurityCalls.Call_Count
        tsslPending.Text = "Pending: " & childPendingSecurityCalls.Call_Count
        tsslHistoric.Text = "History: " & childHistory.Call_Count
    End Sub

    ''' <summary>
    ''' An officer was dispatched to the open call: its officers are reloaded.
    ''' </summary>
    Public Sub Officer_Dispatched_To_Call(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The signature matches EventHandler, so this can be attached as an event handler. It
        ' reloads the dispatched officers only while a call form is open, using the id in
        ' GlobalSettings.
        If Call_Open() Then childCall.Dispatched_Officers.Load_Data(GlobalSettings.Active_Call_ID)
    End Sub

    ''' <summary>
    ''' A dispatched officer's time changed: the open call's officers and the officers list reload.
    ''' </summary>
    Public Sub Officer_Time_Updated()
        ' Reloads the open call's officers first, then the available officers with their new
        ' times.
        Officer_Dispatched_To_Call(Me, Nothing)
        Load_Available_Officers()
    End Sub

    Private Sub mnu_Available_HideShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_Available_HideShow.Click
        ' The hide/show dialog is applied to the officers grid that this context menu belongs to.
        frmTemplateForm.Hide_Show_Columns(childOfficers.dgvOfficers, New frmHideShowAvailable)
    End Sub

    ''' <summary>
    ''' Finds officers of the selected groups by name, badge or AKA (clsEmployeeCollection).
    ''' </summary>
    Public Sub Search_Officers(ByVal searchType As String)
        Dim text As String = InputBox(searchType & " name, badge or AKA:", "Search Officers")
        ' InputBox returns "" on Cancel as well as on an empty entry, so both leave without
        ' searching.
        If text = "" Then Exit Sub
        ' The results grid is read-only and shown in its own host window, with the tab named
        ' "Officers".
        Dim results As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .Name = "Officers"}
        results.DataSource = New clsEmployeeCollection().Search_Employees(text)
        Show_Host("Search Officers", New Control() {results})
    End Sub
#End Region

#Region "Calls"
    ''' <summary>
    ''' Opens the call (0 for a new call of the active group) below the lists.
    ''' </summary>
    Public Sub Open_Call(ByVal callId As Integer)
        ' Only one call form exists. The previous call is closed first, which frees its lock and
        ' resets Active_Call_ID to 0, so the new id must be set after that.
        If Call_Open() Then Close_Current_Call()
        GlobalSettings.Active_Call_ID = callId
        ' Only a saved call has a status to check. An id of 0 is a new call.
        If callId <> 0 Then GlobalSettings.Check_Call_Status(callId)
        childCall = New frmCall
        childCall.TopLevel = False
        childCall.FormBorderStyle = FormBorderStyle.None
        childCall.Dock = DockStyle.Fill
        ' Published in GroupSettings before Load_Call, so code that reads the call form through
        ' GroupSettings finds this instance.
        GroupSettings.Master_Call_Form = childCall
        SplitContainer2.Panel2.Controls.Add(childCall)
        childCall.Load_Call(callId)
        childCall.Show()
        Set_Call_Buttons()
    End Sub

    ''' <summary>
    ''' Closes the open call without saving and frees its lock.
    ''' </summary>
    Public Sub Close_Current_Call()
        If Call_Open() Then
            ' Unlock_Call uses the logged-on user's id. It is skipped for a new call (id 0), which
            ' has no lock, and while GlobalSettings.Call_Locked is set.
            If GlobalSettings.Active_Call_ID <> 0 AndAlso Not GlobalSettings.Call_Locked Then GlobalSettings.Unlock_Call(GlobalSettings.Authentication.ActiveUser.Id, GlobalSettings.Active_Call_ID)
            childCall.Close()
            ' The explicit Dispose makes Call_Open report False for this form from now on.
            childCall.Dispose()
        End If
        ' This reset runs whether or not a call was open, so callers can use this method without
        ' checking first. Afterwards Active_Call_ID is always 0 and the buttons show no open call.
        childCall = Nothing
        GroupSettings.Master_Call_Form = Nothing
        GlobalSettings.Active_Call_ID = 0
        Set_Call_Buttons()
    End Sub

    Private Function Call_Open() As Boolean
        ' Covers both a call never opened (Nothing) and one closed and disposed.
        Return childCall IsNot Nothing AndAlso Not childCall.IsDisposed
    End Function

    Private Sub Set_Call_Buttons()
        Dim open As Boolean = Call_Open()
        ' A read-only call (locked by another user, or opened for review) is not saved, completed, deleted or reopened.
        ToolStripButton_Save.Enabled = open AndAlso Not GlobalSettings.Read_Only
        ToolStripButton_Complete.Enabled = open AndAlso Not GlobalSettings.Read_Only
        ToolStripButton_Close.Enabled = open
        ToolStripButton_Delete.Enabled = open AndAlso Not GlobalSettings.Read_Only
        ' Printing and reopening need a saved call (id other than 0). Close stays available even
        ' when read-only.
        ToolStripButton_Print.Enabled = open AndAlso GlobalSettings.Active_Call_ID <> 0
        ToolStripButton_Reopen.Enabled = open AndAlso GlobalSettings.Active_Call_ID <> 0 AndAlso Not GlobalSettings.Read_Only
        ' The menu items follow their toolbar buttons. Complete and Reopen have toolbar buttons
        ' only.
        SaveCallToolStripMenuItem.Enabled = ToolStripButton_Save.Enabled
        CloseCallToolStripMenuItem.Enabled = open
        DeleteCallToolStripMenuItem.Enabled = ToolStripButton_Delete.Enabled
        PrintCallToolStripMenuItem.Enabled = ToolStripButton_Print.Enabled
        If open Then
            ' A new call shows "New call". A saved call shows "Call " followed by its dispatch
            ' number.
            tslCallStatus.Text = If(GlobalSettings.Active_Call_ID = 0, "New call", "Call " & childCall.ActiveCall.Dispatch_Number)
        Else
            tslCallStatus.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' All three triggers open a blank call (id 0) for the active group.
    ''' </summary>
    Private Sub New_Call(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_New.Click, NewCallToolStripMenuItem.Click, SecurityCallToolStripMenuItem.Click
        Open_Call(0)
    End Sub

    Private Sub Quick_Call(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Quick.Click, QuickCallToolStripMenuItem.Click
        Open_Call(0)
        ' Set_Quick_Call has to come after Open_Call, because that is where childCall is created.
        childCall.Set_Quick_Call()
    End Sub

    Private Sub Save_Call(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Save.Click, SaveCallToolStripMenuItem.Click
        ' The guard is needed even though the button is disabled, because frmMain_KeyDown calls
        ' this handler directly.
        If Not Call_Open() OrElse GlobalSettings.Read_Only Then Exit Sub
        lblSaving.Visible = True
        childCall.Save_Call()
        ' Saving a new call gives ActiveCall an id. Copying it back turns the open call from "new"
        ' into "saved". For example, id 0 becomes the stored id, so Set_Call_Buttons then enables
        ' Print and Reopen.
        GlobalSettings.Active_Call_ID = childCall.ActiveCall.ID
        lblSaving.Visible = False
        Force_Master_Lists_Refresh()
        Set_Call_Buttons()
    End Sub

    Private Sub Complete_Call(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Complete.Click
        If Not Call_Open() OrElse GlobalSettings.Read_Only Then Exit Sub
        ' Edits are saved before the call is marked completed, so nothing typed is lost. Closing
        ' then frees the lock, and the refresh moves the call between lists.
        childCall.Save_Call()
        childCall.ActiveCall.Set_Completed(True)
        Close_Current_Call()
        Force_Master_Lists_Refresh()
    End Sub

    Private Sub Reopen_Call(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Reopen.Click
        ' Reopening needs a saved, writable call. The call stays open, and only the lists reload.
        If Not Call_Open() OrElse GlobalSettings.Active_Call_ID = 0 OrElse GlobalSettings.Read_Only Then Exit Sub
        childCall.ActiveCall.Set_Completed(False)
        Force_Master_Lists_Refresh()
    End Sub

    Private Sub Close_Call(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Close.Click, CloseCallToolStripMenuItem.Click
        Close_Current_Call()
    End Sub

    Private Sub Delete_Call(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Delete.Click, DeleteCallToolStripMenuItem.Click
        If Not Call_Open() OrElse GlobalSettings.Read_Only Then Exit Sub
        ' A new call (id 0) is discarded without a prompt. For a saved call, any answer but Yes
        ' leaves it open and untouched.
        If GlobalSettings.Active_Call_ID <> 0 Then
            If MessageBox.Show("Delete this call?", "Delete Call", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            childCall.ActiveCall.Delete_Call()
        End If
        Close_Current_Call()
        Force_Master_Lists_Refresh()
    End Sub

    Private Sub Print_Call(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Print.Click, PrintCallToolStripMenuItem.Click
        ' There is no Call_Open check here. Active_Call_ID is 0 whenever no call is open, because
        ' Close_Current_Call resets it.
        If GlobalSettings.Active_Call_ID = 0 Then Exit Sub
        Dim report As New frmCallReportWindow
        report.Show()
    End Sub
#End Region

#Region "Menus and Tool Bar"
    ''' <summary>
    ''' The call search; from Review, the supervisor's review of calls (opened read only).
    ''' </summary>
    Private Sub Search_Calls(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Search.Click, SearchToolStripMenuItem.Click, ToolStripButton_Review.Click
        ' Reviewing is True only when the Review button sent the click. The search button, the
        ' menu item and the F-key path (which passes Me) all give a normal search.
        Dim search As New ctlCallSearch With {.Name = "Search", .Reviewing = sender Is ToolStripButton_Review}
        Show_Host(If(search.Reviewing, "Review Calls", "Search Calls"), New Control() {search})
        ' The search runs after the control is placed and docked in its host window.
        search.Search()
    End Sub

    ''' <summary>
    ''' The report chosen in frmReportSelect (24 or 48 hours, custom, saved) on the call search.
    ''' </summary>
    Private Sub Reports(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Reports.Click
        Dim selectReport As New frmReportSelect
        ' The dialog starts on the active group. The group it returns may differ and is the one
        ' passed to the report.
        selectReport.Group_ID = GlobalSettings.ActiveGroup.ID
        If selectReport.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim search As New ctlCallSearch With {.Name = "Search"}
        Show_Host("Reports", New Control() {search})
        search.Run_Report(selectReport.Report_Type, selectReport.Group_ID)
    End Sub

    Private Sub Shift_Report(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Shift.Click
        Dim report As New frmShiftReportWindow
        report.Show()
    End Sub

    ''' <summary>
    ''' Edit > Shift Report: the shift reporting window (the shifts of the period without the
    ''' company heading).
    ''' </summary>
    Private Sub ShiftSetupToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShiftSetupToolStripMenuItem1.Click
        Dim report As New frmShiftReportingWindow
        report.Show()
    End Sub

    Private Sub Settings(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Settings.Click, UserSettingsToolStripMenuItem.Click
        Dim frm As New frmUserSettings
        ' Settings are stored only on OK, but the theme is reapplied after any result.
        If frm.ShowDialog() = DialogResult.OK Then UserSettings.Save_User_Settings()
        Refresh_Theme()
    End Sub

    Private Sub DefaultToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DefaultToolStripMenuItem.Click
        Change_Theme("Default")
    End Sub
    Private Sub SandToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SandToolStripMenuItem.Click
        Change_Theme("Sand")
    End Sub
    Private Sub MintSteelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MintSteelToolStripMenuItem.Click
        Change_Theme("SteelMint")
    End Sub
    Private Sub KhakiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KhakiToolStripMenuItem.Click
        Change_Theme("Khaki")
    End Sub
    Private Sub NightToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NightToolStripMenuItem.Click
        Change_Theme("Night")
    End Sub

    Private Sub GroupSettingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GroupSettingsToolStripMenuItem.Click
        ' One host window with a tab per settings control. Each tab is titled by the control's
        ' Name.
        Show_Host("Group Settings", New Control() {New ctlCallSource With {.Name = "Call Sources"}, New ctlCallDispositions With {.Name = "Call Dispositions"}, New ctlQuickKeys With {.Name = "Quick Keys"}, New ctlODBCMain With {.Name = "ODBC"}, New ctlSpellCheck With {.Name = "Spelling"}})
    End Sub

    Private Sub ShiftSetupToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShiftSetupToolStripMenuItem.Click
        Show_Host("Shift Setup", New Control() {New ctlAreaBeatSector With {.Name = "Area/Beat/Sector"}, New ctlOfficerActivity With {.Name = "Officer Activities"}})
    End Sub

    Private Sub ManageDispatchEmployeesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ManageDispatchEmployeesToolStripMenuItem.Click
        ' No Dock is set here because Show_Host fills every control into its tab.
        Dim employees As New DataGridView With {.ReadOnly = True, .AllowUserToAddRows = False, .Name = "Employees"}
        employees.DataSource = New clsEmployeeCollection().Search_Employees("")
        Show_Host("Dispatch Employees", New Control() {employees})
    End Sub

    Private Sub ScheduleEventsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ScheduleEventsToolStripMenuItem.Click
        Show_Host("Scheduled Events", New Control() {New ctlScheduledEvents With {.Name = "Scheduled Events"}})
    End Sub

    ''' <summary>
    ''' The miscellaneous (quick) calls of the selected groups from the time chosen in frmCalendar
    ''' until now.
    ''' </summary>
    Private Sub MiscellaneousCallLogToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MiscellaneousCallLogToolStripMenuItem.Click
        ' The calendar starts at midnight today. The report covers the chosen time up to the
        ' moment of the click.
        Dim calendar As New frmCalendar With {.Master_Time = Date.Today}
        If calendar.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim report As New frmMiscCallLogReportWindow With {.From_Date = calendar.Master_Time, .To_Date = Now}
        Dim Parameters As New ArrayList
        ' DateTime parameters are given size 8. The group list is a varchar of up to 1000
        ' characters.
        Parameters.Add(New Object() {"@GroupList", SqlDbType.VarChar, 1000, GlobalSettings.Selected_Group_IDs()})
        Parameters.Add(New Object() {"@FromDate", SqlDbType.DateTime, 8, report.From_Date})
        Parameters.Add(New Object() {"@ToDate", SqlDbType.DateTime, 8, report.To_Date})
        report.Active_Data = Data_Fetcher.Get_Data("Dispatch_V2_MiscCallLog", Parameters)
        report.Show()
    End Sub

    Private Sub SendTextMessageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SendTextMessageToolStripMenuItem.Click
        Dim texting As New frmTexting
        ' Shown as owned by the main form, so it stays above this window and closes with it.
        texting.Show(Me)
    End Sub

    ''' <summary>
    ''' F1 to F12 run the action the group's quick keys give them (GroupSettings.F1..F12, the
    ''' actions of KeyboardShortcutActionCollection).
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Only F1 to F12 are handled. Their Keys values are consecutive, so subtracting F1 gives
        ' indexes 0 to 11; for example F5 gives 4 and reads GroupSettings.F5.
        If e.KeyCode < Keys.F1 OrElse e.KeyCode > Keys.F12 Then Exit Sub
        Dim quickKeys() As Integer = {GroupSettings.F1, GroupSettings.F2, GroupSettings.F3, GroupSettings.F4, GroupSettings.F5, GroupSettings.F6, GroupSettings.F7, GroupSettings.F8, GroupSettings.F9, GroupSettings.F10, GroupSettings.F11, GroupSettings.F12}
        ' The shortcut actions are fetched again on every key press, so changes to the quick keys
        ' apply at once.
        Dim actions As New KeyboardShortcutActionCollection
        actions.Fetch()
        ' The group's setting for the key is used as the index into the collection. Nothing means
        ' that key has no action.
        Dim action As KeyboardShortcutAction = actions(quickKeys(CInt(e.KeyCode) - CInt(Keys.F1)))
        If action Is Nothing Then Exit Sub
        ' The key is marked handled only when it maps to an action.
        e.Handled = True
        Select Case action.ActionType
            ' The handlers are called directly, with Me as sender, whatever state their buttons
            ' are in, so their own guards decide whether anything happens.
            Case ShortcutAction.AddSecurityCall : New_Call(Me, e)
            Case ShortcutAction.SaveCall : Save_Call(Me, e)
            Case ShortcutAction.CloseCall : Close_Call(Me, e)
            Case ShortcutAction.CompleteCall : Complete_Call(Me, e)
            Case ShortcutAction.SearchCalls : Search_Calls(Me, e)
        End Select
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AboutToolStripMenuItem.Click
        MessageBox.Show(My.Application.Info.Title & Environment.NewLine & "Version " & My.Application.Info.Version.ToString, "About", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' A plain window with one tab per control, named after the control.
    ''' </summary>
    Private Sub Show_Host(ByVal title As String, ByVal controls() As Control)
        ' Each call creates a new non-modal window, so several hosts can be open at once.
        Dim host As New Form With {.Text = title, .Size = New Size(820, 560), .StartPosition = FormStartPosition.CenterParent}
        Dim tabs As New CustomTabControl With {.Dock = DockStyle.Fill}
        For Each ctl As Control In controls
            ' The tab is titled by the control's Name, or by its type name if the Name is blank.
            Dim page As New TabPage(If(ctl.Name = "", ctl.GetType.Name, ctl.Name))
            ctl.Dock = DockStyle.Fill
            page.Controls.Add(ctl)
            tabs.TabPages.Add(page)
        Next
        host.Controls.Add(tabs)
        host.Show(Me)
    End Sub

    Private Sub Logout(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Logout.Click
        ' The order matters. The open call is closed and unlocked while the user is still logged
        ' on, and the timers stop before the children are removed, so no tick reloads lists that
        ' are being torn down.
        Close_Current_Call()
        tmrClock.Stop()
        tmrAlert.Stop()
        tmrRefresh.Stop()
        GlobalSettings.Authentication.Logout()
        GlobalSettings.RemoveCurrentGroup()
        GlobalSettings.Issued_In_Error.Clear()
        ' The officers form sits in SplitContainer1.Panel2, so clearing that panel removes it
        ' along with the call lists.
        For Each panel As Control In New Control() {tabActivePanel, tabPendingPanel, tabHistoryPanel, tabQuickPanel, SplitContainer1.Panel2}
            panel.Controls.Clear()
        Next
        ' With this set to Nothing, Refresh_Theme and Force_Master_Lists_Refresh do no child work
        ' until Start_Session builds new children.
        childActiveSecurityCalls = Nothing
        ' The same logon-then-session path as at load. A cancel closes the window.
        If Show_Logon() Then
            Start_Session()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub Exit_Program(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton_Exit.Click, ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the call and logging out happen only while authenticated, so closing after a
        ' cancelled logon skips both.
        If GlobalSettings.Authentication.IsAuthenticated Then
            Close_Current_Call()
            GlobalSettings.Authentication.Logout()
        End If
    End Sub
#End Region

#Region "Timers"
    Private Sub tmrClock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrClock.Tick
        ToolStripClock.Text = UserSettings.Format_Time(Now.ToString)
    End Sub

    ''' <summary>
    ''' Raises the pending calls of scheduled events whose time has come.
    ''' </summary>
    Private Sub tmrAlert_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAlert.Tick
        ' The timer is stopped during the check and the reload, so no further tick is handled
        ' until both have finished.
        tmrAlert.Stop()
        ' The lists reload only when Check_For_Event returns True.
        If New clsScheduledEvent().Check_For_Event() Then Force_Master_Lists_Refresh()
        tmrAlert.Start()
    End Sub

    Private Sub tmrRefresh_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrRefresh.Tick
        ' A full reload of all four lists and the officers on every tick.
        Force_Master_Lists_Refresh()
    End Sub
#End Region


    ''' <summary>
    ''' The toolbar that holds the ToolStripButton_ items. Refresh_Theme sets its colors.
    ''' </summary>
    Private WithEvents ToolStrip As System.Windows.Forms.ToolStrip

End Class
