Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Page banner: the company name of the session and, for a report (ReportID not empty), the
''' name of the group the report belongs to.
''' </summary>
Public Class ZENMERELBanner
    Inherits WebControl

    ''' <summary>
    ''' The report whose group follows the company name. It is kept in view state so it survives
    ''' postbacks, and it is Guid.Empty when never set, which shows the company name alone.
    ''' </summary>
    Public Property ReportID() As Guid
        Get
            If Not (Me.ViewState("reportid") Is Nothing) Then
                Return CType(Me.ViewState("reportid"), Guid)
            End If
            Return Guid.Empty
        End Get
        Set(ByVal Value As Guid)
            Me.ViewState("reportid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Renders the banner as a div rather than WebControl's default span, so both inner spans sit
    ''' in one block.
    ''' </summary>
    Protected Overrides ReadOnly Property TagKey() As HtmlTextWriterTag
        Get
            Return HtmlTextWriterTag.Div
        End Get
    End Property

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        writer.AddAttribute(HtmlTextWriterAttribute.Class, "BannerCompany")
        writer.RenderBeginTag(HtmlTextWriterTag.Span)
        writer.WriteEncodedText(CStr(Page.Session("companyname")))
        writer.RenderEndTag()
        ' The group name takes two lookups, the report's group id and then that group's name, and
        ' both run on every render.
        If ReportID <> Guid.Empty Then
            writer.Write("&nbsp;-&nbsp;")
            writer.AddAttribute(HtmlTextWriterAttribute.Class, "BannerGroup")
            writer.RenderBeginTag(HtmlTextWriterTag.Span)
            writer.WriteEncodedText(ZENMERELGlobals.GetGroupName(ZENMERELGlobals.getGroupId(ReportID)))
            writer.RenderEndTag()
        End If
    End Sub

End Class
