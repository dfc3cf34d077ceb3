' Lets a user attach property locations to a group and remove them, with each stored-procedure
' call using its own new SqlConnection. The selected group drives the whole page: it supplies the
' parameter for the current-locations list, for the list of locations still available, and for
' each insert. The add and remove handlers write first and then rebind the DataList through
' getGroupLocations. PreRender then sets both dropdowns' query text from the session user and the
' selected group, and binds the list once more. Session("userguid") supplies the acting user to
' every write and to the group list.
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Public Class GroupPropertyLocationConfig
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' The group dropdown's postback flag is set during Init, before Load and the change and click
    ''' events handled below run.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ddGroupType.CausesPostBack = True
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            hideshowpanels()
        End If
        ddGroupType.SetFocus()
    End Sub

    ''' <summary>
    ''' Makes each panel passed in visible and skips any argument left as Nothing. It never hides a
    ''' panel.
    ''' </summary>
    Private Sub hideshowpanels(Optional ByVal pnl As Panel = Nothing, Optional ByVal pnl1 As Panel = Nothing)
        If pnl IsNot Nothing Then pnl.Visible = True
        If pnl1 IsNot Nothing Then pnl1.Visible = True
    End Sub

    ''' <summary>
    ''' Fills the DataList with the selected group's locations. A group value of -1 is parsed and
    ''' sent like any other id, and a non-numeric value makes Integer.Parse throw before the
    ''' connection opens.
    ''' </summary>
    Private Sub getGroupLocations()

        Dim connForDdl As New SqlConnection(Application("SQLConnectionString"))

        Dim comm As SqlCommand = New SqlCommand
        comm.CommandText = "dbo.[PropertyLocationByGroupList]"
        comm.CommandType = CommandType.StoredProcedure
        comm.Connection = connForDdl

        comm.Parameters.Add(New SqlParameter("@fk_Group", System.Data.SqlDbType.Int, 4))
        comm.Parameters(0).Value = Integer.Parse(ddGroupType.SelectedValue)

        Dim dr As SqlDataReader
        Try
        connForDdl.Open()
        ' CloseConnection closes the connection when dr.Close runs, so it is released after
        ' binding.
        dr = comm.ExecuteReader(CommandBehavior.CloseConnection)
        If dr.HasRows Then

            ' Binding a live reader makes each item's DataItem a DbDataRecord, which
            ' rptrLocations_ItemDataBound relies on.
            rptrLocations.DataSource = dr
            rptrLocations.DataBind()
            lblCurrentLocationsForGroup.Text = String.Empty

        Else

            lblCurrentLocationsForGroup.Text = "No locations on record"
            rptrLocations.DataSource = New DataTable ' an empty source: Mono's DataList keeps no item count across postbacks after binding Nothing
            rptrLocations.DataBind()

        End If

        dr.Close()
        Finally
            ' The explicit close also releases the connection when Open, the query or the binding
            ' throws before dr.Close is reached.
            connForDdl.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Removes the clicked location from the group. The row key comes from the CommandArgument that
    ''' ItemDataBound set on the item's button.
    ''' </summary>
    Private Sub rptrLocations_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles rptrLocations.ItemCommand

        Dim connForDelete As New SqlConnection(Application("SQLConnectionString"))

        Dim comm As SqlCommand = New SqlCommand
        comm.CommandText = "dbo.[GroupPropertyLocationDelete]"
        comm.CommandType = CommandType.StoredProcedure
        comm.Connection = connForDelete

        comm.Parameters.Add(New SqlParameter("@fk_user", System.Data.SqlDbType.Int, 4))
        comm.Parameters.Add(New SqlParameter("@fk_GroupPropertyLocation", System.Data.SqlDbType.Int, 4))

        With comm.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = Integer.Parse(e.CommandArgument)
        End With

        Try
            connForDelete.Open()
            comm.ExecuteNonQuery()
        Finally
            connForDelete.Close()
        End Try

        ' Rebinds right away so the list no longer shows the deleted row. PreRender, which runs
        ' later in the same request, binds it again.
        getGroupLocations()

    End Sub

    ''' <summary>
    ''' Fills only data rows; header, footer and separator items are skipped. Controls(1) and
    ''' Controls(3) are fixed positions in the item template, so moving controls in the template
    ''' breaks these casts. Column 1 of the record is the text shown, and column 3 is the key used
    ''' for deletion.
    ''' </summary>
    Private Sub rptrLocations_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles rptrLocations.ItemDataBound

        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            Dim dr As DbDataRecord = CType(e.Item.DataItem, DbDataRecord)

            Dim lbl As Label = CType(e.Item.Controls(1), Label)
            lbl.Text = dr.Item(1)
            Dim btn As Button = CType(e.Item.Controls(3), Button)
            btn.Text = "Remove"
            btn.CommandArgument = dr.Item(3)

        End If
    End Sub

    Private Sub btnAddGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddGo.Click
        ' Inserts only when both dropdowns hold a real choice, with -1 marking no selection. For
        ' example, group 5 with location -1 inserts nothing.
        If Not (ddGroupType.SelectedValue = -1) AndAlso Not ddPropertyLocations.SelectedValue = -1 Then
            Dim connForInsert As New SqlConnection(Application("SQLConnectionString"))

            Dim comm As SqlCommand = New SqlCommand
            comm.CommandText = "dbo.[GroupPropertyLocationInsert]"
            comm.CommandType = CommandType.StoredProcedure
            comm.Connection = connForInsert

            comm.Parameters.Add(New SqlParameter("@fk_user", System.Data.SqlDbType.Int, 4))
            comm.Parameters.Add(New SqlParameter("@fk_Group", System.Data.SqlDbType.Int, 4))
            comm.Parameters.Add(New SqlParameter("@fk_Propertylocation", System.Data.SqlDbType.Int, 4))

            With comm.Parameters
                .Item(0).Value = Session("userguid")
                .Item(1).Value = ddGroupType.SelectedValue
                .Item(2).Value = ddPropertyLocations.SelectedValue
            End With

            Try
                connForInsert.Open()
                comm.ExecuteNonQuery()
            Finally
                connForInsert.Close()
            End Try
            ' Clears the chosen location after the insert, because that location no longer belongs
            ' in the "not in group" list.
            ddPropertyLocations.ClearValue()
            getGroupLocations()

        End If

    End Sub


    ''' <summary>
    ''' Runs after all postback events, so the query text and the list reflect any add, remove or
    ''' group change made in this request. Parsing the group value first ensures only an integer is
    ''' concatenated into the location query; for example, "12" yields "exec
    ''' PropertyLocationNotInGroupList 12".
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        If ddGroupType.SelectedValue = -1 Then
            hideshowpanels()
        End If

        ddGroupType.TableName = "SQL:Exec GroupsWithPropertyList " & Session("userguid").ToString
        ddPropertyLocations.TableName = "SQL:exec PropertyLocationNotInGroupList " & Integer.Parse(ddGroupType.SelectedValue).ToString(System.Globalization.CultureInfo.InvariantCulture)

        getGroupLocations()

    End Sub

    ''' <summary>
    ''' The available locations depend on the group, so a location picked under the previous group
    ''' is cleared.
    ''' </summary>
    Private Sub ddGroupType_SelectedIndexChanged(ByVal o As Object, ByVal e As Object) Handles ddGroupType.SelectedIndexChanged
        ddPropertyLocations.ClearValue()
    End Sub
End Class
