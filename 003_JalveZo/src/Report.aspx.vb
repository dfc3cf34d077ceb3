' Builds the report frame's address from the url query parameter plus every other parameter,
' re-encoded, and sets it as the frame source only when it passes IsLocalUrl. On first load a
' hidden field is seeded with an empty report XML skeleton.
Imports ZENMEREL.Web.UI

Partial Public Class Report
    Inherits System.Web.UI.Page
    Protected connectionCheck As CustomHttpHandlerRequestType = CustomHttpHandlerRequestType.ConnectionCheck
    Protected ApplicationPath As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ApplicationPath = Request.ApplicationPath
        Dim strIFrameUrl As String = String.Empty
        strIFrameUrl = Request.QueryString("url")



        ' With more than one parameter the rest are appended, so ?url=/r.aspx&id=5 yields
        ' /r.aspx?id=5.
        If Request.QueryString.Count <> 1 Then
            strIFrameUrl = strIFrameUrl & "?"
            For Each strKey As String In Request.QueryString.AllKeys
                If Trim(strKey) <> "url" Then
                    strIFrameUrl = strIFrameUrl & Server.UrlEncode(strKey) & "=" & Server.UrlEncode(Request.QueryString(strKey)) & "&"
                End If
            Next
            ' Drops the trailing "&". With no query string at all, the lone "?" is trimmed to an
            ' empty string, which IsLocalUrl rejects.
            strIFrameUrl = strIFrameUrl.Substring(0, strIFrameUrl.Length - 1)
        End If
        If IsLocalUrl(strIFrameUrl) Then
            iframeReport.Attributes.Add("src", strIFrameUrl)
        End If

        If Not IsPostBack Then
            MakeInitialXML()
        End If
        hdnStopAutoWindowMaximize.Value = Application.Item("StopAutoScreenMaximize")
    End Sub

    Private Function IsLocalUrl(ByVal url As String) As Boolean
        If String.IsNullOrEmpty(url) Then Return False
        For Each ch As Char In url
            If Char.IsControl(ch) Then Return False
        Next
        Dim value As String = url.Trim()
        ' Rejects protocol-relative and backslash-led forms.
        If value.StartsWith("//") OrElse value.StartsWith("/\") OrElse value.StartsWith("\") Then Return False
        Dim target As Uri = Nothing
        If Uri.TryCreate(value, UriKind.Absolute, target) Then
            Return (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps) AndAlso
                String.Equals(target.Host, Request.Url.Host, StringComparison.OrdinalIgnoreCase)
        End If
        Dim endOfPath As Integer = value.IndexOfAny(New Char() {"/"c, "?"c, "#"c})
        Dim colon As Integer = value.IndexOf(":"c)
        ' A relative value passes only if no colon comes before its first /, ? or #, so "a/b:c"
        ' passes and "x:y" fails.
        Return colon < 0 OrElse (endOfPath >= 0 AndAlso colon > endOfPath)
    End Function

    Protected Sub MakeInitialXML()
        hdnXML.Value = "<Report><ReportMainInfo></ReportMainInfo><Contacts></Contacts><Animals></Animals><Vehicles></Vehicles><Properties></Properties><ExternalAgencyInformations></ExternalAgencyInformations><Narratives></Narratives><Clerydata></Clerydata><CustomFields></CustomFields><DigitalMedia></DigitalMedia></Report>"
    End Sub

End Class
