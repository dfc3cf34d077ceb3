''' <summary>
''' The vehicles recorded on the active call.
''' </summary>
Public Class ctlVehicles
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
