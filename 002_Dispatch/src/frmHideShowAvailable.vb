''' <summary>
''' Lets the user choose which of the five available-officer list columns are visible, and stores
''' each choice in UserSettings as "True" or "False". Load applies the theme and sets each entry's
''' check from its setting. Done writes the check states back and closes with OK. Entries are
''' matched to settings by exact display text only.
''' </summary>
Public Class frmHideShowAvailable
    ''' <summary>
    ''' Despite its name, this handles this form's own Load event. Colors are set first, then the
    ''' check states.
    ''' </summary>
    Private Sub frmHideShowActive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Refresh_Theme()
        Load_Columns()
    End Sub
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        clbColumns.BackColor = UserSettings.Call_Background_Color
        clbColumns.ForeColor = UserSettings.Call_Font_Color
    End Sub
    ''' <summary>
    ''' Entries whose text matches none of the five labels keep their designer state. Boolean.Parse
    ''' throws FormatException when a stored value is not a recognizable boolean.
    ''' </summary>
    Private Sub Load_Columns()
        Dim i As Integer
        For i = 0 To clbColumns.Items.Count - 1
            If clbColumns.Items.Item(i).ToString = "Badge" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Available_Officer_Column_Badge_Visibility))
            If clbColumns.Items.Item(i).ToString = "AKA" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Available_Officer_Column_AKA_Visibility))
            If clbColumns.Items.Item(i).ToString = "First Name" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Available_Officer_Column_First_Name_Visibility))
            If clbColumns.Items.Item(i).ToString = "Last Name" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Available_Officer_Column_Last_Name_Visibility))
            If clbColumns.Items.Item(i).ToString = "Area/Beat/Sector" Then clbColumns.SetItemChecked(i, Boolean.Parse(UserSettings.Available_Officer_Column_AreaBeatSector_Visibility))
        Next
    End Sub
    ''' <summary>
    ''' Checked stores "True" and any other state stores "False". There is no minimum here: with
    ''' every entry unchecked, all five settings become "False" and the form still closes with OK.
    ''' </summary>
    Private Sub Update_Column_Settings()
        Dim i As Integer
        For i = 0 To clbColumns.Items.Count - 1
            If clbColumns.Items.Item(i).ToString = "Badge" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Available_Officer_Column_Badge_Visibility = "True" Else UserSettings.Available_Officer_Column_Badge_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "AKA" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Available_Officer_Column_AKA_Visibility = "True" Else UserSettings.Available_Officer_Column_AKA_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "First Name" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Available_Officer_Column_First_Name_Visibility = "True" Else UserSettings.Available_Officer_Column_First_Name_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Last Name" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Available_Officer_Column_Last_Name_Visibility = "True" Else UserSettings.Available_Officer_Column_Last_Name_Visibility = "False"
            If clbColumns.Items.Item(i).ToString = "Area/Beat/Sector" Then If clbColumns.GetItemCheckState(i) = CheckState.Checked Then UserSettings.Available_Officer_Column_AreaBeatSector_Visibility = "True" Else UserSettings.Available_Officer_Column_AreaBeatSector_Visibility = "False"
        Next
    End Sub

    ''' <summary>
    ''' The settings are written before DialogResult is set, so the opener reads the updated values
    ''' once the dialog returns.
    ''' </summary>
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Update_Column_Settings()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
