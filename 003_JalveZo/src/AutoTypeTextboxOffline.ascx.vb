' Sets up a type-ahead text box with a pop-up picker. The public properties store their settings
' in ViewState, and Page_PreRender reads them to set the labels, what is visible, and the client
' script. The pop-up button calls OpenPopUp with the group id, a page path built from Table, the
' pop-up title, and callbacks prefixed with ClientID. Because everything is assembled at
' PreRender, a property set at any earlier point in the request takes effect.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class AutoTypeTextboxOffline
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' These fields mirror the ViewState values but are assigned only in the setters, so they hold
    ''' a value only on a request where that setter ran; the properties themselves read ViewState.
    ''' </summary>
    Protected strGroupId As String = String.Empty
    Protected xmlFilename As String = String.Empty
    Protected TableName As String = String.Empty
    Protected strDropDowns As String = String.Empty

    ''' <summary>
    ''' The value is stored in ViewState as an Integer, read back through its string form and
    ''' converted on return; it is 0 when never set.
    ''' </summary>
    Public Property groupId() As Integer
        Get
            If Not Me.ViewState("groupId") Is Nothing Then
                Return Me.ViewState("groupId").ToString()
            End If
            Return 0
        End Get
        Set(ByVal value As Integer)
            Me.ViewState("groupId") = value
            Me.strGroupId = value.ToString
        End Set
    End Property
    Public Property XMLFile() As String
        Get
            If Not Me.ViewState("XmlFileName") Is Nothing Then
                Return Me.ViewState("XmlFileName").ToString()
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)
            Me.ViewState("XmlFileName") = value
            Me.xmlFilename = value
        End Set
    End Property

    Public Property Title() As String
        Get
            If Not Me.ViewState("Title") Is Nothing Then
                Return Me.ViewState("Title").ToString()
            End If
            Return "Type a quick code or description "
        End Get
        Set(ByVal value As String)
            Me.ViewState("Title") = value
        End Set
    End Property

    Public Property Table() As String
        Get
            If Not Me.ViewState("TableName") Is Nothing Then
                Return Me.ViewState("TableName").ToString()
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)
            Me.ViewState("TableName") = value
            TableName = value
        End Set
    End Property

    Public Property NextFocusControl() As String
        Get
            Return text.Attributes("nextfocuscontrol")
        End Get
        Set(ByVal value As String)
            text.Attributes("nextfocuscontrol") = value
        End Set
    End Property

    ' setter getter for the text box's read only property
    Public Property IsReadOnly() As Boolean
        Get
            Return Me.ViewState(Me.ClientID + "_isreadonly") IsNot Nothing AndAlso CBool(Me.ViewState(Me.ClientID + "_isreadonly"))
        End Get
        Set(ByVal value as Boolean)
            Me.ViewState(Me.ClientID + "_isreadonly") = value
        End Set
    End Property

    Public Property IsRequired() As Boolean
        Get
            If Me.ViewState(Me.ClientID + "_isrequired") Is Nothing Then
                Return False
            End If
            Return CBool(Me.ViewState(Me.ClientID + "_isrequired"))
        End Get
        Set(ByVal value as Boolean)
            Me.ViewState(Me.ClientID + "_isrequired") = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the hidden value box: empty text gives -1, text such as "42" gives 42, and any
    ''' non-numeric text makes Int32.Parse throw.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            If (value.Text <> "") Then
                Return Int32.Parse(value.Text)
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            Me.value.Text = value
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

    'Setter for the content Drop down box
    Public WriteOnly Property DropDownsList() As String
        Set(ByVal dropdowns As String)
            strDropDowns = dropdowns
        End Set
    End Property

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender

        ' ToUpper makes the comparison ignore case, so a Table of "Violation" shows the fine
        ' amount box and its label, and any other table hides both.
        If Table.ToUpper = "VIOLATION" Then
            tbFineAmount.Visible = True
            Label5.Visible = True
        Else
            tbFineAmount.Visible = False
            Label5.Visible = False
        End If

        Label1.Text = Title

        ' For Table "Violation" this gives "Reporting/ViolationOffline.htm"; an empty Table gives
        ' "Reporting/Offline.htm".
        Dim pageUrl As Object = "Reporting/" & Table & "Offline.htm"
        ' The result of OpenPopUp becomes the onclick result; the args function is called at click
        ' time, while the close callback is passed by name.
        Dim script As String = "return OpenPopUp('" & groupId & "','" & pageUrl & "','" & PopUpTitle & "'," & Me.ClientID & "_getArgs(),'425','625','" & Me.ClientID & "_OnClientClose' );"
        btnOpenTree.PostBackUrl = "javascript:void(0);"
        btnOpenTree.Attributes.Add("onclick", script)
        ' Both elements are hidden by CSS visibility rather than Visible = False, so they still
        ' render and take part in the form.
        Div1.Style("visibility") = "Hidden"
        value.Style("visibility") = "Hidden"
        text.Attributes.Add("onkeypress", "return " + Me.ClientID + "_ZENMERELTextBoxKeyPress(event);")
        text.Attributes.Add("onkeyup", "return " + Me.ClientID + "_ZENMERELTextBoxKeyUp(event);")
        text.Attributes.Add("onkeydown", "return " + Me.ClientID + "_ZENMERELTextBoxKeyDown(event);")
        text.Attributes.Add("onblur", "return " + Me.ClientID + "_ZENMERELTextBoxBlur();")
        ' When the field is not required, the validator is both disabled and hidden, so it neither
        ' renders nor blocks validation.
        If Me.IsRequired Then
            RF1.Enabled = True
            RF1.Visible = True
        Else
            RF1.Enabled = False
            RF1.Visible = False
        End If

    End Sub

End Class
