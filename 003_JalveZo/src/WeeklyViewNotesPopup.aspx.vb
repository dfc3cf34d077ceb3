Imports System.Data
Imports System.Data.SqlClient

Public Class WeeklyViewNotesPopup
    Inherits JalveZo.BasePage

    ''' <summary>
    ''' The body is empty and does not call MyBase, so whatever the base page does in its PreInit
    ''' handler is skipped for this popup.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreInit
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The connection is built on every request, postbacks included, because both GetNotes and
        ' btnOk_Click use it.
        SqlConnection1 = New SqlClient.SqlConnection(Application("SQLConnectionString"))
        If Not Page.IsPostBack Then
            ' The id is read only on the first load and kept in ViewState, so the save postback
            ' updates the same row. A missing id becomes 0, and a non-numeric id makes
            ' Integer.Parse throw.
            ViewState.Add("id", Integer.Parse(CStr(IIf(Request.Params("id") Is Nothing, 0, Request.Params("id")))))
            Call GetNotes()
        End If
    End Sub

    Private Sub GetNotes()
        Dim cmd As New SqlCommand
        Dim dr As SqlClient.SqlDataReader

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Sch_Schedule_GetSchedNotesById"
            .Connection = SqlConnection1
            .Parameters.Add(New SqlClient.SqlParameter("@ID", SqlDbType.Int))
            .Parameters("@ID").Value = ViewState("id")

        End With

        Try
            SqlConnection1.Open()
            dr = cmd.ExecuteReader


            ' Only the first row is used. When no row comes back, the text box is cleared and IsOT
            ' is never set in ViewState.
            If dr.Read Then
                ' A database null shows as an empty box rather than failing the conversion to
                ' text.
                txtAddNotes.Text = IIf(dr.Item("ot_notes") Is System.DBNull.Value, "", dr.Item("ot_notes"))
                ' The flag is kept so that btnOk_Click can send it back unchanged with the edited
                ' notes.
                ViewState("IsOT") = DirectCast(dr.Item("is_any_ot"), Boolean)
            Else
                txtAddNotes.Text = ""
            End If
        Finally
            ' dr stays Nothing if Open or ExecuteReader threw, so it is checked before closing.
            If Not dr Is Nothing Then
                If Not dr.IsClosed Then
                    dr.Close()
                End If
            End If
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try

    End Sub

    Protected Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Sch_Schedule_UpdateNotes"
            .Connection = SqlConnection1
            .Parameters.Add(New SqlClient.SqlParameter("@ID", SqlDbType.Int))
            .Parameters.Add(New SqlClient.SqlParameter("@IsOT", SqlDbType.Bit))
            .Parameters.Add(New SqlClient.SqlParameter("@Notes", SqlDbType.VarChar, 8000))
            .Parameters("@ID").Value = ViewState("id")
            .Parameters("@IsOT").Value = ViewState("IsOT")
        ' Text that is only whitespace, such as "   ", is saved as "". Other text is saved
        ' untrimmed.
        If txtAddNotes.Text.Trim.Length > 0 Then
            cmd.Parameters("@Notes").Value = txtAddNotes.Text
        Else
            cmd.Parameters("@Notes").Value = ""
        End If

        End With
        Try
            SqlConnection1.Open()
            cmd.ExecuteNonQuery()
            ' The close script is registered only after ExecuteNonQuery returns, so a failed save
            ' leaves the popup open.
            Page.ClientScript.RegisterClientScriptBlock(GetType(System.String), "", "<script language=javascript>window.close();</script>")
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try

    End Sub

End Class
