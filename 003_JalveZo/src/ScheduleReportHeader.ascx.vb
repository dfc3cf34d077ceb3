Partial Public Class ScheduleReportHeader
    Inherits System.Web.UI.UserControl

    Private _GroupId As Integer = -1
    Private _IsLegendDisplay As Boolean = False

    Public Property GroupId() As Integer
        Get
            Return _GroupId
        End Get
        Set(ByVal Value As Integer)
            _GroupId = Value
        End Set
    End Property

    Public Property IsLegendDisplay() As Boolean
        Get
            Return _IsLegendDisplay
        End Get
        Set(ByVal Value As Boolean)
            _IsLegendDisplay = Value
        End Set
    End Property

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the first request does the lookup; on postbacks the labels depend on their view
        ' state to keep the user and group names.
        If Not Page.IsPostBack Then
            ViewState.Add("groupid", Integer.Parse(IIf(Request.Params("groupid") Is Nothing, 0, Request.Params("groupid"))))
            ' The & operator turns a missing session value into an empty string, so an absent
            ' first name yields a leading space.
            lblUserName.Text = Session("UserFirstName") & " " & Session("UserlastName")
            GetGroupName(ViewState("groupid"))
        End If
    End Sub
    Private Sub GetGroupName(ByVal groupId As Integer)
        SqlConnection1 = New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim oCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With oCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Groupnameget"
            .Parameters.AddWithValue("@fk_Group", groupId)
        End With
        Dim grpname As String
        Try
            SqlConnection1.Open()
            ' ExecuteScalar returns the first column of the first row, or Nothing when no row
            ' comes back, which leaves the group label empty.
            grpname = oCmd.ExecuteScalar()
            SqlConnection1.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
        lblGroupName.Text = grpname
    End Sub
End Class
