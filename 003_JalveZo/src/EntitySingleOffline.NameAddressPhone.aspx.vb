' Declares the server-side fields for a page that records one person's contact details: a contact
' type with a set of inclusion checkboxes, name and date of birth, a street address with an
' optional caution note, phone entries, identity numbers and physical description captions. Most
' inputs come as a Label caption paired with a JalteNor text box, drop-down or date picker that
' holds the value. A hidden input carries a string value across each postback. Two page-level
' fields hold a report type and a control reference.
Imports JalteNor
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports PetersDatePackage
Imports log4net


Partial Public Class EntitySingleOffline
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each WithEvents field is bound by name to the server control with the same ID in the page
    ''' markup, so a rename must be made on both sides to keep them linked. WithEvents is what lets
    ''' a Handles clause in this class attach to the control, and dropping it turns any such clause
    ''' into a compile error. The Global prefix keeps these type names from resolving against
    ''' anything declared inside the JalveZo namespace.
    ''' </summary>
    Protected WithEvents hdnXML As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents lbl_EntityName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_Recorder As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblRecordDate As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' A DataList renders its templated items once per row of whatever data source is bound to it,
    ''' so it shows nothing until data is bound.
    ''' </summary>
    Protected WithEvents dlTabs As Global.System.Web.UI.WebControls.DataList
    ''' <summary>
    ''' Despite the name, this is declared as a plain Label, so it only displays text and takes no
    ''' part in Page.Validate or in any validation summary.
    ''' </summary>
    Protected WithEvents validator As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NameAddressPanel As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents lblContactType As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The declared type must match the control type used for this ID in the markup, or the page
    ''' fails when it is compiled or loaded; the same holds for every JalteNor field below.
    ''' </summary>
    Protected WithEvents ddlContactType As Global.JalteNor.ZENMERELDropDownOffline
    ''' <summary>
    ''' A browser posts nothing for an unchecked box, so after a postback each of these reads
    ''' Checked = False unless the box was ticked.
    ''' </summary>
    Protected WithEvents cbIncludeArrest As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbIncludeInjury As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbIncludeForce As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbIncludeTrespass As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents cbIncludeRestrain As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents DigitalMediaPanel As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents lblContactInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblContactName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblFirstName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblMiddleName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblLastName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblDOB As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblAge As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tbFirstName As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents tbMiddleName As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents tbLastName As Global.JalteNor.ZENMERELTextBox
    ''' <summary>
    ''' The date of birth is a JalteNor date picker rather than a text box, so its value is read
    ''' through that control's own members, not through a Text property of WebControls.
    ''' </summary>
    Protected WithEvents dateDOB As Global.JalteNor.ZENMERELDatePicker
    Protected WithEvents lblPersonAge As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblAddress As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblStreetNumber As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblStreetDirection As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblStreetName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblStreetType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblAptSte As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tbStreetNumber As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents ddlStreetDirection As Global.JalteNor.ZENMERELDropDownOffline
    Protected WithEvents tbStreetName As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents ddlStreetType As Global.JalteNor.ZENMERELDropDownOffline
    Protected WithEvents tbAptSte As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents lblCity As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblState As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblZip As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblAddressType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tbCity As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents tbState As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents tbZip As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents zipCheck As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ddlAddressType As Global.JalteNor.ZENMERELDropDownOffline
    Protected WithEvents chkHasCaution As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' This is an HTML table cell marked to run at the server, so setting Visible to False leaves
    ''' the whole cell out of the rendered output instead of hiding it with styling.
    ''' </summary>
    Protected WithEvents tdAddressCaution As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tbAddressCaution As Global.JalteNor.ZENMERELTextBox
    ''' <summary>
    ''' A WebControls Button submits the form, and its server-side event is Click.
    ''' </summary>
    Protected WithEvents btnAddAddress As Global.System.Web.UI.WebControls.Button
    Protected WithEvents lblPhones As Global.System.Web.UI.WebControls.Label
    Protected WithEvents PhoneInputPanel As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents lblPhoneNumber As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblPhoneExt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblPhoneType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tbPhoneNumber As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents tbPhoneExt As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents ddlPhoneType As Global.JalteNor.ZENMERELDropDownOffline
    ''' <summary>
    ''' Unlike btnAddAddress, this is an HTML input button, so its server-side event is ServerClick,
    ''' and any Handles clause for it must name that event.
    ''' </summary>
    Protected WithEvents btnAddPhone As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents lblDescription1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblDriverLicense1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblDriversLicense As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblDriversLicenseState As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblSSNumber As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tbDriversLicense As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents tbDriversLicenseState As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents tbSSNumber As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents lblDescription2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblGender As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblRace As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblHeight As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblWeight As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblHairColor As Global.System.Web.UI.WebControls.Label

#Region "Declarations"

    ''' <summary>
    ''' Protected, so inline expressions in the markup can read it. Like any unassigned String field
    ''' it holds Nothing until set.
    ''' </summary>
    Protected strReportType As String

    ''' <summary>
    ''' Typed as Control, so it can hold any server control on the page. It stays Nothing until
    ''' assigned, and code that reads it has to allow for that.
    ''' </summary>
    Private _firstfocuscontrol As Control

#End Region


#Region "Database Connection and Report Server Connection Information"

#End Region

End Class
