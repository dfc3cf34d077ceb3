Option Strict Off
Option Explicit On

Partial Public Class ShiftInformationSingleOffline

    '''<summary>
    '''hdnXML control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnXML As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''ModuleToolBar1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ModuleToolBar1 As Global.JalveZo.ModuleToolBarOffline

    '''<summary>
    '''lblGroupName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblGroupName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUserName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUserName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblRecordDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRecordDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblShiftDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShiftDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlShiftSelection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlShiftSelection As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblShiftStartTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShiftStartTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtShftSt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtShftSt As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblAtShftSt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAtShftSt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmShftSt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmShftSt As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblShiftEndTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShiftEndTime As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtShftEnd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtShftEnd As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblAtShftEnd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAtShftEnd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tmShftEnd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tmShftEnd As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''lblStartingMiles control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStartingMiles As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbStartingMiles control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbStartingMiles As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblEndingMiles control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEndingMiles As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbEndingMiles control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbEndingMiles As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblNarrative control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNarrative As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbNarrative control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbNarrative As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblAdditionalInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAdditionalInfo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dlQuestions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dlQuestions As Global.System.Web.UI.WebControls.DataList

    '''<summary>
    '''DailyEventRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DailyEventRepeater As Global.System.Web.UI.WebControls.Repeater
End Class
