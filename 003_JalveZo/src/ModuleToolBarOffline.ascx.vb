' Renders a four-tab toolbar for a page. The first three tabs call script functions registered at
' pre-render, and those functions post back to this control with "Save", "Delete" or "Print".
' RaisePostBackEvent turns that argument into the matching menu event for the hosting page. The
' fourth tab only closes the browser window.
Imports Telerik.WebControls

Partial Public Class ModuleToolBarOffline
    Inherits System.Web.UI.UserControl
    Implements IPostBackEventHandler


    Public Event MenuSave()
    Public Event MenuCancel()
    Public Event MenuDelete()
    Public Event MenuPrint()
    Public Event MenuClose()

    ''' <summary>
    ''' The skin folder comes from the session's skin name. Handlers are attached by tab position,
    ''' so the strip needs at least four tabs in the order save, delete, print, close.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        Me.RadTabStrip1.SkinsPath = "~/Skins/" & Session("skinname")

        Me.RadTabStrip1.Skin = "ModuleToolBar"
        ' -1 leaves no tab selected, so each tab behaves as a button rather than a page switch.
        Me.RadTabStrip1.SelectedIndex = -1
        Me.RadTabStrip1.Tabs(0).Attributes("onclick") = "SaveModule();"
        Me.RadTabStrip1.Tabs(1).Attributes("onclick") = "DeleteModule();"
        Me.RadTabStrip1.Tabs(2).Attributes("onclick") = "PrintModule();"
        Me.RadTabStrip1.Tabs(3).Attributes("onClick") = "javascript:window.close();"
    End Sub

    ''' <summary>
    ''' Hides the four tabs by index; SetButtonVisibility can show single tabs again.
    ''' </summary>
    Public Sub HideAllMenuItems()
        Me.RadTabStrip1.Tabs(0).Visible = False
        Me.RadTabStrip1.Tabs(1).Visible = False
        Me.RadTabStrip1.Tabs(2).Visible = False
        Me.RadTabStrip1.Tabs(3).Visible = False
    End Sub

    ''' <summary>
    ''' The tabs call SaveModule(), DeleteModule() and PrintModule(): each posts back to this toolbar,
    ''' which raises the matching menu event for the page.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Page.ClientScript.RegisterClientScriptBlock(GetType(ModuleToolBarOffline), "ModuleToolBar", _
            "function SaveModule(){" & Page.ClientScript.GetPostBackEventReference(Me, "Save") & ";}" & _
            "function DeleteModule(){if(confirm('Delete?')){" & Page.ClientScript.GetPostBackEventReference(Me, "Delete") & ";}}" & _
            "function PrintModule(){" & Page.ClientScript.GetPostBackEventReference(Me, "Print") & ";}", True)
    End Sub

    ''' <summary>
    ''' An argument other than the three known ones raises no event.
    ''' </summary>
    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        Select Case eventArgument
            Case "Save" : RaiseEvent MenuSave()
            Case "Delete" : RaiseEvent MenuDelete()
            Case "Print" : RaiseEvent MenuPrint()
        End Select
    End Sub

    Public Sub SetButtonVisibility(ByVal ButtonText As String, ByVal IsVisible As Boolean)
        ' Matches on the tab's label, so ButtonText must equal that text exactly.
        Me.RadTabStrip1.FindTabByText(ButtonText).Visible = IsVisible
    End Sub

End Class
