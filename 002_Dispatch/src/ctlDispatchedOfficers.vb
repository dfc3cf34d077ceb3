''' <summary>
''' The officers dispatched to the active call (Dispatch_V2_Dispatched_Officers_New).
''' </summary>
Public Class ctlDispatchedOfficers
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents dgvDispatchedOfficers As System.Windows.Forms.DataGridView

    Public Sub New()
        dgvDispatchedOfficers = New System.Windows.Forms.DataGridView
        dgvDispatchedOfficers.Dock = DockStyle.Fill
        dgvDispatchedOfficers.ReadOnly = True
        dgvDispatchedOfficers.AllowUserToAddRows = False
        dgvDispatchedOfficers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.Controls.Add(dgvDispatchedOfficers)
        frmTemplateForm.Add_Hide_Show_Menu(dgvDispatchedOfficers, Function() New frmHideShowOfficers)
    End Sub

    Public Sub Load_Data(ByVal callId As Integer)
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, callId})
        Parameters.Add(New Object() {"@pk_Group", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})
        dgvDispatchedOfficers.DataSource = Data_Fetcher.Get_Data("Dispatch_V2_Dispatched_Officers_New", Parameters)
    End Sub

End Class
