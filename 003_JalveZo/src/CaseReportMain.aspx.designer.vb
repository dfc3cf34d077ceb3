Partial Public Class CaseReportMain
    Inherits BasePage

    '''<summary>
    '''lblCaseNumber2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCaseNumber2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbCaseNumber1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbCaseNumber1 As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''RowRelatedNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RowRelatedNumber As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''lblRelatedNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRelatedNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtRelatedNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRelatedNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblReportSynopsisOverview control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReportSynopsisOverview As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbReportSynopsis control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbReportSynopsis As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''RapidSpellWebLauncher1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RapidSpellWebLauncher1 As Global.Com.Keyoti.RapidSpell.RapidSpellWebLauncher

    '''<summary>
    '''lblIncidentDiscovered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIncidentDiscovered As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbldtIDat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbldtIDat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblIncidentOccuredBetween control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIncidentOccuredBetween As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbldtIOBat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbldtIOBat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblIOBAnd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIOBAnd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblIOEat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIOEat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtID As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''tmID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmID As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''dtIOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtIOB As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''tmIOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmIOB As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''dtIOE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtIOE As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''tmIOE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmIOE As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Location1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Location1 As Global.JalveZo.AutoTypeTextBoxLocation

    '''<summary>
    '''lblSpecificLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSpecificLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AddressTable control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AddressTable As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''AH1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AH1 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblStreetNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStreetNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AH2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AH2 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblDirection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDirection As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AH3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AH3 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblStreetName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStreetName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AH4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AH4 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblStreetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStreetType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AH5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AH5 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblApt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblApt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AH6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AH6 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblCity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCity As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AH7 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AH7 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblState control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblState As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H1 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tbStreetNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbStreetNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''H2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H2 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''ddStreetDirection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddStreetDirection As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''tbStreetName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbStreetName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''H3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H3 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''ddStreetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddStreetType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''H4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H4 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tbAptSuite control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAptSuite As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''H5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H5 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tbCity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbCity As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''H6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H6 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tbState control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbState As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''Location1Secondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Location1Secondary As Global.JalveZo.AutoTypeTextBoxLocation

    '''<summary>
    '''trSpecificLocationSecondary1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents trSpecificLocationSecondary1 As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''lblSpecificLocationSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSpecificLocationSecondary As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''trSpecificLocationSecondary2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents trSpecificLocationSecondary2 As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''Table4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Table4 As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''Td1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Td1 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblStreetNumberSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStreetNumberSecondary As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Td2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Td2 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblDirectionSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDirectionSecondary As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Td3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Td3 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblStreetNameSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStreetNameSecondary As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Td4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Td4 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblStreetTypeSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStreetTypeSecondary As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Td5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Td5 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''lblAptSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAptSecondary As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Td6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Td6 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tbStreetNumberSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbStreetNumberSecondary As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''Td7 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Td7 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''ddStreetDirectionSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddStreetDirectionSecondary As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''tbStreetNameSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbStreetNameSecondary As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''Td8 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Td8 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''ddStreetTypeSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddStreetTypeSecondary As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''Td9 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Td9 As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''tbAptSuiteSecondary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAptSuiteSecondary As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''HateCrimeRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HateCrimeRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''IncidentCostRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents IncidentCostRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''IncidentRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents IncidentRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''IncidentTypes1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents IncidentTypes1 As Global.JalveZo.AutoTypeTextBoxIncidentTypes

    '''<summary>
    '''InjuredRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents InjuredRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''OfficerWitnessRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents OfficerWitnessRepeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''TextBox1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''cbAccidentAreaWasWellLit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbAccidentAreaWasWellLit As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbAlarm As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbAttempted control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbAttempted As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbDamage As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbDomesticViolence control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbDomesticViolence As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbFalseAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbFalseAlarm As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbFire control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbFire As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbHateCrimeRelated control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbHateCrimeRelated As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbInjury control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbInjury As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbIsConfidential control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbIsConfidential As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbIsJuvenileRelated control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbIsJuvenileRelated As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''cbTheft control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbTheft As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''ddAlarmStartedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddAlarmStartedBy As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddAlarmType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddAlarmType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddApprehendedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddApprehendedBy As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddDisposition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddDisposition As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddExceptionallyClearedType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddExceptionallyClearedType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddHateCrimeIncidents control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddHateCrimeIncidents As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddIncidentCost control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddIncidentCost As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddKeyHoldersIDType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddKeyHoldersIDType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddKeyholder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddKeyholder As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddLighting control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddLighting As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddManagerNotified control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddManagerNotified As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddManagerOnDuty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddManagerOnDuty As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddOffender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOffender As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddOffenderInvolved control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOffenderInvolved As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddOfficerGivingFirstAid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOfficerGivingFirstAid As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddOfficerWitness control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOfficerWitness As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddSceneofAccidentExaminedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddSceneofAccidentExaminedBy As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddSubjectsName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddSubjectsName As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddSurfaceType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddSurfaceType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddUCRDisposition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddUCRDisposition As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddUCRRelatedCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddUCRRelatedCode As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddUserList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddUserList As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddWeather control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddWeather As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddWhoWasInjured control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddWhoWasInjured As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''dpArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dpArrived As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''dpKeyHolderArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dpKeyHolderArrived As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''dpKeyHolderDepTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dpKeyHolderDepTime As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''dtApp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtApp As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''dtConc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtConc As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''dtFO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtFO As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''hdnXML control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnXML As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''personmoneylbl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents personmoneylbl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlTheftcb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlTheftcb As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''stolenmoneylbl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents stolenmoneylbl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAccidentSceneWasNotExamined control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAccidentSceneWasNotExamined As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbAlarmTrigger control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAlarmTrigger As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbAmountMoneyonPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAmountMoneyonPerson As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbApprehension control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbApprehension As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbCaseNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbCaseNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbConcealment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbConcealment As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbContributingFactors control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbContributingFactors As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbExplainWhyNotWellLit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbExplainWhyNotWellLit As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbFirstAidRendered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbFirstAidRendered As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbFirstObservedTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbFirstObservedTime As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbForeignMaterials control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbForeignMaterials As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbIDNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbIDNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbIncidentCost control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbIncidentCost As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbLocationofAlarm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbLocationofAlarm As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbLocationofInjury control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbLocationofInjury As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbOtherOfficers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbOtherOfficers As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbPoliceCaseNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbPoliceCaseNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbSurfaceCondition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSurfaceCondition As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbSurfaceDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSurfaceDamage As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbTemperature control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbTemperature As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbWhatwasStolen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbWhatwasStolen As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''timeArrived control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeArrived As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''timeDispatched control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents timeDispatched As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''tmApp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmApp As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''tmConc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmConc As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''tmFO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmFO As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''tmKeyAr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmKeyAr As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''tmKeyDep control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmKeyDep As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''tmOffAr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmOffAr As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''tmOffIn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmOffIn As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''tmOffOut control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmOffOut As Global.JalteNor.ZENMERELNewTimePicker

End Class
