' Renders a select button that opens a pop-up through the client OpenPopUp function. The
' properties keep the page URL, the pop-up title, the button caption, the group id and the width
' in ViewState. Page_Load reads them once to build the button's onclick script and caption. A
' property must therefore be set before Load runs to affect the current render.
Partial Class ZENMERELTreeControl
    Inherits System.Web.UI.UserControl
    Private SqlConnection1 As New SqlClient.SqlConnection
    'public propertes (interface with the uses controls)
    ' setter getter for the url
    Public Property PageUrl() As String

        Get
            ' A stored empty URL is treated the same as a missing one and yields String.Empty.
            If Me.ViewState("pageURL") Is Nothing OrElse Me.ViewState("pageURL").ToString() = "" Then
                Return String.Empty
            End If
            Return Me.ViewState("pageURL")
        End Get
        Set(ByVal value As String)
            Me.ViewState("pageURL") = value

        End Set
    End Property

    ' setter getter for the Pop up window title
    Public Property PopUpTitle() As String
        Get
            If Me.ViewState("popupTitle") Is Nothing OrElse Me.ViewState("popupTitle").ToString() = "" Then
                Return String.Empty
            End If
            Return Me.ViewState("popupTitle")
        End Get
        Set(ByVal value As String)
            Me.ViewState("popupTitle") = value
        End Set
    End Property

    ' Button title
    Public Property ButtonTittle() As String
        Get
            ' Only a missing caption falls back to "Select"; a stored empty string is returned as
            ' it is.
            If Me.ViewState("ButtonTittle") Is Nothing Then
                Return "Select"
            End If
            Return Me.ViewState("ButtonTittle")
        End Get
        Set(ByVal value As String)
            Me.ViewState("ButtonTittle") = value
        End Set
    End Property

    Public Property groupId() As Integer
        Get
            If Not Me.ViewState("groupId") Is Nothing Then
                Return Me.ViewState("groupId").ToString()
            End If
            Return 0
        End Get
        Set(ByVal value As Integer)
            Me.ViewState("groupId") = value
        End Set
    End Property

    ' setter getter for the control width
    Public Property ControlWidth() As Integer
        Get
            ' The width is stored as an Integer and read back through its string form; it is 0
            ' when never set.
            If Not Me.ViewState("controlWidth") Is Nothing Then
                Return Me.ViewState("controlWidth").ToString()
            End If
            Return 0
        End Get
        Set(ByVal value As Integer)
            Me.ViewState("controlWidth") = value
        End Set
    End Property

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' create the open pop up script and assign it to the open button on the click event
        Dim script As String = "OpenPopUp('" & groupId & "','" & PageUrl & "','" & PopUpTitle & "','getArgs()','450','535','" & Me.ClientID & "_OnClientClose' )"
        btnOpen.Attributes.Add("onclick", script)
        btnOpen.Value = ButtonTittle
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender

    End Sub
End Class
