Partial Public Class EmergencyResponseSearch

    '''<summary>
    '''lblSearch control.
    '''</summary>
    Protected WithEvents lblSearch As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblSubSearch control.
    '''</summary>
    Protected WithEvents lblSubSearch As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbSearch control.
    '''</summary>
    Protected WithEvents tbSearch As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblRadioButtonList1 control.
    '''</summary>
    Protected WithEvents lblRadioButtonList1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''RadioButtonList1 control.
    '''</summary>
    Protected WithEvents RadioButtonList1 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''ddRecords control.
    '''</summary>
    Protected WithEvents ddRecords As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''btnClearFields control.
    '''</summary>
    Protected WithEvents btnClearFields As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnSearch control.
    '''</summary>
    Protected WithEvents btnSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnPrint control.
    '''</summary>
    Protected WithEvents btnPrint As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Panel1 control.
    '''</summary>
    Protected WithEvents Panel1 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblExample control.
    '''</summary>
    Protected WithEvents lblExample As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label5 control.
    '''</summary>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label6 control.
    '''</summary>
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label7 control.
    '''</summary>
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label8 control.
    '''</summary>
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label9 control.
    '''</summary>
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''SearchResultsStatusPanel control.
    '''</summary>
    Protected WithEvents SearchResultsStatusPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblSearchResults control.
    '''</summary>
    Protected WithEvents lblSearchResults As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblNoResults control.
    '''</summary>
    Protected WithEvents lblNoResults As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''SearchResultsPanel control.
    '''</summary>
    Protected WithEvents SearchResultsPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''SearchResultRepeater control.
    '''</summary>
    Protected WithEvents SearchResultRepeater As Global.System.Web.UI.WebControls.Repeater
End Class
