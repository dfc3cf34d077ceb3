Option Strict On
Option Explicit On

Partial Public Class AddVisitor
    Inherits BasePage

    '''<summary>
    '''ddlVisitingWhoDepartment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlVisitingWhoDepartment As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''imgVisitingWhoDepartment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVisitingWhoDepartment As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''tbVisitingWhoPhoneNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbVisitingWhoPhoneNo As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblbtnCheckIn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblbtnCheckIn As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnCheckIn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCheckIn As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnUndoCheckIn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnUndoCheckIn As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnCheckOut control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCheckOut As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnUndoCheckOut control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnUndoCheckOut As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblPersonalInfoSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPersonalInfoSave As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnPersonalInfoSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPersonalInfoSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnPersonalInfoCancel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPersonalInfoCancel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnDone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnDone As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''PersonImageAjaxPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PersonImageAjaxPanel As Global.Telerik.WebControls.RadAjaxPanel

    '''<summary>
    '''PersonImageAjaxLoadingPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PersonImageAjaxLoadingPanel As Global.Telerik.WebControls.AjaxLoadingPanel

    '''<summary>
    '''Image1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgID As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''hidCapturedImageID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidCapturedImageID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidScannedImageID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidScannedImageID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''btnCaptureImage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCaptureImage As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''editedPersonId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents editedPersonId As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''editedPersonExists control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents editedPersonExists As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnMasterNameID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnMasterNameID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnCheckOutTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnCheckOutTime As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''lblVisitingInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVisitingInfo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblEstDTArrival control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEstDTArrival As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblEstDTDeparture control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEstDTDeparture As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblChkInLoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblChkInLoc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbldestLoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbldestLoc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtDateofArrival control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtDateofArrival As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblAtArrival control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAtArrival As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtTimeofArrival control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtTimeofArrival As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''dtDateofDeparture control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtDateofDeparture As Global.JalteNor.ZENMERELDatePicker

    '''<summary>
    '''lblAtDeparture control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAtDeparture As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dtTimeofDeparture control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtTimeofDeparture As Global.JalteNor.ZENMERELNewTimePicker

    '''<summary>
    '''ddTreeCheckedInLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddTreeCheckedInLocation As Global.ZalleVio.ZENMERELTree

    '''<summary>
    '''ddTreeDestinationLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddTreeDestinationLocation As Global.ZalleVio.ZENMERELTree

    '''<summary>
    '''btnPrintFloorPlan control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPrintFloorPlan As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblReasonToVisit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReasonToVisit As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtReasonToVisit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtReasonToVisit As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''VehicleInfoPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VehicleInfoPanel As Global.Telerik.WebControls.RadAjaxPanel

    '''<summary>
    '''VehicleInfoAjaxLoadingPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VehicleInfoAjaxLoadingPanel As Global.Telerik.WebControls.AjaxLoadingPanel

    '''<summary>
    '''imgVehicleInfoLoading control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVehicleInfoLoading As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''lblVehInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVehInfo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkNeedParking control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkNeedParking As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''VehiclePanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VehiclePanel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''grid_VehicleInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grid_VehicleInformation As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''lblVehPlate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVehPlate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblVehState control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVehState As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblVehYear control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVehYear As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblVehModel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVehModel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblVehColor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVehColor As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblVehMake control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVehMake As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtVehiclePlate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVehiclePlate As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnVehicleHistory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnVehicleHistory As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''txtVehicleState control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVehicleState As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''hdnMasterName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnMasterName As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''txtVehicleYear control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVehicleYear As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''txtVehicleModel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVehicleModel As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''RadVehicleColor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadVehicleColor As Global.Telerik.WebControls.RadAjaxPanel

    '''<summary>
    '''AjaxLoadingPanel2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AjaxLoadingPanel2 As Global.Telerik.WebControls.AjaxLoadingPanel

    '''<summary>
    '''Image7 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Image7 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''ddVehicleColor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddVehicleColor As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''imgAddEditVehicleColor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgAddEditVehicleColor As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''RadVehicleMake control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadVehicleMake As Global.Telerik.WebControls.RadAjaxPanel

    '''<summary>
    '''AjaxLoadingPanel3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AjaxLoadingPanel3 As Global.Telerik.WebControls.AjaxLoadingPanel
End Class
