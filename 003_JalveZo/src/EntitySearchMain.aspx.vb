' Runs a contact search against the database and shows the matches on the page. The first load
' hides the result area, sets the window title and image from the session's skin name, and
' registers a script that focuses the first-name box. The search button calls the MasterNameSearch
' stored procedure only when a last name is entered, and binds the returned reader straight to the
' repeater. The clear button empties the inputs and hides the results again.
Imports System.Data
Imports System.Data.SqlClient

Public Class EntitySearchMain
    Inherits BasePage

    ''' <summary>
    ''' The override has an empty body and does not call MyBase, so whatever BasePage does in
    ''' PreInit does not run for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            lblsearchresults.Visible = False
            panelsearchresults.Visible = False
            DirectCast(Master, MasterPageModule).WindowTitle = "Contact Search"
            DirectCast(Master, MasterPageModule).WindowImageUrl = "skins/" & Session("skinname") & "/Form/Images/Search_Contact.jpg"
        End If
    End Sub
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Last name is the only required criterion; with it blank the click does nothing and shows
        ' no message.
        If tbLastName.Text <> String.Empty Then
            SearchEntities()
        End If
    End Sub
    Private Sub btnClearFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearFields.Click
        tbFirstName.Text = String.Empty
        tbMiddleName.Text = String.Empty
        tbLastName.Text = String.Empty
        dtDateofBirth.ClearValue()
        lblsearchresults.Visible = False
        panelsearchresults.Visible = False
        SearchResultRepeater.Visible = False
    End Sub
    Private Sub SearchEntities()
        Dim drReader As SqlDataReader = Nothing
        Dim sqlconnection As New SqlConnection(Application("SQLConnectionString"))
        Dim sqlCommand As New SqlCommand
        sqlCommand.CommandText = "dbo.[MasterNameSearch]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = sqlconnection
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.DateTime, 8))
        With sqlCommand.Parameters
            ' The user parameter comes from the session, so the search depends on the signed-in
            ' user's session state.
            .Item(0).Value = Session("userguid")
            ' Blank optional fields leave the parameter Value as Nothing; SqlClient then sends no
            ' value, and the procedure's default applies.
            If tbFirstName.Text <> String.Empty Then
                .Item(1).Value = tbFirstName.Text
            End If
            If tbMiddleName.Text <> String.Empty Then
                .Item(2).Value = tbMiddleName.Text
            End If
            .Item(3).Value = tbLastName.Text
            ' Date.MinValue means no date was picked, so the date-of-birth filter is left off.
            If dtDateofBirth.DateTimeValue <> Date.MinValue Then
                .Item(4).Value = dtDateofBirth.DateTimeValue
            End If
        End With
        sqlconnection.Open()
        Try
        ' With CloseConnection, closing the reader also closes the connection, which is still
        ' opened and closed explicitly around it.
        drReader = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
        panelsearchresults.Visible = True
        ' A result set with no rows shows the "no entries" label and hides the repeater; the panel
        ' is shown in both cases.
        If drReader.HasRows Then
            lblsearchresults.Visible = False
            SearchResultRepeater.Visible = True
        Else
            lblsearchresults.Visible = True
            SearchResultRepeater.Visible = False
            lblsearchresults.Text = "No entries found using the search criteria"
        End If
        SearchResultRepeater.DataSource = drReader
        SearchResultRepeater.DataBind()
        drReader.Close()
        Finally
            ' This runs if ExecuteReader or DataBind throws; closing an already closed reader or
            ' connection again has no effect.
            If drReader IsNot Nothing Then drReader.Close()
            sqlconnection.Close()
        End Try
    End Sub
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

        ' Only the first load sets focus, so postbacks leave the cursor where it was.
        If Not IsPostBack Then
            ' Get a ClientScriptManager reference from the Page class.
            Dim cs As ClientScriptManager = Page.ClientScript

            Dim cstext1 As [String] = "<script Language='javascript'>" & _
                   "setfocus('tbFirstName');" & _
                   "<" & Chr(47) & "script>"
            cs.RegisterStartupScript(GetType([String]), _
                "Startup", cstext1)
        End If
    End Sub


End Class
