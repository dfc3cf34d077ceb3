Option Strict On
Option Explicit On


Partial Public Class EntitySingleOffline
    Inherits System.Web.UI.Page

    '''<summary>
    '''ddArrestResist control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddArrestResist As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblHandcuffsUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHandcuffsUsed As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddArrestHandcuffs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddArrestHandcuffs As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblReasonForArrest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReasonForArrest As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbArrestReason control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbArrestReason As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblOffenderForceUsed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOffenderForceUsed As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblForceUsedByOffender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblForceUsedByOffender As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlOffenderForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlOffenderForce As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblOfficerForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOfficerForce As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''OffenderForceInputPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents OffenderForceInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblForceUsedByOfficer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblForceUsedByOfficer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddtOfficerForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddtOfficerForce As Global.JalveZo.AutoTypeTextboxOffline

    '''<summary>
    '''btnAddOfficerForce control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddOfficerForce As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''lblForceComments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblForceComments As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbForceComments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbForceComments As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''pnlTrespassInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlTrespassInfo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblTrespasserInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTrespasserInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblTrespassExpiresDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTrespassExpiresDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtTresExp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtTresExp As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''btnPrintTres control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPrintTres As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ddtrespassQuickDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddtrespassQuickDate As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''chkQuickDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkQuickDate As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''btnPrintBarring control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPrintBarring As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblBarredFrom control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBarredFrom As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbBarredFrom control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBarredFrom As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblPoliceReferenceNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPoliceReferenceNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbPoliceRefNum control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbPoliceRefNum As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblPrimaryPoliceOfficer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPrimaryPoliceOfficer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbPoliceOfficer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbPoliceOfficer As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblReasonForBarring control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReasonForBarring As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddtReason control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddtReason As Global.JalveZo.AutoTypeTextboxOffline

    '''<summary>
    '''lblAdditionalComments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAdditionalComments As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbTresCond control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbTresCond As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblRestrainingInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRestrainingInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblRestrainingOrderIssued control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRestrainingOrderIssued As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddHasRestrain control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddHasRestrain As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblIssuingCourt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIssuingCourt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbIssueCrt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbIssueCrt As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblRestrainingOrder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRestrainingOrder As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbRestrainNum control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbRestrainNum As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblDateRestrainExpires control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDateRestrainExpires As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtRestrainExp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtRestrainExp As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblConditionsOfRestrainingOrder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblConditionsOfRestrainingOrder As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbResCond control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbResCond As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblVictim control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVictim As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddResVictim control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddResVictim As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''AgencyRepPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AgencyRepPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblAName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblFirst control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFirst As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblMiddle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMiddle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblLast control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLast As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblAName1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAName1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAFirstName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAFirstName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbAMiddleName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAMiddleName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbALastName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbALastName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTitle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAgencyTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAgencyTitle As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblBadgeNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBadgeNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbABadgeNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbABadgeNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblAgency control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAgency As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddtAgency control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddtAgency As Global.JalveZo.AutoTypeTextboxOffline

    '''<summary>
    '''entitychange control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents entitychange As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''entityChangeType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents entityChangeType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''zipQueryType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents zipQueryType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''zipQueryValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents zipQueryValue As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    Private WithEvents MPR As Global.JalveZo.MasterPageReportOffline
End Class
