''' <summary>
''' The date and time picker of the program's windows (also used as the call's date and time).
''' </summary>
Public Class CustomDateTimePicker
    Inherits System.Windows.Forms.DateTimePicker
End Class
