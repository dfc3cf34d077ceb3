' Stand-in for Com.Keyoti.RapidSpell.RapidSpellWeb: the checker page's control. It checks the
' text posted by a RapidSpellWebLauncher (form field RapidSpellText) against the word list and
' the UserDictionary (the text may hold markup, so it is read unvalidated and always written
' encoded), and renders the text with the unknown words marked, then a list of them.
Public Class RapidSpellWeb
    Inherits WebControl

    Private _userDictionary As UserDictionary

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    Public Property LicenseKey() As String
        Get
            Return CStr(If(ViewState("LicenseKey"), ""))
        End Get
        Set(ByVal value As String)
            ViewState("LicenseKey") = value
        End Set
    End Property

    Public Property UserDictionary() As UserDictionary
        Get
            Return _userDictionary
        End Get
        Set(ByVal value As UserDictionary)
            _userDictionary = value
        End Set
    End Property

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        Dim text As String = Context.Request.Unvalidated.Form("RapidSpellText")
        If text Is Nothing Then text = Context.Request.Unvalidated.QueryString("RapidSpellText")
        If String.IsNullOrEmpty(text) Then
            writer.Write("<p>No text to check.</p>")
            Return
        End If
        Dim checker As New WordChecker()
        If Not _userDictionary Is Nothing Then _userDictionary.AddTo(checker)
        Dim unknown As List(Of WordChecker.UnknownWord) = checker.FindUnknown(text)

        writer.Write("<div class=""RapidSpellText"" style=""white-space:pre-wrap;border:1px solid #999;padding:4px"">")
        Dim pos As Integer = 0
        For Each u As WordChecker.UnknownWord In unknown
            writer.WriteEncodedText(text.Substring(pos, u.Index - pos))
            writer.Write("<span class=""RapidSpellUnknown"" style=""color:red;text-decoration:underline"">")
            writer.WriteEncodedText(u.Word)
            writer.Write("</span>")
            pos = u.Index + u.Word.Length
        Next
        writer.WriteEncodedText(text.Substring(pos))
        writer.Write("</div>")

        If unknown.Count = 0 Then
            writer.Write("<p>No spelling errors found.</p>")
        Else
            writer.Write("<p>" & unknown.Count.ToString() & " unknown word(s):</p><ul class=""RapidSpellUnknownWords"">")
            For Each u As WordChecker.UnknownWord In unknown
                writer.Write("<li>")
                writer.WriteEncodedText(u.Word)
                writer.Write("</li>")
            Next
            writer.Write("</ul>")
        End If
        writer.Write("<input type=""button"" value=""Close"" onclick=""window.close();"" />")
    End Sub

End Class
