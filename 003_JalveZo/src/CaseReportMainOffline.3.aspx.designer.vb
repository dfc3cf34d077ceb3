Option Strict On
Option Explicit On


Partial Public Class CaseReportMainOffline
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''TabStrip3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TabStrip3 As Global.ComponentArt.Web.UI.TabStrip

    '''<summary>
    '''InjuredPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents InjuredPerson As Global.ComponentArt.Web.UI.TabStripTab

    '''<summary>
    '''InjuryScene control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents InjuryScene As Global.ComponentArt.Web.UI.TabStripTab

    '''<summary>
    '''pnlInjuredPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlInjuredPerson As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''hlnkAddNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlnkAddNew As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''lblWhoWasInjured control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWhoWasInjured As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddWhoWasInjured control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddWhoWasInjured As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''btnAddInjured control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddInjured As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblViewInjuredPersons control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblViewInjuredPersons As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlInjuryScene control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlInjuryScene As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblOfficerGivingFirstAid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOfficerGivingFirstAid As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddOfficerGivingFirstAid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOfficerGivingFirstAid As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblSceneofAccidentExaminedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSceneofAccidentExaminedBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddSceneofAccidentExaminedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddSceneofAccidentExaminedBy As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblAccidentSceneWasNotExamined control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAccidentSceneWasNotExamined As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAccidentSceneWasNotExamined control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAccidentSceneWasNotExamined As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblLocationofInjury control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLocationofInjury As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbLocationofInjury control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbLocationofInjury As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblOffenderInvolved control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOffenderInvolved As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddOffenderInvolved control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOffenderInvolved As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblOffender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOffender As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddOffender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOffender As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''cbAccidentAreaWasWellLit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbAccidentAreaWasWellLit As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''DivWellLit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivWellLit As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblLitExplain control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLitExplain As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbExplainWhyNotWellLit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbExplainWhyNotWellLit As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblFirstAidRendered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFirstAidRendered As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbFirstAidRendered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbFirstAidRendered As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblContributingFactors control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblContributingFactors As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbContributingFactors control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbContributingFactors As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSurfaceType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSurfaceType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddSurfaceType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddSurfaceType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblSurfaceDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSurfaceDamage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSurfaceDamage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSurfaceDamage As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblSurfaceCondition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSurfaceCondition As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSurfaceCondition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbSurfaceCondition As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblForeignMaterials control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblForeignMaterials As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbForeignMaterials control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbForeignMaterials As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblEnvironment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEnvironment As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblLighting control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLighting As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblWeather control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWeather As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblTemperature control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTemperature As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddLighting control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddLighting As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''ddWeather control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddWeather As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''tbTemperature control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbTemperature As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''pnlTheft control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlTheft As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''cbRetailTheft control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbRetailTheft As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''pnlTheftcb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlTheftcb As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Table11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Table11 As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''lblFirstObservedTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFirstObservedTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbFirstObservedTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbFirstObservedTime As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''dtFO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtFO As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblFOat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFOat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmFO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmFO As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblConcealment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblConcealment As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbConcealment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbConcealment As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''dtConc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtConc As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblConcat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblConcat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmConc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmConc As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblApprehension control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblApprehension As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbApprehension control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbApprehension As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''dtApp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtApp As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblAppat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAppat As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmApp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmApp As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblApprehendedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblApprehendedBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddApprehendedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddApprehendedBy As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblAmountMoneyonPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAmountMoneyonPerson As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAmountMoneyonPerson control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAmountMoneyonPerson As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''personmoneylbl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents personmoneylbl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblOffIn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOffIn As Global.System.Web.UI.WebControls.Label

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

    '''<summary>
    '''lblWhatwasStolen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWhatwasStolen As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbWhatwasStolen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbWhatwasStolen As Global.JalteNor.ZENMERELTextBox

End Class
