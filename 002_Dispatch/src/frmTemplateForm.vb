''' <summary>
''' The plain base look of the program's windows: the theme's call colours.
''' </summary>
Public Class frmTemplateForm
    Inherits System.Windows.Forms.Form

    Public Shared Sub Apply_Theme(ByVal frm As Form)
        frm.BackColor = UserSettings.Call_Background_Color
        frm.ForeColor = UserSettings.Call_Font_Color
    End Sub

End Class
