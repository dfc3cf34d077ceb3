Partial Public Class GroupPropertyLocationConfig

    '''<summary>
    '''rptrLocations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptrLocations As Global.System.Web.UI.WebControls.DataList

    '''<summary>
    '''lblCurrentLocationsForGroup control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCurrentLocationsForGroup As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlLocations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlLocations As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblCurrentGroup control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCurrentGroup As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddGroupType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddGroupType As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''Title control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Title As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddPropertyLocations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddPropertyLocations As Global.JalteNor.ZENMERELDropDown

    '''<summary>
    '''btnAddGo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddGo As Global.System.Web.UI.WebControls.Button
End Class
