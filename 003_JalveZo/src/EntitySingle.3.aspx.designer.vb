Partial Public Class EntitySingle
    Inherits BasePage

    '''<summary>
    '''txtClothing control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtClothing As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblBuild control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBuild As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtBuild control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtBuild As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSkinTone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSkinTone As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSkinTone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSkinTone As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblHairLength control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHairLength As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtHairLength control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtHairLength As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblEyeAppearance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEyeAppearance As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtEyeAppearance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEyeAppearance As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblComplexion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblComplexion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtComplexion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtComplexion As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblHairStyle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHairStyle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtHairStyle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtHairStyle As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblMustache control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMustache As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddMustache control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddMustache As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblHanded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHanded As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddhanded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddhanded As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblScars control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblScars As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtScars control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtScars As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSuicide control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSuicide As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSuicideRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSuicideRemarks As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSubjectArmed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSubjectArmed As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSubjectArmed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSubjectArmed As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSubjectBehaviour control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSubjectBehaviour As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSubjectBehaviour control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSubjectBehaviour As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblTeeth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTeeth As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtTeeth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTeeth As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSpeech control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSpeech As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSpeech control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSpeech As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblGlasses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblGlasses As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddGlasses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddGlasses As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblBeard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBeard As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddbeard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddbeard As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''Panel4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Panel4 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblCallMadeto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCallMadeto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtCallTo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCallTo As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblCallDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCallDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''datePhoneCallDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents datePhoneCallDate As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblCallNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCallNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtPhoneNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPhoneNo As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblCallTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCallTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''datePhoneCallTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents datePhoneCallTime As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''btnAddCall control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddCall As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''PhoneCallRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PhoneCallRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''pnlSubjectMirandaInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlSubjectMirandaInfo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblMirandaReadDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMirandaReadDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateMirandaReadDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateMirandaReadDate As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblMirandaReadTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMirandaReadTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dateMirandaReadTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dateMirandaReadTime As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblMirandaReadBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMirandaReadBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtMirandaReadBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMirandaReadBy As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''pnlSubjectReleaseInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlSubjectReleaseInfo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblReleaseNotes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReleaseNotes As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtSubjectReleaseInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSubjectReleaseInfo As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblWitness1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWitness1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtWitness1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtWitness1 As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblWitness2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWitness2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtWitness2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtWitness2 As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblPrintOption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPrintOption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''rblPrintOptions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rblPrintOptions As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''btnMirandaWarning control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnMirandaWarning As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnPrintIntakeForm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPrintIntakeForm As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnPrintLog control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPrintLog As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlJailLog control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlJailLog As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''pnlJailLogInner control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlJailLogInner As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''gridPKID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents gridPKID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''lblcellNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblcellNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtcellNumbers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtcellNumbers As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblActivityType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblActivityType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddActivityType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddActivityType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''lblDateChecked control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDateChecked As Global.System.Web.UI.WebControls.Label
End Class
