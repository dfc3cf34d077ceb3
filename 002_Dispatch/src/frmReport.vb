''' <summary>
''' Automates a log-on page inside the wbReportViewer browser control. _entry flips between 0 and 1
''' on each DocumentCompleted event, so successive completions alternate between two kinds of
''' handling. On the first, third and later odd completions, the handler shows the one-moment label,
''' fills the inputs named tbUsername/txtUserName and tbPassword/txtPassword with fixed values, and
''' clicks any input whose value is "Log On". On the even completions it only hides the label.
''' </summary>
Public Class frmReport
    Dim _entry As Integer = 0

    Private Sub wbReportViewer_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbReportViewer.DocumentCompleted
        If _entry = 0 Then
            lblOneMoment.Visible = True
            _entry = 1
        Else
            lblOneMoment.Visible = False
            _entry = 0
        End If

        If _entry = 1 Then
            Dim people As HtmlElementCollection = wbReportViewer.Document.GetElementsByTagName("input")
            Dim h As HtmlElement
            Dim strName As String
            For Each h In people
                strName = h.GetAttribute("name").ToString
                If strName = "tbUsername" Or strName = "txtUserName" Then
                    h.SetAttribute("Value", "reportuser")
                ElseIf strName = "tbPassword" Or strName = "txtPassword" Then
                    h.SetAttribute("Value", "YOUR_PASSWORD_HERE")
                End If
            Next

            Dim people1 As HtmlElementCollection = wbReportViewer.Document.GetElementsByTagName("input")
            Dim h1 As HtmlElement
            For Each h1 In people1
                If h1.GetAttribute("value").Equals("Log On") Then
                    h1.InvokeMember("Click")
                End If
            Next
        End If


    End Sub
End Class
