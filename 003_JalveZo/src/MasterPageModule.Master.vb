''' <summary>
''' Master page of the module pages (markup ~/ZENMEREL.Master): window title and image, the page's
''' own URL and whether the module has offline pages. MasterPageModuleOffline is its offline twin.
''' </summary>
Partial Public Class MasterPageModule
    Inherits System.Web.UI.MasterPage

    Private _ModuleType As Integer = -1
    Private _HasOfflineSupport As Boolean = False

    ''' <summary>
    ''' The getter reads the on-page label, not the browser title; the setter writes both.
    ''' </summary>
    Public Property WindowTitle() As String
        Get
            Return Title.Text
        End Get
        Set(ByVal Value As String)
            PageTitle.Text = Value
            Title.Text = Value
        End Set
    End Property

    Public Property WindowImageUrl() As String
        Get
            Return Image1.ImageUrl
        End Get
        Set(ByVal Value As String)
            Image1.ImageUrl = Value
        End Set
    End Property

    Public WriteOnly Property HideHeader() As Boolean
        Set(ByVal Value As Boolean)
            If Value Then
                tblHeader.Style.Add("display", "none")
            Else
                tblHeader.Style.Add("display", "")
            End If
        End Set
    End Property

    Property PageUrl() As String
        Get
            If ViewState("PageUrl") Is Nothing Then
                ViewState("PageUrl") = ""
            End If
            Return CType(ViewState("PageUrl"), String)
        End Get
        Set(ByVal Value As String)
            ViewState("PageUrl") = Value
        End Set
    End Property

    Public Property ModuleType() As Integer
        Get
            Return _ModuleType
        End Get
        Set(ByVal Value As Integer)
            _ModuleType = Value
        End Set
    End Property

    Public ReadOnly Property HasOfflineSupport() As Boolean
        Get
            Return _HasOfflineSupport
        End Get
    End Property

    ''' <summary>
    ''' Asks once per application whether the module has offline pages; HasOfflineSupport then
    ''' tells the page.
    ''' </summary>
    Public Sub CheckOfflineSupport(ByVal moduleType As Integer)
        _HasOfflineSupport = ZENMERELGlobals.CheckOfflineSupport(moduleType, True)
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Response.Redirect ends the response, so nothing below runs when nobody is logged on.
        If Session("userguid") Is Nothing Then Response.Redirect("~/logon.aspx")
        lblCompanyName.Text = CType(Session("companyname"), String)
    End Sub

End Class
