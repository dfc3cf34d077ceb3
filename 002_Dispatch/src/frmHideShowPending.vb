''' <summary>
''' Lets the user pick which columns of the pending security-call grid are visible, with the checked
''' list box clbColumns standing in for eight string flags held in UserSettings. On load the form
''' applies the call colours, then ticks each list item whose text matches a known column name, from
''' the stored "True"/"False" value. Clicking Done runs Update_Column_Settings, which refuses to
''' save when nothing is ticked and otherwise writes each matched item's state back. Every column
''' name read on load is also written on save. The form closes with DialogResult.OK only when at
''' least one column remains ticked.
''' </summary>
Public Class frmHideShowPending

    Private Sub frmHideShowActive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Refresh_Theme()

        Load_Columns()
    End Sub

    ''' <summary>
    ''' The form and the list take the same call background colour, while only the list's text uses
    ''' the call font colour.
    ''' </summary>
    Private Sub Refresh_Theme()
        BackColor = UserSettings.Call_Background_Color
        clbColumns.BackColor = UserSettings.Call_Background_Color
        clbColumns.ForeColor = UserSettings.Call_Font_Color
    End Sub
    Private Sub Load_Columns()
        ' Items are matched by exact displayed text, so an item renamed in the designer is neither
        ' loaded nor saved. Unmatched items keep their current check state.
        For i = 0 To clbColumns.Items.Count - 1
            If clbColumns.Items(i).ToString = "Priority" Then
                ' Boolean.Parse throws on anything other than True or False (letter case and
                ' surrounding spaces are ignored). Each stored flag must hold one of those words,
                ' which the save path below guarantees for flags it has written.
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Pending_Security_Call_Column_Priority_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Call Type" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Pending_Security_Call_Column_CallType_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Dispatch Group" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Pending_Security_Call_Column_DispatchGroup_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Location" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Pending_Security_Call_Column_Location_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Specific Location" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Pending_Security_Call_Column_SpecificLocation_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Dispatch Time" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Pending_Security_Call_Column_DispatchTime_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Time On Hold" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Pending_Security_Call_Column_TimeOnHold_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Current Editor" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Pending_Security_Call_Column_CurrentEditor_Visibility))
            End If
        Next
    End Sub

    Private Sub Update_Column_Settings()

        ' Saving with no column ticked would leave the grid empty. The save is therefore abandoned
        ' before any flag is touched, so the stored settings stay exactly as they were.
        If clbColumns.CheckedItems.Count = 0 Then
            MessageBox.Show("You must keep one column visible!", "Hide/Show Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Each item is compared with all eight names in turn. If duplicates existed, the last item
        ' with a given text would decide that flag: "Location" ticked at index 3 but unticked at
        ' index 6 stores "False".
        For x = 0 To clbColumns.Items.Count - 1
            If clbColumns.Items(x).ToString = "Priority" Then

                ' Only a fully Checked item counts as visible; Indeterminate and Unchecked both
                ' store "False".
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    ' Written as text rather than a Boolean, so Load_Columns reads it back with
                    ' Boolean.Parse on the next load.
                    UserSettings.Pending_Security_Call_Column_Priority_Visibility = "True"
                Else
                    UserSettings.Pending_Security_Call_Column_Priority_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Call Type" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Pending_Security_Call_Column_CallType_Visibility = "True"
                Else
                    UserSettings.Pending_Security_Call_Column_CallType_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Dispatch Group" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Pending_Security_Call_Column_DispatchGroup_Visibility = "True"
                Else
                    UserSettings.Pending_Security_Call_Column_DispatchGroup_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Location" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Pending_Security_Call_Column_Location_Visibility = "True"
                Else
                    UserSettings.Pending_Security_Call_Column_Location_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Specific Location" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Pending_Security_Call_Column_SpecificLocation_Visibility = "True"
                Else
                    UserSettings.Pending_Security_Call_Column_SpecificLocation_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Dispatch Time" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Pending_Security_Call_Column_DispatchTime_Visibility = "True"
                Else
                    UserSettings.Pending_Security_Call_Column_DispatchTime_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Time On Hold" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Pending_Security_Call_Column_TimeOnHold_Visibility = "True"
                Else
                    UserSettings.Pending_Security_Call_Column_TimeOnHold_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Current Editor" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Pending_Security_Call_Column_CurrentEditor_Visibility = "True"
                Else
                    UserSettings.Pending_Security_Call_Column_CurrentEditor_Visibility = "False"
                End If
            End If
        Next
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Update_Column_Settings()
        ' The emptiness check is repeated because Update_Column_Settings returns nothing to signal
        ' failure. Leaving here skips both setting OK and Close, so the user can tick a column and
        ' press Done again.
        If clbColumns.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        ' OK is set only after a successful save, so a caller testing for OK knows the visibility
        ' flags in UserSettings were just rewritten.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
