Partial Public Class MasterNameEdit
    Inherits BasePage

    '''<summary>
    '''lblGender control.
    '''</summary>
    Protected WithEvents lblGender As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblRace control.
    '''</summary>
    Protected WithEvents lblRace As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblHeight control.
    '''</summary>
    Protected WithEvents lblHeight As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblWeight control.
    '''</summary>
    Protected WithEvents lblWeight As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblHairColor control.
    '''</summary>
    Protected WithEvents lblHairColor As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblEyecolor control.
    '''</summary>
    Protected WithEvents lblEyecolor As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlGender control.
    '''</summary>
    Protected WithEvents ddlGender As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddlRace control.
    '''</summary>
    Protected WithEvents ddlRace As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''tbHeight control.
    '''</summary>
    Protected WithEvents tbHeight As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbWeight control.
    '''</summary>
    Protected WithEvents tbWeight As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddlHaircolor control.
    '''</summary>
    Protected WithEvents ddlHaircolor As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddlEyeColor control.
    '''</summary>
    Protected WithEvents ddlEyeColor As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''tblGrid control.
    '''</summary>
    Protected WithEvents tblGrid As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''lblDate control.
    '''</summary>
    Protected WithEvents lblDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblContactType control.
    '''</summary>
    Protected WithEvents lblContactType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblReport control.
    '''</summary>
    Protected WithEvents lblReport As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''divGrid control.
    '''</summary>
    Protected WithEvents divGrid As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''dlParent control.
    '''</summary>
    Protected WithEvents dlParent As Global.System.Web.UI.WebControls.DataList

    '''<summary>
    '''pnlAditionalInfo control.
    '''</summary>
    Protected WithEvents pnlAditionalInfo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''FeaturesPanel control.
    '''</summary>
    Protected WithEvents FeaturesPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''FeaturesInputPanel control.
    '''</summary>
    Protected WithEvents FeaturesInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblFeatureType control.
    '''</summary>
    Protected WithEvents lblFeatureType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlDistinguishingFeature control.
    '''</summary>
    Protected WithEvents ddlDistinguishingFeature As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblDescription control.
    '''</summary>
    Protected WithEvents lblDescription As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbFeatureDescription control.
    '''</summary>
    Protected WithEvents tbFeatureDescription As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddFeature control.
    '''</summary>
    Protected WithEvents btnAddFeature As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''FeatureRepeater control.
    '''</summary>
    Protected WithEvents FeatureRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''AssociatesPanel control.
    '''</summary>
    Protected WithEvents AssociatesPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''AssociateInputPanel control.
    '''</summary>
    Protected WithEvents AssociateInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblAssociateType control.
    '''</summary>
    Protected WithEvents lblAssociateType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlAssociateType control.
    '''</summary>
    Protected WithEvents ddlAssociateType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblAssociateName control.
    '''</summary>
    Protected WithEvents lblAssociateName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAssociateName control.
    '''</summary>
    Protected WithEvents tbAssociateName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddAssociate control.
    '''</summary>
    Protected WithEvents btnAddAssociate As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''AssociateRepeater control.
    '''</summary>
    Protected WithEvents AssociateRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''CautionsPanel control.
    '''</summary>
    Protected WithEvents CautionsPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''CautionsInputPanel control.
    '''</summary>
    Protected WithEvents CautionsInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblCautionType control.
    '''</summary>
    Protected WithEvents lblCautionType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlCautionType control.
    '''</summary>
    Protected WithEvents ddlCautionType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblNote control.
    '''</summary>
    Protected WithEvents lblNote As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbCaution control.
    '''</summary>
    Protected WithEvents tbCaution As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddCaution control.
    '''</summary>
    Protected WithEvents btnAddCaution As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''CautionRepeater control.
    '''</summary>
    Protected WithEvents CautionRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''AliasPanel control.
    '''</summary>
    Protected WithEvents AliasPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''AliasInputPanel control.
    '''</summary>
    Protected WithEvents AliasInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblNameType control.
    '''</summary>
    Protected WithEvents lblNameType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlAliasType control.
    '''</summary>
    Protected WithEvents ddlAliasType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblName control.
    '''</summary>
    Protected WithEvents lblName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAliasName control.
    '''</summary>
    Protected WithEvents tbAliasName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddAlias control.
    '''</summary>
    Protected WithEvents btnAddAlias As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''AliasRepeater control.
    '''</summary>
    Protected WithEvents AliasRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''PanelOtherIDS control.
    '''</summary>
    Protected WithEvents PanelOtherIDS As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''OtherIDSInputPanel control.
    '''</summary>
    Protected WithEvents OtherIDSInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblOtherIdType control.
    '''</summary>
    Protected WithEvents lblOtherIdType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddOtherIDSType control.
    '''</summary>
    Protected WithEvents ddOtherIDSType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblOtherIDNumber control.
    '''</summary>
    Protected WithEvents lblOtherIDNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbOtherIDS control.
    '''</summary>
    Protected WithEvents tbOtherIDS As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddOtherIDS control.
    '''</summary>
    Protected WithEvents btnAddOtherIDS As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''OtherIDSRepeater control.
    '''</summary>
    Protected WithEvents OtherIDSRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''btnSave control.
    '''</summary>
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnCancel control.
    '''</summary>
    Protected WithEvents btnCancel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblMessage control.
    '''</summary>
    Protected WithEvents lblMessage As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Indica si el nombre seleccionado es el nombre maestro del registro
    ''' </summary>
    Public Property IsMasterName() As String
        Get
            ' The late-bound <> treats Nothing as an empty string when the stored value is a
            ' string. So a missing key and a stored empty string both fall through to the Else
            ' branch. Either way the getter returns String.Empty and never Nothing, so callers can
            ' test the result with String.IsNullOrEmpty or compare it to String.Empty without a
            ' null check.
            If ViewState("IsMasterName") <> Nothing Then
                ' ToString turns the stored value back into the string the setter put there. The
                ' value only round-trips cleanly because the setter always stores a String.
                Return ViewState("IsMasterName").ToString
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal Value As String)
            ' The value lives in this page's view state. It survives postbacks of this page but
            ' not a fresh request or a redirect, so it must be set again whenever the dialog is
            ' first loaded.
            ViewState("IsMasterName") = Value
        End Set
    End Property

    ''' <summary>
    ''' There is no Handles clause here, so this handler runs only if AutoEventWireup is enabled for
    ''' the page. Init runs on every request, including postbacks, so each request gets its own
    ''' connection object.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Building the connection does not open it. Code that uses sqlConnection must open it
        ' before the first command and close it when done, or the pooled connection stays checked
        ' out until the object is collected.
        sqlConnection = New SqlClient.SqlConnection
        ' The connection string is read from application state, which every session shares. If
        ' that entry is missing, the connection is left without a usable string and fails only
        ' later, when the connection is opened.
        sqlConnection.ConnectionString = CStr(Application("SQLConnectionString"))

    End Sub

    ''' <summary>
    ''' This override has an empty body and never calls MyBase.Page_PreInit, so whatever BasePage
    ''' does in its own Page_PreInit is skipped for this page. Removing the override, or adding a
    ''' MyBase call, brings that work back.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
