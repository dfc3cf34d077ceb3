' Shows a password change window only to a user whose session already holds a user id, and on the
' first visit from logon loads settings for the whole application and this session. Page_Load
' fills Application and Session values through LoadSystemSetting, GetUserTheme and GetCompanyName.
' It also records in a hidden field whether the client should return to the logon page. The AJAX
' handler reads that field with the client's argument to choose a redirect. Both database helpers
' close their reader and connection in Finally blocks.
#Region "Imports"

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Telerik.WebControls
Imports System.Drawing
Imports System.Web.Mail
Imports System.Security.Cryptography
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports JalteNor

#End Region

Partial Class PasswordChangeContainer
    Inherits System.Web.UI.Page

#Region "Page Events"

    ''' <summary>
    ''' Runs before the AJAX handler on every request, AJAX postbacks included, so the handler sees
    ''' the hidden field as this method leaves it: empty, or Logon.aspx when the query string
    ''' carries logon=true.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.hdRedirectUrl.Value = String.Empty
        If (Not (Session("userguid") Is Nothing)) Then

            If (Not ((Me.Request.QueryString("logon") Is Nothing) Or (Me.Request.QueryString("logon") Is String.Empty))) Then
                If ((Me.Request.QueryString("logon").ToUpper() = "TRUE")) Then

                    'Determine the Skin to Set
                    System.Web.HttpContext.Current.Session("skinname") = "DayTime"
                    Session.Add("skinname", "DayTime")

                    'Determine Time Mode
                    Application("TimeMode") = LoadSystemSetting("TimeMode", True, Nothing)
                    'Determine the Date Format
                    Dim strDateFormat As String = Nothing
                    ' Maps the stored override to a .NET format string, with month as uppercase M;
                    ' e.g. D/M/YYYY becomes d/M/yyyy. Any other value stores Nothing.
                    If (LoadSystemSetting("DateFormatOverride", True, Nothing) = "M/D/YYYY") Then
                        strDateFormat = "M/d/yyyy"
                    ElseIf (LoadSystemSetting("DateFormatOverride", True, Nothing) = "D/M/YYYY") Then
                        strDateFormat = "d/M/yyyy"
                    ElseIf (LoadSystemSetting("DateFormatOverride", True, Nothing) = "YYYY/MM/DD") Then
                        strDateFormat = "yyyy/MM/dd"
                    End If
                    Application("DateFormatOverride") = strDateFormat

                    Application("MeasurementSystem") = LoadSystemSetting("MeasurementSystem", True, Nothing)
                    Application("EnableOdbcModule") = LoadSystemSetting("EnableOdbcModule", True, Nothing)

                    'load settings to not pop up peters date package web
                    PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"

                    'Set the theme
                    Dim sTheme As String = GetUserTheme()
                    ' A missing or empty theme, as when the user has no row, falls back to
                    ' DefaultTheme.
                    If (sTheme = Nothing Or sTheme = String.Empty) Then
                        Session("THEMENAME") = "DefaultTheme"
                    Else
                        Session("THEMENAME") = sTheme
                    End If

                    Call GetCompanyName()
                    ' Marks this load as the post-logon setup pass, so a later AJAX request sends
                    ' the client to the logon page.
                    Me.hdRedirectUrl.Value = "Logon.aspx"
                End If
            End If

            Me.divNotValid.Visible = False
            Me.divRadWin.Visible = True
        Else
            Me.divNotValid.Visible = True
            Me.divRadWin.Visible = False
        End If
    End Sub

    Private Sub RadAjaxPanel1_AjaxRequest(ByVal source As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles RadAjaxPanel1.AjaxRequest
        Dim rArg As String = e.Argument
        ' Only an empty hidden field with an argument of exactly lowercase true leads to
        ' frameleft.aspx; an empty argument or a set hidden field goes to logon.aspx.
        If (rArg <> String.Empty AndAlso Me.hdRedirectUrl.Value = String.Empty) Then
            If (rArg = "true") Then
                Response.Redirect("frameleft.aspx")
            End If
        Else
            Response.Redirect("logon.aspx")
        End If

        ' Response.Redirect with one argument ends the request, so this runs only for a non-empty
        ' argument other than true while the hidden field is empty.
        Call LogoutUser(Request.UserHostAddress, True)
    End Sub
    Private Sub GetCompanyName()

        Dim sqlConnection1 As New SqlConnection(Application("SQLConnectionString"))
        Dim sqlCmd As New SqlCommand
        Dim ImageDecoder As New ImageDecoder()
        sqlCmd.CommandText = "dbo.[CompanyDataGet]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Connection = sqlConnection1
        Dim strRetVal As String = ""
        ' Default kept when the procedure returns no row; the lowercase key below overwrites it,
        ' as session keys are case-insensitive by default.
        Session("CompanyName") = "Not a Registered Company - DEMO Software ONLY"

        Dim objReader As SqlClient.SqlDataReader = Nothing
        Try
            sqlConnection1.Open()
            objReader = sqlCmd.ExecuteReader()
            If objReader.Read Then
                ' The first column of the first row is read as a byte array and turned into text
                ' by ImageDecoder.DecryptString.
                Dim descrambled As [String] = Convert.ToString(ImageDecoder.DecryptString(DirectCast(objReader.Item(0), Byte())))
                Session("companyname") = descrambled
            End If

            sqlConnection1.Close()
        Finally
            If Not (objReader Is Nothing) AndAlso Not objReader.IsClosed Then
                objReader.Close()
            End If

            If (sqlConnection1.State <> ConnectionState.Closed) Then
                sqlConnection1.Close()
            End If

        End Try

    End Sub
    Private Function GetUserTheme() As String
        'This function returns the user's theme

        Dim dr As SqlDataReader = Nothing
        Dim sqlCmd1 As SqlCommand

        Dim sqlConnection As New SqlConnection(Application("SQLConnectionString"))
        'Create SQLCommand Object
        sqlCmd1 = New SqlClient.SqlCommand()
        'Add Parameters to the command

        sqlCmd1.Parameters.Add("@UserID", SqlDbType.Int, 4)
        sqlCmd1.Connection = sqlConnection
        sqlCmd1.CommandType = CommandType.StoredProcedure
        sqlCmd1.Parameters("@UserID").Value = Session("userguid")
        sqlCmd1.CommandText = "[GetUserTheme]"

        'Open the connection
        Try
        sqlConnection.Open()

        'Execute The reader
        dr = sqlCmd1.ExecuteReader(CommandBehavior.CloseConnection)

        Dim sReturnValue As String
        'Loop trough the records and fill into an object 
        If (dr.HasRows) Then
            ' Each row overwrites the last, so the final row's first column wins; with no rows the
            ' function returns Nothing.
            While dr.Read
                sReturnValue = CStr(dr.Item(0))
            End While
        End If
        sqlConnection.Close()
        Return sReturnValue
        Finally
            If Not (dr Is Nothing) AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
            ' The reader was opened with CloseConnection, and these checks close both the reader
            ' and the connection when an exception skips the normal close.
            If (sqlConnection.State <> ConnectionState.Closed) Then
                sqlConnection.Close()
            End If
        End Try
    End Function

#End Region

End Class
