''' <summary>
''' Held by the main window as its Frodo field; nothing calls a member of it.
''' </summary>
Public Class clsFrodo
End Class
