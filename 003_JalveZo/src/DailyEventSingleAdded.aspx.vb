Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

''' <summary>
''' Confirmation page shown after a daily event is saved: it appends the group's name to the window
''' title, its Yes button reopens the single-event entry page for the same group, and No closes the
''' window.
''' </summary>
Public Class DailyEventSingleAdded
    Inherits BasePage

    Protected WithEvents btnYes As System.Web.UI.WebControls.Button
    Protected WithEvents btnNo As System.Web.UI.WebControls.Button
    Protected WithEvents SqlConnection1 As SqlConnection
    Private WithEvents MPM As MasterPageModule

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '***has master page***

        MPM = Master

        MPM.PageUrl = "/Modules/EventShift/DailyEventSingleAdded.aspx"

        ' A fresh connection is built on each request from the application-wide connection string;
        ' GetGroupName opens and closes it around its one query.
        SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))

        btnYes.Focus()

        'Set the Window title and Image
        CType(Master, MasterPageModule).WindowTitle = "Successfully Added Daily Event"
        CType(Master, MasterPageModule).WindowImageUrl = "~/Skins/" & Session("skinname") & "/Form/Images/Daily_Event_Log.jpg"

        If Not IsPostBack Then
            GetGroupName(Request("groupid"))
        End If

        ' This runs on every load, not only the first, so btnYes_Click can read groupid back from
        ' ViewState on the postback.
        Me.ViewState.Add("eventid", Request("eventid"))
        Me.ViewState.Add("groupid", Request("groupid"))

    End Sub

    Private Sub GetGroupName(ByVal groupId As Integer)
        Dim groupName As String
        Dim commentCMD As New SqlCommand
        With commentCMD
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Groupnameget"
            .Parameters.AddWithValue("@fk_Group", groupId)
        End With
        Try
            SqlConnection1.Open()
            ' ExecuteScalar returns the first column of the first row, which is converted to
            ' String on assignment.
            groupName = commentCMD.ExecuteScalar
            SqlConnection1.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try
        ' Page_Load sets the base title before it calls this, so the name is appended, e.g.
        ' "Successfully Added Daily Event For Night Shift."
        CType(Master, MasterPageModule).WindowTitle += " For " + groupName + "."
    End Sub

    Private Sub btnYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Response.Redirect("DailyEventSingle.aspx?groupid=" & Me.ViewState("groupid") & "&sm=sm_de_newevent")
    End Sub

    Private Sub btnNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNo.Click
        ZENMERELGlobals.CloseStandardWindow(Me)
    End Sub

End Class
