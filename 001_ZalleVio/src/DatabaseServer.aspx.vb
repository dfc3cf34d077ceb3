Imports Telerik.WebControls
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
''' <summary>
''' Code-behind for a page that lists, edits, inserts and deletes database server entries in a
''' GridView. Every change goes through a stored procedure. Update and insert first check the
''' entered server credentials with TestLinkServer. All errors are shown in lblError rather than
''' thrown.
''' </summary>
Public Class DatabaseServerConfig
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds the most recent result of DatabaseServer_GetList. BindGrid rebuilds it on every bind,
    ''' so it is never carried across requests.
    ''' </summary>
    Private T As DataTable

    ''' <summary>
    ''' The grid is bound only on the first request. On postback the rows are rebuilt from view
    ''' state, so the edit and footer controls still hold the values the user posted when the event
    ''' handlers read them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            BindGrid()
        End If
    End Sub

    ''' <summary>
    ''' Each database method assigns a fresh connection to the shared SqlConnection1 field. Calling
    ''' BindGrid therefore replaces whatever connection the caller had stored there. Fill opens and
    ''' closes the connection itself.
    ''' </summary>
    Sub BindGrid()
        Me.SqlConnection1 = New SqlConnection
        Me.SqlConnection1.ConnectionString = Application("SQLConnectionString")
        ' set a SELECT command
        Dim dbCmd As New SqlCommand
        dbCmd.CommandText = "dbo.[DatabaseServer_GetList]"
        dbCmd.CommandType = CommandType.StoredProcedure
        dbCmd.Connection = Me.SqlConnection1

        ' fill the data table from the SELECT
        T = New DataTable("DatabaseServer")
        Dim TA As New SqlDataAdapter(dbCmd)
        TA.Fill(T)
        ' An empty data source would render no data rows and no footer, so a blank row is bound
        ' instead. This keeps the footer's insert controls on the page.
        If T.Rows.Count = 0 Then
            ' add a dummy record with (no data)

            ' create record but blank all the columns  and flag all 
            ' columns as nulls allowable (or at least the ones needed to get a
            ' blank row to stick)
            T.Constraints.Clear()
            T.Rows.Add(T.NewRow())
            ' Every column is made nullable so the row, which is all DBNull, stays acceptable to
            ' the table.
            For Each C As DataColumn In T.Columns
                C.AllowDBNull = True
            Next
            ' Binding raises RowDataBound for the blank row too. Its DBNull fields become empty
            ' label text, and JsStringContent turns DBNull into an empty string.
            Me.grdDatabaseSetting.DataSource = T
            Me.grdDatabaseSetting.DataBind()

            ' get the column count (for colspan=?) before deleting the dummy
            ' record
            Dim colspanValue As Int16 = grdDatabaseSetting.Rows(0).Cells.Count

            ' now empty cells and add a cell with colspan set and data not
            ' bound
            Me.grdDatabaseSetting.Rows(0).Cells.Clear()
            ' The bound cells are replaced by one cell spanning all of them. For example, a row of
            ' 8 template cells becomes a single cell with ColumnSpan 8 showing the placeholder
            ' text.
            Me.grdDatabaseSetting.Rows(0).Cells.Add(New TableCell)
            Me.grdDatabaseSetting.Rows(0).Cells(0).ColumnSpan = colspanValue
            Me.grdDatabaseSetting.Rows(0).Cells(0).Style.Add("text-align", _
             "center")
            Me.grdDatabaseSetting.Rows(0).Cells(0).Text = "(No Data)"
        Else
            ' fill the grid as usual
            Me.grdDatabaseSetting.DataSource = T
            Me.grdDatabaseSetting.DataBind()
        End If
    End Sub
    ''' <summary>
    ''' Handles three row kinds. Display rows get formatted labels and a delete confirmation. Rows
    ''' in edit mode get their inputs pre-filled. The footer only has its controls looked up.
    ''' </summary>
    Protected Sub grdDatabaseSetting_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles grdDatabaseSetting.RowDataBound
        ' RowState is a flag set, so a display row on an alternating index reports Alternate, not
        ' Normal. Rows in edit state are left to the next block.
        If ((e.Row.RowType = DataControlRowType.DataRow) And ((e.Row.RowState = DataControlRowState.Normal) Or (e.Row.RowState = DataControlRowState.Alternate))) Then
            Dim R As DataRowView = CType(e.Row.DataItem, System.Data.DataRowView)
            Dim BtnEdit As Button = CType(e.Row.FindControl("btnEdit"), Button)
            Dim BtnDelete As Button = CType(e.Row.FindControl("btnDelete"), Button)

            Dim lblEnableSearch As Label = CType(e.Row.FindControl("lblEnableSearch"), Label)
            ' A DBNull EnableSearch leaves the label text as the template set it.
            If R("EnableSearch") IsNot DBNull.Value Then
                If Convert.ToBoolean(R("EnableSearch")) Then
                    lblEnableSearch.Text = "True"
                Else
                    lblEnableSearch.Text = "False"
                End If
            End If

            Dim lblAliasName As Label = CType(e.Row.FindControl("lblAliasName"), Label)
            ' Text fields are HTML-encoded before display. A DBNull value becomes an empty string.
            lblAliasName.Text = Server.HtmlEncode(IIf(R("AliasName") Is DBNull.Value, String.Empty, R("AliasName")))

            Dim lblServer As Label = CType(e.Row.FindControl("lblServer"), Label)
            lblServer.Text = Server.HtmlEncode(IIf(R("Name") Is DBNull.Value, String.Empty, R("Name")))

            Dim lblDatabase As Label = CType(e.Row.FindControl("lblDatabase"), Label)
            lblDatabase.Text = Server.HtmlEncode(IIf(R("Database") Is DBNull.Value, String.Empty, R("Database")))

            Dim lblAuthentication As Label = CType(e.Row.FindControl("lblAuthentication"), Label)
            If R("Authentication") IsNot DBNull.Value Then
                If Convert.ToBoolean(R("Authentication")) Then
                    lblAuthentication.Text = "True"
                Else
                    lblAuthentication.Text = "False"
                End If
            End If

            Dim lblName As Label = CType(e.Row.FindControl("lblName"), Label)
            lblName.Text = Server.HtmlEncode(IIf(R("UserName") Is DBNull.Value, String.Empty, R("UserName")))

            Dim lblPassword As Label = CType(e.Row.FindControl("lblPassword"), Label)
            ' The stored password is never written out. Any value that is non-blank after trimming
            ' is replaced by a fixed mask, and a blank one stays as it is.
            lblPassword.Text = IIf(R("Password") Is DBNull.Value, String.Empty, R("Password"))

            If lblPassword.Text.Trim.Length > 0 Then
                lblPassword.Text = "********"
            End If

            BtnDelete.Attributes.Add("onclick", "return confirm('Are you sure want to delete ?\n - Server : " & JsStringContent(R("Name")) & "\n - Database : " & JsStringContent(R("Database")) & "');")
        End If

        ' An edit row on an alternating index has the state Alternate Or Edit, which is why both
        ' values are tested.
        If ((e.Row.RowType = DataControlRowType.DataRow) And ((e.Row.RowState = DataControlRowState.Edit) Or (e.Row.RowState = (DataControlRowState.Alternate Or DataControlRowState.Edit)))) Then
            Dim R As DataRowView = CType(e.Row.DataItem, System.Data.DataRowView)
            Dim BtnUpdate As Button = CType(e.Row.FindControl("btnUpdate"), Button)
            Dim chkAuthentication As CheckBox = CType(e.Row.FindControl("chkAuthentication"), CheckBox)

            Dim chkEnableSearch As CheckBox = CType(e.Row.FindControl("chkEnableSearch"), CheckBox)
            ' Edit-mode binding expects EnableSearch, Authentication, AliasName, Name and Database
            ' to be non-null. These are converted or assigned directly, and Convert.ToBoolean does
            ' not accept DBNull.
            If Convert.ToBoolean(R("EnableSearch")) Then
                chkEnableSearch.Checked = True
            Else
                chkEnableSearch.Checked = False
            End If

            Dim txtAliasName As TextBox = CType(e.Row.FindControl("txtAliasName"), TextBox)
            txtAliasName.Text = R("AliasName")

            Dim txtServer As TextBox = CType(e.Row.FindControl("txtServer"), TextBox)
            txtServer.Text = R("Name")

            Dim txtDatabase As TextBox = CType(e.Row.FindControl("txtDatabase"), TextBox)
            txtDatabase.Text = R("Database")

            ' Show Hide Name and Password by checking the chkAuthentication checkbox
            If Convert.ToBoolean(R("Authentication")) Then
                chkAuthentication.Checked = True
            Else
                chkAuthentication.Checked = False
            End If
            Dim txtName As TextBox = CType(e.Row.FindControl("txtName"), TextBox)
            txtName.Text = IIf(R("UserName") Is DBNull.Value, String.Empty, R("UserName"))
            ' When Authentication is checked, the user name and password boxes are hidden with CSS
            ' only. They still post back and are still read by RowUpdating.
            If chkAuthentication.Checked Then
                txtName.Style.Add("display", "none")
            End If

            Dim txtPassword As TextBox = CType(e.Row.FindControl("txtPassword"), TextBox)
            Dim hdnPassword As HiddenField = CType(e.Row.FindControl("hdnPassword"), HiddenField)
            ' The password box gets the marker value 000000 as a raw attribute rather than the
            ' real password. RowUpdating treats 000000 as "keep the stored password" and looks it
            ' up with StoredPassword.
            If Not chkAuthentication.Checked Then
                txtPassword.Attributes.Add("value", "000000")
            End If
            If chkAuthentication.Checked Then
                txtPassword.Style.Add("display", "none")
            End If
            ' The hidden field is emptied each time a row enters edit mode.
            hdnPassword.Value = String.Empty
        End If

        If ((e.Row.RowType = DataControlRowType.Footer)) Then

            Dim txtNewServer As TextBox = CType(e.Row.FindControl("txtNewServer"), TextBox)
            Dim txtNewDatabase As TextBox = CType(e.Row.FindControl("txtNewDatabase"), TextBox)

            Dim chkNewAuthentication As CheckBox = CType(e.Row.FindControl("chkNewAuthentication"), CheckBox)

            Dim txtNewName As TextBox = CType(e.Row.FindControl("txtNewName"), TextBox)
            Dim txtNewPassword As TextBox = CType(e.Row.FindControl("txtNewPassword"), TextBox)

            Dim BtnInsert As Button = CType(e.Row.FindControl("btnInsert"), Button)

        End If
    End Sub
    ''' <summary>
    ''' Setting EditIndex and rebinding makes RowDataBound see this row in the Edit state and fill
    ''' its inputs.
    ''' </summary>
    Protected Sub grdDatabaseSetting_RowEditing(ByVal sender As Object, ByVal e As GridViewEditEventArgs) Handles grdDatabaseSetting.RowEditing
        Me.grdDatabaseSetting.EditIndex = e.NewEditIndex
        BindGrid()
    End Sub
    ''' <summary>
    ''' An EditIndex of -1 takes every row out of edit mode.
    ''' </summary>
    Protected Sub grdDatabaseSetting_RowCancelingEdit(ByVal sender As Object, ByVal e As GridViewCancelEditEventArgs) Handles grdDatabaseSetting.RowCancelingEdit
        Me.grdDatabaseSetting.EditIndex = -1
        BindGrid()
    End Sub
    Protected Sub grdDatabaseSetting_RowDeleting(ByVal Sender As Object, ByVal e As GridViewDeleteEventArgs) Handles grdDatabaseSetting.RowDeleting
        ' The key comes from the grid's DataKeys, which are filled from DataKeyNames during
        ' binding.
        DeleteConfig(Me.grdDatabaseSetting.DataKeys(e.RowIndex).Value)
    End Sub
    ''' <summary>
    ''' Deletes one entry by key, then rebinds. The key string is converted to Int32 before the Try
    ''' block, so a non-numeric key throws out of the method instead of reaching lblError.
    ''' </summary>
    Private Sub DeleteConfig(ByVal pkid As String)
        Me.SqlConnection1 = New SqlConnection
        Me.SqlConnection1.ConnectionString = Application("SQLConnectionString")
        ' set a STORED PROCEDURE command
        Dim dbCmd As New SqlCommand
        dbCmd.CommandText = "dbo.[DatabaseServer_Delete]"
        dbCmd.CommandType = CommandType.StoredProcedure
        dbCmd.Connection = Me.SqlConnection1

        ' add the parameters so the stored procedure can be run
        dbCmd.Parameters.Add(New SqlParameter("@pk_DatabaseServer", SqlDbType.Int, 4))
        dbCmd.Parameters("@pk_DatabaseServer").Value = Convert.ToInt32(pkid)

        Try
            ' open connection and run the stored procedure
            Me.SqlConnection1.Open()
            ' The grid is rebound only after a successful delete, so on failure it keeps showing
            ' the row.
            dbCmd.ExecuteNonQuery()
            Me.SqlConnection1.Close()
            BindGrid()
        Catch ex As Exception
            ' test for connection open and close it
            If Me.SqlConnection1.State = ConnectionState.Open Then
                Me.SqlConnection1.Close()
            End If
            ' show a label containing the error message
            Me.lblError.Text = Server.HtmlEncode(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the posted edit controls of row e.RowIndex and resolves the password. The entry is
    ''' checked with TestLinkServer and then saved with DatabaseServer_Update.
    ''' </summary>
    Protected Sub grdDatabaseSetting_RowUpdating(ByVal sender As Object, ByVal e As GridViewUpdateEventArgs) Handles grdDatabaseSetting.RowUpdating
        ' Hidden first so a message from an earlier postback disappears. Each failure path below
        ' makes it visible again.
        Me.lblError.Visible = False

        Dim chkEnableSearch As CheckBox = CType(Me.grdDatabaseSetting.Rows(e.RowIndex).FindControl("chkEnableSearch"), CheckBox)
        Dim txtAliasName As TextBox = CType(Me.grdDatabaseSetting.Rows(e.RowIndex).FindControl("txtAliasName"), TextBox)
        Dim txtServer As TextBox = CType(Me.grdDatabaseSetting.Rows(e.RowIndex).FindControl("txtServer"), TextBox)
        Dim txtDatabase As TextBox = CType(Me.grdDatabaseSetting.Rows(e.RowIndex).FindControl("txtDatabase"), TextBox)
        Dim chkAuthentication As CheckBox = CType(Me.grdDatabaseSetting.Rows(e.RowIndex).FindControl("chkAuthentication"), CheckBox)
        Dim txtName As TextBox = CType(Me.grdDatabaseSetting.Rows(e.RowIndex).FindControl("txtName"), TextBox)
        Dim txtPassword As TextBox = CType(Me.grdDatabaseSetting.Rows(e.RowIndex).FindControl("txtPassword"), TextBox)
        Dim hdnPassword As HiddenField = CType(Me.grdDatabaseSetting.Rows(e.RowIndex).FindControl("hdnPassword"), HiddenField)
        Dim id As Integer = Convert.ToInt32(Me.grdDatabaseSetting.DataKeys(e.RowIndex).Value)


        Dim enableSearch As Boolean = chkEnableSearch.Checked
        Dim aliasName As String = txtAliasName.Text
        Dim serverName As String = txtServer.Text
        Dim database As String = txtDatabase.Text
        Dim authentication As Boolean = chkAuthentication.Checked
        Dim usrName As String = txtName.Text

        Dim trueUsrPass As String


        ' The entry is trimmed before the comparison, so " 000000 " also means unchanged and
        ' reloads the stored password by id. Any other text, such as secret, is used as typed. If
        ' Authentication was checked when the row was bound, no marker was written, so the box
        ' posts back empty and an empty password is used.
        If txtPassword.Text.Trim = "000000" Then
            trueUsrPass = StoredPassword(id)
        Else
            trueUsrPass = txtPassword.Text
        End If

        ' On failure TestLinkServer has already set lblError and rebound the grid. EditIndex is
        ' unchanged, so the row stays in edit mode, refilled from the stored values.
        If Not (TestLinkServer(serverName, database, usrName, trueUsrPass, enableSearch)) Then Return

        ' A new connection is needed here because TestLinkServer's BindGrid calls replaced the
        ' field.
        Me.SqlConnection1 = New SqlConnection
        Me.SqlConnection1.ConnectionString = Application("SQLConnectionString")
        ' set a STORED PROCEDURE command
        Dim dbCmd As New SqlCommand
        dbCmd.CommandText = "dbo.[DatabaseServer_Update]"
        dbCmd.CommandType = CommandType.StoredProcedure
        dbCmd.Connection = Me.SqlConnection1

        ' add the parameters so the stored procedure can be run
        dbCmd.Parameters.Add(New SqlParameter("@pk_DatabaseServer", SqlDbType.Int, 4))
        dbCmd.Parameters("@pk_DatabaseServer").Value = id

        dbCmd.Parameters.Add(New SqlParameter("@EnableSearch", SqlDbType.Bit))
        dbCmd.Parameters("@EnableSearch").Value = enableSearch

        dbCmd.Parameters.Add(New SqlParameter("@AliasName", SqlDbType.Text, 100))
        dbCmd.Parameters("@AliasName").Value = aliasName

        dbCmd.Parameters.Add(New SqlParameter("@Name", SqlDbType.VarChar, 100))
        dbCmd.Parameters("@Name").Value = serverName

        dbCmd.Parameters.Add(New SqlParameter("@Database", SqlDbType.VarChar, 100))
        dbCmd.Parameters("@Database").Value = database

        dbCmd.Parameters.Add(New SqlParameter("@Authentication", SqlDbType.Bit))
        dbCmd.Parameters("@Authentication").Value = authentication

        dbCmd.Parameters.Add(New SqlParameter("@UserName", SqlDbType.VarChar, 100))
        dbCmd.Parameters("@UserName").Value = usrName

        dbCmd.Parameters.Add(New SqlParameter("@Password", SqlDbType.VarChar, 100))
        dbCmd.Parameters("@Password").Value = trueUsrPass



        ' EditIndex is reset only after a successful update. If the update fails, the row stays in
        ' edit mode.
        Try
            ' open connection and run the stored procedure
            Me.SqlConnection1.Open()
            dbCmd.ExecuteNonQuery()
            Me.SqlConnection1.Close()
            Me.grdDatabaseSetting.EditIndex = -1
            BindGrid()
        Catch ex As Exception
            Me.lblError.Text = Server.HtmlEncode(ex.Message)
            Me.lblError.Visible = True
            ' test for connection open and close it
            If Me.SqlConnection1.State = ConnectionState.Open Then
                Me.SqlConnection1.Close()
            End If
            ' show a label containing the error message
            Me.lblError.Text = Server.HtmlEncode(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' RowCommand is raised for every command button in the grid, including Edit, Update, Cancel
    ''' and Delete. Those have their own handlers, so only Insert is handled here.
    ''' </summary>
    Protected Sub grdDatabaseSetting_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles grdDatabaseSetting.RowCommand
        If e.CommandName = "Insert" Then

            Me.lblError.Visible = False

            ' FooterRow exists even when the table was empty, because BindGrid binds a blank row
            ' in that case.
            Dim chkEnableSearch As CheckBox = CType(Me.grdDatabaseSetting.FooterRow.FindControl("chkNewEnableSearch"), CheckBox)
            Dim txtAliasName As TextBox = CType(Me.grdDatabaseSetting.FooterRow.FindControl("txtNewAliasName"), TextBox)
            Dim txtServer As TextBox = CType(Me.grdDatabaseSetting.FooterRow.FindControl("txtNewServer"), TextBox)
            Dim txtDatabase As TextBox = CType(Me.grdDatabaseSetting.FooterRow.FindControl("txtNewDatabase"), TextBox)
            Dim chkAuthentication As CheckBox = CType(Me.grdDatabaseSetting.FooterRow.FindControl("chkNewAuthentication"), CheckBox)
            Dim txtName As TextBox = CType(Me.grdDatabaseSetting.FooterRow.FindControl("txtNewName"), TextBox)
            Dim txtPassword As TextBox = CType(Me.grdDatabaseSetting.FooterRow.FindControl("txtNewPassword"), TextBox)


            Dim enableSearch As Boolean = chkEnableSearch.Checked
            Dim aliasName As String = txtAliasName.Text
            Dim serverName As String = txtServer.Text
            Dim database As String = txtDatabase.Text
            Dim authentication As Boolean = chkAuthentication.Checked
            Dim usrName As String = txtName.Text
            Dim usrPass As String = txtPassword.Text

            ' Insert uses the same validation as update. The password is taken as typed, because
            ' there is no marker or stored value for a new entry.
            If Not (TestLinkServer(serverName, database, usrName, usrPass, enableSearch)) Then Return
            Me.SqlConnection1 = New SqlConnection
            Me.SqlConnection1.ConnectionString = Application("SQLConnectionString")
            ' set a STORED PROCEDURE command
            Dim dbCmd As New SqlCommand
            dbCmd.CommandText = "dbo.[DatabaseServer_Insert]"
            dbCmd.CommandType = CommandType.StoredProcedure
            dbCmd.Connection = Me.SqlConnection1

            ' add the parameters so the stored procedure can be run
            dbCmd.Parameters.Add(New SqlParameter("@EnableSearch", SqlDbType.Bit))
            dbCmd.Parameters("@EnableSearch").Value = enableSearch

            dbCmd.Parameters.Add(New SqlParameter("@AliasName", SqlDbType.Text, 100))
            dbCmd.Parameters("@AliasName").Value = aliasName

            dbCmd.Parameters.Add(New SqlParameter("@Name", SqlDbType.VarChar, 100))
            dbCmd.Parameters("@Name").Value = serverName

            dbCmd.Parameters.Add(New SqlParameter("@Database", SqlDbType.VarChar, 100))
            dbCmd.Parameters("@Database").Value = database

            dbCmd.Parameters.Add(New SqlParameter("@Authentication", SqlDbType.Bit))
            dbCmd.Parameters("@Authentication").Value = authentication

            dbCmd.Parameters.Add(New SqlParameter("@UserName", SqlDbType.VarChar, 100))
            dbCmd.Parameters("@UserName").Value = usrName

            dbCmd.Parameters.Add(New SqlParameter("@Password", SqlDbType.VarChar, 100))
            dbCmd.Parameters("@Password").Value = usrPass

            dbCmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.DateTime))
            ' The record date comes from the web server's local clock, not the database server.
            dbCmd.Parameters("@RecordDate").Value = Date.Now

            Try
                ' open connection and run the stored procedure
                Me.SqlConnection1.Open()
                dbCmd.ExecuteNonQuery()
                Me.SqlConnection1.Close()

                ' The grid is rebound only after a successful insert, which also redraws the
                ' footer.
                BindGrid()
            Catch ex As Exception
                Me.lblError.Text = Server.HtmlEncode(ex.Message)
                Me.lblError.Visible = True
                ' test for connection open and close it
                If Me.SqlConnection1.State = ConnectionState.Open Then
                    Me.SqlConnection1.Close()
                End If
                ' show a label containing the error message
                Me.lblError.Text = Server.HtmlEncode(ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Runs DatabaseServer_Test with the given server, database and credentials. It returns True
    ''' only if the result has at least one row and every first column read converts to Integer. On
    ''' failure it shows a message in lblError, rebinds the grid and returns False.
    ''' </summary>
    Private Function TestLinkServer(ByVal server As String, ByVal database As String, ByVal usr As String, ByVal pwd As String, ByVal EnableSearch As Boolean) As Boolean

        Dim isValidatedLinkServer As Integer
        Dim isLinkServerVerified As Boolean = True

        Me.SqlConnection1 = New SqlConnection
        Me.SqlConnection1.ConnectionString = Application("SQLConnectionString")
        Dim dbCmd As New SqlCommand
        dbCmd.CommandText = "dbo.[DatabaseServer_Test]"
        dbCmd.CommandType = CommandType.StoredProcedure
        dbCmd.Connection = Me.SqlConnection1

        ' add the parameters so the stored procedure can be run
        dbCmd.Parameters.Add(New SqlParameter("@Name", SqlDbType.VarChar, 100))
        ' If the name starts with [ or ends with ], every bracket anywhere in it is removed. For
        ' example, [SRV01] becomes SRV01 and A[1] becomes A1. Only this check sees the stripped
        ' name, because server is ByVal and callers save what was typed.
        If server.StartsWith("[") Or server.EndsWith("]") Then
            server = server.Replace("[", "")
            server = server.Replace("]", "")
            dbCmd.Parameters("@Name").Value = server
        Else
            dbCmd.Parameters("@Name").Value = server
        End If


        dbCmd.Parameters.Add(New SqlParameter("@Database", SqlDbType.VarChar, 100))
        dbCmd.Parameters("@Database").Value = database

        dbCmd.Parameters.Add(New SqlParameter("@UserName", SqlDbType.VarChar, 100))
        dbCmd.Parameters("@UserName").Value = usr

        dbCmd.Parameters.Add(New SqlParameter("@Password", SqlDbType.VarChar, 100))
        dbCmd.Parameters("@Password").Value = pwd

        dbCmd.Parameters.Add(New SqlParameter("@EnableSearch", SqlDbType.Bit))
        dbCmd.Parameters("@EnableSearch").Value = EnableSearch

        Dim DR As SqlDataReader

        ' Counts readable rows. Two rows whose first column is 1 give 2, which means verified.
        isValidatedLinkServer = 0
        Try
            ' open connection and run the stored procedure
            Me.SqlConnection1.Open()
            DR = dbCmd.ExecuteReader()
            Try
                While DR.Read()
                    ' The conversion is what validates each row. A DBNull or non-numeric first
                    ' column throws here.
                    Dim x As Integer = CType(DR(0), Integer)
                    isValidatedLinkServer += 1
                End While
            Catch
                ' Any read or conversion failure resets the count to zero, even if earlier rows
                ' were read. Verification then fails with the login message rather than the
                ' exception text.
                isValidatedLinkServer = 0
            End Try

            ' The reader is closed before its connection.
            DR.Close()

            If (isValidatedLinkServer <= 0) Then
                isLinkServerVerified = False
                Me.lblError.Visible = True
                Me.lblError.Text = Me.Server.HtmlEncode("Login failed for user " + usr)
                ' The connection is closed before BindGrid, because BindGrid replaces the
                ' SqlConnection1 field and a later Close would target the new connection.
                If Me.SqlConnection1.State = ConnectionState.Open Then
                    Me.SqlConnection1.Close()
                End If
                BindGrid()
            End If
            ' Close may be called on a connection that is already closed, so reaching this after
            ' the failure branch does not throw.
            Me.SqlConnection1.Close()
        Catch ex As Exception
            ' Errors from Open, the procedure or the reader setup end up here. The exception
            ' message is shown instead of the login message.
            isLinkServerVerified = False
            Me.lblError.Visible = True
            Me.lblError.Text = Me.Server.HtmlEncode(ex.Message)
            ' test for connection open and close it
            If Me.SqlConnection1.State = ConnectionState.Open Then
                ' Closed before BindGrid for the same reason as in the failure branch above.
                Me.SqlConnection1.Close()
            End If
            BindGrid()
        End Try

        Return isLinkServerVerified
    End Function

    ''' <summary>
    ''' Reloads the full list and scans for the row whose first DataKeyNames column equals id. It
    ''' returns that row's password, or an empty string when the password is DBNull or no row
    ''' matches. At least one DataKeyNames entry must be configured. Fill opens and closes the local
    ''' connection itself.
    ''' </summary>
    Private Function StoredPassword(ByVal id As Integer) As String
        Dim conn As New SqlConnection(Convert.ToString(Application("SQLConnectionString")))
        Dim dbCmd As New SqlCommand("dbo.[DatabaseServer_GetList]", conn)
        dbCmd.CommandType = CommandType.StoredProcedure
        Dim tbl As New DataTable
        Dim TA As New SqlDataAdapter(dbCmd)
        TA.Fill(tbl)
        Dim keyName As String = Me.grdDatabaseSetting.DataKeyNames(0)
        For Each row As DataRow In tbl.Rows
            If row(keyName) IsNot DBNull.Value AndAlso Convert.ToInt32(row(keyName)) = id Then
                Return IIf(row("Password") Is DBNull.Value, String.Empty, Convert.ToString(row("Password")))
            End If
        Next
        Return String.Empty
    End Function

    Private Shared Function JsStringContent(ByVal value As Object) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In Convert.ToString(value)
            If (c >= "a"c AndAlso c <= "z"c) OrElse (c >= "A"c AndAlso c <= "Z"c) OrElse (c >= "0"c AndAlso c <= "9"c) OrElse c = " "c OrElse c = "."c OrElse c = "_"c OrElse c = "-"c Then
                sb.Append(c)
            Else
                sb.Append("\u")
                ' A character outside the Basic Multilingual Plane arrives as two surrogate chars,
                ' and each gets its own escape, which JavaScript joins back into one character.
                sb.Append(AscW(c).ToString("x4"))
            End If
        Next
        Return sb.ToString()
    End Function


End Class
