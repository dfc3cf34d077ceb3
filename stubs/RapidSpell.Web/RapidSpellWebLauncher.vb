' Stand-in for Com.Keyoti.RapidSpell.RapidSpellWebLauncher: renders a plain "Check Spelling"
' button that posts the text of the box named by TextComponentName (an ID in the same naming
' container, or a client id) to the checker page (RapidSpellWebPage, a page holding a
' RapidSpellWeb control; the site's ~/spell_checker.aspx when not set) in a new window.
Public Class RapidSpellWebLauncher
    Inherits WebControl

    Private Const OpenScript As String =
        "function RapidSpellWebLauncher_Open(page, id) {" &
        " var box = document.getElementById(id); if (!box) return;" &
        " var f = document.createElement('form'); f.method = 'post'; f.action = page; f.target = 'RapidSpellWeb';" &
        " var h = document.createElement('input'); h.type = 'hidden'; h.name = 'RapidSpellText'; h.value = box.value; f.appendChild(h);" &
        " document.body.appendChild(f); window.open('', 'RapidSpellWeb', 'width=520,height=420,scrollbars=yes,resizable=yes');" &
        " f.submit(); document.body.removeChild(f); }"

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Input)
    End Sub

    Public Property LicenseKey() As String
        Get
            Return CStr(If(ViewState("LicenseKey"), ""))
        End Get
        Set(ByVal value As String)
            ViewState("LicenseKey") = value
        End Set
    End Property

    Public Property TextComponentName() As String
        Get
            Return CStr(If(ViewState("TextComponentName"), ""))
        End Get
        Set(ByVal value As String)
            ViewState("TextComponentName") = value
        End Set
    End Property

    Public Property RapidSpellWebPage() As String
        Get
            Return CStr(If(ViewState("RapidSpellWebPage"), "~/spell_checker.aspx"))
        End Get
        Set(ByVal value As String)
            ViewState("RapidSpellWebPage") = value
        End Set
    End Property

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        Page.ClientScript.RegisterClientScriptBlock(GetType(RapidSpellWebLauncher), "open", OpenScript, True)
    End Sub

    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        Dim target As Control = Nothing
        If TextComponentName <> "" AndAlso Not NamingContainer Is Nothing Then
            target = NamingContainer.FindControl(TextComponentName)
        End If
        Dim clientId As String = If(target Is Nothing, TextComponentName, target.ClientID)
        writer.AddAttribute(HtmlTextWriterAttribute.Type, "button")
        writer.AddAttribute(HtmlTextWriterAttribute.Value, "Check Spelling")
        writer.AddAttribute(HtmlTextWriterAttribute.Onclick,
            "RapidSpellWebLauncher_Open('" & HttpUtility.JavaScriptStringEncode(ResolveUrl(RapidSpellWebPage)) & "', '" &
            HttpUtility.JavaScriptStringEncode(clientId) & "');")
        MyBase.AddAttributesToRender(writer)
    End Sub

End Class
