''' <summary>
''' The officers dispatched to the active call (Dispatch_V2_Dispatched_Officers_New), in the columns
''' that frmHideShowOfficers and the user settings name; a column's visibility is the user's setting.
''' </summary>
Public Class ctlDispatchedOfficers
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The grid's columns come only from the Add_Column calls below, because AutoGenerateColumns is
    ''' turned off a few lines down; a field the procedure returns that no call names is never
    ''' shown.
    ''' </summary>
    Friend WithEvents dgvDispatchedOfficers As System.Windows.Forms.DataGridView

    Public Sub New()
        dgvDispatchedOfficers = New System.Windows.Forms.DataGridView
        dgvDispatchedOfficers.Dock = DockStyle.Fill
        dgvDispatchedOfficers.ReadOnly = True
        dgvDispatchedOfficers.AllowUserToAddRows = False
        dgvDispatchedOfficers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvDispatchedOfficers.AutoGenerateColumns = False
        ' The key column is always created with "False", so it starts hidden whatever the settings
        ' hold, while its value still binds to each row.
        Add_Column("DispatchedOfficerKey", "pk_DispatchedOfficer", "DispatchedOfficerKey", "False")
        Add_Column("Rank", "Rank", "Rank", UserSettings.Dispatched_Officer_Column_Rank_Visibility)
        Add_Column("ID", "BadgeNumber", "ID", UserSettings.Dispatched_Officer_Column_ID_Visibility)
        Add_Column("AKA", "AKA", "AKA", UserSettings.Dispatched_Officer_Column_AKA_Visibility)
        Add_Column("Dispatched", "DispatchTime", "Dispatched", UserSettings.Dispatched_Officer_Column_Dispatched_Visibility)
        Add_Column("EnRte", "EnRouteTime", "En Rte", UserSettings.Dispatched_Officer_Column_EnRte_Visibility)
        Add_Column("Arrived", "ArrivalTime", "Arrived", UserSettings.Dispatched_Officer_Column_Arrived_Visibility)
        Add_Column("Cleared", "CompletedTime", "Cleared", UserSettings.Dispatched_Officer_Column_Cleared_Visibility)
        Add_Column("Disposition", "DispatchDisposition", "Disposition", UserSettings.Dispatched_Officer_Column_Disposition_Visibility)
        Add_Column("Activity", "DispatchOfficerActivity", "Activity", UserSettings.Dispatched_Officer_Column_Activity_Visibility)
        Me.Controls.Add(dgvDispatchedOfficers)
        ' The window's choices are kept in the user's settings file.
        Dim menu As New ContextMenuStrip
        ' The menu item calls Hide_Show_Columns on this grid with a new frmHideShowOfficers, and
        ' the settings are saved only after that call returns.
        menu.Items.Add("Hide/Show Columns", Nothing, Sub(sender, e)
                                                         frmTemplateForm.Hide_Show_Columns(dgvDispatchedOfficers, New frmHideShowOfficers)
                                                         UserSettings.Save_User_Settings()
                                                     End Sub)
        dgvDispatchedOfficers.ContextMenuStrip = menu
    End Sub

    ''' <summary>
    ''' A column of the grid, shown unless its visibility setting reads False.
    ''' </summary>
    Private Sub Add_Column(ByVal name As String, ByVal field As String, ByVal header As String, ByVal visibility As String)
        Dim column As New DataGridViewTextBoxColumn With {.Name = name, .DataPropertyName = field, .HeaderText = header}
        ' Only the exact text "False" hides a column. "false", an empty string or Nothing all
        ' compare unequal, so those columns stay visible.
        column.Visible = visibility <> "False"
        dgvDispatchedOfficers.Columns.Add(column)
    End Sub

    Public Sub Load_Data(ByVal callId As Integer)
        Dim Parameters As New ArrayList
        ' Each parameter is an array of name, SQL type, size and value, the form
        ' Data_Fetcher.Get_Data is given here. The group is read from GlobalSettings on every
        ' load, not kept by the control.
        Parameters.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, callId})
        Parameters.Add(New Object() {"@pk_Group", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})
        ' Assigning a new DataSource replaces the rows of the previously loaded call.
        dgvDispatchedOfficers.DataSource = Data_Fetcher.Get_Data("Dispatch_V2_Dispatched_Officers_New", Parameters)
    End Sub

End Class
