Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Com.Keyoti.RapidSpell
Imports System.Configuration


Partial Public Class SpellChecker
    Inherits BasePage


    ''' <summary>
    ''' Empty override without MyBase, so the base page's PreInit code does not run here.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit

    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        'A license key needs to be present below for the spell checker to work.

        RapidSpellWeb1.LicenseKey = "YOUR-RAPIDSPELL-LICENSE-KEY"


        ' A missing key gives Nothing and an empty value is skipped too; either way the checker
        ' keeps its default dictionary.
        Dim cust_dict As String = CType(System.Configuration.ConfigurationManager.AppSettings("CustomDictionary"), String)

        'This block of code will override the RapidSpellWebClass.UserDictionary with a user defined dictionary only if the user defines the key named "CustomDictionary" in the web.config file's appSettings
        'ex: <add key="CustomDictionary" value="/Example_Files/ExampleDictionary.txt"/> in the appSettings tag
        'the value of the attribute is the path to the file name (can be anything)

        If (Not cust_dict Is Nothing) AndAlso cust_dict.Length > 0 Then
            ' The file path is resolved against the physical folder of this page's request, not
            ' the site root.
            RapidSpellWeb1.UserDictionary = New Com.Keyoti.RapidSpell.UserDictionary(Server.MapPath(Nothing) + "\" + cust_dict)
        End If


        ZENMERELGlobals.LoadAppStyleSheet(Me)

    End Sub


End Class
