''' <summary>
''' Shows a message box with a settable title and message, placed at the Location coordinates. On
''' every postback Load hides it first, so a host must set Visible back to True to keep it shown.
''' PreRender then moves its div to those coordinates and registers a script that focuses Button3.
''' Button4 hides the box and raises Button2_Clicked, while Button3 only raises Button1_Clicked.
''' </summary>
Public Class ZENMERELMessageBox
    Inherits System.Web.UI.UserControl
    Private designerPlaceholderDeclaration As Object

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region
    Public Event Button1_Clicked()
    Public Event Button2_Clicked()
    ''' <summary>
    ''' A plain field, so it returns to 0,0 on each request unless Location is set again before
    ''' PreRender.
    ''' </summary>
    Dim xLocation As System.Drawing.Point

    Property Location() As System.Drawing.Point
        Get
            Return xLocation
        End Get
        Set(ByVal Value As System.Drawing.Point)
            xLocation = Value
        End Set
    End Property
    Property WindowTitle() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal Value As String)
            lblTitle.Text = Value
        End Set
    End Property
    Property Message() As String
        Get
            Return lblMsg.Text
        End Get
        Set(ByVal Value As String)
            lblMsg.Text = Value
        End Set
    End Property

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs before postback click handlers, so those handlers can turn the box back on.
        If Me.IsPostBack Then Me.Visible = False

    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ' Location (120, 40) writes Top 40 and Left 120 as bare numbers with no unit.
        DivX1.Style("Top") = CStr(xLocation.Y)
        DivX1.Style("Left") = CStr(xLocation.X)
        ' The key includes ClientID, so each instance registers its own focus script once.
        Page.RegisterStartupScript("Focus" & Button3.ClientID, "<script>document.all('" & Button3.ClientID & "').focus();</script>")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Visible = False
        RaiseEvent Button2_Clicked()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        RaiseEvent Button1_Clicked()
    End Sub
End Class
