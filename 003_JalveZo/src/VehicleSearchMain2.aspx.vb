' Runs a filtered vehicle search and shows the matches in a repeater. Search reads every filled-in
' form field into the parameters of the MasterVehicleFind stored procedure and binds the returned
' reader straight to ResultsRepeater. Each bound row then passes through
' ResultsRepeater_ItemDataBound, which points its link at a parking-permit report where the row's
' report type calls for it. Clear resets the form and hides the results panel until the next
' search.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.Common

Partial Class VehicleSearchMain2
    Inherits BasePage

    ''' <summary>
    ''' Overridden with an empty body, so BasePage's version of this step does nothing for this
    ''' page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If (Not IsPostBack) Then
            ' Results stay hidden until a search is run; postbacks leave the panel's state as the
            ' last handler set it.
            SearchResultsPanel.Visible = False


            CType(Master, MasterPageModule).WindowTitle = "Vehicle Search"
            ' The image path is built from the session's skin name, e.g. skinname "Blue" gives
            ' "skins/Blue/Form/Images/Search_Vehicle.jpg".
            CType(Master, MasterPageModule).WindowImageUrl = "skins/" & Session("skinname") & "/Form/Images/Search_Vehicle.jpg"


            LoadAppSkinStyleSheet()
        End If

    End Sub
    ''' <summary>
    ''' Resets every search field to its blank state and hides the old results.
    ''' </summary>
    Private Sub btnClearFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearFields.Click
        tbPlate.Text = String.Empty
        tbPlateExpiration.Text = String.Empty
        tbPlateIssuer.Text = String.Empty
        tbVehicleModel.Text = String.Empty
        tbVehicleYear.Text = String.Empty
        tbVIN.Text = String.Empty
        SearchResultsPanel.Visible = False
        ddVehicleMake.ClearValue()
        ddVehicleColor.ClearValue()
        ddVehicleStyle.ClearValue()
        ddPlateType.ClearValue()
        cbOnlyTowed.Checked = False

    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' The panel is shown before the search so that the no-match, too-many or error message is
        ' visible too.
        SearchResultsPanel.Visible = True
        VehicleFind()

    End Sub
    Private Sub VehicleFind()
        Dim cmd As New SqlCommand
        Dim sdr As SqlDataReader
        Dim myconnection As New SqlConnection(Application.Item("SQLConnectionString"))

        cmd.CommandText = "dbo.[MasterVehicleFind]"
        cmd.CommandType = System.Data.CommandType.StoredProcedure
        cmd.Connection = myconnection

        ' Parameters are added in a fixed order because the values below are assigned by index: 0
        ' is the user, 1 to 10 are the filters.
        cmd.Parameters.Add(New SqlParameter("@Fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Plate", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@fk_PlateType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@PlateIssuer", SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New SqlParameter("@VIN", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@VehicleYear", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_VehicleStyle", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_VehicleMake", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@fk_VehicleColor", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@IsTowed", SqlDbType.Bit, 1))

        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            ' A filter gets a value only when the user supplied one: an empty text box or a
            ' drop-down at -1 leaves that parameter without a value.
            If tbPlate.Text <> String.Empty Then .Item(1).Value = tbPlate.Text
            If ddPlateType.SelectedValue <> -1 Then .Item(2).Value = ddPlateType.SelectedValue
            If tbPlateIssuer.Text <> String.Empty Then .Item(3).Value = tbPlateIssuer.Text
            If tbVIN.Text <> String.Empty Then .Item(4).Value = tbVIN.Text
            If tbVehicleYear.Text <> String.Empty Then .Item(5).Value = tbVehicleYear.Text
            If ddVehicleStyle.SelectedValue <> -1 Then .Item(6).Value = ddVehicleStyle.SelectedValue
            If ddVehicleMake.SelectedValue <> -1 Then .Item(7).Value = ddVehicleMake.SelectedValue
            If tbVehicleModel.Text <> String.Empty Then .Item(8).Value = tbVehicleModel.Text
            If ddVehicleColor.SelectedValue <> -1 Then .Item(9).Value = ddVehicleColor.SelectedValue
            If cbOnlyTowed.Checked Then .Item(10).Value = cbOnlyTowed.Checked
        End With

        Try
            myconnection.Open()
            ' CloseConnection makes closing the reader also close the connection.
            sdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' The label is set before binding, since a reader can only be read once and binding
            ' consumes it.
            If sdr.HasRows Then
                lblsearchresults.Visible = False
            Else
                lblsearchresults.Visible = True
                lblsearchresults.Text = "No matching vehicles were found."
            End If

            ResultsRepeater.DataSource = sdr
            ResultsRepeater.DataBind()
            ' A bound count of 100 or more replaces any earlier label text with the
            ' narrow-your-search message.
            If ResultsRepeater.Items.Count >= 100 Then
                lblsearchresults.Visible = True
                lblsearchresults.Text = "Only the top 100 results will be shown. Please narrow your search."

            End If
            sdr.Close()
        Catch ex As System.Data.SqlClient.SqlException
            lblsearchresults.Visible = True
            lblsearchresults.Text = ex.Message
        Catch ex As Exception
            lblsearchresults.Visible = True
            lblsearchresults.Text = ex.Message
        Finally
            ' Closes the reader and connection on every path, including when an exception was
            ' thrown before the normal close.
            If Not sdr Is Nothing Then
                If Not sdr.IsClosed Then
                    sdr.Close()
                End If
            End If
            If myconnection.State = ConnectionState.Open Then
                myconnection.Close()
            End If
        End Try

    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
    End Sub

    Private Sub ResultsRepeater_ItemDataBound(ByVal sender As Object, ByVal e As RepeaterItemEventArgs) Handles ResultsRepeater.ItemDataBound
        'Finds and assigns report type to report id and assures there is no null hyperlinks
        If (e.Item.ItemType = ListItemType.Item) _
           OrElse (e.Item.ItemType = ListItemType.AlternatingItem) Then

            ' Rows arrive as DbDataRecord because the data source is a SqlDataReader, not a
            ' DataView.
            Dim rowview As System.Data.Common.DbDataRecord = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)

            Dim hyperlink1 As System.Web.UI.WebControls.HyperLink
            ' Alternating and normal rows keep their link in differently named controls, A56 and
            ' A55.
            If (e.Item.ItemType = ListItemType.AlternatingItem) Then
                hyperlink1 = CType(e.Item.FindControl("A56"), System.Web.UI.WebControls.HyperLink)
            Else
                hyperlink1 = CType(e.Item.FindControl("A55"), System.Web.UI.WebControls.HyperLink)

            End If

            ' A report type containing "ParkingPermit", with fk_report 42, gives the link
            ' "ParkingPermit.aspx?reportid=42"; other types keep the link as bound.
            If InStr(rowview.Item("reporttype"), "ParkingPermit") > 0 Then
                hyperlink1.NavigateUrl = "ParkingPermit.aspx?reportid=" & rowview.Item("fk_report").ToString

            End If

            ' A link with empty or whitespace-only text shows "Not Set" so it remains clickable.
            If hyperlink1.Text.Length = 0 Or Trim(hyperlink1.Text) = "" Then
                hyperlink1.Text = "Not Set"
            End If

        End If

    End Sub
    Public Sub LoadAppSkinStyleSheet()



    End Sub
End Class
