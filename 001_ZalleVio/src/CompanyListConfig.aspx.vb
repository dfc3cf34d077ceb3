' Lets the signed-in user list, add and remove their companies through stored procedures, using
' the connection string from application state and Session("userguid") as the user key in every
' call. The first request shows the list panel and binds the DataList. The add button swaps to the
' entry panel, and saving inserts a row, clears the form and returns to the list. Each row's
' Remove button carries the company id, which the item command uses to delete that row. After each
' change the list is bound again.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.web.UI.HtmlControls
Imports System.Web.Mail
Public Class CompanyListConfig
    Inherits System.Web.UI.Page


#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding happens only on the first request, so on postbacks the list and panel visibility
        ' come from view state until a handler binds again.
        If IsPostBack = False Then
            Call hideshowpanels(pnlCompanies)
            Call getCompanyList()
        End If
    End Sub
    Private Sub getCompanyList()
        Dim SQLConnection As New SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim objReader As SqlDataReader
        Dim dbCommand As New SqlCommand
        dbCommand.CommandText = "dbo.[CompanyList]"
        dbCommand.CommandType = CommandType.StoredProcedure
        dbCommand.Connection = SQLConnection
        dbCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        dbCommand.Parameters(0).Value = Session("userguid")
        SQLConnection.Open()
        ' CloseConnection makes the Close at the end of this method also close the connection, so
        ' no separate connection close is needed.
        objReader = dbCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ' The DataBind calls raise ItemDataBound once per data row, and that handler fills in each
        ' row's label and button.
        If objReader.HasRows = True Then
            rptrCompanies.DataSource = objReader
            rptrCompanies.DataBind()
            lblCurrentCompanies.Text = String.Empty
        Else
            lblCurrentCompanies.Text = "No companies on record"
            rptrCompanies.DataSource = New DataTable ' an empty source: Mono's DataList keeps no item count across postbacks after binding Nothing
            rptrCompanies.DataBind()
        End If
        objReader.Close()

    End Sub
    Private Sub btnAddCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCompany.Click
        If tbCompanyName.Text = String.Empty Then
            Exit Sub
        End If


        Dim SQLConnection As New SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim dbCommand As New SqlCommand
        dbCommand.CommandText = "dbo.[CompanyInsert]"
        dbCommand.CommandType = CommandType.StoredProcedure
        dbCommand.Connection = SQLConnection
        dbCommand.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
        dbCommand.Parameters.Add(New SqlParameter("@Company", SqlDbType.VarChar, 50))
        dbCommand.Parameters.Add(New SqlParameter("@Address", SqlDbType.VarChar, 50))
        dbCommand.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
        dbCommand.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))
        dbCommand.Parameters.Add(New SqlParameter("@Zip", SqlDbType.VarChar, 20))
        dbCommand.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))
        ' Optional fields that are blank after trimming are left with no value instead of an empty
        ' string, so the procedure sees them as not supplied.
        With dbCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = tbCompanyName.Text.Trim
            If tbAddress.Text.Trim <> String.Empty Then .Item(2).Value = tbAddress.Text.Trim
            If tbCity.Text.Trim <> String.Empty Then .Item(3).Value = tbCity.Text.Trim
            If tbState.Text.Trim <> String.Empty Then .Item(4).Value = tbState.Text.Trim
            If tbZip.Text.Trim <> String.Empty Then .Item(5).Value = tbZip.Text.Trim
            If tbNote.Text.Trim <> String.Empty Then .Item(6).Value = tbNote.Text.Trim
        End With
        ' Open sits outside the Try, so only a failed insert reaches the Finally. In either case
        ' an exception skips the reset and rebind below.
        SQLConnection.Open()
        Try
            dbCommand.ExecuteNonQuery()
        Finally
            SQLConnection.Close()
        End Try
        ' Resetting the form, switching back to the list and rebinding makes the new company
        ' appear at once.
        Call clearfields()
        pnlCompanies.Visible = True
        PnlAddCompany.Visible = False
        Call getCompanyList()
    End Sub

    ''' <summary>
    ''' Handles every command raised inside a DataList item. The only command set up here is the
    ''' Remove button, whose CommandArgument is the company id from column 0.
    ''' </summary>
    Private Sub rptrCompanies_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles rptrCompanies.ItemCommand
        Dim SQLConnection As New SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim dbCommand As New SqlCommand
        dbCommand.CommandText = "dbo.[CompanyDelete]"
        dbCommand.CommandType = CommandType.StoredProcedure
        dbCommand.Connection = SQLConnection
        dbCommand.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
        dbCommand.Parameters.Add(New SqlParameter("@fk_Company", SqlDbType.Int, 4))
        With dbCommand.Parameters
            .Item(0).Value = Session("userguid")
            ' Int32.Parse throws if the argument is not integer text.
            .Item(1).Value = Int32.Parse(CStr(e.CommandArgument))
        End With

        SQLConnection.Open()
        Try
            dbCommand.ExecuteNonQuery()
        Finally
            SQLConnection.Close()
        End Try
        Call getCompanyList()

    End Sub

    Private Sub rptrCompanies_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles rptrCompanies.ItemDataBound
        ' Only data rows are handled, so header, footer and separator items are skipped.
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            ' DataItem is a DbDataRecord because the source is a SqlDataReader. The empty
            ' DataTable source creates no data rows, so this cast is never reached for it.
            Dim row As System.Data.Common.DbDataRecord = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)
            ' Control positions 1 and 3 depend on the order of controls in the item template, so
            ' changing that markup shifts these indexes.
            Dim lblCompany As Label = CType(e.Item.Controls(1), Label)
            ' Column 1 holds the company name and is HTML-encoded before display.
            lblCompany.Text = Server.HtmlEncode(CStr(row(1)))
            Dim btnRemove As Button = CType(e.Item.Controls(3), Button)
            btnRemove.Text = "Remove"
            btnRemove.CommandArgument = CStr(row(0))
        End If
    End Sub
    ''' <summary>
    ''' Shared by the save and cancel handlers.
    ''' </summary>
    Private Sub clearfields()
        tbAddress.Text = String.Empty
        tbCity.Text = String.Empty
        tbCompanyName.Text = String.Empty
        tbNote.Text = String.Empty
        tbState.Text = String.Empty
        tbZip.Text = String.Empty
    End Sub
    Private Sub btnAddNewCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddnewcompany.Click
        pnlCompanies.Visible = False
        PnlAddCompany.Visible = True

    End Sub
    ''' <summary>
    ''' Hides both panels, then shows only the one passed in.
    ''' </summary>
    Private Sub hideshowpanels(ByVal pnl As Panel)
        pnlCompanies.Visible = False
        PnlAddCompany.Visible = False
        pnl.Visible = True
    End Sub
    ''' <summary>
    ''' Clears the entry form and swaps the panels back without touching the database.
    ''' </summary>
    Private Sub btnCancelAddCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelAddCompany.Click
        Call clearfields()
        PnlAddCompany.Visible = False
        pnlCompanies.Visible = True

    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ' Visible is false when the control or any container around it is hidden, so the focus
        ' script is registered only when the name box will render.
        If tbCompanyName.Visible Then
            Me.RegisterStartupScript("focus", "<script>document.all('tbCompanyName_Textbox1').focus();</script>")
        End If
    End Sub

End Class
