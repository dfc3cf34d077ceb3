''' <summary>
''' The call information of the active call.
''' </summary>
Public Class ctlCallInformation
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents dgvList As System.Windows.Forms.DataGridView

    Public Sub New()
        dgvList = New System.Windows.Forms.DataGridView
        dgvList.Dock = DockStyle.Fill
        dgvList.ReadOnly = True
        dgvList.AllowUserToAddRows = False
        Me.Controls.Add(dgvList)
    End Sub

End Class
