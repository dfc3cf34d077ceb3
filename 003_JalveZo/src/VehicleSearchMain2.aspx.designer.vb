Option Strict On
Option Explicit On


Partial Public Class VehicleSearchMain2

    '''<summary>
    '''tbPlate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbPlate As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddPlateType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddPlateType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''tbPlateIssuer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbPlateIssuer As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbPlateExpiration control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbPlateExpiration As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbVIN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbVIN As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbVehicleYear control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbVehicleYear As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddVehicleColor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddVehicleColor As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddVehicleStyle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddVehicleStyle As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''ddVehicleMake control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddVehicleMake As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''tbVehicleModel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbVehicleModel As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''cbOnlyTowed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cbOnlyTowed As Global.JalteNor.ZENMERELCheckbox

    '''<summary>
    '''btnSearch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnClearFields control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnClearFields As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''SearchResultsPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SearchResultsPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblsearchresults control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblsearchresults As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ResultsRepeater control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ResultsRepeater As Global.System.Web.UI.WebControls.Repeater
End Class
