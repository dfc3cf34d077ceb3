Imports System.Data.SqlClient

''' <summary>
''' The violation picker that attViolation's "..." opens on Warrant and EntitySingle (OpenDialog): the statutes, whose id
''' and text a click hands to the opener's callback (CloseDialog).
''' </summary>
Public Class AutoTypeTextBoxViolation
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim conn As New SqlConnection(CStr(Application("SQLConnectionString")))
        Dim cmd As New SqlCommand("dbo.[StatuteAllColumnsList]", conn)
        cmd.CommandType = CommandType.StoredProcedure
        Try
            conn.Open()
            rptViolation.DataSource = cmd.ExecuteReader()
            rptViolation.DataBind()
        Finally
            conn.Close()
        End Try
    End Sub
End Class
