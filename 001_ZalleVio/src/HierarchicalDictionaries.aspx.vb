' An ASP.NET page for maintaining the items of a hierarchical dictionary table that the user picks
' from the ddTableSelect dropdown. The chosen table name is kept in ViewState, and every stored
' procedure call sends it along with the value in Session("userguid"). The DataList commands and
' the buttons change DataList1's edit and selected row indexes. They then run the insert, update
' or delete procedure on the shared SqlConnection1 and call BindDataList to reload the list. Each
' database method opens that connection itself and closes it in its Finally block, so the
' connection is closed again before the next method opens it.
Imports System.Data.SqlClient

Public Class HierarchicalDictionaries
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()

        ' The connection string comes from application state under "SQLConnectionString" and is
        ' set on every request, before any event handler uses the connection.
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlConnection1.ConnectionString = CStr(Application("SQLConnectionString"))
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ddTableSelect.SetFocus()


        If Not IsPostBack Then


        End If

    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ' ViewState("table") is set only by the two table-selection handlers, so a root item
        ' cannot be added until a dictionary has been chosen.
        If ViewState("table") Is Nothing Then
            btnAddRoot.Visible = False
        Else
            btnAddRoot.Visible = True
        End If

        ' This runs in PreRender on every request, after the postback event handlers have already
        ' read the dropdown's selection.
        ddTableSelect.tableName = "SQL:Exec HierachicalTableNameList 1"

    End Sub

    ''' <summary>
    ''' Does the same steps as ddTableSelect_SelectedIndexChanged.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Makes sure the dropdown's child controls exist before selectedText is read.
        Me.EnsureChildControls()

        ' StateBag.Add replaces any earlier value under the same key, so switching tables
        ' overwrites the stored name.
        ViewState.Add("table", ddTableSelect.selectedText)
        ' The tree item window (AddEditNode) works on this table.
        Session("treesetup_tablename") = ddTableSelect.selectedText
        ' Clears the edit row so that an index from the previous table's list is not applied to
        ' the new list.
        DataList1.EditItemIndex = -1
        lblCurrentTable.Text = "You are working on the " & ddTableSelect.selectedText & " dictionary"
        BindDataList()


    End Sub

    ''' <summary>
    ''' Loads the item rows for the current user and the table in ViewState("table") through
    ''' HierachicalTableItemList, then binds them to DataList1. The edit and selected indexes must
    ''' be set before this is called.
    ''' </summary>
    Private Sub BindDataList()

        Try
            '--- create and initialize a SqlCommand object -------------
            '--- that encapsulates the stored procedure ----------------
            Dim objCmd As New SqlCommand
            objCmd.CommandText = "dbo.[HierachicalTableItemList]"
            objCmd.CommandType = CommandType.StoredProcedure
            objCmd.Connection = SqlConnection1
            objCmd.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
            objCmd.Parameters.Add(New SqlParameter("@tablename", SqlDbType.VarChar, 50))

            objCmd.Parameters(0).Value = Session("userguid")
            objCmd.Parameters(1).Value = CType(ViewState("table"), String)

            '--- open the connection and execute the SPROC -----------
            SqlConnection1.Open()
            Dim dr As SqlDataReader

            ' With CloseConnection, closing the reader also closes the connection; the Finally
            ' check covers a failure before dr.Close is reached.
            dr = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
            DataList1.DataSource = dr
            DataList1.DataBind()
            dr.Close()

        Catch ex As SqlException
            ' A bare Throw passes the SqlException on with its original stack trace.
            Throw
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Adds a child under the row that is being edited. The parent id is read from that row's
    ''' LitItemIDEdit literal. DataList1.EditItemIndex must point at a real row, otherwise Items(-1)
    ''' throws.
    ''' </summary>
    Private Sub InsertItem()
        Dim objCmd As New SqlCommand
        objCmd.CommandText = "dbo.[HierarchicalTableItemInsert]"
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Connection = SqlConnection1
        objCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        objCmd.Parameters.Add(New SqlParameter("@TableName", SqlDbType.VarChar, 50))
        objCmd.Parameters.Add(New SqlParameter("@fk_ParentItem", SqlDbType.Int, 4))
        objCmd.Parameters.Add(New SqlParameter("@Item", SqlDbType.VarChar, 200))
        objCmd.Parameters.Add(New SqlParameter("@Abbreviation", SqlDbType.VarChar, 10))

        Dim TempItem As DataListItem = DataList1.Items(DataList1.EditItemIndex)

        Dim temp As Literal = CType(TempItem.FindControl("LitItemIDEdit"), Literal)
        Dim NameChild As TextBox = CType(TempItem.FindControl("tbChildName"), TextBox)
        Dim AbbreviationChild As TextBox = CType(TempItem.FindControl("tbChildAbbreviation"), TextBox)
        ' A blank or spaces-only name inserts nothing; the list is only reloaded.
        If NameChild.Text.Trim = String.Empty Then
            BindDataList()
            Exit Sub
        End If
        With objCmd.Parameters

            objCmd.Parameters(0).Value = Session("userguid")
            objCmd.Parameters(1).Value = CType(ViewState("table"), String)
            ' Integer.Parse throws a FormatException if the literal does not hold a whole number.
            objCmd.Parameters(2).Value = Integer.Parse(temp.Text)
            objCmd.Parameters(3).Value = NameChild.Text
            ' If the abbreviation is blank, the @Abbreviation parameter is left without a value.
            If AbbreviationChild.Text.Trim <> String.Empty Then
                objCmd.Parameters(4).Value = AbbreviationChild.Text
            End If

        End With

        '--- open the connection and execute the SPROC -----------
        Try
            SqlConnection1.Open()
            objCmd.ExecuteNonQuery()
            SqlConnection1.Close()
        Catch
            Throw
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try

        BindDataList()
        selectinserteditem(Integer.Parse(temp.Text))

    End Sub

    Private Sub selectinserteditem(ByVal itemid As Integer)

    End Sub

    ''' <summary>
    ''' Rebinds so that the newly selected row is drawn with its selected template.
    ''' </summary>
    Private Sub DataList1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataList1.SelectedIndexChanged

        BindDataList()

    End Sub


    Private Sub btnAddChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InsertItem()
    End Sub

    ''' <summary>
    ''' Puts the clicked row into edit mode and clears any selection, so at most one of the two
    ''' templates is in use.
    ''' </summary>
    Private Sub DataList1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles DataList1.EditCommand
        DataList1.EditItemIndex = e.Item.ItemIndex
        DataList1.SelectedIndex = -1
        BindDataList()
    End Sub

    Private Sub DataList1_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles DataList1.ItemCommand

        ' Command names are compared case-sensitively, and each name that is not matched falls
        ' through to the index swap below.
        If e.CommandName = "AddChild" Then
            InsertItem()
        ElseIf e.CommandName = "cancel" Then
        ElseIf e.CommandName = "delete" Then
            Dim itemno As Integer

            ' Delete and update act on the selected row, not on e.Item, so a row must be selected;
            ' SelectedIndex -1 would make Items(-1) throw.
            Dim TempItem As DataListItem = DataList1.Items(DataList1.SelectedIndex)

            Dim temp As Literal = CType(TempItem.FindControl("LitItemIDSelected"), Literal)
            itemno = Integer.Parse(temp.Text)

            deleteitem(itemno)
            ' Returns at once because deleteitem and updateitem rebind the list themselves.
            Exit Sub
        ElseIf e.CommandName = "update" Then

            Dim itemno As Integer

            Dim TempItem As DataListItem = DataList1.Items(DataList1.SelectedIndex)

            Dim temp As Literal = CType(TempItem.FindControl("LitItemIDSelected"), Literal)
            itemno = Integer.Parse(temp.Text)

            Dim tiname As TextBox = CType(TempItem.FindControl("tbNameChange"), TextBox)
            Dim tiAbbreviation As TextBox = CType(TempItem.FindControl("tbAbbreviationChange"), TextBox)

            updateitem(itemno, tiname.Text, tiAbbreviation.Text)
            Exit Sub
        End If
        ' Makes the edited row the selected row. For example, if row 3 is in edit mode and
        ' "cancel" is raised, SelectedIndex becomes 3 and EditItemIndex becomes -1 before the list
        ' is rebound.
        If e.CommandName <> "AddChild" Then
            DataList1.SelectedIndex = DataList1.EditItemIndex
            DataList1.EditItemIndex = -1
        End If
        BindDataList()

    End Sub

    ''' <summary>
    ''' Only an exactly empty name is rejected, and in that case the list is not rebound. A name
    ''' made only of spaces passes this check.
    ''' </summary>
    Private Sub updateitem(ByVal index As Integer, ByVal item As String, ByVal abbreviation As String)
        If item = String.Empty Then
            Exit Sub
        End If

        Dim objCmd As New SqlCommand
        objCmd.CommandText = "dbo.[HierarchicalTableItemUpdate]"
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Connection = SqlConnection1
        objCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        objCmd.Parameters.Add(New SqlParameter("@TableName", SqlDbType.VarChar, 50))
        objCmd.Parameters.Add(New SqlParameter("@pk_Item", SqlDbType.Int, 4))
        objCmd.Parameters.Add(New SqlParameter("@Item", SqlDbType.VarChar, 200))
        objCmd.Parameters.Add(New SqlParameter("@Abbreviation", SqlDbType.VarChar, 10))

        With objCmd.Parameters
            objCmd.Parameters(0).Value = Session("userguid")
            objCmd.Parameters(1).Value = CType(ViewState("table"), String)
            objCmd.Parameters(2).Value = index
            objCmd.Parameters(3).Value = item
            ' A blank abbreviation leaves @Abbreviation without a value, just as in InsertItem.
            If abbreviation.Trim <> String.Empty Then
                objCmd.Parameters(4).Value = abbreviation
            End If

        End With


        '--- open the connection and execute the SPROC -----------
        Try
            SqlConnection1.Open()
            objCmd.ExecuteNonQuery()
            SqlConnection1.Close()
        Catch ex As Exception
            Throw
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try

        BindDataList()

    End Sub

    Private Sub deleteitem(ByVal index As Integer)
        Dim objCmd As New SqlCommand
        objCmd.CommandText = "dbo.[HierarchicalTableItemDelete]"
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Connection = SqlConnection1
        objCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        objCmd.Parameters.Add(New SqlParameter("@tableName", SqlDbType.VarChar, 50))
        objCmd.Parameters.Add(New SqlParameter("@fk_Item", SqlDbType.Int, 4))

        With objCmd.Parameters
            objCmd.Parameters(0).Value = Session("userguid")
            objCmd.Parameters(1).Value = CType(ViewState("table"), String)
            objCmd.Parameters(2).Value = index
        End With


        '--- open the connection and execute the SPROC -----------
        Try
            SqlConnection1.Open()
            objCmd.ExecuteNonQuery()
            SqlConnection1.Close()
        Catch
            Throw
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try

        BindDataList()
    End Sub

    Private Sub btnAddRoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRoot.Click
        Dim objCmd As New SqlCommand
        objCmd.CommandText = "dbo.[HierarchicalTableItemInsert]"
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Connection = SqlConnection1
        objCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        objCmd.Parameters.Add(New SqlParameter("@TableName", SqlDbType.VarChar, 50))
        objCmd.Parameters.Add(New SqlParameter("@fk_ParentItem", SqlDbType.Int, 4))
        objCmd.Parameters.Add(New SqlParameter("@Item", SqlDbType.VarChar, 50))

        Dim result As Integer
        With objCmd.Parameters
            objCmd.Parameters(0).Value = Session("userguid")
            objCmd.Parameters(1).Value = CType(ViewState("table"), String)
            objCmd.Parameters(2).Value = 1
            objCmd.Parameters(3).Value = "New Root"
        End With

        '--- open the connection and execute the SPROC -----------
        Try
            SqlConnection1.Open()
            objCmd.ExecuteNonQuery()
            SqlConnection1.Close()
        Catch
            result = 3
            Throw
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try

        ' Items.Count is read before the rebind, so with 4 rows on the page SelectedIndex becomes
        ' 4. After the reload that is the fifth row, if the new item comes back last.
        DataList1.SelectedIndex = DataList1.Items.Count
        DataList1.EditItemIndex = -1

        BindDataList()
    End Sub

    ''' <summary>
    ''' Records the chosen table in ViewState and in Session, clears any edit row, shows the table
    ''' name in the label and reloads the list.
    ''' </summary>
    Private Sub ddTableSelect_SelectedIndexChanged(ByVal o As Object, ByVal e As Object) Handles ddTableSelect.SelectedIndexChanged
        Me.EnsureChildControls()

        ViewState.Add("table", ddTableSelect.selectedText)
        ' The tree item window (AddEditNode) works on this table.
        Session("treesetup_tablename") = ddTableSelect.selectedText
        DataList1.EditItemIndex = -1
        lblCurrentTable.Text = "You are working on the " & ddTableSelect.selectedText & " dictionary"
        BindDataList()
    End Sub
End Class
