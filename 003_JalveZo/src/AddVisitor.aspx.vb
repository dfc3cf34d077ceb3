''' <summary>
''' Checks a visitor (the person of ?PID=, kept in editedPersonId) in: whom and where the visit goes,
''' the expected arrival and departure, the reason, the vehicles and the photo. Check In records the
''' visit (OLRVisit, which FrequentVisitorDetails lists) and Check Out its departure time; both can be
''' undone. The photo comes from the capture page (006_TorlaDex), which posts its snapshot to the
''' site's CustomHttpHandler and hands the stored name to FileUploadComplete in the page's script.
''' </summary>
Partial Public Class AddVisitor
    Inherits BasePage

    ' The designer file lacks the vehicle make list of RadVehicleMake.
    Protected WithEvents ddVehicleMake As JalteNor.ZENMERELDropDown

    ''' <summary>The absolute URL the capture page posts its snapshot to (its UrlForUpload).</summary>
    Protected ReadOnly Property UploadUrl() As String
        Get
            Return JalteNor.ZENMERELGlobals.GetApplicationBaseUrl & "CustomHttpHandler.ashx?RequestType=" & CInt(CustomHttpHandlerRequestType.VisitorRegistrationImageSave)
        End Get
    End Property

    ' The visit checked in on this page, 0 before check-in.
    Private Property VisitId() As Integer
        Get
            Return CInt(If(ViewState("VisitId"), 0))
        End Get
        Set(ByVal value As Integer)
            ViewState("VisitId") = value
        End Set
    End Property

    ' The vehicles entered, kept across postbacks until check-in saves them.
    Private ReadOnly Property Vehicles() As DataTable
        Get
            If ViewState("Vehicles") Is Nothing Then
                Dim dt As New DataTable("Vehicles")
                For Each c As String In New String() {"Plate", "State", "VehicleYear", "Model", "fk_VehicleMake", "fk_VehicleColor"}
                    dt.Columns.Add(c)
                Next
                ViewState("Vehicles") = dt
            End If
            Return CType(ViewState("Vehicles"), DataTable)
        End Get
    End Property

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            CType(Master, MasterPageModule).WindowTitle = "Add Visitor"
            editedPersonId.Value = Request.QueryString("PID")
            Dim cmd As SqlClient.SqlCommand = NewCommand("VisitorPersonGet")
            cmd.Parameters.AddWithValue("@pk_Person", CInt(Val(editedPersonId.Value)))
            Dim name As Object = Execute(cmd, True)
            editedPersonExists.Value = If(name Is Nothing, "0", "1")
            lblVisitingInfo.Text = "Visiting information for " & Convert.ToString(name)
            ShowState(False, False)
            BindVehicles()
        End If
    End Sub

#Region "Data"
    ' The date of a date box with the time of its time box; DBNull when no date is entered.
    Private Shared Function DateAndTime(ByVal d As ZENMERELDatePicker, ByVal t As ZENMERELNewTimePicker) As Object
        If d.xIsEmpty Then Return DBNull.Value
        Return d.xDate.Date + If(t.xIsEmpty, TimeSpan.Zero, t.xDateTime.TimeOfDay)
    End Function

    ' The visit's details, as check-in and save send them.
    Private Sub AddVisitParameters(ByVal cmd As SqlClient.SqlCommand)
        With cmd.Parameters
            .AddWithValue("@fk_Department", ddlVisitingWhoDepartment.SelectedValue)
            .AddWithValue("@VisitingPhone", tbVisitingWhoPhoneNo.Text)
            .AddWithValue("@fk_CheckedInLocation", ddTreeCheckedInLocation.SelectedValue)
            .AddWithValue("@fk_Location", ddTreeDestinationLocation.SelectedValue)
            .AddWithValue("@ReasonToVisit", txtReasonToVisit.Text)
            .AddWithValue("@EstimatedArrival", DateAndTime(dtDateofArrival, dtTimeofArrival))
            .AddWithValue("@EstimatedDeparture", DateAndTime(dtDateofDeparture, dtTimeofDeparture))
            .AddWithValue("@IsParkingNeeded", chkNeedParking.Checked)
            .AddWithValue("@CapturedImage", hidCapturedImageID.Value)
            .AddWithValue("@ScannedImage", hidScannedImageID.Value)
        End With
    End Sub

    ' Which buttons apply: check in before the visit exists, then check out or undo check-in, and
    ' after check-out its undo.
    Private Sub ShowState(ByVal checkedIn As Boolean, ByVal checkedOut As Boolean)
        btnCheckIn.Visible = Not checkedIn
        btnUndoCheckIn.Visible = checkedIn And Not checkedOut
        btnCheckOut.Visible = checkedIn And Not checkedOut
        btnUndoCheckOut.Visible = checkedOut
        btnPersonalInfoSave.Visible = checkedIn
        btnPersonalInfoCancel.Visible = checkedIn
    End Sub

    Private Sub BindVehicles()
        VehiclePanel.Visible = chkNeedParking.Checked Or Vehicles.Rows.Count > 0
        grid_VehicleInformation.DataSource = Vehicles
        grid_VehicleInformation.DataBind()
    End Sub
