' Stand-in for ComponentArt.Web.UI.ClientTemplate: HTML with "## DataItem.GetProperty('Name') ##"
' (or "## DataItem.Text ##") expressions, filled in per node by the control that uses it.
<ParseChildren(False), PersistChildren(True)>
Public Class ClientTemplate
    Inherits Control

    ' The template's HTML as written in the markup.
    Public ReadOnly Property Text() As String
        Get
            Dim html As New System.Text.StringBuilder()
            For Each child As Control In Controls
                If TypeOf child Is LiteralControl Then html.Append(CType(child, LiteralControl).Text)
            Next
            Return html.ToString()
        End Get
    End Property

    ' The template's HTML with the node's properties in place of its ## expressions.
    Friend Function Apply(ByVal node As NavigationNode) As String
        Return System.Text.RegularExpressions.Regex.Replace(Text, "##(.*?)##", _
            Function(m)
                Dim expression As String = m.Groups(1).Value.Trim()
                Dim prop As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(expression, "^DataItem\.(?:GetProperty\(\s*['""](\w+)['""]\s*\)|(\w+))$")
                If Not prop.Success Then Return ""
                Dim name As String = If(prop.Groups(1).Success, prop.Groups(1).Value, prop.Groups(2).Value)
                Return HttpUtility.HtmlEncode(If(node.GetProperty(name), ""))
            End Function)
    End Function

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
    End Sub
End Class

Public Class ClientTemplateCollection
    Inherits System.Collections.ObjectModel.Collection(Of ClientTemplate)

    Friend Function Find(ByVal id As String) As ClientTemplate
        For Each template As ClientTemplate In Me
            If template.ID = id Then Return template
        Next
        Return Nothing
    End Function
End Class
