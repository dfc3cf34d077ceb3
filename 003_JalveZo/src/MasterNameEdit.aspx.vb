' Edits one person record, the master name, together with its lists: aliases, associates,
' cautions, distinguishing features, other IDs, phones and addresses, plus a read-only list of
' reports that name the person. The record key lives in ViewState("entityId"), where 0 means the
' person is not yet in the database. EnsureEntity inserts the person before any list row is added,
' so each insert procedure gets a real @fk_Entity. Page_Init gives each request a fresh
' connection, which each data method opens and closes in its own Try/Finally while replacing the
' shared sqlCommand field. Full loading happens only on the first request; on postbacks each
' handler rebinds only the list its action changed.
Partial Public Class MasterNameEdit
    Inherits BasePage

    '''<summary>
    '''lblGender control.
    '''</summary>
    Protected WithEvents lblGender As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblRace control.
    '''</summary>
    Protected WithEvents lblRace As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblHeight control.
    '''</summary>
    Protected WithEvents lblHeight As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblWeight control.
    '''</summary>
    Protected WithEvents lblWeight As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblHairColor control.
    '''</summary>
    Protected WithEvents lblHairColor As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblEyecolor control.
    '''</summary>
    Protected WithEvents lblEyecolor As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlGender control.
    '''</summary>
    Protected WithEvents ddlGender As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddlRace control.
    '''</summary>
    Protected WithEvents ddlRace As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''tbHeight control.
    '''</summary>
    Protected WithEvents tbHeight As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbWeight control.
    '''</summary>
    Protected WithEvents tbWeight As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddlHaircolor control.
    '''</summary>
    Protected WithEvents ddlHaircolor As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddlEyeColor control.
    '''</summary>
    Protected WithEvents ddlEyeColor As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''tblGrid control.
    '''</summary>
    Protected WithEvents tblGrid As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''lblDate control.
    '''</summary>
    Protected WithEvents lblDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblContactType control.
    '''</summary>
    Protected WithEvents lblContactType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblReport control.
    '''</summary>
    Protected WithEvents lblReport As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''divGrid control.
    '''</summary>
    Protected WithEvents divGrid As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''dlParent control.
    '''</summary>
    Protected WithEvents dlParent As Global.System.Web.UI.WebControls.DataList

    '''<summary>
    '''pnlAditionalInfo control.
    '''</summary>
    Protected WithEvents pnlAditionalInfo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''FeaturesPanel control.
    '''</summary>
    Protected WithEvents FeaturesPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''FeaturesInputPanel control.
    '''</summary>
    Protected WithEvents FeaturesInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblFeatureType control.
    '''</summary>
    Protected WithEvents lblFeatureType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlDistinguishingFeature control.
    '''</summary>
    Protected WithEvents ddlDistinguishingFeature As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblDescription control.
    '''</summary>
    Protected WithEvents lblDescription As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbFeatureDescription control.
    '''</summary>
    Protected WithEvents tbFeatureDescription As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddFeature control.
    '''</summary>
    Protected WithEvents btnAddFeature As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''FeatureRepeater control.
    '''</summary>
    Protected WithEvents FeatureRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''AssociatesPanel control.
    '''</summary>
    Protected WithEvents AssociatesPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''AssociateInputPanel control.
    '''</summary>
    Protected WithEvents AssociateInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblAssociateType control.
    '''</summary>
    Protected WithEvents lblAssociateType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlAssociateType control.
    '''</summary>
    Protected WithEvents ddlAssociateType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblAssociateName control.
    '''</summary>
    Protected WithEvents lblAssociateName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAssociateName control.
    '''</summary>
    Protected WithEvents tbAssociateName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddAssociate control.
    '''</summary>
    Protected WithEvents btnAddAssociate As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''AssociateRepeater control.
    '''</summary>
    Protected WithEvents AssociateRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''CautionsPanel control.
    '''</summary>
    Protected WithEvents CautionsPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''CautionsInputPanel control.
    '''</summary>
    Protected WithEvents CautionsInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblCautionType control.
    '''</summary>
    Protected WithEvents lblCautionType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlCautionType control.
    '''</summary>
    Protected WithEvents ddlCautionType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblNote control.
    '''</summary>
    Protected WithEvents lblNote As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbCaution control.
    '''</summary>
    Protected WithEvents tbCaution As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddCaution control.
    '''</summary>
    Protected WithEvents btnAddCaution As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''CautionRepeater control.
    '''</summary>
    Protected WithEvents CautionRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''AliasPanel control.
    '''</summary>
    Protected WithEvents AliasPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''AliasInputPanel control.
    '''</summary>
    Protected WithEvents AliasInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblNameType control.
    '''</summary>
    Protected WithEvents lblNameType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlAliasType control.
    '''</summary>
    Protected WithEvents ddlAliasType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblName control.
    '''</summary>
    Protected WithEvents lblName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAliasName control.
    '''</summary>
    Protected WithEvents tbAliasName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddAlias control.
    '''</summary>
    Protected WithEvents btnAddAlias As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''AliasRepeater control.
    '''</summary>
    Protected WithEvents AliasRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''PanelOtherIDS control.
    '''</summary>
    Protected WithEvents PanelOtherIDS As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''OtherIDSInputPanel control.
    '''</summary>
    Protected WithEvents OtherIDSInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblOtherIdType control.
    '''</summary>
    Protected WithEvents lblOtherIdType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddOtherIDSType control.
    '''</summary>
    Protected WithEvents ddOtherIDSType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblOtherIDNumber control.
    '''</summary>
    Protected WithEvents lblOtherIDNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbOtherIDS control.
    '''</summary>
    Protected WithEvents tbOtherIDS As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddOtherIDS control.
    '''</summary>
    Protected WithEvents btnAddOtherIDS As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''OtherIDSRepeater control.
    '''</summary>
    Protected WithEvents OtherIDSRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''btnSave control.
    '''</summary>
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnCancel control.
    '''</summary>
    Protected WithEvents btnCancel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblMessage control.
    '''</summary>
    Protected WithEvents lblMessage As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Indica si el nombre seleccionado es el nombre maestro del registro
    ''' </summary>
    Public Property IsMasterName() As String
        Get
            ' The flag is kept as a string in view state so it survives postbacks, and Page_Load
            ' sets it to "True" on the first request.
            If ViewState("IsMasterName") <> Nothing Then
                Return ViewState("IsMasterName").ToString
            Else
                ' An absent view-state key comes back as Nothing, so before the first assignment
                ' the property yields an empty string rather than failing on ToString.
                Return String.Empty
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("IsMasterName") = Value
        End Set
    End Property

    ''' <summary>
    ''' Init runs on every request, including postbacks, so each request gets its own connection
    ''' object.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        ' sqlConnection and sqlCommand are shared by all the data methods here. Each method opens
        ' this one connection and must leave it closed before the next method runs, because they
        ' all reuse the same object within the request.
        sqlConnection = New SqlClient.SqlConnection
        ' The connection string is read from application-wide state under the key
        ' SQLConnectionString, not from anything in this page.
        sqlConnection.ConnectionString = CStr(Application("SQLConnectionString"))

    End Sub

    ''' <summary>
    ''' The empty override replaces the base page's PreInit method for this page, so none of that
    ''' base PreInit work runs here.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' MasterNameEdit.aspx?entityid=N opens a master name; without it the page starts a new one, which is saved
    ''' at the first Save or Add.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load runs before any click handler, so a warning shown on an earlier response disappears
        ' unless btnAddAddress_Click sets it visible again in this request.
        lblAddressMessage.Visible = False
        If Not IsPostBack Then
            lblMessage.Text = String.Empty
            ' 0 is the "new person" marker that SaveEntity and EnsureEntity test. It is set before
            ' the query string is read, so a missing entityid leaves it in place.
            ViewState("entityId") = 0
            IsMasterName = "True"
            If Not Request.Params("entityid") Is Nothing Then
                ' CInt throws on a non-numeric entityid, so the link must carry an integer key.
                ViewState("entityId") = CInt(Request.Params("entityid"))
                LoadEntity()
            End If
            ' The list loaders also run for a new person, in which case their procedures receive
            ' key 0.
            databindrepeaters()
            LoadPhoneData()
            LoadAddressData()
            ' Postbacks skip this whole block. After an action, only the list that action touched
            ' is rebound, by its own handler.
            LoadContactHistory()
        End If
    End Sub