#End Region

#Region "Check in and out"
    Private Sub btnCheckIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCheckIn.Click
        AddTypedVehicle()
        Dim cmd As SqlClient.SqlCommand = NewCommand("OLRVisitCheckIn")
        cmd.Parameters.AddWithValue("@fk_User", Session("userguid"))
        cmd.Parameters.AddWithValue("@fk_Group", CInt(Val(Request.QueryString("groupid"))))
        cmd.Parameters.AddWithValue("@fk_Person", CInt(editedPersonId.Value))
        AddVisitParameters(cmd)
        VisitId = CInt(Execute(cmd, True))
        For Each row As DataRow In Vehicles.Rows
            Dim v As SqlClient.SqlCommand = NewCommand("OLRVisitVehicleInsert")
            v.Parameters.AddWithValue("@fk_OLRVisit", VisitId)
            For Each c As String In New String() {"Plate", "State", "VehicleYear", "Model", "fk_VehicleMake", "fk_VehicleColor"}
                v.Parameters.AddWithValue("@" & c, row(c))
            Next
            Execute(v)
        Next
        lblbtnCheckIn.Text = "Checked in at " & ZENMERELGlobals.GetClientDate().ToString()
        ShowState(True, False)
    End Sub

    Private Sub btnUndoCheckIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUndoCheckIn.Click
        Dim cmd As SqlClient.SqlCommand = NewCommand("OLRVisitDelete")
        cmd.Parameters.AddWithValue("@pk_OLRVisit", VisitId)
        Execute(cmd)
        VisitId = 0
        lblbtnCheckIn.Text = "Check-in undone."
        ShowState(False, False)
    End Sub

    Private Sub btnCheckOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCheckOut.Click
        Dim cmd As SqlClient.SqlCommand = NewCommand("OLRVisitCheckOut")
        cmd.Parameters.AddWithValue("@pk_OLRVisit", VisitId)
        cmd.Parameters.AddWithValue("@CheckOutTime", If(hdnCheckOutTime.Value = "", CObj(DBNull.Value), CObj(CDate(hdnCheckOutTime.Value))))
        Dim checkedOut As Date = CDate(Execute(cmd, True))
        lblbtnCheckIn.Text = "Checked out at " & checkedOut.ToString()
        ShowState(True, True)
    End Sub

    Private Sub btnUndoCheckOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUndoCheckOut.Click
        Dim cmd As SqlClient.SqlCommand = NewCommand("OLRVisitUndoCheckOut")
        cmd.Parameters.AddWithValue("@pk_OLRVisit", VisitId)
        Execute(cmd)
        lblbtnCheckIn.Text = "Check-out undone."
        ShowState(True, False)
    End Sub

    Private Sub btnPersonalInfoSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPersonalInfoSave.Click
        Dim cmd As SqlClient.SqlCommand = NewCommand("OLRVisitUpdate")
        cmd.Parameters.AddWithValue("@pk_OLRVisit", VisitId)
        AddVisitParameters(cmd)
        Execute(cmd)
        lblPersonalInfoSave.Text = "Saved."
    End Sub

    Private Sub btnPersonalInfoCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPersonalInfoCancel.Click
        Response.Redirect(Request.RawUrl)
    End Sub

    ''' <summary>Done: the visitor's details page with the visits.</summary>
    Private Sub btnDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Response.Redirect("~/FrequentVisitorDetails.aspx?PID=" & editedPersonId.Value)
    End Sub
#End Region

#Region "Photo"
    ''' <summary>Raised by FileUploadComplete and CamCancelClick: shows the stored photo.</summary>
    Private Sub PersonImageAjaxPanel_AjaxRequest(ByVal sender As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles PersonImageAjaxPanel.AjaxRequest
        If hidCapturedImageID.Value <> "" Then
            Image1.ImageUrl = "~/Admin/DigitalImageFiler.aspx?filename=" & Server.UrlEncode(hidCapturedImageID.Value) & "&contentType=image/jpeg&fileExtension=jpg"
            Image1.Visible = True
        End If
    End Sub
#End Region

#Region "Vehicles"
    ' The vehicle typed in the boxes joins the list (when it has a plate) and the boxes are cleared.
    Private Sub AddTypedVehicle()
        If txtVehiclePlate.Text.Trim() = "" Then Return
        Dim row As DataRow = Vehicles.NewRow()
        row("Plate") = txtVehiclePlate.Text.Trim()
        row("State") = txtVehicleState.Text
        row("VehicleYear") = txtVehicleYear.Text
        row("Model") = txtVehicleModel.Text
        row("fk_VehicleMake") = ddVehicleMake.SelectedValue
        row("fk_VehicleColor") = ddVehicleColor.SelectedValue
        Vehicles.Rows.Add(row)
        txtVehiclePlate.Text = ""
        txtVehicleState.Text = ""
        txtVehicleYear.Text = ""
        txtVehicleModel.Text = ""
        BindVehicles()
    End Sub

    ''' <summary>Add Vehicle and Need Parking post here: the typed vehicle joins the list.</summary>
    Private Sub VehicleInfoPanel_AjaxRequest(ByVal sender As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles VehicleInfoPanel.AjaxRequest
        AddTypedVehicle()
        BindVehicles()
    End Sub

    Private Sub RadVehicleColor_AjaxRequest(ByVal sender As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles RadVehicleColor.AjaxRequest
        ddVehicleColor.DataBind()
    End Sub

    Private Sub RadVehicleMake_AjaxRequest(ByVal sender As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles RadVehicleMake.AjaxRequest
        ddVehicleMake.DataBind()
    End Sub

    ''' <summary>Make and colour are kept as ids; the rows show the names their lists give them.</summary>
    Private Sub grid_VehicleInformation_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grid_VehicleInformation.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim row As DataRowView = CType(e.Row.DataItem, DataRowView)
            Dim make As Telerik.WebControls.RadComboBoxItem = ddVehicleMake.DropDown.FindItemByValue(row("fk_VehicleMake").ToString())
            Dim color As Telerik.WebControls.RadComboBoxItem = ddVehicleColor.DropDown.FindItemByValue(row("fk_VehicleColor").ToString())
            e.Row.Cells(4).Text = If(make Is Nothing, "", Server.HtmlEncode(make.Text))
            e.Row.Cells(5).Text = If(color Is Nothing, "", Server.HtmlEncode(color.Text))
        End If
    End Sub

    ''' <summary>The earlier visits made with the plate typed (or the first listed).</summary>
    Private Sub btnVehicleHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVehicleHistory.Click
        Dim plate As String = txtVehiclePlate.Text.Trim()
        If plate = "" AndAlso Vehicles.Rows.Count > 0 Then plate = Vehicles.Rows(0)("Plate").ToString()
        Dim cmd As SqlClient.SqlCommand = NewCommand("OLRVisitVehicleHistory")
        cmd.Parameters.AddWithValue("@Plate", plate)
        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        da.Fill(dt)
        Dim text As New Text.StringBuilder("Visits with plate " & plate & ": " & dt.Rows.Count)
        For Each row As DataRow In dt.Rows
            text.Append("; " & row("PersonName").ToString() & " " & row("VisitDate").ToString())
        Next
        lblVehInfo.Text = Server.HtmlEncode(text.ToString())
    End Sub
#End Region

End Class
