' Lets a user pick a location from a tree and then view, create, change or delete the address and
' contact details stored for it, through four stored procedures. Page_Load shows the selection
' panel on first request, and picking a tree node makes the browser click Go. btnGo_Click loads
' any saved row into the input panel and records in ViewState whether one existed. btnUpdate_Click
' reads that flag to choose insert or update, and Button1_Click reads it to decide whether to
' delete. Every database call is keyed by the session's "userguid" value and the selected location
' id; Page_PreRender also points three frames at media for that location.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports JalteNor
Public Class LocationAddressConfig
    Inherits System.Web.UI.Page

    Private designerPlaceholderDeclaration As Object

    ''' <summary>
    ''' Sent as the itemtype query value of the matching frame in Page_PreRender, so each of the
    ''' three frames asks DigitalMediaFrame.aspx for a different item type under the same location
    ''' id.
    ''' </summary>
    Private floorItemType As Integer = 122
    Private emergencyContactItemType As Integer = 123
    Private hazmatItemType As Integer = 124

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

#Region " User Defined Variables "

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Boilerpate code to populate the 'select location' tree
        ddtLocation.TableName = "location"
        If Not Page.IsPostBack Then
            ' Only the first request sets panel visibility here; after that each button handler
            ' chooses the visible panel, and Visible is carried across postbacks by view state.
            hideshowpanels(pnlLocationSelection)
        End If
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ' -1 is the tree's "nothing selected" value, the same value btnGo_Click refuses. The frame
        ' sources are rebuilt on every render, so they follow the current selection; for location
        ' 57 the floor frame gets
        ' "DigitalMediaFrame.aspx?itemid=57&itemtype=122&em=true&insertsinglemedia=true".
        If Not Me.ddtLocation.SelectedValue = -1 Then

            Dim frame As HtmlControls.HtmlGenericControl
            ' Requires the markup to hold a server control with this id; if FindControl finds
            ' none, frame is Nothing and setting its attribute throws.
            frame = Me.FindControl("frameFloorPlan")
            frame.Attributes.Add("src", "DigitalMediaFrame.aspx?itemid=" & ddtLocation.SelectedValue & "&itemtype=" & floorItemType & "&em=true&insertsinglemedia=true")
            frame = Me.FindControl("frameEmergencyContactInfo")
            frame.Attributes.Add("src", "DigitalMediaFrame.aspx?itemid=" & ddtLocation.SelectedValue & "&itemtype=" & emergencyContactItemType & "&em=true&insertsinglemedia=true")
            frame = Me.FindControl("frameHazmat")
            frame.Attributes.Add("src", "DigitalMediaFrame.aspx?itemid=" & ddtLocation.SelectedValue & "&itemtype=" & hazmatItemType & "&em=true&insertsinglemedia=true")

        End If
    End Sub

    '===============CONTROL STATE ROUTINES

    Private Sub hideshowpanels(ByVal pnl As Web.UI.WebControls.Panel)
        ' Hides both panels before showing the requested one, so exactly one is visible
        ' afterwards; passing Nothing leaves both hidden.
        pnlLocationInput.Visible = False
        pnlLocationSelection.Visible = False
        If Not pnl Is Nothing Then
            pnl.Visible = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Discards the edits without touching the database; the ViewState "existing" flag is left
        ' as it was until the next Go.
        clearfields()
        hideshowpanels(Me.pnlLocationSelection)
    End Sub

    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        If Me.ddtLocation.SelectedValue = -1 Then
            ' With no location chosen, Go does nothing and the input panel stays hidden.
            Exit Sub
        End If
        ' Clearing must come first, because RetrieveLocationAddress skips NULL columns such as
        ' city or phone. Without it, values left from the previously loaded location would stay in
        ' those boxes.
        clearfields()
        RetrieveLocationAddress()
        Me.hideshowpanels(Me.pnlLocationInput)
        ' The script runs after the input panel is rendered and moves the cursor to the element
        ' with id 'tbStreetNumber_Textbox1'.
        RegisterStartupScript("focus", "<script>document.all('tbStreetNumber_Textbox1').focus();</script>")
    End Sub

    '=========================DATABASE

#Region "Database Modifications"
    ''' <summary>
    ''' Removes the saved address for the selected location and session user; only Button1_Click
    ''' calls it, and only when a row was found on load.
    ''' </summary>
    Private Sub DeleteLocationAddress()
        Dim con As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[LocationAddressDelete]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = con
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Location", SqlDbType.Int, 4))
        cmd.Parameters(0).Value = Session("userguid")
        cmd.Parameters(1).Value = ddtLocation.SelectedValue
        ' The connection is opened before the Try, so a failed Open leaves nothing to close; once
        ' open, Finally closes it even if the procedure raises an error.
        con.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            con.Close()
        End Try
    End Sub

    Private Sub clearfields()
        tbStreetNumber.Text = String.Empty
        ' Each dropdown must offer an item whose value is -1, the "no choice" value that the save
        ' methods turn into NULL.
        ddDirection.SelectedValue = -1
        tbStreetName.Text = String.Empty
        ddStreetType.SelectedValue = -1
        tbAppartment.Text = String.Empty
        tbCity.Text = String.Empty
        tbState.Text = String.Empty
        tbZip.Text = String.Empty
        tbPhone.Text = ""
        tbFax.Text = ""
        tbEmail.Text = ""
        chkEmailCaseReports.Checked = False
        chkDispatchCalls.Checked = False
    End Sub

    Private Sub RetrieveLocationAddress()
        ' The heading uses the tree's display text, while the query below uses its SelectedValue.
        lblCurrentLocation.Text = "Address Information For " & ddtLocation.Text
        Dim con As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[LocationAddressGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = con
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Location", SqlDbType.Int, 4))
        cmd.Parameters(0).Value = Session("userguid")
        cmd.Parameters(1).Value = ddtLocation.SelectedValue
        Dim r As SqlDataReader = Nothing
        con.Open()
        Try
        ' CloseConnection makes closing the reader also close the connection; the later con.Close
        ' in Finally then has nothing left to do.
        r = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If r.HasRows Then
            ' Only the first row is read; any further rows returned by the procedure are ignored.
            r.Read()
            ' A NULL column leaves the field at the empty value clearfields gave it.
            If Not r("city") Is DBNull.Value Then
                tbCity.Text = CStr(r("city"))
            End If
            If Not r("state") Is DBNull.Value Then
                tbState.Text = CStr(r("state"))
            End If
            If Not r("zip") Is DBNull.Value Then
                tbZip.Text = CStr(r("zip"))
            End If
            If Not r("Phone") Is DBNull.Value Then
                tbPhone.Text = CStr(r("Phone"))
            End If
            If Not r("Fax") Is DBNull.Value Then
                tbFax.Text = CStr(r("Fax"))
            End If
            If Not r("Email") Is DBNull.Value Then
                tbEmail.Text = CStr(r("Email"))
            End If

            ' IIf returns Object and evaluates both branches, so the column is always read. NULL
            ' text becomes an empty string and a NULL code becomes -1, converted with
            ' Convert.ToInt32 so the dropdown gets an integer. For example, Direction NULL selects
            ' -1, and Direction 3 selects 3.
            tbStreetNumber.Text = IIf(r("StreetNumber") Is DBNull.Value, String.Empty, r("StreetNumber"))
            ddDirection.SelectedValue = Convert.ToInt32(IIf(r("Direction") Is DBNull.Value, -1, r("Direction")))
            tbStreetName.Text = IIf(r("StreetName") Is DBNull.Value, String.Empty, r("StreetName"))
            ddStreetType.SelectedValue = Convert.ToInt32(IIf(r("StreetType") Is DBNull.Value, -1, r("StreetType")))
            tbAppartment.Text = IIf(r("Appartment") Is DBNull.Value, String.Empty, r("Appartment"))
            If Not r("isCaseReport") Is DBNull.Value Then
                chkEmailCaseReports.Checked = CBool(r("isCaseReport"))
            End If
            If Not r("isDispatchCall") Is DBNull.Value Then
                chkDispatchCalls.Checked = CBool(r("isDispatchCall"))
            End If

            ' This flag stays in view state across the postbacks that follow. It sends
            ' btnUpdate_Click to UpdateAddressLocation rather than InsertAddressLocation, and lets
            ' Button1_Click delete.
            Me.ViewState.Add("existing", True)
        Else
            Me.ViewState.Add("existing", False)
        End If
        Finally
            If Not r Is Nothing Then
                r.Close()
            End If
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves over the existing row for this user and location. Empty text boxes are sent as NULL
    ''' rather than an empty string, a dropdown left at -1 is sent as NULL, and each checkbox is
    ''' always sent as bit 1 or 0.
    ''' </summary>
    Private Sub UpdateAddressLocation()
        Dim con As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[LocationAddressUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = con
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@City", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@State", SqlDbType.VarChar, 5))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Zip", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Phone", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Fax", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Email", SqlDbType.VarChar, 2000))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Direction", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@StreetName", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@StreetType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Appartment", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@isCaseReport", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@isDispatchCall", SqlDbType.Bit, 1))
        ' Only these two keys come from outside the form; all the remaining values are read from
        ' the input panel below.
        cmd.Parameters("@fk_User").Value = Session("userguid")
        cmd.Parameters("@fk_Location").Value = ddtLocation.SelectedValue


        With cmd.Parameters
            If Not tbCity.Text = String.Empty Then
                .Item("@City").Value = tbCity.Text
            Else
                .Item("@City").Value = System.DBNull.Value
            End If

            If Not tbState.Text = String.Empty Then
                .Item("@State").Value = tbState.Text
            Else
                .Item("@State").Value = System.DBNull.Value
            End If


            If Not tbZip.Text = String.Empty Then
                .Item("@Zip").Value = tbZip.Text
            Else
                .Item("@Zip").Value = System.DBNull.Value
            End If

            If Not tbPhone.Text = String.Empty Then
                .Item("@Phone").Value = tbPhone.Text
            Else
                .Item("@Phone").Value = System.DBNull.Value
            End If

            If Not tbFax.Text = String.Empty Then
                .Item("@Fax").Value = tbFax.Text
            Else
                .Item("@Fax").Value = System.DBNull.Value
            End If

            If Not tbEmail.Text = String.Empty Then
                .Item("@Email").Value = tbEmail.Text
            Else
                .Item("@Email").Value = System.DBNull.Value
            End If


            If Not tbStreetNumber.Text = String.Empty Then
                .Item("@StreetNumber").Value = tbStreetNumber.Text
            Else
                .Item("@StreetNumber").Value = System.DBNull.Value
            End If


            ' Example: with Direction at -1 and Zip blank, both @Direction and @Zip go to the
            ' procedure as NULL, so a later load shows them empty again.
            If Not ddDirection.SelectedValue = -1 Then
                .Item("@Direction").Value = ddDirection.SelectedValue
            Else
                .Item("@Direction").Value = System.DBNull.Value
            End If

            If Not tbStreetName.Text = String.Empty Then
                .Item("@StreetName").Value = tbStreetName.Text
            Else
                .Item("@StreetName").Value = System.DBNull.Value
            End If


            If Not ddStreetType.SelectedValue = -1 Then
                .Item("@StreetType").Value = ddStreetType.SelectedValue
            Else
                .Item("@StreetType").Value = System.DBNull.Value
            End If

            If Not tbAppartment.Text = String.Empty Then
                .Item("@Appartment").Value = tbAppartment.Text
            Else
                .Item("@Appartment").Value = System.DBNull.Value
            End If
            ' Checkboxes are never NULL: unchecked sends 0, so saving always overwrites both
            ' flags.
            If chkDispatchCalls.Checked Then
                .Item("@isDispatchCall").Value = 1
            Else
                .Item("@isDispatchCall").Value = 0
            End If

            If chkEmailCaseReports.Checked Then
                .Item("@isCaseReport").Value = 1
            Else
                .Item("@isCaseReport").Value = 0
            End If

        End With

        con.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds exactly the same parameters and NULL rules as UpdateAddressLocation, differing only
    ''' in the procedure name. A field added to one must be added to the other, and to
    ''' RetrieveLocationAddress, or inserts and updates will disagree.
    ''' </summary>
    Private Sub InsertAddressLocation()
        Dim con As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[LocationAddressInsert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = con
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@City", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@State", SqlDbType.VarChar, 5))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Zip", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Phone", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Fax", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Email", SqlDbType.VarChar, 2000))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Direction", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@StreetName", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@StreetType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Appartment", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@isCaseReport", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@isDispatchCall", SqlDbType.Bit, 1))
        cmd.Parameters("@fk_User").Value = Session("userguid")
        cmd.Parameters("@fk_Location").Value = ddtLocation.SelectedValue


        With cmd.Parameters
            If Not tbCity.Text = String.Empty Then
                .Item("@City").Value = tbCity.Text
            Else
                .Item("@City").Value = System.DBNull.Value
            End If

            If Not tbState.Text = String.Empty Then
                .Item("@State").Value = tbState.Text
            Else
                .Item("@State").Value = System.DBNull.Value
            End If


            If Not tbZip.Text = String.Empty Then
                .Item("@Zip").Value = tbZip.Text
            Else
                .Item("@Zip").Value = System.DBNull.Value
            End If

            If Not tbPhone.Text = String.Empty Then
                .Item("@Phone").Value = tbPhone.Text
            Else
                .Item("@Phone").Value = System.DBNull.Value
            End If

            If Not tbFax.Text = String.Empty Then
                .Item("@Fax").Value = tbFax.Text
            Else
                .Item("@Fax").Value = System.DBNull.Value
            End If

            If Not tbEmail.Text = String.Empty Then
                .Item("@Email").Value = tbEmail.Text
            Else
                .Item("@Email").Value = System.DBNull.Value
            End If


            If Not tbStreetNumber.Text = String.Empty Then
                .Item("@StreetNumber").Value = tbStreetNumber.Text
            Else
                .Item("@StreetNumber").Value = System.DBNull.Value
            End If


            If Not ddDirection.SelectedValue = -1 Then
                .Item("@Direction").Value = ddDirection.SelectedValue
            Else
                .Item("@Direction").Value = System.DBNull.Value
            End If

            If Not tbStreetName.Text = String.Empty Then
                .Item("@StreetName").Value = tbStreetName.Text
            Else
                .Item("@StreetName").Value = System.DBNull.Value
            End If


            If Not ddStreetType.SelectedValue = -1 Then
                .Item("@StreetType").Value = ddStreetType.SelectedValue
            Else
                .Item("@StreetType").Value = System.DBNull.Value
            End If

            If Not tbAppartment.Text = String.Empty Then
                .Item("@Appartment").Value = tbAppartment.Text
            Else
                .Item("@Appartment").Value = System.DBNull.Value
            End If
            If chkDispatchCalls.Checked Then
                .Item("@isDispatchCall").Value = 1
            Else
                .Item("@isDispatchCall").Value = 0
            End If

            If chkEmailCaseReports.Checked Then
                .Item("@isCaseReport").Value = 1
            Else
                .Item("@isCaseReport").Value = 0
            End If

        End With

        ' As in the other writers, Finally closes the connection whether or not the procedure
        ' succeeds.
        con.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            con.Close()
        End Try
    End Sub
#End Region


    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Page.Validate()
        ' Nothing is saved and the input panel stays open while any validator on the page fails.
        If Page.IsValid Then
            ' If the flag was never set, the ViewState item is Nothing, which compares as False,
            ' so the row is inserted.
            If Me.ViewState.Item("existing") = True Then
                UpdateAddressLocation()
            Else
                InsertAddressLocation()
            End If
            ' On success the form returns to location selection with fields cleared; if the
            ' procedure throws, these lines are skipped and the input panel stays as it was.
            Me.hideshowpanels(Me.pnlLocationSelection)
            clearfields()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Clearing before the delete is harmless, because DeleteLocationAddress reads only the
        ' session user and the tree's selection, not the text boxes.
        clearfields()
        ' The delete runs only when a row was found on load; otherwise this just closes the form.
        If Me.ViewState.Item("existing") = True Then
            DeleteLocationAddress()
        End If
        Me.hideshowpanels(Me.pnlLocationSelection)
    End Sub


    Private Sub ddtLocation_SelectedValueChange(ByVal o As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles ddtLocation.SelectedValueChange
        ' Choosing a tree node makes the browser click Go after the response loads, so the chosen
        ' location's address opens as if Go were pressed. The fixed key means only one such script
        ' is added per response.
        Page.ClientScript.RegisterStartupScript(GetType(String), "navigateEventSearch", _
        "<script language=javascript>" & _
        "document.getElementById('" & Me.btnGo.ClientID & "').click();" & _
        "</script>")

    End Sub
End Class
