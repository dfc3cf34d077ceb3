Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports Telerik.WebControls
Imports ZENMEREL.Web.scripting

Partial Public Class EntitySingle
    Inherits BasePage


    ''' <summary>
    ''' Each field is filled in by the page at run time from the markup control whose ID matches its
    ''' name, so renaming one side alone leaves the field Nothing. They are Protected because the
    ''' page class built from the markup inherits this class and assigns them.
    ''' </summary>
    Protected WithEvents lblTaserusedDistance As Label
    Protected WithEvents lblTaserusedDistanceBetween As Label
    Protected WithEvents ddlTaserusedDistance As JalteNor.ZENMERELDropDown
    Protected WithEvents cbTaserusedWarningGiven As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbTaserusedStunContact As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbTaserusedDartContct As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbTaserEffect As JalteNor.ZENMERELCheckbox
    ''' <summary>
    ''' HtmlTable and HtmlTableRow fields only receive a value when the matching markup element
    ''' carries runat="server".
    ''' </summary>
    Protected WithEvents tblTaserEffectNotes As System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents lblDartContactReason As Label
    Protected WithEvents tbDartContactReason As JalteNor.ZENMERELTextBox
    Protected WithEvents cbFirearmUsed As JalteNor.ZENMERELCheckbox
    Protected WithEvents trFirearmUsed As HtmlTableRow
    Protected WithEvents pnlFirearmUsed As Panel
    Protected WithEvents lblTypeOfFirearmUsed As Label
    Protected WithEvents ddlTypeOfFirearmUsed As JalteNor.ZENMERELDropDown
    Protected WithEvents lblRoundsUsed As Label
    Protected WithEvents txtRoundsUsed As JalteNor.ZENMERELTextBox
    Protected WithEvents lblDistance As Label
    Protected WithEvents lblDistanceBetween As Label
    Protected WithEvents ddlDistance As JalteNor.ZENMERELDropDown
    ''' <summary>
    ''' A HiddenField keeps its value across postbacks through a form field posted back by the
    ''' browser, not through view state.
    ''' </summary>
    Protected WithEvents hdnSubject1 As System.Web.UI.WebControls.HiddenField
    Protected WithEvents pnlOffenderForceAdditionalInfo As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' On its own requests, a RadAjaxPanel re-renders only the controls placed inside it, so a
    ''' control moved outside the panel stops refreshing on those callbacks.
    ''' </summary>
    Protected WithEvents RadAjaxPanelOffenderForce As Telerik.WebControls.RadAjaxPanel
    Protected WithEvents AjaxLoadingPanel9 As Telerik.WebControls.AjaxLoadingPanel
    Protected WithEvents Image8 As System.Web.UI.WebControls.Image
    Protected WithEvents tblMain As System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents lblWeaponsCarriedBySubject As Label
    Protected WithEvents lblLocationOfsubjectWeapon As Label
    Protected WithEvents lblOfRoundFired As Label
    Protected WithEvents pnlLocationInfo As System.Web.UI.WebControls.Panel
    Protected WithEvents lblLocationOfIncident As System.Web.UI.WebControls.Label
    Protected WithEvents lblOutdoor As System.Web.UI.WebControls.Label
    Protected WithEvents cbOutdoor As JalteNor.ZENMERELCheckbox
    Protected WithEvents ddlOutdoor As JalteNor.ZENMERELDropDown
    Protected WithEvents lblIndoor As System.Web.UI.WebControls.Label
    Protected WithEvents cbIndoor As JalteNor.ZENMERELCheckbox
    Protected WithEvents ddlIndoor As JalteNor.ZENMERELDropDown
    Protected WithEvents lblPublicProperty As System.Web.UI.WebControls.Label
    Protected WithEvents cbPublicProperty As JalteNor.ZENMERELCheckbox
    Protected WithEvents ddlPublicProperty As JalteNor.ZENMERELDropDown
    Protected WithEvents lblWeatherConditions As System.Web.UI.WebControls.Label
    Protected WithEvents ddlWeatherConditions As JalteNor.ZENMERELDropDown
    Protected WithEvents lblLightingConditions As System.Web.UI.WebControls.Label
    Protected WithEvents ddlLightingConditions As JalteNor.ZENMERELDropDown
    Protected WithEvents btnPrintUsedForce As Button
    Protected WithEvents pnlTrespassInfo As System.Web.UI.WebControls.Panel
    Protected WithEvents lblTrespasserInformation As System.Web.UI.WebControls.Label
    Protected WithEvents lblTrespassExpiresDate As System.Web.UI.WebControls.Label
    Protected WithEvents dtTresExp As JalteNor.ZENMERELDatePicker
    Protected WithEvents dtDummy As JalteNor.ZENMERELDatePicker
    Protected WithEvents btnPrintTres As Button
    Protected WithEvents ddtrespassQuickDate As DropDownList
    Protected WithEvents chkQuickDate As CheckBox
    Protected WithEvents btnPrintBarring As Button
    Protected WithEvents lblBarredFrom As Label
    Protected WithEvents tbBarredFrom As JalteNor.ZENMERELTextBox
    Protected WithEvents lblPoliceReferenceNumber As System.Web.UI.WebControls.Label
    Protected WithEvents tbPoliceRefNum As JalteNor.ZENMERELTextBox
    Protected WithEvents lblPrimaryPoliceOfficer As System.Web.UI.WebControls.Label
    Protected WithEvents tbPoliceOfficer As JalteNor.ZENMERELTextBox
    Protected WithEvents lblReasonForBarring As Label
    Protected WithEvents RadAjaxPanelEntitySingle As RadAjaxPanel
    Protected WithEvents AjaxLoadingPanel2 As AjaxLoadingPanel
    Protected WithEvents Image2 As System.Web.UI.WebControls.Image
    Protected WithEvents ddtReason As ZENMERELTreeIncident
    Protected WithEvents btnAddReason As Button
End Class
