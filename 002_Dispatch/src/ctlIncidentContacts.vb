''' <summary>
''' The people and businesses recorded on the active call.
''' </summary>
Public Class ctlIncidentContacts
    Inherits System.Windows.Forms.UserControl

End Class
