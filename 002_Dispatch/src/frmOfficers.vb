Imports System.Text
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.ComponentModel

''' <summary>
''' Form that lists officers from a master table set by its owner, filtered by group and duty state,
''' colour-coded by dispatch status. It dispatches the selected officer to the active call and
''' toggles officers on and off duty by writing SQL statements through Data_Fetcher. After each
''' change it asks GroupSettings.Master_Form to refresh the master lists, which in turn supplies a
''' new Master_Officer_Source_Table.
''' </summary>
Public Class frmOfficers
    ''' <summary>
    ''' True only while frmOfficers_Load runs. The CheckedChanged and SelectedIndexChanged handlers
    ''' skip their work while it is set, and Load_Active_Officers does its work only while it is
    ''' set.
    ''' </summary>
    Dim _First_Load As Boolean
    Dim _Sort_By As String
    ''' <summary>
    ''' Kept as a string holding either a group id such as "4" or "-1" for all groups. Integer
    ''' assignments are converted implicitly, and ckHideNotOnDuty_CheckedChanged compares it to the
    ''' text "-1".
    ''' </summary>
    Dim _Group_Selection As String
    Dim _Refreshing As Boolean
    Dim _Refresh_Officers As Boolean
    Dim _Refresh_Officer_Controls As Boolean
    ''' <summary>
    ''' Mirrors ckShowNotOnDuty.Checked; it is written by the checkbox handler and read or
    ''' overwritten through View_State.
    ''' </summary>
    Dim _View_State As Boolean
    Dim _Dispatch_Time As DateTime
    ''' <summary>
    ''' Row to reselect after Compare_And_Refresh_Officers rebinds the grid. It is updated from the
    ''' current selection before each refresh and by a right-click on a row.
    ''' </summary>
    Dim _Selected_Row_Index As Integer
    ''' <summary>
    ''' Filled by Dispatched_Officer_Check or Dispatched_Officer_Check_Clear when they find calls
    ''' for the officer. Clear_Officer_From_Call then walks it, so one of those checks must return
    ''' False before that method is called.
    ''' </summary>
    Dim _Call_List As DataTable '2009-08-21 bug fix dispatch officer to call check
    ''' <summary>
    ''' Officer whose calls are held in _Call_List. It is written together with that table, so the
    ''' two always describe the same officer.
    ''' </summary>
    Dim _Officer_Id As Integer '2009-08-21 bug fix dispatch officer to call check
    ''' <summary>
    ''' Table every grid filter is built over. The grid is bound to it through BindingSources, so
    ''' its rows are never copied for display.
    ''' </summary>
    Dim _Master_Officer_Source_Table As DataTable

#Region "Properties"
    ''' <summary>
    ''' Every assignment triggers Compare_And_Refresh_Officers, which rebinds the grid and
    ''' republishes a copy under "Master_Officer_List". Assigning the same table again still does a
    ''' full refresh.
    ''' </summary>
    Public Property Master_Officer_Source_Table() As DataTable  '2010-08-31 change to master officer list.
        Get
            Return _Master_Officer_Source_Table
        End Get
        Set(ByVal value As DataTable)
            _Master_Officer_Source_Table = value
            Compare_And_Refresh_Officers()
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type, so it is Object. Setting it changes only the field, not
    ''' ckShowNotOnDuty, and the checkbox handler overwrites it on the next toggle.
    ''' </summary>
    Public Property View_State()
        Get
            Return _View_State
        End Get
        Set(ByVal value)
            _View_State = value
        End Set
    End Property

    Public Property Dispatch_Time() As DateTime
        Get
            Return _Dispatch_Time
        End Get
        Set(ByVal value As DateTime)
            _Dispatch_Time = value
        End Set
    End Property


#End Region

#Region "Load"


    ''' <summary>
    ''' The order matters. Update_New_Officers must add missing DispatchUser rows first.
    ''' Load_Active_Officers fills the group list only while _First_Load is True. Column visibility
    ''' is set by hand here because the checkbox handlers ignore the changes while _First_Load is
    ''' set.
    ''' </summary>
    Private Sub frmOfficers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _First_Load = True
        Refresh_Style()
        Update_New_Officers() '2010-10-12 new user code
        Load_Active_Officers()  'load the group list from the table that was loaded with the main form.
        chkName.Checked = True
        chkAKA.Checked = False
        chkBadge.Checked = False
        dgvOfficers.Columns("FirstName").Visible = True
        dgvOfficers.Columns("LastName").Visible = True
        dgvOfficers.Columns("BadgeNumber").Visible = False
        dgvOfficers.Columns("AKA").Visible = False
        dgvOfficers.Columns("AreaBeatSector").Visible = False
        ' Stored as the string "-1", meaning all groups, which matches the extra combo row that
        ' Load_Active_Officers selects.
        _Group_Selection = -1
        _First_Load = False
    End Sub

#End Region

#Region "New User"
    ''' <summary>
    ''' Adds an off-duty DispatchUser row for every user and group pair returned by
    ''' fn_GroupUserList_ByGroup2 that has no row yet. The LEFT JOIN with both keys NULL keeps only
    ''' unmatched pairs, so running it again inserts nothing for pairs already present.
    ''' </summary>
    Private Sub Update_New_Officers()
        Dim Temp_GroupList As String = ""
        ' Joins the pk_Group values into a comma list: groups 3 and 7 give "3,7". With no selected
        ' groups the function receives an empty string.
        For Each dr As DataRow In GlobalSettings.SelectedGroupList.Rows
            If Temp_GroupList = "" Then
                Temp_GroupList = dr.Item("pk_Group")
            Else
                Temp_GroupList += "," & dr.Item("pk_Group")
            End If
        Next
        Dim arlParameters As New ArrayList
        Dim strSQL As String = ""

        strSQL = "INSERT INTO DispatchUser (fk_User, fk_group, fk_AreaBeatSector, IsOnDuty, Recorder, RecordDate, Note)"
        strSQL += " SELECT 	dispatchUserList.fk_User, dispatchUserList.fk_Group, NULL as fk_AreaBeatSector, 0 as IsOnDuty, 1 as Recorder, " & _
                            " getdate() as RecordDate, NULL as Note"
        strSQL += " FROM	fn_GroupUserList_ByGroup2('" & Temp_GroupList & "') as dispatchUserList"
        strSQL += " LEFT JOIN DispatchUser ON DispatchUser.fk_User = dispatchUserList.fk_User AND DispatchUser.fk_Group = dispatchUserList.fk_Group"
        strSQL += " WHERE(DispatchUser.fk_User Is NULL And DispatchUser.fk_Group Is NULL)"


        ' Each parameter is an array of name, SqlDbType, size and value. The size 2147483647 is
        ' Int32.MaxValue, so the whole statement text fits in the one @strSQL parameter.
        Dim parameters() As Object = {"@strSQL", SqlDbType.Text, 2147483647, strSQL}
        arlParameters.Add(parameters)

        ' The full statement is run by the generic SQL engine procedure, which executes whatever
        ' text is passed in @strSQL.
        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)

    End Sub

#End Region

