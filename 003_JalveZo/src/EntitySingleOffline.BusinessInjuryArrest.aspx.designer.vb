Option Strict On
Option Explicit On


Partial Public Class EntitySingleOffline
    Inherits System.Web.UI.Page

    '''<summary>
    '''tdBAddressCaution control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tdBAddressCaution As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tbBAddressCaution control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBAddressCaution As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddBusinessAddress control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddBusinessAddress As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblBPhones control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBPhones As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''BPhoneInputPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BPhoneInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblBphoneNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBphoneNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBPhoneExt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBPhoneExt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBPhoneType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBPhoneType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbBphoneNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBphoneNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbBPhoneExt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBPhoneExt As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddBPhoneType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddBPhoneType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''btnBPhoneAdd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnBPhoneAdd As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''InjuryPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents InjuryPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblInjuryInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblInjuryType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryStatus As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryStatus As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblCheckThoseApply control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCheckThoseApply As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbInjurySlurred control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbInjurySlurred As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbInjuryOdor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbInjuryOdor As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbInjuryGait control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbInjuryGait As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbInjuryBloodshot control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbInjuryBloodshot As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblInjuryDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryDescription As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjuryDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjuryDescription As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblWearingGlasses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWearingGlasses As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryWearingGlasses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryWearingGlasses As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblWearingContacts control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWearingContacts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryWearingContacts control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryWearingContacts As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblCarryingPackages control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCarryingPackages As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryCarryingPackages control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryCarryingPackages As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryNumPackages control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryNumPackages As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjuryNumPackages control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjuryNumPackages As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblShoeType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShoeType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjuryShoeType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjuryShoeType As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblHeelType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHeelType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjuryHeelType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjuryHeelType As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblInjuryHeelHeight control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryHeelHeight As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjuryHeelHeight control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjuryHeelHeight As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblInjurySpouseName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjurySpouseName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjurySpouseName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjurySpouseName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblInjuryPhysicalDevice control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryPhysicalDevice As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryPhysicalDevice control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryPhysicalDevice As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryFamilyFriendNotified control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryFamilyFriendNotified As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryFamilyFriendNotified control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryFamilyFriendNotified As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryMedicalOffered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryMedicalOffered As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryMedicalOffered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryMedicalOffered As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryMedicalRefused control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryMedicalRefused As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryMedicalRefused control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryMedicalRefused As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryPhysicianReferred control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryPhysicianReferred As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryPhysicianReferred control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryPhysicianReferred As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryNoRefReason control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryNoRefReason As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjuryNoRefReason control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjuryNoRefReason As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblInjuryTakenToHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryTakenToHospital As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryTakenToHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryTakenToHospital As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryHospital As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryHospital As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryTransportingAgency control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryTransportingAgency As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlInjuryTransportingAgency control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlInjuryTransportingAgency As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblInjuryUnitNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInjuryUnitNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbInjuryUnitNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbInjuryUnitNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lbltimeInjuryTransport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbltimeInjuryTransport As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''timeInjuryTransport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeInjuryTransport As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''ForcePanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ForcePanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblArrestInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArrestInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblWasSubjectArrested control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWasSubjectArrested As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddIsArrested control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddIsArrested As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblDateOfArrest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDateOfArrest As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateArrest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateArrest As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblArresrat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArresrat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''timeArrest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeArrest As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblSubjectResisted control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSubjectResisted As Global.System.Web.UI.WebControls.Label

End Class
