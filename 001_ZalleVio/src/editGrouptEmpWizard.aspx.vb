Imports Telerik.WebControls

Partial Class EditGroupWizard
    Inherits System.Web.UI.Page

    '''<summary>
    '''dtGroupViolation1 control.
    '''</summary>
    Protected WithEvents dtGroupViolation1 As Global.ZalleVio.ZENMERELTree

    '''<summary>
    '''dtGroupLocation control.
    '''</summary>
    Protected WithEvents dtGroupLocation As Global.ZalleVio.ZENMERELTree

    '''<summary>
    '''dtGroupIncident control.
    '''</summary>
    Protected WithEvents dtGroupIncident As Global.ZalleVio.ZENMERELTreeIncident

    '''<summary>
    '''tbURLPath control.
    '''</summary>
    Protected WithEvents tbURLPath As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''trURLPath control.
    '''</summary>
    Protected WithEvents trURLPath As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLUser control.
    '''</summary>
    Protected WithEvents trURLUser As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLPassword control.
    '''</summary>
    Protected WithEvents trURLPassword As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''rbRemoteSite control.
    '''</summary>
    Protected WithEvents rbRemoteSite As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''tbStreetAddress control.
    '''</summary>
    Protected WithEvents tbStreetAddress As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbCity control.
    '''</summary>
    Protected WithEvents tbCity As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbState control.
    '''</summary>
    Protected WithEvents tbState As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbZip control.
    '''</summary>
    Protected WithEvents tbZip As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddBoloNumbering control.
    '''</summary>
    Protected WithEvents ddBoloNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddFieldNumbering control.
    '''</summary>
    Protected WithEvents ddFieldNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddFollowupNumbering control.
    '''</summary>
    Protected WithEvents ddFollowupNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddLostItemNumbering control.
    '''</summary>
    Protected WithEvents ddLostItemNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddRecoveredPropNumbering control.
    '''</summary>
    Protected WithEvents ddRecoveredPropNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddProfilingNumbering control.
    '''</summary>
    Protected WithEvents ddProfilingNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddTowedVehicleNumbering control.
    '''</summary>
    Protected WithEvents ddTowedVehicleNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddTrespassingNumbering control.
    '''</summary>
    Protected WithEvents ddTrespassingNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddEmergencyNumbering control.
    '''</summary>
    Protected WithEvents ddEmergencyNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddPermitNumbering control.
    '''</summary>
    Protected WithEvents ddPermitNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddWorkPlaceNumbering control.
    '''</summary>
    Protected WithEvents ddWorkPlaceNumbering As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''chkSelectAll control.
    '''</summary>
    Protected WithEvents chkSelectAll As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkFileConfig control.
    '''</summary>
    Protected WithEvents chkFileConfig As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''ZENMERELTxtReport control.
    '''</summary>
    Protected WithEvents ZENMERELTxtReport As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ZENMERELTxtBolo control.
    '''</summary>
    Protected WithEvents ZENMERELTxtBolo As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ZENMERELTxtTasks control.
    '''</summary>
    Protected WithEvents ZENMERELTxtTasks As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ZENMERELTxtMsg control.
    '''</summary>
    Protected WithEvents ZENMERELTxtMsg As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''chkCopySettings control.
    '''</summary>
    Protected WithEvents chkCopySettings As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''ddCopyFromGroup control.
    '''</summary>
    Protected WithEvents ddCopyFromGroup As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''btnCopyGroup control.
    '''</summary>
    Protected WithEvents btnCopyGroup As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''trCopyGroup control.
    '''</summary>
    Protected WithEvents trCopyGroup As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''chkIncludeFinalReviewer control.
    '''</summary>
    Protected WithEvents chkIncludeFinalReviewer As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''trPathNote control.
    '''</summary>
    Protected WithEvents trPathNote As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLWebExample control.
    '''</summary>
    Protected WithEvents trURLWebExample As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLFtpExample control.
    '''</summary>
    Protected WithEvents trURLFtpExample As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''btnTestFileConfig control.
    '''</summary>
    Protected WithEvents btnTestFileConfig As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblTestFileConfig control.
    '''</summary>
    Protected WithEvents lblTestFileConfig As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtWebSpinner control.
    '''</summary>
    Protected WithEvents txtWebSpinner As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtDispatchSpinner control.
    '''</summary>
    Protected WithEvents txtDispatchSpinner As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblDispatchLicenseNote control.
    '''</summary>
    Protected WithEvents lblDispatchLicenseNote As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblWebLicenseNote control.
    '''</summary>
    Protected WithEvents lblWebLicenseNote As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnUp control.
    '''</summary>
    Protected WithEvents btnUp As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''btnDown control.
    '''</summary>
    Protected WithEvents btnDown As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton1 control.
    '''</summary>
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton2 control.
    '''</summary>
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''tbURLUserSSL control.
    '''</summary>
    Protected WithEvents tbURLUserSSL As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbURLPasswordSSL control.
    '''</summary>
    Protected WithEvents tbURLPasswordSSL As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbFtpSSL control.
    '''</summary>
    Protected WithEvents tbFtpSSL As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''trURLFtpExampleSSL control.
    '''</summary>
    Protected WithEvents trURLFtpExampleSSL As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLUserSSL control.
    '''</summary>
    Protected WithEvents trURLUserSSL As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''trURLPasswordSSL control.
    '''</summary>
    Protected WithEvents trURLPasswordSSL As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hdnWebLicenseCnt control.
    '''</summary>
    Protected WithEvents hdnWebLicenseCnt As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdnDispatchLicCnt control.
    '''</summary>
    Protected WithEvents hdnDispatchLicCnt As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''rdo3Of9 control.
    '''</summary>
    Protected WithEvents rdo3Of9 As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''rdo2of5 control.
    '''</summary>
    Protected WithEvents rdo2of5 As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''ddInvestigation control.
    '''</summary>
    Protected WithEvents ddInvestigation As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''txtBenchMarkValue control.
    '''</summary>
    Protected WithEvents txtBenchMarkValue As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''txtEmailIds control.
    '''</summary>
    Protected WithEvents txtEmailIds As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''EmailSetupRow control.
    '''</summary>
    Protected WithEvents EmailSetupRow As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''btnTestEmailSetup control.
    '''</summary>
    Protected WithEvents btnTestEmailSetup As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblTestEMailResult control.
    '''</summary>
    Protected WithEvents lblTestEMailResult As Global.System.Web.UI.WebControls.Label

    Protected WithEvents SQLConnection1 As System.Data.SqlClient.SqlConnection

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs on the page's Init event, which fires before Load and before any postback handler of
    ''' the wizard's buttons. Anything the page does with the database later in the request can
    ''' therefore rely on SQLConnection1 already being assigned. Every request builds a new instance
    ''' of this page class, so this runs once per request and the connection object is not shared
    ''' between users.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' The connection string comes from application state, which all requests share, so each
        ' page gets a new connection built from the same string. CType throws an
        ' InvalidCastException if the stored item is not a String. Constructing a SqlConnection
        ' does not open it, so code that uses it has to open it first. This line stays after
        ' InitializeComponent so that anything the designer call sets up exists before the
        ' connection is assigned.
        SQLConnection1 = New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
    End Sub

End Class
