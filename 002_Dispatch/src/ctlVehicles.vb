''' <summary>
''' The vehicles recorded on the active call.
''' </summary>
Public Class ctlVehicles
    Inherits System.Windows.Forms.UserControl

End Class
