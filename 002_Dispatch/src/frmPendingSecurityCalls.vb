''' <summary>
''' The pending calls of the selected groups: taken, no officer dispatched yet. Shown in a tab of the main window.
''' </summary>
Public Class frmPendingSecurityCalls
    Inherits frmTemplateForm

    Public Sub New()
        MyBase.New("Dispatch_V2_SecurityCall_PendingList")
        Add_Hide_Show_Menu(dgvCalls, Function() New frmHideShowPending)
    End Sub

    Public Sub Refresh_Theme()
        Apply_List_Theme(UserSettings.Pending_Security_Background_Color, UserSettings.Pending_Security_List_Background_Color, UserSettings.Pending_Security_List_Font_Color, UserSettings.Pending_Security_Alternating_List_Background_Color, UserSettings.Pending_Security_Alternating_List_Font_Color)
    End Sub

End Class
