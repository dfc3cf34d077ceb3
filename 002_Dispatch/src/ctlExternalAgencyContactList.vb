''' <summary>
''' The outside agencies contacted on the active call.
''' </summary>
Public Class ctlExternalAgencyContactList
    Inherits System.Windows.Forms.UserControl

End Class
