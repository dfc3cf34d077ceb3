' Confirms a daily event was added by showing a titled window inside the offline master page. On
' the first request it looks up the group name by the "groupid" query value through a stored
' procedure and appends it to the window title. On every request it saves the "eventid" and
' "groupid" query values into view state.
Imports System.Data.SqlClient

Public Class DailyEventSingleAddedOffline
    Inherits System.Web.UI.Page
    Private WithEvents MPM As MasterPageModuleOffline
    Protected intGroupID As Int32

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MPM = CType(Master, MasterPageModuleOffline)
        MPM.HideHeader = True
        MPM.PageUrl = "/Modules/EventShift/DailyEventSingleAdded.aspx"
        SqlConnection1 = New SqlConnection(Application.Item("SQLConnectionString"))
        ' The base title is set on every request, but only the first request appends the group
        ' suffix.
        CType(Master, MasterPageModuleOffline).WindowTitle = "Successfully Added Daily Event"
        CType(Master, MasterPageModuleOffline).WindowImageUrl = "~/Skins/" & Session.Item("skinname") & "/Form/Images/Daily_Event_Log.jpg"
        If Not IsPostBack Then
            If Not Request("groupid") Is Nothing Then
                intGroupID = Convert.ToInt32(Request("groupid"))
            End If
            GetGroupName(CInt(Request("groupid")))
        End If

        ViewState.Add("eventid", Request("eventid"))
        ViewState.Add("groupid", Request("groupid"))
    End Sub

    Private Sub GetGroupName(ByVal groupId As Integer)
        Dim cmd As New SqlCommand
        With cmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Groupnameget"
            .Parameters.AddWithValue("@fk_Group", groupId)
        End With
        Dim strGroup As String
        Try
            SqlConnection1.Open()
            ' ExecuteScalar returns the first column of the first row, which is assigned to the
            ' string.
            strGroup = cmd.ExecuteScalar
            SqlConnection1.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
        ' For a group named "Night Shift", the title becomes "Successfully Added Daily Event For
        ' Night Shift.".
        CType(Master, MasterPageModuleOffline).WindowTitle = CType(Master, MasterPageModuleOffline).WindowTitle & " For " & strGroup & "."
    End Sub

End Class
