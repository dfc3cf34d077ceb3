''' <summary>
''' Lets the user pick which columns of the dispatched-officer grid are visible, using the checked
''' list box clbColumns as an editor for string flags held in UserSettings. On load the form applies
''' the call colours, then ticks each list item whose text matches a known column name, based on
''' that column's stored "True"/"False" value. When Done is clicked, Update_Column_Settings writes
''' each matched item's check state back as "True" or "False", as long as at least one item is
''' ticked. The form then closes with DialogResult.OK. If nothing is ticked, no setting changes and
''' the form stays open.
''' </summary>
Public Class frmHideShowOfficers

    Private Sub frmHideShowActive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Refresh_Theme()

        Load_Columns()
    End Sub

    ''' <summary>
    ''' The form and the list share the call background colour, so the list blends into the dialog;
    ''' only the list's text takes the call font colour.
    ''' </summary>
    Private Sub Refresh_Theme()
        BackColor = UserSettings.Call_Background_Color
        clbColumns.BackColor = UserSettings.Call_Background_Color
        clbColumns.ForeColor = UserSettings.Call_Font_Color
    End Sub
    Private Sub Load_Columns()
        ' Items are matched only by their displayed text, so renaming an item in the designer
        ' stops it from being loaded without any error. Items whose text matches none of these
        ' names keep whatever check state they already had.
        For i = 0 To clbColumns.Items.Count - 1
            If clbColumns.Items(i).ToString = "Rank" Then
                ' Boolean.Parse accepts only True or False in any letter case, with surrounding
                ' spaces allowed, and throws otherwise. Each stored flag must therefore hold one
                ' of those two words, which is exactly what Update_Column_Settings writes.
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Dispatched_Officer_Column_Rank_Visibility))
            End If
            If clbColumns.Items(i).ToString = "ID" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Dispatched_Officer_Column_ID_Visibility))
            End If
            If clbColumns.Items(i).ToString = "AKA" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Dispatched_Officer_Column_AKA_Visibility))
            End If
            If clbColumns.Items(i).ToString = "En Rte" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Dispatched_Officer_Column_EnRte_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Arrived" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Dispatched_Officer_Column_Arrived_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Disposition" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Dispatched_Officer_Column_Disposition_Visibility))
            End If
            If clbColumns.Items(i).ToString = "Activity" Then
                clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Dispatched_Officer_Column_Activity_Visibility))
            End If
        Next
    End Sub

    Private Sub Update_Column_Settings()

        ' With nothing ticked the grid would have no visible column, so the whole save is refused
        ' and every stored flag keeps its previous value. The caller checks the count again to
        ' keep the form open.
        If clbColumns.CheckedItems.Count = 0 Then
            MessageBox.Show("You must keep one column visible!", "Hide/Show Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Each item is tested against every name. If two items carried the same text, the later
        ' item's state would win: for example, "ID" ticked at index 1 and unticked at index 4
        ' saves "False".
        For x = 0 To clbColumns.Items.Count - 1
            If clbColumns.Items(x).ToString = "Rank" Then

                ' Only CheckState.Checked counts as visible; an Indeterminate item is saved as
                ' "False".
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    ' The text form of the flag round-trips through Boolean.Parse in Load_Columns
                    ' the next time the form loads.
                    UserSettings.Dispatched_Officer_Column_Rank_Visibility = "True"
                Else
                    UserSettings.Dispatched_Officer_Column_Rank_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "ID" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Dispatched_Officer_Column_ID_Visibility = "True"
                Else
                    UserSettings.Dispatched_Officer_Column_ID_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "AKA" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Dispatched_Officer_Column_AKA_Visibility = "True"
                Else
                    UserSettings.Dispatched_Officer_Column_AKA_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Dispatched" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Dispatched_Officer_Column_Dispatched_Visibility = "True"
                Else
                    UserSettings.Dispatched_Officer_Column_Dispatched_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "En Rte" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Dispatched_Officer_Column_EnRte_Visibility = "True"
                Else
                    UserSettings.Dispatched_Officer_Column_EnRte_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Arrived" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Dispatched_Officer_Column_Arrived_Visibility = "True"
                Else
                    UserSettings.Dispatched_Officer_Column_Arrived_Visibility = "False"
                End If
            End If
            If clbColumns.Items(x).ToString = "Cleared" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Dispatched_Officer_Column_Cleared_Visibility = "True"
                Else
                    UserSettings.Dispatched_Officer_Column_Cleared_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Disposition" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Dispatched_Officer_Column_Disposition_Visibility = "True"
                Else
                    UserSettings.Dispatched_Officer_Column_Disposition_Visibility = "False"
                End If
            End If

            If clbColumns.Items(x).ToString = "Activity" Then
                If clbColumns.GetItemCheckState(x) = CheckState.Checked Then
                    UserSettings.Dispatched_Officer_Column_Activity_Visibility = "True"
                Else
                    UserSettings.Dispatched_Officer_Column_Activity_Visibility = "False"
                End If
            End If
        Next
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Update_Column_Settings()
        ' Update_Column_Settings only shows the error and cannot report back. This repeated check
        ' is what keeps the dialog open, by resetting DialogResult to None and leaving before
        ' Close.
        If clbColumns.CheckedItems.Count = 0 Then Me.DialogResult = Windows.Forms.DialogResult.None : Exit Sub
        ' OK is reached only after a successful save, so a caller testing for OK knows the flags
        ' in UserSettings were just rewritten.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
