' Lets a user list, add and edit quick-note entries for one table named in the query string, each
' entry having a name and an inactive flag. The table name is stored in ViewState on the first
' request and reused by every stored-procedure call on later postbacks. Edit and cancel, and each
' insert or update that actually runs, end by calling BindDataList, which reloads the whole list
' so the DataList shows current rows and the chosen edit row.
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Partial Public Class AddEditQuickNotes
    Inherits BasePage

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim aStyle As HtmlLink = CType(FindControl("Style1"), HtmlLink)
        ' Rebuilt on every request, postbacks included, from the application path, the page theme
        ' and the skin name held in Session.
        aStyle.Href = Request.ApplicationPath + "/App_Themes/" + ThemeName + "/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/AppStyle.css"

        If Not IsPostBack Then
            If Not Request.Params("TableName") Is Nothing Then

                ' The query string is read only on the first request, so later postbacks get the
                ' table name from here; without a TableName parameter the list is never bound.
                ViewState.Add("table", Request.Params("TableName").ToString())
                BindDataList()

            End If
        End If
    End Sub

    Protected Sub Items_OnEdit(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles DataList1.EditCommand
        ' Rebinding is needed so the DataList renders the clicked row with its edit template.
        DataList1.EditItemIndex = e.Item.ItemIndex
        BindDataList()
    End Sub

    Protected Sub Items_OnUpdate(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles DataList1.UpdateCommand
        Dim tbName As JalteNor.ZENMERELTextBox = CType(e.Item.FindControl("tbName"), JalteNor.ZENMERELTextBox)
        Dim tbAbbreviation As JalteNor.ZENMERELTextBox = CType(e.Item.FindControl("tbAbbreviation"), JalteNor.ZENMERELTextBox)
        Dim IsInActive As CheckBox = CType(e.Item.FindControl("cbIsInActive"), CheckBox)

        ' An empty name abandons the update without a database call, and the row stays in edit
        ' mode because no rebind happens.
        If tbName.Text = String.Empty Then
            Exit Sub
        End If

        Dim cmd As New SqlCommand
        SqlConnection1 = New SqlConnection
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        cmd.CommandText = "dbo.[QuickNotesUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@tableName", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@fk_Item", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Item", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@IsInActive", SqlDbType.Bit, 1))
        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = ViewState("table")
            ' The row's command argument holds the item key; a value that does not parse as an
            ' integer throws here.
            .Item(2).Value = Integer.Parse(e.CommandArgument.ToString)
            .Item(3).Value = tbName.Text
            .Item(4).Value = IsInActive.Checked
        End With


        SqlConnection1.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            SqlConnection1.Close()
        End Try

        ' Setting -1 before rebinding returns the updated row to its normal template.
        DataList1.EditItemIndex = -1
        BindDataList()
    End Sub
    Protected Sub Items_OnCancel(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles DataList1.CancelCommand
        DataList1.EditItemIndex = -1
        BindDataList()
    End Sub

    Private Sub btnSubmitNewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmitNewItem.Click

        If tbNewItemName.Text = String.Empty Then
            Exit Sub
        End If

        SqlConnection1 = New SqlConnection
        SqlConnection1.ConnectionString = Application("SQLConnectionString")
        Dim cmd As New SqlCommand


        cmd.CommandText = "dbo.[QuickNotesInsert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@tableName", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Item", SqlDbType.VarChar, 100))

        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = ViewState("table")
            .Item(2).Value = tbNewItemName.Text
        End With

        SqlConnection1.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            SqlConnection1.Close()
        End Try

        BindDataList()
        ' Cleared after the rebind so the textbox is empty for the next entry.
        tbNewItemName.Text = String.Empty

    End Sub
    Private Sub DataList1_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles DataList1.ItemDataBound

        ' Only plain and alternating rows are formatted; header, footer and edit items keep their
        ' own templates.
        If e.Item.ItemType = ListItemType.AlternatingItem _
        Or e.Item.ItemType = ListItemType.Item Then
            Dim drv As DataRowView = CType(e.Item.DataItem, DataRowView)
            Dim l As Label = CType(e.Item.FindControl("lbl"), Label)

            ' The third column of the list result is taken as the inactive flag and shown as Yes
            ' or No.
            If drv(2) = True Then
                l.Text = "Yes"
            Else
                l.Text = "No"
            End If

        End If

    End Sub
    Private Sub BindDataList()

        Dim cmd As New SqlCommand
        SqlConnection1 = New SqlConnection
        SqlConnection1.ConnectionString = Application("SQLConnectionString")
        cmd.CommandText = "dbo.[QuickNotesList]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1
        cmd.Parameters.Add(New SqlParameter("@tableName", SqlDbType.VarChar, 50))

        cmd.Parameters(0).Value = Convert.ToString(ViewState("table"))

        Dim dt As New DataTable("DataTable")
        Dim da As New SqlDataAdapter(cmd)
        ' Fill opens and closes the connection itself when it is closed, so the rows are already
        ' loaded before the Open below.
        da.Fill(dt)

        SqlConnection1.Open()

        DataList1.DataSource = dt
        DataList1.DataBind()

        SqlConnection1.Close()

    End Sub


End Class
