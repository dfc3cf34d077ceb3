Imports Telerik.WebControls

Partial Public Class ModuleToolBarOffline
    Inherits System.Web.UI.UserControl


    Public Event MenuSave()
    Public Event MenuCancel()
    Public Event MenuDelete()
    Public Event MenuPrint()
    Public Event MenuClose()

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        Me.RadTabStrip1.SkinsPath = "~/Skins/" & Session("skinname")

        Me.RadTabStrip1.Skin = "ModuleToolBar"
        ' -1 leaves no tab shown as selected.
        Me.RadTabStrip1.SelectedIndex = -1
        ' Tab positions are fixed: 0 save, 1 delete, 2 print, 3 close. The strip needs at least
        ' four tabs.
        Me.RadTabStrip1.Tabs(0).Attributes("onclick") = "SaveModule();"
        Me.RadTabStrip1.Tabs(1).Attributes("onclick") = "DeleteModule();"
        Me.RadTabStrip1.Tabs(2).Attributes("onclick") = "PrintModule();"
        Me.RadTabStrip1.Tabs(3).Attributes("onClick") = "javascript:window.close();"
    End Sub

    Public Sub HideAllMenuItems()
        Me.RadTabStrip1.Tabs(0).Visible = False
        Me.RadTabStrip1.Tabs(1).Visible = False
        Me.RadTabStrip1.Tabs(2).Visible = False
        Me.RadTabStrip1.Tabs(3).Visible = False
    End Sub

    Public Sub SetButtonVisibility(ByVal ButtonText As String, ByVal IsVisible As Boolean)
        ' ButtonText must match the text of an existing tab.
        Me.RadTabStrip1.FindTabByText(ButtonText).Visible = IsVisible
    End Sub

End Class