#Region "Entity"
    ''' <summary>
    ''' Fills the name and description fields from dbo.[EntityGet].
    ''' </summary>
    Private Sub LoadEntity()
        ' Each read sends the session's user key as @fk_User along with the entity key.
        ' GetEntityAddress is the only procedure on this page called without @fk_User.
        sqlCommand = New SqlClient.SqlCommand("dbo.[EntityGet]", sqlConnection)
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        sqlCommand.Parameters.Add(New SqlClient.SqlParameter("@pk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityId")
        Try
            sqlConnection.Open()
            Dim reader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()
            ' Only the first row is read. If the procedure returns none, every field keeps
            ' whatever it already held.
            If reader.Read() Then
                tbFirstName.Text = reader("FirstName").ToString()
                tbMiddleName.Text = reader("MiddleName").ToString()
                tbLastName.Text = reader("LastName").ToString()
                ' The age label is filled only alongside a date of birth. For a person without
                ' one, lblPersonAge keeps its current text.
                If Not reader("DateOfBirth") Is DBNull.Value Then
                    dateDOB.xDate = CDate(reader("DateOfBirth"))
                    lblPersonAge.Text = reader("Age").ToString()
                End If
                ' A drop-down is set only for a non-null key. A null leaves it on its current
                ' choice, which for a fresh page is whatever the control starts with.
                If Not reader("fk_Gender") Is DBNull.Value Then ddlGender.SelectedValue = reader("fk_Gender")
                If Not reader("fk_Race") Is DBNull.Value Then ddlRace.SelectedValue = reader("fk_Race")
                If Not reader("fk_HairColor") Is DBNull.Value Then ddlHaircolor.SelectedValue = reader("fk_HairColor")
                If Not reader("fk_EyeColor") Is DBNull.Value Then ddlEyeColor.SelectedValue = reader("fk_EyeColor")
                ' ToString turns a database null into an empty text box, so missing height, weight
                ' and the text fields all show as blank.
                tbHeight.Text = reader("Height").ToString()
                tbWeight.Text = reader("Weight").ToString()
                tbDriversLicense.Text = reader("DriversLicenseNumber").ToString()
                tbDriversLicenseState.Text = reader("DriversLicenseState").ToString()
                tbSSNumber.Text = reader("SSNumber").ToString()
                txtEmail.Text = reader("Email").ToString()
            End If
            reader.Close()
        Finally
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The value of a drop-down, DBNull for its empty choice (-1).
    ''' </summary>
    Private Function DropDownValue(ByVal ddl As JalteNor.ZENMERELDropDown) As Object
        ' A drop-down left on -1 gives DBNull, so the procedure receives SQL NULL. Any other
        ' choice is passed as its SelectedValue string and converted by the Int parameter when the
        ' command runs.
        If ddl.SelectedValue = -1 Then
            Return DBNull.Value
        End If
        Return ddl.SelectedValue
    End Function

    ''' <summary>
    ''' Inserts the master name (dbo.[EntityInsert], no report) or updates it (dbo.[EntityUpdate]) from the page's fields.
    ''' </summary>
    Private Sub SaveEntity()
        ' isNew selects both the procedure and its extra parameters. An insert sends the type,
        ' record date and a new GUID; an update sends the existing key instead.
        Dim isNew As Boolean = (CInt(ViewState("entityId")) = 0)
        sqlCommand = New SqlClient.SqlCommand(If(isNew, "dbo.[EntityInsert]", "dbo.[EntityUpdate]"), sqlConnection)
        sqlCommand.CommandType = CommandType.StoredProcedure
        With sqlCommand.Parameters
            .Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
            If isNew Then
                ' The entity type 100 is sent in both branches, named @fk_EntityType on insert and
                ' @pk_EntityType on update.
                .Add(New SqlClient.SqlParameter("@fk_EntityType", SqlDbType.Int, 4)).Value = 100
                .Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8)).Value = ZENMERELGlobals.GetClientDate
                ' A fresh GUID is generated on every insert, so two inserts never share a ProxyID.
                .Add(New SqlClient.SqlParameter("@ProxyID", SqlDbType.UniqueIdentifier, 16)).Value = Guid.NewGuid()
            Else
                .Add(New SqlClient.SqlParameter("@pk_entity", SqlDbType.Int, 4)).Value = ViewState("entityId")
                .Add(New SqlClient.SqlParameter("@pk_EntityType", SqlDbType.Int, 4)).Value = 100
            End If
            ' Only the three name fields are trimmed. The license, SSN and email boxes are sent
            ' exactly as typed.
            .Add(New SqlClient.SqlParameter("@FirstName", SqlDbType.VarChar, 50)).Value = tbFirstName.Text.Trim
            .Add(New SqlClient.SqlParameter("@MiddleName", SqlDbType.VarChar, 50)).Value = tbMiddleName.Text.Trim
            .Add(New SqlClient.SqlParameter("@LastName", SqlDbType.VarChar, 50)).Value = tbLastName.Text.Trim
            ' An empty date control sends NULL. Otherwise the date goes as text in month/day/year
            ' order without leading zeros, so 5 March 1980 is sent as 3/5/1980.
            .Add(New SqlClient.SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50)).Value = If(dateDOB.xIsEmpty, DBNull.Value, CObj(dateDOB.xDate.ToString("M/d/yyyy")))
            .Add(New SqlClient.SqlParameter("@fk_Gender", SqlDbType.Int, 4)).Value = DropDownValue(ddlGender)
            .Add(New SqlClient.SqlParameter("@fk_Race", SqlDbType.Int, 4)).Value = DropDownValue(ddlRace)
            .Add(New SqlClient.SqlParameter("@fk_HairColor", SqlDbType.Int, 4)).Value = DropDownValue(ddlHaircolor)
            .Add(New SqlClient.SqlParameter("@fk_EyeColor", SqlDbType.Int, 4)).Value = DropDownValue(ddlEyeColor)
            ' The helper's -1 result is sent as NULL, and the conversion runs twice: once for the
            ' test and once for the value. An entered height of -1 is therefore stored as NULL as
            ' well.
            .Add(New SqlClient.SqlParameter("@Height", SqlDbType.Int, 4)).Value = If(ZENMERELGlobals.ConvertToInteger(tbHeight.Text) = -1, DBNull.Value, CObj(ZENMERELGlobals.ConvertToInteger(tbHeight.Text)))
            ' Weight follows the same -1 rule as height, but as a Decimal parameter with no size
            ' given.
            .Add(New SqlClient.SqlParameter("@Weight", SqlDbType.Decimal)).Value = If(ZENMERELGlobals.ConvertToDecimal(tbWeight.Text) = -1, DBNull.Value, CObj(ZENMERELGlobals.ConvertToDecimal(tbWeight.Text)))
            .Add(New SqlClient.SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50)).Value = tbDriversLicense.Text
            .Add(New SqlClient.SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50)).Value = tbDriversLicenseState.Text
            .Add(New SqlClient.SqlParameter("@SSNumber", SqlDbType.VarChar, 40)).Value = tbSSNumber.Text
            .Add(New SqlClient.SqlParameter("@Email", SqlDbType.VarChar, 150)).Value = txtEmail.Text
            .Add(New SqlClient.SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50)).Value = ZENMERELGlobals.EncryptionKey
        End With
        Try
            sqlConnection.Open()
            If isNew Then
                ' The insert returns the new key as a scalar. Storing it makes later saves take
                ' the update branch and gives list rows their @fk_Entity. If no row comes back,
                ' ExecuteScalar yields Nothing, CInt turns that into 0, and the page stays in
                ' new-person mode.
                ViewState("entityId") = CInt(sqlCommand.ExecuteScalar())
            Else
                sqlCommand.ExecuteNonQuery()
            End If
        Finally
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A list row needs its person: a new one is saved first.
    ''' </summary>
    Private Sub EnsureEntity()
        ' Every Add handler calls this before writing its row. A person who already has a key is
        ' not saved again, so an Add does not write pending edits to the person's own fields; only
        ' btnSave does.
        If CInt(ViewState("entityId")) = 0 Then
            SaveEntity()
        End If
    End Sub

    ''' <summary>
    ''' Runs one insert or delete procedure of the person's lists with @fk_User and the given name/value pairs.
    ''' </summary>
    Private Sub ExecuteListProcedure(ByVal procedure As String, ByVal ParamArray nameValues() As Object)
        ' The procedure name is wrapped as dbo.[name]. Every caller on this page passes a fixed
        ' literal.
        sqlCommand = New SqlClient.SqlCommand("dbo.[" & procedure & "]", sqlConnection)
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        ' nameValues alternates name and value: ("@fk_Entity", 12, "@Name", "X") adds two
        ' parameters after @fk_User. An odd count would make nameValues(i + 1) run past the end on
        ' the last name.
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            ' AddWithValue infers each SQL type from the .NET value, so a DBNull from
            ' DropDownValue becomes a NULL argument.
            sqlCommand.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
        Next
        Try
            sqlConnection.Open()
            sqlCommand.ExecuteNonQuery()
        Finally
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Only the person's own fields are written here; list rows were already stored by their
        ' Add buttons.
        SaveEntity()
        lblMessage.Text = "The master name has been saved."
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Leaving discards unsaved field edits. A person created by EnsureEntity and any list rows
        ' added stay in the database.
        Response.Redirect("EntitySearchMain.aspx")
    End Sub
#End Region

#Region "Lists"
    Private Sub btnAddAlias_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddAlias.Click
        ' EnsureEntity must run first. The argument list below reads ViewState("entityId") only
        ' after it, so a new person's key is already in place.
        EnsureEntity()
        ExecuteListProcedure("EntityOtherNamesInsert", "@fk_Entity", ViewState("entityId"), "@fk_OtherNameType", DropDownValue(ddlAliasType), "@Name", tbAliasName.Text)
        ' Only the text box is cleared. The type drop-down keeps its choice for the next entry.
        tbAliasName.Text = String.Empty
        databindrepeaters()
    End Sub

    Private Sub btnAddAssociate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddAssociate.Click
        EnsureEntity()
        ' Same pattern as the alias add, with the associate type and name as the row's values.
        ExecuteListProcedure("EntityKnownAssociateInsert", "@fk_Entity", ViewState("entityId"), "@fk_KnownAssociateType", DropDownValue(ddlAssociateType), "@Associate", tbAssociateName.Text)
        tbAssociateName.Text = String.Empty
        databindrepeaters()
    End Sub

    Private Sub btnAddCaution_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCaution.Click
        EnsureEntity()
        ' Same pattern again: caution type plus the free-text note.
        ExecuteListProcedure("EntityCautionInsert", "@fk_Entity", ViewState("entityId"), "@fk_CautionType", DropDownValue(ddlCautionType), "@Note", tbCaution.Text)
        tbCaution.Text = String.Empty
        databindrepeaters()
    End Sub

    Private Sub btnAddFeature_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddFeature.Click
        EnsureEntity()
        ' The feature drop-down's value goes as @fk_DistinguishingFeature, with the description
        ' text beside it.
        ExecuteListProcedure("EntityDistinguishingFeaturesInsert", "@fk_Entity", ViewState("entityId"), "@fk_DistinguishingFeature", DropDownValue(ddlDistinguishingFeature), "@Description", tbFeatureDescription.Text)
        tbFeatureDescription.Text = String.Empty
        databindrepeaters()
    End Sub

    Private Sub btnAddOtherIDS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddOtherIDS.Click
        EnsureEntity()
        ' The ID type comes from ddOtherIDSType and the number text goes as @Number.
        ExecuteListProcedure("EntityOtherIDInsert", "@fk_Entity", ViewState("entityId"), "@fk_IDNumberType", DropDownValue(ddOtherIDSType), "@Number", tbOtherIDS.Text)
        tbOtherIDS.Text = String.Empty
        databindrepeaters()
    End Sub

    Private Sub btnAddPhone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddPhone.Click
        EnsureEntity()
        ' Phones take a third value, the extension. Both boxes are cleared afterwards, and only
        ' the phone list is reloaded, through LoadPhoneData.
        ExecuteListProcedure("EntityPhoneInsert", "@fk_Entity", ViewState("entityId"), "@fk_PhoneType", DropDownValue(ddlPhoneType), "@PhoneNumber", tbPhoneNumber.Text, "@Extension", tbPhoneExt.Text)
        tbPhoneNumber.Text = String.Empty
        tbPhoneExt.Text = String.Empty
        LoadPhoneData()
    End Sub

    ''' <summary>
    ''' Each list's Delete button carries the row's key as its CommandArgument.
    ''' </summary>
    Private Sub AliasRepeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles AliasRepeater.ItemCommand
        ' Only the Delete command is acted on; any other command from a row is ignored. The delete
        ' sends just the row key and @fk_User, not the person's key.
        If e.CommandName = "Delete" Then
            ExecuteListProcedure("EntityOtherNamesDelete", "@pk_EntityOtherNames", CInt(e.CommandArgument))
            databindrepeaters()
        End If
    End Sub

    Private Sub AssociateRepeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles AssociateRepeater.ItemCommand
        If e.CommandName = "Delete" Then
            ' Same delete pattern, keyed by the associate row's id.
            ExecuteListProcedure("EntityKnownAssociateDelete", "@pk_EntityKnownAssociate", CInt(e.CommandArgument))
            databindrepeaters()
        End If
    End Sub

    Private Sub CautionRepeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles CautionRepeater.ItemCommand
        If e.CommandName = "Delete" Then
            ' Same delete pattern for cautions, keyed by the caution row's id.
            ExecuteListProcedure("EntityCautionDelete", "@pk_EntityUseCaution", CInt(e.CommandArgument))
            databindrepeaters()
        End If
    End Sub

    Private Sub FeatureRepeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles FeatureRepeater.ItemCommand
        If e.CommandName = "Delete" Then
            ' Same delete pattern for distinguishing features.
            ExecuteListProcedure("EntityDistinguishingFeaturesDelete", "@pk_EntityDistinguishingFeatures", CInt(e.CommandArgument))
            databindrepeaters()
        End If
    End Sub

    Private Sub OtherIDSRepeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles OtherIDSRepeater.ItemCommand
        If e.CommandName = "Delete" Then
            ' Same delete pattern for other IDs.
            ExecuteListProcedure("EntityOtherIDDelete", "@pk_EntityOtherID", CInt(e.CommandArgument))
            databindrepeaters()
        End If
    End Sub

    Private Sub PhoneRepeater_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles PhoneRepeater.ItemCommand
        If e.CommandName = "Delete" Then
            ' Phones are reloaded through LoadPhoneData rather than with the other lists.
            ExecuteListProcedure("EntityPhoneDelete", "@pk_EntityPhone", CInt(e.CommandArgument))
            LoadPhoneData()
        End If
    End Sub

    ''' <summary>
    ''' The same rule as the other lists' PreRender handlers: with entityFrom=C the rows' buttons are disabled.
    ''' </summary>
    Private Sub PhoneRepeater_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles PhoneRepeater.PreRender
        For I As Integer = 0 To PhoneRepeater.Items.Count - 1
            ' entityFrom is read from the current request on every render, and the test is
            ' repeated for each row.
            If Request.Params("entityFrom") = "C" Then
                ' Controls(1) must be the row's Button, because DirectCast throws if the item
                ' template places anything else at that index.
                DirectCast(PhoneRepeater.Items(I).Controls(1), System.Web.UI.WebControls.Button).Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Binds the repeater straight to a data reader, so DataBind must finish while the reader and
    ''' connection are still open.
    ''' </summary>
    Private Sub LoadPhoneData()
        sqlCommand = New SqlClient.SqlCommand("dbo.[EntityPhoneList]", sqlConnection)
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        sqlCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityId")
        Try
            sqlConnection.Open()
            Dim reader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()
            PhoneRepeater.DataSource = reader
            PhoneRepeater.DataBind()
            ' The reader is closed only after DataBind has consumed it, then Finally closes the
            ' connection.
            reader.Close()
        Finally
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
    End Sub
#End Region

#Region "Address"
    Private Sub LoadAddressData()
        sqlCommand = New SqlClient.SqlCommand("dbo.[GetEntityAddress]", sqlConnection)
        sqlCommand.CommandType = CommandType.StoredProcedure
        ' Only the entity key is sent; this procedure takes no @fk_User.
        sqlCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityId")
        Try
            sqlConnection.Open()
            Dim reader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()
            rptAddressList.DataSource = reader
            rptAddressList.DataBind()
            reader.Close()
        Finally
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
    End Sub

    Private Sub DeleteContactAddress(ByVal addressId As Integer)
        ' Shared by the Delete command and by the delete-then-insert edit in btnAddAddress_Click.
        ExecuteListProcedure("EntityAddressDelete", "@pk_EntityAddress", addressId)
    End Sub

    ''' <summary>
    ''' Saves the address through dbo.[InsertEntityAddress]; with EntityId set (an address opened for editing) the old
    ''' address is deleted first. The caution is sent only when its box is checked.
    ''' </summary>
    Private Sub btnAddAddress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddAddress.Click
        ' The address is refused when every text box is blank and both street drop-downs are on
        ' -1. The address type and caution are not checked, so an address with only a type chosen
        ' is still refused.
        If tbStreetNumber.Text.Trim = "" And tbStreetName.Text.Trim = "" And ddlStreetDirection.SelectedValue = -1 And ddlStreetType.SelectedValue = -1 And tbAptSte.Text.Trim = "" And tbCity.Text.Trim = "" And tbState.Text.Trim = "" And tbZip.Text.Trim = "" Then
            lblAddressMessage.Text = " At least one field needs to be entered: (Street Number,Direction,Street Name,Street Type,Apartment,City,State,Zip)"
            lblAddressMessage.Visible = True
            Exit Sub
        End If
        ' The person is created only after validation passes, so a refused address never inserts a
        ' new person.
        EnsureEntity()
        ' An edit is done as delete-then-insert. The id stored by the Edit command is deleted and
        ' the attribute removed, so the next Add is a plain insert. Attributes of a web control
        ' are kept in view state, which is why the id set on an earlier postback is still present
        ' here.
        If Not btnAddAddress.Attributes("EntityId") Is Nothing Then
            DeleteContactAddress(CInt(btnAddAddress.Attributes("EntityId")))
            btnAddAddress.Attributes.Remove("EntityId")
        End If
        sqlCommand = New SqlClient.SqlCommand("dbo.[InsertEntityAddress]", sqlConnection)
        sqlCommand.CommandType = CommandType.StoredProcedure
        With sqlCommand.Parameters
            .Add(New SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityId")
            .Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
            .Add(New SqlClient.SqlParameter("@StreetNumber", SqlDbType.VarChar, 50)).Value = tbStreetNumber.Text
            .Add(New SqlClient.SqlParameter("@StreetName", SqlDbType.VarChar, 200)).Value = tbStreetName.Text
            .Add(New SqlClient.SqlParameter("@StreetType", SqlDbType.Int, 4)).Value = DropDownValue(ddlStreetType)
            .Add(New SqlClient.SqlParameter("@Direction", SqlDbType.Int, 4)).Value = DropDownValue(ddlStreetDirection)
            .Add(New SqlClient.SqlParameter("@Apartment", SqlDbType.VarChar, 50)).Value = tbAptSte.Text
            .Add(New SqlClient.SqlParameter("@City", SqlDbType.VarChar, 50)).Value = tbCity.Text
            .Add(New SqlClient.SqlParameter("@State", SqlDbType.VarChar, 10)).Value = tbState.Text
            .Add(New SqlClient.SqlParameter("@Zip", SqlDbType.VarChar, 20)).Value = tbZip.Text
            .Add(New SqlClient.SqlParameter("@fk_AddressType", SqlDbType.Int)).Value = DropDownValue(ddlAddressType)
            ' The caution text is sent only when the box is checked. Text typed with the box
            ' unchecked is dropped as NULL.
            .Add(New SqlClient.SqlParameter("@Caution", SqlDbType.VarChar, 200)).Value = If(chkHasCaution.Checked, CObj(tbAddressCaution.Text), DBNull.Value)
            ' Every address saved from this page is flagged to print on reports.
            .Add(New SqlClient.SqlParameter("@PrintOnReport", SqlDbType.Bit)).Value = True
        End With
        Try
            sqlConnection.Open()
            ' -1 is an address the person already has.
            If sqlCommand.ExecuteScalar().ToString() = "-1" Then
                lblAddressMessage.Text = "Contact address has already been added  "
                lblAddressMessage.Visible = True
            End If
        Finally
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
        ' The form is cleared whether or not the procedure reported a duplicate.
        tbStreetNumber.Text = ""
        tbStreetName.Text = ""
        ddlStreetDirection.SelectedValue = "-1"
        ddlStreetType.SelectedValue = "-1"
        ddlAddressType.SelectedValue = "-1"
        tbAptSte.Text = ""
        tbCity.Text = ""
        tbState.Text = ""
        tbZip.Text = ""
        chkHasCaution.Checked = False
        tbAddressCaution.Text = ""
        LoadAddressData()
    End Sub

    ''' <summary>
    ''' Edit puts the address back in the fields and marks btnAddAddress with its id; Delete removes it.
    ''' </summary>
    Private Sub rptAddressList_ItemCommand(ByVal source As Object, ByVal e As DataListCommandEventArgs) Handles rptAddressList.ItemCommand
        ' CommandArgument is converted before the command name is checked, so every command raised
        ' by the list must carry an integer argument.
        Dim addressId As Integer = CInt(e.CommandArgument)
        If e.CommandName = "Delete" Then
            DeleteContactAddress(addressId)
            LoadAddressData()
        ElseIf e.CommandName = "Edit" Then
            ' Edit re-reads the person's whole address list and copies the row whose key matches.
            ' If none matches, the fields and btnAddAddress's attribute stay unchanged.
            sqlCommand = New SqlClient.SqlCommand("dbo.[GetEntityAddress]", sqlConnection)
            sqlCommand.CommandType = CommandType.StoredProcedure
            sqlCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityId")
            Try
                sqlConnection.Open()
                Dim reader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()
                While reader.Read()
                    If CInt(reader("pk_EntityAddress")) = addressId Then
                        tbStreetNumber.Text = reader("StreetNumber").ToString()
                        tbStreetName.Text = reader("StreetName").ToString()
                        If Not reader("fk_StreetType") Is DBNull.Value Then ddlStreetType.SelectedValue = reader("fk_StreetType")
                        If Not reader("fk_Direction") Is DBNull.Value Then ddlStreetDirection.SelectedValue = reader("fk_Direction")
                        If Not reader("fk_AddressType") Is DBNull.Value Then ddlAddressType.SelectedValue = reader("fk_AddressType")
                        tbAptSte.Text = reader("Apartment").ToString()
                        tbCity.Text = reader("City").ToString()
                        tbState.Text = reader("State").ToString()
                        tbZip.Text = reader("Zip").ToString()
                        ' The checkbox reflects only whether Caution is null, so an empty-string
                        ' caution still shows as checked.
                        chkHasCaution.Checked = Not reader("Caution") Is DBNull.Value
                        tbAddressCaution.Text = reader("Caution").ToString()
                        ' Marks the pending edit. The next Add click deletes this address before
                        ' inserting the edited one.
                        btnAddAddress.Attributes("EntityId") = addressId.ToString()
                    End If
                End While
                reader.Close()
            Finally
                sqlConnection.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' An address with a caution shows it; with entityFrom=C the row's buttons are disabled.
    ''' </summary>
    Private Sub rptAddressList_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles rptAddressList.ItemDataBound
        ' Header, footer and separator items carry no data item, so only Item and AlternatingItem
        ' rows are touched.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            ' The caution label is shown exactly when the row's Caution is not null.
            CType(e.Item.FindControl("lblCaution"), Label).Visible = Not DataBinder.Eval(e.Item.DataItem, "Caution") Is DBNull.Value
            If Request.Params("entityFrom") = "C" Then
                ' FindControl must find both buttons in the item template, or the cast result is
                ' Nothing and setting Enabled throws.
                CType(e.Item.FindControl("btnEditAddress"), Button).Enabled = False
                CType(e.Item.FindControl("btnDeleteAddress"), Button).Enabled = False
            End If
        End If
    End Sub
#End Region

#Region "Contact history"
    ''' <summary>
    ''' The reports that name this person (dbo.[EntityContactHistory]); the grid is shown only when there are some.
    ''' </summary>
    Private Sub LoadContactHistory()
        ' Sends the user and entity keys. For a new person the key is 0.
        sqlCommand = New SqlClient.SqlCommand("dbo.[EntityContactHistory]", sqlConnection)
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        sqlCommand.Parameters.Add(New SqlClient.SqlParameter("@pk_Entity", SqlDbType.Int, 4)).Value = ViewState("entityId")
        Try
            sqlConnection.Open()
            Dim reader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()
            dlParent.DataSource = reader
            dlParent.DataBind()
            reader.Close()
        Finally
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
        ' Items.Count is read after binding, so it reflects the rows actually returned. tblGrid
        ' then follows divGrid, so both hide together.
        divGrid.Visible = dlParent.Items.Count > 0
        tblGrid.Visible = divGrid.Visible
    End Sub

    ''' <summary>
    ''' Each report links to its page, as the warrant report list does.
    ''' </summary>
    Private Sub dlParent_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles dlParent.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            ' When a DataList is bound to a SqlDataReader, each DataItem is a DbDataRecord, which
            ' is why this cast holds. Binding dlParent to another kind of source would break it.
            Dim report As System.Data.Common.DbDataRecord = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)
            ' The link is built from two columns: ReportUrlName "Incident" with pk_Report 42 gives
            ' Reporting/IncidentMain.aspx?reportid=42.
            CType(e.Item.FindControl("hlReport"), HyperLink).NavigateUrl = "Reporting/" & report("ReportUrlName").ToString() & "Main.aspx?reportid=" & report("pk_Report").ToString()
        End If
    End Sub
#End Region

End Class
