''' <summary>
''' Lets a dispatcher pick the area/beat/sector for one officer and saves that choice back to the
''' officer. The caller must set Officer, and normally Start_Location, before showing the form,
''' because Load positions the window and fetches areas for the officer's group. The area list comes
''' from a stored procedure filtered by Officer_Group_ID, with one extra "NONE" row added. OK writes
''' the selected area ID to the officer and persists it through Update_Officer_Area before closing;
''' Cancel closes with no change.
''' </summary>
Public Class frmOfficerArea

#Region " Private Members "
    ''' <summary>
    ''' Screen point supplied by the caller; Load places the form 150 pixels below it, so an unset
    ''' value puts the form at (0, 150).
    ''' </summary>
    Private _location As Drawing.Point
    Private _officer As clsOfficer
#End Region

#Region " Public Properties "
    Public Property Start_Location() As Drawing.Point
        Get
            Return _location
        End Get
        Set(ByVal value As Drawing.Point)
            _location = value
        End Set
    End Property
    Public Property Officer() As clsOfficer
        Get
            Return _officer
        End Get
        Set(ByVal value As clsOfficer)
            _officer = value
        End Set
    End Property
#End Region

#Region " Events "
    '################################################################################
    Private Sub frmOfficerArea_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Offsets only Y, so a caller passing its own screen location gets the dialog just below
        ' it.
        Me.Location = New Drawing.Point(_location.X, _location.Y + 150)
        Refresh_Theme()
        Load_Areas()
    End Sub
    '################################################################################    
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Saving runs before DialogResult is set, so if the update throws, the dialog stays open
        ' instead of reporting OK.
        Update_Officer()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    '################################################################################
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region

#Region " Functions & Subs "
    '################################################################################
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Available_Officers_Background_Color
        cbAreas.BackColor = UserSettings.Call_Control_Background_Color
        cbAreas.ForeColor = UserSettings.Call_Control_Font_Color
    End Sub
    '################################################################################
    Private Sub Load_Areas()
        ' Clearing the old binding first lets the combo be rebound without the previous table's
        ' display/value members interfering.
        If cbAreas.DataSource IsNot Nothing Then
            cbAreas.DataSource = Nothing
        End If
        Dim data As New DataTable
        Dim parameters As New ArrayList
        ' Each parameter is an array of name, SQL type, size and value; _officer must already be
        ' assigned or this line fails.
        parameters.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, _officer.Officer_Group_ID})
        data = Data_Fetcher.Get_Data("Dispatch_V2_AreaBeatSectorList", parameters)
        ' Adds a selectable "NONE" choice; the values are positional, so they depend on the column
        ' order the procedure returns.
        data.Rows.Add(DBNull.Value, "NONE", DBNull.Value, "NA")
        cbAreas.DataSource = data
        cbAreas.ValueMember = "pk_AreaBeatSector"
        cbAreas.DisplayMember = "AreaBeatSector"
    End Sub
    '################################################################################
    Private Sub Update_Officer()
        ' A DBNull selected value, as the "NONE" entry can give, is stored as -1 rather than
        ' passed to CInt, which would fail on DBNull.
        If cbAreas.SelectedValue IsNot DBNull.Value Then
            _officer.Officer_Area_ID = CInt(cbAreas.SelectedValue)
        Else
            _officer.Officer_Area_ID = -1
        End If
        _officer.Update_Officer_Area()
    End Sub

#End Region

End Class
