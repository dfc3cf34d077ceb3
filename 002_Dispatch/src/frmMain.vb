<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when called from Dispose, never from the finalizer.
        ' components stays Nothing when the designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Must run in both paths so the base form releases its window handle and its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Handles clauses bind through these WithEvents fields. Assigning a new control to a field
    ''' moves its handlers to the new instance, and setting it to Nothing detaches them.
    ''' </summary>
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
    ''' Windows Forms timers tick on the UI thread, so their handlers can touch controls without
    ''' Invoke. A slow handler freezes the whole window, and ticks do not overlap.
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
    Friend WithEvents tabControl As Dispatch.CustomTabControl
    Friend WithEvents tabActivePanel As System.Windows.Forms.TabPage
    Friend WithEvents tabPendingPanel As System.Windows.Forms.TabPage
    Friend WithEvents tabHistoryPanel As System.Windows.Forms.TabPage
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
    Private childPendingSecurityCalls As frmPendingSecurityCalls
    Private childHistory As frmHistory
    Public childOfficers As frmOfficers
    Public childCall As frmCall
    Public childQuick As frmQuickCalls

    Private _firstLoad As Boolean
    ''' <summary>
    ''' Until assigned this is Color.Empty, which is not the same as Color.Black. Test it with
    ''' IsEmpty.
    ''' </summary>
    Private _Emergency_Color As System.Drawing.Color
    Private _Emergency_Exp As Integer
    Public _Call_Type As String
    Private _Last_Call_For_Alcohol As Integer
    Private tabArea As Rectangle
    ''' <summary>
    ''' RectangleF keeps fractional coordinates for text layout. tabArea above is whole pixels.
    ''' </summary>
    Private tabTextArea As RectangleF
    Public _Resize_From_Code As Boolean
    Private _Resize_From_MasterForm As Boolean

    ''' <summary>
    ''' Stays Nothing until first filled, so any reader must check for Nothing before touching Rows.
    ''' </summary>
    Private _Available_Officer_Table As DataTable
    Private _Binding As Boolean


    ''' <summary>
    ''' These are built at runtime, not by the designer. Their Handles clauses only take effect once
    ''' the fields are assigned.
    ''' </summary>
    Private WithEvents _Available_Context_Menu As ContextMenu
    Private WithEvents mnu_Available_HideShow As MenuItem

    Private _Mouse_Location As Point

    ''' <summary>
    ''' All mail fields start as Nothing rather than an empty string.
    ''' </summary>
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
    ''' Declare Ansi only affects how strings are marshalled, and none of these four signatures
    ''' passes a string, so the choice of character set changes nothing here.
    ''' </summary>
    Friend Declare Ansi Function RemoveMenu Lib "user32" Alias "RemoveMenu" (ByVal systemMenu As IntPtr, ByVal itemPosition As Integer, ByVal flag As Integer) As IntPtr
    ''' <summary>
    ''' With revert False this returns a handle to the window's own copy of the system menu, which
    ''' can then be changed. With True the menu is reset to the default and the return value is not
    ''' a usable menu handle.
    ''' </summary>
    Friend Declare Ansi Function GetSystemMenu Lib "user32" Alias "GetSystemMenu" (ByVal systemMenu As IntPtr, ByVal revert As Boolean) As IntPtr
    ''' <summary>
    ''' Returns -1 on failure, so a loop that counts down from this value must check for that before
    ''' using it as a position.
    ''' </summary>
    Friend Declare Ansi Function GetMenuItemCount Lib "user32" Alias "GetMenuItemCount" (ByVal systemMenu As IntPtr) As Integer
    ''' <summary>
    ''' The non-client area is not repainted on its own after the system menu changes, so this call
    ''' must follow any RemoveMenu.
    ''' </summary>
    Friend Declare Ansi Function DrawMenuBar Lib "user32" Alias "DrawMenuBar" (ByVal currentWindow As IntPtr) As Boolean

End Class
