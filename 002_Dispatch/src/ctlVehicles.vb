''' <summary>
''' The vehicles recorded on the active call (clsVehicleCollection), with the fields of the selected
''' or new vehicle below the list: Add saves a new one, Save the selected one (clsVehicle).
''' </summary>
Public Class ctlVehicles
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents dgvVehicles As System.Windows.Forms.DataGridView
    Friend WithEvents tbPlate As System.Windows.Forms.TextBox
    Friend WithEvents tbPlateState As System.Windows.Forms.TextBox
    Friend WithEvents tbVIN As System.Windows.Forms.TextBox
    Friend WithEvents tbYear As System.Windows.Forms.TextBox
    Friend WithEvents tbModel As System.Windows.Forms.TextBox
    Friend WithEvents tbNote As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    ''' <summary>
    ''' Holds the record loaded for the selected row, which Save and Remove use; until a row is
    ''' selected it is a blank clsVehicle.
    ''' </summary>
    Private _Vehicle As New clsVehicle

    Public Sub New()
        dgvVehicles = New System.Windows.Forms.DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        Dim fields As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 60}
        tbPlate = Field(fields, "Plate", 80)
        tbPlateState = Field(fields, "State", 40)
        tbVIN = Field(fields, "VIN", 140)
        tbYear = Field(fields, "Year", 45)
        tbModel = Field(fields, "Model", 90)
        tbNote = Field(fields, "Note", 160)
        btnAdd = New Button With {.Text = "Add"}
        btnSave = New Button With {.Text = "Save"}
        btnRemove = New Button With {.Text = "Remove"}
        fields.Controls.AddRange(New Control() {btnAdd, btnSave, btnRemove})
        Me.Controls.Add(dgvVehicles)
        Me.Controls.Add(fields)
    End Sub

    ''' <summary>
    ''' Adds a caption label and then its box to the panel, so the call order is the on-screen
    ''' order. The label is set 6 pixels lower than the box.
    ''' </summary>
    Private Shared Function Field(ByVal panel As FlowLayoutPanel, ByVal caption As String, ByVal width As Integer) As TextBox
        Dim box As New TextBox With {.Width = width}
        panel.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Margin = New Padding(3, 6, 0, 0)})
        panel.Controls.Add(box)
        Return box
    End Function

    Public Sub Load_Data()
        ' Each load replaces the data source with the vehicles of the active report. A new
        ' selection fires SelectionChanged and refills the boxes.
        dgvVehicles.DataSource = New clsVehicleCollection().Load_Vehicles(GlobalSettings.Active_Report_ID)
        btnAdd.Enabled = GlobalSettings.Active_Report_ID <> Guid.Empty AndAlso Not GlobalSettings.Read_Only
        btnSave.Enabled = Not GlobalSettings.Read_Only
        btnRemove.Enabled = btnSave.Enabled
    End Sub

    Private Sub dgvVehicles_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvVehicles.SelectionChanged
        ' With no row selected the boxes keep their last values, so Add can save them again as
        ' another vehicle.
        If dgvVehicles.SelectedRows.Count = 0 Then Exit Sub
        _Vehicle = New clsVehicle
        _Vehicle.Load_Vehicle(CInt(dgvVehicles.SelectedRows(0).Cells("pk_Vehicle").Value), False)
        tbPlate.Text = _Vehicle.Plate
        tbPlateState.Text = _Vehicle.Plate_State
        tbVIN.Text = _Vehicle.VIN
        ' A year of 0 shows as a blank box. Fill reads a blank back as 0 through Val, so the value
        ' survives a save unchanged.
        tbYear.Text = If(_Vehicle.Vehicle_Year = 0, "", _Vehicle.Vehicle_Year.ToString)
        tbModel.Text = _Vehicle.Vehicle_Model
        tbNote.Text = _Vehicle.Note
    End Sub

    Private Sub Fill(ByVal vehicle As clsVehicle)
        vehicle.Plate = tbPlate.Text
        vehicle.Plate_State = tbPlateState.Text
        vehicle.VIN = tbVIN.Text
        ' Val takes the leading number: "1999x" gives 1999, and "abc" or a blank gives 0.
        vehicle.Vehicle_Year = Val(tbYear.Text)
        vehicle.Vehicle_Model = tbModel.Text
        vehicle.Note = tbNote.Text
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        ' Add always builds a fresh clsVehicle from the boxes, whatever row is selected, so
        ' _Vehicle is left untouched.
        Dim vehicle As New clsVehicle
        Fill(vehicle)
        vehicle.Save_Vehicle_New()
        Load_Data()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        If dgvVehicles.SelectedRows.Count = 0 Then Exit Sub
        ' The boxes are written onto the record loaded when the row was selected, and that record
        ' is saved as an edit.
        Fill(_Vehicle)
        _Vehicle.Save_Vehicle_Edit()
        Load_Data()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        If dgvVehicles.SelectedRows.Count = 0 Then Exit Sub
        ' The id comes from the selected row's cell, not from _Vehicle; neither a prompt nor a
        ' read-only check runs here.
        _Vehicle.Delete_Vehicle(CInt(dgvVehicles.SelectedRows(0).Cells("pk_Vehicle").Value))
        Load_Data()
    End Sub

End Class
