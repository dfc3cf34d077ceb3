' Stand-in for ComponentArt.Web.UI.Grid: the standard GridView, a plain HTML table of its data.
Public Class Grid
    Inherits GridView
End Class
