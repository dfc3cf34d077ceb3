''' <summary>
''' The drop-down of the offline report pages. It is the same list as ZENMERELDropDown; the pages'
''' script reads and sets it through DropDown.ClientID.
''' </summary>
Public Class ZENMERELDropDownOffline
    Inherits ZENMERELDropDown
End Class
