Imports System.Data.SqlClient

''' <summary>
''' Changes the signed-in user's password: the old one and the new one twice. The password is stored as
''' its hash code, as 001's User page stores it and the logon checks it.
''' </summary>
Public Class PasswordChange
    Inherits BasePage

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("userguid") Is Nothing Then Response.Redirect("~/logon.aspx")
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If tbNewPassword.Text <> tbConfirmPassword.Text Then
            lblMessage.Text = "The new password and its repetition do not match."
            Exit Sub
        End If

        Dim conn As New SqlConnection(CStr(Application("SQLConnectionString")))
        Dim cmd As New SqlCommand("UserPasswordChange", conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@fk_User", SqlDbType.Int).Value = Session("userguid")
        cmd.Parameters.Add("@OldPassword", SqlDbType.Int).Value = tbOldPassword.Text.GetHashCode
        cmd.Parameters.Add("@NewPassword", SqlDbType.Int).Value = tbNewPassword.Text.GetHashCode
        Try
            conn.Open()
            If CInt(cmd.ExecuteScalar()) > 0 Then
                lblMessage.Text = "Your password is changed."
            Else
                lblMessage.Text = "The old password is not correct."
            End If
        Finally
            conn.Close()
        End Try
    End Sub

End Class
