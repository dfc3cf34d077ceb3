' Prepares application and session state for a signed-in user, then redirects. Page_Load copies
' system settings into application state and looks up the user's theme and company name. Those
' lookups run stored procedures that take the session's user id. The user is then sent either to
' password change or to the left frame. The shared LoadConnectionString builds the SQL connection
' string from the registry or from an encrypted config value. It caches that string in application
' state, where every query here reads it, so the entry must exist before this page loads.
Imports System
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Configuration
Imports JalveZo.EncryptionUtilities

Imports Telerik.WebControls

Public Class Main
    Inherits BasePage

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.PreInit
    End Sub

    ''' <summary>
    ''' The order matters because Response.Redirect ends the response. Every setting and session
    ''' value must be stored before the final redirect.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        HttpContext.Current.Session.Item("skinname") = "DayTime"
        Session.Add("skinname", "DayTime")

        Application.Item("TimeMode") = ZENMERELGlobals.LoadSystemSetting("TimeMode", True, Nothing)
        Dim DatePattern As String
        ' The stored code maps to a .NET pattern. For example, "D/M/YYYY" becomes "d/M/yyyy", so a
        ' date prints as 5/3/2024, while "YYYY/MM/DD" keeps leading zeros. Any other value leaves
        ' DatePattern as Nothing.
        If (ZENMERELGlobals.LoadSystemSetting("DateFormatOverride", True, Nothing) = "M/D/YYYY") Then
            DatePattern = "M/d/yyyy"
        ElseIf (ZENMERELGlobals.LoadSystemSetting("DateFormatOverride", True, Nothing) = "D/M/YYYY") Then
            DatePattern = "d/M/yyyy"
        ElseIf (ZENMERELGlobals.LoadSystemSetting("DateFormatOverride", True, Nothing) = "YYYY/MM/DD") Then
            DatePattern = "yyyy/MM/dd"
        End If
        Application.Item("DateFormatOverride") = DatePattern

        Application.Item("MeasurementSystem") = ZENMERELGlobals.LoadSystemSetting("MeasurementSystem", True, Nothing)
        Application.Item("EnableOdbcModule") = ZENMERELGlobals.LoadSystemSetting("EnableOdbcModule", True, Nothing)


        Dim StopAutoScreenMax As String = String.Empty
        StopAutoScreenMax = ZENMERELGlobals.LoadSystemSetting("StopAutoScreenMaximize", True, Nothing)

        ' VB string equality treats Nothing as empty. A setting that is missing or blank therefore
        ' stores "FALSE".
        If StopAutoScreenMax = String.Empty Then
            Application.Item("StopAutoScreenMaximize") = "FALSE"
        Else
            Application.Item("StopAutoScreenMaximize") = StopAutoScreenMax
        End If
        ' Set the Site Level Licensing Key 
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"



        Dim theme As String = GetUserTheme()

        ' This relies on the same Nothing-equals-empty rule. A user with no theme row gets
        ' "DefaultTheme".
        If (theme = Nothing = True Or theme = String.Empty = True) Then
            Session.Item("THEMENAME") = "DefaultTheme"
        Else
            Session.Item("THEMENAME") = theme
        End If


        GetCompanyName()

        ' The password-change check outranks the normal landing frame.
        If IsChangePassword() Then
            'we need to redirect the user
            Response.Redirect("PasswordChangeContainer.aspx")
        Else
            Response.Redirect("frameleft.aspx")
        End If

    End Sub
    ''' <summary>
    ''' Returns whether the user must change their password, based on ChangePasswordAlertCheck for
    ''' the session user id. DBNull gives False. Any other scalar goes through Convert.ToBoolean, so
    ''' bit 1 gives True. An empty result (Nothing) gives False. A SqlException leaves result at its
    ''' default False, so the user goes to the left frame.
    ''' </summary>
    Private Function IsChangePassword() As Boolean

        Dim result As Boolean
        Dim connection As SqlConnection = New SqlConnection(Application.Item("SQLConnectionString"))
        Dim command As SqlCommand = New SqlCommand()
        Dim objResult As Object
        With command
            .CommandText = "dbo.[ChangePasswordAlertCheck]"
            .CommandType = CommandType.StoredProcedure
            .Connection = connection

            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters(0).Value = Session.Item("userguid")
            Try
                connection.Open()
                objResult = .ExecuteScalar

                If objResult Is DBNull.Value Then
                    result = False
                Else
                    result = Convert.ToBoolean(objResult)
                End If

                connection.Close()
            Catch ex As SqlException
            Finally
                connection.Close()
            End Try
        End With

        Return result
    End Function


    ''' <summary>
    ''' The comparison with "reg" is case-sensitive. Any other conSource, including a missing one,
    ''' takes the config branch.
    ''' </summary>
    Public Shared Function LoadConnectionString() As String

        Dim conn As String
        Dim conSource As String
        Dim decoder As ImageDecoder

        Dim config As System.Collections.Specialized.NameValueCollection

        config = System.Configuration.ConfigurationManager.AppSettings
        conSource = config.Item("conSource")

        decoder = New ImageDecoder

        If (String.Compare(conSource, "reg") = 0) Then

            Dim regKey As Microsoft.Win32.RegistryKey

            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\ZENMEREL\\REPORTEXEC\\1.0", False)

            If Not regKey Is Nothing Then
                ' The key is opened read-only. A missing key yields an empty connection string
                ' rather than an error.
                conn = decoder.DecryptRegistry(regKey.GetValue("scs").ToString)
                regKey.Close()
            Else
                conn = ""
            End If

        Else
            Dim data As String
            Dim bytes As Byte()

            data = config.Item("conString")

            ' conString holds Base64 text that decodes to the encrypted bytes DecryptString
            ' expects.
            bytes = Convert.FromBase64String(config.Item("conString"))
            conn = decoder.DecryptString(bytes)
        End If

        ' The result is stored under the name that IsChangePassword, GetCompanyName and
        ' GetUserTheme read.
        System.Web.HttpContext.Current.Application.Add("SQLConnectionString", conn)

        Return conn

    End Function

    ''' <summary>
    ''' A demo placeholder is stored first. ASP.NET session keys are case-insensitive, so
    ''' "companyname" overwrites it when a first row exists. That row's first column holds encrypted
    ''' bytes. With no catch block, SQL errors propagate to Page_Load.
    ''' </summary>
    Private Sub GetCompanyName()
        Dim Connection As SqlConnection = New SqlConnection(Application.Item("SQLConnectionString"))
        Dim Command As SqlCommand = New SqlCommand
        Dim DataReader As SqlDataReader
        Dim companyname As String
        Dim decoder As ImageDecoder
        decoder = New ImageDecoder

        With Command
            .CommandText = "dbo.[CompanyDataGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Connection
        End With
        companyname = ""
        Session.Item("CompanyName") = "Not a Registered Company - DEMO Software ONLY"
        DataReader = Nothing
        Try
            Connection.Open()
            DataReader = Command.ExecuteReader
            If DataReader.Read Then
                Dim temp As String = Convert.ToString(decoder.DecryptString(CType(DataReader(0), Byte())))
                Session.Item("companyname") = temp
            End If
            Connection.Close()

        Finally

            ' The reader or connection may never have opened if Open or ExecuteReader failed, so
            ' each is closed only when needed.
            If DataReader IsNot Nothing Then

                If Not DataReader.IsClosed Then
                    DataReader.Close()
                End If
            End If
            If Connection.State <> ConnectionState.Closed Then
                Connection.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' When several rows come back, the loop keeps the last row's first column. With no rows, the
    ''' function returns Nothing.
    ''' </summary>
    Private Function GetUserTheme() As String
        Dim Connection As SqlConnection = New SqlConnection(Application.Item("SQLConnectionString"))
        Dim Command As SqlCommand = New SqlCommand
        Command.Parameters.Add("@UserID", SqlDbType.Int, 4)
        Command.Connection = Connection
        Command.CommandType = CommandType.StoredProcedure
        Command.Parameters.Item("@UserID").Value = Session.Item("userguid")
        Command.CommandText = "[GetUserTheme]"
        Dim Reader As SqlDataReader = Nothing
        Dim theme As String
        Try
            Connection.Open()
            ' With CloseConnection, closing the reader also closes the connection. The later Close
            ' covers failures before the reader existed.
            Reader = Command.ExecuteReader(CommandBehavior.CloseConnection)
            If Reader.HasRows Then
                While Reader.Read()

                    theme = CType(Reader.Item(0), String)
                End While
            End If
        Finally
            If Reader IsNot Nothing Then
                Reader.Close()
            End If
            Connection.Close()
        End Try
        Return theme
    End Function
End Class
