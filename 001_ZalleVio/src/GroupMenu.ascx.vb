' Builds an HTML navigation menu for one group and puts it in a label just before the control
' renders. Two stored procedures supply the changing entries: GroupMemberList gives one link per
' member and RoleList one link per role. Fixed links surround them for the group main page, member
' assignment, modules and a window-closing Return. Both commands share one connection whose string
' is set during Init, so Init must run before PreRender opens it.
Imports System.Data.SqlClient

Public Class GroupMenu
    Inherits System.Web.UI.UserControl

    Protected WithEvents cn_Inner As System.Data.SqlClient.SqlConnection
    Protected WithEvents cmd_MemberList As System.Data.SqlClient.SqlCommand
    Protected WithEvents cmd_RoleList As System.Data.SqlClient.SqlCommand
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmd_RoleList = New System.Data.SqlClient.SqlCommand
        Me.cmd_MemberList = New System.Data.SqlClient.SqlCommand
        Me.cn_Inner = New System.Data.SqlClient.SqlConnection
        '
        'cmd_RoleList
        '
        Me.cmd_RoleList.CommandText = "RoleList"
        Me.cmd_RoleList.CommandType = System.Data.CommandType.StoredProcedure
        Me.cmd_RoleList.Connection = Me.cn_Inner
        Me.cmd_RoleList.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        '
        'cmd_MemberList
        '
        Me.cmd_MemberList.CommandText = "GroupMemberList"
        Me.cmd_MemberList.CommandType = System.Data.CommandType.StoredProcedure
        Me.cmd_MemberList.Connection = Me.cn_Inner
        Me.cmd_MemberList.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        Me.cmd_MemberList.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Group", System.Data.SqlDbType.Int, 4))

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' The designer-built connection has no connection string until this reads it from
        ' application state under SQLConnectionString.
        cn_Inner.ConnectionString = CType(Application.Item("SQLConnectionString"), String)

    End Sub
    Private _groupid As Integer
    ''' <summary>
    ''' Reads the ViewState copy first so the id survives postbacks, falling back to the field; the
    ''' setter writes both.
    ''' </summary>
    Property GroupID() As Integer
        Get
            If Not Me.ViewState.Item("groupid") Is Nothing Then
                Return CType(Me.ViewState.Item("groupid"), Integer)
            Else
                Return _groupid
            End If
        End Get
        Set(ByVal Value As Integer)
            _groupid = Value
            Me.ViewState.Add("groupid", Value)
        End Set
    End Property

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The menu is rebuilt on every PreRender, so the label's markup need not be kept in
        ' ViewState.
        Label1.EnableViewState = False

    End Sub

    Private windownumber As Integer

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Dim v_MemberdDataReader As SqlDataReader
        Dim v_rolesDatareader As SqlDataReader
        Dim v_UserName As String
        Dim GMenu As String

        ' Most links embed the _groupid field, which is filled only when the GroupID setter runs
        ' in the current request, so GroupID should be set on each request for these links to
        ' carry the id.
        GMenu = "<a style='width:100%;height:100%;' Class='Menu' href='Group.aspx?groupid=" & _groupid & "'>Group Main</a>"

        ' Both commands are given the fixed user value 101 rather than a value taken from the
        ' page.
        cmd_MemberList.Parameters("@fk_User").Value = 101
        cmd_MemberList.Parameters("@fk_Group").Value = _groupid

        GMenu &= "<a style='width:100%;height:100%;' Class='Menu' href='GroupMemberassignment.aspx?groupid=" & _groupid & "'>Add/Remove User</a>"
        cn_Inner.Open()
        ' CloseConnection makes closing the reader also close cn_Inner, which is why the
        ' connection is opened again before the role query.
        v_MemberdDataReader = cmd_MemberList.ExecuteReader(CommandBehavior.CloseConnection)
        While v_MemberdDataReader.Read
            v_UserName = v_MemberdDataReader.Item(1).ToString
            ' Rows whose third column is true get a bold name; column 0 supplies the groupmember
            ' id and column 1 the link text.
            If v_MemberdDataReader.Item(2) = True Then
                GMenu &= "<a style='width:100%;height:100%;' Class='Menu' href='GroupUser.aspx?groupid=" & _groupid & "&groupmember=" & v_MemberdDataReader.Item(0) & "'><b>" & v_UserName & "</b></a>"

            Else
                GMenu &= "<a style='width:100%;height:100%;' Class='Menu' href='GroupUser.aspx?groupid=" & _groupid & "&groupmember=" & v_MemberdDataReader.Item(0) & "'>" & v_UserName & "</a>"
            End If
        End While
        v_MemberdDataReader.Close()
        'Add SubMenu startup page for Modules.

        GMenu &= "<a style='width:100%;height:100%;' Class='Menu' href='GroupRoles.aspx?groupid=" & GroupID & "'>Group Modules</a>"

        'Get ROLES for GROUP
        cmd_RoleList.Parameters("@fk_User").Value = 101
        cn_Inner.Open()
        v_rolesDatareader = cmd_RoleList.ExecuteReader(CommandBehavior.CloseConnection)
        While v_rolesDatareader.Read
            v_UserName = v_rolesDatareader.Item(1).ToString
            ' Column 0 becomes the roleid in the link and column 1 its text.
            GMenu &= "<a style='width:100%;height:100%;' Class='Menu' href='GroupModules.aspx?groupid=" & _groupid & "&roleid=" & v_rolesDatareader.Item(0) & "'>" & v_UserName & "</a>"
        End While
        v_rolesDatareader.Close()
        GMenu &= "<a style='width:100%;height:100%;' Class='Menu' href='javascript: window.close()'>Return</a>"
        Label1.Text = GMenu

        ' Defines the form-submitting ZENMERELDropDownPostBack function only on postbacks, and
        ' only once per page even if several of these controls are present.
        If Me.Page.IsPostBack = True AndAlso Me.Page.IsClientScriptBlockRegistered("CESIpostback") = False Then
            Me.Page.RegisterClientScriptBlock("CESIpostback", "<script language=""javascript""> function ZENMERELDropDownPostBack(ParentID){var theform=document.Form1; theform.submit();}</script>")
        End If

        ' The Controlscript.js include is registered once per page under the JalteNor key, whether
        ' or not this is a postback.
        If Page.IsClientScriptBlockRegistered("JalteNor") = False Then
            Page.RegisterClientScriptBlock("JalteNor", "<script language=javascript src=Controlscript.js ></script>")
        End If

    End Sub
End Class
