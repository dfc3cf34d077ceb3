Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Web.UI.WebControls
''' <summary>
''' Lists the groups returned for the session user. Active groups link to the group editor, and
''' inactive ones show an Activate button instead.
''' </summary>
Public Class GroupChoose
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
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding runs only on the first request. On postbacks the list is rebuilt from view
        ' state, and activation rebinds it itself.
        If Not Page.IsPostBack Then
            listgroups()
        End If
    End Sub
    Private Sub listgroups()
        Dim myConnection As New System.Data.SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        'create the command object and set its properties
        Dim myCommand As SqlCommand
        Dim myreader As SqlDataReader
        myCommand = New SqlCommand
        myCommand.Connection = myConnection
        myCommand.CommandText = "dbo.[GroupAllList]"

        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        myCommand.Parameters(0).Value = Session("userguid")
        Try
            myConnection.Open()
            ' CloseConnection makes closing the reader close the connection as well; the connection
            ' Close call below covers the case where no reader was opened.
            myreader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)

            'bind to datalist
            dl_List.DataSource = myreader
            dl_List.DataBind()
        Finally
            'close the reader
            If Not myreader Is Nothing Then myreader.Close()
            myConnection.Close()
        End Try
    End Sub
    Private Sub dl_List_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dl_List.ItemDataBound
        ' Header, footer and separator items have no data record, so only data rows are handled.
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            Dim d As DbDataRecord = CType(e.Item.DataItem, DbDataRecord)
            Dim inactivegroup As Boolean
            ' A null in column 4 counts as active; only a true value marks the group inactive.
            If Not d.Item(4) Is DBNull.Value Then
                If d.Item(4) = True Then inactivegroup = True
            End If
            ' Controls 1, 3 and 5 are found by position in the item template, so reordering that
            ' markup breaks these casts.
            Dim link As System.Web.UI.HtmlControls.HtmlAnchor = CType(e.Item.Controls(1), System.Web.UI.HtmlControls.HtmlAnchor)
            If inactivegroup = False Then
                link.HRef = "editgroupwizard.aspx?groupid=" & d.Item(0).ToString
                link.InnerText = CType(d.Item(1), String)
            Else
                ' An inactive group's link gets no HRef, so it cannot open the editor until
                ' reactivated.
                link.Style.Add("font-style", "italic")
                link.Style.Add("color", "red")
                link.InnerText = d.Item(1) & " (click Activate to reactivate)"
            End If
            If Not d.Item(3) Is DBNull.Value Then
                CType(e.Item.Controls(3), System.Web.UI.HtmlControls.HtmlGenericControl).InnerText = CType(d.Item(3), String)
            End If
            If inactivegroup = False Then
                CType(e.Item.Controls(5), Button).Visible = False
            Else
                CType(e.Item.Controls(5), Button).Visible = True
                ' The group id from column 0 travels as a string and is parsed back to an integer
                ' in ItemCommand.
                CType(e.Item.Controls(5), Button).CommandArgument = d.Item(0)
            End If
        End If
    End Sub

    Private Sub dl_List_ItemCommand(ByVal source As Object, _
ByVal e As DataListCommandEventArgs) Handles dl_List.ItemCommand
        If e.CommandName = "Activate" Then
            Dim myConnection As New System.Data.SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
            'create the command object and set its properties
            Dim myCommand As SqlCommand
            myCommand = New SqlCommand
            myCommand.Connection = myConnection
            myCommand.CommandText = "dbo.[GroupActivate]"

            myCommand.CommandType = CommandType.StoredProcedure

            'add the parameters to the Parameters collection of the command object
            myCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            myCommand.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
            myCommand.Parameters(0).Value = Session("userguid")
            myCommand.Parameters(1).Value = Integer.Parse(CType(e.CommandArgument, String))
            Try
                myConnection.Open()
                myCommand.ExecuteNonQuery()
            Finally
                myConnection.Close()
            End Try
            ' The list is rebound so the reactivated group appears as an active link.
            listgroups()
        End If
    End Sub
    Private Sub dl_List_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dl_List.SelectedIndexChanged

    End Sub
End Class
