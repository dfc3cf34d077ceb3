Imports System.Data.SqlClient

''' <summary>
''' The site's logon: checks the user name and password (stored as the password's hash code, as
''' 001's User page saves it) through UserLogon, which also records the login, sets the session
''' values the pages read and goes on to Main.aspx as logon1 does.
''' </summary>
Public Class logon
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents tbUserName As System.Web.UI.WebControls.TextBox
    Protected WithEvents tbPassword As System.Web.UI.WebControls.TextBox
    Protected WithEvents tbClientDateTime As System.Web.UI.WebControls.HiddenField
    Protected WithEvents btnLogon As System.Web.UI.WebControls.Button
    Protected WithEvents lblMessage As System.Web.UI.WebControls.Label

    Private Sub btnLogon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogon.Click
        Dim connectionString As String = CType(Application("SQLConnectionString"), String)
        Dim sqlcon As New SqlConnection(connectionString)
        Dim sqlc As New SqlCommand("dbo.[UserLogon]", sqlcon)
        sqlc.CommandType = CommandType.StoredProcedure
        sqlc.Parameters.Add(New SqlParameter("@user", SqlDbType.VarChar, 20)).Value = tbUserName.Text
        sqlc.Parameters.Add(New SqlParameter("@password", SqlDbType.Int, 4)).Value = tbPassword.Text.GetHashCode
        sqlc.Parameters.Add(New SqlParameter("@SessionID", SqlDbType.VarChar, 50)).Value = Session.SessionID
        sqlc.Parameters.Add(New SqlParameter("@IPAddress", SqlDbType.VarChar, 50)).Value = Request.UserHostAddress

        Dim reader As SqlDataReader
        Try
            sqlcon.Open()
            reader = sqlc.ExecuteReader()
            If Not reader.Read() Then
                lblMessage.Text = "The user name or password is not correct."
                Exit Sub
            End If
            Session("userguid") = CInt(reader("pk_User"))
            Session("userfirstname") = reader("FirstName").ToString
            Session("userlastname") = reader("LastName").ToString
            Session("groupid") = CInt(reader("fk_Group"))
            reader.Close()
        Finally
            sqlcon.Close()
        End Try

        Session("LoggedInUser") = New ZENMERELPermissions(CInt(Session("userguid")), connectionString)
        Session("skinname") = "DayTime"
        Session("THEMENAME") = "DefaultTheme"

        ' The browser's clock (en-US text) against the server's, as the module master computes it.
        Dim clientDate As Date
        If Date.TryParse(tbClientDateTime.Value, New System.Globalization.CultureInfo("en-US"), Globalization.DateTimeStyles.None, clientDate) Then
            Session("clientoffsetseconds") = clientDate.Subtract(Date.Now).TotalSeconds
        End If

        Response.Redirect("Main.aspx")
    End Sub

End Class
