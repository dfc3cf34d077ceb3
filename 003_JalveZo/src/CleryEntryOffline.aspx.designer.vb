Option Strict On
Option Explicit On

Partial Public Class CleryEntryOffline

    '''<summary>
    '''hdnXML control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnXML As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''lblRecorder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRecorder As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCleryReviewer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCleryReviewer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCaseNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCaseNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''rdoCleryNeeded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rdoCleryNeeded As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''reqCleryYesNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents reqCleryYesNo As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''pnlCleryInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlCleryInfo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblHeader control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHeader As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblLocationType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLocationType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddLocationType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddLocationType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''cbIsStudentHousing control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbIsStudentHousing As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbOther control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbOther As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''lblHateCrimeRelated control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHateCrimeRelated As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbRace control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbRace As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbGender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbGender As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbReligion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbReligion As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbSexOrient control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbSexOrient As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbEthnicity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbEthnicity As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbDisability control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbDisability As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''lblCrimeList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCrimeList As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCrimeCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCrimeCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblHateCrimeEntry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHateCrimeEntry As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddCleryCrimeType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddCleryCrimeType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''tbCleryCrimeDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbCleryCrimeDesc As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddCrime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddCrime As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''lblNoCrimes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNoCrimes As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblNoOffenders control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNoOffenders As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnAddPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddPerson As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnDeletePerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnDeletePerson As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''lblTotalOffenses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTotalOffenses As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblArrested control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArrested As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblReferred control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReferred As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblAlcoholOffense control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAlcoholOffense As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblTotalAlchArrest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTotalAlchArrest As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblTotalAlchRefer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTotalAlchRefer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblDrugOffense control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDrugOffense As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblTotalDrugArrest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTotalDrugArrest As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblTotalDrugRefer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTotalDrugRefer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblWeaponOffense control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWeaponOffense As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblTotalWeaponArrest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTotalWeaponArrest As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblTotalWeaponRefer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTotalWeaponRefer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbMarkReviewed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbMarkReviewed As Global.JalteNor.ZENMERELCheckbox
End Class
