Partial Class frmUserSettings
    Inherits System.Windows.Forms.Form

End Class