#Region "Quick Key Dispatch"
    ''' <summary>
    ''' Keyboard entry point for the same gate used by double-click and the context menu. The
    ''' selected officer must be on duty and must pass Dispatched_Officer_Check before
    ''' Dispatch_Officer runs. With no selected row nothing happens.
    ''' </summary>
    Public Sub QuickKey_Dispatch_Officer()
        If dgvOfficers.SelectedRows.Count > 0 Then
            If dgvOfficers.SelectedRows(0).Cells("IsOnDuty").Value = True Then
                ' Dispatched_Officer_Check returns True when dispatch may go ahead. It returns
                ' False only in Single_Call mode when the officer already has calls.
                If Dispatched_Officer_Check(dgvOfficers.SelectedRows(0).Cells("fk_User").Value) Then
                    Dispatch_Officer(Me, Nothing)
                Else
                    MessageBox.Show("This officer is already assigned to a call and cannot be dispatched.", "Dispatch Officer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("This officer is currently off duty and cannot be dispatched to this call.", "Dispatch Officer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

#End Region

#Region "Group Select"

#Region "Group Change"

    Public Sub Group_Change(ByVal Id As Integer)
        ' Setting SelectedValue raises cbGroups_SelectedIndexChanged when the index actually
        ' changes, and that handler rebinds the grid and updates _Group_Selection.
        cbGroups.SelectedValue = Id
    End Sub

#End Region

#End Region

#Region "Officer Time Updated"
    Public Sub Officer_Time_Updated()
        ' Only forwards the notification to the master form; this form keeps no time state of its
        ' own.
        GroupSettings.Master_Form.Officer_Time_Updated()
    End Sub
#End Region

#Region "Style"
    ''' <summary>
    ''' Reads every colour from UserSettings, so calling it again after those settings change
    ''' restyles the form in place.
    ''' </summary>
    Public Sub Refresh_Style()
        '2010-08-04 New Color Scheme
        '2010-08-04 Call Control Color Scheme
        cbGroups.BackColor = UserSettings.Call_Control_Background_Color
        cbGroups.ForeColor = UserSettings.Call_Control_Font_Color

        pOfficers.BackColor = UserSettings.Call_Control_Background_Color
        pOfficerSearch.BackColor = UserSettings.Call_Control_Background_Color
        chkAKA.BackColor = UserSettings.Call_Control_Background_Color
        chkAKA.ForeColor = UserSettings.Call_Control_Font_Color
        chkBadge.BackColor = UserSettings.Call_Control_Background_Color
        chkBadge.ForeColor = UserSettings.Call_Control_Font_Color
        chkName.BackColor = UserSettings.Call_Control_Background_Color
        chkName.ForeColor = UserSettings.Call_Control_Font_Color
        btnOfficerSearch.BackColor = UserSettings.Call_Control_Background_Color
        btnOfficerSearch.ForeColor = UserSettings.Call_Control_Font_Color
        '2010-08-04 End of Call Control Color Scheme

        gbSort.BackColor = UserSettings.Call_Control_Background_Color
        gbSort.ForeColor = UserSettings.Call_Control_Font_Color
        ckShowNotOnDuty.BackColor = UserSettings.Call_Control_Background_Color
        ckShowNotOnDuty.ForeColor = UserSettings.Call_Control_Font_Color

        dgvOfficers.BackgroundColor = UserSettings.Available_Officers_Background_Color
        '2010-08-04 Column Header Color Scheme
        dgvOfficers.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvOfficers.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        '2010-08-04 Selection Color Scheme
        dgvOfficers.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvOfficers.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvOfficers.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvOfficers.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        '2010-08-04 Default Color Scheme
        dgvOfficers.DefaultCellStyle.BackColor = UserSettings.Available_Officers_Background_Color
        dgvOfficers.DefaultCellStyle.ForeColor = UserSettings.Available_Officers_Default_Font_Color
        dgvOfficers.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Available_Officers_Background_Color
        dgvOfficers.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Available_Officers_Default_Font_Color
    End Sub
#End Region

    ''' <summary>
    ''' Builds one "Name = value" line per column in column order: a row with fk_User 12 and
    ''' fk_Group 3 gives "fk_User = 12" and "fk_Group = 3" on separate lines. A DBNull value formats
    ''' as empty text.
    ''' </summary>
    Private Function ConvertDataRowToString(ByVal dr As DataRow, ByVal columns As DataColumnCollection) As String
        Dim sb As StringBuilder = New StringBuilder(100)
        For Each column As DataColumn In columns
            sb.AppendFormat("{0} = {1}", column.ColumnName, dr(column.Ordinal))
            sb.AppendLine()
        Next

        Return sb.ToString()
    End Function

#Region "Refresh"

