' Confirmation page shown after an outside crime is added. Each load sets the master page's URL,
' title and theme-based image; the first load also looks up the group's name through a stored
' procedure and appends it to the title. The group id from the query string is kept in ViewState
' so the Yes button can send the user back to the outside crime form for the same group, while No
' goes to the dashboard.
Imports Telerik.WebControls
Partial Public Class OutsideCrimeAdded
    Inherits BasePage

#Region "Properties"
    Private WithEvents MPM As MasterPageModule
#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MPM = CType(Master, MasterPageModule)
        MPM.PageUrl = "/Modules/Clery/OutsideCrimeAdded.aspx"

        SqlConnection1 = New SqlClient.SqlConnection(CStr(Application("SQLConnectionString")))
        btnYes.Focus()
        ' Set page title.
        CType(Me.Master, MasterPageModule).WindowTitle = "Successfully Added Outside Crime"
        CType(Me.Master, MasterPageModule).WindowImageUrl = "~/App_Themes/" & ThemeName & "/Skins/" & Session.Item("skinname") & "/Form/Images/clery.jpg"
        ' The group lookup runs only on first load.
        If Not Page.IsPostBack Then
            GetGroupName(CInt(Request("groupid")))

        End If
        ViewState.Add("groupid", Request("groupid"))


    End Sub
    Private Sub GetGroupName(ByVal groupId As Integer)
        Dim groupLabel As String

        Dim SqlCmd As New SqlClient.SqlCommand
        With SqlCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Groupnameget"
            .Parameters.AddWithValue("@fk_Group", groupId)
        End With
        ' The Finally closes the connection if Open or ExecuteScalar throws.
        Try
            SqlConnection1.Open()
            groupLabel = CStr(SqlCmd.ExecuteScalar)
            SqlConnection1.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try

        ' This relies on Page_Load having set the base title first, giving e.g. "Successfully
        ' Added Outside Crime For Main Campus."
        CType(Me.Master, MasterPageModule).WindowTitle += " For " & groupLabel & "."
    End Sub
    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click

        ' This reads the group id saved on load.
        Response.Redirect("OutsideCrime.aspx?groupid=" & ViewState.Item("groupid") & "&sm=sm_de_newevent")

    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click

        Response.Redirect("../../Dashboard.aspx")
    End Sub
End Class
