''' <summary>
''' The Header letterhead for the count reports that print in landscape.
''' </summary>
Public Class HeaderLandscape
    Inherits Header

End Class
