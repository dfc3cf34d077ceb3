Imports System.Web.Mail
Imports System.Web.Security
Imports System.Text
Imports System.Web
''' <summary>
''' Error page. On its first render it saves the last server error into ViewState. When the user
''' clicks Button1, it emails a report that includes the user's description, then ends the session
''' and signs the user out.
''' </summary>
Public Class ZENMERELAppErr
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Holds the reason a send failed. It stays Nothing when the send succeeds, and a new page
    ''' instance starts it fresh on each request.
    ''' </summary>
    Dim _smessage As String

Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        '
        InitializeComponent()

    End Sub
#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lets the page render without the usual authorization check, including on the postback
        ' that happens after a failed send has signed the user out.
        Context.SkipAuthorization = True
        lblMessage.Attributes.Add("style", "width:100%; backColor:Black; height:104px; color:White;")

    End Sub
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ZENMERELBanner1.ReportID = System.Guid.Empty
        ' Server.GetLastError is only available on the request that failed. The error is therefore
        ' captured on the first render, and ViewState carries it to the button postback.
        If IsPostBack = False Then
            Dim err As Exception = Server.GetLastError
            If err Is Nothing Then
                Me.ViewState.Add("errormessage", "No Error Given")
                Me.ViewState.Add("errordetails", "No Details")
            Else
                Dim baseError As Exception = err
                ' The message comes from the innermost exception, while the details keep
                ' err.ToString, which includes the whole chain.
                Do While baseError.InnerException IsNot Nothing
                    baseError = baseError.InnerException
                Loop
                Me.ViewState.Add("errormessage", baseError.Message)
                Me.ViewState.Add("errordetails", err.ToString)
            End If
            tbErrorMessage.Text = GetError(False)
            Panel3.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' With False it builds the on-screen text. With True it builds the email body, which adds the
    ''' TextBox1 description or a placeholder.
    ''' </summary>
    Private Function GetError(ByVal includeUserMessage As Boolean) As String
        Dim s As New StringBuilder
        s.Append(Environment.NewLine)
        s.Append("URL: " & Request.RawUrl)
        s.Append(Environment.NewLine)
        s.Append("Machine: " & Server.MachineName)
        s.Append(Environment.NewLine)
        ' The User line appears only when the session has a "User" entry. The newline after it is
        ' appended either way.
        If Not Session("User") Is Nothing Then
            s.Append("User: " & Session("User").ToString)
        End If
        s.Append(Environment.NewLine)
        s.Append("Date: " & DateTime.Now)
        s.Append(Environment.NewLine)
        If includeUserMessage = True Then
            s.Append("USER DESCRIPTION:")
            s.Append(Environment.NewLine)
            If TextBox1.Text.Length <> 0 Then
                s.Append(TextBox1.Text)
            Else
                s.Append("(No Description was given)")
            End If
            s.Append(Environment.NewLine)
        End If
        s.Append("ERROR MESSAGE:")
        s.Append(Environment.NewLine)
        s.Append(Me.ViewState("errormessage"))
        s.Append(Environment.NewLine)
        s.Append("ERROR DETAILS:")
        s.Append(Environment.NewLine)
        s.Append(Me.ViewState("errordetails"))
        Return s.ToString
    End Function
    Private Sub SendData()
        Dim mm As New System.Web.Mail.MailMessage()
        mm.To = "bugs@vendor.example"
        mm.From = "noreply@app-errors.example"
        mm.BodyFormat = MailFormat.Text
        mm.Priority = MailPriority.High
        mm.Subject = "ZENMEREL REPORT EXEC ENTERPRISE APPLICATION ERROR"
        mm.Body = GetError(True)
        Try
            ' The SMTP host is read from the application-state entry "bugSMTPhost".
            SmtpMail.SmtpServer = Application("bugSMTPhost")
            SmtpMail.Send(mm)
        Catch xe As Exception
            _smessage = "The error report could not be sent: " & xe.Message
        Finally
            ' Runs whether or not the send succeeded, so every click ends the session and the
            ' forms login.
            Session.Abandon()
            FormsAuthentication.SignOut()
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SendData()
        ' On success, the form panel and button are hidden and the Panel3 confirmation is shown.
        ' On failure, the reason appears in lblMessage and the form stays, so the user can try
        ' again.
        If _smessage Is Nothing Then
            Panel2.Visible = False
            Panel3.Visible = True
            Button1.Visible = False
        Else
            lblMessage.InnerText = _smessage
        End If
    End Sub
End Class
