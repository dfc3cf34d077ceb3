Option Explicit On 

Imports JalteNor
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

''' <summary>
''' Lets an administrator search for users, view and edit one user's record, or add a new user, all
''' through stored procedures. On the first request the "userid" query value picks the mode: -1
''' shows the search panel, 0 shows an empty input form, and a positive id loads that user's record.
''' That id is kept in ViewState and steers later postbacks. Edit, cancel and save events from
''' CESIvistazo1 switch the form between read-only and editable, and save calls the update procedure
''' for a nonzero id or the insert procedure for zero. Every database call passes the session's
''' "userguid" and opens and closes the one SQLConnection1 created in Page_Init.
''' </summary>
Public Class User
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents ZENMERELBanner2 As JalteNor.ZENMERELBanner
    Protected WithEvents BannerPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents MenuPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents WelcomeLabel As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Not created by the designer: Page_Init builds it on each request, and each data method opens
    ''' it and closes it again within the same call.
    ''' </summary>
    Protected WithEvents SQLConnection1 As System.Data.SqlClient.SqlConnection
    Protected WithEvents CESIvistazo1 As JalteNor.CESIvistazo
    Protected WithEvents tbSearchUsername As JalteNor.ZENMERELTextBox
    Protected WithEvents lblWizardTitle As System.Web.UI.WebControls.Label
    Protected WithEvents SearchResultRepeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents lblNoResults As System.Web.UI.WebControls.Label
    Protected WithEvents lblSelectAUser As System.Web.UI.WebControls.Label
    Protected WithEvents SearchResultsStatusPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents btnClearFields As System.Web.UI.WebControls.Button
    Protected WithEvents btnSearch As System.Web.UI.WebControls.Button
    Protected WithEvents SearchUserPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents BtnAddUser As System.Web.UI.WebControls.Button
    Protected WithEvents UserInputPanel As System.Web.UI.WebControls.Panel
    Protected WithEvents tbFirstName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbMiddleName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbLastName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbCitationName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbUserName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbPassword As JalteNor.ZENMERELTextBox
    Protected WithEvents tbEmployeeID As JalteNor.ZENMERELTextBox
    Protected WithEvents tbHomePhone As JalteNor.ZENMERELTextBox
    Protected WithEvents tbCellPhoneNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents tbEmergencyContactName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbEmergencyNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents tbRank As JalteNor.ZENMERELTextBox
    Protected WithEvents tbNote As JalteNor.ZENMERELTextBox
    Protected WithEvents cbJuvenileRestricted As JalteNor.ZENMERELCheckbox
    Protected WithEvents ddCompany As JalteNor.ZENMERELDropDown


    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()

        SQLConnection1 = New SqlConnection()
        ' The connection string comes from application state under "SQLConnectionString", so it
        ' must be set there before any page request reaches this code.
        SQLConnection1.ConnectionString = CType(Application.Item("SQLConnectionString"), String)
    End Sub

#End Region

    ''' <summary>
    ''' Runs only on the first request; postbacks rely on the ViewState "userid" and the event
    ''' handlers below.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack = False Then
            Me.CESIvistazo1.Permissions = CESIvistazo.vistazzoPermission.adminview


            ' The query value is required: a missing "userid" throws on ToString, and a
            ' non-numeric one throws in Integer.Parse.
            Me.ViewState.Add("userid", Integer.Parse(Request.Params("userid").ToString))
            ' These visibility checks run before the Select Case below hides panels, so they see
            ' the markup's starting state. Both scripts use the key "focus", and ASP.NET keeps
            ' only the first registration under a key, so when both boxes are visible the search
            ' box gets the focus.
            If tbSearchUsername.Visible = True Then
                Me.RegisterStartupScript("focus", "<script>document.all('tbSearchUsername_Textbox1').focus();</script>")
            End If
            If tbFirstName.Visible = True Then
                Me.RegisterStartupScript("focus", "<script>document.all('tbFirstName_Textbox1').focus();</script>")
            End If

            ' For example, ?userid=42 matches Case Is > 0 and loads user 42. A negative value
            ' other than -1 matches no case and leaves the panels as the markup sets them.
            Select Case Me.ViewState.Item("userid")
                Case -1 'search
                    hideshowpanels(SearchUserPanel)
                Case 0  'add new user
                    hideshowpanels(UserInputPanel)
                    CESIvistazo1.inEditMode = True
                Case Is > 0 'getuserinfo
                    hideshowpanels(UserInputPanel)
                    CESIvistazo1.inEditMode = False

                    GetUserInfo()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reads one row from dbo.UserGet for the id in ViewState, with the session's userguid as the
    ''' supervisor key. It fills the form by column position 0 through 13, so the procedure's column
    ''' order must match these indexes. A NULL column leaves its control untouched, which is why
    ''' SearchResultRepeater_ItemCommand clears the fields first. The password box is never filled.
    ''' </summary>
    Private Sub GetUserInfo()
        Dim dr As SqlDataReader
        Dim cm As New SqlCommand
        With cm
            .CommandText = "dbo.[UserGet]"
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = SQLConnection1
            .Parameters.Add(New SqlParameter("@fk_Supervisor", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_User", SqlDbType.Int, 4))

            .Parameters(0).Value = Me.Session.Item("userguid")
            .Parameters(1).Value = Me.ViewState.Item("userid")

        End With
        Try
            SQLConnection1.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader in Finally
            ' also closes the connection. The state check after it covers failures that happen
            ' before a reader exists.
            dr = cm.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            ' When no row comes back, the method returns early, the form stays as it was, and
            ' Finally still runs.
            If Not dr.Read() Then Return

        ' Column 0 is kept as "fk_person" because UpdateUserInfo sends it back as @fk_person.
        Me.ViewState.Add("fk_person", dr.Item(0))

        If dr.Item(1) Is System.DBNull.Value = False Then tbEmployeeID.Text = CStr(dr.Item(1))
        If dr.Item(2) Is System.DBNull.Value = False Then tbFirstName.Text = CStr(dr.Item(2))
        If dr.Item(3) Is System.DBNull.Value = False Then tbMiddleName.Text = CStr(dr.Item(3))
        If dr.Item(4) Is System.DBNull.Value = False Then tbLastName.Text = CStr(dr.Item(4))
        If dr.Item(5) Is System.DBNull.Value = False Then tbNote.Text = CStr(dr.Item(5))
        If dr.Item(6) Is System.DBNull.Value = False Then ddCompany.SelectedValue = CType(dr.Item(6), Integer)
        If dr.Item(7) Is System.DBNull.Value = False Then tbCitationName.Text = CStr(dr.Item(7))
        If dr.Item(8) Is System.DBNull.Value = False Then tbUserName.Text = CStr(dr.Item(8))
        If dr.Item(9) Is System.DBNull.Value = False Then cbJuvenileRestricted.Checked = CBool(dr.Item(9))

        If dr.Item(10) Is System.DBNull.Value = False Then tbHomePhone.Text = CStr(dr.Item(10))
        If dr.Item(11) Is System.DBNull.Value = False Then tbCellPhoneNumber.Text = CStr(dr.Item(11))
        If dr.Item(12) Is System.DBNull.Value = False Then tbEmergencyContactName.Text = CStr(dr.Item(12))
        If dr.Item(13) Is System.DBNull.Value = False Then tbEmergencyNumber.Text = CStr(dr.Item(13))

        Finally
            If dr IsNot Nothing Then dr.Close()
            If SQLConnection1.State = ConnectionState.Open Then SQLConnection1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Sends every form field to dbo.UserUpdate for the id in ViewState. Mandatory parameters go by
    ''' index in the order they were added above, and the phone, contact and rank parameters go by
    ''' name. A text box left empty leaves its parameter's Value unset rather than sending an empty
    ''' string.
    ''' </summary>
    Private Sub UpdateUserInfo()
        Dim cm As New SqlCommand
        With cm
            .CommandText = "dbo.[UserUpdate]"
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = SQLConnection1
            .Parameters.Add(New SqlParameter("@fk_Supervisor", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_person", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@firstname", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@middlename", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@lastname", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@note", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@fk_company", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@citationname", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@password", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@isjuvenilerestricted", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@employeeid", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@Phone", SqlDbType.VarChar, 30))
            .Parameters.Add(New SqlParameter("@CellPhone", SqlDbType.VarChar, 30))
            .Parameters.Add(New SqlParameter("@EmergencyContact", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@EmergencyContactPhone", SqlDbType.VarChar, 30))
            .Parameters.Add(New SqlParameter("@Rank", SqlDbType.VarChar, 30))

            .Parameters(0).Value = Me.Session.Item("userguid")
            .Parameters(1).Value = Me.ViewState.Item("userid")
            .Parameters(2).Value = Me.ViewState.Item("fk_person")
            If tbFirstName.Text <> String.Empty Then .Parameters(3).Value = tbFirstName.Text
            If tbMiddleName.Text <> String.Empty Then .Parameters(4).Value = tbMiddleName.Text
            If tbLastName.Text <> String.Empty Then .Parameters(5).Value = tbLastName.Text
            If tbNote.Text <> String.Empty Then .Parameters(6).Value = tbNote.Text
            ' -1 is the "no company" value that clearfields sets, so with no company chosen
            ' @fk_company stays unset.
            If ddCompany.SelectedValue <> -1 Then .Parameters(7).Value = ddCompany.SelectedValue
            ' The password is sent as the Int32 String.GetHashCode of the typed text, to fit the
            ' Int parameter. It is set only when something was typed, because GetUserInfo never
            ' fills this box.
            If tbPassword.Text <> String.Empty Then .Parameters(9).Value = tbPassword.Text.GetHashCode
            If tbCitationName.Text <> String.Empty Then .Parameters(8).Value = tbCitationName.Text
            If tbHomePhone.Text <> String.Empty Then .Parameters("@phone").Value = tbHomePhone.Text
            If tbCellPhoneNumber.Text <> String.Empty Then .Parameters("@CellPhone").Value = tbCellPhoneNumber.Text
            If tbEmergencyContactName.Text <> String.Empty Then .Parameters("@EmergencyContact").Value = tbEmergencyContactName.Text
            If tbEmergencyNumber.Text <> String.Empty Then .Parameters("@EmergencyContactPhone").Value = tbEmergencyNumber.Text
            If tbRank.Text <> String.Empty Then .Parameters("@Rank").Value = tbRank.Text
            ' Unlike the text fields, the checkbox value is sent on every update, so an unchecked
            ' box always sends False.
            .Parameters(10).Value = cbJuvenileRestricted.Checked
            If tbEmployeeID.Text <> String.Empty Then .Parameters(11).Value = tbEmployeeID.Text
        End With
        Try
            SQLConnection1.Open()
            cm.ExecuteNonQuery()
        Catch ex As Exception
            ' The rethrow passes the exception on unchanged, so the save handler stops before it
            ' clears fields or switches panels, and Finally still closes the connection.
            Throw
        Finally
            If SQLConnection1.State = ConnectionState.Open Then SQLConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new user through dbo.UserInsert. Only name, note, company, login, password,
    ''' citation name, juvenile flag and employee id are sent; the phone, emergency and rank boxes
    ''' are ignored here. The username is always sent, even when empty.
    ''' </summary>
    Private Sub AddUserInfo()
        Dim cm As New SqlCommand
        With cm
            .CommandText = "dbo.[UserInsert]"
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = SQLConnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@firstname", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@middlename", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@lastname", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@note", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@fk_company", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@user", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@password", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@citationname", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@isjuvenilerestricted", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@employeeid", SqlDbType.VarChar, 20))

            .Parameters(0).Value = Me.Session.Item("userguid")
            If tbFirstName.Text <> String.Empty Then .Parameters(1).Value = tbFirstName.Text
            If tbMiddleName.Text <> String.Empty Then .Parameters(2).Value = tbMiddleName.Text
            If tbLastName.Text <> String.Empty Then .Parameters(3).Value = tbLastName.Text
            If tbNote.Text <> String.Empty Then .Parameters(4).Value = tbNote.Text
            If ddCompany.SelectedValue <> -1 Then .Parameters(5).Value = ddCompany.SelectedValue
            .Parameters(6).Value = tbUserName.Text
            ' An empty password box is overwritten with the literal "password" before hashing. The
            ' hash of that word is stored, and the box itself now shows the new text.
            If tbPassword.Text = String.Empty Then tbPassword.Text = "password"
            .Parameters(7).Value = tbPassword.Text.GetHashCode
            If tbCitationName.Text <> String.Empty Then .Parameters(8).Value = tbCitationName.Text
            .Parameters(9).Value = cbJuvenileRestricted.Checked
            If tbEmployeeID.Text <> String.Empty Then .Parameters(10).Value = tbEmployeeID.Text
        End With
        Try
            SQLConnection1.Open()
            cm.ExecuteNonQuery()
        Catch ex As Exception
            Throw
        Finally
            If SQLConnection1.State = ConnectionState.Open Then SQLConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Raised by CESIvistazo1 when editing starts; it unlocks the inputs and sets inEditMode to
    ''' True through controlsreadonly.
    ''' </summary>
    Private Sub CESIvistazo1_UserRequestedEdit() Handles CESIvistazo1.UserRequestedEdit
        controlsreadonly(False)
    End Sub

    ''' <summary>
    ''' Cancel only locks the form and returns to the search panel. Typed values are not reverted
    ''' and nothing is saved.
    ''' </summary>
    Private Sub CESIvistazo1_UserRequestedCancel() Handles CESIvistazo1.UserRequestedCancel
        controlsreadonly(True)
        hideshowpanels(SearchUserPanel)
    End Sub

    ''' <summary>
    ''' The form is locked before saving. Exceptions from the data calls propagate, so a failed save
    ''' leaves the form locked and the panels unchanged.
    ''' </summary>
    Private Sub CESIvistazo1_UserRequestedSave() Handles CESIvistazo1.UserRequestedSave
        controlsreadonly(True)

        ' CBool maps 0 to False, so userid 0 (add mode) inserts and any nonzero id, such as 42,
        ' updates that user.
        If CBool(Me.ViewState("userid")) Then
            UpdateUserInfo()
        Else
            AddUserInfo()
        End If
        clearfields()
        hideshowpanels(SearchUserPanel)
    End Sub

    ''' <summary>
    ''' Keeps exactly one of the three main panels visible. Pass SearchUserPanel,
    ''' SearchResultsStatusPanel or UserInputPanel; any other panel is shown while all three are
    ''' hidden.
    ''' </summary>
    Private Sub hideshowpanels(ByVal pnl As Panel)
        SearchUserPanel.Visible = False
        SearchResultsStatusPanel.Visible = False
        UserInputPanel.Visible = False
        pnl.Visible = True

    End Sub

    ''' <summary>
    ''' True locks the inputs and False unlocks them, and inEditMode is always set to the opposite.
    ''' The username box stays locked whenever the ViewState id is nonzero, so it can be typed only
    ''' when adding a user. Call it only after "userid" is in ViewState.
    ''' </summary>
    Private Sub controlsreadonly(ByVal value As Boolean)
        CESIvistazo1.inEditMode = Not value

        tbCitationName.IsReadOnly = value
        tbEmployeeID.IsReadOnly = value
        tbFirstName.IsReadOnly = value
        tbLastName.IsReadOnly = value
        tbMiddleName.IsReadOnly = value
        ddCompany.IsReadOnly = value
        tbNote.IsReadOnly = value
        tbPassword.IsReadOnly = value

        If CBool(Me.ViewState("userid")) Then 'in edit mode, not allowed to change username
            tbUserName.IsReadOnly = True
        Else
            tbUserName.IsReadOnly = value
        End If
        cbJuvenileRestricted.IsReadOnly = value
    End Sub

    ''' <summary>
    ''' Runs dbo.UserSearch with the search box text and the session's userguid, then binds the rows
    ''' to the repeater. The results panel is shown before the query runs, and HasRows picks which
    ''' of the two status labels appears.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim dr As SqlDataReader = Nothing

        Dim cm As New SqlCommand
        With cm
            .CommandText = "dbo.[UserSearch]"
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = SQLConnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@searchinput", SqlDbType.VarChar, 20))
            With .Parameters
                .Item(0).Value = Me.Session.Item("userguid")
                .Item(1).Value = tbSearchUsername.Text
            End With
        End With

        SearchResultsStatusPanel.Visible = True
        Try
            SQLConnection1.Open()
            dr = cm.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If dr.HasRows Then
                lblSelectAUser.Visible = True
                lblNoResults.Visible = False
            Else
                lblSelectAUser.Visible = False
                lblNoResults.Visible = True
            End If

            ' The repeater reads straight from the open reader, so DataBind must finish before
            ' Finally closes the reader and, through CloseConnection, the connection.
            SearchResultRepeater.DataSource = dr
            SearchResultRepeater.DataBind()

        Catch ex As Exception
            Throw
        Finally
            If dr IsNot Nothing Then dr.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Empties every input, including the search box, and resets the company and juvenile flag. It
    ''' also hides the input panel, so callers that want the form shown must call hideshowpanels
    ''' afterwards.
    ''' </summary>
    Private Sub clearfields()
        UserInputPanel.Visible = False
        tbSearchUsername.Text = String.Empty
        tbCitationName.Text = String.Empty
        tbEmployeeID.Text = String.Empty
        tbFirstName.Text = String.Empty
        tbMiddleName.Text = String.Empty
        tbNote.Text = String.Empty
        tbPassword.Text = String.Empty
        tbUserName.Text = String.Empty
        tbHomePhone.Text = String.Empty
        tbCellPhoneNumber.Text = String.Empty
        tbEmergencyContactName.Text = String.Empty
        tbEmergencyNumber.Text = String.Empty
        tbRank.Text = String.Empty
        ddCompany.SelectedValue = -1
        cbJuvenileRestricted.Checked = False
    End Sub

    Private Sub btnClearFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearFields.Click
        clearfields()
    End Sub

    ''' <summary>
    ''' The item's CommandArgument must be a numeric user id. StateBag.Add replaces the existing
    ''' "userid", so a later save updates this user.
    ''' </summary>
    Public Sub SearchResultRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles SearchResultRepeater.ItemCommand
        'Modify user info
        Me.ViewState.Add("userid", Integer.Parse(e.CommandArgument.ToString))
        ' The order of these calls matters. Clearing first stops values from a previous user
        ' lingering where GetUserInfo skips NULL columns. Unlocking after the new id is stored
        ' keeps the username locked.
        clearfields()
        hideshowpanels(UserInputPanel)
        controlsreadonly(False)
        GetUserInfo()
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ' Set on every request after the event handlers have run, and built from the session's
        ' "userguid", so that session value must exist by the time the page renders.
        Me.ddCompany.TableName = "SQL:Exec Companylist " & Me.Session.Item("userguid").ToString
    End Sub

    Private Sub BtnAddUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAddUser.Click
        ' The redirect starts a fresh first request with userid 0, so Page_Load shows an empty
        ' input form with inEditMode set to True.
        Response.Redirect("User.aspx?userid=0")
    End Sub
End Class
