''' <summary>
''' The tab control of the program's windows.
''' </summary>
Public Class CustomTabControl
    Inherits System.Windows.Forms.TabControl
End Class
