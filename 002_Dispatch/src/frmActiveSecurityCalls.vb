''' <summary>
''' The active calls of the selected groups: dispatched, not completed. Shown in a tab of the main window.
''' </summary>
Public Class frmActiveSecurityCalls
    Inherits frmTemplateForm

    Public Sub New()
        MyBase.New("Dispatch_V2_SecurityCall_ActiveList")
        Add_Hide_Show_Menu(dgvCalls, Function() New frmHideShowActive)
    End Sub

    Public Sub Refresh_Theme()
        Apply_List_Theme(UserSettings.Active_Security_Background_Color, UserSettings.Active_Security_List_Background_Color, UserSettings.Active_Security_List_Font_Color, UserSettings.Active_Security_Alternating_List_Background_Color, UserSettings.Active_Security_Alternating_List_Font_Color)
    End Sub

End Class