#Region "Compare and Refresh Officers"

    ''' <summary>
    ''' Rebinds the grid to the current master table while keeping the user's view. It saves the
    ''' group filter, the show-off-duty state, the sort column and direction, and the selected row
    ''' index before rebinding, then reapplies them in that order.
    ''' </summary>
    Sub Compare_And_Refresh_Officers()
        _Refreshing = True                          'Don't respond to changed groups when the refresh is triggered.
        Dim Temp_List As DataTable
        ' A Nothing SelectedValue converts to 0 here, which the filter test below treats the same
        ' as -1 (all groups).
        Dim Selected_GroupID As Integer = cbGroups.SelectedValue
        Dim Active_On_Duty_Status As Boolean = ckShowNotOnDuty.Checked
        Dim Sorted_Column As DataGridViewColumn
        Dim Sorted_Direction As Integer
        If dgvOfficers.SortedColumn IsNot Nothing Then
            Sorted_Column = dgvOfficers.SortedColumn
        Else
            ' With no column sorted yet, the grid falls back to sorting by fk_Group.
            Sorted_Column = dgvOfficers.Columns("fk_Group")
        End If

        ' SortOrder is None (0), Ascending (1) or Descending (2). Only 1 sorts ascending below, so
        ' an unsorted grid is re-sorted descending.
        Sorted_Direction = dgvOfficers.SortOrder

        If dgvOfficers.SelectedRows.Count > 0 Then
            _Selected_Row_Index = dgvOfficers.SelectedRows(0).Index
        End If

        ' DataSet.Tables.Add throws if a table of the same name is already present, so the
        ' previous copy is removed first.
        If Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables.Contains("Master_Officer_List") Then
            Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables.Remove("Master_Officer_List")
        End If

        ' A copy is published rather than the source table, because a DataTable can belong to only
        ' one DataSet. The copy also keeps the grid's own binding separate from readers of the
        ' data set.
        Temp_List = _Master_Officer_Source_Table.Copy()
        Temp_List.TableName = "Master_Officer_List"
        Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables.Add(Temp_List)   '2010-10-13 Properly load the data set so it can be referenced from anywhere.

        dgvOfficers.AutoGenerateColumns = False
        ' Bound directly first and then replaced by a filtered BindingSource in every branch
        ' below.
        dgvOfficers.DataSource = _Master_Officer_Source_Table


        '2010-08-31 filtering is not an outside source rather than being applied to officer list

        If Selected_GroupID <> -1 And Selected_GroupID <> 0 Then
            If Active_On_Duty_Status Then
                Dim BindSource As New BindingSource
                BindSource.DataSource = _Master_Officer_Source_Table
                BindSource.Filter = "fk_Group=" & Selected_GroupID
                dgvOfficers.DataSource = BindSource
            Else
                Dim BindSource As New BindingSource
                BindSource.DataSource = _Master_Officer_Source_Table
                BindSource.Filter = "IsOnDuty=1 AND fk_Group=" & Selected_GroupID
                dgvOfficers.DataSource = BindSource
            End If
        Else
            If Active_On_Duty_Status Then
                Dim BindSource As New BindingSource
                BindSource.DataSource = _Master_Officer_Source_Table
                BindSource.Filter = ""
                dgvOfficers.DataSource = BindSource
            Else
                Dim BindSource As New BindingSource
                BindSource.DataSource = _Master_Officer_Source_Table
                BindSource.Filter = "IsOnDuty=1"
                dgvOfficers.DataSource = BindSource
            End If
        End If

        If Sorted_Direction = 1 Then
            dgvOfficers.Sort(Sorted_Column, ListSortDirection.Ascending)
        Else
            dgvOfficers.Sort(Sorted_Column, ListSortDirection.Descending)
        End If
        ' The saved index can be past the end if the new list is shorter. The out-of-range
        ' exception is swallowed, and the grid keeps whatever selection binding gave it.
        Try
            If dgvOfficers.RowCount > 0 Then
                dgvOfficers.Rows(_Selected_Row_Index).Selected = True '2011-02-03 Maintain selected officer status
            End If
        Catch
            Err.Clear()
        End Try
        
        Me.Refresh()

        _Refreshing = False
    End Sub


#End Region

#End Region

#Region "Group Selection"

#Region "Load Active Officers"

    ''' <summary>
    ''' Feeds the group combo from a copy of GlobalSettings.SelectedGroupList, so the global table
    ''' gains no extra row. It does anything only during the first load.
    ''' </summary>
    Private Sub Load_Active_Officers()

        '2010-11-03 Show All Groups the user is a member of option.  Data is gathered from the main form (stored in the setup as the oroginal table and as code within the selection change).  The data runs in reverse (opposite since we are comparing specific departments against all of the user's departments).
        '           We then take this saved datatable and feed it into this table to show the appropriate groups.
        If _First_Load = True Then
            Dim Group_All As DataTable = New DataTable
            Dim New_Row As DataRow
            Group_All = GlobalSettings.SelectedGroupList.Copy
            ' Values are set by column position, so they must follow SelectedGroupList's column
            ' order. The -1 value is what the rest of the form treats as all groups.
            New_Row = Group_All.NewRow
            New_Row(0) = -1
            New_Row(1) = "ALL GROUPS"
            New_Row(2) = False
            New_Row(3) = True
            New_Row(4) = ""

            ' The ALL GROUPS row is appended last, so it appears after the real groups in the
            ' list.
            Group_All.Rows.Add(New_Row)

            ' Binding may raise SelectedIndexChanged. That handler does nothing while _First_Load
            ' is True, so the grid is not filtered until later.
            cbGroups.DataSource = Group_All
            cbGroups.ValueMember = "pk_Group"
            cbGroups.DisplayMember = "Group"
            cbGroups.SelectedValue = -1
        End If
    End Sub
#End Region

#Region "Officer Display Options"

#Region "Name"
    ''' <summary>
    ''' Name, Badge, AKA and Area/Beat/Sector each toggle only their own columns. Changes made
    ''' during Load are ignored, which is why Load sets the initial visibility itself.
    ''' </summary>
    Private Sub chkName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkName.CheckedChanged
        If _First_Load = False Then

            If chkName.Checked = True Then
                dgvOfficers.Columns("FirstName").Visible = True
                dgvOfficers.Columns("LastName").Visible = True
            Else
                dgvOfficers.Columns("FirstName").Visible = False
                dgvOfficers.Columns("LastName").Visible = False
            End If
        End If
    End Sub
#End Region

#Region "Badge"
    Private Sub chkBadge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBadge.CheckedChanged
        If _First_Load = False Then
            If chkBadge.Checked = True Then
                dgvOfficers.Columns("BadgeNumber").Visible = True
            Else
                dgvOfficers.Columns("BadgeNumber").Visible = False
            End If
        End If
    End Sub
#End Region

#Region "AKA"
    Private Sub chkAKA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAKA.CheckedChanged
        If _First_Load = False Then
            If chkAKA.Checked = True Then
                dgvOfficers.Columns("AKA").Visible = True
            Else
                dgvOfficers.Columns("AKA").Visible = False
            End If
        End If
    End Sub


#End Region

#Region "Area/Beat/Sector"
    Private Sub chkABS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkABS.CheckedChanged
        If _First_Load = False Then
            If chkABS.Checked = True Then
                dgvOfficers.Columns("AreaBeatSector").Visible = True
            Else
                dgvOfficers.Columns("AreaBeatSector").Visible = False
            End If
        End If
    End Sub
#End Region


#End Region

#End Region

#Region "Officer Filter"

#Region "General Search Buttons (dispatch components, officer names)"

#Region "Officer Search"
    Private Sub btnOfficerSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOfficerSearch.Click
        ' The search itself is run by the master form; this form passes only the "Officer" scope.
        GroupSettings.Master_Form.Search_Officers("Officer")
    End Sub
#End Region

#End Region

#Region "Hide Not On Duty"
    ''' <summary>
    ''' Rebuilds only the filter, using the stored _Group_Selection rather than the combo. The sort
    ''' column and selected row are restored only by Compare_And_Refresh_Officers.
    ''' </summary>
    Private Sub ckHideNotOnDuty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckShowNotOnDuty.CheckedChanged
        _View_State = ckShowNotOnDuty.Checked
        dgvOfficers.AutoGenerateColumns = False

        ' Example: with _Group_Selection "4" and the box unchecked, the filter becomes "IsOnDuty=1
        ' AND fk_Group=4"; with "-1" and the box checked it is empty and every officer shows.
        If _Group_Selection <> "-1" Then
            If ckShowNotOnDuty.Checked = True Then
                Dim BindSource As New BindingSource
                BindSource.DataSource = _Master_Officer_Source_Table
                BindSource.Filter = "fk_Group=" & _Group_Selection
                dgvOfficers.DataSource = BindSource
            Else
                Dim BindSource As New BindingSource
                BindSource.DataSource = _Master_Officer_Source_Table
                BindSource.Filter = "IsOnDuty=1 AND fk_Group=" & _Group_Selection
                dgvOfficers.DataSource = BindSource
            End If
        Else
            If ckShowNotOnDuty.Checked = True Then
                Dim BindSource As New BindingSource
                BindSource.DataSource = _Master_Officer_Source_Table
                BindSource.Filter = ""
                dgvOfficers.DataSource = BindSource
            Else
                Dim BindSource As New BindingSource
                BindSource.DataSource = _Master_Officer_Source_Table
                BindSource.Filter = "IsOnDuty=1"
                dgvOfficers.DataSource = BindSource
            End If
        End If


    End Sub
#End Region

#Region "Group Change"
    Private Sub cbGroups_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGroups.Resize
        ' Forces a repaint of the combo after it changes size.
        cbGroups.Refresh()
    End Sub

    ''' <summary>
    ''' Records the new group and rebinds the grid with the matching filter. It is skipped during
    ''' the first load, when the combo is being bound.
    ''' </summary>
    Private Sub cbGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGroups.SelectedIndexChanged
        If _First_Load = False Then
            _Group_Selection = cbGroups.SelectedValue
            If cbGroups.SelectedValue = -1 Then
                ' For all groups the Group column is shown, because officers from several groups
                ' are mixed; for a single group it is hidden as redundant.
                dgvOfficers.Columns("Group").Visible = True
                If ckShowNotOnDuty.Checked = True Then
                    Dim BindSource As New BindingSource
                    BindSource.DataSource = _Master_Officer_Source_Table
                    BindSource.Filter = ""
                    dgvOfficers.DataSource = BindSource
                Else
                    Dim BindSource As New BindingSource
                    BindSource.DataSource = _Master_Officer_Source_Table
                    BindSource.Filter = "IsOnDuty=1"
                    dgvOfficers.DataSource = BindSource
                End If
            Else
                dgvOfficers.Columns("Group").Visible = False
                If ckShowNotOnDuty.Checked = True Then
                    Dim BindSource As New BindingSource
                    BindSource.DataSource = _Master_Officer_Source_Table
                    BindSource.Filter = "fk_Group=" & cbGroups.SelectedValue
                    dgvOfficers.DataSource = BindSource
                Else
                    Dim BindSource As New BindingSource
                    BindSource.DataSource = _Master_Officer_Source_Table
                    BindSource.Filter = "IsOnDuty=1 AND fk_Group=" & cbGroups.SelectedValue
                    dgvOfficers.DataSource = BindSource
                End If
            End If
            ' Hidden after every rebind so the user id column never shows, whichever branch ran.
            dgvOfficers.Columns("fk_User").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Also sets _Group_Selection directly, so the checkbox handler filters by this group even if
    ''' SelectedIndexChanged did not fire, for example when the value was already selected.
    ''' </summary>
    Public Sub Select_Group(ByVal Group_Id As Integer)
        cbGroups.SelectedValue = Group_Id
        _Group_Selection = Group_Id
    End Sub

#End Region

#End Region

#Region "Resize All Controls"
    ''' <summary>
    ''' Repaints the whole form, including the grid, after every resize.
    ''' </summary>
    Private Sub frmOfficers_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#End Region

