''' <summary>
''' The call information of the active call.
''' </summary>
Public Class ctlCallInformation
    Inherits System.Windows.Forms.UserControl

End Class
