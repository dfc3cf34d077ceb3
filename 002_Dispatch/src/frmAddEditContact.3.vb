Partial Public Class frmAddEditContact
    Inherits System.Windows.Forms.Form

    Private Sub labelContactHeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelContactHeight.KeyDown
        If (e.KeyCode.ToString = "Return") Then
            labelContactHeight.ReadOnly = True
            labelContactHeight.BackColor = UserSettings.Call_Background_Color
            labelContactHeight.ForeColor = UserSettings.Call_Font_Color
            Update_Label("labelContactHeight", labelContactHeight.Text)
        End If
    End Sub
    Private Sub labelContactHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactHeight.LostFocus
        labelContactHeight.ReadOnly = True
        labelContactHeight.BackColor = UserSettings.Call_Background_Color
        labelContactHeight.ForeColor = UserSettings.Call_Font_Color
        Update_Label("labelContactHeight", labelContactHeight.Text)
    End Sub
    Private Sub labelContactWeight_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactWeight.DoubleClick
        labelContactWeight.ReadOnly = False
        labelContactWeight.BackColor = Color.LawnGreen
        labelContactWeight.ForeColor = Color.Black
    End Sub
    Private Sub labelContactWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelContactWeight.KeyDown
        If (e.KeyCode.ToString = "Return") Then
            labelContactWeight.ReadOnly = True
            labelContactWeight.BackColor = UserSettings.Call_Background_Color
            labelContactWeight.ForeColor = UserSettings.Call_Font_Color
            Update_Label("labelContactWeight", labelContactWeight.Text)
        End If
    End Sub
    Private Sub labelContactWeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactWeight.LostFocus
        labelContactWeight.ReadOnly = True
        labelContactWeight.BackColor = UserSettings.Call_Background_Color
        labelContactWeight.ForeColor = UserSettings.Call_Font_Color
        Update_Label("labelContactWeight", labelContactWeight.Text)
    End Sub
    Private Sub labelContactState_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactState.DoubleClick
        labelContactState.ReadOnly = False
        labelContactState.BackColor = Color.LawnGreen
        labelContactState.ForeColor = Color.Black
    End Sub
    Private Sub labelContactState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelContactState.KeyDown
        If (e.KeyCode.ToString = "Return") Then
            labelContactState.ReadOnly = True
            labelContactState.BackColor = UserSettings.Call_Background_Color
            labelContactState.ForeColor = UserSettings.Call_Font_Color
            Update_Label("labelContactState", labelContactState.Text)
        End If
    End Sub
    Private Sub labelContactState_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactState.LostFocus
        labelContactState.ReadOnly = True
        labelContactState.BackColor = UserSettings.Call_Background_Color
        labelContactState.ForeColor = UserSettings.Call_Font_Color
        Update_Label("labelContactState", labelContactState.Text)
    End Sub
    Private Sub labelContactZip_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactZip.DoubleClick
        labelContactZip.ReadOnly = False
        labelContactZip.BackColor = Color.LawnGreen
        labelContactZip.ForeColor = Color.Black
    End Sub
    Private Sub labelContactZip_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelContactZip.KeyDown
        If (e.KeyCode.ToString = "Return") Then
            labelContactZip.ReadOnly = True
            labelContactZip.BackColor = UserSettings.Call_Background_Color
            labelContactZip.ForeColor = UserSettings.Call_Font_Color
            Update_Label("labelContactZip", labelContactZip.Text)
        End If
    End Sub
    Private Sub labelContactZip_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactZip.LostFocus
        labelContactZip.ReadOnly = True
        labelContactZip.BackColor = UserSettings.Call_Background_Color
        labelContactZip.ForeColor = UserSettings.Call_Font_Color
        Update_Label("labelContactZip", labelContactZip.Text)
    End Sub
    Private Sub Update_Label(ByVal label As String, ByVal val As String)
        Dim ParamItem As Object()
        Dim Parameters As New ArrayList
        Dim QUERY As String = ""
        QUERY = QUERY & "UPDATE DispatchLabelTitles SET CustomValue = '" & Replace(val, "'", "''") & "' WHERE Label = '" & label & "'"
        ParamItem = New Object() {"@strSQL", SqlDbType.Text, 2147483647, QUERY}
        Parameters.Add(ParamItem)
        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", Parameters)
        For Each LR As DataRow In Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables("MasterLabelData").Rows
            If LR("Label") = label Then LR("CustomValue") = val
        Next
    End Sub
End Class
