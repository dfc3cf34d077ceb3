Partial Public Class EntitySingleOffline
    Inherits System.Web.UI.Page

    '''<summary>
    '''lblEyecolor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEyecolor As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlGender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlGender As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''ddlRace control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlRace As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''tbHeight control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbHeight As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbWeight control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbWeight As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddlHaircolor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlHaircolor As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''ddlEyeColor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlEyeColor As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''dlUnPaidCitations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dlUnPaidCitations As Global.System.Web.UI.WebControls.DataList

    '''<summary>
    '''DescriptionPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DescriptionPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''FeaturesPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents FeaturesPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblFeatures control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFeatures As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''FeaturesInputPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents FeaturesInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblFeatureType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFeatureType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlDistinguishingFeature control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlDistinguishingFeature As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDescription As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbFeatureDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbFeatureDescription As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddFeature control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddFeature As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''AssociatesPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AssociatesPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblassociate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblassociate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AssociateInputPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AssociateInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblAssociateType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAssociateType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlAssociateType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlAssociateType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblAssociateName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAssociateName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAssociateName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAssociateName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddAssociate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddAssociate As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''CautionsPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CautionsPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblCautionPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCautionPanel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CautionsInputPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CautionsInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblCautionType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCautionType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlCautionType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlCautionType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblNote control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNote As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbCaution control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbCaution As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddCaution control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddCaution As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''AliasPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AliasPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblAlias control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAlias As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''AliasInputPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AliasInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblNameType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNameType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlAliasType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlAliasType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbAliasName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbAliasName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddAlias control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddAlias As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''PanelOtherIDS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PanelOtherIDS As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblOtherIDS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOtherIDS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''OtherIDSInputPanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents OtherIDSInputPanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblOtherIdType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOtherIdType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddOtherIDSType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddOtherIDSType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblOtherIDNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOtherIDNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbOtherIDS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbOtherIDS As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''btnAddOtherIDS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddOtherIDS As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BusinessNamePanel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BusinessNamePanel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblBusinessName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBusinessName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbBusinessName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBusinessName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblBusinessType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBusinessType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddBusinessType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddBusinessType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''lblBAddress control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBAddress As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBStreetNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBStreetNumber As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBDirection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBDirection As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBStreetName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBStreetName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBStreetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBStreetType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBAptSte control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBAptSte As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbBStreetNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBStreetNumber As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddlBStreetDirection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlBStreetDirection As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''tbBStreetName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBStreetName As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''ddlBStreetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlBStreetType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''tbBAptSte control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBAptSte As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''lblBCity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBCity As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBState control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBState As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBZipCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBZipCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBAddressType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBAddressType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbBCity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBCity As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbBState control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBState As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''tbBZip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tbBZip As Global.JalteNor.ZENMERELTextBox

    '''<summary>
    '''Label1B control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label1B As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlBAddressType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlBAddressType As Global.JalteNor.ZENMERELDropDownOffline

    '''<summary>
    '''chkBHasCaution control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkBHasCaution As Global.System.Web.UI.WebControls.CheckBox

End Class
