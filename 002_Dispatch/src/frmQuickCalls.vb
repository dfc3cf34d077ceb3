''' <summary>
''' The quick (status) calls of the selected groups. Shown in a tab of the main window.
''' </summary>
Public Class frmQuickCalls
    Inherits frmTemplateForm

    Public Sub New()
        MyBase.New("Dispatch_V2_QuickCall_List")
    End Sub

    Public Sub Refresh_Theme()
        Apply_List_Theme(UserSettings.Active_Security_Background_Color, UserSettings.Active_Security_List_Background_Color, UserSettings.Active_Security_List_Font_Color, UserSettings.Active_Security_Alternating_List_Background_Color, UserSettings.Active_Security_Alternating_List_Font_Color)
    End Sub

End Class