#Region "DatagridEvents"

#Region "CellStyle"
    Private Sub dgvOfficers_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOfficers.CellDoubleClick
        ' A header double-click has RowIndex -1 and is ignored. The checks then use the first
        ' selected row rather than e.RowIndex.
        If e.RowIndex > -1 AndAlso dgvOfficers.SelectedRows.Count > 0 Then
            If dgvOfficers.SelectedRows(0).Cells("IsOnDuty").Value = True Then
                If Dispatched_Officer_Check(dgvOfficers.SelectedRows(0).Cells("fk_User").Value) Then
                    Dispatch_Officer(Me, Nothing)
                Else
                    MessageBox.Show("This officer is already assigned to a call and cannot be dispatched.", "Dispatch Officer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("This officer is currently off duty and cannot be dispatched to this call.", "Dispatch Officer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs for every cell, so the whole row takes one colour. Off duty shows gray. On duty and
    ''' actively dispatched uses the dispatched colour. Otherwise AvailableForDispatch decides: True
    ''' or DBNull gives the available colour, and False gives the dispatched colour.
    ''' </summary>
    Private Sub dgvOfficers_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvOfficers.CellFormatting

        If e.RowIndex < 0 Then Exit Sub
        ' Relies on Option Strict Off to treat the cell value as a Boolean.
        If dgvOfficers.Rows(e.RowIndex).Cells("IsOnDuty").Value Then
            If dgvOfficers.Rows(e.RowIndex).Cells("IsActivelyDispatched").Value Then
                e.CellStyle.ForeColor = UserSettings.Available_Officers_Dispatched_Font_Color
            Else
                ' DBNull is tested before the value is used as a Boolean, because converting
                ' DBNull to Boolean would throw.
                If dgvOfficers.Rows(e.RowIndex).Cells("AvailableForDispatch").Value IsNot System.DBNull.Value Then
                    If dgvOfficers.Rows(e.RowIndex).Cells("AvailableForDispatch").Value Then
                        e.CellStyle.ForeColor = UserSettings.Available_Officers_Available_Font_Color
                    Else
                        e.CellStyle.ForeColor = UserSettings.Available_Officers_Dispatched_Font_Color
                    End If
                Else
                    e.CellStyle.ForeColor = UserSettings.Available_Officers_Available_Font_Color
                End If
            End If
        Else
            e.CellStyle.ForeColor = Color.Gray
        End If

    End Sub
#End Region

#Region "Right Click Menu"
    Private Sub dgvOfficers_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvOfficers.CellMouseClick
        ' Right-click on a data row only. It selects the row and records its index so a later
        ' refresh reselects it, then opens frmContextMenu for that officer.
        If e.RowIndex <> -1 Then
            If e.Button = MouseButtons.Right Then
                dgvOfficers.Rows(e.RowIndex).Selected = True
                _Selected_Row_Index = e.RowIndex
                Dim Officer As New clsOfficer
                ' The officer is loaded by both user and group, because one user can have a row in
                ' several groups.
                Officer.Load_Officer(dgvOfficers.SelectedRows(0).Cells("fk_User").Value, dgvOfficers.SelectedRows(0).Cells("fk_Group").Value)

                Dim ContextMenu As New frmContextMenu
                ContextMenu.Officer = Officer
                ' The menu is placed 32 pixels above the cursor position in screen coordinates.
                ContextMenu.Spot = New Point(Control.MousePosition.X, Control.MousePosition.Y - 32)


                ' The menu offers the opposite of the officer's current duty state.
                If dgvOfficers.SelectedRows(0).Cells("IsOnDuty").Value = True Then
                    ContextMenu.Duty_Action = "Off Duty"
                Else
                    ContextMenu.Duty_Action = "On Duty"
                End If

                Dim dResult As New DialogResult
                dResult = ContextMenu.ShowDialog

                ' Any result other than OK leaves everything unchanged. A Dispatch action goes
                ' through the same duty and call checks as a double-click, and a Duty action
                ' toggles the duty state.
                If dResult = DialogResult.OK Then
                    If ContextMenu.Action = "Dispatch" Then  '2010-04-20-became iterative for each group
                        If dgvOfficers.SelectedRows(0).Cells("IsOnDuty").Value = True Then
                            If Dispatched_Officer_Check(dgvOfficers.SelectedRows(0).Cells("fk_User").Value) Then
                                Dispatch_Officer(Me, Nothing)
                            Else
                                MessageBox.Show("This officer is already assigned to a call and cannot be dispatched.", "Dispatch Officer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            MessageBox.Show("This officer is currently off duty and cannot be dispatched to this call.", "Dispatch Officer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    ElseIf ContextMenu.Action = "Duty" Then
                        Officer_On_Duty(Me, Nothing)
                    End If
                End If
                ContextMenu.Close()
            End If
        End If
    End Sub
#End Region

#End Region

#Region "Dispatch Officer"
    ''' <summary>
    ''' Asks Dispatch_V2_OfficerCallList for the officer's calls within the user's groups. It blocks
    ''' (returns False) only in Single_Call mode when calls exist, and then caches them for
    ''' Clear_Officer_From_Call. In every other mode it returns True, and Check_Dispatched_Officer
    ''' later decides about reassignment.
    ''' </summary>
    Private Function Dispatched_Officer_Check(ByVal Officer_Id As Integer) As Boolean '2009-06-08 This checks the dispatchofficer table for an active dispatched officer matching this badge number
        'to restrict double dispatching.  Amazing (and lucky) this was not such a big deal during testing.
        Dim arlParameters As New ArrayList
        Dim strSQL As String = ""
        Dim dtbOfficers As DataTable

        Dim Temp_Group_List As String
        Temp_Group_List = ""

        ' Same comma list of group ids as in Update_New_Officers, passed as a VarChar(500)
        ' parameter.
        For Each row As DataRow In GlobalSettings.SelectedGroupList.Rows
            If Temp_Group_List = "" Then
                Temp_Group_List = row.Item("pk_Group")
            Else
                Temp_Group_List += "," & row.Item("pk_Group")
            End If
        Next

        Dim parameters() As Object = {"@OfficerID", System.Data.SqlDbType.Int, 4, Officer_Id}
        arlParameters.Add(parameters)
        parameters = {"@Groups", System.Data.SqlDbType.VarChar, 500, Temp_Group_List}
        arlParameters.Add(parameters)
        dtbOfficers = New DataTable()
        dtbOfficers = Data_Fetcher.Get_Data("Dispatch_V2_OfficerCallList", arlParameters)

        If dtbOfficers.Rows.Count > 0 And GroupSettings.Dispatch_Mode = Global_OfficerDispatchMode.Single_Call Then   '2009-08-21 bug fix dispatch officer to call check'2011-03-21 New dispatch logic
            _Call_List = dtbOfficers.Copy   '2009-08-21 bug fix dispatch officer to call check
            _Officer_Id = Officer_Id '2009-08-21 bug fix dispatch officer to call check
            Dispatched_Officer_Check = False
        Else    '2011-03-21 New dispatch logic
            Dispatched_Officer_Check = True
        End If
    End Function

    ''' <summary>
    ''' Same query as Dispatched_Officer_Check, but independent of dispatch mode. It returns False
    ''' whenever the officer has any listed call, and caches those calls. Officer_On_Duty uses it
    ''' before taking an officer off duty.
    ''' </summary>
    Private Function Dispatched_Officer_Check_Clear(ByVal Officer_Id As Integer) As Boolean '2009-06-08 This checks the dispatchofficer table for an active dispatched officer matching this badge number
        'to restrict double dispatching.  Amazing (and lucky) this was not such a big deal during testing.
        Dim arlParameters As New ArrayList
        Dim strSQL As String = ""
        Dim dtbOfficers As DataTable

        Dim Temp_Group_List As String
        Temp_Group_List = ""

        For Each row As DataRow In GlobalSettings.SelectedGroupList.Rows
            If Temp_Group_List = "" Then
                Temp_Group_List = row.Item("pk_Group")
            Else
                Temp_Group_List += "," & row.Item("pk_Group")
            End If
        Next

        Dim parameters() As Object = {"@OfficerID", System.Data.SqlDbType.Int, 4, Officer_Id}
        arlParameters.Add(parameters)
        parameters = {"@Groups", System.Data.SqlDbType.VarChar, 500, Temp_Group_List}
        arlParameters.Add(parameters)
        dtbOfficers = New DataTable()
        dtbOfficers = Data_Fetcher.Get_Data("Dispatch_V2_OfficerCallList", arlParameters)

        If dtbOfficers.Rows.Count > 0 Then   '2009-08-21 bug fix dispatch officer to call check
            _Call_List = dtbOfficers.Copy   '2009-08-21 bug fix dispatch officer to call check
            _Officer_Id = Officer_Id '2009-08-21 bug fix dispatch officer to call check
            Dispatched_Officer_Check_Clear = False
        Else
            Dispatched_Officer_Check_Clear = True
        End If
    End Function

    ''' <summary>
    ''' Completes every call in _Call_List for _Officer_Id by stamping CompletedTime with the
    ''' current time and clearing IsActivelyDispatched. One statement runs per call, so two cached
    ''' calls mean two updates.
    ''' </summary>
    Public Sub Clear_Officer_From_Call()
        Dim arlParameters = New ArrayList
        Dim strSQL As String = ""
        For Each row As DataRow In _Call_List.Rows
            strSQL = ""
            strSQL += "Update DispatchedOfficer"
            strSQL += " SET "
            ' ToString("s") gives the sortable yyyy-MM-ddTHH:mm:ss form of local time, which SQL
            ' Server reads the same way regardless of language settings.
            strSQL += "CompletedTime = '" & DateTime.Now.ToString("s") & "',"
            strSQL += "IsActivelyDispatched = 0"
            strSQL += " WHERE fk_DispatchCall = " & row.Item("pk_DispatchCall") & " AND fk_User = " & _Officer_Id
            Dim parameters() As Object = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}
            arlParameters.Add(parameters)
            Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)
            ' Cleared after each call so the next statement is sent as the only parameter.
            arlParameters.Clear()
        Next
        GroupSettings.Master_Form.Force_Master_Lists_Refresh()
    End Sub

    'Quotes a text value for use inside a SQL string literal.
    Private Function Sql_Text(ByVal Value As Object) As String
        ' Doubles every apostrophe so the value can sit between quotes: O'Neil becomes O''Neil.
        ' The caller adds the surrounding quotes. Nothing and DBNull both become an empty string.
        Return Convert.ToString(Value).Replace("'", "''")
    End Function


    ''' <summary>
    ''' Dispatches the selected officer to GlobalSettings.Active_Call_ID. Check_Dispatched_Officer
    ''' returns True when the officer must not be dispatched. Security calls also require the
    ''' officer's group to match the active group. Quick calls insert an inactive dispatch and
    ''' update availability. Any other category shows "No call currently open."
    ''' </summary>
    Private Sub Dispatch_Officer(ByVal sender As Object, ByVal e As System.EventArgs)
        If Check_Dispatched_Officer(dgvOfficers.SelectedRows(0).Cells("fk_User").Value) = False Then
            If GlobalSettings.Active_Call_ID > 0 Then

                If GroupSettings.Master_Call_Form.Call_Category = "Security" Then
                    ' When the groups differ nothing is written and no message is shown.
                    If dgvOfficers.SelectedRows(0).Cells("fk_Group").Value = GlobalSettings.ActiveGroup.ID Then 'if the selected officer's group is the same as the group of the call.
                        'This setting will change if there are already dispatched officers, but that is irrelevant currently.
                        Dim Is_Primary As Boolean
                        ' The first officer on a call becomes primary; later officers are not
                        ' primary.
                        If GroupSettings.Master_Call_Form.Has_Officers_Dispatched Then
                            Is_Primary = False
                        Else
                            Is_Primary = True
                        End If
                        If GlobalSettings.Active_Call_ID <> 0 Then

                            Dim arlParameters As New ArrayList
                            Dim strSQL As String = ""
                            Dim dtbOfficers As New DataTable

                            strSQL += "INSERT INTO "
                            strSQL += "DispatchedOfficer("
                            strSQL += "fk_User,"
                            strSQL += "fk_Group,"
                            strSQL += "fk_DispatchCall,"
                            strSQL += "DispatchTime,"
                            strSQL += "IsActivelyDispatched,"
                            strSQL += "IsPrimary,"
                            strSQL += "Recorder,"
                            strSQL += "RecordDate)"
                            strSQL += " VALUES "
                            strSQL += "("
                            strSQL += dgvOfficers.SelectedRows(0).Cells("fk_User").Value & ","
                            strSQL += GlobalSettings.ActiveGroup.ID & ","
                            strSQL += GlobalSettings.Active_Call_ID & ","
                            strSQL += "'" & DateTime.Now.ToString("s") & "',"
                            strSQL += "1,"
                            ' CType of a Boolean to Integer gives -1 for True and 0 for False in
                            ' Visual Basic.
                            strSQL += CType(Is_Primary, Integer) & ","
                            strSQL += GlobalSettings.Authentication.ActiveUser.ID & ","
                            strSQL += "GetDate())"

                            Dim parameters() As Object = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}
                            arlParameters.Add(parameters)

                            Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)

                            '2011-05-02 Mobile Notification Code
                            If GroupSettings.Silent_Dispatch Then
                                If dgvOfficers.SelectedRows(0).Cells("AutoNotify").Value Then
                                    If dgvOfficers.SelectedRows(0).Cells("NotificationType").Value = 1 Then
                                        'Notify on an update notification
                                        arlParameters.Clear()
                                        parameters = {"@fk_User", SqlDbType.Int, 4, dgvOfficers.SelectedRows(0).Cells("fk_User").Value}
                                        arlParameters.Add(parameters)
                                        Dim dt_User As DataTable = Data_Fetcher.Get_Data("Dispatch_Mobile_DispatchedOfficer_MobileInfo_Get", arlParameters)
                                        ' No mobile info row means no e-mail and no notification
                                        ' timer.
                                        If dt_User.Rows.Count > 0 Then
                                            Dim dt_Mail_Settings As DataTable
                                            Dim msg As System.Net.Mail.MailMessage
                                            Dim strTo, strFrom, strSubject, strBody As String
                                            Dim client As System.Net.Mail.SmtpClient
                                            Dim strServer As String
                                            arlParameters.Clear()
                                            dt_Mail_Settings = Data_Fetcher.Get_Data("Dispatch_Mobile_Settings_Get", arlParameters)
                                            ' The address is built from the first and third
                                            ' columns of the mobile info row, joined by "@".
                                            strTo = dt_User.Rows(0).Item(0).ToString & "@" & dt_User.Rows(0).Item(2).ToString()
                                            strFrom = dt_Mail_Settings.Rows(0).Item("MobileEmail").ToString()
                                            ' The subject is call type, creation time and
                                            ' location, each separated by " : ".
                                            strSubject = GroupSettings.Master_Call_Form.ActiveCall.Security_Initial_Call_Type & " : " & GroupSettings.Master_Call_Form.ActiveCall.Creation_Time & " : " & GroupSettings.Master_Call_Form.ActiveCall.Location
                                            strServer = dt_Mail_Settings.Rows(0).Item("RelayServer").ToString()
                                            strBody = "http://www.mobile.example/customers/beta/Mobile/Default.aspx?UserId=" & dgvOfficers.SelectedRows(0).Cells("fk_User").Value & "&CallId=" & GlobalSettings.Active_Call_ID
                                            msg = New System.Net.Mail.MailMessage(strFrom, strTo, strSubject, strBody)
                                            client = New System.Net.Mail.SmtpClient(strServer)
                                            client.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network
                                            client.UseDefaultCredentials = False
                                            ' Credentials come from the same settings row as the
                                            ' sender and relay server; the first settings row is
                                            ' the only one used.
                                            client.Credentials = New System.Net.NetworkCredential(dt_Mail_Settings.Rows(0).Item("UserName").ToString(), dt_Mail_Settings.Rows(0).Item("Password").ToString())
                                            ' The message and client are disposed even when Send
                                            ' throws. The exception still propagates, so
                                            ' Mobile_Notification and the timer are not set after
                                            ' a failed send.
                                            Try
                                                client.Send(msg)
                                            Finally
                                                msg.Dispose()
                                                client.Dispose()
                                            End Try
                                            GroupSettings.Master_Call_Form.ActiveCall.Mobile_Notification = 1
                                            GroupSettings.Master_Call_Form.Start_Mobile_Notification_Timer()
                                        End If
                                    ElseIf dgvOfficers.SelectedRows(0).Cells("NotificationType").Value = 2 Then
                                        'Real Time Mobile Dispatch
                                        strSQL = ""
                                        strSQL += "INSERT INTO [DispatchMobileClient]"
                                        strSQL += "([Master_DateTime]"
                                        strSQL += ",[User_Id]"
                                        strSQL += ",[NameAndBadge]"
                                        strSQL += ",[Report_Id]"
                                        strSQL += ",[Call_Type]"
                                        strSQL += ",[Notified]"
                                        strSQL += ",[Notified_DateTime]"
                                        strSQL += ",[Acknowledged]"
                                        strSQL += ",[Acknowledged_DateTime]"
                                        strSQL += ",[Cleared]"
                                        strSQL += ",[Cleared_DateTime]"
                                        strSQL += ",[Call_Id]"
                                        strSQL += ",[IsActive]"
                                        strSQL += ",[EmergencyAlert]"
                                        strSQL += ",[Dispatcher_Id]"
                                        strSQL += ",[Location]"
                                        strSQL += ",[SpecificLocation])"
                                        strSQL += "VALUES"
                                        ' The new row starts as active, not notified, not
                                        ' acknowledged and not cleared, with those three
                                        ' timestamps NULL and no emergency alert. Dispatcher_Id is
                                        ' GlobalSettings.Active_Editor.
                                        strSQL += "('" & DateTime.Now.ToString("s") & "'"
                                        strSQL += "," & dgvOfficers.SelectedRows(0).Cells("fk_User").Value
                                        ' NameAndBadge takes the form "First Last (Badge)". Each
                                        ' part passes through Sql_Text so an apostrophe cannot end
                                        ' the literal.
                                        strSQL += ",'" & Sql_Text(dgvOfficers.SelectedRows(0).Cells("FirstName").Value) & " " & Sql_Text(dgvOfficers.SelectedRows(0).Cells("LastName").Value) & " (" & Sql_Text(dgvOfficers.SelectedRows(0).Cells("BadgeNumber").Value) & ")'"
                                        strSQL += ",'" & Sql_Text(GroupSettings.Master_Call_Form.ActiveCall.Report_ID) & "'"
                                        ' A missing call type, location or specific location is
                                        ' written as an empty string rather than NULL.
                                        If GroupSettings.Master_Call_Form.ActiveCall.Security_Initial_Call_Type IsNot Nothing Then
                                            strSQL += ",'" & Sql_Text(GroupSettings.Master_Call_Form.ActiveCall.Security_Initial_Call_Type) & "'"
                                        Else
                                            strSQL += ",''"
                                        End If
                                        strSQL += ",0"
                                        strSQL += ",NULL"
                                        strSQL += ",0"
                                        strSQL += ",NULL"
                                        strSQL += ",0"
                                        strSQL += ",NULL"
                                        strSQL += "," & GroupSettings.Master_Call_Form.ActiveCall.ID
                                        strSQL += ",1"
                                        strSQL += ",0"
                                        strSQL += "," & GlobalSettings.Active_Editor
                                        If GroupSettings.Master_Call_Form.ActiveCall.Location IsNot Nothing Then
                                            strSQL += ",'" & Sql_Text(GroupSettings.Master_Call_Form.ActiveCall.Location) & "'"
                                        Else
                                            strSQL += ",''"
                                        End If

                                        If GroupSettings.Master_Call_Form.ActiveCall.Specific_Location IsNot Nothing Then
                                            strSQL += ",'" & Sql_Text(GroupSettings.Master_Call_Form.ActiveCall.Specific_Location) & "')"
                                        Else
                                            strSQL += ",'')"
                                        End If
                                        arlParameters.Clear()
                                        parameters = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}
                                        arlParameters.Add(parameters)
                                        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)
                                        arlParameters.Clear()
                                        ' Marks the active call as notified and starts its
                                        ' notification timer, as the e-mail path does.
                                        GroupSettings.Master_Call_Form.ActiveCall.Mobile_Notification = 1
                                        GroupSettings.Master_Call_Form.Start_Mobile_Notification_Timer()
                                    ElseIf dgvOfficers.SelectedRows(0).Cells("NotificationType").Value = 3 Then
                                        'Real Time Mobile Dispatch
                                        'Notify on an update notification
                                        arlParameters.Clear()
                                        parameters = {"@fk_User", SqlDbType.Int, 4, dgvOfficers.SelectedRows(0).Cells("fk_User").Value}
                                        arlParameters.Add(parameters)
                                        Dim dt_User As DataTable = Data_Fetcher.Get_Data("Dispatch_Mobile_DispatchedOfficer_MobileInfo_Get", arlParameters)
                                        If dt_User.Rows.Count > 0 Then
                                            Dim dt_Mail_Settings As DataTable
                                            Dim msg As System.Net.Mail.MailMessage
                                            Dim strTo, strFrom, strSubject, strBody As String
                                            Dim client As System.Net.Mail.SmtpClient
                                            Dim strServer As String
                                            arlParameters.Clear()
                                            dt_Mail_Settings = Data_Fetcher.Get_Data("Dispatch_Mobile_Settings_Get", arlParameters)
                                            strTo = dt_User.Rows(0).Item(0).ToString & "@" & dt_User.Rows(0).Item(2).ToString()
                                            strFrom = dt_Mail_Settings.Rows(0).Item("MobileEmail").ToString()
                                            strSubject = GroupSettings.Master_Call_Form.ActiveCall.Security_Initial_Call_Type & " : " & GroupSettings.Master_Call_Form.ActiveCall.Creation_Time & " : " & GroupSettings.Master_Call_Form.ActiveCall.Location
                                            strServer = dt_Mail_Settings.Rows(0).Item("RelayServer").ToString()
                                            strBody = "http://www.mobile.example/mobile/Default.aspx?UserId=" & dgvOfficers.SelectedRows(0).Cells("fk_User").Value & "&CallId=" & GlobalSettings.Active_Call_ID
                                            msg = New System.Net.Mail.MailMessage(strFrom, strTo, strSubject, strBody)
                                            client = New System.Net.Mail.SmtpClient(strServer)
                                            client.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network
                                            client.UseDefaultCredentials = False
                                            client.Credentials = New System.Net.NetworkCredential(dt_Mail_Settings.Rows(0).Item("UserName").ToString(), dt_Mail_Settings.Rows(0).Item("Password").ToString())
                                            Try
                                                client.Send(msg)
                                            Finally
                                                msg.Dispose()
                                                client.Dispose()
                                            End Try
                                            GroupSettings.Master_Call_Form.ActiveCall.Mobile_Notification = 1
                                            ' The timer starts here only when mobile info was
                                            ' found; the client row below is inserted either way.
                                            GroupSettings.Master_Call_Form.Start_Mobile_Notification_Timer()
                                        End If
                                        'Real Time Mobile Dispatch
                                        strSQL = ""
                                        strSQL += "INSERT INTO [DispatchMobileClient]"
                                        strSQL += "([Master_DateTime]"
                                        strSQL += ",[User_Id]"
                                        strSQL += ",[NameAndBadge]"
                                        strSQL += ",[Report_Id]"
                                        strSQL += ",[Call_Type]"
                                        strSQL += ",[Notified]"
                                        strSQL += ",[Notified_DateTime]"
                                        strSQL += ",[Acknowledged]"
                                        strSQL += ",[Acknowledged_DateTime]"
                                        strSQL += ",[Cleared]"
                                        strSQL += ",[Cleared_DateTime]"
                                        strSQL += ",[Call_Id]"
                                        strSQL += ",[IsActive]"
                                        strSQL += ",[EmergencyAlert]"
                                        strSQL += ",[Dispatcher_Id]"
                                        strSQL += ",[Location]"
                                        strSQL += ",[SpecificLocation])"
                                        strSQL += "VALUES"
                                        strSQL += "('" & DateTime.Now.ToString("s") & "'"
                                        strSQL += "," & dgvOfficers.SelectedRows(0).Cells("fk_User").Value
                                        strSQL += ",'" & Sql_Text(dgvOfficers.SelectedRows(0).Cells("FirstName").Value) & " " & Sql_Text(dgvOfficers.SelectedRows(0).Cells("LastName").Value) & " (" & Sql_Text(dgvOfficers.SelectedRows(0).Cells("BadgeNumber").Value) & ")'"
                                        strSQL += ",'" & Sql_Text(GroupSettings.Master_Call_Form.ActiveCall.Report_ID) & "'"
                                        If GroupSettings.Master_Call_Form.ActiveCall.Security_Initial_Call_Type IsNot Nothing Then
                                            strSQL += ",'" & Sql_Text(GroupSettings.Master_Call_Form.ActiveCall.Security_Initial_Call_Type) & "'"
                                        Else
                                            strSQL += ",''"
                                        End If
                                        strSQL += ",0"
                                        strSQL += ",NULL"
                                        strSQL += ",0"
                                        strSQL += ",NULL"
                                        strSQL += ",0"
                                        strSQL += ",NULL"
                                        strSQL += "," & GroupSettings.Master_Call_Form.ActiveCall.ID
                                        strSQL += ",1"
                                        strSQL += ",0"
                                        strSQL += "," & GlobalSettings.Active_Editor
                                        If GroupSettings.Master_Call_Form.ActiveCall.Location IsNot Nothing Then
                                            strSQL += ",'" & Sql_Text(GroupSettings.Master_Call_Form.ActiveCall.Location) & "'"
                                        Else
                                            strSQL += ",''"
                                        End If

                                        If GroupSettings.Master_Call_Form.ActiveCall.Specific_Location IsNot Nothing Then
                                            strSQL += ",'" & Sql_Text(GroupSettings.Master_Call_Form.ActiveCall.Specific_Location) & "')"
                                        Else
                                            strSQL += ",'')"
                                        End If
                                        arlParameters.Clear()
                                        parameters = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}
                                        arlParameters.Add(parameters)
                                        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)
                                        arlParameters.Clear()
                                    End If
                                End If
                            End If

                        End If
                        ' Runs only for a Security call whose group matched. The master form is
                        ' told of the dispatch and reloads its lists, which flows back into
                        ' Master_Officer_Source_Table.
                        GroupSettings.Master_Form.Officer_Dispatched_To_Call(Me, Nothing)
                        GroupSettings.Master_Form.Force_Master_Lists_Refresh()
                    End If
                ElseIf GroupSettings.Master_Call_Form.Call_Category = "Quick" Then
                    Dim arlParameters As New ArrayList
                    Dim strSQL As String = ""
                    Dim dtbOfficers As New DataTable

                    strSQL += "INSERT INTO "
                    strSQL += "DispatchedOfficer("
                    strSQL += "fk_User,"
                    strSQL += "fk_Group,"
                    strSQL += "fk_DispatchCall,"
                    strSQL += "DispatchTime,"
                    strSQL += "IsActivelyDispatched,"
                    strSQL += "IsPrimary,"
                    strSQL += "Recorder,"
                    strSQL += "RecordDate)"
                    strSQL += " VALUES "
                    strSQL += "("
                    strSQL += dgvOfficers.SelectedRows(0).Cells("fk_User").Value & ","
                    strSQL += GlobalSettings.ActiveGroup.ID & ","
                    strSQL += GlobalSettings.Active_Call_ID & ","
                    strSQL += "'" & DateTime.Now.ToString("s") & "',"
                    strSQL += "0,"
                    ' The officer is primary only if the call's dispatched-officers grid is still
                    ' empty.
                    If GroupSettings.Master_Call_Form.Dispatched_Officers.dgvDispatchedOfficers.RowCount > 0 Then
                        strSQL += "0,"
                    Else
                        strSQL += "1,"
                    End If
                    strSQL += GlobalSettings.Authentication.ActiveUser.ID & ","
                    strSQL += "GetDate())"

                    Dim parameters() As Object = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}
                    arlParameters.Add(parameters)

                    Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)
                    arlParameters.Clear()

                    strSQL = ""
                    ' Filters on fk_User only, so the availability flag changes on every
                    ' DispatchUser row of that officer, in all groups.
                    strSQL += "UPDATE DispatchUser SET AvailableForDispatch = " & GroupSettings.Master_Call_Form.Available_For_Dispatch.ToString & " WHERE fk_User = " & dgvOfficers.SelectedRows(0).Cells("fk_User").Value

                    parameters = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}

                    arlParameters.Add(parameters)

                    Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)
                    GroupSettings.Master_Form.Officer_Dispatched_To_Call(Me, Nothing)
                    GroupSettings.Master_Form.Force_Master_Lists_Refresh()
                Else
                    MessageBox.Show("No call currently open.", "Dispatch Officer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("No call currently open.", "Dispatch Officer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("The officer you selected for dispatch is already dispatched to a call.", "Dispatch Officer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub
#End Region

#Region "Officer On Duty"
    ''' <summary>
    ''' Toggles the selected officer's duty state. Going off duty first checks for assigned calls
    ''' and offers to clear them, and the officer goes off duty whichever answer is given. Shift
    ''' records are then opened or closed through Update_Shift.
    ''' </summary>
    Private Sub Officer_On_Duty(ByVal sender As Object, ByVal e As System.EventArgs)
        'implement officer on duty/off duty code
        Dim On_Duty As Boolean
        Dim Dispatched As Boolean
        If dgvOfficers.SelectedRows(0).Cells("IsOnDuty").Value Then
            If Dispatched_Officer_Check_Clear(dgvOfficers.SelectedRows(0).Cells("fk_User").Value) Then
                On_Duty = False
            Else
                Dim result As DialogResult = MessageBox.Show("This officer is assigned to a call(s).  Would you like to clear this officer from all calls?", "Dispatch Officer", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                If result = DialogResult.Yes Then
                    Clear_Officer_From_Call()
                    On_Duty = False
                Else
                    On_Duty = False
                End If
            End If
        Else
            On_Duty = True
        End If

        ' Counts only rows present in the grid's current filtered view. With a single group
        ' selected, an officer normally appears once, so no question is asked.
        Dim Multiple_Groups As Boolean = Officer_In_Multiple_Groups_Check(dgvOfficers.SelectedRows(0).Cells("fk_User").Value, On_Duty)

        Dim arlParameters As New ArrayList  '2010-04-20-became iterative for each group
        If Multiple_Groups = False Then
            Dim strSQL As String = "" '2011-03-29 moved shift update to individual officer rather than the officer/group leve.
            ' Concatenating a Boolean gives 'True' or 'False', which SQL Server converts when
            ' storing into a bit column. This branch limits the update to the selected group.
            strSQL = "Update DispatchUser SET IsOnDuty = '" & On_Duty & "'" & " WHERE fk_User = " & dgvOfficers.SelectedRows(0).Cells("fk_User").Value & " AND fk_Group = " & dgvOfficers.SelectedRows(0).Cells("fk_Group").Value

            Dim parameters() As Object = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}
            arlParameters.Add(parameters)

            Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)

            Update_Shift(dgvOfficers.SelectedRows(0).Cells("fk_User").Value, dgvOfficers.SelectedRows(0).Cells("fk_Group").Value, On_Duty)    '2011-03-29 moved shift update to individual officer rather than the officer/group leve.

        Else
            Dim strSQL As String = "" '2011-03-29 moved shift update to individual officer rather than the officer/group leve.
            ' All-groups branch: the update matches every DispatchUser row of the officer.
            strSQL = "Update DispatchUser SET IsOnDuty = '" & On_Duty & "'" & " WHERE fk_User = " & dgvOfficers.SelectedRows(0).Cells("fk_User").Value
            Dim parameters() As Object = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}
            arlParameters.Add(parameters)

            Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)

            '2011-03-29 moved shift update to individual officer rather than the officer/group leve.
            Update_Shift(dgvOfficers.SelectedRows(0).Cells("fk_User").Value, dgvOfficers.SelectedRows(0).Cells("fk_Group").Value, On_Duty)    '2011-03-29 moved shift update to individual officer rather than the officer/group leve.

        End If

        '2010-08-11 integration of shift services officially running during main form open and draw triggered on goes on and off duty.
        GroupSettings.Master_Form.Force_Master_Lists_Refresh()
    End Sub
