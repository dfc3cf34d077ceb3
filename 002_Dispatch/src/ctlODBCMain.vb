''' <summary>
''' On load, tints the tab control with the user's background color, then fills the Contacts tab
''' with a contact control.
''' </summary>
Public Class ctlODBCMain
    Private ctlODBCContact As New ctlODBCContact

    Private Sub ctlODBCMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Refresh_Theme()

        ' Fill keeps the contact control sized to the tab page.
        Me.ctlODBCContact.Dock = DockStyle.Fill
        Tab_Page_Contacts.Controls.Add(Me.ctlODBCContact)
    End Sub

    Private Sub Refresh_Theme()
        Tab_Control_ODBC.BackColor = UserSettings.Call_Background_Color
        Tab_Control_ODBC.Refresh()
    End Sub
End Class
