Public Class Help
   Inherits System.Web.UI.Page

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#Region " Code Written By Developer "

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack Then

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Picks the help page from the URL saved in Session("HelpPage"). The checks are separate Ifs,
    ''' so when the URL contains more than one pattern the last match wins.
    ''' </summary>
    Private Sub determinehelp()
        ' With no saved URL, CStr gives Nothing. InStr then returns 0, so no pattern matches.
        Dim tempurl As String = CStr(Session("HelpPage"))
        Dim thehelpfile As String

        If InStr(tempurl, "EditGroupWizard.aspx?SID=-1") > 0 Then
            thehelpfile = "NewGroupWizard.htm"
        End If
        If InStr(tempurl, "EditUserWizard.aspx?SID=-1") > 0 Then
            thehelpfile = "NewUserWizard.htm"
        End If
        If InStr(tempurl, "CleryConfig.aspx") > 0 Then
            thehelpfile = "ClerySettingsHelp.htm"
        End If
        If InStr(tempurl, "LicenseInfo.aspx") > 0 Then
            thehelpfile = "LicenseInfoHelp.htm"
        End If
        ' An unassigned string is Nothing, which VB's = treats as equal to "", so an unmatched URL
        ' falls back to the welcome help page.
        If thehelpfile = "" Then thehelpfile = "WelcomeScreenHelp.htm"
        If thehelpfile <> String.Empty Then
            Response.Redirect(thehelpfile)
        Else
            Response.Write("The help associated with this item is no longer available")
        End If
    End Sub

#Region " Code Written By Developer "

    ''' <summary>
    ''' Runs at PreRender, after any postback events have been handled.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Call determinehelp()
    End Sub
#End Region

End Class