#End Region

#Region "Update Shift"
    'this is tied to on/off duty.
    Private Sub Update_Shift(ByVal officer_id As Integer, ByVal group_id As Integer, ByVal isonduty As Boolean)  '2010-01-23 personal time correction
        ' On duty opens a DispatchShift row with EndShift NULL. Off duty stamps EndShift on every
        ' still-open row for that officer and group, so repeated on-duty calls leave several open
        ' rows that a single off-duty closes together.
        Dim arlParameters As New ArrayList
        Dim strSQL As String = ""
        Dim parameters() As Object
        If isonduty = True Then
            strSQL += "INSERT INTO DispatchShift"
            strSQL += "([fk_Officer]"
            strSQL += ",[fk_Group]"
            strSQL += ",[StartShift]"
            strSQL += ",[EndShift])"
            strSQL += " VALUES "
            strSQL += "(" & officer_id
            strSQL += "," & group_id
            strSQL += ",'" & DateTime.Now.ToString("s") & "'"
            strSQL += ",NULL)  "
            parameters = {"@strSQL", System.Data.SqlDbType.Text, 8000, strSQL}
            arlParameters.Add(parameters)

            Data_Fetcher.Execute("Dispatch_V2_Master_Sql_Engine_Select", arlParameters)
        Else
            strSQL += "Update DispatchShift"
            strSQL += " SET [EndShift] = '" & DateTime.Now.ToString("s") & "'"
            strSQL += " WHERE fk_Officer = " & officer_id & " AND fk_Group = " & group_id & " AND EndShift Is NULL"

            parameters = {"@strSQL", System.Data.SqlDbType.Text, 8000, strSQL}
            arlParameters.Add(parameters)

            Data_Fetcher.Execute("Dispatch_V2_Master_Sql_Engine_Select", arlParameters)
        End If
    End Sub

