Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
''' <summary>
''' Page for listing, adding and editing the entries of one lookup table. The table name arrives
''' once in the TableName request parameter and is kept in ViewState("table") across postbacks.
''' Every database call and rebind reads that value. The colour-code controls are shown only when it
''' equals ACCESSLEVEL, in any letter case.
''' </summary>
Public Class AddEditLookup
    Inherits BasePage

    ''' <summary>
    ''' Overrides the base PreInit with an empty body, so the BasePage implementation does not run
    ''' for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs on the first request only. Postbacks get the table name from ViewState and rebind
        ' only through the command and click handlers.
        If Not Page.IsPostBack Then
            tbNewItemName.TextBox1.Focus()
            ' The script receives the rendered client ID of the inner text box so the picker can
            ' write into it, and "return false" stops the button from posting back.
            btnColorPicker.Attributes.Add("onclick", "showColorPicker(this,'" + tbColorCode.TextBox1.ClientID + "');return false;")
            If Request.Params("TableName") IsNot Nothing Then
                ' Kept in ViewState so later postbacks for edit, update and insert still know the
                ' table without the query string.
                ViewState.Add("table", Request.Params("TableName").ToString)
                BindDataList()
            End If
        End If

        ' Runs on every request and depends on ViewState("table") having been stored on the first
        ' request.
        CType(Master, MasterPageBlank).WindowTitle = "Add Edit " + ViewState("table").ToString
    End Sub

    Protected Sub Items_OnEdit(ByVal source As Object, ByVal e As DataListCommandEventArgs) Handles DataList1.EditCommand

        ' Setting EditItemIndex before rebinding makes the DataList render that row with its edit
        ' template, so the controls searched for below exist only after this rebind.
        DataList1.EditItemIndex = CInt(e.Item.ItemIndex)
        BindDataList()

        Dim ddl As JalteNor.ZENMERELTextBox
        Dim btn As ImageButton
        ' Looked up in the freshly bound item at the same index, because the item carried by e
        ' belongs to the rendering from before the rebind.
        ddl = CType(CType(DataList1.Items.Item(e.Item.ItemIndex), DataListItem).FindControl("tbColorCode"), JalteNor.ZENMERELTextBox)

        btn = CType(CType(DataList1.Items.Item(e.Item.ItemIndex), DataListItem).FindControl("btnColorPicker"), ImageButton)
        If Not btn Is Nothing Then
            ' Wires the edit row's picker the same way as the new-item picker, but targets that
            ' row's own colour text box.
            btn.Attributes.Add("onclick", "showColorPicker(this,'" + ddl.TextBox1.ClientID + "');return false;")
        End If

        Dim ddlname As JalteNor.ZENMERELTextBox
        ddlname = CType(CType(DataList1.Items.Item(e.Item.ItemIndex), DataListItem).FindControl("tbName"), JalteNor.ZENMERELTextBox)
        If Not ddlname Is Nothing Then
            ddlname.TextBox1.Focus()
        End If
    End Sub


    Protected Sub Items_OnUpdate(ByVal source As Object, ByVal e As DataListCommandEventArgs) Handles DataList1.UpdateCommand
        Dim itemName As JalteNor.ZENMERELTextBox = CType(e.Item.FindControl("tbName"), JalteNor.ZENMERELTextBox)
        Dim itemAbbreviation As JalteNor.ZENMERELTextBox = CType(e.Item.FindControl("tbAbbreviation"), JalteNor.ZENMERELTextBox)
        Dim itemColorCode As JalteNor.ZENMERELTextBox = CType(e.Item.FindControl("tbColorCode"), JalteNor.ZENMERELTextBox)
        Dim itemIsInActive As CheckBox = CType(e.Item.FindControl("cbIsInActive"), CheckBox)
        ' An empty name returns at once, leaving the row in edit mode with nothing saved.
        If itemName.Text = String.Empty Then Exit Sub

        Dim updateCommand As New SqlCommand

        'SqlConnection1
        SqlConnection1 = New SqlClient.SqlConnection()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")
        updateCommand.CommandText = "dbo.[DictionaryUpdate]"
        updateCommand.CommandType = CommandType.StoredProcedure
        updateCommand.Connection = SqlConnection1
        ' The parameters are filled by position below, so the order of these Add calls must match
        ' indexes 0 to 5; only @ColorCode is set by name.
        updateCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        updateCommand.Parameters.Add(New SqlParameter("@tableName", SqlDbType.VarChar, 50))
        updateCommand.Parameters.Add(New SqlParameter("@fk_Item", SqlDbType.Int, 4))
        updateCommand.Parameters.Add(New SqlParameter("@Item", SqlDbType.VarChar, 50))
        updateCommand.Parameters.Add(New SqlParameter("@abbreviation", SqlDbType.VarChar, 10))
        updateCommand.Parameters.Add(New SqlParameter("@IsInActive", SqlDbType.Bit, 1))
        updateCommand.Parameters.Add(New SqlParameter("@ColorCode", SqlDbType.VarChar, 50))

        With updateCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = ViewState("table")
            ' CommandArgument must hold the item's integer key; Int32.Parse throws on anything
            ' else.
            .Item(2).Value = Int32.Parse(e.CommandArgument.ToString)
            .Item(3).Value = itemName.Text
            .Item(4).Value = itemAbbreviation.Text
            .Item(5).Value = itemIsInActive.Checked
            ' ColorCode gets a value only for the ACCESSLEVEL table; for other tables the
            ' parameter is left without one.
            If ViewState("table").ToString.ToUpper = "ACCESSLEVEL" Then
                .Item("@ColorCode").Value = itemColorCode.Text.Trim()
            End If
        End With
        SqlConnection1.Open()
        ' Finally closes the connection even when the procedure raises an error, and the exception
        ' still propagates to the caller.
        Try
            updateCommand.ExecuteNonQuery()
        Finally
            SqlConnection1.Close()
        End Try

        ' Leaving edit mode before rebinding shows the saved values in the read-only template.
        DataList1.EditItemIndex = -1
        BindDataList()

    End Sub

    Protected Sub Items_OnCancel(ByVal source As Object, ByVal e As DataListCommandEventArgs) Handles DataList1.CancelCommand
        ' Cancelling discards the edits simply by rebinding from the database with no row in edit
        ' mode.
        DataList1.EditItemIndex = -1
        BindDataList()
    End Sub

    Private Sub btnSubmitNewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmitNewItem.Click
        If tbNewItemName.Text = String.Empty Then Exit Sub

        'SqlConnection1
        SqlConnection1 = New SqlClient.SqlConnection()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        Dim insertCommand As New SqlCommand
        insertCommand.CommandText = "dbo.[DictionaryInsert]"
        insertCommand.CommandType = CommandType.StoredProcedure
        insertCommand.Connection = SqlConnection1
        ' As in the update, values are assigned by position, so this Add order fixes which index
        ' each value goes to.
        insertCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        insertCommand.Parameters.Add(New SqlParameter("@tableName", SqlDbType.VarChar, 50))
        insertCommand.Parameters.Add(New SqlParameter("@Item", SqlDbType.VarChar, 50))
        insertCommand.Parameters.Add(New SqlParameter("@abbreviation", SqlDbType.VarChar, 10))
        insertCommand.Parameters.Add(New SqlParameter("@ColorCode", SqlDbType.VarChar, 50))

        With insertCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = ViewState("table")
            .Item(2).Value = tbNewItemName.Text
            .Item(3).Value = tbNewItemAbbreviation.Text
            .Item(3).Value = tbNewItemAbbreviation.Text
            ' The colour is sent only for ACCESSLEVEL, taken from the page-level colour box.
            If ViewState("table").ToString.ToUpper = "ACCESSLEVEL" Then
                .Item(4).Value = tbColorCode.Text.Trim()
            End If
        End With
        SqlConnection1.Open()
        Try
            insertCommand.ExecuteNonQuery()
        Finally
            SqlConnection1.Close()
        End Try

        ' The rebind comes first so the new item appears in the list; the inputs are then cleared
        ' and refocused for the next entry.
        BindDataList()
        tbNewItemAbbreviation.Text = String.Empty
        tbNewItemName.Text = String.Empty
        tbColorCode.Text = String.Empty
        tbNewItemName.TextBox1.Focus()
    End Sub

    Private Sub DataList1_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles DataList1.ItemDataBound

        ' Runs for every item type, including the header and edit items, so each lookup is
        ' null-checked in case a template lacks that control. For other tables the controls keep
        ' the visibility set in the template.
        If ViewState("table").ToString.ToUpper = "ACCESSLEVEL" Then

            Dim c As Control = e.Item.FindControl("lblColorCode")
            Dim c1 As Control = e.Item.FindControl("tbColorCode")
            Dim c2 As Control = e.Item.FindControl("btnColorPicker")
            If Not c Is Nothing Then
                c.Visible = True
            End If
            If Not c1 Is Nothing Then
                c1.Visible = True
            End If
            If Not c2 Is Nothing Then
                c2.Visible = True
            End If

        End If

        ' Only plain and alternating data rows are filled in here; the edit item is left as bound.
        If e.Item.ItemType = ListItemType.AlternatingItem OrElse e.Item.ItemType = ListItemType.Item Then
            Dim r As DataRowView = DirectCast(e.Item.DataItem, DataRowView)
            Dim IsActive As Label = DirectCast(e.Item.FindControl("lbl"), Label)

            Dim lblColorCode As Label = DirectCast(e.Item.FindControl("lblColorCode"), Label)

            ' Column 3 of the row returned by DictionaryItemsList is read by position as a Boolean
            ' and shown as Yes or No in the label "lbl".
            If r(3) = True Then
                IsActive.Text = "Yes"
            Else
                IsActive.Text = "No"
            End If

            If ViewState("table").ToString.ToUpper = "ACCESSLEVEL" Then
                If r("ColorCode") IsNot DBNull.Value Then
                    Dim Tab As String = ""
                    ' HtmlEncode keeps the stored value from breaking the built markup. For
                    ' example, "#00AA00" yields a 20x5 px cell with that background, followed by
                    ' the text "#00AA00".
                    Dim colorCode As String = Server.HtmlEncode(r("ColorCode").ToString)
                    Tab = "<table><tr><td style='background-color:" + colorCode + ";width:20px;height:5px;'></td><td class='setFontColor'>&nbsp;" + colorCode + "</td></tr></table>"
                    lblColorCode.Text = Tab
                Else
                    lblColorCode.Text = ""
                End If
            End If


        End If


    End Sub

    ''' <summary>
    ''' Reloads every item of the current table through DictionaryItemsList and binds it. Every
    ''' change handler calls this, so the list always shows the database state after an edit.
    ''' </summary>
    Private Sub BindDataList()
        Dim myCommand As New SqlCommand

        'SqlConnection1
        SqlConnection1 = New SqlClient.SqlConnection()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")
        myCommand.CommandText = "dbo.[DictionaryItemsList]"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = SqlConnection1
        myCommand.Parameters.Add(New SqlParameter("@tableName", SqlDbType.VarChar, 50))
        myCommand.Parameters(0).Value = Convert.ToString(ViewState("table"))

        Dim dt As New DataTable("DataTable")
        Dim da As New SqlDataAdapter(myCommand)
        ' SqlDataAdapter.Fill opens and closes a closed connection by itself, so the data is
        ' already loaded before the explicit Open below.
        da.Fill(dt)

        SqlConnection1.Open()
        DataList1.DataSource = dt
        DataList1.DataBind()
        SqlConnection1.Close()

        ' Called after every bind so the page-level colour controls follow the current table.
        ShowHideControls()

    End Sub

    Private Sub ShowHideControls()
        ' The page-level new-item colour controls are shown for ACCESSLEVEL and hidden for every
        ' other table; ToUpper makes the comparison ignore letter case.
        If ViewState("table").ToString.ToUpper = "ACCESSLEVEL" Then
            tbColorCode.Visible = True
            lblColorCode.Visible = True
            btnColorPicker.Visible = True
        Else
            tbColorCode.Visible = False
            lblColorCode.Visible = False
            btnColorPicker.Visible = False
        End If
    End Sub

End Class
