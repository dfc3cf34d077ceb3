' Lets an administrator pick a module, list that module's menu items from the database, rename
' items and toggle their visibility, then save every row back. Changes build up across postbacks
' in the DataList's rendered items, not in a stored table: RecreateDataSource reads the current
' controls back into a DataTable, and ItemDataBound writes that table out again. ItemCommand moves
' rows in and out of edit mode, btnReset reloads from the database, and btnUpdate writes each row
' through a stored procedure. The database is touched only in GetMenuItemList and UpdateChanges,
' and each opens and closes the shared connection.
Option Explicit On
Imports System.Web.UI.WebControls

Public Class MenuItemsConfig
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    Protected WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Protected WithEvents Title As System.Web.UI.WebControls.Label
    Protected WithEvents ddlModule As JalteNor.ZENMERELDropDown
    Protected WithEvents btnReset As System.Web.UI.WebControls.Button
    Protected WithEvents btnUpdate As System.Web.UI.WebControls.Button
    Protected WithEvents dlMenuItems As System.Web.UI.WebControls.DataList
    Protected WithEvents PagePanel As System.Web.UI.WebControls.Panel

    Private designerPlaceholderDeclaration As System.Object

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' The connection is built on every request from the application-level connection string,
        ' but it stays closed until a method that needs it opens it.
        SqlConnection1 = New SqlClient.SqlConnection(Application.Item("SQLConnectionString"))
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Focus is set on every request, postbacks included.
        ddlModule.SetFocus()

        ' On postback the module list is not bound again; the drop-down keeps its earlier items
        ' and selection.
        If Not IsPostBack Then

            LoadModuleList()

        End If

    End Sub
    ''' <summary>
    ''' CType(-1, String) gives "-1", so TableName receives "SQL:EXEC GetModuleList -1". Binding
    ''' does not load any menu items, because those load only when the selection changes.
    ''' </summary>
    Private Sub LoadModuleList()

        ddlModule.TableName = "SQL:EXEC GetModuleList " + CType(-1, String)
        ddlModule.DataBind()
        ddlModule.SelectedValue = -1

    End Sub
    ''' <summary>
    ''' Copies the stored procedure's rows into a table whose column names match what ItemDataBound
    ''' reads: pk_MenuItemConfig becomes pk_index and MenuItemDisplay becomes customlabel. fk_module
    ''' is filled but is never read by the binding code.
    ''' </summary>
    Private Function GetMenuItemList() As DataTable

        Dim dt As New DataTable
        Dim dr As DataRow

        dt.Columns.Add(New DataColumn("pk_index", GetType(Integer)))
        dt.Columns.Add(New DataColumn("IsVisible", GetType(Boolean)))
        dt.Columns.Add(New DataColumn("customlabel", GetType(String)))
        dt.Columns.Add(New DataColumn("fk_module", GetType(String)))

        Dim mlCmd As SqlClient.SqlCommand
        Dim dataReader As SqlClient.SqlDataReader
        mlCmd = New SqlClient.SqlCommand
        mlCmd.Connection = SqlConnection1
        mlCmd.CommandType = CommandType.StoredProcedure

        mlCmd.Parameters.Add("@ModuleId", SqlDbType.Int, 4)
        ' The module whose items are listed is whatever the drop-down holds at call time,
        ' including during a reset.
        mlCmd.Parameters.Item("@ModuleId").Value = ddlModule.SelectedValue

        mlCmd.CommandText = "GetMenuItems"

        SqlConnection1.Open()
        Try
            ' With CloseConnection, closing the reader also closes the connection. The connection
            ' is also closed directly in case the reader was never opened.
            dataReader = mlCmd.ExecuteReader(CommandBehavior.CloseConnection)

            While dataReader.Read

                dr = dt.NewRow
                dr(0) = dataReader.Item("pk_MenuItemConfig")
                dr(1) = dataReader.Item("IsVisible")
                dr(2) = dataReader.Item("MenuItemDisplay")
                dr(3) = dataReader.Item("fk_FieldDefModule")
                dt.Rows.Add(dr)

            End While
        Finally
            If Not dataReader Is Nothing Then dataReader.Close()
            SqlConnection1.Close()
        End Try

        ' AcceptChanges marks every added row as unchanged, so the table goes to the DataList with
        ' no pending row states.
        dt.AcceptChanges()
        Return dt
    End Function

    Private Sub ddlModule_SelectedIndexChanged(ByVal o As Object, ByVal e As Object) Handles ddlModule.SelectedIndexChanged

        ' A selection whose text is a single space hides the panel, and nothing is queried.
        If Not ddlModule.DropDown.Text = " " Then
            PagePanel.Visible = True

            Dim dt As DataTable = GetMenuItemList()

            ' With no rows, the save and reset buttons are hidden so that there is nothing to
            ' submit.
            If dt.Rows.Count > 0 Then

                dlMenuItems.DataSource = dt
                dlMenuItems.DataBind()

                btnUpdate.Visible = True
                btnReset.Visible = True

            Else
                dlMenuItems.DataSource = New DataTable ' an empty source: Mono's DataList keeps no item count across postbacks after binding Nothing
                dlMenuItems.DataBind()

                btnUpdate.Visible = False
                btnReset.Visible = False

            End If
            ' The chosen module is kept in view state under "selectedreport".
            Me.ViewState.Add("selectedreport", ddlModule.SelectedValue)

        Else
            PagePanel.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Each command first rebuilds the source from the rendered items, since the DataList holds no
    ''' data table across postbacks. "edit" passes True, so a row already in edit mode keeps its
    ''' typed name when another row opens. "canceledit" passes False and drops the typed text.
    ''' "update" passes True and closes edit mode. For example, row 2 in edit mode with "Cases"
    ''' typed ends up showing "Cases" after update. Nothing reaches the database until btnUpdate is
    ''' clicked.
    ''' </summary>
    Private Sub dlMenuItems_ItemCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles dlMenuItems.ItemCommand

        Select Case e.CommandName
            Case "edit"

                ' EditItemIndex is set before the rebuild, but Items still holds the old rendered
                ' rows, so the rebuild reads the previous edit row.
                dlMenuItems.EditItemIndex = e.Item.ItemIndex
                dlMenuItems.DataSource = RecreateDataSource(True)
                dlMenuItems.DataBind()

            Case "canceledit"

                dlMenuItems.EditItemIndex = -1

                dlMenuItems.DataSource = RecreateDataSource(False)
                dlMenuItems.DataBind()

            Case "update"
                dlMenuItems.EditItemIndex = -1

                dlMenuItems.DataSource = RecreateDataSource(True)
                dlMenuItems.DataBind()

        End Select

    End Sub
    ''' <summary>
    ''' Gives the same three columns ItemDataBound reads, taken from the item controls. The edit row
    ''' gets its key from the update button's argument and its visibility from the cancel button's
    ''' argument, which ItemDataBound stored as "True" or "False" and CBool parses back.
    ''' </summary>
    Private Function RecreateDataSource(ByVal updatelabel As Boolean) As DataTable

        Dim dt As New DataTable
        Dim dr As DataRow

        dt.Columns.Add(New DataColumn("pk_index", GetType(Integer)))
        dt.Columns.Add(New DataColumn("IsVisible", GetType(Boolean)))
        dt.Columns.Add(New DataColumn("customlabel", GetType(String)))

        For i As Integer = 0 To dlMenuItems.Items.Count - 1

            dr = dt.NewRow

            If dlMenuItems.Items(i).ItemType = ListItemType.EditItem Then

                dr(0) = CType(dlMenuItems.Items(i).FindControl("btnUpdateName"), Button).CommandArgument
                dr(1) = CBool(CType(dlMenuItems.Items(i).FindControl("btnCancelEdit"), Button).CommandArgument)
                ' When updatelabel is set, an empty text box keeps the current label. For example,
                ' clearing the box and pressing update leaves the old name in place.
                If updatelabel = True Then

                    If CType(dlMenuItems.Items(i).FindControl("tbCustomName"), JalteNor.ZENMERELTextBox).Text = String.Empty Then

                        dr(2) = CType(dlMenuItems.Items(i).Controls(1), Label).Text

                    Else

                        dr(2) = CType(dlMenuItems.Items(i).FindControl("tbCustomName"), JalteNor.ZENMERELTextBox).Text

                    End If
                Else
                    dr(2) = CType(dlMenuItems.Items(i).Controls(1), Label).Text
                End If

            Else

                dr(0) = CType(dlMenuItems.Items(i).FindControl("btnEdit"), Button).CommandArgument
                ' Normal rows take visibility from the checkbox as the user left it, so unsaved
                ' ticks survive each rebuild.
                dr(1) = CType(dlMenuItems.Items(i).FindControl("cbIsVisible"), JalteNor.ZENMERELCheckbox).Checked
                dr(2) = CType(dlMenuItems.Items(i).FindControl("lblMenuItem"), Label).Text

            End If
            dt.Rows.Add(dr)

        Next

        dt.AcceptChanges()

        Return dt

    End Function
    Private Sub dlMenuItems_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dlMenuItems.ItemDataBound
        Dim drv As DataRowView = DirectCast(e.Item.DataItem, DataRowView)
        Dim lbl As Label
        Dim btnedit As Button

        ' Header, footer and separator items have no row, so only data rows and the edit row are
        ' filled.
        If e.Item.ItemType = ListItemType.AlternatingItem OrElse e.Item.ItemType = ListItemType.Item Then

            Dim cb As JalteNor.ZENMERELCheckbox = CType(e.Item.FindControl("cbIsVisible"), JalteNor.ZENMERELCheckbox)
            cb.Checked = CBool(drv.Item("IsVisible"))

            lbl = CType(e.Item.FindControl("lblMenuItem"), Label)
            lbl.Text = DirectCast(drv.Item("customlabel"), String).Trim

            btnedit = CType(e.Item.FindControl("btnEdit"), Button)
            btnedit.CommandArgument = CType(drv.Item("pk_index"), String)
            btnedit.CommandName = "edit"

        ElseIf e.Item.ItemType = ListItemType.EditItem Then

            lbl = CType(e.Item.FindControl("lblName"), Label)
            lbl.Text = DirectCast(drv.Item("customlabel"), String).Trim

            btnedit = CType(e.Item.FindControl("btnCancelEdit"), Button)
            ' The edit row has its visibility stored in the cancel button's argument as text. That
            ' value is how visibility survives a rebind while the row is being edited.
            btnedit.CommandArgument = CType(drv.Item("IsVisible"), String)
            btnedit.CommandName = "canceledit"

            btnedit = CType(e.Item.FindControl("btnUpdateName"), Button)
            btnedit.CommandArgument = CType(drv.Item("pk_index"), String)
            btnedit.CommandName = "update"
            btnedit.Text = "Update"

        End If

    End Sub
    ''' <summary>
    ''' Reloads from the database for the current module and leaves edit mode, which discards every
    ''' change not yet saved.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        dlMenuItems.EditItemIndex = -1
        dlMenuItems.DataSource = GetMenuItemList()
        dlMenuItems.DataBind()

    End Sub
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        UpdateChanges()

    End Sub
    ''' <summary>
    ''' Calls the stored procedure once per row over a single open connection. The user value from
    ''' session "userguid" is set once and reused for every row. The positional parameters map as 0
    ''' Id, 2 IsVisible and 3 CustomLabel, matching the row columns 0, 1 and 2.
    ''' </summary>
    Private Sub UpdateChanges()

        Dim Items As DataTable
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[MenuItemUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1

        cmd.Parameters.Add(New SqlClient.SqlParameter("@Id", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@IsVisible", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@CustomLabel", SqlDbType.VarChar, 500))

        Dim i As Integer
        With cmd.Parameters
            .Item(1).Value = Session.Item("userguid")
        End With

        ' False is passed, so a row still in edit mode saves its displayed label rather than its
        ' uncommitted text-box value.
        Items = RecreateDataSource(False)
        SqlConnection1.Open()
        Try

            For i = 0 To Items.Rows.Count - 1

                cmd.Parameters(0).Value = Items.Rows(i).Item(0)
                cmd.Parameters(2).Value = Items.Rows(i).Item(1)
                cmd.Parameters(3).Value = Items.Rows(i).Item(2)

                cmd.ExecuteNonQuery()

            Next

        Finally
            SqlConnection1.Close()
        End Try
    End Sub
    Private Sub DataTablesCompare()

    End Sub


End Class
