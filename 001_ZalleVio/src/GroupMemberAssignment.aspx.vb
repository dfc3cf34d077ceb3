Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Adds members or subgroups to the group named by the groupid query value, or removes them, one at
''' a time or all together.
''' </summary>
Public Class GroupMemberAssignment
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()

        'create the connection and set its connectionstring
        SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        ' One connection serves every command on the page. Each method opens it and then closes
        ' it, either directly or by closing its reader, so only one command can use it at a time.
        SqlConnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Page.IsPostBack Then
            ' The group id is read from the query string only on the first request and is kept in
            ' view state afterwards. A missing or non-numeric groupid fails here.
            ViewState.Add("group", Integer.Parse((Request.Params("groupid")).ToString))
            GetGroupName()
            GetAssignedUsers()
            GetUsers()
        End If
        ' This runs on every request, including postbacks, so the GroupMenu1 control always
        ' receives the group id. The page cannot work without that control.
        Dim ctrl As Control = FindControl("GroupMenu1")
        Dim menu As GroupMenu = CType(ctrl, GroupMenu)
        menu.GroupID = CInt(ViewState.Item("group"))
    End Sub
    Private Sub GetGroupName()
        'create the command object and set its properties
        Dim myCommand As New SqlCommand()
        myCommand.CommandText = "dbo.[GroupNameGet]"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = SqlConnection1

        'add the parameters to the Parameters collection of the command object
        myCommand.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        myCommand.Parameters(0).Value = ViewState("group")
        Me.SqlConnection1.Open()
        Me.WelcomeLabel.Text = Server.HtmlEncode(myCommand.ExecuteScalar)
        Me.SqlConnection1.Close()
    End Sub
    Private Sub GetAssignedUsers()
        Dim myreader As SqlDataReader
        'create the command object and set its properties
        Dim myCommand As New SqlCommand()
        myCommand.CommandText = "dbo.[GroupMemberList]"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = SqlConnection1

        'add the parameters to the Parameters collection of the command object
        myCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        myCommand.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        myCommand.Parameters(0).Value = Session("userguid")
        myCommand.Parameters(1).Value = ViewState("group")
        Me.SqlConnection1.Open()
        myreader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ' HasRows reads no rows, so the binding below still sees every record.
        If myreader.HasRows Then
            Me.lblMembersInThisGroup.Text = "Members currently assigned to this group:"
            Me.btnRemoveAll.Visible = True
        Else
            'report that the dataset is empty
            Me.lblMembersInThisGroup.Text = "No members are currently assigned to this group."
            Me.btnRemoveAll.Visible = False
        End If
        MembersInThisGroupRepeater.DataSource = myreader
        MembersInThisGroupRepeater.DataBind()
        'close the reader
        myreader.Close()
    End Sub
    Private Sub GetUsers()
        Dim myreader As SqlDataReader
        'create the command object and set its properties
        Dim myCommand As New SqlCommand()
        myCommand.CommandText = "dbo.[MemberNotInGroupList]"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = SqlConnection1

        'add the parameters to the Parameters collection of the command object
        myCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        myCommand.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        myCommand.Parameters(0).Value = Session("userguid")
        myCommand.Parameters(1).Value = ViewState("group")
        Me.SqlConnection1.Open()
        myreader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        AvailableMembersRepeater.DataSource = myreader
        If myreader.HasRows Then
            Me.lblAvailableMembers.Text = "Members available for assignment to this group:"
            Me.btnAddAll.Visible = True
        Else
            'report that the dataset is empty
            Me.lblAvailableMembers.Text = "No members available for assignment."
            Me.btnAddAll.Visible = False
        End If
        AvailableMembersRepeater.DataSource = myreader
        AvailableMembersRepeater.DataBind()
        'close the reader
        myreader.Close()
    End Sub

    Protected Sub MembersInThisGroupRepeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs)
        If e.CommandName = "Remove" Then
            ' Passing Nothing for the array makes RemoveMember remove just this one member.
            RemoveMember(Integer.Parse(e.CommandArgument.ToString), Nothing)
        End If
    End Sub
    ''' <summary>
    ''' The index is used only when ArrayOfItems is Nothing. It is the group-member key from column
    ''' 0 of the member list, so no group id is sent.
    ''' </summary>
    Private Sub RemoveMember(ByVal index As Integer, Optional ByVal ArrayOfItems() As Integer = Nothing)
        'create the command object and set its properties
        Dim myCommand As New SqlCommand()
        myCommand.CommandText = "dbo.[GroupMemberDelete]"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = SqlConnection1

        'add the parameters to the Parameters collection of the command object
        myCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        myCommand.Parameters.Add(New SqlParameter("@fk_Groupmember", SqlDbType.Int, 4))
        myCommand.Parameters(0).Value = Session("userguid")

        'if the array of items was passed to this function then
        'loop through and remove each group member.  If not, then
        'assign the individual value, and remove the specific group member
        Try
        If Not ArrayOfItems Is Nothing Then
            ' The batch reuses one open connection and changes only the member parameter between
            ' calls. There is no transaction, so rows deleted before a failure stay deleted.
            Me.SqlConnection1.Open()
            For i As Integer = 0 To ArrayOfItems.Length - 1
                myCommand.Parameters(1).Value = DirectCast(ArrayOfItems.GetValue(i), Integer)
                myCommand.ExecuteNonQuery()
            Next
        Else
            myCommand.Parameters(1).Value = index
            Me.SqlConnection1.Open()
            myCommand.ExecuteNonQuery()
        End If
        Finally
            Me.SqlConnection1.Close()
        End Try
        ' Each removed member moves to the available list, so both lists are queried again.
        GetAssignedUsers()
        GetUsers()
    End Sub

    Protected Sub AvailableMembersRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)
        ' Info links are hidden. Any other command name is the member type from column 2, where
        ' "1" marks a group.
        If e.CommandName <> "Info" Then
            Dim IsGroup As Boolean = False
            If e.CommandName = "1" Then IsGroup = True
            AddMembers(Integer.Parse(e.CommandArgument.ToString), IsGroup, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Pairs a member id with its group flag so the add-all batch can insert mixed members and
    ''' subgroups.
    ''' </summary>
    Private Structure repeaterresult
        Dim index As Integer
        Dim group As Boolean
    End Structure
    ''' <summary>
    ''' When ArrayOfItems is given, index and IsGroup are ignored, which is why callers pass -1 and
    ''' False.
    ''' </summary>
    Private Sub AddMembers(ByVal index As Integer, ByVal IsGroup As Boolean, Optional ByVal ArrayOfItems() As repeaterresult = Nothing)
        'create the command object and set its properties
        Dim myCommand As New SqlCommand()
        myCommand.CommandText = "dbo.[GroupMemberInsert]"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = SqlConnection1

        'add the parameters to the Parameters collection of the command object
        myCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        myCommand.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        myCommand.Parameters.Add(New SqlParameter("@fk_Member", SqlDbType.Int, 4))
        myCommand.Parameters.Add(New SqlParameter("@IsGroup", SqlDbType.Bit, 1))
        Dim cnt As Integer
        With myCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = ViewState("group")
        End With

        'if the array of items was passed to this function then
        'loop through and add each group member.  If not, then
        'assign the individual value, and add the specific group member
        Try
        If Not ArrayOfItems Is Nothing Then
            Me.SqlConnection1.Open()
            For cnt = 0 To ArrayOfItems.Length - 1
                myCommand.Parameters(2).Value = ArrayOfItems(cnt).index
                myCommand.Parameters(3).Value = ArrayOfItems(cnt).group
                myCommand.ExecuteNonQuery()
            Next
        Else
            myCommand.Parameters(2).Value = index
            myCommand.Parameters(3).Value = IsGroup
            Me.SqlConnection1.Open()
            myCommand.ExecuteNonQuery()
        End If
        Finally
            Me.SqlConnection1.Close()
        End Try
        GetAssignedUsers()
        GetUsers()
    End Sub

    Private Sub btnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAll.Click
        Dim index As Integer = 0
        Dim represult As repeaterresult
        Dim Group As Boolean = False
        ' An upper bound of Count - 1 gives exactly Count slots. With 0 items the array is empty
        ' and nothing is inserted.
        Dim ArrayOfRepeaterInfo(AvailableMembersRepeater.Items.Count - 1) As repeaterresult
        'the index value will be the PK of the user table
        For Each Item As RepeaterItem In AvailableMembersRepeater.Items
            ' Group is reset on every pass because it only ever becomes True. represult is a value
            ' type, so SetValue stores a copy and reusing it is fine.
            Group = False
            ' CommandName and CommandArgument are the values set in ItemDataBound, restored from
            ' view state because the repeater is not rebound on postback.
            Dim link As LinkButton = CType(Item.Controls(1), LinkButton)
            If link.CommandName = "1" Then Group = True
            represult.index = CInt(link.CommandArgument)
            represult.group = Group
            ArrayOfRepeaterInfo.SetValue(represult, index)
            index += 1
        Next
        AddMembers(-1, False, ArrayOfRepeaterInfo)
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        Dim index As Integer = 0
        Dim ArrayOfRepeaterInfo(MembersInThisGroupRepeater.Items.Count - 1) As Integer
        For Each Item As RepeaterItem In MembersInThisGroupRepeater.Items
            Dim link As LinkButton = CType(Item.Controls(1), LinkButton)
            ArrayOfRepeaterInfo.SetValue(Integer.Parse(link.CommandArgument), index)
            index += 1
        Next
        RemoveMember(-1, ArrayOfRepeaterInfo)
    End Sub

    Private Sub AvailableMembersRepeater_ItemDataBound(ByVal sender As Object, ByVal e As RepeaterItemEventArgs) Handles AvailableMembersRepeater.ItemDataBound
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            Dim d As DbDataRecord = CType(e.Item.DataItem, DbDataRecord)
            Dim link As LinkButton = CType(e.Item.Controls(1), LinkButton)
            ' Column 2 holds the member type. It is stored as the CommandName so that both single
            ' add and add-all can tell groups from users.
            link.CommandName = d.Item(2)
            If d.Item(2) = 1 Then link.Style.Add("font-weight", "bolder")
            link.CommandArgument = d.Item(0)
            link.Text = "Add " & d.Item(1)
            link = CType(e.Item.Controls(3), LinkButton)
            link.CommandName = "Info"
            link.CommandArgument = d.Item(0)
            link.Text = "View Info"
            ' The Info link is built but hidden, so its command is never raised.
            link.Visible = False
        End If
    End Sub

    Private Sub MembersInThisGroupRepeater_ItemDataBound(ByVal sender As Object, ByVal e As RepeaterItemEventArgs) Handles MembersInThisGroupRepeater.ItemDataBound
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            Dim d As DbDataRecord = CType(e.Item.DataItem, DbDataRecord)
            Dim link As LinkButton = CType(e.Item.Controls(1), LinkButton)
            link.CommandName = "Remove"
            If d.Item(2) = True Then link.Style.Add("font-weight", "bolder")
            ' Column 0 is the key that GroupMemberDelete takes as @fk_Groupmember.
            link.CommandArgument = d.Item(0)
            link.Text = "Remove " & d.Item(1)
            link = CType(e.Item.Controls(3), LinkButton)
            link.CommandName = "Info"
            link.CommandArgument = d.Item(0)
            link.Text = "View Info"
            link.Visible = False
        End If
    End Sub
End Class
