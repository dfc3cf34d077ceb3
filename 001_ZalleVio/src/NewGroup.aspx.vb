''' <summary>
''' Creates a new group for the signed-in user, optionally with a logo image and a parent location.
''' On the first request, Page_Load fills DropDownList1 from the ImageList stored procedure and puts
''' a "(no logo)" entry, keyed by Guid.Empty, at the top. btnAddNewGroup_Click then calls
''' GroupInsert with the session user, the trimmed name and whichever optional values were chosen.
''' It reports success or the exception message through two labels. Both handlers use
''' SqlConnection1, which Page_Init builds from the application connection string, and each handler
''' opens and closes it around its own command.
''' </summary>
Public Class NewGroup
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()

        ' This replaces the instance created by InitializeComponent and gives it the connection
        ' string from application state; every later use in the page goes through this object.
        SqlConnection1 = New System.Data.SqlClient.SqlConnection

        'Put user code to initialize the page here
        SqlConnection1.ConnectionString = CType(Application("SQLConnectionString"), String)

    End Sub


#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both labels are hidden on every request, so a message shows only when the click handler
        ' on this same postback makes it visible again.
        lblNewGroupInsertSuccess.Visible = False
        lblGroupNameAlreadyExists.Visible = False

        'Ran into issues with a drop down combo box and the refresh function combined with autopostback
        If tbGroupName.Visible Then
            ' The focus script targets the client id 'tbGroupName_Textbox1' and is registered on
            ' every request, postbacks included, while the text box is visible.
            RegisterStartupScript("focus", "<script>document.all('tbGroupName_Textbox1').focus();</script>")
        End If

        ' The image list is bound only on the first request and is not rebuilt on postbacks.
        If Not Page.IsPostBack Then

            Dim DRow As DataRow
            Dim DReader As SqlClient.SqlDataReader
            Dim BoundTable As DataTable = New DataTable

            ' The column names match DataValueField and DataTextField below, and pk_Image is typed
            ' Guid so the list values are GUID strings.
            BoundTable.Columns.Add(New DataColumn("pk_Image", GetType([Guid])))
            BoundTable.Columns.Add(New DataColumn("Image", GetType([String])))

            Dim SelectCommand As New SqlClient.SqlCommand

            With SelectCommand
                .CommandType = CommandType.StoredProcedure
                .CommandText = "dbo.[ImageList]"
                .Connection = SqlConnection1

                .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
                .Parameters(0).Value = Session("userguid")

                SqlConnection1.Open()
                ' CloseConnection ties SqlConnection1 to the reader, so closing the reader also
                ' closes the connection.
                DReader = .ExecuteReader(CommandBehavior.CloseConnection)

            End With

            ' This sentinel row comes first; the click handler recognises it by comparing the
            ' selected value with Guid.Empty.ToString.
            DRow = BoundTable.NewRow
            DRow(0) = [Guid].Empty
            DRow(1) = "(no logo)"
            BoundTable.Rows.Add(DRow)


            Do While DReader.Read()
                DRow = BoundTable.NewRow
                ' Values are copied by position: reader column 0 must convert to Guid for
                ' pk_Image, and column 1 becomes the display text.
                DRow(0) = DReader(0)
                DRow(1) = DReader(1)

                BoundTable.Rows.Add(DRow)
            Loop

            DReader.Close()

            DropDownList1.DataSource = BoundTable
            DropDownList1.DataValueField = "pk_Image"
            DropDownList1.DataTextField = "Image"
            DropDownList1.DataBind()
            DropDownList1.Visible = True

            DReader.Close()

        End If

    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

    End Sub

    Private Sub btnAddNewGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNewGroup.Click
        ' An empty box ends the click with no message; a name made only of spaces passes this
        ' check and becomes empty after the Trim below.
        If tbGroupName.Text = String.Empty Then
            Exit Sub
        End If
        Dim InsertCommand As New SqlClient.SqlCommand
        Dim GroupName As String
        InsertCommand.CommandText = "dbo.[GroupInsert]"
        InsertCommand.CommandType = CommandType.StoredProcedure
        InsertCommand.Connection = SqlConnection1
        InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@Group", SqlDbType.VarChar, 50))
        InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Image", SqlDbType.UniqueIdentifier, 16))
        InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_parentLocation", SqlDbType.Int, 4))
        ' The trimmed name is what gets inserted, and the catch block writes it back to the box on
        ' failure.
        GroupName = tbGroupName.Text.Trim()
        With InsertCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = GroupName
            ' When "(no logo)" is selected, @fk_Image gets no value; any other selection is parsed
            ' from its string form back into a Guid.
            If DropDownList1.SelectedValue <> [Guid].Empty.ToString Then
                .Item(2).Value = New [Guid](DropDownList1.SelectedValue)
            End If

            ' -1 means no location was chosen, and in that case @fk_parentLocation gets no value.
            If ddtLocation.SelectedValue <> -1 Then
                .Item(3).Value = ddtLocation.SelectedValue
            End If
        End With

        Try
            SqlConnection1.Open()
            InsertCommand.ExecuteNonQuery()
            SqlConnection1.Close()
            lblNewGroupInsertSuccess.Visible = True
            lblGroupNameAlreadyExists.Visible = False
            ' The success text uses the untrimmed box content, HTML-encoded, before the box is
            ' cleared.
            lblNewGroupInsertSuccess.Text = "The " & Server.HtmlEncode(tbGroupName.Text) & " group has been sucessfully added."
            tbGroupName.Text = String.Empty

        Catch ex As Exception
            ' Any exception, not only a duplicate name, lands here and shows its encoded message
            ' in the "already exists" label.
            lblNewGroupInsertSuccess.Visible = False
            lblGroupNameAlreadyExists.Visible = True
            lblGroupNameAlreadyExists.Text = Server.HtmlEncode(ex.Message)

            tbGroupName.Text = GroupName

        Finally
            ' The connection is still open here only if the insert threw; on success it was
            ' already closed inside the Try.
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If

        End Try

        ' The image selection resets to the first item, "(no logo)", whether the insert succeeded
        ' or failed.
        DropDownList1.ClearSelection()

    End Sub
End Class
