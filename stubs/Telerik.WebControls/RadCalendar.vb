' Stand-in for Telerik.WebControls.RadCalendar: the standard month Calendar, with FocusedDate as
' the month shown and the skin settings only kept.
Public Class RadCalendar
    Inherits System.Web.UI.WebControls.Calendar

    ' The date whose month is shown.
    Public Property FocusedDate() As Date
        Get
            If VisibleDate = Date.MinValue Then Return Date.Today
            Return VisibleDate
        End Get
        Set(ByVal value As Date)
            VisibleDate = value
        End Set
    End Property

    Public Property Skin() As String
        Get
            Return CStr(ViewState("Skin"))
        End Get
        Set(ByVal value As String)
            ViewState("Skin") = value
        End Set
    End Property

    Public Property SkinsPath() As String
        Get
            Return CStr(ViewState("SkinsPath"))
        End Get
        Set(ByVal value As String)
            ViewState("SkinsPath") = value
        End Set
    End Property
End Class
