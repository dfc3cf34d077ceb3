''' <summary>
''' The completed calls of the selected groups of the last day. Shown in a tab of the main window.
''' </summary>
Public Class frmHistory
    Inherits frmTemplateForm

    Public Sub New()
        MyBase.New("Dispatch_V2_SecurityCall_HistoryList")
    End Sub

    Public Sub Refresh_Theme()
        Apply_List_Theme(UserSettings.Historical_Security_Background_Color, UserSettings.Historical_Security_List_Background_Color, UserSettings.Historical_Security_List_Font_Color, UserSettings.Historical_Security_Alternating_List_Background_Color, UserSettings.Historical_Security_Alternating_List_Font_Color)
    End Sub

End Class
