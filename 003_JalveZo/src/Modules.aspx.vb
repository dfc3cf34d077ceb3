Imports System.Web.UI.WebControls
Imports System.Web.UI
Public Class Modules
    Inherits BasePage
    Protected connectionCheck As CustomHttpHandlerRequestType = CustomHttpHandlerRequestType.ConnectionCheck
    Protected ApplicationPath As String
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ApplicationPath = Request.ApplicationPath
        Dim url As String = String.Empty
        url = Request.QueryString("url")
        ' Unless url is the only query key, every other key is appended to url as an encoded
        ' name=value pair, so ?url=/r.aspx&id=5 yields /r.aspx?id=5.
        If Request.QueryString.Count <> 1 Then
            url = url + "?"
            Dim strParam As String
            For Each strParam In Request.QueryString.AllKeys
                If Not strParam = "url" Then
                    url = url & strParam & "=" & Server.UrlEncode(Request.QueryString.Item(strParam)) & "&"
                End If
            Next
            ' Drops the trailing "&", or the lone "?" when no other keys were appended.
            url = url.Substring(0, url.Length - 1)
        End If
        If url Is Nothing OrElse IsWebAddress(url) Then
            iframeReport.Attributes.Add("src", url)
        End If

        ' The starting XML is written only on the first load, so hidden-field values changed on
        ' the client survive postbacks.
        If Not IsPostBack Then
            MakeInitialXML()
        End If
    End Sub

    Private Shared Function IsWebAddress(ByVal address As String) As Boolean
        Dim absolute As Uri = Nothing
        ' An absolute address counts only when its scheme is http or https.
        If Uri.TryCreate(address.Trim(), UriKind.Absolute, absolute) Then
            Return absolute.Scheme = Uri.UriSchemeHttp OrElse absolute.Scheme = Uri.UriSchemeHttps
        End If
        ' Otherwise the address is treated as relative when it has no colon or a "/", "?" or "#"
        ' comes before the first colon, so "a/b:c" passes and "mailto:x" does not.
        Dim schemeEnd As Integer = address.IndexOf(":"c)
        Dim pathStart As Integer = address.IndexOfAny(New Char() {"/"c, "?"c, "#"c})
        Return schemeEnd < 0 OrElse (pathStart >= 0 AndAlso pathStart < schemeEnd)
    End Function

    Protected Sub MakeInitialXML()
        hdnXML.Value = "<Module><ModuleMainInfo></ModuleMainInfo></Module>"
        hdnXMLTemplete.Value = "<Module><ModuleMainInfo></ModuleMainInfo></Module>"
    End Sub

End Class
