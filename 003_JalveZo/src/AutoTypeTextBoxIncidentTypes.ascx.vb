Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' The incident-type picker of the report pages: an incident-type text box with a picker button,
''' the twin of AutoTypeTextBoxLocation.
''' </summary>
Partial Class AutoTypeTextBoxIncidentTypes
    Inherits System.Web.UI.UserControl

    Public Property Text() As String
        Get
            Return text1.Text
        End Get
        Set(ByVal value As String)
            text1.Text = value
        End Set
    End Property

End Class
