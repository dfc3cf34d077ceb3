''' <summary>
''' Lets the user choose which columns of the active security call list are visible, and keeps each
''' choice in UserSettings as the string "True" or "False". On load the form applies the theme
''' colors, then sets each list entry's check from its stored setting. On Done the check states are
''' written back and the form closes with OK. Entries are tied to settings only by their exact
''' display text, so renaming an entry in the designer detaches it from its setting.
''' </summary>
Public Class frmHideShowActive
    Private Sub frmHideShowActive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Refresh_Theme()
        Load_Columns()
    End Sub
    Private Sub Refresh_Theme()
        ' The form and the list share the call background color so the list blends into the
        ' dialog; only the list text uses the font color.
        Me.BackColor = UserSettings.Call_Background_Color
        clbColumns.BackColor = UserSettings.Call_Background_Color
        clbColumns.ForeColor = UserSettings.Call_Font_Color
    End Sub
    ''' <summary>
    ''' Walks every entry and compares its text with the ten known labels, case-sensitively. An
    ''' entry that matches none of them keeps its designer check state. Boolean.Parse accepts "True"
    ''' or "False" in any letter case and with surrounding spaces, but it throws FormatException for
    ''' any other stored text.
    ''' </summary>
    Private Sub Load_Columns()
        Dim i As Integer
        For i = 0 To clbColumns.Items.Count - 1
            If clbColumns.Items.Item(i).ToString = "Priority" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_Priority_Visibility))
            If clbColumns.Items.Item(i).ToString = "Call Status" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_CallStatus_Visibility))
            If clbColumns.Items.Item(i).ToString = "Call Type" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_CallType_Visibility))
            If clbColumns.Items.Item(i).ToString = "Dispatched Officers" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_DispatchedOfficer_Visibility))
            If clbColumns.Items.Item(i).ToString = "Dispatch Group" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_DispatchGroup_Visibility))
            If clbColumns.Items.Item(i).ToString = "Location" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_Location_Visibility))
            If clbColumns.Items.Item(i).ToString = "Specific Location" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_SpecificLocation_Visibility))
            If clbColumns.Items.Item(i).ToString = "Dispatch Time" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_DispatchTime_Visibility))
            If clbColumns.Items.Item(i).ToString = "Dispatch Number" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_DispatchNumber_Visibility))
            If clbColumns.Items.Item(i).ToString = "Current Editor" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Active_Security_Call_Column_CurrentEditor_Visibility))
        Next
    End Sub
    ''' <summary>
    ''' Writes each entry's check state back to its setting. When nothing is checked it shows the
    ''' error and returns before writing anything, so the stored settings stay as they were. It
    ''' returns no value, so the caller cannot learn from it whether the save happened.
    ''' </summary>
    Private Sub Update_Column_Settings()
        If clbColumns.CheckedItems.Count = 0 Then
            MessageBox.Show("You must keep one column visible!", "Hide/Show Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim i As Integer
        For i = 0 To clbColumns.Items.Count - 1
            ' Only CheckState.Checked stores "True"; Unchecked and Indeterminate both store
            ' "False". Example: with only "Location" checked, Location becomes "True" and the
            ' other nine labels become "False".
            If clbColumns.Items.Item(i).ToString = "Priority" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_Priority_Visibility = "True" Else UserSettings.Active_Security_Call_Column_Priority_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Call Status" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_CallStatus_Visibility = "True" Else UserSettings.Active_Security_Call_Column_CallStatus_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Call Type" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_CallType_Visibility = "True" Else UserSettings.Active_Security_Call_Column_CallType_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Dispatched Officers" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_DispatchedOfficer_Visibility = "True" Else UserSettings.Active_Security_Call_Column_DispatchedOfficer_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Dispatch Group" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_DispatchGroup_Visibility = "True" Else UserSettings.Active_Security_Call_Column_DispatchGroup_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Location" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_Location_Visibility = "True" Else UserSettings.Active_Security_Call_Column_Location_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Specific Location" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_SpecificLocation_Visibility = "True" Else UserSettings.Active_Security_Call_Column_SpecificLocation_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Dispatch Time" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_DispatchTime_Visibility = "True" Else UserSettings.Active_Security_Call_Column_DispatchTime_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Dispatch Number" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_DispatchNumber_Visibility = "True" Else UserSettings.Active_Security_Call_Column_DispatchNumber_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Current Editor" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Active_Security_Call_Column_CurrentEditor_Visibility = "True" Else UserSettings.Active_Security_Call_Column_CurrentEditor_Visibility = "False"
        Next
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        ' Update_Column_Settings does not report whether it saved, so the count is tested again
        ' here. Setting DialogResult to None keeps a modally shown form open so the user can
        ' correct the selection, and the message shown earlier has already explained why.
        Update_Column_Settings()
        If clbColumns.CheckedItems.Count = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        ' If the form was opened with ShowDialog, the caller receives OK only after the settings
        ' have been written.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
