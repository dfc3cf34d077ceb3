''' <summary>
''' A dialog that asks for an export format and returns it through Export_Type. OK stores 0 for
''' Excel or 1 for CSV and closes with DialogResult.OK. Cancel closes with DialogResult.Cancel and
''' leaves Export_Type unchanged, so read it only after OK.
''' </summary>
Public Class frmExportSelection
    Dim _Export_Type As Integer

    Public Property Export_Type() As Integer
        Get
            Return _Export_Type
        End Get
        Set(ByVal value As Integer)
            _Export_Type = value
        End Set
    End Property

    Private Sub frmExportSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = UserSettings.Call_Background_Color
        Label1.BackColor = UserSettings.Call_Background_Color
        Label1.ForeColor = UserSettings.Call_Font_Color
        Label2.BackColor = UserSettings.Call_Background_Color
        Label2.ForeColor = UserSettings.Call_Font_Color
        cbCSV.BackColor = UserSettings.Call_Background_Color
        cbExcel.BackColor = UserSettings.Call_Background_Color
        cbCSV.ForeColor = UserSettings.Call_Font_Color
        cbExcel.ForeColor = UserSettings.Call_Font_Color
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Excel is tested first, so Excel wins if both are checked. With neither checked, the
        ' error is shown and the dialog stays open with no DialogResult set.
        If cbExcel.Checked Then
            _Export_Type = 0
        ElseIf cbCSV.Checked Then
            _Export_Type = 1
        Else
            MessageBox.Show("Please select an export option.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cbExcel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbExcel.CheckedChanged
        ' The other box is cleared only when this one becomes checked. Its handler then sees
        ' Checked False and does nothing, so the two handlers never loop.
        If cbExcel.Checked Then cbCSV.Checked = False
    End Sub

    Private Sub cbCSV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCSV.CheckedChanged
        If cbCSV.Checked Then cbExcel.Checked = False
    End Sub
End Class
