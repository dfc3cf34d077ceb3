Partial Public Class Investigation
    Inherits BasePage

    ''' <summary>
    ''' ASP.NET assigns each field from the markup control whose ID matches the field name, so
    ''' renaming either side leaves the field Nothing at run time. Fields must stay Protected or
    ''' Public because the page class generated from the markup derives from this class and sets
    ''' them.
    ''' </summary>
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents lblUserText As System.Web.UI.WebControls.Label
    Protected WithEvents lblMakeLead As System.Web.UI.WebControls.Label
    Protected WithEvents lbAvailInvestigators As System.Web.UI.WebControls.ListBox
    Protected WithEvents BtnToInvestigation As System.Web.UI.WebControls.Button
    Protected WithEvents btnRemoveInvestigators As System.Web.UI.WebControls.Button
    Protected WithEvents dlInvestigators As System.Web.UI.WebControls.DataList
    Protected WithEvents RblLead As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents pnlInvestigationEvent As System.Web.UI.WebControls.Panel
    Protected WithEvents hdnAddEvent As System.Web.UI.WebControls.HiddenField
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents btnAddEvents As System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Both grids here are the Telerik.WebControls RadGrid type, not the System.Web DataGrid used
    ''' for other lists on this page. Their event and item types differ from DataGrid's, so handlers
    ''' are not interchangeable between the two kinds.
    ''' </summary>
    Protected WithEvents grdInvestigationEvents As Telerik.WebControls.RadGrid
    Protected WithEvents lblTotalTimespent As System.Web.UI.WebControls.Label
    Protected WithEvents btnPrintEvent As System.Web.UI.WebControls.Button
    Protected WithEvents pnlInvestigationEventAdd As System.Web.UI.WebControls.Panel
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    Protected WithEvents dtEST As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblAtEST As System.Web.UI.WebControls.Label
    Protected WithEvents tmEST As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents Label8 As System.Web.UI.WebControls.Label
    Protected WithEvents dtEET As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblAtEET As System.Web.UI.WebControls.Label
    Protected WithEvents tmEET As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents Label15 As System.Web.UI.WebControls.Label
    Protected WithEvents ddEvent As JalteNor.ZENMERELDropDown
    Protected WithEvents Label11 As System.Web.UI.WebControls.Label
    Protected WithEvents txtNotes As JalteNor.ZENMERELTextBox
    Protected WithEvents btnOkEvents As System.Web.UI.WebControls.Button
    Protected WithEvents btnCancelEvents As System.Web.UI.WebControls.Button
    Protected WithEvents PnlCaseReports As System.Web.UI.WebControls.Panel
    Protected WithEvents lblReportAssociated As System.Web.UI.WebControls.Label
    Protected WithEvents grdInvestigationReports1 As Telerik.WebControls.RadGrid
    Protected WithEvents grdInvestigationReports As System.Web.UI.WebControls.DataGrid
    Protected WithEvents btnAddCase As System.Web.UI.WebControls.Button
    Protected WithEvents BtnRemoveCases As System.Web.UI.WebControls.Button
    Protected WithEvents pnlSearchCase As System.Web.UI.WebControls.Panel
    Protected WithEvents lblSearchReport As System.Web.UI.WebControls.Label
    Protected WithEvents tbSearchReport As JalteNor.ZENMERELTextBox
    Protected WithEvents btnSearch As System.Web.UI.WebControls.Button
    Protected WithEvents pnlSearchResults As System.Web.UI.WebControls.Panel
    Protected WithEvents grdCaseSearch As Telerik.WebControls.RadGrid
    Protected WithEvents grdIntMatches As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblReportAddMessage As System.Web.UI.WebControls.Label
    Protected WithEvents pnlTasks As System.Web.UI.WebControls.Panel
    Protected WithEvents PnlNewTask As System.Web.UI.WebControls.Panel
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents pnlSelectUser As System.Web.UI.WebControls.Panel
    Protected WithEvents lblSearchUser As System.Web.UI.WebControls.Label
    Protected WithEvents tbSearchUser As JalteNor.ZENMERELTextBox
    Protected WithEvents BtnSearchUser As System.Web.UI.WebControls.Button
    Protected WithEvents btnViewTasks As System.Web.UI.WebControls.Button
    Protected WithEvents pnlResults As System.Web.UI.WebControls.Panel
    Protected WithEvents lblSearchResult As System.Web.UI.WebControls.Label
    Protected WithEvents lbTaskUsers As System.Web.UI.WebControls.ListBox
    Protected WithEvents pnlTaskInfo As System.Web.UI.WebControls.Panel
    Protected WithEvents lblTaskDueDate As System.Web.UI.WebControls.Label
    Protected WithEvents dpDueDate As JalteNor.ZENMERELDatePicker

End Class