#End Region

#Region "Datagrid Tooltip"
    ''' <summary>
    ''' Every cell in a row shows that row's AreaBeatSector text; header cells (RowIndex -1) get
    ''' none.
    ''' </summary>
    Private Sub dgvOfficers_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs) Handles dgvOfficers.CellToolTipTextNeeded
        If e.RowIndex > -1 Then
            e.ToolTipText = dgvOfficers.Rows(e.RowIndex).Cells("AreaBeatSector").Value.ToString
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns True when dispatch must be blocked. It checks only in Single_Call and
    ''' Allow_Reassignment modes and returns False in all others. Single_Call blocks any officer
    ''' with an active dispatch. Allow_Reassignment asks first: Yes completes every active dispatch
    ''' and allows the new one, No blocks it.
    ''' </summary>
    Private Function Check_Dispatched_Officer(ByVal Officer As Integer) As Boolean
        If GroupSettings.Dispatch_Mode = Global_OfficerDispatchMode.Single_Call Or GroupSettings.Dispatch_Mode = Global_OfficerDispatchMode.Allow_Reassignment Then   '2010-01-30 type casting error.
            Dim arlParameters As New ArrayList
            Dim strSQL As String = ""
            Dim dtbAssignedCall As New DataTable
            Dim parameters() As Object

            strSQL += "SELECT IsActivelyDispatched, fk_DispatchCall"
            strSQL += " FROM DispatchedOfficer"
            ' Only rows with IsActivelyDispatched 1 count, so Quick-call dispatches written with 0
            ' never block here.
            strSQL += " WHERE fk_User=" & Officer & " AND IsActivelyDispatched = 1"

            parameters = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}
            arlParameters.Add(parameters)

            dtbAssignedCall = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)
            '2010-04-29 making way for officer reassignment.
            If dtbAssignedCall.Rows.Count > 0 Then
                If GroupSettings.Dispatch_Mode = Global_OfficerDispatchMode.Single_Call Then
                    Check_Dispatched_Officer = True
                ElseIf GroupSettings.Dispatch_Mode = Global_OfficerDispatchMode.Allow_Reassignment Then
                    Dim result As DialogResult = MessageBox.Show("This officer is assigned to a call.  Would you like to clear this officer from any assigned calls and reassign to this call?", "Dispatch Officer", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                    If result = DialogResult.Yes Then
                        'remove all other assigned calls.
                        For Each dr As DataRow In dtbAssignedCall.Rows
                            arlParameters.Clear()
                            strSQL = ""
                            strSQL += "UPDATE DispatchedOfficer"
                            strSQL += " SET "
                            strSQL += "CompletedTime = '" & Date.Now.ToString("s") & "',"
                            strSQL += "IsActivelyDispatched = 0"
                            ' Column 1 of the result is fk_DispatchCall, the second column in the
                            ' SELECT above.
                            strSQL += " WHERE fk_DispatchCall = " & dr.Item(1) & " AND fk_User = " & Officer

                            parameters = {"@strSQL", System.Data.SqlDbType.Text, 2147483647, strSQL}
                            arlParameters.Add(parameters)

                            dtbAssignedCall = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", arlParameters)
                        Next
                        Check_Dispatched_Officer = False
                    Else
                        Check_Dispatched_Officer = True
                    End If

                End If
            Else
                Check_Dispatched_Officer = False
            End If
        Else
            Check_Dispatched_Officer = False
        End If '2010-04-29 end of reassignment code
    End Function


#Region "Multiple Group Officers"
    ''' <summary>
    ''' Counts grid rows whose fk_User equals the officer. When the count is above one, the user is
    ''' asked whether to apply the change to all groups; the wording depends on IsOnDuty. It returns
    ''' True only when the user answers Yes.
    ''' </summary>
    Private Function Officer_In_Multiple_Groups_Check(ByVal Officer_Id As Integer, ByVal IsOnDuty As Boolean) As Boolean
        Dim Group_Count As Integer = 0
        For Each Row As DataGridViewRow In Me.dgvOfficers.Rows
            ' The comparison relies on Option Strict Off to compare the cell's Object value with
            ' the Integer id.
            If Row.Cells("fk_User").Value = Officer_Id Then
                Group_Count += 1
            End If
        Next
        If Group_Count > 1 Then
            If IsOnDuty Then
                Dim result As DialogResult = MessageBox.Show("This officer is currently listed in multiple groups.  Would you like to take this officer on duty for all groups?", "Officers", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = DialogResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            Else
                Dim result As DialogResult = MessageBox.Show("This officer is currently listed in multiple groups.  Would you like to take this officer off duty for all groups?", "Officers", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = DialogResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function

#End Region

End Class
